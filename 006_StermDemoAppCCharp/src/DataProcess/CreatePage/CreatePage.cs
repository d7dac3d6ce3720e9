/*
 * Renders each terminal screen as a markup document and sends it over a connection. Each
 * generator-based page passes a local string by ref through the shared ScriptGenerator:
 * StartDocText, then title, text, list, image and blank-line calls in display order, then
 * EndDocText. The result is encoded with Encoding.Unicode and sent with its byte length and
 * hConnect through ImportSDK.SendSTermData. PageInfo supplies the codepage, menu index, image path
 * prefix and param values, so callers must fill param up to the highest index the chosen page
 * reads. The empty and quit pages skip the generator and send fixed Doc literals.
 */
using StermDemoApp_CCharp.DataProcess;
using System.Collections.Generic;
using System.Text;

namespace StermDemoApp_CCharp.DataProcess.CreatePage
{
    /// <summary>
    /// Every page method takes PageInfo by ref but only reads from it. The ref avoids copying the
    /// struct, and no method writes anything back to the caller.
    /// </summary>
    public class CreatePage
    {

        /// <summary>
        /// Passed unchanged to every SendSTermData call in this class. It stays 0 until a caller
        /// assigns it, and all pages sent afterwards go out under that same value.
        /// </summary>
        public int hConnect = 0;  //标识与终端建立连接的token

        /// <summary>
        /// Shared by every page method. Each method hands it a fresh local string by ref, so pages
        /// are built one at a time in separate buffers.
        /// </summary>
        public ScriptGenerator sg = new ScriptGenerator();//添加脚本生成类

        #region 全局参数

        public const int MaxSize  = 8192;
        /// <summary>
        /// Colors are #RRGGBB hex strings passed straight into the generator's color arguments. The
        /// builders use black and white in StartDocText and titles, blue for title bars, cyan for
        /// list labels, yellow for prompts and the selected menu item, and green for the
        /// press-any-key line.
        /// </summary>
        public const string ColorGray = "#3C3C3C"; //灰色
        public const string ColorWhite = "#FFFFFF";//白色
        public const string ColorBlack = "#000000";//黑色
        public const string ColorBlue = "#008AFF";//蓝色
        public const string ColorCyan = "#008080";//青色
        public const string ColorGreen = "#008000";//绿色
        public const string ColorLightBlue = "#00FFFF";//亮蓝色
        public const string ColorYellow = "#FFFF00"; //黄色
        public const string ColorOrange = "#FF8000";//橙色
        public const string ColorRed = "#FF0000";//红色
        public const string ColorRose = "#FF00FF";//洋红色

        //设定键盘输入的类型，NS为数字和字母的混合类型，N只能输入数字，S只能输入符号组合
        public const string KeyMaskNS = "NS";//数字与符号
        /// <summary>
        /// The page builders here pass only KeyMaskNS; pages that wait for scanned input pass null
        /// as the key mask instead.
        /// </summary>
        public const string KeyMaskN = "N";//只有数字
        public const string KeyMaskS = "S";//只有符号

        //功能键状态标签，与物理按键对应关系可调整为您需要的状态，如果为空，则该功能键不显示功能状态指示
        //这里定义的值，既有功能键状态指示，也可单独作为一个Label显示，没有什么实际意义，只是为了节省几个常量
        public const string FooterOK = "OK";
        /// <summary>
        /// Builders pass two of these labels as the last two StartDocText arguments, for example
        /// Correct/Incorrect on confirmation pages, Save/Cancel before saving and OK/Cancel after
        /// saving. A null in either position leaves that key without a label.
        /// </summary>
        public const string FooterSelect = "Select";
        public const string FooterCancel = "Cancel";
        public const string FooterBack = "Back";
        public const string FooterContinue = "Continue";
        public const string FooterYes = "Yes";
        public const string FooterCorrect = "Correct";
        public const string FooterIncorrect = "Incorrect";
        public const string FooterNO = "No";
        public const string FooterSave = "Save";

        //用来显示在welcome/exit页面之外的页脚状态区域的文字
        public const string PRESS_ANY_KEY = "Press any key...";

        //文字的对齐方式
        public const int Left = 0;
        /// <summary>
        /// Only Center is used, as the last argument to TextTitle; it has the value 1.
        /// </summary>
        public const int Center = 1;
        public const int Right = 2;

        #endregion

        #region 通用页面内容文字繁简英对照表
        //Options1（app1的主菜单）页面 
        
        // title
        public const string AP1_PAGE0_TL1 = "";
        public const string AP1_PAGE0_TL2 = "";
        public const string AP1_PAGE0_TL3 = "";
        /// <summary>
        /// Menu title for CreatePage_Menu. The two item labels below carry their own number
        /// prefixes, and the menu marks the current item by color rather than by a cursor.
        /// </summary>
        public const string AP1_PAGE0_Title0 = "Menu";
        //item List
        public const string AP1_PAGE0_TLC1 = "1.Inventory";
        public const string AP1_PAGE0_TLC2 = "2.Patient Care";

        //选项IOT应用程序的输入提示页面
        // title
        public const string AP1_PAGE1_TITLE = "Stock Taking";
        //Text
        public const string AP1_PAGE1_TEXT = "Scan Product NO.";
        /// <summary>
        /// Three-dot placeholder drawn under an input prompt on pages that wait for scanned or
        /// typed input; app2 pages reuse it as well.
        /// </summary>
        public const string AP1_WaitInput_TEXT = "...";

        // Option1 项目详情页面
        public const string ImageWidth = "130";
        /// <summary>
        /// Image sizes are strings because the generator's Image call takes them as text.
        /// CreatePage_AP2_Page2 uses these 130x130 values, while the welcome page passes literal
        /// "150" and "80"; both use ImageAlignment.
        /// </summary>
        public const string ImageHeight = "130";
        public const string ImageAlignment = "C";

        // title
        public const string AP1_PAGE2_TITLE = "Item Details";
        //Text
        public const string AP1_PAGE2_TL1 = "P:";
        /// <summary>
        /// TL1 to TL3 label param[0], param[1] and param[2] on the item detail pages. Each row is
        /// drawn by TextList as a cyan label followed by a white value.
        /// </summary>
        public const string AP1_PAGE2_TL2 = "D:";
        public const string AP1_PAGE2_TL3 = "L:";
        public const string AP1_PAGE2_TEXT = "Input Quantity";

        //查不到数据页面
        public const string AP1_PAGE2_1_TEXT = "Data not found!";

        // Option3 录入最终成功页面

        //Text
        public const string AP1_PAGE3_TL4 = "Q:";
        /// <summary>
        /// Labels param[3] on CreatePage_AP1_Page4 and CreatePage_AP1_Page5.
        /// </summary>
        public const string AP1_PAGE3_TEXT = "Record Saved!";

        #endregion

        #region App2内容文字繁简英对照表
        /*应用2 文字内容 页面2*/

        //title
        public const string TEXTCONTENT = "Patient Care";

        /*应用2 文字内容 页面1*/
        public const string TEXTCONTENT_1 = "Scan Patient ID";

        /*应用2 页面1*/

        //title
        public const string TEXTCONTENT_2 = "Patient Info";
        //Text
        public const string TEXTCONTENT_3 = "Correct?";

        /*应用2 页面3*/

        //title
        public const string TEXTCONTENT_4 = "Treatment";

        /*应用2 页面4*/

        //Text
        public const string TEXTCONTENT_5 = "Record Saved!";

        /*应用2 页面5*/
        //Text
        public const string TEXTCONTENT_6 = "Scan Nurse ID:";

        //List1
        public const string TEXT_LIST_1_1 = "ID:  ";
        /// <summary>
        /// The trailing spaces pad every label to five characters, matching "Name:", so the values
        /// line up. For example, "ID:  " is ID, a colon and two spaces. The labels go with param[0]
        /// to param[3] on CreatePage_AP2_Page2.
        /// </summary>
        public const string TEXT_LIST_1_2 = "Name:";
        public const string TEXT_LIST_1_3 = "Sex: ";
        public const string TEXT_LIST_1_4 = "Bed: ";

        //List2
        public const string TEXT_LIST_2_1 = "1.";
        /// <summary>
        /// These are the row numbers for param[5] to param[9] on CreatePage_AP2_Page4.
        /// </summary>
        public const string TEXT_LIST_2_2 = "2.";
        public const string TEXT_LIST_2_3 = "3.";
        public const string TEXT_LIST_2_4 = "4.";
        public const string TEXT_LIST_2_5 = "5.";
        #endregion

        #region 通用页面绘制

        // 欢迎页
        public void CreatePage_Welcome(ref PageInfo PageInfo)
        {
            //页面的内容地方
            string StrWelcome = null;
            //创建显示的样式页面         
            sg.StartDocText(ref StrWelcome, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, null, null);
            //页面空行                     
            sg.TextSkipLines(ref StrWelcome, 3);
            //显示图片   
            sg.Image(ref StrWelcome, "150", "80", ImageAlignment, PageInfo.imagepath + "welcome.bmp");
            //页面空行                     
            sg.TextSkipLines(ref StrWelcome, 3);
            //显示页面的文字内容                                    
            sg.Text(ref StrWelcome, null, ColorGreen, null, PRESS_ANY_KEY);
            //页面结束                    
            sg.EndDocText(ref StrWelcome);
            
            // Encoding.Unicode is UTF-16 little-endian, so each character becomes two bytes and
            // arrData.Length is twice the string length. For example, a 40-character document
            // gives 80 bytes. SendSTermData receives the byte count, not the character count.
            byte[] arrData = System.Text.Encoding.Unicode.GetBytes(StrWelcome);
            ImportSDK.SendSTermData(hConnect, arrData, arrData.Length);
        }

        //主菜单（app1的主菜单）
        public void CreatePage_Menu(ref PageInfo PageInfo) //Options1（app1的主菜单） 
        {

            string StrMenu = null;

            // Only the left footer (Select) is set; the null right footer leaves that key without
            // a status label.
            sg.StartDocText(ref StrMenu, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, FooterSelect, null);

            sg.TextTitle(ref StrMenu, ColorBlue, ColorWhite, PageInfo.Codepage, AP1_PAGE0_Title0, Center);
            sg.TextSkipLines(ref StrMenu, 1);

            // index picks the highlighted item. With 1, item 1 is yellow and item 2 white; with 2,
            // the colors swap. Any other value sends just the title and one blank line, with no
            // items.
            switch (PageInfo.index)
            {
                case 1:
                    {
                        sg.Text(ref StrMenu, null, ColorYellow, null, AP1_PAGE0_TLC1);
                        sg.TextSkipLines(ref StrMenu, 1);
                        sg.Text(ref StrMenu, null, ColorWhite, null, AP1_PAGE0_TLC2);
                        break;
                    }
                case 2:
                    {
                        sg.Text(ref StrMenu, null, ColorWhite, null, AP1_PAGE0_TLC1);

                        sg.TextSkipLines(ref StrMenu, 1);

                        sg.Text(ref StrMenu, null, ColorYellow, null, AP1_PAGE0_TLC2);
                        break;
                    }
            }

            sg.EndDocText(ref StrMenu);

            byte[] arrData = System.Text.Encoding.Unicode.GetBytes(StrMenu);

            ImportSDK.SendSTermData(hConnect, arrData, arrData.Length);

        }

        //（app1的第一个页面）
        public void CreatePage_AP1_Page1(ref PageInfo PageInfo)

        {
            string Str_AP1_Page1 = null;
            // The key mask is null and only the right footer (Back) is set, the same as on the
            // other pages that wait for a scan.
            sg.StartDocText(ref Str_AP1_Page1, ColorBlack, ColorWhite, PageInfo.Codepage, null, null, FooterBack);

            sg.TextTitle(ref Str_AP1_Page1, ColorBlue, ColorWhite, PageInfo.Codepage, AP1_PAGE1_TITLE, Center);
            sg.TextSkipLines(ref Str_AP1_Page1, 1);

            sg.Text(ref Str_AP1_Page1, null, ColorYellow, null, AP1_PAGE1_TEXT);

            sg.TextSkipLines(ref Str_AP1_Page1, 1);
            sg.Text(ref Str_AP1_Page1, null, ColorYellow, null, AP1_WaitInput_TEXT);



            sg.EndDocText(ref Str_AP1_Page1);

            byte[] arrData = System.Text.Encoding.Unicode.GetBytes(Str_AP1_Page1);


            ImportSDK.SendSTermData(hConnect, arrData, arrData.Length);

        }

        //（app1的第二个页面）
        public void CreatePage_AP1_Page2(ref PageInfo PageInfo)

        {
            string Str_AP1_Page2 = null;
            // No footer labels are set; the page ends with the PRESS_ANY_KEY line instead.
            sg.StartDocText(ref Str_AP1_Page2, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, null, null);

            sg.TextTitle(ref Str_AP1_Page2, ColorBlue, ColorWhite, PageInfo.Codepage, AP1_PAGE1_TITLE, Center);
            sg.TextSkipLines(ref Str_AP1_Page2, 1);

            // param[0] is shown in blue above the not-found message. A null param array throws
            // NullReferenceException here, and an empty one throws IndexOutOfRangeException.
            sg.Text(ref Str_AP1_Page2, null, ColorBlue, null, PageInfo.param[0]);
            sg.Text(ref Str_AP1_Page2, null, ColorYellow, null, AP1_PAGE2_1_TEXT);

            // Five blank lines push the PRESS_ANY_KEY line toward the bottom of the page.
            sg.TextSkipLines(ref Str_AP1_Page2, 5);
            sg.Text(ref Str_AP1_Page2, null, ColorGreen, null, PRESS_ANY_KEY);

            sg.EndDocText(ref Str_AP1_Page2);

            byte[] arrData = System.Text.Encoding.Unicode.GetBytes(Str_AP1_Page2);
            ImportSDK.SendSTermData(hConnect, arrData, arrData.Length);

        }

        //（app1的第三个页面）
        public void CreatePage_AP1_Page3(ref PageInfo PageInfo)

        {
            string Str_AP1_Page3 = null;
            // The key mask is null and only Cancel is set, even though this page shows the Input
            // Quantity prompt.
            sg.StartDocText(ref Str_AP1_Page3, ColorBlack, ColorWhite, PageInfo.Codepage, null, null, FooterCancel);

            sg.TextTitle(ref Str_AP1_Page3, ColorBlue, ColorWhite, PageInfo.Codepage, AP1_PAGE2_TITLE, Center);
            sg.TextSkipLines(ref Str_AP1_Page3, 1);

            // Reads param[0] to param[2], so param needs at least three elements or the indexer
            // throws.
            sg.TextList(ref Str_AP1_Page3, null, ColorCyan, null, AP1_PAGE2_TL1, null, ColorWhite, null, PageInfo.param[0]);
            sg.TextList(ref Str_AP1_Page3, null, ColorCyan, null, AP1_PAGE2_TL2, null, ColorWhite, null, PageInfo.param[1]);
            sg.TextList(ref Str_AP1_Page3, null, ColorCyan, null, AP1_PAGE2_TL3, null, ColorWhite, null, PageInfo.param[2]);

            sg.TextSkipLines(ref Str_AP1_Page3, 2);
            sg.Text(ref Str_AP1_Page3, null, ColorYellow, null, AP1_PAGE2_TEXT);
            sg.Text(ref Str_AP1_Page3, null, ColorYellow, null, AP1_WaitInput_TEXT);
            sg.EndDocText(ref Str_AP1_Page3);

            byte[] arrData = System.Text.Encoding.Unicode.GetBytes(Str_AP1_Page3);
            ImportSDK.SendSTermData(hConnect, arrData, arrData.Length);

        }

        //（app1的第四个页面）
        public void CreatePage_AP1_Page3_1(ref PageInfo PageInfo)

        {
            string Str_AP1_Page3_1 = null;
            // Same item rows as the previous page, but with Correct/Incorrect footers and
            // KeyMaskNS, and no prompt text after the two blank lines.
            sg.StartDocText(ref Str_AP1_Page3_1, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, FooterCorrect, FooterIncorrect);

            sg.TextTitle(ref Str_AP1_Page3_1, ColorBlue, ColorWhite, PageInfo.Codepage, AP1_PAGE2_TITLE, Center);
            sg.TextSkipLines(ref Str_AP1_Page3_1, 1);

            sg.TextList(ref Str_AP1_Page3_1, null, ColorCyan, null, AP1_PAGE2_TL1, null, ColorWhite, null, PageInfo.param[0]);
            sg.TextList(ref Str_AP1_Page3_1, null, ColorCyan, null, AP1_PAGE2_TL2, null, ColorWhite, null, PageInfo.param[1]);
            sg.TextList(ref Str_AP1_Page3_1, null, ColorCyan, null, AP1_PAGE2_TL3, null, ColorWhite, null, PageInfo.param[2]);

            sg.TextSkipLines(ref Str_AP1_Page3_1, 2);
            sg.EndDocText(ref Str_AP1_Page3_1);

            byte[] arrData = System.Text.Encoding.Unicode.GetBytes(Str_AP1_Page3_1);
            ImportSDK.SendSTermData(hConnect, arrData, arrData.Length);

        }

        //（app1的第五个页面）
        public void CreatePage_AP1_Page4(ref PageInfo PageInfo)

        {
            string Str_AP1_Page4 = null;
            // Save/Cancel footers, so this page shows the entered quantity before it is stored.
            sg.StartDocText(ref Str_AP1_Page4, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, FooterSave, FooterCancel);

            sg.TextTitle(ref Str_AP1_Page4, ColorBlue, ColorWhite, PageInfo.Codepage, AP1_PAGE2_TITLE, Center);
            sg.TextSkipLines(ref Str_AP1_Page4, 1);

            sg.TextList(ref Str_AP1_Page4, null, ColorCyan, null, AP1_PAGE2_TL1, null, ColorWhite, null, PageInfo.param[0]);
            sg.TextList(ref Str_AP1_Page4, null, ColorCyan, null, AP1_PAGE2_TL2, null, ColorWhite, null, PageInfo.param[1]);
            sg.TextList(ref Str_AP1_Page4, null, ColorCyan, null, AP1_PAGE2_TL3, null, ColorWhite, null, PageInfo.param[2]);

            sg.TextSkipLines(ref Str_AP1_Page4, 2);

            sg.Text(ref Str_AP1_Page4, null, ColorYellow, null, AP1_PAGE2_TEXT);

            // The quantity row reads param[3], so this page and CreatePage_AP1_Page5 need at least
            // four elements.
            sg.TextList(ref Str_AP1_Page4, null, ColorCyan, null, AP1_PAGE3_TL4, null, ColorWhite, null, PageInfo.param[3]);

            sg.EndDocText(ref Str_AP1_Page4);

            byte[] arrData = System.Text.Encoding.Unicode.GetBytes(Str_AP1_Page4);
            ImportSDK.SendSTermData(hConnect, arrData, arrData.Length);

        }

        //（app1的第六个页面）
        public void CreatePage_AP1_Page5(ref PageInfo PageInfo)
        {
            string Str_AP1_Page5 = null;
            // Repeats the saved item with its quantity, then the AP1_PAGE3_TEXT confirmation.
            sg.StartDocText(ref Str_AP1_Page5, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, FooterOK, FooterCancel);

            sg.TextTitle(ref Str_AP1_Page5, ColorBlue, ColorWhite, PageInfo.Codepage, AP1_PAGE2_TITLE, Center);
            sg.TextSkipLines(ref Str_AP1_Page5, 1);

            sg.TextList(ref Str_AP1_Page5, null, ColorCyan, null, AP1_PAGE2_TL1, null, ColorWhite, null, PageInfo.param[0]);
            sg.TextList(ref Str_AP1_Page5, null, ColorCyan, null, AP1_PAGE2_TL2, null, ColorWhite, null, PageInfo.param[1]);
            sg.TextList(ref Str_AP1_Page5, null, ColorCyan, null, AP1_PAGE2_TL3, null, ColorWhite, null, PageInfo.param[2]);

            // Here param[3] follows directly after the three item rows, without the Input Quantity
            // prompt that CreatePage_AP1_Page4 places before it.
            sg.TextList(ref Str_AP1_Page5, null, ColorCyan, null, AP1_PAGE3_TL4, null, ColorWhite, null, PageInfo.param[3]);
            sg.TextSkipLines(ref Str_AP1_Page5, 1);
            sg.Text(ref Str_AP1_Page5, null, ColorYellow, null, AP1_PAGE3_TEXT);

            sg.EndDocText(ref Str_AP1_Page5);

            byte[] arrData = System.Text.Encoding.Unicode.GetBytes(Str_AP1_Page5);
            ImportSDK.SendSTermData(hConnect, arrData, arrData.Length);
        }

        #endregion

        #region 应用绘制

        #region app2

        //页面1
        public void CreatePage_AP2_Page1(ref PageInfo PageInfo)
        {
            string StrWelcome = null;

            sg.StartDocText(ref StrWelcome, ColorBlack, ColorWhite, PageInfo.Codepage, null, null, FooterBack);

            sg.TextTitle(ref StrWelcome, ColorBlue, ColorWhite, PageInfo.Codepage, TEXTCONTENT, Center);
            sg.TextSkipLines(ref StrWelcome, 1);

            sg.Text(ref StrWelcome, null, ColorYellow, null, TEXTCONTENT_1);
            // The prompt and the placeholder sit on consecutive lines, with no blank line between
            // them as in CreatePage_AP1_Page1.
            sg.Text(ref StrWelcome, null, ColorYellow, null, AP1_WaitInput_TEXT);

            sg.EndDocText(ref StrWelcome);

            byte[] arrData = System.Text.Encoding.Unicode.GetBytes(StrWelcome);
            ImportSDK.SendSTermData(hConnect, arrData, arrData.Length);
        }

        //页面2
        public void CreatePage_AP2_Page2(ref PageInfo PageInfo)
        {
            string StrWelcome = null;
            sg.StartDocText(ref StrWelcome, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, FooterCorrect, FooterIncorrect);

            // No blank line follows the title here; the image comes right after it.
            sg.TextTitle(ref StrWelcome, ColorBlue, ColorWhite, PageInfo.Codepage, TEXTCONTENT_2, Center);

            // The file path is imagepath and param[4] joined with no separator. For example,
            // imagepath "img\" and param[4] "p1.bmp" give "img\p1.bmp". The welcome page builds
            // its path the same way with welcome.bmp.
            sg.Image(ref StrWelcome, ImageWidth, ImageHeight, ImageAlignment, PageInfo.imagepath + PageInfo.param[4]);

            // Together with the image, this page reads param[0] to param[4], so it needs at least
            // five elements.
            sg.TextList(ref StrWelcome, null, ColorCyan, null, TEXT_LIST_1_1, null, ColorWhite, null, PageInfo.param[0]);
            sg.TextList(ref StrWelcome, null, ColorCyan, null, TEXT_LIST_1_2, null, ColorWhite, null, PageInfo.param[1]);
            sg.TextList(ref StrWelcome, null, ColorCyan, null, TEXT_LIST_1_3, null, ColorWhite, null, PageInfo.param[2]);
            sg.TextList(ref StrWelcome, null, ColorCyan, null, TEXT_LIST_1_4, null, ColorWhite, null, PageInfo.param[3]);

            sg.TextSkipLines(ref StrWelcome, 1);

            sg.EndDocText(ref StrWelcome);

            byte[] arrData = System.Text.Encoding.Unicode.GetBytes(StrWelcome);
            ImportSDK.SendSTermData(hConnect, arrData, arrData.Length);
        }

        //页面3
        public void CreatePage_AP2_Page3(ref PageInfo PageInfo)

        {
            string StrWelcome = null;
            sg.StartDocText(ref StrWelcome, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, null, null);

            sg.TextTitle(ref StrWelcome, ColorBlue, ColorWhite, PageInfo.Codepage, TEXTCONTENT_2, Center);
            sg.TextSkipLines(ref StrWelcome, 1);

            // Same not-found layout as CreatePage_AP1_Page2, but with the TEXTCONTENT_2 title and
            // a blank line between param[0] and the message.
            sg.Text(ref StrWelcome, null, ColorBlue, null, PageInfo.param[0]);

            sg.TextSkipLines(ref StrWelcome, 1);
            sg.Text(ref StrWelcome, null, ColorYellow, null, AP1_PAGE2_1_TEXT);

            sg.TextSkipLines(ref StrWelcome, 5);

            sg.Text(ref StrWelcome, null, ColorGreen, null, PRESS_ANY_KEY);

            sg.EndDocText(ref StrWelcome);

            byte[] arrData = System.Text.Encoding.Unicode.GetBytes(StrWelcome);
            ImportSDK.SendSTermData(hConnect, arrData, arrData.Length);

        }

        //页面4
        public void CreatePage_AP2_Page4(ref PageInfo PageInfo)

        {
            string StrWelcome = null;
            // Continue/Back footers with KeyMaskNS; the page lists the treatment rows only.
            sg.StartDocText(ref StrWelcome, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, FooterContinue, FooterBack);

            sg.TextTitle(ref StrWelcome, ColorBlue, ColorWhite, PageInfo.Codepage, TEXTCONTENT_4, Center);
            sg.TextSkipLines(ref StrWelcome, 1);

            // Reads param[5] to param[9], so param needs at least ten elements even though the
            // earlier slots are not shown on this page.
            sg.TextList(ref StrWelcome, null, ColorCyan, null, TEXT_LIST_2_1, null, ColorWhite, null, PageInfo.param[5]);
            sg.TextList(ref StrWelcome, null, ColorCyan, null, TEXT_LIST_2_2, null, ColorWhite, null, PageInfo.param[6]);
            sg.TextList(ref StrWelcome, null, ColorCyan, null, TEXT_LIST_2_3, null, ColorWhite, null, PageInfo.param[7]);
            sg.TextList(ref StrWelcome, null, ColorCyan, null, TEXT_LIST_2_4, null, ColorWhite, null, PageInfo.param[8]);
            sg.TextList(ref StrWelcome, null, ColorCyan, null, TEXT_LIST_2_5, null, ColorWhite, null, PageInfo.param[9]);

            sg.EndDocText(ref StrWelcome);

            byte[] arrData = System.Text.Encoding.Unicode.GetBytes(StrWelcome);
            ImportSDK.SendSTermData(hConnect, arrData, arrData.Length);

        }

        //页面4-5
        public void CreatePage_AP2_Page4_5(ref PageInfo PageInfo)

        {
            string StrWelcome = null;
            // The key mask is null and only Back is set, as on the other scan-prompt pages.
            sg.StartDocText(ref StrWelcome, ColorBlack, ColorWhite, PageInfo.Codepage, null, null,  FooterBack);

            sg.TextTitle(ref StrWelcome, ColorBlue, ColorWhite, PageInfo.Codepage, TEXTCONTENT_2, Center);
            sg.TextSkipLines(ref StrWelcome, 1);

            sg.Text(ref StrWelcome, null, ColorYellow, null, TEXTCONTENT_6);
            sg.Text(ref StrWelcome, null, ColorYellow, null, AP1_WaitInput_TEXT);

            sg.EndDocText(ref StrWelcome);

            byte[] arrData = System.Text.Encoding.Unicode.GetBytes(StrWelcome);
            ImportSDK.SendSTermData(hConnect, arrData, arrData.Length);

        }

        //页面4-7
        public void CreatePage_AP2_Page4_7(ref PageInfo PageInfo)

        {
            string StrWelcome = null;
            sg.StartDocText(ref StrWelcome, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, FooterSave, FooterCancel);

            sg.TextTitle(ref StrWelcome, ColorBlue, ColorWhite, PageInfo.Codepage, TEXTCONTENT, Center);
            sg.TextSkipLines(ref StrWelcome, 1);

            sg.Text(ref StrWelcome, null, ColorYellow, null, TEXTCONTENT_6);
            // param[9] replaces the placeholder line. The same slot is the fifth treatment row on
            // CreatePage_AP2_Page4 and the blue line on CreatePage_AP2_Page5.
            sg.Text(ref StrWelcome, null, ColorYellow, null, PageInfo.param[9]);

            sg.EndDocText(ref StrWelcome);

            byte[] arrData = System.Text.Encoding.Unicode.GetBytes(StrWelcome);
            ImportSDK.SendSTermData(hConnect, arrData, arrData.Length);

        }

        //页面5
        public void CreatePage_AP2_Page5(ref PageInfo PageInfo)

        {
            string StrWelcome = null;
            // OK/Cancel footers are shown after the record is saved, matching
            // CreatePage_AP1_Page5.
            sg.StartDocText(ref StrWelcome, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, FooterOK, FooterCancel);

            sg.TextTitle(ref StrWelcome, ColorBlue, ColorWhite, PageInfo.Codepage, TEXTCONTENT_2, Center);
            sg.TextSkipLines(ref StrWelcome, 1);

            sg.Text(ref StrWelcome, null, ColorYellow, null, TEXTCONTENT_6);
            // Shown in blue, then the TEXTCONTENT_5 confirmation.
            sg.Text(ref StrWelcome, null, ColorBlue, null, PageInfo.param[9]);

            // Two blank lines separate param[9] from the saved confirmation.
            sg.TextSkipLines(ref StrWelcome, 2);
            sg.Text(ref StrWelcome, null, ColorYellow, null, TEXTCONTENT_5);

            sg.EndDocText(ref StrWelcome);

            byte[] arrData = System.Text.Encoding.Unicode.GetBytes(StrWelcome);
            ImportSDK.SendSTermData(hConnect, arrData, arrData.Length);

        }

        #endregion

        //空页面
        public void CreatePage_Empty(ref PageInfo PageInfo)
        {
            // A bare Doc literal built without the generator, so no colors, codepage, key mask or
            // footers are set. PageInfo is not read.
            string StrMenu = "<Doc></Doc>";

            byte[] arrData = System.Text.Encoding.Unicode.GetBytes(StrMenu);

            ImportSDK.SendSTermData(hConnect, arrData, arrData.Length);
        }

        //退出页面
        public void QuitPage(ref PageInfo PageInfo)
        {
            // Hand-built like the empty page: an empty Doc with the QT attribute set to 1.
            // PageInfo is not read.
            string str = "<Doc QT=\"1\"></Doc>";

            byte[] arrData = System.Text.Encoding.Unicode.GetBytes(str);
            ImportSDK.SendSTermData(hConnect, arrData, arrData.Length);
        }
        #endregion
    }
}
