/*
 * Pins the layout and menu rules the pages rely on. TextAlignment pads or splits text into 18-cell
 * lines according to the alignment, and ListAlignment wraps content under the width left after its
 * caption. CreatePage_Menu writes page markup, which is read back from the FSC_LOG file that each
 * test instance sets in its constructor and clears in Dispose.
 */
using System;
using System.IO;
using StermDemoApp_CCharp;
using StermDemoApp_CCharp.DataProcess.CreatePage;
using Xunit;

namespace Tests.StermDemoAppCCharp
{
    /// <summary>
    /// Rules of 006's ScriptGenerator and CreatePage that the terminal pages rest on.
    /// </summary>
    public class PageRulesTests : IDisposable
    {
        readonly string log = Path.GetTempFileName();

        public PageRulesTests() => Environment.SetEnvironmentVariable("FSC_LOG", log);

        public void Dispose()
        {
            Environment.SetEnvironmentVariable("FSC_LOG", null);
            File.Delete(log);
        }

        /// <summary>
        /// Centring puts the odd leftover cell on the right. "Treatment" has 9 characters, which
        /// leaves 9 cells: 4 before and 5 after. Text longer than 18 is cut at 18, and the rest
        /// becomes its own padded line. Empty text gives an empty string.
        /// </summary>
        [Theory]
        [InlineData("Menu", ScriptGenerator.Center, "       Menu       ")]
        [InlineData("Treatment", ScriptGenerator.Center, "    Treatment     ")]
        [InlineData("Patient Care Summary", ScriptGenerator.Center, "Patient Care Summa        ry        ")]
        [InlineData("Patient Care Summary", ScriptGenerator.Left, "Patient Care Summary                ")]
        [InlineData("Patient Care Summary", ScriptGenerator.Right, "Patient Care Summa                ry")]
        [InlineData("", ScriptGenerator.Center, "")]
        [InlineData("aЖЖЖЖЖЖЖЖЖЖЖЖЖЖЖЖЖb", ScriptGenerator.Left, "aЖЖЖЖЖЖЖЖ ЖЖЖЖЖЖЖЖЖb                 ")]
        public void TextAlignmentPadsEveryLineTo18Cells(string text, int align, string expected)
        {
            Assert.Equal(expected, new ScriptGenerator().TextAlignment(ref text, align));
        }

        /// <summary>
        /// Content is cut every 18 minus the caption length characters, and each later piece is
        /// preceded by that many spaces. "Name:" leaves 13, which gives "Peter Brown-S", then 5
        /// spaces, then "mithson". An empty or null caption returns the content unchanged, even
        /// past 18 characters.
        /// </summary>
        [Theory]
        [InlineData("P:", "Pencil HB", "Pencil HB")]
        [InlineData("", "Peter Brown-Smithson", "Peter Brown-Smithson")]
        [InlineData(null, "Peter Brown-Smithson", "Peter Brown-Smithson")]
        [InlineData("Name:", "Peter Brown-Smithson", "Peter Brown-S     mithson")]
        [InlineData("1.", "Blood pressure and temperature twice a day", "Blood pressure a  nd temperature t  wice a day")]
        public void ListAlignmentWrapsContentUnderItsColumn(string caption, string content, string expected)
        {
            Assert.Equal(expected, new ScriptGenerator().ListAlignment(caption, content));
        }

        [Theory]
        [InlineData(1, "#FFFF00", "#FFFFFF")]
        [InlineData(2, "#FFFFFF", "#FFFF00")]
        [InlineData(0, null, null)]
        public void MenuHighlightsTheItemAtItsIndex(int index, string first, string second)
        {
            var page = new PageInfo { index = index, Codepage = " 437" };
            new CreatePage().CreatePage_Menu(ref page);
            var text = File.ReadAllText(log);
            Assert.Contains(">       Menu       </T>", text);
            // Index 1 or 2 colours that item #FFFF00 and the other #FFFFFF. Index 0 writes no item
            // list at all.
            if (first == null)
                Assert.DoesNotContain("Inventory", text);
            else
                Assert.Contains($"<T FC=\"{first}\">1.Inventory</T><T>\\r</T><T>\\r</T><T FC=\"{second}\">2.Patient Care</T>", text);
        }
    }
}
