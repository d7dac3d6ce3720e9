/*
 * Each binding type is loaded by name and its static SearchCOMW is called with "COM1:9600" while a
 * StandIn is alive; the test checks the line StandIn reports for that call, then disconnects.
 */
using System;
using Xunit;

namespace Tests
{
    /// <summary>
    /// The wide port search of each binding (003, 004, 005, 006) hands the device the port named.
    /// </summary>
    public class WideSearchTests
    {
        [Theory]
        [InlineData("Samples.FSC_SDK, Samples003")]
        [InlineData("Samples.FSC_SDK, Samples004")]
        [InlineData("RemoteSetting.FSC_SDK, RemoteSetting")]
        [InlineData("StermDemoApp_CCharp.ImportSDK, StermDemoAppCCharp")]
        public void SearchComWOpensThePortNamed(string binding)
        {
            // Passing true makes a missing assembly or type throw rather than return null.
            Type type = Type.GetType(binding, true);
            using (var device = new StandIn())
            {
                // The returned int is later handed to Disconnect.
                int hConnect = (int)type.GetMethod("SearchCOMW").Invoke(null, new object[] { "COM1:9600" });
                // Only the tail is compared, so whatever precedes LastError may vary.
                Assert.EndsWith(" LastError=0 Port=COM1 Baud=9600 Str=COM1:9600", device.Line("SearchCOMW"));
                type.GetMethod("Disconnect").Invoke(null, new object[] { hConnect });
            }
        }
    }
}
