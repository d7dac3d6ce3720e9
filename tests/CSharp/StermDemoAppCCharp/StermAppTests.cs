/*
 * Drives the StermApp window through its buttons and private fields, while every SDK call the form
 * makes is logged to the FSC_LOG file. The constructor builds a private temporary folder, makes it
 * the current directory, reads the copied Global.ini into the form by reflection and shows the
 * form. Dispose disconnects, closes the form and undoes all of that. Session is the common driver:
 * it connects on COM3, appends frame lines to the FSC_FRAMES file for the device to send, and
 * pumps the message loop until the expected log fragments appear in order. Tests then compare the
 * logged pages and the rewritten CSV files.
 */
using System;
using System.Data;
using System.IO;
using System.IO.Ports;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows.Forms;
using StermDemoApp_CCharp;
using Xunit;

namespace Tests.StermDemoAppCCharp
{
    /// <summary>
    /// 006's main window over the stand-in device: each test opens it on fresh copies of 002's
    /// Global.ini and CSV files, feeds frames through FSC_FRAMES and reads the pages in FSC_LOG.
    /// </summary>
    public class StermAppTests : IDisposable
    {
        /// <summary>
        /// Each test instance gets a new folder with a random name, so runs do not share files.
        /// Dispose removes it recursively.
        /// </summary>
        readonly string dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "sterm6-" + Path.GetRandomFileName())).FullName;
        readonly string cwd = Environment.CurrentDirectory;
        readonly string log, frames;
        readonly StermApp form;

        public StermAppTests()
        {
            foreach (var name in new[] { "Global.ini", "StockTaking.csv", "PatientCare.csv" })
                File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), Path.Combine(dir, name));
            Environment.CurrentDirectory = dir; // the ini names the CSV files relative to the current folder
            log = Path.Combine(dir, "fsc.log");
            frames = Path.Combine(dir, "frames.txt");
            File.WriteAllText(frames, "");
            Environment.SetEnvironmentVariable("FSC_LOG", log);
            Environment.SetEnvironmentVariable("FSC_FRAMES", frames);
            form = new StermApp();
            // Load reads Global.ini beside the executable, which here is the test runner; the form's
            // own ReadInitFile is handed the copy's full name, which Path.Combine keeps.
            var ini = new Tag_IniData();
            // ReadInitFile must return 0. The filled Tag_IniData is then written into the private
            // g_IniDtata field.
            Assert.Equal(0, form.ReadInitFile(Path.Combine(dir, "Global.ini"), ref ini));
            Field("g_IniDtata").SetValue(form, ini);
            // Show raises Load. Setting g_IniDtata first lets Load find the CSV files even though
            // its own Global.ini lookup fails.
            form.Show();
            Application.DoEvents();
        }

        public void Dispose()
        {
            // A test that has already closed the form, as the connect test does, skips this, so no
            // click lands on a disposed form.
            if (!form.IsDisposed)
            {
                Click("button2"); // stops the device's notify thread before the form goes
                form.Close();
            }
            Environment.CurrentDirectory = cwd;
            Environment.SetEnvironmentVariable("FSC_LOG", null);
            Environment.SetEnvironmentVariable("FSC_FRAMES", null);
            Environment.SetEnvironmentVariable("FSC_PORT", null);
            Directory.Delete(dir, true);
        }

        FieldInfo Field(string name) => typeof(StermApp).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance);
        T Get<T>(string name) => (T)Field(name).GetValue(form);
        void Click(string button) => Get<Button>(button).PerformClick();
        string Log() => File.Exists(log) ? File.ReadAllText(log) : "";
        string[] Csv(string name) => File.ReadAllLines(Path.Combine(dir, name), Encoding.Unicode);

        /// <summary>Connects, lets the device send the frames, and waits until the log holds parts in order.</summary>
        string Session(string[] frameLines, params string[] parts)
        {
            Get<ComboBox>("comboBox1").Text = "COM3";
            Click("button1");
            File.AppendAllLines(frames, frameLines);
            // Polls up to 300 times at 50 ms each, about 15 seconds. Messages are pumped on every
            // pass so work the form queues to its own thread can run.
            for (int i = 0; i < 300 && !InOrder(Log(), parts); i++)
            {
                Application.DoEvents();
                Thread.Sleep(50);
            }
            // Passing the log as the message shows what did arrive when the wait ran out.
            Assert.True(InOrder(Log(), parts), Log());
            return Log();
        }

        /// <summary>
        /// at holds the start of the last match, not its end. Two equal parts in a row can
        /// therefore both match one occurrence.
        /// </summary>
        static bool InOrder(string text, string[] parts)
        {
            int at = 0;
            foreach (var part in parts)
                if ((at = text.IndexOf(part, at, StringComparison.Ordinal)) < 0)
                    return false;
            return true;
        }

        [Fact]
        public void StartListsPortsTakesCodePageAndLoadsBothCsvFiles()
        {
            // The port list must be exactly what SerialPort reports on this machine, in the same
            // order.
            Assert.Equal(SerialPort.GetPortNames(), Get<ComboBox>("comboBox1").Items.Cast<string>());
            Assert.Equal("115200", Get<ComboBox>("comboBox2").Text);
            var page = Get<PageInfo>("Page_Info");
            Assert.Equal(" 437", page.Codepage);
            Assert.Equal(12, page.param.Length);
            Assert.EndsWith("Image" + Path.DirectorySeparatorChar, page.imagepath);
            var ini = Get<Tag_IniData>("g_IniDtata");
            Assert.Equal(new[] { "StockTaking.csv", "PatientCare.csv" }, new[] { ini.CSVName01, ini.CSVName02 });
            Assert.Equal(Csv("StockTaking.csv")[1], string.Join(",", Get<DataTable>("CSV01").Rows[0].ItemArray));
            Assert.Equal(Csv("PatientCare.csv")[0], string.Join(",", Get<DataTable>("CSV02").Columns.Cast<DataColumn>()));
            // No Global.ini lies beside the test runner, so Load's own lookup reports it.
            var text = Get<TextBox>("textBox1").Text;
            Assert.Contains("Open Init file falid !", text);
            Assert.DoesNotContain("Open CSV file falid !", text);
        }

        [Fact]
        public void ConnectOpensPortAtBaudDisconnectAndClosingSendQuitPage()
        {
            Get<ComboBox>("comboBox1").Text = "COM3";
            Get<ComboBox>("comboBox2").SelectedIndex = 4;
            Click("button1");
            Assert.False(Get<Button>("button1").Enabled);
            // Index 4 of comboBox2 must give 9600 baud, logged in SearchCOMA's Str as COM3:9600.
            // The handle captured here ties the later lines to this connection.
            string h = Regex.Match(Log(), @"SearchCOMA h=(\d+) .*Str=COM3:9600").Groups[1].Value;
            // At connect, decode notify is registered with option 0x0A0D0021 and a CR LF suffix,
            // before any R frame can change it.
            Assert.Matches($"EnableDecodeNotify h={h} ret=1 .*Option=0x0A0D0021 .*size=256 .*Suffix=0D0A", Log());
            Click("button2");
            // DataLen=36 is two bytes for each of the markup's 18 characters.
            var quit = $"SendSTermData h={h} ret=1 DataLen=36 Data=<Doc QT=\"1\"></Doc>";
            Assert.True(InOrder(Log(), new[] { $"GetLastErrorCode h={h} ret=0", quit, $"Disconnect h={h} ret=1" }), Log());
            // A port the device does not answer on is reported and registers nothing.
            Environment.SetEnvironmentVariable("FSC_PORT", "COM4");
            Click("button1");
            Assert.True(Get<Button>("button1").Enabled);
            Assert.Single(Regex.Matches(Log(), "EnableDecodeNotify"));
            // The textbox must end with the COM4 failure, after the lines from the earlier connect
            // and disconnect.
            Assert.Matches(@"Connected!\s+Disconnected!\s+Open COM failed!\s*$", Get<TextBox>("textBox1").Text);
            form.Close();
            // Closing while disconnected must end the log with the quit page, then a failed
            // IfConnected, and nothing after them.
            Assert.Matches("Data=<Doc QT=\"1\"></Doc>\nIfConnected h=\\d+ ret=0\n$", Log());
        }

        [Fact]
        public void SessionRegistersTheSuffixAndWalksWelcomeMenuAndBack()
        {
            // Each frame must be followed by the page it leads to. A and D keep the menu, L after
            // them opens "Scan Patient ID", R returns to the menu, and E is followed by the
            // connect-time option registered again.
            var text = Session(new[] { "STERM001R;RS=13", "STERM001K:A", "STERM001K:D", "STERM001K:L", "STERM001K:R", "STERM001E:" },
                "Frame=STERM001R;RS=13\\r\\n", "welcome.bmp", "Press any key...",
                "Frame=STERM001K:A\\r", ">       Menu       <",
                "Frame=STERM001K:D\\r", ">       Menu       <",
                "Frame=STERM001K:L\\r", "Scan Patient ID",
                "Frame=STERM001K:R\\r", ">       Menu       <",
                "Frame=STERM001E:\\r", "Option=0x0A0D0021");
            // RS=13 is re-registered on the form's thread as a single suffix byte.
            Assert.Matches("Option=0xFF0D0021 .*Suffix=0D Started=0", text);
        }

        [Fact]
        public void StockTakingSavesTheQuantityIntoCsv1()
        {
            var before = Csv("StockTaking.csv");
            // key is the first field of the first data row, so this test needs at least one row in
            // the copied StockTaking.csv.
            var key = before[1].Split(',')[0];
            // The first scan comes before any R frame, under the CR LF suffix registered at connect.
            Session(new[] { "STERM001K:A", "STERM001K:L", "STERM001B:" + key,
                            "STERM001R;RS=13,10", "STERM001K:A", "STERM001K:L", "STERM001B:NOSUCH", "STERM001K:A",
                            "STERM001B:" + key, "STERM001K:L", "STERM001Q:57", "STERM001K:L" },
                "Scan Product NO.", "LK=\"Correct\"", ">" + key + "<", "Frame=STERM001R;RS=13,10", "Scan Product NO.", ">NOSUCH</T><T>\\r</T><T FC=\"#FFFF00\">Data not found!", "Scan Product NO.",
                "LK=\"Correct\"", ">" + key + "<", "Input Quantity", "LK=\"Save\"", ">57<", "Record Saved!");
            // Only the scanned key's row changes: everything after its last comma becomes 57, the
            // value sent by the Q frame. The NOSUCH scan must change nothing.
            var expected = before.Select(l => l.StartsWith(key + ",") ? l.Substring(0, l.LastIndexOf(',') + 1) + "57" : l);
            Assert.Equal(expected, Csv("StockTaking.csv"));
        }

        [Fact]
        public void ReadCsvSkipsABlankLineAndKeepsTheRowsAfterIt()
        {
            var file = Path.Combine(dir, "blank.csv");
            // Encoding.Unicode matches how Csv reads the app's files. The header A,B gives the
            // columns, so only two rows are expected.
            File.WriteAllText(file, "A,B\r\n1,2\r\n\r\n3,4", Encoding.Unicode);
            Assert.Equal(new[] { "1,2", "3,4" }, form.ReadCSV(file, "T").Rows.Cast<DataRow>().Select(r => string.Join(",", r.ItemArray)));
        }

        [Fact]
        public void PatientCareSavesTheNurseIdIntoCsv2()
        {
            var before = Csv("PatientCare.csv");
            // row[0] is the ID scanned. The session expects row[1] and row[5] as page texts and
            // row[4] as the image file name under Image.
            var row = before[1].Split(',');
            Session(new[] { "STERM001R;RS=13,10", "STERM001K:A", "STERM001K:D", "STERM001K:L", "STERM001B:NOSUCH", "STERM001K:A",
                            "STERM001B:" + row[0], "STERM001K:L", "STERM001K:L", "STERM001B:N123", "STERM001K:L" },
                "Scan Patient ID", "Patient Info", ">NOSUCH<", "Data not found!", "Scan Patient ID",
                "Image" + Path.DirectorySeparatorChar + row[4] + "</I>", ">" + row[1] + "<", "Treatment", ">" + row[5] + "<",
                "Scan Nurse ID:", "LK=\"Save\"", ">N123<", "Record Saved!");
            // As in the stock-taking test, only the matching row's last field changes, here to the
            // nurse ID N123.
            var expected = before.Select(l => l.StartsWith(row[0] + ",") ? l.Substring(0, l.LastIndexOf(',') + 1) + "N123" : l);
            Assert.Equal(expected, Csv("PatientCare.csv"));
        }
    }
}
