/*
 * Drives the RemoteMsgOption dialog end to end. Each test seeds SimpleCheck's static success and
 * error option arrays, opens the dialog, may edit its controls through reflection, closes it, and
 * checks what the form_msg_option_event handler captured. Close is the shared harness. It swaps
 * the statics in, snapshots them inside the event, collects message box texts through
 * Ui.CloseBoxes, and restores the statics in a finally block so one test leaves no state for the
 * next. Field reads private controls by name, so renaming a control field breaks these tests at
 * run time, not at compile time.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Windows.Forms;
using SampleCheck;
using Xunit;

namespace Tests
{
    public class RemoteMsgOptionTests
    {
        /// <summary>
        /// Opens the dialog over a disabled owner with the options given stored, lets change edit
        /// it and closes it. Returns the options and error text as the event saw them, and the
        /// texts of the message boxes shown. Restores the stored options afterwards.
        /// </summary>
        static (ushort[] success, ushort[] error, string text, List<string> boxes) Close(ushort[] success, ushort[] error, Action<RemoteMsgOption> change)
        {
            // These are saved before anything is assigned, so the finally block can put back
            // exactly what was stored before the test.
            ushort[] oldSuccess = SimpleCheck.success_msg_option, oldError = SimpleCheck.error_msg_option;
            string oldText = SimpleCheck.error_msg;
            (ushort[] success, ushort[] error, string text, List<string> boxes) seen = default;
            SimpleCheck.success_msg_option = success;
            SimpleCheck.error_msg_option = error;
            try
            {
                // The owner starts disabled, and the assert after closing requires the dialog to
                // have re-enabled it.
                using (var owner = new Form { Enabled = false })
                {
                    var dialog = new RemoteMsgOption { Owner = owner };
                    // Clone freezes the arrays as they are when the event fires, so later writes
                    // to them cannot change what the asserts see. The boxes slot stays null here
                    // and is filled after Close returns.
                    dialog.form_msg_option_event += () => seen = ((ushort[])SimpleCheck.success_msg_option.Clone(),
                        (ushort[])SimpleCheck.error_msg_option.Clone(), SimpleCheck.error_msg, null);
                    dialog.Show();
                    // Pumps the Show and Load messages so the combos hold their stored selections
                    // before change edits them.
                    Application.DoEvents();
                    change(dialog);
                    seen.boxes = Ui.CloseBoxes(dialog.Close);
                    Assert.True(owner.Enabled);
                }
            }
            finally
            {
                SimpleCheck.success_msg_option = oldSuccess;
                SimpleCheck.error_msg_option = oldError;
                SimpleCheck.error_msg = oldText;
            }
            return seen;
        }

        static T Field<T>(RemoteMsgOption dialog, string name)
        {
            return (T)typeof(RemoteMsgOption).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(dialog);
        }

        [Fact]
        public void ClosingStoresEachComboInItsSlotBeforeTheEvent()
        {
            // The expected arrays differ from these seeds only at success[3] (10 becomes 2),
            // error[0] (1251 becomes 932) and error[4] (5 becomes 1). Every other slot keeps its
            // stored value, and no message box may appear.
            var seen = Close(new ushort[] { 850, 3, 1, 10, 4, 5, 8, 0, 2 }, new ushort[] { 1251, 1, 0, 2, 5, 2, 10, 1, 1 }, d =>
            {
                Field<ComboBox>(d, "cb_beep_num").SelectedIndex = 2;
                Field<ComboBox>(d, "cb_error_msg_codepage").SelectedIndex = 10;
                Field<ComboBox>(d, "cb_error_msg_vib").SelectedIndex = 0;
                Field<TextBox>(d, "tb_error_msg_content").Text = "Jam";
                // typed text that is no item leaves the alignment picked
                Ui.Type(Field<ComboBox>(d, "cb_succes_message_alignment"), "Top");
                Ui.Type(Field<ComboBox>(d, "cb_error_message_alignment"), "Top");
            });
            Assert.Equal(new ushort[] { 850, 3, 1, 2, 4, 5, 8, 0, 2 }, seen.success);
            Assert.Equal(new ushort[] { 932, 1, 0, 2, 1, 2, 10, 1, 1 }, seen.error);
            Assert.Equal("Jam", seen.text);
            Assert.Empty(seen.boxes);
        }

        [Fact]
        public void BothClearsDisabledIsStoredAsManualClear()
        {
            // Slots 6 and 7 are seeded as 0 and 0 in both arrays. The dialog must store them as 0
            // and 1 and warn once for each array, which makes two boxes.
            var seen = Close(new ushort[] { 437, 0, 0, 1, 1, 0, 0, 0, 0 }, new ushort[] { 437, 4, 1, 1, 1, 0, 0, 0, 0 }, d => { });
            Assert.Equal(new ushort[] { 0, 1 }, new[] { seen.success[6], seen.success[7] });
            Assert.Equal(new ushort[] { 0, 1 }, new[] { seen.error[6], seen.error[7] });
            Assert.Equal(2, seen.boxes.FindAll(t => t == "You Can't disable both message clear options.").Count);
        }

        [Fact]
        public void AnUnknownStoredValueShowsTheFirstItem()
        {
            int shown = -1;
            // 1234 matches no item in the code page combo, so index 0 is shown. Because change
            // edits nothing, the event stores that item's value, 437, back into slot 0.
            var seen = Close(new ushort[] { 1234, 0, 0, 1, 1, 0, 3, 1, 0 }, new ushort[] { 437, 4, 1, 1, 1, 0, 3, 1, 0 },
                d => shown = d.cb_msg_codepage.SelectedIndex);
            Assert.Equal(0, shown);
            Assert.Equal(437, seen.success[0]);
        }
    }
}
