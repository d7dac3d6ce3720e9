/*
 * Repeats the connection, device info, paging and lock checks of the Samples003 tests against the
 * Samples004 bindings, then adds remote programming, batch record transfer and Wi-Fi settings.
 * Each test opens a StandIn scope and a COM1 connection through Connected, calls FSC_SDK, and
 * checks either the values returned or the last StandIn log line for a call. The batch test also
 * points FSC_RECORDS at a temporary file of records and collects what the SDK's callback delivers.
 */
extern alias Samples004;
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using Samples004::Samples;
using Xunit;

namespace Tests
{
    public class Samples004Tests
    {
        /// <summary>
        /// This is the log form of the REMOTE_INDICATION built in the tests below, so its field
        /// order must match the order the device log writes.
        /// </summary>
        const string Ind = "BeepingType=1 NumberOfBeep=2 VibrationDuration=3 NumberOfVibration=4";

        /// <summary>Opens COM1, runs the calls, disconnects.</summary>
        static void Connected(Action<int> calls)
        {
            int hConnect = FSC_SDK.SearchCOMA("COM1");
            Assert.Equal(0, FSC_SDK.GetLastErrorCode(hConnect));
            Assert.True(FSC_SDK.IfConnected(hConnect));
            calls(hConnect);
            Assert.Equal(1, FSC_SDK.Disconnect(hConnect));
            Assert.False(FSC_SDK.IfConnected(hConnect));
        }

        [Fact]
        public void DeviceInfoTextsFillTheirFields()
        {
            using (new StandIn())
                Connected(h =>
                {
                    // Unlike the Samples003 devInfo, DEVICE_INFO's byte arrays are allocated here,
                    // 64 bytes each, before the call fills them.
                    DEVICE_INFO info = new DEVICE_INFO { CUSTOM_ID = new byte[64], MODULE_NO = new byte[64], HARDWARE_ID = new byte[64], SOFTWARE_ID = new byte[64] };
                    Assert.Equal(0, FSC_SDK.GetDeviceInfo(h, ref info, 0x0F));
                    Assert.Equal(new[] { "STAND-IN", "FSC-STUB", "HW-STUB-1", "SW-STUB-1" },
                        Array.ConvertAll(new[] { info.CUSTOM_ID, info.MODULE_NO, info.HARDWARE_ID, info.SOFTWARE_ID }, f => Encoding.ASCII.GetString(f).TrimEnd('\0')));
                });
        }

        [Fact]
        public void PagingIndicationMessageAndLockReachTheDevice()
        {
            using (var device = new StandIn())
                Connected(h =>
                {
                    int length;
                    Assert.Equal(0, FSC_SDK.Paging(h));
                    REMOTE_INDICATION indication = new REMOTE_INDICATION { BeepingType = 1, NumberOfBeep = 2, VibrationDuration = 3, NumberOfVibration = 4 };
                    Assert.Equal(0, FSC_SDK.RemoteIndication(h, ref indication, 0x0F));
                    REMOTE_MESSAGE message = new REMOTE_MESSAGE { CodePage = 1252, MessageType = 3, RemoteIndication = indication, AutoMessageClear = 5, ManualMessageClear = 1 };
                    message.Content = StandIn.Content("Hello", message.CodePage, out length);
                    // MessageLength is a byte in this binding, so the cast keeps only the low 8
                    // bits of the length. "Hello" plus its zero gives 6.
                    message.MessageLength = (byte)length;
                    Assert.Equal(0, FSC_SDK.RemoteMessage(h, ref message));
                    Marshal.FreeHGlobal(message.Content);
                    Assert.Equal(0, FSC_SDK.RemoteClear(h));
                    REMOTE_LOCK remoteLock = new REMOTE_LOCK { CodePage = 866, RemoteIndication = indication };
                    remoteLock.Content = StandIn.Content("Locked", remoteLock.CodePage, out length);
                    remoteLock.MessageLength = (byte)length;
                    Assert.Equal(0, FSC_SDK.RemoteLock(h, ref remoteLock));
                    Marshal.FreeHGlobal(remoteLock.Content);
                    Assert.Equal(0, FSC_SDK.RemoteUnlock(h));

                    Assert.EndsWith(Ind, device.Line("RemoteIndication"));
                    Assert.EndsWith("CodePage=1252 MessageType=3 " + Ind + " AutoMessageClear=5 ManualMessageClear=1 Content=Hello", device.Line("RemoteMessage"));
                    Assert.EndsWith("CodePage=866 " + Ind + " Locked=1 Content=Locked", device.Line("RemoteLock"));
                    Assert.EndsWith("Locked=0", device.Line("RemoteUnlock"));
                });
        }

        [Fact]
        public void RemoteProgrammingMessagesReachTheDevice()
        {
            using (var device = new StandIn())
                Connected(h =>
                {
                    int length;
                    // The plain Enter and Exit calls carry no payload and are checked only for a 0
                    // return. The Ex forms below carry text and are also checked in the log.
                    Assert.Equal(0, FSC_SDK.EnterRemoteProgramming(h));
                    Assert.Equal(0, FSC_SDK.ExitRemoteProgramming(h));
                    REMOTE_INDICATION indication = new REMOTE_INDICATION { BeepingType = 1, NumberOfBeep = 2, VibrationDuration = 3, NumberOfVibration = 4 };
                    ENTER_REMOTE_PROGRAMMING enter = new ENTER_REMOTE_PROGRAMMING { CodePage = 850, RemoteIndication = indication };
                    enter.Content = StandIn.Content("Enter Programming", enter.CodePage, out length);
                    // MessageLength is a ushort for these structures. "Enter Programming" has 17
                    // characters, plus the zero gives 18.
                    enter.MessageLength = (ushort)length;
                    Assert.Equal(0, FSC_SDK.EnterRemoteProgrammingEx(h, ref enter));
                    Marshal.FreeHGlobal(enter.Content);
                    EXIT_REMOTE_PROGRAMMING exit = new EXIT_REMOTE_PROGRAMMING { CodePage = 1251, RemoteIndication = indication, AutoMessageClear = 8, ManualMessageClear = 1 };
                    exit.Content = StandIn.Content("Exit Programming", exit.CodePage, out length);
                    exit.MessageLength = (ushort)length;
                    Assert.Equal(0, FSC_SDK.ExitRemoteProgrammingEx(h, ref exit));
                    Marshal.FreeHGlobal(exit.Content);

                    Assert.EndsWith("CodePage=850 " + Ind + " Content=Enter Programming", device.Line("EnterRemoteProgrammingEx"));
                    Assert.EndsWith("CodePage=1251 " + Ind + " AutoMessageClear=8 ManualMessageClear=1 Content=Exit Programming", device.Line("ExitRemoteProgrammingEx"));
                });
        }

        [Fact]
        public void BatchRecordsAreCountedTransmittedAndDeleted()
        {
            // GetTempFileName creates both files. records feeds the device, and path receives what
            // BatchTransmitData writes.
            string records = Path.GetTempFileName(), path = Path.GetTempFileName();
            // The file holds two records, each ending in a newline, so the first count query must
            // report 2 and the transmitted lines must match these exactly.
            File.WriteAllText(records, "A001,4710000000019,3\nA002,4710000000026,12\n");
            // Environment variables are process-wide, so this one is cleared in finally to keep
            // the records file from reaching other tests.
            Environment.SetEnvironmentVariable("FSC_RECORDS", records);
            var received = new List<string>();
            // Each callback invocation adds one record, read as an ANSI string of len bytes
            // starting at buf.
            BATCH_DATA_TRANS_CALLBACK callback = (buf, len) => received.Add(Marshal.PtrToStringAnsi(buf, len));
            try
            {
                using (new StandIn())
                    Connected(h =>
                    {
                        int RecordCount;
                        Assert.Equal(0, FSC_SDK.BatchQueryRecordCount(h, out RecordCount));
                        Assert.Equal(2, RecordCount);
                        Assert.Equal(0, FSC_SDK.BatchTransmitData(h, path, callback));
                        // After the delete, the second count query must see 0.
                        Assert.Equal(0, FSC_SDK.BatchDeleteRecord(h));
                        Assert.Equal(0, FSC_SDK.BatchQueryRecordCount(h, out RecordCount));
                        Assert.Equal(0, RecordCount);
                    });
                // Keeps the delegate reachable until every SDK call has finished, because the
                // function pointer marshalled from it is valid only while the delegate is alive.
                GC.KeepAlive(callback);
                Assert.Equal(new[] { "A001,4710000000019,3", "A002,4710000000026,12" }, received);
                // The file at path must hold the same lines, in the same order, as the callback
                // received.
                Assert.Equal(received, File.ReadAllLines(path));
            }
            finally
            {
                Environment.SetEnvironmentVariable("FSC_RECORDS", null);
                File.Delete(records);
                File.Delete(path);
            }
        }

        [Fact]
        public void WifiSettingsComeBackAsSet()
        {
            using (new StandIn())
                Connected(h =>
                {
                    INTERFACE_WF wifi = new INTERFACE_WF
                    {
                        WifiMacAddress = new byte[] { 0x00, 0x1A, 0x2B, 0x3C, 0x4D, 0x5E },
                        SleepTimeoutOfConnectState = 10, SleepTimeoutOfDisConnectState = 20, KeepAliveTimeout = 30,
                        ReconnectInterval = 5, PowerSavingMode = 1, COMPortValidation = 2
                    };
                    // 0x7F is passed for both set and get, and the test expects all seven values
                    // to round-trip.
                    Assert.Equal(0, FSC_SDK.SetWifi(h, ref wifi, 0x7F));
                    // Only the MAC array needs allocating beforehand, sized 6 to match the address
                    // that was set.
                    INTERFACE_WF back = new INTERFACE_WF { WifiMacAddress = new byte[6] };
                    Assert.Equal(0, FSC_SDK.GetWifi(h, ref back, 0x7F));
                    Assert.Equal(wifi.WifiMacAddress, back.WifiMacAddress);
                    Assert.Equal(new byte[] { 10, 20, 30, 5, 1, 2 }, new[] { back.SleepTimeoutOfConnectState, back.SleepTimeoutOfDisConnectState,
                        back.KeepAliveTimeout, back.ReconnectInterval, back.PowerSavingMode, back.COMPortValidation });
                });
        }
    }
}
