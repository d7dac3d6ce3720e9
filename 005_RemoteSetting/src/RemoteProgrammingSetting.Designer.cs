namespace RemoteSetting;

partial class RemoteProgrammingSetting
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
        if (disposing && (components != null))
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    #region Windows 窗体设计器生成的代码

    /// <summary>
    /// 设计器支持所需的方法 - 不要修改
    /// 使用代码编辑器修改此方法的内容。
    /// </summary>
    private void InitializeComponent()
    {
        groupBox1 = new System.Windows.Forms.GroupBox();
        label1 = new System.Windows.Forms.Label();
        tb_enter_program = new System.Windows.Forms.TextBox();
        cb_enter_codepage = new System.Windows.Forms.ComboBox();
        cb_enter_beep = new System.Windows.Forms.ComboBox();
        cb_enter_beep_num = new System.Windows.Forms.ComboBox();
        cb_enter_vib = new System.Windows.Forms.ComboBox();
        cb_enter_vib_num = new System.Windows.Forms.ComboBox();
        label9 = new System.Windows.Forms.Label();
        label10 = new System.Windows.Forms.Label();
        label11 = new System.Windows.Forms.Label();
        label12 = new System.Windows.Forms.Label();
        label13 = new System.Windows.Forms.Label();
        groupBox2 = new System.Windows.Forms.GroupBox();
        cb_exit_manual_clear = new System.Windows.Forms.ComboBox();
        label2 = new System.Windows.Forms.Label();
        cb_exit_auto_clear = new System.Windows.Forms.ComboBox();
        label25 = new System.Windows.Forms.Label();
        cb_exit_vib_num = new System.Windows.Forms.ComboBox();
        label16 = new System.Windows.Forms.Label();
        cb_exit_vib = new System.Windows.Forms.ComboBox();
        label17 = new System.Windows.Forms.Label();
        cb_exit_beep_num = new System.Windows.Forms.ComboBox();
        label22 = new System.Windows.Forms.Label();
        cb_exit_beep = new System.Windows.Forms.ComboBox();
        label21 = new System.Windows.Forms.Label();
        cb_exit_codepage = new System.Windows.Forms.ComboBox();
        tb_exit_program = new System.Windows.Forms.TextBox();
        label20 = new System.Windows.Forms.Label();
        label23 = new System.Windows.Forms.Label();
        groupBox1.SuspendLayout();
        groupBox2.SuspendLayout();
        this.SuspendLayout();
        //
        // groupBox1
        // 
        groupBox1.Controls.Add(label1);
        groupBox1.Controls.Add(tb_enter_program);
        groupBox1.Controls.Add(cb_enter_codepage);
        groupBox1.Controls.Add(cb_enter_beep);
        groupBox1.Controls.Add(cb_enter_beep_num);
        groupBox1.Controls.Add(cb_enter_vib);
        groupBox1.Controls.Add(cb_enter_vib_num);
        groupBox1.Controls.Add(label9);
        groupBox1.Controls.Add(label10);
        groupBox1.Controls.Add(label11);
        groupBox1.Controls.Add(label12);
        groupBox1.Controls.Add(label13);
        groupBox1.Location = new System.Drawing.Point(10, 7);
        groupBox1.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
        groupBox1.Name = "groupBox1";
        groupBox1.Padding = new System.Windows.Forms.Padding(3, 4, 3, 4);
        groupBox1.Size = new System.Drawing.Size(382, 248);
        groupBox1.TabIndex = 40;
        groupBox1.TabStop = false;
        groupBox1.Text = "Enter Programming Mode";
        // 
        // label1
        // 
        label1.AutoSize = true;
        label1.Location = new System.Drawing.Point(11, 30);
        label1.Name = "label1";
        label1.Size = new System.Drawing.Size(107, 15);
        label1.TabIndex = 22;
        label1.Text = "Message Content:";
        //
        // tb_enter_program
        // 
        tb_enter_program.Location = new System.Drawing.Point(140, 27);
        tb_enter_program.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
        tb_enter_program.Multiline = true;
        tb_enter_program.Name = "tb_enter_program";
        tb_enter_program.Size = new System.Drawing.Size(226, 62);
        tb_enter_program.TabIndex = 11;
        //
        // cb_enter_codepage
        // 
        cb_enter_codepage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        cb_enter_codepage.FormattingEnabled = true;
        cb_enter_codepage.Items.AddRange(new object[] { "437  - United States  ", "737  - Greek (formerly 437G)", "850  - Multilingual Latin I", "852  - Latin II", "855  - Cyrillic", "857  - Turkish", "860  - Portuguese", "863  - French Canadian", "865  - Nordic", "866  - Russian", "932  - Japanese (Shift-JIS)", "936  - Simplified Chinese (GB2312)", "950  - Traditional Chinese (Big5)  ", "1250 - Central European", "1251 - Cyrillic", "1252 - Latin 1", "1253 - Greek", "1254 - Turkish", "1255 - Hebrew" });
        cb_enter_codepage.Location = new System.Drawing.Point(140, 96);
        cb_enter_codepage.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
        cb_enter_codepage.Name = "cb_enter_codepage";
        cb_enter_codepage.Size = new System.Drawing.Size(226, 23);
        cb_enter_codepage.TabIndex = 13;
        //
        // cb_enter_beep
        // 
        cb_enter_beep.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        cb_enter_beep.FormattingEnabled = true;
        cb_enter_beep.Items.AddRange(new object[] { "1 short beep", "1 long  beep" });
        cb_enter_beep.Location = new System.Drawing.Point(140, 126);
        cb_enter_beep.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
        cb_enter_beep.Name = "cb_enter_beep";
        cb_enter_beep.Size = new System.Drawing.Size(226, 23);
        cb_enter_beep.TabIndex = 15;
        //
        // cb_enter_beep_num
        // 
        cb_enter_beep_num.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        cb_enter_beep_num.FormattingEnabled = true;
        cb_enter_beep_num.Items.AddRange(new object[] { "None", "1  time", "2  times", "3  times", "5  times", "8  times", "10 times" });
        cb_enter_beep_num.Location = new System.Drawing.Point(140, 156);
        cb_enter_beep_num.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
        cb_enter_beep_num.Name = "cb_enter_beep_num";
        cb_enter_beep_num.Size = new System.Drawing.Size(226, 23);
        cb_enter_beep_num.TabIndex = 17;
        //
        // cb_enter_vib
        // 
        cb_enter_vib.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        cb_enter_vib.FormattingEnabled = true;
        cb_enter_vib.Items.AddRange(new object[] { "100 ms", "200 ms", "300 ms", "400 ms", "500 ms" });
        cb_enter_vib.Location = new System.Drawing.Point(140, 186);
        cb_enter_vib.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
        cb_enter_vib.Name = "cb_enter_vib";
        cb_enter_vib.Size = new System.Drawing.Size(226, 23);
        cb_enter_vib.TabIndex = 19;
        //
        // cb_enter_vib_num
        // 
        cb_enter_vib_num.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        cb_enter_vib_num.FormattingEnabled = true;
        cb_enter_vib_num.Items.AddRange(new object[] { "None", "1 time", "2 times", "3 times", "4 times", "5 times" });
        cb_enter_vib_num.Location = new System.Drawing.Point(140, 216);
        cb_enter_vib_num.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
        cb_enter_vib_num.Name = "cb_enter_vib_num";
        cb_enter_vib_num.Size = new System.Drawing.Size(226, 23);
        cb_enter_vib_num.TabIndex = 21;
        //
        // label9
        // 
        label9.AutoSize = true;
        label9.Location = new System.Drawing.Point(10, 100);
        label9.Name = "label9";
        label9.Size = new System.Drawing.Size(72, 15);
        label9.TabIndex = 12;
        label9.Text = "Code Page:";
        //
        // label10
        // 
        label10.AutoSize = true;
        label10.Location = new System.Drawing.Point(10, 130);
        label10.Name = "label10";
        label10.Size = new System.Drawing.Size(85, 15);
        label10.TabIndex = 14;
        label10.Text = "Beeping Type:";
        //
        // label11
        // 
        label11.AutoSize = true;
        label11.Location = new System.Drawing.Point(10, 160);
        label11.Name = "label11";
        label11.Size = new System.Drawing.Size(102, 15);
        label11.TabIndex = 16;
        label11.Text = "Number Of Beep:";
        //
        // label12
        // 
        label12.AutoSize = true;
        label12.Location = new System.Drawing.Point(10, 190);
        label12.Name = "label12";
        label12.Size = new System.Drawing.Size(111, 15);
        label12.TabIndex = 18;
        label12.Text = "Vibration Duration :";
        //
        // label13
        // 
        label13.AutoSize = true;
        label13.Location = new System.Drawing.Point(10, 220);
        label13.Name = "label13";
        label13.Size = new System.Drawing.Size(124, 15);
        label13.TabIndex = 20;
        label13.Text = "Number Of Vibration :";
        //
        // groupBox2
        // 
        groupBox2.Controls.Add(cb_exit_manual_clear);
        groupBox2.Controls.Add(label2);
        groupBox2.Controls.Add(cb_exit_auto_clear);
        groupBox2.Controls.Add(label25);
        groupBox2.Controls.Add(cb_exit_vib_num);
        groupBox2.Controls.Add(label16);
        groupBox2.Controls.Add(cb_exit_vib);
        groupBox2.Controls.Add(label17);
        groupBox2.Controls.Add(cb_exit_beep_num);
        groupBox2.Controls.Add(label22);
        groupBox2.Controls.Add(cb_exit_beep);
        groupBox2.Controls.Add(label21);
        groupBox2.Controls.Add(cb_exit_codepage);
        groupBox2.Controls.Add(tb_exit_program);
        groupBox2.Controls.Add(label20);
        groupBox2.Controls.Add(label23);
        groupBox2.Location = new System.Drawing.Point(10, 262);
        groupBox2.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
        groupBox2.Name = "groupBox2";
        groupBox2.Padding = new System.Windows.Forms.Padding(3, 4, 3, 4);
        groupBox2.Size = new System.Drawing.Size(382, 310);
        groupBox2.TabIndex = 41;
        groupBox2.TabStop = false;
        groupBox2.Text = "Exit Programming Mode";
        //
        // cb_exit_manual_clear
        // 
        cb_exit_manual_clear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        cb_exit_manual_clear.FormattingEnabled = true;
        cb_exit_manual_clear.Items.AddRange(new object[] { "Disable", "press RIGHT key to clear" });
        cb_exit_manual_clear.Location = new System.Drawing.Point(140, 276);
        cb_exit_manual_clear.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
        cb_exit_manual_clear.Name = "cb_exit_manual_clear";
        cb_exit_manual_clear.Size = new System.Drawing.Size(226, 23);
        cb_exit_manual_clear.TabIndex = 36;
        //
        // label2
        // 
        label2.AutoSize = true;
        label2.Location = new System.Drawing.Point(10, 26);
        label2.Name = "label2";
        label2.Size = new System.Drawing.Size(107, 15);
        label2.TabIndex = 38;
        label2.Text = "Message Content:";
        //
        // cb_exit_auto_clear
        // 
        cb_exit_auto_clear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        cb_exit_auto_clear.FormattingEnabled = true;
        cb_exit_auto_clear.Items.AddRange(new object[] { "Disable", "After 3 seconds", "After 5 seconds", "After 8 seconds", "After 10 seconds" });
        cb_exit_auto_clear.Location = new System.Drawing.Point(140, 246);
        cb_exit_auto_clear.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
        cb_exit_auto_clear.Name = "cb_exit_auto_clear";
        cb_exit_auto_clear.Size = new System.Drawing.Size(226, 23);
        cb_exit_auto_clear.TabIndex = 34;
        //
        // label25
        // 
        label25.AutoSize = true;
        label25.Location = new System.Drawing.Point(10, 284);
        label25.Name = "label25";
        label25.Size = new System.Drawing.Size(131, 15);
        label25.TabIndex = 35;
        label25.Text = "ManualMessageClear:";
        //
        // cb_exit_vib_num
        // 
        cb_exit_vib_num.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        cb_exit_vib_num.FormattingEnabled = true;
        cb_exit_vib_num.Items.AddRange(new object[] { "None", "1 time", "2 times", "3 times", "4 times", "5 times" });
        cb_exit_vib_num.Location = new System.Drawing.Point(140, 216);
        cb_exit_vib_num.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
        cb_exit_vib_num.Name = "cb_exit_vib_num";
        cb_exit_vib_num.Size = new System.Drawing.Size(226, 23);
        cb_exit_vib_num.TabIndex = 32;
        //
        // label16
        // 
        label16.AutoSize = true;
        label16.Location = new System.Drawing.Point(10, 99);
        label16.Name = "label16";
        label16.Size = new System.Drawing.Size(72, 15);
        label16.TabIndex = 22;
        label16.Text = "Code Page:";
        //
        // cb_exit_vib
        // 
        cb_exit_vib.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        cb_exit_vib.FormattingEnabled = true;
        cb_exit_vib.Items.AddRange(new object[] { "100 ms", "200 ms", "300 ms", "400 ms", "500 ms" });
        cb_exit_vib.Location = new System.Drawing.Point(140, 186);
        cb_exit_vib.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
        cb_exit_vib.Name = "cb_exit_vib";
        cb_exit_vib.Size = new System.Drawing.Size(226, 23);
        cb_exit_vib.TabIndex = 30;
        //
        // label17
        // 
        label17.AutoSize = true;
        label17.Location = new System.Drawing.Point(10, 129);
        label17.Name = "label17";
        label17.Size = new System.Drawing.Size(85, 15);
        label17.TabIndex = 25;
        label17.Text = "Beeping Type:";
        //
        // cb_exit_beep_num
        // 
        cb_exit_beep_num.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        cb_exit_beep_num.FormattingEnabled = true;
        cb_exit_beep_num.Items.AddRange(new object[] { "None", "1  time", "2  times", "3  times", "5  times", "8  times", "10 times" });
        cb_exit_beep_num.Location = new System.Drawing.Point(140, 156);
        cb_exit_beep_num.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
        cb_exit_beep_num.Name = "cb_exit_beep_num";
        cb_exit_beep_num.Size = new System.Drawing.Size(226, 23);
        cb_exit_beep_num.TabIndex = 28;
        //
        // label22
        // 
        label22.AutoSize = true;
        label22.Location = new System.Drawing.Point(10, 249);
        label22.Name = "label22";
        label22.Size = new System.Drawing.Size(121, 15);
        label22.TabIndex = 33;
        label22.Text = "Auto Message Clear:";
        //
        // cb_exit_beep
        // 
        cb_exit_beep.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        cb_exit_beep.FormattingEnabled = true;
        cb_exit_beep.Items.AddRange(new object[] { "1 short beep", "1 long  beep" });
        cb_exit_beep.Location = new System.Drawing.Point(140, 126);
        cb_exit_beep.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
        cb_exit_beep.Name = "cb_exit_beep";
        cb_exit_beep.Size = new System.Drawing.Size(226, 23);
        cb_exit_beep.TabIndex = 26;
        //
        // label21
        // 
        label21.AutoSize = true;
        label21.Location = new System.Drawing.Point(10, 159);
        label21.Name = "label21";
        label21.Size = new System.Drawing.Size(102, 15);
        label21.TabIndex = 27;
        label21.Text = "Number Of Beep:";
        //
        // cb_exit_codepage
        // 
        cb_exit_codepage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        cb_exit_codepage.FormattingEnabled = true;
        cb_exit_codepage.Items.AddRange(new object[] { "437  - United States  ", "737  - Greek (formerly 437G)", "850  - Multilingual Latin I", "852  - Latin II", "855  - Cyrillic", "857  - Turkish", "860  - Portuguese", "863  - French Canadian", "865  - Nordic", "866  - Russian", "932  - Japanese (Shift-JIS)", "936  - Simplified Chinese (GB2312)", "950  - Traditional Chinese (Big5)  ", "1250 - Central European", "1251 - Cyrillic", "1252 - Latin 1", "1253 - Greek", "1254 - Turkish", "1255 - Hebrew" });
        cb_exit_codepage.Location = new System.Drawing.Point(140, 96);
        cb_exit_codepage.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
        cb_exit_codepage.Name = "cb_exit_codepage";
        cb_exit_codepage.Size = new System.Drawing.Size(226, 23);
        cb_exit_codepage.TabIndex = 23;
        //
        // tb_exit_program
        // 
        tb_exit_program.Location = new System.Drawing.Point(140, 26);
        tb_exit_program.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
        tb_exit_program.Multiline = true;
        tb_exit_program.Name = "tb_exit_program";
        tb_exit_program.Size = new System.Drawing.Size(226, 62);
        tb_exit_program.TabIndex = 24;
        //
        // label20
        // 
        label20.AutoSize = true;
        label20.Location = new System.Drawing.Point(10, 189);
        label20.Name = "label20";
        label20.Size = new System.Drawing.Size(108, 15);
        label20.TabIndex = 29;
        label20.Text = "Vibration Duration:";
        //
        // label23
        // 
        label23.AutoSize = true;
        label23.Location = new System.Drawing.Point(10, 219);
        label23.Name = "label23";
        label23.Size = new System.Drawing.Size(121, 15);
        label23.TabIndex = 31;
        label23.Text = "Number Of Vibration:";
        //
        // RemoteProgrammingSetting
        //
        this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.ClientSize = new System.Drawing.Size(407, 588);
        this.Controls.Add(groupBox1);
        this.Controls.Add(groupBox2);
        this.Font = new System.Drawing.Font("Arial", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
        this.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
        this.MaximizeBox = false;
        this.Name = "RemoteProgrammingSetting";
        this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
        this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.RemoteProgrammingSetting_FormClosing);
        this.Load += new System.EventHandler(this.RemoteProgrammingSetting_Load);
        groupBox1.ResumeLayout(false);
        groupBox1.PerformLayout();
        groupBox2.ResumeLayout(false);
        groupBox2.PerformLayout();
        this.ResumeLayout(false);
    }

    #region private member variables

    // Enter Programming Mode
    private System.Windows.Forms.GroupBox groupBox1;
    private System.Windows.Forms.Label label1;
    private System.Windows.Forms.TextBox tb_enter_program;
    private System.Windows.Forms.ComboBox cb_enter_codepage;
    private System.Windows.Forms.ComboBox cb_enter_beep;
    private System.Windows.Forms.ComboBox cb_enter_beep_num;
    private System.Windows.Forms.ComboBox cb_enter_vib;
    private System.Windows.Forms.ComboBox cb_enter_vib_num;
    private System.Windows.Forms.Label label9;
    private System.Windows.Forms.Label label10;
    private System.Windows.Forms.Label label11;
    private System.Windows.Forms.Label label12;
    private System.Windows.Forms.Label label13;

    // Exit Programming Mode
    private System.Windows.Forms.GroupBox groupBox2;
    private System.Windows.Forms.ComboBox cb_exit_manual_clear;
    private System.Windows.Forms.Label label2;
    private System.Windows.Forms.ComboBox cb_exit_auto_clear;
    private System.Windows.Forms.Label label25;
    private System.Windows.Forms.ComboBox cb_exit_vib_num;
    private System.Windows.Forms.Label label16;
    private System.Windows.Forms.ComboBox cb_exit_vib;
    private System.Windows.Forms.Label label17;
    private System.Windows.Forms.ComboBox cb_exit_beep_num;
    private System.Windows.Forms.Label label22;
    private System.Windows.Forms.ComboBox cb_exit_beep;
    private System.Windows.Forms.Label label21;
    private System.Windows.Forms.ComboBox cb_exit_codepage;
    private System.Windows.Forms.TextBox tb_exit_program;
    private System.Windows.Forms.Label label20;
    private System.Windows.Forms.Label label23;

    #endregion

    #endregion
}
