/*
 * Runs every FSC_SDK binding once against one handle and prints each raw result without checking
 * it, so later calls still run if the connection failed. The message, lock and programming calls
 * get their text from Content, which returns a native buffer that Main frees right after the call
 * that uses it. The programming steps copy settings from EnterRemoteProStruct and
 * ExitRemoteProStruct into the native structs. The batch steps count records, transmit them
 * through the static batchCallback and delete them. The Wi-Fi steps write settings and read them
 * back into a second struct.
 */
using System;
using System.Runtime.InteropServices;
using System.Text;
using Samples;

namespace Example004
{
    /// <summary>
    /// Opens the port given (COM1 if none), calls each binding of FSC_SDK once and prints its
    /// result, then disconnects. The batch records are transmitted into BatchData.txt.
    /// </summary>
    class Program
    {
        // Kept referenced for as long as native code may call it.
        static BATCH_DATA_TRANS_CALLBACK batchCallback = new BATCH_DATA_TRANS_CALLBACK(BatchRecord);

        static void Main(string[] args)
        {
            string COMName = args.Length > 0 ? args[0] : "COM1";
            int hConnect = FSC_SDK.SearchCOMA(COMName);
            Console.WriteLine("SearchCOMA(" + COMName + ") = " + hConnect);
            Console.WriteLine("IfConnected = " + FSC_SDK.IfConnected(hConnect));
            Console.WriteLine("GetLastErrorCode = " + FSC_SDK.GetLastErrorCode(hConnect));

            // Text has no null check, so each field needs an array before the call, even if the
            // call writes nothing back.
            DEVICE_INFO info = new DEVICE_INFO();
            info.CUSTOM_ID = new byte[64];
            info.MODULE_NO = new byte[64];
            info.HARDWARE_ID = new byte[64];
            info.SOFTWARE_ID = new byte[64];
            Console.WriteLine("GetDeviceInfo = " + FSC_SDK.GetDeviceInfo(hConnect, ref info, 0x0F));
            Console.WriteLine("  CUSTOM_ID = " + Text(info.CUSTOM_ID) + ", MODULE_NO = " + Text(info.MODULE_NO)
                + ", HARDWARE_ID = " + Text(info.HARDWARE_ID) + ", SOFTWARE_ID = " + Text(info.SOFTWARE_ID));

            Console.WriteLine("Paging = " + FSC_SDK.Paging(hConnect));

            REMOTE_INDICATION indication = new REMOTE_INDICATION();
            indication.BeepingType = 1;
            indication.NumberOfBeep = 2;
            indication.VibrationDuration = 3;
            indication.NumberOfVibration = 1;
            Console.WriteLine("RemoteIndication = " + FSC_SDK.RemoteIndication(hConnect, ref indication, 0x0F));

            int length;
            REMOTE_MESSAGE message = new REMOTE_MESSAGE();
            message.CodePage = 437;
            message.MessageType = 3;
            message.RemoteIndication = indication;
            message.AutoMessageClear = 5;
            message.ManualMessageClear = 1;
            // "Hello from 004" encodes to 15 bytes, including the terminating zero.
            message.Content = Content("Hello from 004", message.CodePage, out length);
            message.MessageLength = (byte)length;
            Console.WriteLine("RemoteMessage = " + FSC_SDK.RemoteMessage(hConnect, ref message));
            // The buffer is freed only after RemoteMessage returns, because the native call reads
            // it through Content.
            Marshal.FreeHGlobal(message.Content);
            Console.WriteLine("RemoteClear = " + FSC_SDK.RemoteClear(hConnect));

            REMOTE_LOCK remoteLock = new REMOTE_LOCK();
            remoteLock.CodePage = 437;
            remoteLock.RemoteIndication = indication;
            remoteLock.Content = Content("Locked by 004", remoteLock.CodePage, out length);
            remoteLock.MessageLength = (byte)length;
            Console.WriteLine("RemoteLock = " + FSC_SDK.RemoteLock(hConnect, ref remoteLock));
            Marshal.FreeHGlobal(remoteLock.Content);
            Console.WriteLine("RemoteUnlock = " + FSC_SDK.RemoteUnlock(hConnect));

            // These calls take only the handle; the Ex forms below also send a message and an
            // indication.
            Console.WriteLine("EnterRemoteProgramming = " + FSC_SDK.EnterRemoteProgramming(hConnect));
            Console.WriteLine("ExitRemoteProgramming = " + FSC_SDK.ExitRemoteProgramming(hConnect));

            EnterRemoteProStruct enterSetting = new EnterRemoteProStruct();
            enterSetting.msgcontent = "Enter Programming";
            enterSetting.codepage = 437;
            enterSetting.beeptype = 0;
            enterSetting.beepnum = 1;
            enterSetting.vib = 2;
            enterSetting.vibnum = 1;
            // RemoteIndication is a field of a struct local, so its members can be assigned in
            // place.
            ENTER_REMOTE_PROGRAMMING enter = new ENTER_REMOTE_PROGRAMMING();
            enter.CodePage = enterSetting.codepage;
            enter.RemoteIndication.BeepingType = enterSetting.beeptype;
            enter.RemoteIndication.NumberOfBeep = enterSetting.beepnum;
            enter.RemoteIndication.VibrationDuration = enterSetting.vib;
            enter.RemoteIndication.NumberOfVibration = enterSetting.vibnum;
            // The text is encoded in the same code page that is sent in CodePage, 437 here.
            enter.Content = Content(enterSetting.msgcontent, enter.CodePage, out length);
            enter.MessageLength = (ushort)length;
            Console.WriteLine("EnterRemoteProgrammingEx = " + FSC_SDK.EnterRemoteProgrammingEx(hConnect, ref enter));
            Marshal.FreeHGlobal(enter.Content);

            ExitRemoteProStruct exitSetting = new ExitRemoteProStruct();
            exitSetting.msgcontent = "Exit Programming";
            exitSetting.codepage = 437;
            exitSetting.beeptype = 1;
            exitSetting.beepnum = 2;
            exitSetting.vib = 1;
            exitSetting.vibnum = 0;
            exitSetting.autoclear = 3;
            exitSetting.manualclear = 1;
            // Besides the indication, the exit struct also carries the auto and manual clear
            // values.
            EXIT_REMOTE_PROGRAMMING exit = new EXIT_REMOTE_PROGRAMMING();
            exit.CodePage = exitSetting.codepage;
            exit.RemoteIndication.BeepingType = exitSetting.beeptype;
            exit.RemoteIndication.NumberOfBeep = exitSetting.beepnum;
            exit.RemoteIndication.VibrationDuration = exitSetting.vib;
            exit.RemoteIndication.NumberOfVibration = exitSetting.vibnum;
            exit.AutoMessageClear = exitSetting.autoclear;
            exit.ManualMessageClear = exitSetting.manualclear;
            exit.Content = Content(exitSetting.msgcontent, exit.CodePage, out length);
            exit.MessageLength = (ushort)length;
            Console.WriteLine("ExitRemoteProgrammingEx = " + FSC_SDK.ExitRemoteProgrammingEx(hConnect, ref exit));
            Marshal.FreeHGlobal(exit.Content);

            // String concatenation evaluates left to right, so the call assigns RecordCount before
            // the line appends it.
            int RecordCount;
            Console.WriteLine("BatchQueryRecordCount = " + FSC_SDK.BatchQueryRecordCount(hConnect, out RecordCount) + ", RecordCount = " + RecordCount);
            // The static field is passed rather than a new delegate, so the delegate cannot be
            // collected while native code may still call BatchRecord.
            Console.WriteLine("BatchTransmitData = " + FSC_SDK.BatchTransmitData(hConnect, "BatchData.txt", batchCallback));
            // Deletion runs only after the transmit call has returned.
            Console.WriteLine("BatchDeleteRecord = " + FSC_SDK.BatchDeleteRecord(hConnect));

            INTERFACE_WF wifi = new INTERFACE_WF();
            // Six bytes, the length of a MAC address.
            wifi.WifiMacAddress = new byte[] { 0x00, 0x1A, 0x2B, 0x3C, 0x4D, 0x5E };
            wifi.SleepTimeoutOfConnectState = 10;
            wifi.SleepTimeoutOfDisConnectState = 20;
            wifi.KeepAliveTimeout = 30;
            wifi.ReconnectInterval = 5;
            wifi.PowerSavingMode = 1;
            wifi.COMPortValidation = 1;
            Console.WriteLine("SetWifi = " + FSC_SDK.SetWifi(hConnect, ref wifi, 0x7F));
            INTERFACE_WF wifiBack = new INTERFACE_WF();
            // A six-byte array must exist before the call, because BitConverter.ToString below
            // throws on null.
            wifiBack.WifiMacAddress = new byte[6];
            Console.WriteLine("GetWifi = " + FSC_SDK.GetWifi(hConnect, ref wifiBack, 0x7F));
            // BitConverter gives hyphen-separated hex pairs, so bytes 0x00 and 0x1A print as 00:1A
            // once the hyphens are replaced.
            Console.WriteLine("  WifiMacAddress = " + BitConverter.ToString(wifiBack.WifiMacAddress).Replace('-', ':')
                + ", SleepTimeoutOfConnectState = " + wifiBack.SleepTimeoutOfConnectState
                + ", SleepTimeoutOfDisConnectState = " + wifiBack.SleepTimeoutOfDisConnectState
                + ", KeepAliveTimeout = " + wifiBack.KeepAliveTimeout + ", ReconnectInterval = " + wifiBack.ReconnectInterval
                + ", PowerSavingMode = " + wifiBack.PowerSavingMode + ", COMPortValidation = " + wifiBack.COMPortValidation);

            Console.WriteLine("Disconnect = " + FSC_SDK.Disconnect(hConnect));
        }

        /// <summary>
        /// Copies len bytes out of the native buffer into a managed array before decoding; when len
        /// is 0, the record prints empty.
        /// </summary>
        static void BatchRecord(IntPtr buf, int len)
        {
            byte[] record = new byte[len];
            Marshal.Copy(buf, record, 0, len);
            // Encoding.Default is the system ANSI code page on .NET Framework and UTF-8 on .NET
            // Core, so non-ASCII bytes can print differently between runtimes.
            Console.WriteLine("  record: " + Encoding.Default.GetString(record));
        }

        /// <summary>
        /// The message in unmanaged memory, encoded in the code page sent with it and
        /// zero-terminated; length counts the zero. The caller frees it after the call.
        /// </summary>
        static IntPtr Content(string msgcontent, int codepage, out int length)
        {
            // The zero is encoded with the text, so length counts it: "Enter Programming" has 17
            // characters and becomes 18 bytes in code page 437.
            byte[] buf = Encoding.GetEncoding(codepage).GetBytes(msgcontent + "\0");
            IntPtr unmanagedPointer = Marshal.AllocHGlobal(buf.Length);
            Marshal.Copy(buf, 0, unmanagedPointer, buf.Length);
            length = buf.Length;
            return unmanagedPointer;
        }

        /// <summary>The text of a zero-padded device info field.</summary>
        static string Text(byte[] field)
        {
            // Zero padding after the text is removed; the field must not be null.
            return Encoding.ASCII.GetString(field).TrimEnd('\0');
        }
    }
}
