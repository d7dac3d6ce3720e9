/*
 * Hosts RemoteMsgOption from a small window built in code. Each click disables the window, opens a
 * new modeless dialog with this form as Owner, and subscribes to the dialog's change event. The
 * handler then rebuilds the label from the static option arrays and error text in SimpleCheck.
 * Nothing is cached here, so the label always shows what SimpleCheck holds when the event fires.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using SampleCheck;

namespace Example001
{
    /// <summary>
    /// The owner of RemoteMsgOption: its button opens the dialog, and the label shows the options
    /// that the dialog stores in SimpleCheck when it closes.
    /// </summary>
    public class OwnerForm : Form
    {
        private Button bt_msg_option;
        private Label lb_msg_option;

        public OwnerForm()
        {
            this.bt_msg_option = new Button();
            this.lb_msg_option = new Label();
            this.bt_msg_option.Location = new Point(12, 12);
            this.bt_msg_option.Size = new Size(160, 28);
            this.bt_msg_option.Text = "Message Option";
            this.bt_msg_option.Click += new EventHandler(this.bt_msg_option_Click);
            this.lb_msg_option.Location = new Point(12, 52);
            this.lb_msg_option.Size = new Size(460, 60);
            base.ClientSize = new Size(484, 124);
            base.Controls.Add(this.bt_msg_option);
            base.Controls.Add(this.lb_msg_option);
            this.Text = "SampleCheck Example";
        }

        private void bt_msg_option_Click(object sender, EventArgs e)
        {
            // RemoteMsgOption enables its Owner again when it closes.
            this.Enabled = false;
            // Each click creates a fresh dialog, so each subscription belongs to exactly one
            // dialog.
            RemoteMsgOption msg_option = new RemoteMsgOption();
            msg_option.Owner = this;
            msg_option.form_msg_option_event += new delegate_form_msg_option(this.msg_option_changed);
            msg_option.Show();
        }

        private void msg_option_changed()
        {
            // Joins the ushort slots with commas; the default success slots print as "Success:
            // 437, 0, 0, 1, 1, 0, 3, 1, 0".
            this.lb_msg_option.Text = "Success: " + string.Join(", ", SimpleCheck.success_msg_option) + "\r\n"
                + "Error: " + string.Join(", ", SimpleCheck.error_msg_option) + "\r\n"
                + "Error text: " + SimpleCheck.error_msg;
        }

        [STAThread]
        static void Main()
        {
            Application.Run(new OwnerForm());
        }
    }
}
