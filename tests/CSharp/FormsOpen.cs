using System.Windows.Forms;
using Xunit;

namespace Tests
{
    public class FormsOpen
    {
        [Fact]
        public void RemoteSettingWindowOpensWithItsDefaults()
        {
            using (var form = new RemoteSetting.RemoteSetting())
            {
                form.Show();
                Application.DoEvents();
                Assert.Equal("Enter Programming", RemoteSetting.RemoteSetting.enterSetting.msgcontent);
                Assert.Contains(Ui.CloseBoxes(() => MessageBox.Show("probe")), t => t == "probe");
            }
        }
    }
}
