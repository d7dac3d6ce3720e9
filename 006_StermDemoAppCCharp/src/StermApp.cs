/*
 * Runs a serial-port terminal demo from one form. At load it fills the port list, reads the two
 * CSV names from the ini beside the executable and loads both tables. Connect opens the port
 * through ImportSDK and registers RecvDataFromSocketCallBack with a record suffix packed into OP.
 * Each incoming frame is sorted by the letter at byte 8 and moves the page state in g_APChoose;
 * the answer is a CreatePage page built from the shared Page_Info, and confirmed values are
 * written back to the CSV files. Closing quits the page, disconnects and frees the receive buffer.
 */
using StermDemoApp_CCharp.DataProcess.CreatePage;
using System;
using System.ComponentModel;
using System.Data;
using System.IO;
using System.IO.Ports;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;

namespace StermDemoApp_CCharp
{
    /// <summary>
    /// Main window: opens the port, reads Global.ini and both CSV files, and answers the
    /// terminal's frames with the pages of CreatePage.
    /// </summary>
    public partial class StermApp : Form
    {
        /// <summary>
        /// ReadInitFile joins this name to the executable's folder, so it does not depend on the
        /// current directory.
        /// </summary>
        public const string INI_FILE_NAME = "Global.ini";

        private int hConnect;//连接句柄
        /// <summary>
        /// Passed by ref to every CreatePage call, so its param, index, image path and code page
        /// carry from one page to the next.
        /// </summary>
        private PageInfo Page_Info;
        /// <summary>
        /// Filled by ReadInitFile; Load then replaces ImagePath with the Image folder beside the
        /// executable.
        /// </summary>
        private Tag_IniData g_IniDtata;
        /// <summary>
        /// Page state: 0 welcome, 1 menu, 1x stock-taking pages using CSV01, 2x and 24x
        /// patient-care pages using CSV02.
        /// </summary>
        private int g_APChoose;
        /// <summary>
        /// One page builder for the whole session; it is given hConnect at connect so its pages go
        /// to the same connection.
        /// </summary>
        private CreatePage CP = new CreatePage();
        /// <summary>
        /// Loaded once at Load and searched on scans; ModfCSV changes the rows in memory and then
        /// rewrites the file from them.
        /// </summary>
        private DataTable CSV01;
        private DataTable CSV02;
        /// <summary>
        /// Rebuilt whenever notification is registered, at connect and in DelegateMethod, so it
        /// always carries the current suffix.
        /// </summary>
        private uint OP;
        /// <summary>
        /// Holding the delegate in a field keeps it reachable for as long as the unmanaged side may
        /// call it.
        /// </summary>
        private DelegateNotifyCallBack myCallBack;
        /// <summary>
        /// 256 bytes, the same length given to EnableDecodeNotify; it lives for the life of the
        /// form and is freed in StermApp_Closing.
        /// </summary>
        private IntPtr UnmanagedPointerBuf = Marshal.AllocHGlobal(256);
        // CR LF until an R frame sets another suffix, the same default OP registers at connect.
        private byte[] RecordSuffix = new byte[] { 0xD, 0xA };

        /// <summary>
        /// The signature used with BeginInvoke to run DelegateMethod on the form's thread.
        /// </summary>
        public delegate void InvokeDelegate(byte[] rs);

        public StermApp()
        {
            InitializeComponent();
        }

        #region 窗体事件

        /// <summary>
        /// Runs before any connection can be made, so param, the tables and the image path are
        /// ready when the first frame arrives.
        /// </summary>
        private void StermApp_Load(object sender, EventArgs e)
        {
            GetComList(comboBox1);
            // param gets 12 slots, and LookupCSV fills one per CSV column.
            Page_Info.param = new string[12];
            if (comboBox1.Items.Count != 0)
                comboBox1.SelectedIndex = 0;
            else
                comboBox1.Text = "";

            // Selecting index 0 of comboBox3 raises SelectedIndexChanged, which sets
            // Page_Info.Codepage to " 437" before any page is built.
            comboBox2.SelectedIndex = 0;
            comboBox3.SelectedIndex = 0;
            // Disconnect stays disabled until a connection succeeds.
            button2.Enabled = false;

            // A missing ini leaves the CSV names null, and File.Exists(null) is false, so the CSV
            // failure message follows as well.
            int val = ReadInitFile(INI_FILE_NAME, ref g_IniDtata);
            if (val != 0)
            {
                textBox1.AppendText("Open Init file falid !\r\n");
                textBox1.AppendText("Please exit application !\r\n");
            }

            // The CSV names are used as given, so relative names resolve against the current
            // directory, while the ini is looked up beside the executable.
            if (File.Exists(g_IniDtata.CSVName01) && File.Exists(g_IniDtata.CSVName02))
            {
                CSV01 = ReadCSV(g_IniDtata.CSVName01, "StockTakingTable");
                CSV02 = ReadCSV(g_IniDtata.CSVName02, "PatientCareTable");
            }
            else
            {
                textBox1.AppendText("Open CSV file falid !\r\n");
                textBox1.AppendText("Please exit application !\r\n");
            }

            // Images always come from the Image folder beside the executable.
            g_IniDtata.ImagePath = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "Image") + Path.DirectorySeparatorChar;
            // Page builders take the image folder from Page_Info, not from g_IniDtata.
            Page_Info.imagepath = g_IniDtata.ImagePath;
        }

        //连接
        private void button1_Click(object sender, EventArgs e)
        {
            // Stays 0 unless GetLastErrorCode reports otherwise.
            int last_err = 0;
            try
            {
                // The port string joins name and baud rate, e.g. "COM3" and "115200" give
                // "COM3:115200"; with no port chosen nothing happens.
                if (comboBox1.Text != "")
                    hConnect = ImportSDK.SearchCOMA(comboBox1.Text + ":" + comboBox2.Text);
                else
                    return;
            }
            catch (Exception ex)
            {
                textBox1.AppendText(ex.ToString() + "\r\n");
                return;
            }
            // Success is judged by the error code on the returned handle, and only 0 counts as
            // connected.
            last_err = ImportSDK.GetLastErrorCode(hConnect);
            if (last_err == 0)
            {
                textBox1.AppendText("Connected!\r\n");
                button1.Enabled = false;
                button2.Enabled = true;
                // Shares the handle so the pages CP builds are sent on this connection.
                CP.hConnect = hConnect;
                // Bytes 2 and 3 of OP carry the two record-suffix bytes, CR then LF by default.
                OP = 0x1 | 0x20 | (0xDu << 16) | (0xAu << 24);
                myCallBack = new DelegateNotifyCallBack(RecvDataFromSocketCallBack);
                ImportSDK.EnableDecodeNotify(hConnect, IntPtr.Zero, OP, UnmanagedPointerBuf, 256, myCallBack);
            }
            else
            {
                textBox1.AppendText("Open COM failed!\r\n");
            }
        }

        //断开
        private void button2_Click(object sender, EventArgs e)
        {
            try
            {
                // If the handle is no longer connected, nothing is sent and the buttons keep their
                // state.
                if (ImportSDK.IfConnected(hConnect))
                {
                    // The page is quit before Disconnect, while the connection is still open.
                    CP.QuitPage(ref Page_Info);
                    ImportSDK.Disconnect(hConnect);
                    textBox1.AppendText("Disconnected!\r\n");
                    button1.Enabled = true;
                    button2.Enabled = false;
                }
            }
            catch (Exception ex)
            {
                textBox1.AppendText(ex.ToString() + "\r\n");
            }
        }

        private void comboBox1_DropDown(object sender, EventArgs e)
        {
            GetComList(comboBox1);
        }

        private void comboBox3_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (comboBox3.Text != "")
                Page_Info.Codepage = CodePageStr(comboBox3.Text);
        }

        private void StermApp_Closing(object sender, CancelEventArgs e)
        {
            // Called whether or not a connection was ever made.
            CP.QuitPage(ref Page_Info);
            // Disconnecting first stops the notification that writes into the buffer handed to
            // EnableDecodeNotify; the buffer is released only here.
            if (ImportSDK.IfConnected(hConnect))
                ImportSDK.Disconnect(hConnect);
            Marshal.FreeHGlobal(UnmanagedPointerBuf);
        }

        #endregion

        #region 终端数据处理

        /// <summary>
        /// Called at Load and on every drop-down, so ports attached later show up; the current list
        /// is cleared first.
        /// </summary>
        public void GetComList(ComboBox CB_COM)
        {
            CB_COM.Items.Clear();
            foreach (string m_MyCom in SerialPort.GetPortNames())
                CB_COM.Items.Add(m_MyCom);
        }

        /// <summary>
        /// Handles one frame from the decode notification. Byte 8 holds the type letter and the
        /// payload starts at byte 10. Input frames are interpreted according to the current
        /// g_APChoose and answered with the next page.
        /// </summary>
        public void RecvDataFromSocketCallBack(IntPtr ptr_Buf, int len)
        {
            int nSize = 0;
            byte ch = 0;
            // A frame must reach byte 8, which holds the record type letter.
            if (len <= 8)
                return;
            // The bytes are copied out of the unmanaged buffer into a managed array before any
            // parsing.
            byte[] buf = new byte[len];
            for (int i = 0; i < len; i++)
            {
                buf[i] = Marshal.ReadByte(ptr_Buf, i);
                // The last occurrence of the first suffix byte marks the end of the payload.
                if (buf[i] == RecordSuffix[0])
                    nSize = len - i;
            }

            // The payload runs from byte 10 up to the suffix; it is empty when the suffix sits
            // at or before byte 10.
            byte[] bar_quant = new byte[Math.Max(len - nSize - 10, 0)];
            if (bar_quant.Length > 0)
                Array.Copy(buf, 10, bar_quant, 0, bar_quant.Length);
            // Decoded with Encoding.Default, the same decoding LookupCSV uses, so scanned codes
            // compare equal to the table strings.
            string Read_value = Encoding.Default.GetString(bar_quant);
            // The whole frame is decoded here so that the fields of an R frame can be split on
            // ';'.
            string check = Encoding.Default.GetString(buf);
            int found;

            // Byte 8 selects the record type: R sets the suffix, B, Q and P carry input, K
            // carries a key, and E resets the suffix.
            switch ((char)buf[8])
            {
                case 'R':
                case 'r':
                    // Every field containing "RS" is handled, e.g. "RS=13,10" passes "13,10" to
                    // GetRecordSuffix.
                    string[] tmp = check.Split(';');
                    for (int i = 0; i < tmp.Length; i++)
                    {
                        if (tmp[i].IndexOf("RS") != -1)
                        {
                            // "RS=13,10" makes 13, 10 the new record suffix.
                            RecordSuffix = GetRecordSuffix(tmp[i].Substring(tmp[i].IndexOf("=") + 1));
                            // Re-registration is queued to the form's thread and does not run
                            // inside this callback.
                            BeginInvoke(new InvokeDelegate(DelegateMethod), new object[] { RecordSuffix });
                            // After a suffix change the terminal is sent back to the welcome page,
                            // and the state is reset to 0, so the next key opens the menu.
                            CP.CreatePage_Welcome(ref Page_Info);
                            g_APChoose = 0;
                        }
                    }
                    break;
                case 'B':
                case 'b':
                    // A barcode is taken only on the scan pages 11 and 21 and the value page 245.
                    switch (g_APChoose)
                    {
                        case 11:
                            // LookupCSV returns -1 for a code not in the table.
                            found = LookupCSV(CSV01, bar_quant, ref Page_Info);
                            // When the code is not found, state 12 follows and any key returns to
                            // the scan page. A found record goes to state 131, where L moves on to
                            // quantity entry.
                            if (found != 0)
                            {
                                CP.CreatePage_AP1_Page2(ref Page_Info);
                                g_APChoose = 12;
                            }
                            else
                            {
                                CP.CreatePage_AP1_Page3_1(ref Page_Info);
                                g_APChoose = 131;
                            }
                            break;
                        case 21:
                            // In the patient-care flow the branches are reversed compared with
                            // stock taking: a code not found goes to state 23, and a found record
                            // goes to 22.
                            found = LookupCSV(CSV02, bar_quant, ref Page_Info);
                            if (found != 0)
                            {
                                CP.CreatePage_AP2_Page3(ref Page_Info);
                                g_APChoose = 23;
                            }
                            else
                            {
                                CP.CreatePage_AP2_Page2(ref Page_Info);
                                g_APChoose = 22;
                            }
                            break;
                        case 245:
                            // param[9] holds the value that ModfCSV later writes into the
                            // patient-care file.
                            Page_Info.param[9] = Read_value;
                            CP.CreatePage_AP2_Page4_7(ref Page_Info);
                            g_APChoose = 247;
                            break;
                        default:
                            // A barcode on any other page is answered with an empty page and
                            // leaves the state unchanged.
                            CP.CreatePage_Empty(ref Page_Info);
                            break;
                    }
                    break;
                case 'Q':
                case 'q':
                    switch (g_APChoose)
                    {
                        case 13:
                            // param[3] holds the quantity that ModfCSV writes into the
                            // stock-taking file on confirmation.
                            Page_Info.param[3] = Read_value;
                            CP.CreatePage_AP1_Page4(ref Page_Info);
                            g_APChoose = 14;
                            break;
                        default:
                            CP.CreatePage_Empty(ref Page_Info);
                            break;
                    }
                    break;
                case 'P':
                case 'p':
                    // P carries either input: a quantity on page 13, as Q does, else a barcode.
                    if (g_APChoose == 13)
                        goto case 'Q';
                    // On any other page, P is handled exactly like a barcode frame.
                    goto case 'B';
                case 'K':
                case 'k':
                    // A length above 8 does not guarantee byte 10, so key frames check for it
                    // separately.
                    if (buf.Length <= 10)
                        return;
                    // ch holds the key letter from byte 10; any letter the current state does not
                    // handle is answered with an empty page.
                    ch = buf[10];
                    // L moves forward, R moves back, and U and D step the menu selection.
                    switch (g_APChoose)
                    {
                        // On the welcome page any key opens the menu with entry 1 selected.
                        case 0:
                            Page_Info.index = 1;
                            CP.CreatePage_Menu(ref Page_Info);
                            g_APChoose = 1;
                            break;
                        case 1:
                            // L opens the selected application: entry 1 goes to stock taking
                            // (state 11) and entry 2 goes to patient care (state 21).
                            if (ch == 'L')
                            {
                                if (Page_Info.index == 1)
                                {
                                    CP.CreatePage_AP1_Page1(ref Page_Info);
                                    g_APChoose = 11;
                                }
                                else if (Page_Info.index == 2)
                                {
                                    CP.CreatePage_AP2_Page1(ref Page_Info);
                                    g_APChoose = 21;
                                }
                            }
                            else if (ch == 'U')
                            {
                                // The menu has two entries and the selection wraps.
                                if (Page_Info.index != 1)
                                    Page_Info.index = Page_Info.index - 1;
                                else
                                    Page_Info.index = 2;
                                CP.CreatePage_Menu(ref Page_Info);
                                g_APChoose = 1;
                            }
                            else if (ch == 'D')
                            {
                                if (Page_Info.index != 2)
                                    Page_Info.index = Page_Info.index + 1;
                                else
                                    Page_Info.index = 1;
                                CP.CreatePage_Menu(ref Page_Info);
                                g_APChoose = 1;
                            }
                            else
                                CP.CreatePage_Empty(ref Page_Info);
                            break;
                        case 11:
                        case 21:
                            if (ch == 'R')
                            {
                                CP.CreatePage_Menu(ref Page_Info);
                                g_APChoose = 1;
                            }
                            else
                                CP.CreatePage_Empty(ref Page_Info);
                            break;
                        // State 12 shows the not-found page; any key returns to the scan page.
                        case 12:
                            CP.CreatePage_AP1_Page1(ref Page_Info);
                            g_APChoose = 11;
                            break;
                        case 13:
                            if (ch == 'R')
                            {
                                CP.CreatePage_AP1_Page1(ref Page_Info);
                                g_APChoose = 11;
                            }
                            else
                                CP.CreatePage_Empty(ref Page_Info);
                            break;
                        case 131:
                            if (ch == 'R')
                            {
                                CP.CreatePage_AP1_Page1(ref Page_Info);
                                g_APChoose = 11;
                                // The stored quantity is emptied when going back to scanning.
                                Page_Info.param[3] = "";
                            }
                            else if (ch == 'L')
                            {
                                CP.CreatePage_AP1_Page3(ref Page_Info);
                                g_APChoose = 13;
                            }
                            else
                                CP.CreatePage_Empty(ref Page_Info);
                            break;
                        case 14:
                            if (ch == 'R')
                            {
                                CP.CreatePage_AP1_Page3(ref Page_Info);
                                g_APChoose = 13;
                                // Going back to quantity entry empties param[3], so a Q or P frame
                                // must set it again before the next save.
                                Page_Info.param[3] = "";
                            }
                            else if (ch == 'L')
                            {
                                // The quantity is saved to the stock-taking file before the
                                // confirmation page is built.
                                ModfCSV(CSV01, g_IniDtata.CSVName01, ref Page_Info);
                                CP.CreatePage_AP1_Page5(ref Page_Info);
                                g_APChoose = 15;
                            }
                            else
                                CP.CreatePage_Empty(ref Page_Info);
                            break;
                        case 15:
                            if (ch == 'R')
                            {
                                CP.CreatePage_AP1_Page3(ref Page_Info);
                                g_APChoose = 13;
                                Page_Info.param[3] = "";
                            }
                            else if (ch == 'L')
                            {
                                // After a confirmed save, L starts the next scan.
                                CP.CreatePage_AP1_Page1(ref Page_Info);
                                g_APChoose = 11;
                            }
                            else
                                CP.CreatePage_Empty(ref Page_Info);
                            break;
                        // State 23 shows the not-found page in patient care; any key returns to
                        // the scan page.
                        case 23:
                            CP.CreatePage_AP2_Page1(ref Page_Info);
                            g_APChoose = 21;
                            break;
                        case 22:
                            if (ch == 'R')
                            {
                                CP.CreatePage_AP2_Page1(ref Page_Info);
                                g_APChoose = 21;
                                // Here too, the way back to scanning empties param[3].
                                Page_Info.param[3] = "";
                            }
                            else if (ch == 'L')
                            {
                                CP.CreatePage_AP2_Page4(ref Page_Info);
                                g_APChoose = 24;
                            }
                            else
                                CP.CreatePage_Empty(ref Page_Info);
                            break;
                        case 24:
                            if (ch == 'R')
                            {
                                CP.CreatePage_AP2_Page2(ref Page_Info);
                                g_APChoose = 22;
                            }
                            else if (ch == 'L')
                            {
                                // State 245 waits for a B or P frame, which fills param[9] and
                                // moves on to 247.
                                CP.CreatePage_AP2_Page4_5(ref Page_Info);
                                g_APChoose = 245;
                            }
                            else
                                CP.CreatePage_Empty(ref Page_Info);
                            break;
                        case 245:
                            if (ch == 'R')
                            {
                                CP.CreatePage_AP2_Page4(ref Page_Info);
                                g_APChoose = 24;
                            }
                            else
                                CP.CreatePage_Empty(ref Page_Info);
                            break;
                        case 247:
                            if (ch == 'R')
                            {
                                CP.CreatePage_AP2_Page4_5(ref Page_Info);
                                g_APChoose = 245;
                            }
                            else if (ch == 'L')
                            {
                                // Saves param[9] into the last column of the patient-care rows
                                // keyed by param[0].
                                ModfCSV(CSV02, g_IniDtata.CSVName02, ref Page_Info);
                                CP.CreatePage_AP2_Page5(ref Page_Info);
                                g_APChoose = 25;
                            }
                            else
                                CP.CreatePage_Empty(ref Page_Info);
                            break;
                        case 25:
                            if (ch == 'R')
                            {
                                CP.CreatePage_AP2_Page4_5(ref Page_Info);
                                g_APChoose = 245;
                            }
                            else if (ch == 'L')
                            {
                                // After the save, L returns to the patient-care scan page.
                                CP.CreatePage_AP2_Page1(ref Page_Info);
                                g_APChoose = 21;
                            }
                            else
                                CP.CreatePage_Empty(ref Page_Info);
                            break;
                        default:
                            CP.CreatePage_Empty(ref Page_Info);
                            break;
                    }
                    break;
                case 'E':
                case 'e':
                    // Only the first two bytes are reset; a third byte left by GetRecordSuffix is
                    // not used by DelegateMethod.
                    RecordSuffix[0] = 0xD;
                    RecordSuffix[1] = 0xA;
                    // The reset is applied by registering notification again, just as for an R
                    // frame.
                    BeginInvoke(new InvokeDelegate(DelegateMethod), new object[] { RecordSuffix });
                    break;
            }
        }

        /// <summary>
        /// Re-registers notification with the suffix rs; a single-byte suffix arrives with
        /// rs[1] = 0xFF.
        /// </summary>
        public void DelegateMethod(byte[] rs)
        {
            // Example: rs {13, 10} gives 0x21 | 0x0D0000 | 0x0A000000 = 0x0A0D0021; rs {59, 0xFF}
            // gives 0xFF3B0021.
            OP = 0x1 | 0x20 | ((uint)rs[0] << 16) | ((uint)rs[1] << 24);
            // A new delegate replaces the one in the field, keeping the one now registered
            // reachable.
            myCallBack = new DelegateNotifyCallBack(RecvDataFromSocketCallBack);
            ImportSDK.EnableDecodeNotify(hConnect, IntPtr.Zero, OP, UnmanagedPointerBuf, 256, myCallBack);
        }

        /// <summary>
        /// Parses "a,b" into two bytes, or a single number into one byte followed by 0xFF.
        /// </summary>
        public byte[] GetRecordSuffix(string str)
        {
            // Three bytes are allocated, but only the first two are set; the third stays 0.
            byte[] tmp_buf = new byte[3];
            if (str.IndexOf(',') != -1)
            {
                string[] Res = str.Split(',');
                // Example: "13,10" gives {13, 10, 0}, and "59" gives {59, 0xFF, 0}. A value above
                // 255 makes Convert.ToByte throw, and a non-numeric value makes int.Parse throw.
                tmp_buf[0] = Convert.ToByte(int.Parse(Res[0]));
                tmp_buf[1] = Convert.ToByte(int.Parse(Res[1]));
            }
            else
            {
                tmp_buf[0] = Convert.ToByte(int.Parse(str));
                tmp_buf[1] = 0xFF;
            }
            return tmp_buf;
        }

        #endregion

        #region 文件读写

        /// <summary>
        /// Returns -1 only when the ini is missing. Empty values still return 0, with ptIni left
        /// unchanged.
        /// </summary>
        public int ReadInitFile(string FileName, ref Tag_IniData ptIni)
        {
            FileName = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), FileName);
            if (!File.Exists(FileName))
                return -1;

            StringBuilder csvName01 = new StringBuilder(255);
            StringBuilder csvName02 = new StringBuilder(255);
            StringBuilder imagePath = new StringBuilder(255);
            // Reads the keys of [Section] into buffers of up to 255 characters, with "" as the
            // default when a key is absent.
            ImportSDK.GetPrivateProfileString("Section", "CSVNAME1", "", csvName01, 255, FileName);
            ImportSDK.GetPrivateProfileString("Section", "CSVNAME2", "", csvName02, 255, FileName);
            ImportSDK.GetPrivateProfileString("Section", "IMAGEPATH", "", imagePath, 255, FileName);
            // The values are stored only when all three are non-empty.
            if (csvName01.ToString() != "" && csvName02.ToString() != "" && imagePath.ToString() != "")
            {
                ptIni.CSVName01 = csvName01.ToString();
                ptIni.CSVName02 = csvName02.ToString();
                ptIni.ImagePath = imagePath.ToString();
            }
            else
            {
                textBox1.AppendText("Can't find the value!");
            }
            return 0;
        }

        /// <summary>
        /// The first line becomes the column names and later lines become rows; blank lines are
        /// skipped. Returns null if the file is missing or reading fails.
        /// </summary>
        public DataTable ReadCSV(string path, string TableName)
        {
            if (!File.Exists(path))
            {
                textBox1.AppendText("File does not exist:\r\n" + path + "No File");
                return null;
            }
            int prev_count = 0;
            bool is_Col_row = true;
            // Read as UTF-16 (Encoding.Unicode), the same encoding ModfCSV writes, so a saved file
            // can be read again.
            FileStream NewFs = new FileStream(path, FileMode.Open, FileAccess.Read);
            StreamReader NewSr = new StreamReader(NewFs, Encoding.Unicode);
            DataTable dt = new DataTable(TableName);
            string str = null;
            try
            {
                while ((str = NewSr.ReadLine()) != null)
                {
                    if (str == "")
                        continue;
                    // Fields are split on every comma with no quoting.
                    string[] strValues = str.Split(',');
                    if (is_Col_row)
                    {
                        is_Col_row = false;
                        // Example: a header "Code,Name,Qty" makes three columns. A duplicate
                        // header name makes Columns.Add throw and the read fails.
                        prev_count = strValues.Length;
                        for (int i = 0; i < prev_count; i++)
                            dt.Columns.Add(new DataColumn(strValues[i]));
                    }
                    else
                    {
                        // A row with fewer fields than the header throws and the read fails.
                        DataRow dr = dt.NewRow();
                        // Fields beyond the header count are dropped, since only prev_count values
                        // are copied.
                        for (int i = 0; i < prev_count; i++)
                            dr[i] = strValues[i];
                        dt.Rows.Add(dr);
                    }
                }
                NewSr.Close();
                NewFs.Close();
                return dt;
            }
            catch (Exception ex)
            {
                NewSr.Close();
                textBox1.AppendText(ex.ToString());
                MessageBox.Show(ex.ToString());
                return null;
            }
        }

        /// <summary>
        /// Finds the first row whose column 0 equals the scanned code and copies it into param.
        /// Returns 0 on a match and -1 otherwise, leaving the scanned code in param[0].
        /// </summary>
        public int LookupCSV(DataTable dt, byte[] data, ref PageInfo Page_Info)
        {
            // Decoded the same way as Read_value in the callback, so both sides compare as the
            // same string.
            string Read_value = Encoding.Default.GetString(data);
            foreach (DataRow dr in dt.Rows)
            {
                if (dr[0].ToString() == Read_value)
                {
                    // Column i goes to param[i], so a table wider than the 12 slots of param
                    // throws.
                    for (int i = 0; i < dt.Columns.Count; i++)
                        Page_Info.param[i] = dr[i].ToString();
                    return 0;
                }
            }
            // Without a match only param[0] changes; the other slots keep the values of the
            // previous lookup.
            Page_Info.param[0] = Read_value;
            return -1;
        }

        /// <summary>
        /// Writes the entered value into the last column of the rows keyed by param[0] and
        /// rewrites the whole file: param[3] for the stock-taking file, param[9] for the
        /// patient-care file.
        /// </summary>
        public int ModfCSV(DataTable dt, string path, ref PageInfo Page_Info)
        {
            StringBuilder sb = new StringBuilder();
            // The last column, at index col_num - 1, is the one updated.
            int col_num = dt.Columns.Count;
            // Every row whose first column equals this key gets the new value.
            string key_value = Page_Info.param[0];

            // FileMode.Create empties the file at once, before the table is serialized.
            FileStream NewFs = new FileStream(path, FileMode.Create, FileAccess.Write);
            StreamWriter NewSr = new StreamWriter(NewFs, Encoding.Unicode);

            // The path decides which param slot is written. For any other path no row changes, but
            // the file is still rewritten.
            if (path == g_IniDtata.CSVName01)
            {
                foreach (DataRow dr in dt.Rows)
                    if (dr[0].ToString() == key_value)
                        dr[col_num - 1] = Page_Info.param[3];
            }
            else if (path == g_IniDtata.CSVName02)
            {
                foreach (DataRow dr in dt.Rows)
                    if (dr[0].ToString() == key_value)
                        dr[col_num - 1] = Page_Info.param[9];
            }

            // The header is rebuilt from the column names, with commas between them and CR LF
            // after the last.
            for (int i = 0; i < col_num; i++)
            {
                sb.Append(dt.Columns[i].ColumnName);
                sb.Append(i == col_num - 1 ? "\r\n" : ",");
            }

            // The default view lists the rows in table order when no sort or filter is set.
            foreach (DataRowView drView in dt.DefaultView)
            {
                for (int i = 0; i < col_num; i++)
                {
                    // Values are written without quoting, matching how ReadCSV splits on commas.
                    sb.Append(drView[i].ToString());
                    if (i + 1 != col_num)
                        sb.Append(",");
                }
                sb.Append("\r\n");
            }

            // Drops the final CR LF so the file ends without a trailing newline.
            sb.Remove(sb.Length - 2, 2);
            NewSr.Write(sb.ToString());
            NewSr.Close();
            NewFs.Close();
            return 0;
        }

        /// <summary>
        /// Takes the code page number from the list text, e.g. " 437  United States" gives
        /// " 437" with the leading space kept.
        /// </summary>
        private string CodePageStr(string text)
        {
            // Three characters are taken when the fourth is a space; every current list entry has
            // three digits after one space, so " 936  Simplified Chinese (GB2312)" gives " 936".
            if (text[3] == ' ')
                return text.Substring(0, 3);
            else
                return text.Substring(0, 4);
        }

        #endregion
    }
}
