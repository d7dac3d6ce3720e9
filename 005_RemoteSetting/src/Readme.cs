/*
 * Builds a fixed-size help window in code: a single read-only multiline text box fills the form
 * and lists the four usage steps, one per line.
 */
using System.Drawing;
using System.Windows.Forms;

namespace RemoteSetting
{
    /// <summary>
    /// The help window that the question mark button opens.
    /// </summary>
    public class Readme : Form
    {
        public Readme()
        {
            TextBox text = new TextBox();
            text.Multiline = true;
            text.ReadOnly = true;
            text.Dock = DockStyle.Fill;
            // The lines are joined with CR LF because a multiline TextBox breaks lines only on
            // that pair.
            text.Text = string.Join("\r\n", new string[] {
                "1. Choose the COM port and press Open COM.",
                "2. Press Setting to change the messages the scanner shows",
                "   when remote programming is entered and left.",
                "3. On the Code39 and EAN pages, press Get to read the",
                "   scanner's values, or choose values and press Set.",
                "4. Press Close COM when done." });
            Controls.Add(text);
            ClientSize = new Size(420, 140);
            Font = new Font("Arial", 12F, FontStyle.Regular, GraphicsUnit.Pixel);
            FormBorderStyle = FormBorderStyle.FixedSingle;
            MaximizeBox = false;
            // With manual placement the form uses its Location, which this constructor leaves at
            // the default.
            StartPosition = FormStartPosition.Manual;
            Text = "Help";
        }
    }
}
