using System;

namespace SampleCheck
{
    /// <summary>
    /// One entry of an option table: the value stored in the option slots for a combo box item.
    /// </summary>
    public struct MSG_OPTION_ITEM
    {
        public ushort value;

        public MSG_OPTION_ITEM(ushort value)
        {
            this.value = value;
        }
    }

    public delegate void delegate_form_msg_option();

    /// <summary>
    /// The success and error message options shared with RemoteMsgOption. Each table is parallel to
    /// its combo box's items: entry i is the value stored when item i is selected.
    /// </summary>
    public static class SimpleCheck
    {
        /// <summary>
        /// Slots 0 to 8: codepage, message type, beep type, beep count, vibration duration,
        /// vibration count, auto clear, manual clear and alignment.
        /// </summary>
        public static ushort[] success_msg_option = new ushort[] { 437, 0, 0, 1, 1, 0, 3, 1, 0 };
        public static ushort[] error_msg_option = new ushort[] { 437, 4, 1, 1, 1, 0, 3, 1, 0 };
        public static string error_msg = "Error";

        public static MSG_OPTION_ITEM[] msg_codepage = Items(437, 737, 850, 852, 855, 857, 860, 863, 865, 866, 932, 936, 950, 1250, 1251, 1252, 1253, 1254, 1255);
        /// <summary>Tips, Warning, Question, Info, Error.</summary>
        public static MSG_OPTION_ITEM[] msg_type = Items(0, 1, 2, 3, 4);
        public static MSG_OPTION_ITEM[] beep_type = Items(0, 1);
        public static MSG_OPTION_ITEM[] beep_num = Items(0, 1, 2, 3, 5, 8, 10);
        /// <summary>Durations in units of 100 ms.</summary>
        public static MSG_OPTION_ITEM[] vib_type = Items(1, 2, 3, 4, 5);
        public static MSG_OPTION_ITEM[] vib_num = Items(0, 1, 2, 3, 4, 5);
        /// <summary>Seconds before the message clears; 0 is disabled.</summary>
        public static MSG_OPTION_ITEM[] msg_auto_clear = Items(0, 3, 5, 8, 10);
        public static MSG_OPTION_ITEM[] msg_manual_clear = Items(0, 1);
        /// <summary>Left, Center, Right.</summary>
        public static MSG_OPTION_ITEM[] msg_message_alignment = Items(0, 1, 2);

        private static MSG_OPTION_ITEM[] Items(params ushort[] values)
        {
            return Array.ConvertAll(values, v => new MSG_OPTION_ITEM(v));
        }
    }
}
