/*
 * Reads and writes the Code39 and EAN settings of a device reached over a serial port, through the
 * FSC_SDK calls. The user picks a port, which refreshes on each drop-down, and Open COM stores the
 * returned handle in hConnect, which every later SDK call takes. Each Get or Set button runs three
 * steps in order: enter remote programming, transfer the parameters, then exit remote programming.
 * The enter and exit steps take their message text, code page, beep and vibration from the static
 * enterSetting and exitSetting values, which Load fills. Every SDK status goes through
 * CheckAPIReturnInfo, which turns known error codes into a message box.
 */
using System;
using System.Text;
using System.Drawing;
using System.Windows.Forms;
using System.Threading;
using System.Runtime.InteropServices;

namespace RemoteSetting
{
    public partial class RemoteSetting : Form
    {
        #region parameters  well_Scan_Engine_SDKall.h
        /// <summary>
        /// Status codes returned by the SDK calls; CheckAPIReturnInfo has one message for each of
        /// these ten values.
        /// </summary>
        private const int ERR_SUCCESS				= 0;		// successful operation
        private const int ERR_COMM_CONNECT			= 1;		// comm connect error
        private const int ERR_PARAMETER				= 2;		// param error
        private const int	ERR_BUFFER_INSUFFICIENT	= 3;		// buffer insufficient
        private const int	ERR_EXECUTE_ACTION		= 4;		// execute syntax action error
        private const int ERR_COMM_CREATEFILE		= 5;		// comm connect/create file failure
        private const int	ERR_COMM_DTH_NAK		= 6;		// DTH NAK frame error,only for sync-serial,usb interface
        private const int ERR_COMM_RESPONSE_TIMEOUT	= 7;		// response timeout error,only for sync-serial,usb with out ACK interface
        private const int ERR_COMM_DATA_FORMAT   	= 8;		// response data format is wrong
        private const int ERR_NOT_SUPPORT       	= 9;	    // not support,only use in FSC_SDK_ReadString,but Module not support FSC.
        #endregion


        /// <summary>
        /// Public and static, so code outside this form can change them; every enter call reads the
        /// current values at the moment of the call, and no copy is kept.
        /// </summary>
        public static EnterRemoteProStruct enterSetting;
        /// <summary>
        /// Holds the same fields as enterSetting plus the auto and manual message-clear values,
        /// which only the exit call sends.
        /// </summary>
        public static ExitRemoteProStruct exitSetting;
        #region common function

        // translate the value sent to FSC device
        // used by: setting Code39 and EAN
        private Byte get_value_by_index(int index)
        {
            // Combo index and device byte are the same number here, so item order in each combo
            // must match the device's value order; index 3 is sent as byte 3.
            return (Byte)index;
        }

        // translate the value sent from FSC device
        // used by: reading Code39 and EAN
        private int get_index_by_value(Byte value)
        {
            // The reverse of get_value_by_index: the byte read back becomes the combo index
            // unchanged, and callers apply any offset themselves.
            return value;
        }

        /// <summary>
        /// Shows the value only when its bit is set in option; otherwise the text box keeps
        /// whatever it showed before.
        /// </summary>
        private void SetParameterValue(TextBox tb, Byte value, UInt32 option, UInt32 flag)
        {
            if ((option & flag) != 0)
            {
                tb.Text = value.ToString();
            }
        }

        /// <summary>
        /// With the box unchecked, option passes through unchanged and 0 is returned. With it
        /// checked, flag is ORed into option_out before parsing, so a text such as "300" still sets
        /// the bit: Convert.ToByte throws OverflowException, the message is shown and 0 is
        /// returned.
        /// </summary>
        private Byte GetParameterValue(out UInt32 option_out, UInt32 option, TextBox tb, CheckBox cb, UInt32 flag)
        {
            Byte value = 0;
            UInt32 option_tmp = option;
            if (!cb.Checked)
            {
                option_out = option_tmp;
                return value;
            }

            option_tmp |= flag;
            option_out = option_tmp;
            try
            {
                value = Convert.ToByte(tb.Text);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message.ToString());
            }
            return value;
        }

        private Byte vibration_value(int val)
        {
            // List index 0 becomes duration 1, so a duration of 0 cannot be produced from a list
            // index.
            return (Byte)(val + 1);
        }

        private Byte vibration_num_value(int val)
        {
            return (Byte)val;
        }

        private Byte beep_type_value(int val)
        {
            Byte value = 0;
            switch (val)
            {
                case 0:
                    value = 0;
                    break;
                case 1:
                    value = 1;
                    break;
            }
            return value;
        }

        private Byte beep_num_value(int val)
        {
            // Maps list positions to beep counts 0, 1, 2, 3, 5, 8, 10; position 4 gives 5 beeps,
            // and any position outside 0 to 6 falls through to 0.
            Byte value = 0;
            switch (val)
            {
                case 0:
                    value = 0;
                    break;
                case 1:
                    value = 1;
                    break;
                case 2:
                    value = 2;
                    break;
                case 3:
                    value = 3;
                    break;
                case 4:
                    value = 5;
                    break;
                case 5:
                    value = 8;
                    break;
                case 6:
                    value = 10;
                    break;
            }
            return value;
        }

        // item text looks like "...--[codepage]"
        private UInt16 get_codepage_by_index(ComboBox cb)
        {
            // Expects the selected item text to end in "--[number]"; for "text--[437]" the first
            // Substring leaves "437]" and the second leaves "437". Text with no number between the
            // brackets makes Convert.ToUInt16 throw.
            UInt16 codepage = 0;
            string text = cb.GetItemText(cb.SelectedItem);
            text = text.Substring(text.IndexOf("--[") + 3);
            text = text.Substring(0, text.IndexOf("]"));
            codepage = Convert.ToUInt16(text);
            return codepage;
        }

        private Byte clear_message_value(int val)
        {
            // Maps list positions 0 to 4 to the values 0, 3, 5, 8 and 10; any other position gives
            // 0.
            Byte value = 0;
            switch (val)
            {
                case 0:
                    value = 0;
                    break;
                case 1:
                    value = 3;
                    break;
                case 2:
                    value = 5;
                    break;
                case 3:
                    value = 8;
                    break;
                case 4:
                    value = 10;
                    break;
            }
            return value;
        }
        #endregion



        public RemoteSetting()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Stays 0 until Open COM sets it. Every enter, exit, set and get call uses it.
        /// </summary>
        int hConnect = 0;			// connect handle
		/// <summary>
		/// Status of the most recent SDK call made by a button handler; each handler overwrites it
		/// at every step.
		/// </summary>
		int RetAPI = 0;
        private void RemoteSetting_Load(object sender, EventArgs e)
        {
            // Selects "COM1", the only item the designer puts in the list, so Open COM has a name
            // to use before the list is ever refreshed.
            cb_comport.SelectedIndex = 0;

            // Defaults used by every enter and exit call until something changes the static
            // fields; code page 437 also decides how the message text is encoded to bytes.
            enterSetting.msgcontent = "Enter Programming";
            enterSetting.codepage = 437;
            enterSetting.beeptype = 0;
            enterSetting.beepnum = 1;
            enterSetting.vib = 1;
            enterSetting.vibnum = 0;

            exitSetting.msgcontent = "Exit Programming";
            exitSetting.codepage = 437;
            exitSetting.beeptype = 0;
            exitSetting.beepnum = 1;
            exitSetting.vib = 1;
            exitSetting.vibnum = 0;
            exitSetting.autoclear = 3;
            exitSetting.manualclear = 1;

            cb_c39_1.SelectedIndex = 0;
            cb_c39_2.SelectedIndex = 0;
            cb_c39_4.SelectedIndex = 0;
            cb_c39_8.SelectedIndex = 0;
            cb_c39_10.SelectedIndex = 0;
            cb_c39_20.SelectedIndex = 0;
            cb_c39_40.SelectedIndex = 0;
            // Index 97 is the last item, "98", which the Set path sends as a maximum length of 98.
            cb_c39_80.SelectedIndex = 97;
            // Index 2 selects "Level 2".
            cb_c39_100.SelectedIndex = 2;

            cb_ean_1.SelectedIndex = 0;
            // Both check-digit options default to index 1, "Transmit"; every other EAN option
            // starts at index 0.
            cb_ean_2.SelectedIndex = 1;
            cb_ean_4.SelectedIndex = 1;
            cb_ean_8.SelectedIndex = 0;
            cb_ean_10.SelectedIndex = 0;
            cb_ean_20.SelectedIndex = 0;
            cb_ean_40.SelectedIndex = 0;
            cb_ean_80.SelectedIndex = 0;
        }
       

        private int DoAPI_SetEAN()
        {
            UInt32 option_all = 0;

            // The mask 0xFF sets bits 0 through 7, one for each of the eight fields filled below.
            SYMBOL_EAN param_ean = new SYMBOL_EAN();
            //Set EAN parameters (all eight options)
            option_all = 0xFF;

            param_ean.EAN8_Expansion = get_value_by_index(cb_ean_1.SelectedIndex);
            param_ean.EAN13_CheckDigitTransmission = get_value_by_index(cb_ean_2.SelectedIndex);
            param_ean.EAN8_CheckDigitTransmission = get_value_by_index(cb_ean_4.SelectedIndex);
            param_ean.ISBN_ISSN_ReadingCheck = get_value_by_index(cb_ean_8.SelectedIndex);
            param_ean.SupplementDigitsSelection = get_value_by_index(cb_ean_10.SelectedIndex);
            param_ean.ForceSupplementDigitsOutput = get_value_by_index(cb_ean_20.SelectedIndex);
            param_ean.EAN_FamilyAddendaSeparator = get_value_by_index(cb_ean_40.SelectedIndex);
            param_ean.EAN_SupplementControl = get_value_by_index(cb_ean_80.SelectedIndex);

            // The struct is passed by reference to the SDK together with the mask; the SDK status
            // is returned to the caller unchanged.
            return FSC_SDK.SetEAN(hConnect, ref param_ean, option_all);
        }

        private int DoAPI_GetEAN()
        {
            UInt32 option_all = 0;			// setting information available
            int ret = 0;
            SYMBOL_EAN param_ean = new SYMBOL_EAN();

            // get EAN parameters (all eight options)
            option_all = 0xFF;

            // The braces after this call form a plain block, not a condition, so the combos are
            // filled from param_ean before the caller looks at ret.
            ret = FSC_SDK.GetEAN(hConnect, ref param_ean, option_all);
            {
                // display parameter value
                cb_ean_1.SelectedIndex = get_index_by_value(param_ean.EAN8_Expansion);
                // A byte outside a combo's item range makes SelectedIndex throw
                // ArgumentOutOfRangeException; the click handler's catch shows it and still runs
                // the exit step.
                cb_ean_2.SelectedIndex = get_index_by_value(param_ean.EAN13_CheckDigitTransmission);
                cb_ean_4.SelectedIndex = get_index_by_value(param_ean.EAN8_CheckDigitTransmission);
                cb_ean_8.SelectedIndex = get_index_by_value(param_ean.ISBN_ISSN_ReadingCheck);
                cb_ean_10.SelectedIndex = get_index_by_value(param_ean.SupplementDigitsSelection);
                cb_ean_20.SelectedIndex = get_index_by_value(param_ean.ForceSupplementDigitsOutput);
                cb_ean_40.SelectedIndex = get_index_by_value(param_ean.EAN_FamilyAddendaSeparator);
                cb_ean_80.SelectedIndex = get_index_by_value(param_ean.EAN_SupplementControl);
            }

            return ret;
        }

        private int DoAPI_SetCode39()
        {
            UInt32 option_all = 0;			// setting information available

            // The mask 0x1FF (511) sets bits 0 through 8, one for each of the nine fields filled
            // below.
            SYMBOL_CODE39 param_code39 = new SYMBOL_CODE39();

            // set Code39 parameters (all nine options)
            option_all = 0x1FF;

            param_code39.PrimaryFormatSelection = get_value_by_index(cb_c39_1.SelectedIndex);
            param_code39.StartStopSymbolTransmission = get_value_by_index(cb_c39_2.SelectedIndex);
            param_code39.Code32LeadingA_Transmission = get_value_by_index(cb_c39_4.SelectedIndex);
            param_code39.MOD43CheckDigitVerification = get_value_by_index(cb_c39_8.SelectedIndex);
            param_code39.CheckDigitTransmission = get_value_by_index(cb_c39_10.SelectedIndex);
            param_code39.Code39Buffering = get_value_by_index(cb_c39_20.SelectedIndex);
            // The length lists start at "1", so the value sent is index plus one: index 0 sends 1,
            // index 97 sends 98.
            param_code39.MinimumLength = (Byte)(get_value_by_index(cb_c39_40.SelectedIndex) + 1);
            param_code39.MaximumLength = (Byte)(get_value_by_index(cb_c39_80.SelectedIndex) + 1);
            param_code39.Code39SecurityLevel = get_value_by_index(cb_c39_100.SelectedIndex);

            return FSC_SDK.SetCode39(hConnect, ref param_code39, option_all);
        }

        private int DoAPI_GetCode39()
        {
            UInt32 option_all = 0;			// setting information available
            int ret = 0;
            SYMBOL_CODE39 param_code = new SYMBOL_CODE39();
            // get Code39 parameters (all nine options)
            option_all = 0x1FF;


            // As in DoAPI_GetEAN, the block below runs before ret is checked by the caller.
            ret = FSC_SDK.GetCode39(hConnect, ref param_code, option_all);
            {
                // display parameter value
                cb_c39_1.SelectedIndex = get_index_by_value(param_code.PrimaryFormatSelection);
                cb_c39_2.SelectedIndex = get_index_by_value(param_code.StartStopSymbolTransmission);
                cb_c39_4.SelectedIndex = get_index_by_value(param_code.Code32LeadingA_Transmission);
                cb_c39_8.SelectedIndex = get_index_by_value(param_code.MOD43CheckDigitVerification);
                cb_c39_10.SelectedIndex = get_index_by_value(param_code.CheckDigitTransmission);
                cb_c39_20.SelectedIndex = get_index_by_value(param_code.Code39Buffering);
                // Undoes the plus-one of the Set path: a device length of 98 selects index 97. A
                // value of 0 gives index -1, which clears the selection, and a value above 98
                // throws.
                cb_c39_40.SelectedIndex = get_index_by_value(param_code.MinimumLength)-1;
                cb_c39_80.SelectedIndex = get_index_by_value(param_code.MaximumLength)-1;
                cb_c39_100.SelectedIndex = get_index_by_value(param_code.Code39SecurityLevel);
            }

            return ret;
        }
        /// <summary>
        /// Returns false and shows a message only for the nine known error codes. Success, or any
        /// code outside 0 to 9 (for example 42), leaves RetInfo empty or skips the message and
        /// returns true.
        /// </summary>
        private bool CheckAPIReturnInfo(int ret)
        {
            string RetInfo = string.Empty;
            switch (ret)
            {
                case ERR_SUCCESS:
                    RetInfo = "This API return success!";
                    break;
                case ERR_COMM_CONNECT:
                    RetInfo = "Connect Error!";
                    break;
                case ERR_PARAMETER:
                    RetInfo = "Parameter Error!";
                    break;
                case ERR_BUFFER_INSUFFICIENT:
                    RetInfo = "Buffer Insufficient Error!";
                    break;
                case ERR_EXECUTE_ACTION:
                    RetInfo = "Execute action Error!";
                    break;
                case ERR_COMM_CREATEFILE:
                    RetInfo = "Comm Createfile Error!";
                    break;
                case ERR_COMM_DTH_NAK:
                    RetInfo = "Comm DTH NAK Error!";
                    break;
                case ERR_COMM_RESPONSE_TIMEOUT:
                    RetInfo = "Comm Response Timeout Error!";
                    break;
                case ERR_COMM_DATA_FORMAT:
                    RetInfo = "Comm Data Format Error!";
                    break;
                case ERR_NOT_SUPPORT:
                    RetInfo = "Not Support Error!";
                    break;
            }
            if ((RetInfo != string.Empty) && (ret != ERR_SUCCESS))
            {
                MessageBox.Show(RetInfo);
                return false;
            }
            return true;
        }


        private void GetComList(ToolStripComboBox CB_COM)
        {
            // Rebuilds the list from the serial ports that exist at this moment; the designer's
            // Sorted flag keeps the new names in order.
            CB_COM.Items.Clear();
            string[] StrAVL_COM;
            StrAVL_COM = System.IO.Ports.SerialPort.GetPortNames();
            for (int i = 0; i < StrAVL_COM.Length; i++)
            {
                string str = StrAVL_COM[i];
                CB_COM.Items.Add(str);
            }
        }


        #region tabpage event
        private void Bt_SetCode39_Click(object sender, EventArgs e)
        {
            // The device must enter remote programming before a transfer; if entering fails, the
            // handler returns at once and no exit call is made.
            RetAPI = doAPI_EnterRemoteProgrammingEx();

            if (!CheckAPIReturnInfo(RetAPI))
                return;

            try
            {
                // Exceptions from the transfer, including an out-of-range combo index, are caught
                // here so that the exit step below still runs.
                RetAPI = DoAPI_SetCode39();
                CheckAPIReturnInfo(RetAPI);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message.ToString());
            }

            // Runs whether the transfer succeeded, failed or threw, once entering has succeeded.
            RetAPI = doAPI_ExitRemoteProgrammingEx();

            if (!CheckAPIReturnInfo(RetAPI))
                return;
        }

        private void Bt_GetCode39_Click(object sender, EventArgs e)
        {
            // Same enter, transfer, exit order as Bt_SetCode39_Click, with a read instead of a
            // write.
            RetAPI = doAPI_EnterRemoteProgrammingEx();

            if (!CheckAPIReturnInfo(RetAPI))
                return;

            try
            {
                RetAPI = DoAPI_GetCode39();
                CheckAPIReturnInfo(RetAPI);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message.ToString());
            }

            RetAPI = doAPI_ExitRemoteProgrammingEx();

            if (!CheckAPIReturnInfo(RetAPI))
                return;
        }

        private void Bt_SetEAN_Click(object sender, EventArgs e)
        {
            // Same enter, transfer, exit order as the Code39 handlers, using the EAN transfer.
            RetAPI = doAPI_EnterRemoteProgrammingEx();

            if (!CheckAPIReturnInfo(RetAPI))
                return;

            try
            {
                RetAPI = DoAPI_SetEAN();
                CheckAPIReturnInfo(RetAPI);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message.ToString());
            }

            RetAPI = doAPI_ExitRemoteProgrammingEx();

            if (!CheckAPIReturnInfo(RetAPI))
                return;
        }

        private void Bt_GetEAN_Click(object sender, EventArgs e)
        {
            // Same order again; DoAPI_GetEAN writes the device values straight into the EAN
            // combos.
            RetAPI = doAPI_EnterRemoteProgrammingEx();

            if (!CheckAPIReturnInfo(RetAPI))
                return;

            try
            {
                RetAPI = DoAPI_GetEAN();
                CheckAPIReturnInfo(RetAPI);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message.ToString());
            }

            RetAPI = doAPI_ExitRemoteProgrammingEx();

            if (!CheckAPIReturnInfo(RetAPI))
                return;
        }

        #endregion

        private void cb_comport_DropDown(object sender, EventArgs e)
        {
            // Refreshes the port list each time the drop-down opens, so newly attached ports
            // appear.
            GetComList((ToolStripComboBox)sender);
        }

        private void Bt_SearchCOM_Click(object sender, EventArgs e)
        {
            int ErrInfo = 0;			// Error information
            try
            {
                // open com port
                if (cb_comport.Text != "")
                {
                    string COMName = cb_comport.Text.ToString();
                    hConnect = FSC_SDK.SearchCOMA(COMName);
                }
                else
                {
                    MessageBox.Show("ComPort can not be empty!");
                    return;
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message.ToString());
                return;
            }
            // Success is judged by the SDK's last error code for the new handle; any nonzero code
            // counts as a failure, but hConnect still holds the returned handle.
            ErrInfo = FSC_SDK.GetLastErrorCode(hConnect);

            if (ErrInfo == 0)
            {
                MessageBox.Show("Open COM successfully");
            }
            else
            {
                MessageBox.Show("Open COM failed");
            }
        }

        private void Bt_Disconnet_Click(object sender, EventArgs e)
        {
            try
            {
                // Disconnects only when the SDK reports the handle as connected; hConnect is not
                // reset afterwards.
                if (FSC_SDK.IfConnected(hConnect))
                {
                    FSC_SDK.Disconnect(hConnect);
                    MessageBox.Show("Disconnect");
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.ToString());
            }
        }

        private void bt_help_Click(object sender, EventArgs e)
        {
            Readme rm = new Readme();
            rm.Owner = this;
            // Centres the help window over this form; for example, a 644-wide form and a 400-wide
            // window give left = 122.
            int left = (this.Width - rm.Width) / 2;
            int top = (this.Height - rm.Height) / 2;
            // A window taller than this form would give a negative offset, so it is placed 5
            // pixels below the form's top instead; left gets no such limit.
            if (top < 0) top = 5;
            rm.Location = new Point(this.Location.X + left, this.Location.Y + top);
            rm.Show();
        }

        private void bt_setting_Click(object sender, EventArgs e)
        {
            RemoteProgrammingSetting rem_setting = new RemoteProgrammingSetting();
            rem_setting.Owner = this;
            // Same centring as the help window, with no limit on a negative offset.
            int left = (this.Width - rem_setting.Width) / 2;
            int top = (this.Height - rem_setting.Height) / 2;
            rem_setting.Location = new Point(this.Location.X + left, this.Location.Y + top);
            rem_setting.Show();
        }

        private void cb_comport_DropDownClosed(object sender, EventArgs e)
        {
            // Puts "COM1" back when the list closes with nothing selected, so the empty-name check
            // in Open COM is not hit.
            if (cb_comport.Text == "")
            {
                cb_comport.Text = "COM1";
            }
        }

        int doAPI_EnterRemoteProgrammingEx()
        {
            int ret = 0;
            // Builds the SDK request from the current enterSetting values at the time of the call.
            ENTER_REMOTE_PROGRAMMING param = new ENTER_REMOTE_PROGRAMMING();
            param.CodePage = enterSetting.codepage;
            param.RemoteIndication.BeepingType = enterSetting.beeptype;
            param.RemoteIndication.NumberOfBeep = enterSetting.beepnum;
            param.RemoteIndication.VibrationDuration = enterSetting.vib;
            param.RemoteIndication.NumberOfVibration = enterSetting.vibnum;

            byte[] buf;
            byte[] buf2 = new byte[1024];
            string str = enterSetting.msgcontent;
            // Encodes the message with the configured code page; "Enter Programming" is 17
            // characters and gives 17 bytes in code page 437.
            buf = System.Text.Encoding.GetEncoding(param.CodePage).GetBytes(str);
            // The copy into the 1024-byte buffer happens only for messages shorter than 1024
            // bytes, and the next line also needs that length to stay inside the buffer.
            if (buf.Length < buf2.Length)
                Array.Copy(buf, buf2, buf.Length);
            buf2[buf.Length] = 0; // '\0'+1

            // Unmanaged memory holds the text plus its terminating zero byte, 18 bytes for the
            // default message, so the SDK receives a stable pointer.
            IntPtr unmanagedPointer = Marshal.AllocHGlobal(buf.Length + 1);
            Marshal.Copy(buf2, 0, unmanagedPointer, buf.Length + 1);
            // The length includes the terminator, 18 for the default text, and must fit in a byte,
            // which limits the encoded message to 254 bytes.
            param.MessageLength = (Byte)(buf.Length + 1);
            param.Content = unmanagedPointer;
            try
            {
                // Any exception from the native call is written to the console and reported as
                // ERR_EXECUTE_ACTION (4), so the caller always gets a status code.
                ret = FSC_SDK.EnterRemoteProgrammingEx(hConnect, ref param);
            }
            catch (Exception e)
            {
                System.Console.WriteLine(e.Message.ToString());
                ret = ERR_EXECUTE_ACTION;
            }

            // Freed after the call returns or throws, since the catch above ends every path; the
            // pointer stored in param is not valid after this line.
            Marshal.FreeHGlobal(unmanagedPointer);
            return ret;
        }

        int doAPI_ExitRemoteProgrammingEx()
        {
            int ret = 0;
            // Same construction as the enter request, but reading exitSetting.
            EXIT_REMOTE_PROGRAMMING param = new EXIT_REMOTE_PROGRAMMING();
            param.CodePage = exitSetting.codepage;
            param.RemoteIndication.BeepingType = exitSetting.beeptype;
            param.RemoteIndication.NumberOfBeep = exitSetting.beepnum;
            param.RemoteIndication.VibrationDuration = exitSetting.vib;
            param.RemoteIndication.NumberOfVibration = exitSetting.vibnum;
            // Only the exit request carries the message-clear values; Load sets them to 3 and 1.
            param.AutoMessageClear = exitSetting.autoclear;
            param.ManualMessageClear = exitSetting.manualclear;

            byte[] buf;
            byte[] buf2 = new byte[1024];
            string str = exitSetting.msgcontent;
            // "Exit Programming" encodes to 16 bytes in code page 437, so MessageLength becomes 17
            // and the same 254-byte limit applies.
            buf = System.Text.Encoding.GetEncoding(param.CodePage).GetBytes(str);
            if (buf.Length < buf2.Length)
                Array.Copy(buf, buf2, buf.Length);
            buf2[buf.Length] = 0; // '\0'+1

            IntPtr unmanagedPointer = Marshal.AllocHGlobal(buf.Length + 1);
            Marshal.Copy(buf2, 0, unmanagedPointer, buf.Length + 1);
            param.MessageLength = (Byte)(buf.Length + 1);
            param.Content = unmanagedPointer;
            try
            {
                ret = FSC_SDK.ExitRemoteProgrammingEx(hConnect, ref param);
            }
            catch (Exception e)
            {
                System.Console.WriteLine(e.Message.ToString());
                ret = ERR_EXECUTE_ACTION;
            }

            Marshal.FreeHGlobal(unmanagedPointer);
            return ret;
        }

        
    }
}
