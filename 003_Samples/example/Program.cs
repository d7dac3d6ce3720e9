/*
 * Runs the FSC_SDK bindings in a fixed order against one handle: connect, query, page, indicate,
 * send and clear a message, lock and unlock, then disconnect. No result is checked, so every call
 * runs and prints its raw return value even when the connection failed. Message text goes to
 * native code as buffers that Content allocates and Main frees right after each call.
 */
using System;
using System.Runtime.InteropServices;
using System.Text;
using Samples;

namespace Example003
{
    /// <summary>
    /// Opens the port given (COM1 if none), calls each binding of FSC_SDK once and prints its
    /// result, then disconnects.
    /// </summary>
    class Program
    {
        static void Main(string[] args)
        {
            string COMName = args.Length > 0 ? args[0] : "COM1";
            int hConnect = FSC_SDK.SearchCOMA(COMName);
            Console.WriteLine("SearchCOMA(" + COMName + ") = " + hConnect);
            Console.WriteLine("IfConnected = " + FSC_SDK.IfConnected(hConnect));
            Console.WriteLine("GetLastErrorCode = " + FSC_SDK.GetLastErrorCode(hConnect));

            // The ByValArray fields stay null until the call fills them, and Text prints "(none)"
            // for any field still null.
            devInfo di = new devInfo();
            Console.WriteLine("GetDeviceInfo = " + FSC_SDK.GetDeviceInfo(hConnect, ref di, 0x0F));
            Console.WriteLine("  CUSTOM_ID = " + Text(di.CUSTOM_ID) + ", MODULE_NO = " + Text(di.MODULE_NO)
                + ", HARDWARE_ID = " + Text(di.HARDWARE_ID) + ", SOFTWARE_ID = " + Text(di.SOFTWARE_ID));

            Console.WriteLine("Paging = " + FSC_SDK.Paging(hConnect));

            REMOTE_INDICATION indication = new REMOTE_INDICATION();
            indication.BeepingType = 1;
            indication.NumberOfBeep = 2;
            indication.VibrationDuration = 3;
            indication.NumberOfVibration = 1;
            Console.WriteLine("RemoteIndication = " + FSC_SDK.RemoteIndication(hConnect, ref indication, 0x0F));

            REMOTE_MESSAGE message = new REMOTE_MESSAGE();
            message.CodePage = 437;
            message.MessageType = 3;
            // REMOTE_INDICATION is a struct, so the message and the lock each get their own copy
            // of these four settings.
            message.RemoteIndication = indication;
            message.AutoMessageClear = 5;
            message.ManualMessageClear = 1;
            int length;
            message.Content = Content("Hello from 003", message.CodePage, out length);
            // Set after Content, which produces the byte count through its out parameter.
            message.MessageLength = (UInt16)length;
            Console.WriteLine("RemoteMessage = " + FSC_SDK.RemoteMessage(hConnect, ref message));
            // Freed only after RemoteMessage returns, since native code reads the buffer through
            // Content during the call.
            Marshal.FreeHGlobal(message.Content);
            Console.WriteLine("RemoteClear = " + FSC_SDK.RemoteClear(hConnect));

            REMOTE_LOCK remoteLock = new REMOTE_LOCK();
            remoteLock.CodePage = 437;
            remoteLock.RemoteIndication = indication;
            remoteLock.Content = Content("Locked by 003", remoteLock.CodePage, out length);
            remoteLock.MessageLength = (UInt16)length;
            Console.WriteLine("RemoteLock = " + FSC_SDK.RemoteLock(hConnect, ref remoteLock));
            Marshal.FreeHGlobal(remoteLock.Content);
            Console.WriteLine("RemoteUnlock = " + FSC_SDK.RemoteUnlock(hConnect));

            Console.WriteLine("Disconnect = " + FSC_SDK.Disconnect(hConnect));
        }

        /// <summary>
        /// The message in unmanaged memory, encoded in the code page sent with it and
        /// zero-terminated; length counts the zero. The caller frees it after the call.
        /// </summary>
        static IntPtr Content(string msgcontent, int codepage, out int length)
        {
            // Appending the zero before encoding makes it part of the count: "Hello from 003"
            // gives 14 bytes in code page 437 plus one, so length is 15.
            byte[] buf = Encoding.GetEncoding(codepage).GetBytes(msgcontent + "\0");
            IntPtr unmanagedPointer = Marshal.AllocHGlobal(buf.Length);
            Marshal.Copy(buf, 0, unmanagedPointer, buf.Length);
            length = buf.Length;
            return unmanagedPointer;
        }

        /// <summary>The text of a zero-padded device info field.</summary>
        static string Text(byte[] field)
        {
            // A field holding "AB" followed by 62 zero bytes prints as "AB".
            return field == null ? "(none)" : Encoding.ASCII.GetString(field).TrimEnd('\0');
        }
    }
}
