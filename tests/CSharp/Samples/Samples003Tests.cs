/*
 * Exercises the Samples003 FSC_SDK bindings against the log kept by StandIn. Each test enters a
 * StandIn scope, opens a connection through Connected, issues SDK calls, and then compares either
 * the device info returned or the last log line recorded for each call. Connected checks the
 * handle before and after the calls, so a call that drops the link fails the closing IfConnected
 * assert. Message and lock payloads are built by StandIn.Content in unmanaged memory and freed
 * right after the call that reads them.
 */
extern alias Samples003;
using System;
using System.Runtime.InteropServices;
using System.Text;
using Samples003::Samples;
using Xunit;

namespace Tests
{
    public class Samples003Tests
    {
        /// <summary>Opens COM1, runs the calls, disconnects.</summary>
        static void Connected(Action<int> calls)
        {
            int hConnect = FSC_SDK.SearchCOMA("COM1");
            Assert.Equal(0, FSC_SDK.GetLastErrorCode(hConnect));
            Assert.True(FSC_SDK.IfConnected(hConnect));
            calls(hConnect);
            // Disconnect is expected to return 1, while every other call here is expected to
            // return 0.
            Assert.Equal(1, FSC_SDK.Disconnect(hConnect));
            Assert.False(FSC_SDK.IfConnected(hConnect));
        }

        [Fact]
        public void DeviceInfoTextsFillTheirFields()
        {
            using (new StandIn())
                Connected(h =>
                {
                    devInfo di = new devInfo();
                    // The test expects all four text fields to come back as ASCII padded with
                    // zeros, hence the TrimEnd before comparing.
                    Assert.Equal(0, FSC_SDK.GetDeviceInfo(h, ref di, 0x0F));
                    Assert.Equal(new[] { "STAND-IN", "FSC-STUB", "HW-STUB-1", "SW-STUB-1" },
                        Array.ConvertAll(new[] { di.CUSTOM_ID, di.MODULE_NO, di.HARDWARE_ID, di.SOFTWARE_ID }, f => Encoding.ASCII.GetString(f).TrimEnd('\0')));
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
                    // The length from Content counts the terminating zero, so "Hello" in code page
                    // 1252 gives 6.
                    message.MessageLength = (UInt16)length;
                    Assert.Equal(0, FSC_SDK.RemoteMessage(h, ref message));
                    Marshal.FreeHGlobal(message.Content);
                    Assert.Equal(0, FSC_SDK.RemoteClear(h));
                    REMOTE_LOCK remoteLock = new REMOTE_LOCK { CodePage = 866, RemoteIndication = indication };
                    remoteLock.Content = StandIn.Content("Locked", remoteLock.CodePage, out length);
                    remoteLock.MessageLength = (UInt16)length;
                    Assert.Equal(0, FSC_SDK.RemoteLock(h, ref remoteLock));
                    Marshal.FreeHGlobal(remoteLock.Content);
                    Assert.Equal(0, FSC_SDK.RemoteUnlock(h));

                    // Each Line call returns the last log line that starts with the call's name.
                    // EndsWith ignores whatever the log writes before these fields.
                    const string ind = "BeepingType=1 NumberOfBeep=2 VibrationDuration=3 NumberOfVibration=4";
                    Assert.EndsWith(ind, device.Line("RemoteIndication"));
                    Assert.EndsWith("CodePage=1252 MessageType=3 " + ind + " AutoMessageClear=5 ManualMessageClear=1 Content=Hello", device.Line("RemoteMessage"));
                    Assert.EndsWith("CodePage=866 " + ind + " Locked=1 Content=Locked", device.Line("RemoteLock"));
                    Assert.EndsWith("Locked=0", device.Line("RemoteUnlock"));
                });
        }
    }
}
