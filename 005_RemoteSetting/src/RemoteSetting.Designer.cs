namespace RemoteSetting
{
    partial class RemoteSetting
    {
        /// <summary>
        /// 必需的设计器变量。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 清理所有正在使用的资源。
        /// </summary>
        /// <param name="disposing">如果应释放托管资源，为 true；否则为 false。</param>
        protected override void Dispose(bool disposing)
        {
            // components is only non-null when the designer adds components that need disposing.
            // The controls themselves are disposed by base.Dispose.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows 窗体设计器生成的代码

        /// <summary>
        /// 设计器支持所需的方法 - 不要
        /// 使用代码编辑器修改此方法的内容。
        /// </summary>
        private void InitializeComponent()
        {
            this.toolStrip1 = new System.Windows.Forms.ToolStrip();
            this.toolStripLabel1 = new System.Windows.Forms.ToolStripLabel();
            this.cb_comport = new System.Windows.Forms.ToolStripComboBox();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.Bt_SearchCOM = new System.Windows.Forms.ToolStripButton();
            this.Bt_Disconnet = new System.Windows.Forms.ToolStripButton();
            this.bt_help = new System.Windows.Forms.ToolStripButton();
            this.tabControl_setting = new System.Windows.Forms.TabControl();
            this.tp_code39 = new System.Windows.Forms.TabPage();
            this.cb_c39_100 = new System.Windows.Forms.ComboBox();
            this.cb_c39_80 = new System.Windows.Forms.ComboBox();
            this.cb_c39_40 = new System.Windows.Forms.ComboBox();
            this.cb_c39_20 = new System.Windows.Forms.ComboBox();
            this.cb_c39_10 = new System.Windows.Forms.ComboBox();
            this.cb_c39_8 = new System.Windows.Forms.ComboBox();
            this.cb_c39_4 = new System.Windows.Forms.ComboBox();
            this.cb_c39_2 = new System.Windows.Forms.ComboBox();
            this.cb_c39_1 = new System.Windows.Forms.ComboBox();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.Bt_SetCode39 = new System.Windows.Forms.Button();
            this.Bt_GetCode39 = new System.Windows.Forms.Button();
            this.label18 = new System.Windows.Forms.Label();
            this.label16 = new System.Windows.Forms.Label();
            this.label14 = new System.Windows.Forms.Label();
            this.label12 = new System.Windows.Forms.Label();
            this.label10 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.tp_ean = new System.Windows.Forms.TabPage();
            this.cb_ean_80 = new System.Windows.Forms.ComboBox();
            this.cb_ean_40 = new System.Windows.Forms.ComboBox();
            this.cb_ean_20 = new System.Windows.Forms.ComboBox();
            this.cb_ean_10 = new System.Windows.Forms.ComboBox();
            this.cb_ean_8 = new System.Windows.Forms.ComboBox();
            this.cb_ean_4 = new System.Windows.Forms.ComboBox();
            this.cb_ean_2 = new System.Windows.Forms.ComboBox();
            this.cb_ean_1 = new System.Windows.Forms.ComboBox();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.Bt_GetEAN = new System.Windows.Forms.Button();
            this.label22 = new System.Windows.Forms.Label();
            this.label24 = new System.Windows.Forms.Label();
            this.label26 = new System.Windows.Forms.Label();
            this.label28 = new System.Windows.Forms.Label();
            this.Bt_SetEAN = new System.Windows.Forms.Button();
            this.label30 = new System.Windows.Forms.Label();
            this.label32 = new System.Windows.Forms.Label();
            this.label34 = new System.Windows.Forms.Label();
            this.label36 = new System.Windows.Forms.Label();
            this.label19 = new System.Windows.Forms.Label();
            this.bt_setting = new System.Windows.Forms.Button();
            this.toolStrip1.SuspendLayout();
            this.tabControl_setting.SuspendLayout();
            this.tp_code39.SuspendLayout();
            this.tp_ean.SuspendLayout();
            this.SuspendLayout();
            // 
            // toolStrip1
            // 
            this.toolStrip1.Font = new System.Drawing.Font("Arial", 14F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.toolStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripLabel1,
            this.cb_comport,
            this.toolStripSeparator1,
            this.Bt_SearchCOM,
            this.Bt_Disconnet,
            this.bt_help});
            this.toolStrip1.Location = new System.Drawing.Point(0, 0);
            this.toolStrip1.Name = "toolStrip1";
            this.toolStrip1.Size = new System.Drawing.Size(644, 25);
            this.toolStrip1.TabIndex = 0;
            this.toolStrip1.Text = "toolStrip1";
            // 
            // toolStripLabel1
            // 
            this.toolStripLabel1.Image = global::RemoteSetting.Properties.Resources._01;
            this.toolStripLabel1.Name = "toolStripLabel1";
            this.toolStripLabel1.Size = new System.Drawing.Size(90, 22);
            this.toolStripLabel1.Text = "COM Port:";
            // 
            // cb_comport
            // 
            this.cb_comport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cb_comport.Font = new System.Drawing.Font("Arial", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.cb_comport.Items.AddRange(new object[] {
            "COM1"});
            this.cb_comport.Name = "cb_comport";
            this.cb_comport.Size = new System.Drawing.Size(121, 25);
            this.cb_comport.Sorted = true;
            this.cb_comport.DropDownClosed += new System.EventHandler(this.cb_comport_DropDownClosed);
            this.cb_comport.DropDown += new System.EventHandler(this.cb_comport_DropDown);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(6, 25);
            // 
            // Bt_SearchCOM
            // 
            this.Bt_SearchCOM.Image = global::RemoteSetting.Properties.Resources._03;
            this.Bt_SearchCOM.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.Bt_SearchCOM.Name = "Bt_SearchCOM";
            this.Bt_SearchCOM.Size = new System.Drawing.Size(99, 22);
            this.Bt_SearchCOM.Text = "Open COM";
            this.Bt_SearchCOM.Click += new System.EventHandler(this.Bt_SearchCOM_Click);
            // 
            // Bt_Disconnet
            // 
            this.Bt_Disconnet.Image = global::RemoteSetting.Properties.Resources._02;
            this.Bt_Disconnet.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.Bt_Disconnet.Name = "Bt_Disconnet";
            this.Bt_Disconnet.Size = new System.Drawing.Size(100, 22);
            this.Bt_Disconnet.Text = "Close COM";
            this.Bt_Disconnet.Click += new System.EventHandler(this.Bt_Disconnet_Click);
            // 
            // bt_help
            // 
            this.bt_help.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right;
            this.bt_help.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.bt_help.Image = global::RemoteSetting.Properties.Resources.question;
            this.bt_help.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.bt_help.Name = "bt_help";
            this.bt_help.Size = new System.Drawing.Size(23, 22);
            this.bt_help.Text = "Help";
            this.bt_help.Click += new System.EventHandler(this.bt_help_Click);
            // 
            // tabControl_setting
            // 
            this.tabControl_setting.Controls.Add(this.tp_code39);
            this.tabControl_setting.Controls.Add(this.tp_ean);
            this.tabControl_setting.Location = new System.Drawing.Point(18, 42);
            this.tabControl_setting.Name = "tabControl_setting";
            this.tabControl_setting.SelectedIndex = 0;
            this.tabControl_setting.Size = new System.Drawing.Size(614, 400);
            this.tabControl_setting.TabIndex = 1;
            // 
            // tp_code39
            // 
            this.tp_code39.Controls.Add(this.cb_c39_100);
            this.tp_code39.Controls.Add(this.cb_c39_80);
            this.tp_code39.Controls.Add(this.cb_c39_40);
            this.tp_code39.Controls.Add(this.cb_c39_20);
            this.tp_code39.Controls.Add(this.cb_c39_10);
            this.tp_code39.Controls.Add(this.cb_c39_8);
            this.tp_code39.Controls.Add(this.cb_c39_4);
            this.tp_code39.Controls.Add(this.cb_c39_2);
            this.tp_code39.Controls.Add(this.cb_c39_1);
            this.tp_code39.Controls.Add(this.groupBox1);
            this.tp_code39.Controls.Add(this.Bt_SetCode39);
            this.tp_code39.Controls.Add(this.Bt_GetCode39);
            this.tp_code39.Controls.Add(this.label18);
            this.tp_code39.Controls.Add(this.label16);
            this.tp_code39.Controls.Add(this.label14);
            this.tp_code39.Controls.Add(this.label12);
            this.tp_code39.Controls.Add(this.label10);
            this.tp_code39.Controls.Add(this.label8);
            this.tp_code39.Controls.Add(this.label6);
            this.tp_code39.Controls.Add(this.label4);
            this.tp_code39.Controls.Add(this.label1);
            this.tp_code39.Location = new System.Drawing.Point(4, 24);
            this.tp_code39.Name = "tp_code39";
            this.tp_code39.Padding = new System.Windows.Forms.Padding(3);
            this.tp_code39.Size = new System.Drawing.Size(606, 372);
            this.tp_code39.TabIndex = 0;
            this.tp_code39.Text = "Code39 Setting";
            this.tp_code39.UseVisualStyleBackColor = true;
            // 
            // cb_c39_100
            // 
            this.cb_c39_100.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cb_c39_100.FormattingEnabled = true;
            this.cb_c39_100.Items.AddRange(new object[] {
            "Level 0",
            "Level 1",
            "Level 2",
            "Level 3"});
            this.cb_c39_100.Location = new System.Drawing.Point(380, 284);
            this.cb_c39_100.Name = "cb_c39_100";
            this.cb_c39_100.Size = new System.Drawing.Size(206, 23);
            this.cb_c39_100.TabIndex = 48;
            // 
            // cb_c39_80
            // 
            this.cb_c39_80.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cb_c39_80.FormattingEnabled = true;
            this.cb_c39_80.Items.AddRange(new object[] {
            "1",
            "2",
            "3",
            "4",
            "5",
            "6",
            "7",
            "8",
            "9",
            "10",
            "11",
            "12",
            "13",
            "14",
            "15",
            "16",
            "17",
            "18",
            "19",
            "20",
            "21",
            "22",
            "23",
            "24",
            "25",
            "26",
            "27",
            "28",
            "29",
            "30",
            "31",
            "32",
            "33",
            "34",
            "35",
            "36",
            "37",
            "38",
            "39",
            "40",
            "41",
            "42",
            "43",
            "44",
            "45",
            "46",
            "47",
            "48",
            "49",
            "50",
            "51",
            "52",
            "53",
            "54",
            "55",
            "56",
            "57",
            "58",
            "59",
            "60",
            "61",
            "62",
            "63",
            "64",
            "65",
            "66",
            "67",
            "68",
            "69",
            "70",
            "71",
            "72",
            "73",
            "74",
            "75",
            "76",
            "77",
            "78",
            "79",
            "80",
            "81",
            "82",
            "83",
            "84",
            "85",
            "86",
            "87",
            "88",
            "89",
            "90",
            "91",
            "92",
            "93",
            "94",
            "95",
            "96",
            "97",
            "98"});
            this.cb_c39_80.Location = new System.Drawing.Point(380, 254);
            this.cb_c39_80.Name = "cb_c39_80";
            this.cb_c39_80.Size = new System.Drawing.Size(206, 23);
            this.cb_c39_80.TabIndex = 47;
            // 
            // cb_c39_40
            // 
            this.cb_c39_40.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cb_c39_40.FormattingEnabled = true;
            this.cb_c39_40.Items.AddRange(new object[] {
            "1",
            "2",
            "3",
            "4",
            "5",
            "6",
            "7",
            "8",
            "9",
            "10",
            "11",
            "12",
            "13",
            "14",
            "15",
            "16",
            "17",
            "18",
            "19",
            "20",
            "21",
            "22",
            "23",
            "24",
            "25",
            "26",
            "27",
            "28",
            "29",
            "30",
            "31",
            "32",
            "33",
            "34",
            "35",
            "36",
            "37",
            "38",
            "39",
            "40",
            "41",
            "42",
            "43",
            "44",
            "45",
            "46",
            "47",
            "48",
            "49",
            "50",
            "51",
            "52",
            "53",
            "54",
            "55",
            "56",
            "57",
            "58",
            "59",
            "60",
            "61",
            "62",
            "63",
            "64",
            "65",
            "66",
            "67",
            "68",
            "69",
            "70",
            "71",
            "72",
            "73",
            "74",
            "75",
            "76",
            "77",
            "78",
            "79",
            "80",
            "81",
            "82",
            "83",
            "84",
            "85",
            "86",
            "87",
            "88",
            "89",
            "90",
            "91",
            "92",
            "93",
            "94",
            "95",
            "96",
            "97",
            "98"});
            this.cb_c39_40.Location = new System.Drawing.Point(380, 221);
            this.cb_c39_40.Name = "cb_c39_40";
            this.cb_c39_40.Size = new System.Drawing.Size(206, 23);
            this.cb_c39_40.TabIndex = 46;
            // 
            // cb_c39_20
            // 
            this.cb_c39_20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cb_c39_20.FormattingEnabled = true;
            this.cb_c39_20.Items.AddRange(new object[] {
            "Disable",
            "Enable"});
            this.cb_c39_20.Location = new System.Drawing.Point(380, 188);
            this.cb_c39_20.Name = "cb_c39_20";
            this.cb_c39_20.Size = new System.Drawing.Size(206, 23);
            this.cb_c39_20.TabIndex = 45;
            // 
            // cb_c39_10
            // 
            this.cb_c39_10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cb_c39_10.FormattingEnabled = true;
            this.cb_c39_10.Items.AddRange(new object[] {
            "Disable",
            "Enable"});
            this.cb_c39_10.Location = new System.Drawing.Point(380, 158);
            this.cb_c39_10.Name = "cb_c39_10";
            this.cb_c39_10.Size = new System.Drawing.Size(206, 23);
            this.cb_c39_10.TabIndex = 44;
            // 
            // cb_c39_8
            // 
            this.cb_c39_8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cb_c39_8.FormattingEnabled = true;
            this.cb_c39_8.Items.AddRange(new object[] {
            "Disable",
            "Enable"});
            this.cb_c39_8.Location = new System.Drawing.Point(380, 125);
            this.cb_c39_8.Name = "cb_c39_8";
            this.cb_c39_8.Size = new System.Drawing.Size(206, 23);
            this.cb_c39_8.TabIndex = 43;
            // 
            // cb_c39_4
            // 
            this.cb_c39_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cb_c39_4.FormattingEnabled = true;
            this.cb_c39_4.Items.AddRange(new object[] {
            "Disable",
            "Enable"});
            this.cb_c39_4.Location = new System.Drawing.Point(380, 89);
            this.cb_c39_4.Name = "cb_c39_4";
            this.cb_c39_4.Size = new System.Drawing.Size(206, 23);
            this.cb_c39_4.TabIndex = 42;
            // 
            // cb_c39_2
            // 
            this.cb_c39_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cb_c39_2.FormattingEnabled = true;
            this.cb_c39_2.Items.AddRange(new object[] {
            "Disable",
            "Enable"});
            this.cb_c39_2.Location = new System.Drawing.Point(380, 59);
            this.cb_c39_2.Name = "cb_c39_2";
            this.cb_c39_2.Size = new System.Drawing.Size(206, 23);
            this.cb_c39_2.TabIndex = 41;
            // 
            // cb_c39_1
            // 
            this.cb_c39_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cb_c39_1.FormattingEnabled = true;
            this.cb_c39_1.Items.AddRange(new object[] {
            "Standard Code 39",
            "Full ASCII Code 39",
            "Code 32"});
            this.cb_c39_1.Location = new System.Drawing.Point(380, 26);
            this.cb_c39_1.Name = "cb_c39_1";
            this.cb_c39_1.Size = new System.Drawing.Size(206, 23);
            this.cb_c39_1.TabIndex = 40;
            // 
            // groupBox1
            // 
            this.groupBox1.Location = new System.Drawing.Point(140, 8);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(2, 350);
            this.groupBox1.TabIndex = 39;
            this.groupBox1.TabStop = false;
            // 
            // Bt_SetCode39
            // 
            this.Bt_SetCode39.Location = new System.Drawing.Point(15, 25);
            this.Bt_SetCode39.Name = "Bt_SetCode39";
            this.Bt_SetCode39.Size = new System.Drawing.Size(110, 28);
            this.Bt_SetCode39.TabIndex = 0;
            this.Bt_SetCode39.Text = "SetCode39";
            this.Bt_SetCode39.UseVisualStyleBackColor = true;
            this.Bt_SetCode39.Click += new System.EventHandler(this.Bt_SetCode39_Click);
            // 
            // Bt_GetCode39
            // 
            this.Bt_GetCode39.Location = new System.Drawing.Point(15, 60);
            this.Bt_GetCode39.Name = "Bt_GetCode39";
            this.Bt_GetCode39.Size = new System.Drawing.Size(110, 28);
            this.Bt_GetCode39.TabIndex = 1;
            this.Bt_GetCode39.Text = "GetCode39";
            this.Bt_GetCode39.UseVisualStyleBackColor = true;
            this.Bt_GetCode39.Click += new System.EventHandler(this.Bt_GetCode39_Click);
            // 
            // label18
            // 
            this.label18.AutoSize = true;
            this.label18.Image = global::RemoteSetting.Properties.Resources._05;
            this.label18.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label18.Location = new System.Drawing.Point(160, 293);
            this.label18.Name = "label18";
            this.label18.Size = new System.Drawing.Size(144, 15);
            this.label18.TabIndex = 26;
            this.label18.Text = "     Code39SecurityLevel :";
            // 
            // label16
            // 
            this.label16.AutoSize = true;
            this.label16.Image = global::RemoteSetting.Properties.Resources._05;
            this.label16.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label16.Location = new System.Drawing.Point(160, 260);
            this.label16.Name = "label16";
            this.label16.Size = new System.Drawing.Size(119, 15);
            this.label16.TabIndex = 23;
            this.label16.Text = "     MaximumLength :";
            // 
            // label14
            // 
            this.label14.AutoSize = true;
            this.label14.Image = global::RemoteSetting.Properties.Resources._05;
            this.label14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label14.Location = new System.Drawing.Point(160, 227);
            this.label14.Name = "label14";
            this.label14.Size = new System.Drawing.Size(117, 15);
            this.label14.TabIndex = 20;
            this.label14.Text = "     MinimumLength :";
            // 
            // label12
            // 
            this.label12.AutoSize = true;
            this.label12.Image = global::RemoteSetting.Properties.Resources._05;
            this.label12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label12.Location = new System.Drawing.Point(160, 194);
            this.label12.Name = "label12";
            this.label12.Size = new System.Drawing.Size(121, 15);
            this.label12.TabIndex = 17;
            this.label12.Text = "     Code39Buffering :";
            // 
            // label10
            // 
            this.label10.AutoSize = true;
            this.label10.Image = global::RemoteSetting.Properties.Resources._05;
            this.label10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label10.Location = new System.Drawing.Point(160, 161);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(165, 15);
            this.label10.TabIndex = 14;
            this.label10.Text = "     CheckDigitTransmission :";
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Image = global::RemoteSetting.Properties.Resources._05;
            this.label8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label8.Location = new System.Drawing.Point(160, 128);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(189, 15);
            this.label8.TabIndex = 11;
            this.label8.Text = "     MOD43CheckDigitVerification :";
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Image = global::RemoteSetting.Properties.Resources._05;
            this.label6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label6.Location = new System.Drawing.Point(160, 95);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(208, 15);
            this.label6.TabIndex = 8;
            this.label6.Text = "     Code32LeadingA_Transmission :";
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Image = global::RemoteSetting.Properties.Resources._05;
            this.label4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label4.Location = new System.Drawing.Point(160, 62);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(196, 15);
            this.label4.TabIndex = 5;
            this.label4.Text = "     StartStopSymbolTransmission :";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Image = global::RemoteSetting.Properties.Resources._05;
            this.label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label1.Location = new System.Drawing.Point(160, 29);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(160, 15);
            this.label1.TabIndex = 2;
            this.label1.Text = "     PrimaryFormatSelection :";
            // 
            // tp_ean
            // 
            this.tp_ean.Controls.Add(this.cb_ean_80);
            this.tp_ean.Controls.Add(this.cb_ean_40);
            this.tp_ean.Controls.Add(this.cb_ean_20);
            this.tp_ean.Controls.Add(this.cb_ean_10);
            this.tp_ean.Controls.Add(this.cb_ean_8);
            this.tp_ean.Controls.Add(this.cb_ean_4);
            this.tp_ean.Controls.Add(this.cb_ean_2);
            this.tp_ean.Controls.Add(this.cb_ean_1);
            this.tp_ean.Controls.Add(this.groupBox2);
            this.tp_ean.Controls.Add(this.Bt_GetEAN);
            this.tp_ean.Controls.Add(this.label22);
            this.tp_ean.Controls.Add(this.label24);
            this.tp_ean.Controls.Add(this.label26);
            this.tp_ean.Controls.Add(this.label28);
            this.tp_ean.Controls.Add(this.Bt_SetEAN);
            this.tp_ean.Controls.Add(this.label30);
            this.tp_ean.Controls.Add(this.label32);
            this.tp_ean.Controls.Add(this.label34);
            this.tp_ean.Controls.Add(this.label36);
            this.tp_ean.Location = new System.Drawing.Point(4, 21);
            this.tp_ean.Name = "tp_ean";
            this.tp_ean.Padding = new System.Windows.Forms.Padding(3);
            this.tp_ean.Size = new System.Drawing.Size(606, 375);
            this.tp_ean.TabIndex = 1;
            this.tp_ean.Text = "EAN Setting";
            this.tp_ean.UseVisualStyleBackColor = true;
            // 
            // cb_ean_80
            // 
            this.cb_ean_80.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cb_ean_80.FormattingEnabled = true;
            this.cb_ean_80.Items.AddRange(new object[] {
            "Disable",
            "Enable all O/P",
            "Enable 491 O/P",
            "Enable 978/979 O/P",
            "Enable 977 O/P",
            "Enable 378/379 O/P",
            "Enable 414/419 O/P",
            "Enable 434/439 O/P"});
            this.cb_ean_80.Location = new System.Drawing.Point(380, 254);
            this.cb_ean_80.Name = "cb_ean_80";
            this.cb_ean_80.Size = new System.Drawing.Size(206, 23);
            this.cb_ean_80.TabIndex = 87;
            // 
            // cb_ean_40
            // 
            this.cb_ean_40.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cb_ean_40.FormattingEnabled = true;
            this.cb_ean_40.Items.AddRange(new object[] {
            "Disable",
            "Enable"});
            this.cb_ean_40.Location = new System.Drawing.Point(380, 221);
            this.cb_ean_40.Name = "cb_ean_40";
            this.cb_ean_40.Size = new System.Drawing.Size(206, 23);
            this.cb_ean_40.TabIndex = 86;
            // 
            // cb_ean_20
            // 
            this.cb_ean_20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cb_ean_20.FormattingEnabled = true;
            this.cb_ean_20.Items.AddRange(new object[] {
            "Disable force output",
            "Enable force output"});
            this.cb_ean_20.Location = new System.Drawing.Point(380, 188);
            this.cb_ean_20.Name = "cb_ean_20";
            this.cb_ean_20.Size = new System.Drawing.Size(206, 23);
            this.cb_ean_20.TabIndex = 85;
            // 
            // cb_ean_10
            // 
            this.cb_ean_10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cb_ean_10.FormattingEnabled = true;
            this.cb_ean_10.Items.AddRange(new object[] {
            "None",
            "2 supplement digits",
            "5 supplement digits",
            "2/5 supplement digits"});
            this.cb_ean_10.Location = new System.Drawing.Point(380, 158);
            this.cb_ean_10.Name = "cb_ean_10";
            this.cb_ean_10.Size = new System.Drawing.Size(206, 23);
            this.cb_ean_10.TabIndex = 84;
            // 
            // cb_ean_8
            // 
            this.cb_ean_8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cb_ean_8.FormattingEnabled = true;
            this.cb_ean_8.Items.AddRange(new object[] {
            "Disable",
            "Enable"});
            this.cb_ean_8.Location = new System.Drawing.Point(380, 125);
            this.cb_ean_8.Name = "cb_ean_8";
            this.cb_ean_8.Size = new System.Drawing.Size(206, 23);
            this.cb_ean_8.TabIndex = 83;
            // 
            // cb_ean_4
            // 
            this.cb_ean_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cb_ean_4.FormattingEnabled = true;
            this.cb_ean_4.Items.AddRange(new object[] {
            "Not transmit",
            "Transmit"});
            this.cb_ean_4.Location = new System.Drawing.Point(380, 89);
            this.cb_ean_4.Name = "cb_ean_4";
            this.cb_ean_4.Size = new System.Drawing.Size(206, 23);
            this.cb_ean_4.TabIndex = 82;
            // 
            // cb_ean_2
            // 
            this.cb_ean_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cb_ean_2.FormattingEnabled = true;
            this.cb_ean_2.Items.AddRange(new object[] {
            "Not transmit",
            "Transmit"});
            this.cb_ean_2.Location = new System.Drawing.Point(380, 59);
            this.cb_ean_2.Name = "cb_ean_2";
            this.cb_ean_2.Size = new System.Drawing.Size(206, 23);
            this.cb_ean_2.TabIndex = 81;
            // 
            // cb_ean_1
            // 
            this.cb_ean_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cb_ean_1.FormattingEnabled = true;
            this.cb_ean_1.Items.AddRange(new object[] {
            "Disable",
            "Enable"});
            this.cb_ean_1.Location = new System.Drawing.Point(380, 26);
            this.cb_ean_1.Name = "cb_ean_1";
            this.cb_ean_1.Size = new System.Drawing.Size(206, 23);
            this.cb_ean_1.TabIndex = 80;
            // 
            // groupBox2
            // 
            this.groupBox2.Location = new System.Drawing.Point(140, 8);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(2, 350);
            this.groupBox2.TabIndex = 79;
            this.groupBox2.TabStop = false;
            // 
            // Bt_GetEAN
            // 
            this.Bt_GetEAN.Location = new System.Drawing.Point(15, 60);
            this.Bt_GetEAN.Name = "Bt_GetEAN";
            this.Bt_GetEAN.Size = new System.Drawing.Size(110, 28);
            this.Bt_GetEAN.TabIndex = 78;
            this.Bt_GetEAN.Text = "GetEAN";
            this.Bt_GetEAN.UseVisualStyleBackColor = true;
            this.Bt_GetEAN.Click += new System.EventHandler(this.Bt_GetEAN_Click);
            // 
            // label22
            // 
            this.label22.AutoSize = true;
            this.label22.Image = global::RemoteSetting.Properties.Resources._05;
            this.label22.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label22.Location = new System.Drawing.Point(160, 260);
            this.label22.Name = "label22";
            this.label22.Size = new System.Drawing.Size(166, 15);
            this.label22.TabIndex = 61;
            this.label22.Text = "     EAN_SupplementControl :";
            // 
            // label24
            // 
            this.label24.AutoSize = true;
            this.label24.Image = global::RemoteSetting.Properties.Resources._05;
            this.label24.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label24.Location = new System.Drawing.Point(160, 227);
            this.label24.Name = "label24";
            this.label24.Size = new System.Drawing.Size(198, 15);
            this.label24.TabIndex = 58;
            this.label24.Text = "     EAN_FamilyAddendaSeparator :";
            // 
            // label26
            // 
            this.label26.AutoSize = true;
            this.label26.Image = global::RemoteSetting.Properties.Resources._05;
            this.label26.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label26.Location = new System.Drawing.Point(160, 194);
            this.label26.Name = "label26";
            this.label26.Size = new System.Drawing.Size(194, 15);
            this.label26.TabIndex = 55;
            this.label26.Text = "     ForceSupplementDigitsOutput :";
            // 
            // label28
            // 
            this.label28.AutoSize = true;
            this.label28.Image = global::RemoteSetting.Properties.Resources._05;
            this.label28.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label28.Location = new System.Drawing.Point(160, 161);
            this.label28.Name = "label28";
            this.label28.Size = new System.Drawing.Size(178, 15);
            this.label28.TabIndex = 52;
            this.label28.Text = "     SupplementDigitsSelection :";
            // 
            // Bt_SetEAN
            // 
            this.Bt_SetEAN.Location = new System.Drawing.Point(15, 25);
            this.Bt_SetEAN.Name = "Bt_SetEAN";
            this.Bt_SetEAN.Size = new System.Drawing.Size(110, 28);
            this.Bt_SetEAN.TabIndex = 77;
            this.Bt_SetEAN.Text = "SetEAN";
            this.Bt_SetEAN.UseVisualStyleBackColor = true;
            this.Bt_SetEAN.Click += new System.EventHandler(this.Bt_SetEAN_Click);
            // 
            // label30
            // 
            this.label30.AutoSize = true;
            this.label30.Image = global::RemoteSetting.Properties.Resources._05;
            this.label30.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label30.Location = new System.Drawing.Point(160, 128);
            this.label30.Name = "label30";
            this.label30.Size = new System.Drawing.Size(180, 15);
            this.label30.TabIndex = 49;
            this.label30.Text = "     ISBN_ISSN_ReadingCheck :";
            // 
            // label32
            // 
            this.label32.AutoSize = true;
            this.label32.Image = global::RemoteSetting.Properties.Resources._05;
            this.label32.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label32.Location = new System.Drawing.Point(160, 95);
            this.label32.Name = "label32";
            this.label32.Size = new System.Drawing.Size(203, 15);
            this.label32.TabIndex = 46;
            this.label32.Text = "     EAN8_CheckDigitTransmission :";
            // 
            // label34
            // 
            this.label34.AutoSize = true;
            this.label34.Image = global::RemoteSetting.Properties.Resources._05;
            this.label34.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label34.Location = new System.Drawing.Point(160, 62);
            this.label34.Name = "label34";
            this.label34.Size = new System.Drawing.Size(210, 15);
            this.label34.TabIndex = 43;
            this.label34.Text = "     EAN13_CheckDigitTransmission :";
            // 
            // label36
            // 
            this.label36.AutoSize = true;
            this.label36.Image = global::RemoteSetting.Properties.Resources._05;
            this.label36.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label36.Location = new System.Drawing.Point(160, 29);
            this.label36.Name = "label36";
            this.label36.Size = new System.Drawing.Size(124, 15);
            this.label36.TabIndex = 40;
            this.label36.Text = "     EAN8_Expansion :";
            // 
            // label19
            // 
            this.label19.AutoSize = true;
            this.label19.Location = new System.Drawing.Point(16, 457);
            this.label19.Name = "label19";
            this.label19.Size = new System.Drawing.Size(105, 15);
            this.label19.TabIndex = 2;
            this.label19.Text = "Shown Message :";
            // 
            // bt_setting
            // 
            this.bt_setting.Location = new System.Drawing.Point(123, 454);
            this.bt_setting.Name = "bt_setting";
            this.bt_setting.Size = new System.Drawing.Size(100, 23);
            this.bt_setting.TabIndex = 3;
            this.bt_setting.Text = "Setting";
            this.bt_setting.UseVisualStyleBackColor = true;
            this.bt_setting.Click += new System.EventHandler(this.bt_setting_Click);
            // 
            // RemoteSetting
            // 
            this.AccessibleName = "";
            this.ClientSize = new System.Drawing.Size(644, 494);
            this.Controls.Add(this.bt_setting);
            this.Controls.Add(this.label19);
            this.Controls.Add(this.tabControl_setting);
            this.Controls.Add(this.toolStrip1);
            this.Font = new System.Drawing.Font("Arial", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.Name = "RemoteSetting";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Remote Setting ";
            this.Load += new System.EventHandler(this.RemoteSetting_Load);
            this.toolStrip1.ResumeLayout(false);
            this.toolStrip1.PerformLayout();
            this.tabControl_setting.ResumeLayout(false);
            this.tp_code39.ResumeLayout(false);
            this.tp_code39.PerformLayout();
            this.tp_ean.ResumeLayout(false);
            this.tp_ean.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.ToolStrip toolStrip1;
        private System.Windows.Forms.ToolStripLabel toolStripLabel1;
        /// <summary>
        /// DropDownList style: the text can only come from the items, which start as just "COM1"
        /// and are refreshed from the system port list.
        /// </summary>
        private System.Windows.Forms.ToolStripComboBox cb_comport;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripButton Bt_SearchCOM;
        private System.Windows.Forms.ToolStripButton Bt_Disconnet;
        private System.Windows.Forms.TabControl tabControl_setting;
        private System.Windows.Forms.TabPage tp_code39;
        private System.Windows.Forms.TabPage tp_ean;
        private System.Windows.Forms.Button Bt_GetCode39;
        private System.Windows.Forms.Button Bt_SetCode39;
        private System.Windows.Forms.Label label18;
        private System.Windows.Forms.Label label16;
        private System.Windows.Forms.Label label14;
        private System.Windows.Forms.Label label12;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label22;
        private System.Windows.Forms.Label label24;
        private System.Windows.Forms.Label label26;
        private System.Windows.Forms.Label label28;
        private System.Windows.Forms.Label label30;
        private System.Windows.Forms.Label label32;
        private System.Windows.Forms.Label label34;
        private System.Windows.Forms.Label label36;
        private System.Windows.Forms.Button Bt_GetEAN;
        private System.Windows.Forms.Button Bt_SetEAN;
        private System.Windows.Forms.ToolStripButton bt_help;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.Label label19;
        private System.Windows.Forms.Button bt_setting;
        /// <summary>
        /// The number in each cb_c39_ name is that option's bit in the 0x1FF mask. Each item's
        /// index is the byte sent for it.
        /// </summary>
        private System.Windows.Forms.ComboBox cb_c39_100;
        /// <summary>
        /// cb_c39_80 and cb_c39_40 list the lengths 1 to 98, so an item's index is one less than
        /// its length.
        /// </summary>
        private System.Windows.Forms.ComboBox cb_c39_80;
        private System.Windows.Forms.ComboBox cb_c39_40;
        private System.Windows.Forms.ComboBox cb_c39_20;
        private System.Windows.Forms.ComboBox cb_c39_10;
        private System.Windows.Forms.ComboBox cb_c39_8;
        private System.Windows.Forms.ComboBox cb_c39_4;
        private System.Windows.Forms.ComboBox cb_c39_2;
        private System.Windows.Forms.ComboBox cb_c39_1;
        /// <summary>
        /// The number in each cb_ean_ name is that option's bit in the 0xFF mask. cb_ean_80 has
        /// eight items, sent as bytes 0 to 7.
        /// </summary>
        private System.Windows.Forms.ComboBox cb_ean_80;
        private System.Windows.Forms.ComboBox cb_ean_40;
        private System.Windows.Forms.ComboBox cb_ean_20;
        private System.Windows.Forms.ComboBox cb_ean_10;
        private System.Windows.Forms.ComboBox cb_ean_8;
        private System.Windows.Forms.ComboBox cb_ean_4;
        private System.Windows.Forms.ComboBox cb_ean_2;
        private System.Windows.Forms.ComboBox cb_ean_1;
    }
}
