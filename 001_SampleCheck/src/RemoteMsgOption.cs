/*
 * Provides a dialog for editing two sets of remote message settings, one for success messages and
 * one for error messages, stored in the static arrays SimpleCheck.success_msg_option and
 * SimpleCheck.error_msg_option. On load, each stored value is looked up in its MSG_OPTION_ITEM
 * table, and the matching position becomes the combo box's selected index. On closing, each
 * selected index is mapped back through the same table and written to the same array slot, and the
 * error text is saved with them. Slots 0 to 8 hold, in order, code page, type, beep type, beep
 * count, vibration, vibration count, auto clear, manual clear and alignment. After everything is
 * written, form_msg_option_event is raised.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace SampleCheck
{
    public class RemoteMsgOption : Form
    {
        private ComboBox cb_msg_type;
        private IContainer components = null;
        private ComboBox cb_beep_type;
        private ComboBox cb_beep_num;
        private ComboBox cb_vibration;
        private ComboBox cb_vibration_num;
        private ComboBox cb_msg_close_auto;
        private Label label1;
        private Label label2;
        private Label label3;
        private Label label4;
        private Label label5;
        private Label label6;
        private ComboBox cb_msg_close_manual;
        private Label label7;
        private GroupBox groupBox1;
        private Label label8;
        private Label label9;
        private Label label10;
        private ComboBox cb_error_msg_type;
        private GroupBox groupBox2;
        private Label label11;
        private ComboBox cb_error_msg_beep_type;
        private Label label12;
        private ComboBox cb_error_msg_manual_clear;
        private Label label13;
        private ComboBox cb_error_msg_beep_num;
        private Label label14;
        private ComboBox cb_error_msg_vib;
        private ComboBox cb_error_msg_vib_num;
        private ComboBox cb_error_msg_auto_clear;
        private Label label15;
        private Label label16;
        private ComboBox cb_error_msg_codepage;
        private Label label17;
        private TextBox tb_error_msg_content;
        public ComboBox cb_msg_codepage;
        private Label label19;
        private ComboBox cb_error_message_alignment;
        private Label label18;
        private ComboBox cb_succes_message_alignment;

        /// <summary>
        /// Raised as the last step of RemoteMsgOption_FormClosing, so handlers see the option
        /// arrays and SimpleCheck.error_msg already updated.
        /// </summary>
        public event delegate_form_msg_option form_msg_option_event;

        public RemoteMsgOption()
        {
            this.InitializeComponent();
        }

        /// <summary>
        /// Linear search that returns the position of the first entry whose value equals the given
        /// value. For example, if only table[2].value matches, it returns 2. When nothing matches,
        /// it returns 0, so an unrecognised stored value selects the first item instead of failing.
        /// </summary>
        private int get_control_index(ushort value, MSG_OPTION_ITEM[] table)
        {
            for (int i = 0; i < table.Length; i++)
            {
                if (table[i].value == value)
                    return i;
            }
            return 0;
        }

        /// <summary>
        /// Each returned position is used directly as a SelectedIndex, which only works if each
        /// combo box lists its items in the same order as its table and has at least as many items.
        /// </summary>
        private void RemoteMsgOption_Load(object sender, EventArgs e)
        {
            this.cb_msg_codepage.SelectedIndex = this.get_control_index(SimpleCheck.success_msg_option[0], SimpleCheck.msg_codepage);
            this.cb_msg_type.SelectedIndex = this.get_control_index(SimpleCheck.success_msg_option[1], SimpleCheck.msg_type);
            this.cb_beep_type.SelectedIndex = this.get_control_index(SimpleCheck.success_msg_option[2], SimpleCheck.beep_type);
            this.cb_beep_num.SelectedIndex = this.get_control_index(SimpleCheck.success_msg_option[3], SimpleCheck.beep_num);
            this.cb_vibration.SelectedIndex = this.get_control_index(SimpleCheck.success_msg_option[4], SimpleCheck.vib_type);
            this.cb_vibration_num.SelectedIndex = this.get_control_index(SimpleCheck.success_msg_option[5], SimpleCheck.vib_num);
            this.cb_msg_close_auto.SelectedIndex = this.get_control_index(SimpleCheck.success_msg_option[6], SimpleCheck.msg_auto_clear);
            this.cb_msg_close_manual.SelectedIndex = this.get_control_index(SimpleCheck.success_msg_option[7], SimpleCheck.msg_manual_clear);
            this.cb_succes_message_alignment.SelectedIndex = this.get_control_index(SimpleCheck.success_msg_option[8], SimpleCheck.msg_message_alignment);

            this.tb_error_msg_content.Text = SimpleCheck.error_msg;
            this.cb_error_msg_codepage.SelectedIndex = this.get_control_index(SimpleCheck.error_msg_option[0], SimpleCheck.msg_codepage);
            this.cb_error_msg_type.SelectedIndex = this.get_control_index(SimpleCheck.error_msg_option[1], SimpleCheck.msg_type);
            this.cb_error_msg_beep_type.SelectedIndex = this.get_control_index(SimpleCheck.error_msg_option[2], SimpleCheck.beep_type);
            this.cb_error_msg_beep_num.SelectedIndex = this.get_control_index(SimpleCheck.error_msg_option[3], SimpleCheck.beep_num);
            this.cb_error_msg_vib.SelectedIndex = this.get_control_index(SimpleCheck.error_msg_option[4], SimpleCheck.vib_type);
            this.cb_error_msg_vib_num.SelectedIndex = this.get_control_index(SimpleCheck.error_msg_option[5], SimpleCheck.vib_num);
            this.cb_error_msg_auto_clear.SelectedIndex = this.get_control_index(SimpleCheck.error_msg_option[6], SimpleCheck.msg_auto_clear);
            this.cb_error_msg_manual_clear.SelectedIndex = this.get_control_index(SimpleCheck.error_msg_option[7], SimpleCheck.msg_manual_clear);
            this.cb_error_message_alignment.SelectedIndex = this.get_control_index(SimpleCheck.error_msg_option[8], SimpleCheck.msg_message_alignment);
        }

        /// <summary>
        /// Re-enables the owning form when this dialog closes. Owner is dereferenced directly, so
        /// the dialog must have been shown with an owner.
        /// </summary>
        protected override void OnClosing(CancelEventArgs e)
        {
            this.Owner.Enabled = true;
        }

        /// <summary>
        /// Converts each selected index back to a stored value by indexing the matching table,
        /// which is the reverse of the lookup done in RemoteMsgOption_Load.
        /// </summary>
        private void RemoteMsgOption_FormClosing(object sender, FormClosingEventArgs e)
        {
            SimpleCheck.success_msg_option[0] = SimpleCheck.msg_codepage[this.cb_msg_codepage.SelectedIndex].value;
            SimpleCheck.success_msg_option[1] = SimpleCheck.msg_type[this.cb_msg_type.SelectedIndex].value;
            SimpleCheck.success_msg_option[2] = SimpleCheck.beep_type[this.cb_beep_type.SelectedIndex].value;
            SimpleCheck.success_msg_option[3] = SimpleCheck.beep_num[this.cb_beep_num.SelectedIndex].value;
            SimpleCheck.success_msg_option[4] = SimpleCheck.vib_type[this.cb_vibration.SelectedIndex].value;
            SimpleCheck.success_msg_option[5] = SimpleCheck.vib_num[this.cb_vibration_num.SelectedIndex].value;
            // If both auto clear and manual clear have value 0, a message could not be dismissed.
            // In that case the manual clear box is switched to its second item, and the user is
            // told why.
            if ((SimpleCheck.msg_auto_clear[this.cb_msg_close_auto.SelectedIndex].value == 0) && (SimpleCheck.msg_manual_clear[this.cb_msg_close_manual.SelectedIndex].value == 0))
            {
                MessageBox.Show("You Can't disable both message clear options.");
                this.cb_msg_close_manual.SelectedIndex = 1;
            }
            // Slots 6 and 7 are written only after the check above, so any correction it made is
            // what gets saved.
            SimpleCheck.success_msg_option[6] = SimpleCheck.msg_auto_clear[this.cb_msg_close_auto.SelectedIndex].value;
            SimpleCheck.success_msg_option[7] = SimpleCheck.msg_manual_clear[this.cb_msg_close_manual.SelectedIndex].value;
            SimpleCheck.success_msg_option[8] = SimpleCheck.msg_message_alignment[this.cb_succes_message_alignment.SelectedIndex].value;

            SimpleCheck.error_msg_option[0] = SimpleCheck.msg_codepage[this.cb_error_msg_codepage.SelectedIndex].value;
            SimpleCheck.error_msg_option[1] = SimpleCheck.msg_type[this.cb_error_msg_type.SelectedIndex].value;
            SimpleCheck.error_msg_option[2] = SimpleCheck.beep_type[this.cb_error_msg_beep_type.SelectedIndex].value;
            SimpleCheck.error_msg_option[3] = SimpleCheck.beep_num[this.cb_error_msg_beep_num.SelectedIndex].value;
            SimpleCheck.error_msg_option[4] = SimpleCheck.vib_type[this.cb_error_msg_vib.SelectedIndex].value;
            SimpleCheck.error_msg_option[5] = SimpleCheck.vib_num[this.cb_error_msg_vib_num.SelectedIndex].value;
            // Applies the same rule to the error message settings: when both clear values are 0,
            // the manual clear box is forced to its second item before slots 6 and 7 are read.
            if ((SimpleCheck.msg_auto_clear[this.cb_error_msg_auto_clear.SelectedIndex].value == 0) && (SimpleCheck.msg_manual_clear[this.cb_error_msg_manual_clear.SelectedIndex].value == 0))
            {
                MessageBox.Show("You Can't disable both message clear options.");
                this.cb_error_msg_manual_clear.SelectedIndex = 1;
            }
            SimpleCheck.error_msg_option[6] = SimpleCheck.msg_auto_clear[this.cb_error_msg_auto_clear.SelectedIndex].value;
            SimpleCheck.error_msg_option[7] = SimpleCheck.msg_manual_clear[this.cb_error_msg_manual_clear.SelectedIndex].value;
            SimpleCheck.error_msg_option[8] = SimpleCheck.msg_message_alignment[this.cb_error_message_alignment.SelectedIndex].value;
            // The error text is saved exactly as typed, with no length or encoding check in this
            // method.
            SimpleCheck.error_msg = this.tb_error_msg_content.Text;
            // Raised only after every slot and the error text are written, so listeners read the
            // final values.
            this.form_msg_option_event();
        }

        private void cb_msg_codepage_MouseEnter(object sender, EventArgs e)
        {
        }

        protected override void Dispose(bool disposing)
        {
            // components is never assigned in InitializeComponent here, so this branch runs only
            // if something else sets it.
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds both group boxes. Every combo box uses DropDownList, so the user can only choose
        /// a listed item and SelectedIndex always refers to an entry position. Each combo box's
        /// item list sets the index-to-table mapping used when loading and saving, and the code
        /// page lists have 19 entries. cb_msg_type is added directly to the form rather than to
        /// groupBox1, so it is positioned in form coordinates. The Load and FormClosing handlers
        /// are attached at the end of this method.
        /// </summary>
        private void InitializeComponent()
        {
            this.cb_msg_type = new ComboBox();
            this.cb_beep_type = new ComboBox();
            this.cb_beep_num = new ComboBox();
            this.cb_vibration = new ComboBox();
            this.cb_vibration_num = new ComboBox();
            this.cb_msg_close_auto = new ComboBox();
            this.label1 = new Label();
            this.label2 = new Label();
            this.label3 = new Label();
            this.label4 = new Label();
            this.label5 = new Label();
            this.label6 = new Label();
            this.cb_msg_close_manual = new ComboBox();
            this.label7 = new Label();
            this.groupBox1 = new GroupBox();
            this.label15 = new Label();
            this.cb_msg_codepage = new ComboBox();
            this.label8 = new Label();
            this.label9 = new Label();
            this.label10 = new Label();
            this.cb_error_msg_type = new ComboBox();
            this.groupBox2 = new GroupBox();
            this.tb_error_msg_content = new TextBox();
            this.label17 = new Label();
            this.label16 = new Label();
            this.cb_error_msg_codepage = new ComboBox();
            this.label11 = new Label();
            this.cb_error_msg_beep_type = new ComboBox();
            this.label12 = new Label();
            this.cb_error_msg_manual_clear = new ComboBox();
            this.label13 = new Label();
            this.cb_error_msg_beep_num = new ComboBox();
            this.label14 = new Label();
            this.cb_error_msg_vib = new ComboBox();
            this.cb_error_msg_vib_num = new ComboBox();
            this.cb_error_msg_auto_clear = new ComboBox();
            this.label18 = new Label();
            this.cb_error_message_alignment = new ComboBox();
            this.label19 = new Label();
            this.cb_succes_message_alignment = new ComboBox();
            this.groupBox1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            base.SuspendLayout();
            this.cb_msg_type.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cb_msg_type.FormattingEnabled = true;
            this.cb_msg_type.Items.AddRange(new object[] { "Tips", "Warning", "Question", "Info", "Error" });
            this.cb_msg_type.Location = new Point(182, 0x3c);
            this.cb_msg_type.Margin = new Padding(3, 4, 3, 4);
            this.cb_msg_type.Name = "cb_msg_type";
            this.cb_msg_type.Size = new Size(0x108, 0x17);
            this.cb_msg_type.TabIndex = 0;
            this.cb_beep_type.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cb_beep_type.FormattingEnabled = true;
            this.cb_beep_type.Items.AddRange(new object[] { "1 short beep", "1 long  beep" });
            this.cb_beep_type.Location = new Point(0xa8, 80);
            this.cb_beep_type.Margin = new Padding(3, 4, 3, 4);
            this.cb_beep_type.Name = "cb_beep_type";
            this.cb_beep_type.Size = new Size(0x108, 0x17);
            this.cb_beep_type.TabIndex = 1;
            this.cb_beep_num.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cb_beep_num.FormattingEnabled = true;
            this.cb_beep_num.Items.AddRange(new object[] { "None", "1  time", "2  times", "3  times", "5  times", "8  times", "10 times" });
            this.cb_beep_num.Location = new Point(0xa8, 110);
            this.cb_beep_num.Margin = new Padding(3, 4, 3, 4);
            this.cb_beep_num.Name = "cb_beep_num";
            this.cb_beep_num.Size = new Size(0x108, 0x17);
            this.cb_beep_num.TabIndex = 2;
            this.cb_vibration.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cb_vibration.FormattingEnabled = true;
            this.cb_vibration.Items.AddRange(new object[] { "100 ms", "200 ms", "300 ms", "400 ms", "500 ms" });
            this.cb_vibration.Location = new Point(0xa8, 140);
            this.cb_vibration.Margin = new Padding(3, 4, 3, 4);
            this.cb_vibration.Name = "cb_vibration";
            this.cb_vibration.Size = new Size(0x108, 0x17);
            this.cb_vibration.TabIndex = 3;
            this.cb_vibration_num.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cb_vibration_num.FormattingEnabled = true;
            this.cb_vibration_num.Items.AddRange(new object[] { "None", "1 time", "2 times", "3 times", "4 times", "5 times" });
            this.cb_vibration_num.Location = new Point(0xa8, 170);
            this.cb_vibration_num.Margin = new Padding(3, 4, 3, 4);
            this.cb_vibration_num.Name = "cb_vibration_num";
            this.cb_vibration_num.Size = new Size(0x108, 0x17);
            this.cb_vibration_num.TabIndex = 4;
            this.cb_msg_close_auto.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cb_msg_close_auto.FormattingEnabled = true;
            this.cb_msg_close_auto.Items.AddRange(new object[] { "Disable", "After 3 seconds", "After 5 seconds", "After 8 seconds", "After 10 seconds" });
            this.cb_msg_close_auto.Location = new Point(0xa8, 200);
            this.cb_msg_close_auto.Margin = new Padding(3, 4, 3, 4);
            this.cb_msg_close_auto.Name = "cb_msg_close_auto";
            this.cb_msg_close_auto.Size = new Size(0x108, 0x17);
            this.cb_msg_close_auto.TabIndex = 5;
            this.label1.AutoSize = true;
            this.label1.Location = new Point(13, 0x36);
            this.label1.Name = "label1";
            this.label1.Size = new Size(90, 15);
            this.label1.TabIndex = 6;
            this.label1.Text = "Message Type:";
            this.label2.AutoSize = true;
            this.label2.Location = new Point(13, 0x53);
            this.label2.Name = "label2";
            this.label2.Size = new Size(0x55, 15);
            this.label2.TabIndex = 7;
            this.label2.Text = "Beeping Type:";
            this.label3.AutoSize = true;
            this.label3.Location = new Point(13, 0x71);
            this.label3.Name = "label3";
            this.label3.Size = new Size(100, 15);
            this.label3.TabIndex = 8;
            this.label3.Text = "Number of Beep:";
            this.label4.AutoSize = true;
            this.label4.Location = new Point(13, 0x8f);
            this.label4.Name = "label4";
            this.label4.Size = new Size(0x6c, 15);
            this.label4.TabIndex = 9;
            this.label4.Text = "Vibration Duration:";
            this.label5.AutoSize = true;
            this.label5.Location = new Point(13, 0xad);
            this.label5.Name = "label5";
            this.label5.Size = new Size(0x77, 15);
            this.label5.TabIndex = 10;
            this.label5.Text = "Number of Vibration:";
            this.label6.AutoSize = true;
            this.label6.Location = new Point(13, 0xcb);
            this.label6.Name = "label6";
            this.label6.Size = new Size(0x79, 15);
            this.label6.TabIndex = 11;
            this.label6.Text = "Auto Message Clear:";
            this.cb_msg_close_manual.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cb_msg_close_manual.FormattingEnabled = true;
            this.cb_msg_close_manual.Items.AddRange(new object[] { "Disable", "press RIGHT key to clear" });
            this.cb_msg_close_manual.Location = new Point(0xa8, 230);
            this.cb_msg_close_manual.Margin = new Padding(3, 4, 3, 4);
            this.cb_msg_close_manual.Name = "cb_msg_close_manual";
            this.cb_msg_close_manual.Size = new Size(0x108, 0x17);
            this.cb_msg_close_manual.TabIndex = 12;
            this.label7.AutoSize = true;
            this.label7.Location = new Point(13, 0xe9);
            this.label7.Name = "label7";
            this.label7.Size = new Size(0x89, 15);
            this.label7.TabIndex = 13;
            this.label7.Text = "Manual Message Clear:";
            this.groupBox1.Controls.Add(this.cb_succes_message_alignment);
            this.groupBox1.Controls.Add(this.label19);
            this.groupBox1.Controls.Add(this.label15);
            this.groupBox1.Controls.Add(this.label3);
            this.groupBox1.Controls.Add(this.cb_msg_codepage);
            this.groupBox1.Controls.Add(this.label7);
            this.groupBox1.Controls.Add(this.cb_beep_type);
            this.groupBox1.Controls.Add(this.label6);
            this.groupBox1.Controls.Add(this.cb_msg_close_manual);
            this.groupBox1.Controls.Add(this.label1);
            this.groupBox1.Controls.Add(this.label2);
            this.groupBox1.Controls.Add(this.label5);
            this.groupBox1.Controls.Add(this.cb_beep_num);
            this.groupBox1.Controls.Add(this.label4);
            this.groupBox1.Controls.Add(this.cb_vibration);
            this.groupBox1.Controls.Add(this.cb_vibration_num);
            this.groupBox1.Controls.Add(this.cb_msg_close_auto);
            this.groupBox1.Location = new Point(14, 9);
            this.groupBox1.Margin = new Padding(3, 4, 3, 4);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Padding = new Padding(3, 4, 3, 4);
            this.groupBox1.Size = new Size(0x1bf, 300);
            this.groupBox1.TabIndex = 14;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Sucessful Message";
            this.label15.AutoSize = true;
            this.label15.Location = new Point(13, 0x17);
            this.label15.Name = "label15";
            this.label15.Size = new Size(0x45, 15);
            this.label15.TabIndex = 15;
            this.label15.Text = "CodePage:";
            this.cb_msg_codepage.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cb_msg_codepage.FormattingEnabled = true;
            this.cb_msg_codepage.Items.AddRange(new object[] { 
                "437  - United States  ", "737  - Greek (formerly 437G)", "850  - Multilingual Latin I", "852  - Latin II", "855  - Cyrillic", "857  - Turkish", "860  - Portuguese", "863  - French Canadian", "865  - Nordic", "866  - Russian", 
                "932  - Japanese (Shift-JIS)", "936  - Simplified Chinese (GB2312)", "950  - Traditional Chinese (Big5)  ", "1250 - Central European", "1251 - Cyrillic", "1252 - Latin 1", "1253 - Greek", "1254 - Turkish", "1255 - Hebrew"
             });
            this.cb_msg_codepage.Location = new Point(0xa8, 20);
            this.cb_msg_codepage.Margin = new Padding(3, 4, 3, 4);
            this.cb_msg_codepage.Name = "cb_msg_codepage";
            this.cb_msg_codepage.Size = new Size(0x108, 0x17);
            this.cb_msg_codepage.TabIndex = 14;
            this.cb_msg_codepage.MouseEnter += new EventHandler(this.cb_msg_codepage_MouseEnter);
            this.label8.AutoSize = true;
            this.label8.Location = new Point(13, 0x8f);
            this.label8.Name = "label8";
            this.label8.Size = new Size(100, 15);
            this.label8.TabIndex = 0x12;
            this.label8.Text = "Number of Beep:";
            this.label9.AutoSize = true;
            this.label9.Location = new Point(13, 0x71);
            this.label9.Name = "label9";
            this.label9.Size = new Size(0x55, 15);
            this.label9.TabIndex = 0x11;
            this.label9.Text = "Beeping Type:";
            this.label10.AutoSize = true;
            this.label10.Location = new Point(13, 0x53);
            this.label10.Name = "label10";
            this.label10.Size = new Size(90, 15);
            this.label10.TabIndex = 0x10;
            this.label10.Text = "Message Type:";
            this.cb_error_msg_type.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cb_error_msg_type.FormattingEnabled = true;
            this.cb_error_msg_type.Items.AddRange(new object[] { "Tips", "Warning", "Question", "Info", "Error" });
            this.cb_error_msg_type.Location = new Point(0xa8, 80);
            this.cb_error_msg_type.Margin = new Padding(3, 4, 3, 4);
            this.cb_error_msg_type.Name = "cb_error_msg_type";
            this.cb_error_msg_type.Size = new Size(0x108, 0x17);
            this.cb_error_msg_type.TabIndex = 15;
            this.groupBox2.Controls.Add(this.cb_error_message_alignment);
            this.groupBox2.Controls.Add(this.label18);
            this.groupBox2.Controls.Add(this.tb_error_msg_content);
            this.groupBox2.Controls.Add(this.label17);
            this.groupBox2.Controls.Add(this.label16);
            this.groupBox2.Controls.Add(this.cb_error_msg_codepage);
            this.groupBox2.Controls.Add(this.label10);
            this.groupBox2.Controls.Add(this.label9);
            this.groupBox2.Controls.Add(this.label8);
            this.groupBox2.Controls.Add(this.label11);
            this.groupBox2.Controls.Add(this.cb_error_msg_beep_type);
            this.groupBox2.Controls.Add(this.label12);
            this.groupBox2.Controls.Add(this.cb_error_msg_type);
            this.groupBox2.Controls.Add(this.cb_error_msg_manual_clear);
            this.groupBox2.Controls.Add(this.label13);
            this.groupBox2.Controls.Add(this.cb_error_msg_beep_num);
            this.groupBox2.Controls.Add(this.label14);
            this.groupBox2.Controls.Add(this.cb_error_msg_vib);
            this.groupBox2.Controls.Add(this.cb_error_msg_vib_num);
            this.groupBox2.Controls.Add(this.cb_error_msg_auto_clear);
            this.groupBox2.Location = new Point(14, 330);
            this.groupBox2.Margin = new Padding(3, 4, 3, 4);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Padding = new Padding(3, 4, 3, 4);
            this.groupBox2.Size = new Size(0x1bf, 0x14f);
            this.groupBox2.TabIndex = 0x13;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Error Messsage";
            this.tb_error_msg_content.Location = new Point(0xa8, 20);
            this.tb_error_msg_content.Margin = new Padding(3, 4, 3, 4);
            this.tb_error_msg_content.Name = "tb_error_msg_content";
            this.tb_error_msg_content.Size = new Size(0x108, 0x15);
            this.tb_error_msg_content.TabIndex = 0x16;
            this.label17.AutoSize = true;
            this.label17.Location = new Point(13, 0x17);
            this.label17.Name = "label17";
            this.label17.Size = new Size(0x6b, 15);
            this.label17.TabIndex = 0x15;
            this.label17.Text = "Message Content:";
            this.label16.AutoSize = true;
            this.label16.Location = new Point(13, 0x35);
            this.label16.Name = "label16";
            this.label16.Size = new Size(0x45, 15);
            this.label16.TabIndex = 20;
            this.label16.Text = "CodePage:";
            this.cb_error_msg_codepage.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cb_error_msg_codepage.FormattingEnabled = true;
            this.cb_error_msg_codepage.Items.AddRange(new object[] { 
                "437  - United States  ", "737  - Greek (formerly 437G)", "850  - Multilingual Latin I", "852  - Latin II", "855  - Cyrillic", "857  - Turkish", "860  - Portuguese", "863  - French Canadian", "865  - Nordic", "866  - Russian", 
                "932  - Japanese (Shift-JIS)", "936  - Simplified Chinese (GB2312)", "950  - Traditional Chinese (Big5)  ", "1250 - Central European", "1251 - Cyrillic", "1252 - Latin 1", "1253 - Greek", "1254 - Turkish", "1255 - Hebrew"
             });
            this.cb_error_msg_codepage.Location = new Point(0xa8, 50);
            this.cb_error_msg_codepage.Margin = new Padding(3, 4, 3, 4);
            this.cb_error_msg_codepage.Name = "cb_error_msg_codepage";
            this.cb_error_msg_codepage.Size = new Size(0x108, 0x17);
            this.cb_error_msg_codepage.TabIndex = 0x13;
            this.label11.AutoSize = true;
            this.label11.Location = new Point(13, 0x107);
            this.label11.Name = "label11";
            this.label11.Size = new Size(0x89, 15);
            this.label11.TabIndex = 13;
            this.label11.Text = "Manual Message Clear:";
            this.cb_error_msg_beep_type.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cb_error_msg_beep_type.FormattingEnabled = true;
            this.cb_error_msg_beep_type.Items.AddRange(new object[] { "1 short beep", "1 long  beep" });
            this.cb_error_msg_beep_type.Location = new Point(0xa8, 110);
            this.cb_error_msg_beep_type.Margin = new Padding(3, 4, 3, 4);
            this.cb_error_msg_beep_type.Name = "cb_error_msg_beep_type";
            this.cb_error_msg_beep_type.Size = new Size(0x108, 0x17);
            this.cb_error_msg_beep_type.TabIndex = 1;
            this.label12.AutoSize = true;
            this.label12.Location = new Point(13, 0xe9);
            this.label12.Name = "label12";
            this.label12.Size = new Size(0x79, 15);
            this.label12.TabIndex = 11;
            this.label12.Text = "Auto Message Clear:";
            this.cb_error_msg_manual_clear.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cb_error_msg_manual_clear.FormattingEnabled = true;
            this.cb_error_msg_manual_clear.Items.AddRange(new object[] { "Disable", "press RIGHT key to clear" });
            this.cb_error_msg_manual_clear.Location = new Point(0xa8, 260);
            this.cb_error_msg_manual_clear.Margin = new Padding(3, 4, 3, 4);
            this.cb_error_msg_manual_clear.Name = "cb_error_msg_manual_clear";
            this.cb_error_msg_manual_clear.Size = new Size(0x108, 0x17);
            this.cb_error_msg_manual_clear.TabIndex = 12;
            this.label13.AutoSize = true;
            this.label13.Location = new Point(13, 0xcb);
            this.label13.Name = "label13";
            this.label13.Size = new Size(0x77, 15);
            this.label13.TabIndex = 10;
            this.label13.Text = "Number of Vibration:";
            this.cb_error_msg_beep_num.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cb_error_msg_beep_num.FormattingEnabled = true;
            this.cb_error_msg_beep_num.Items.AddRange(new object[] { "None", "1  time", "2  times", "3  times", "5  times", "8  times", "10 times" });
            this.cb_error_msg_beep_num.Location = new Point(0xa8, 140);
            this.cb_error_msg_beep_num.Margin = new Padding(3, 4, 3, 4);
            this.cb_error_msg_beep_num.Name = "cb_error_msg_beep_num";
            this.cb_error_msg_beep_num.Size = new Size(0x108, 0x17);
            this.cb_error_msg_beep_num.TabIndex = 2;
            this.label14.AutoSize = true;
            this.label14.Location = new Point(13, 0xad);
            this.label14.Name = "label14";
            this.label14.Size = new Size(0x6c, 15);
            this.label14.TabIndex = 9;
            this.label14.Text = "Vibration Duration:";
            this.cb_error_msg_vib.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cb_error_msg_vib.FormattingEnabled = true;
            this.cb_error_msg_vib.Items.AddRange(new object[] { "100 ms", "200 ms", "300 ms", "400 ms", "500 ms" });
            this.cb_error_msg_vib.Location = new Point(0xa8, 170);
            this.cb_error_msg_vib.Margin = new Padding(3, 4, 3, 4);
            this.cb_error_msg_vib.Name = "cb_error_msg_vib";
            this.cb_error_msg_vib.Size = new Size(0x108, 0x17);
            this.cb_error_msg_vib.TabIndex = 3;
            this.cb_error_msg_vib_num.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cb_error_msg_vib_num.FormattingEnabled = true;
            this.cb_error_msg_vib_num.Items.AddRange(new object[] { "None", "1 time", "2 times", "3 times", "4 times", "5 times" });
            this.cb_error_msg_vib_num.Location = new Point(0xa8, 200);
            this.cb_error_msg_vib_num.Margin = new Padding(3, 4, 3, 4);
            this.cb_error_msg_vib_num.Name = "cb_error_msg_vib_num";
            this.cb_error_msg_vib_num.Size = new Size(0x108, 0x17);
            this.cb_error_msg_vib_num.TabIndex = 4;
            this.cb_error_msg_auto_clear.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cb_error_msg_auto_clear.FormattingEnabled = true;
            this.cb_error_msg_auto_clear.Items.AddRange(new object[] { "Disable", "After 3 seconds", "After 5 seconds", "After 8 seconds", "After 10 seconds" });
            this.cb_error_msg_auto_clear.Location = new Point(0xa8, 230);
            this.cb_error_msg_auto_clear.Margin = new Padding(3, 4, 3, 4);
            this.cb_error_msg_auto_clear.Name = "cb_error_msg_auto_clear";
            this.cb_error_msg_auto_clear.Size = new Size(0x108, 0x17);
            this.cb_error_msg_auto_clear.TabIndex = 5;
            this.label18.AutoSize = true;
            this.label18.Location = new Point(13, 0x12b);
            this.label18.Name = "label18";
            this.label18.Size = new Size(0x77, 15);
            this.label18.TabIndex = 40;
            this.label18.Text = "Message Alignment:";
            this.cb_error_message_alignment.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cb_error_message_alignment.FormattingEnabled = true;
            this.cb_error_message_alignment.Items.AddRange(new object[] { "Messge_Alignment_Left", "Messge_Alignment_Center", "Messge_Alignment_Right" });
            this.cb_error_message_alignment.Location = new Point(0xa8, 0x128);
            this.cb_error_message_alignment.Name = "cb_error_message_alignment";
            this.cb_error_message_alignment.Size = new Size(0x108, 0x17);
            this.cb_error_message_alignment.TabIndex = 0x29;
            this.label19.AutoSize = true;
            this.label19.Location = new Point(13, 0x10a);
            this.label19.Name = "label19";
            this.label19.Size = new Size(0x77, 15);
            this.label19.TabIndex = 0x18;
            this.label19.Text = "Message Alignment:";
            this.cb_succes_message_alignment.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cb_succes_message_alignment.FormattingEnabled = true;
            this.cb_succes_message_alignment.Items.AddRange(new object[] { "Messge_Alignment_Left", "Messge_Alignment_Center", "Messge_Alignment_Right" });
            this.cb_succes_message_alignment.Location = new Point(0xa8, 0x107);
            this.cb_succes_message_alignment.Name = "cb_succes_message_alignment";
            this.cb_succes_message_alignment.Size = new Size(0x108, 0x17);
            this.cb_succes_message_alignment.TabIndex = 0x19;
            base.AutoScaleDimensions = new SizeF(7f, 15f);
            base.AutoScaleMode = AutoScaleMode.Font;
            base.ClientSize = new Size(0x1dd, 0x2aa);
            base.Controls.Add(this.groupBox2);
            base.Controls.Add(this.cb_msg_type);
            base.Controls.Add(this.groupBox1);
            base.Font = new Font("Arial", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
            base.FormBorderStyle = FormBorderStyle.FixedSingle;
            base.Margin = new Padding(3, 4, 3, 4);
            base.MaximizeBox = false;
            base.Name = "RemoteMsgOption";
            base.StartPosition = FormStartPosition.Manual;
            this.Text = "Remote Message Option";
            base.Load += new EventHandler(this.RemoteMsgOption_Load);
            base.FormClosing += new FormClosingEventHandler(this.RemoteMsgOption_FormClosing);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            base.ResumeLayout(false);
        }
    }
}
