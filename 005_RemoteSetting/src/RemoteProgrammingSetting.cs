/*
 * Shows the settings for entering and leaving remote programming mode and keeps them in the static
 * RemoteSetting.enterSetting and RemoteSetting.exitSetting fields. On Load, each stored byte is
 * looked up in a parallel value array to choose the drop-down index, and each code page is matched
 * against the item text. On FormClosing, the selected indexes go back through the same arrays, and
 * the code page is parsed from the leading number of the selected item. The file also holds the
 * entry point, which runs a RemoteSetting form, and plain structs for remote-programming records,
 * barcode symbology attributes and the stored settings.
 */
using System;
using System.Windows.Forms;

namespace RemoteSetting;

/// <summary>
/// Remote Programming Setting
/// </summary>
public partial class RemoteProgrammingSetting : Form
{
    #region private member variables
    /// <summary>
    /// Each array is parallel to the items of its matching drop-down, so position i holds the byte
    /// stored for item i. For example, list_beep_num[4] is 5 for "5  times". Adding or reordering
    /// combo items needs the same change here, or values map to the wrong entries.
    /// </summary>
    private static byte[] list_beep_type = new byte[] { 0, 1 };
    private static byte[] list_beep_num = new byte[] { 0, 1, 2, 3, 5, 8, 10 };
    /// <summary>
    /// Vibration bytes 1 to 5 stand for the 100 ms to 500 ms items, so choosing "300 ms" (index 2)
    /// stores 3.
    /// </summary>
    private static byte[] list_vib_type = new byte[] { 1, 2, 3, 4, 5 };
    private static byte[] list_vib_num = new byte[] { 0, 1, 2, 3, 4, 5 };

    /// <summary>
    /// Auto clear stores seconds, with 0 for "Disable", so "After 8 seconds" (index 3) stores 8.
    /// </summary>
    private static byte[] list_auto_clear = new byte[] { 0, 3, 5, 8, 10 };
    /// <summary>
    /// 0 is "Disable" and 1 is "press RIGHT key to clear".
    /// </summary>
    private static byte[] list_manual_clear = new byte[] { 0, 1 };
    #endregion
    public RemoteProgrammingSetting()
    {
        // InitializeComponent also wires the Load and FormClosing handlers that move data in and
        // out of the shared settings.
        InitializeComponent();
    }

    /// <summary>
    /// Returns the index of the first item whose text contains the code page's decimal digits
    /// anywhere, not only at the start. For example, 437 gives index 0 even though "737  - Greek
    /// (formerly 437G)" also contains 437, because the earlier item wins.
    /// </summary>
    private int codepage_get_index_from_value(UInt16 codepage, ComboBox cb)
    {
        string str = Convert.ToString(codepage);
        if (str == "0")
        {
            return 0;
        }
        else
        {
            int i = 0;

            for (i = 0; i < cb.Items.Count; i++)
            {
                if (cb.Items[i].ToString().IndexOf(str) != -1)
                {
                    break;
                }
            }
            // The loop ran past the end without a match, so an unknown code page falls back to the
            // first item.
            if (i == cb.Items.Count)
                return 0;
            else
                return i;
        }
    }
    /// <summary>
    /// Linear search for value in list. If it is not found, index 0 is returned. For example,
    /// beepnum 8 gives index 5 ("8  times"), while 4 is not in list_beep_num and gives 0 ("None").
    /// </summary>
    private int get_index_from_value(byte value, byte[] list)
    {
        int i = 0;

        for (i = 0; i < list.Length; i++)
        {
            if (value == list[i])
            {
                break;
            }
        }
        if (i == list.Length)
            return 0;
        else
            return i;
    }

    /// <summary>
    /// Reads the code page back from the selected item's text rather than from a table. Any
    /// exception while extracting or parsing is written to the console, and 0 is returned, which
    /// codepage_get_index_from_value maps to the first item.
    /// </summary>
    private UInt16 get_codepage_by_index(ComboBox cb)
    {
        UInt16 codepage = 0;
        try
        {
            string txt = cb.GetItemText(cb.SelectedItem);
            // Item texts pad the number with spaces, so the first space ends it for both 3- and
            // 4-digit codes. For example, "1250 - Central European" gives "1250", which parses to
            // 1250.
            int index = txt.IndexOf(" ");
            string txt_right = txt.Substring(0, index);
            codepage = Convert.ToUInt16(txt_right);
        }
        catch (Exception ex)
        {
            Console.WriteLine(ex.Message.ToString());
        }

        return codepage;
    }

    /// <summary>
    /// Reverses get_index_from_value. The index must lie inside list, which holds when it comes
    /// from a DropDownList whose items line up with the array.
    /// </summary>
    private byte get_value_from_index(int index, byte[] list)
    {
        return list[index];
    }

    /// <summary>
    /// Copies the stored enter and exit settings into the controls. Any stored value that is not in
    /// its list shows as the first item.
    /// </summary>
    private void RemoteProgrammingSetting_Load(object sender, EventArgs e)
    {
        tb_enter_program.Text = RemoteSetting.enterSetting.msgcontent;
        cb_enter_codepage.SelectedIndex = codepage_get_index_from_value(RemoteSetting.enterSetting.codepage, cb_enter_codepage);
        cb_enter_beep.SelectedIndex = get_index_from_value(RemoteSetting.enterSetting.beeptype, list_beep_type);
        cb_enter_beep_num.SelectedIndex = get_index_from_value(RemoteSetting.enterSetting.beepnum, list_beep_num);
        cb_enter_vib.SelectedIndex = get_index_from_value(RemoteSetting.enterSetting.vib, list_vib_type);
        cb_enter_vib_num.SelectedIndex = get_index_from_value(RemoteSetting.enterSetting.vibnum, list_vib_num);

        tb_exit_program.Text = RemoteSetting.exitSetting.msgcontent;
        cb_exit_codepage.SelectedIndex = codepage_get_index_from_value(RemoteSetting.exitSetting.codepage, cb_exit_codepage);
        cb_exit_beep.SelectedIndex = get_index_from_value(RemoteSetting.exitSetting.beeptype, list_beep_type);
        cb_exit_beep_num.SelectedIndex = get_index_from_value(RemoteSetting.exitSetting.beepnum, list_beep_num);
        cb_exit_vib.SelectedIndex = get_index_from_value(RemoteSetting.exitSetting.vib, list_vib_type);
        cb_exit_vib_num.SelectedIndex = get_index_from_value(RemoteSetting.exitSetting.vibnum, list_vib_num);
        cb_exit_auto_clear.SelectedIndex = get_index_from_value(RemoteSetting.exitSetting.autoclear, list_auto_clear);
        cb_exit_manual_clear.SelectedIndex = get_index_from_value(RemoteSetting.exitSetting.manualclear, list_manual_clear);
    }

    /// <summary>
    /// Runs on every close, so whatever the controls show is always written back. There is no
    /// separate cancel path, and a value shown by the index-0 fallback on Load is saved as that
    /// item's value.
    /// </summary>
    private void RemoteProgrammingSetting_FormClosing(object sender, FormClosingEventArgs e)
    {
        RemoteSetting.enterSetting.msgcontent = tb_enter_program.Text;
        RemoteSetting.enterSetting.codepage = get_codepage_by_index(cb_enter_codepage);
        RemoteSetting.enterSetting.beeptype = get_value_from_index(cb_enter_beep.SelectedIndex, list_beep_type);
        RemoteSetting.enterSetting.beepnum = get_value_from_index(cb_enter_beep_num.SelectedIndex, list_beep_num);
        RemoteSetting.enterSetting.vib = get_value_from_index(cb_enter_vib.SelectedIndex, list_vib_type);
        RemoteSetting.enterSetting.vibnum = get_value_from_index(cb_enter_vib_num.SelectedIndex, list_vib_num);

        RemoteSetting.exitSetting.msgcontent = tb_exit_program.Text;
        RemoteSetting.exitSetting.codepage = get_codepage_by_index(cb_exit_codepage);
        RemoteSetting.exitSetting.beeptype = get_value_from_index(cb_exit_beep.SelectedIndex, list_beep_type);
        RemoteSetting.exitSetting.beepnum = get_value_from_index(cb_exit_beep_num.SelectedIndex, list_beep_num);
        RemoteSetting.exitSetting.vib = get_value_from_index(cb_exit_vib.SelectedIndex, list_vib_type);
        RemoteSetting.exitSetting.vibnum = get_value_from_index(cb_exit_vib_num.SelectedIndex, list_vib_num);
        RemoteSetting.exitSetting.autoclear = get_value_from_index(cb_exit_auto_clear.SelectedIndex, list_auto_clear);
        RemoteSetting.exitSetting.manualclear = get_value_from_index(cb_exit_manual_clear.SelectedIndex, list_manual_clear);
    }
}

/// <summary>
/// The STAThread attribute on Main gives Windows Forms the single-threaded apartment it needs.
/// </summary>
static class Program
{
    /// <summary>
    /// 应用程序的主入口点。
    /// </summary>
    [STAThread]
    static void Main()
    {
        Application.EnableVisualStyles();
        // This must be called before any window is created, so it comes before the form is
        // constructed.
        Application.SetCompatibleTextRenderingDefault(false);
        // Blocks and runs the message loop until this form closes.
        Application.Run(new RemoteSetting());
    }
}

/// <summary>
/// The message text is not stored inline: Content points to it, and MessageLength gives its size.
/// </summary>
public struct ENTER_REMOTE_PROGRAMMING
{
    /// <summary>
    /// word
    /// </summary>
    public UInt16 CodePage;

    /// <summary>
    /// REMOTE_INDICATION
    /// </summary>
    public REMOTE_INDICATION RemoteIndication;
    /// <summary>
    /// word
    /// </summary>
    public UInt16 MessageLength;
    /// <summary>
    /// Mesage Content
    /// </summary>
    public IntPtr Content;
}

/// <summary>
/// Same layout as the enter record, with the auto and manual clear bytes placed between the
/// indication block and the message length.
/// </summary>
public struct EXIT_REMOTE_PROGRAMMING
{
    /// <summary>
    /// word
    /// </summary>
    public UInt16 CodePage;
    /// <summary>
    /// REMOTE_INDICATION
    /// </summary>
    public REMOTE_INDICATION RemoteIndication;
    /// <summary>
    /// byte
    /// </summary>
    public byte AutoMessageClear;
    /// <summary>
    /// byte
    /// </summary>
    public byte ManualMessageClear;
    /// <summary>
    /// word
    /// </summary>
    public UInt16 MessageLength;
    /// <summary>
    /// Mesage Content
    /// </summary>
    public IntPtr Content;
}

/// <summary>
/// The scanner provides both visual and audible indications of completion for remote
/// programming data, or problems with existing barcode programming. The scanner’s
/// beeper and 2 warning indicators can be configured to transmit 4 different audible
/// tones and up to 10 beeps. The scanner will also vibrate up to 5 times for up to 500ms per
/// vibration, if configured.
/// </summary>
public struct REMOTE_INDICATION
{
    /// <summary>
    /// byte
    /// </summary>
    public byte BeepingType;
    /// <summary>
    /// byte
    /// </summary>
    public byte NumberOfBeep;
    /// <summary>
    /// byte
    /// </summary>
    public byte VibrationDuration;
    /// <summary>
    /// byte
    /// </summary>
    public byte NumberOfVibration;
}

/// <summary>
/// CODE 39 barcode symbol
/// </summary>
public struct SYMBOL_CODE39
{
    /// <summary>
    /// byte
    /// </summary>
    public byte PrimaryFormatSelection;
    /// <summary>
    /// byte
    /// </summary>
    public byte StartStopSymbolTransmission;
    /// <summary>
    /// byte
    /// </summary>
    public byte Code32LeadingA_Transmission;
    /// <summary>
    /// byte
    /// </summary>
    public byte MOD43CheckDigitVerification;
    /// <summary>
    /// byte
    /// </summary>
    public byte CheckDigitTransmission;
    /// <summary>
    /// byte
    /// </summary>
    public byte Code39Buffering;
    /// <summary>
    /// byte
    /// </summary>
    public byte MinimumLength;
    /// <summary>
    /// byte
    /// </summary>
    public byte MaximumLength;
    /// <summary>
    /// byte
    /// </summary>
    public byte Code39SecurityLevel;
}

/// <summary>
/// EAN barcode symbology attributes
/// </summary>
public struct SYMBOL_EAN
{
    /// <summary>
    /// byte
    /// </summary>
    public byte EAN8_Expansion;
    /// <summary>
    /// byte
    /// </summary>
    public byte EAN13_CheckDigitTransmission;
    /// <summary>
    /// byte
    /// </summary>
    public byte EAN8_CheckDigitTransmission;
    /// <summary>
    /// byte
    /// </summary>
    public byte ISBN_ISSN_ReadingCheck;
    /// <summary>
    /// byte
    /// </summary>
    public byte SupplementDigitsSelection;
    /// <summary>
    /// byte
    /// </summary>
    public byte ForceSupplementDigitsOutput;
    /// <summary>
    /// byte
    /// </summary>
    public byte EAN_FamilyAddendaSeparator;
    /// <summary>
    /// byte
    /// </summary>
    public byte EAN_SupplementControl;
}

/// <summary>
/// Holds the values the settings form edits, in the same units as its value arrays. For example,
/// vib holds 1 to 5 and beepnum holds a beep count.
/// </summary>
public struct EnterRemoteProStruct
{
    public string msgcontent;
    /// <summary>
    /// 0 makes the settings form select the first code page item.
    /// </summary>
    public UInt16 codepage;
    public byte beeptype;
    public byte beepnum;
    public byte vib;
    public byte vibnum;
}

/// <summary>
/// Exit settings add autoclear, in seconds with 0 for disabled, and manualclear, 0 or 1, to the
/// enter fields.
/// </summary>
public struct ExitRemoteProStruct
{
    public string msgcontent;
    public UInt16 codepage;
    public byte beeptype;
    public byte beepnum;
    public byte vib;
    public byte vibnum;
    public byte autoclear;
    public byte manualclear;
}
