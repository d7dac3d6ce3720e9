/*
 * Builds a page script as markup text, one element at a time. Each element method takes the script
 * by ref, appends a tag such as <T>, <I>, <V> or <B> with attribute pairs only for non-null
 * arguments, and writes the longer string back. StartDocText replaces the buffer with the opening
 * <Doc> tag, so it must be called first, and EndDocText appends the closing tag last. Text width
 * is measured in cells: GetCharCountPerLine cuts lines of at most MaxLetterPerLine cells, counting
 * a char above 255 as two. TextAlignment and ListAlignment use those cuts to pad titles and
 * caption/content lists with spaces.
 */
namespace StermDemoApp_CCharp.DataProcess.CreatePage
{
    using System.Text;

    /// <summary>
    /// File name: ScriptGenerator.cs
    /// Description: page script generator class
    /// </summary>
    public class ScriptGenerator
    {
        #region Constructor

        /// <summary>
        /// Function name: ScriptGenerator
        /// Description: constructor
        /// Input: none
        /// Return: none
        /// </summary>
        public ScriptGenerator()
        {
        }

        #endregion

        #region Property

        /// <summary>
        /// Width of one text line in cells. TextAlignment pads every line it emits to this width,
        /// and ListAlignment subtracts the caption's width from it to get the content width.
        /// </summary>
        public const int MaxLetterPerLine = 18;
        public const int MaxLine = 10;
        /// <summary>
        /// MaxLine lines of MaxLetterPerLine cells, 10 x 18 = 180. It sizes the zeroed byte buffers
        /// that seed retText in the two alignment methods.
        /// </summary>
        public const int MaxLetter = 180;
        public const int MAX_PATH = 260;
        /// <summary>
        /// Left, Center and Right are the align values TextAlignment switches on; any other value
        /// matches none of its cases.
        /// </summary>
        public const int Left = 0;
        public const int Center = 1;
        public const int Right = 2;

        #endregion
        /// <summary>
        /// Function name: GetCellCount
        /// Description: Get the number of the Actually Characters ,one Chinese character as 2 character.
        /// Input: unText
        /// Return: count of the Actually Characters
        /// </summary>
        /// 
        #region Method

        public int GetCellCount(string unText)
        {
            // The count is the byte length in the process's default encoding, so a CJK char counts
            // 2 under a double-byte ANSI code page but 3 under UTF-8. A null string makes GetBytes
            // throw.
            byte[] arr = System.Text.Encoding.Default.GetBytes(unText);
            int cellcount = arr.Length;
            return cellcount;
        }

        /// <summary>
        /// Function name: GetCharCountPerLine
        /// Description: Get the index of splite char in maxcells character
        /// Input: unText
        /// Return: index of splite char
        /// </summary>
        public int GetCharCountPerLine(string unText, int maxcell, ref int bNotFullLine)
        {
            int len = unText.Length;
            int i;
            int sum = 0;

            char[] arr = unText.ToCharArray();

            // Walks chars while keeping sum, the cells used so far, at or below maxcell. It stops
            // at the first char that would push sum past maxcell.
            for (i = 0; i < len; ++i)
            {
                if (arr[i] > 255)
                {
                    if (sum + 2 > maxcell)
                    {
                        // Because sum never exceeds maxcell, a two-cell char that doesn't fit
                        // leaves sum at maxcell - 1 or maxcell. The 1 or 0 stored here therefore
                        // equals the empty cells left on the line, the same meaning bNotFullLine
                        // has after the loop.
                        if (sum != maxcell)
                            bNotFullLine = 1; //not full line
                        else
                            bNotFullLine = 0; //full line
                        // The index of the first char that didn't fit is also the number of chars
                        // on this line. It is 0 when even the first char is wider than maxcell.
                        return i;
                    }
                    sum += 2;
                }
                else
                {
                    if (sum + 1 > maxcell)
                    {
                        bNotFullLine = 0; //full line
                        return i;
                    }
                    ++sum;
                }
            }
            // The whole remainder fits, so bNotFullLine gets the unused cells. For example, "abc"
            // with maxcell 18 returns 3 and sets 15.
            bNotFullLine = maxcell - sum; //return not full line's empty cells
            return i;
        }

        /// <summary>
        /// Function name: TextAlignment
        /// Description: make the content align as the align command
        /// Input: text
        /// Return: string after split and alignment
        /// </summary>
        public string TextAlignment(ref string text, int align)
        {
            string retText;
            int i, j;
            int lineindex = 0;
            int lineEnd;
            int bNFullLine = 0;

            // Cell count in the default encoding. Here it is used only to spot empty text and to
            // set the initial spaceremain.
            int cellcount = GetCellCount(text);
            // The line count is the number of 18-cell lines GetCharCountPerLine fills. For
            // example, 40 cells give 3 lines, or 4 when a wide char wrapping early leaves an
            // unused cell.
            int count = 0;
            for (lineindex = 0; lineindex < text.Length; count++)
                lineindex += GetCharCountPerLine(text.Substring(lineindex), MaxLetterPerLine, ref bNFullLine);
            lineindex = 0;
            // spaceremain and space are computed from the whole text. The Center case overwrites
            // space for each line, and the other cases don't read it.
            int spaceremain = MaxLetterPerLine - cellcount;
            int space = spaceremain / 2;

            // Empty text returns unchanged. The counting loop above has already left count at 0 in
            // that case.
            if (cellcount == 0)
                return text;

            byte[] bString = new byte[MaxLetter];
            for (i = 0; i < MaxLetter; i++)
                bString[i] = 0;

            // 180 zero bytes decoded as UTF-16 give 90 NUL chars. Each matching case overwrites
            // retText, so this value is returned only when align is none of Left, Center or Right.
            retText = Encoding.Unicode.GetString(bString);
            StringBuilder newText = new StringBuilder();

            switch (align)
            {
                case Center:
                    for (i = 0; i < count; i++)
                    {
                        lineEnd = GetCharCountPerLine(text.Substring(lineindex), MaxLetterPerLine, ref bNFullLine);
                        // bNFullLine is the line's empty-cell count, split so the odd cell goes on
                        // the right. For example, "abc" leaves 15 empty cells, giving 7 spaces
                        // before and 8 after.
                        space = bNFullLine / 2;

                        for (j = 0; j < space; j++)
                            newText = newText.Append(" ");

                        // lineEnd is a char count from lineindex, not an end index. That is why it
                        // serves as Substring's length.
                        newText = newText.Append(text.Substring(lineindex, lineEnd));

                        for (j = 0; j < space + (bNFullLine % 2); ++j)
                            newText = newText.Append(" ");

                        // retText is refreshed after every line, so it holds the full padded text
                        // once the loop ends.
                        retText = newText.ToString();
                        lineindex = lineindex + lineEnd;
                    }
                    break;

                case Left:
                    for (i = 0; i < count; i++)
                    {
                        lineEnd = GetCharCountPerLine(text.Substring(lineindex), MaxLetterPerLine, ref bNFullLine);

                        newText = newText.Append(text.Substring(lineindex, lineEnd));

                        // Trailing spaces fill the line to exactly MaxLetterPerLine cells, so
                        // consecutive lines butt together without separators.
                        for (j = 0; j < bNFullLine; ++j)
                            newText = newText.Append(" ");

                        retText = newText.ToString();
                        lineindex = lineindex + lineEnd;
                    }
                    break;

                case Right:
                    for (i = 0; i < count; i++)
                    {
                        lineEnd = GetCharCountPerLine(text.Substring(lineindex), MaxLetterPerLine, ref bNFullLine);

                        // Leading spaces push the text to the right edge of its 18-cell line.
                        for (j = 0; j < bNFullLine; ++j)
                            newText = newText.Append(" ");

                        newText = newText.Append(text.Substring(lineindex, lineEnd));

                        retText = newText.ToString();
                        lineindex = lineindex + lineEnd;
                    }
                    break;
            }
            return retText;
        }

        /// <summary>
        /// Function name: ListAlignment
        /// Description: make content and caption align as order
        /// Input: caption, content
        /// Return: string content aligned
        /// </summary>
        public string ListAlignment(string caption, string content)
        {
            string retText;
            int i, j;
            int lineindex = 0;
            int lineEnd;
            int bNFullLine = 0;

            // A null caption is measured as empty, which leads to the early return below with
            // content unchanged.
            int cellcount = GetCellCount(caption ?? "");
            int cellcountc = GetCellCount(content);
            // Cells left for content on each line after the caption. For example, a 5-cell caption
            // leaves 13.
            int maxtmp = MaxLetterPerLine - cellcount;

            byte[] bString = new byte[MaxLetter];
            for (i = 0; i < MaxLetter; i++)
                bString[i] = 0;

            retText = System.Text.Encoding.Default.GetString(bString);
            StringBuilder newText = new StringBuilder();

            // Without a caption, or when the caption fills the whole line, there is nothing to
            // indent under, so content is returned as is.
            if (cellcount == 0 || maxtmp <= 0)
                return content;

            // Lines are counted as GetCharCountPerLine fills them, so wide chars wrapping early
            // add a line. A line too narrow for the next char still counts it, so the count ends.
            int count = 0;
            for (lineindex = 0; lineindex < content.Length; count++)
                lineindex += System.Math.Max(GetCharCountPerLine(content.Substring(lineindex), maxtmp, ref bNFullLine), 1);
            lineindex = 0;
            // Content that fits in one line beside the caption, by byte count, needs no wrapping.
            // It is returned unchanged.
            if (maxtmp >= cellcountc)
                return content;

            // A single counted line is appended whole. lineEnd is computed but not used here.
            if (count == 1)
            {
                lineEnd = GetCharCountPerLine(content.Substring(lineindex), maxtmp, ref bNFullLine);
                newText = newText.Append(content.Substring(lineindex));
            }
            else
            {
                if (count >= 1)
                {
                    for (i = 0; i < count - 1; i++)
                    {
                        lineEnd = GetCharCountPerLine(content.Substring(lineindex), maxtmp, ref bNFullLine);

                        newText = newText.Append(content.Substring(lineindex, lineEnd));

                        // Pads the rest of this line, then adds the caption's width so the next
                        // line starts under the first content cell. For example, caption width 5,
                        // maxtmp 13 and 30 narrow chars give 13 chars plus 5 spaces, 13 chars plus
                        // 5 spaces, then the last 4 chars.
                        for (j = 0; j < cellcount + bNFullLine; j++)
                            newText = newText.Append(" ");

                        lineindex = lineindex + lineEnd;
                    }
                    // The last line gets whatever content remains, with no trailing padding.
                    newText = newText.Append(content.Substring(lineindex));
                }
            }
            retText = newText.ToString();
            return retText;
        }

        /// <summary>
        /// Function name: StartDocText
        /// Description: Set the document structure - set the context.
        /// Input: bc(background color), fc(front color), cp(card pitch) km(add texture), lk(left keyword), rk(right keyword(the last byte value is zero))
        /// Return: none
        /// </summary>
        public void StartDocText(ref string buf, string bc, string fc, string cp, string km, string lk, string rk)
        {
            // A new builder is started, so anything already in buf is discarded. The 128 KiB
            // figure is only the builder's initial capacity, and it grows past that as needed.
            StringBuilder newText = new StringBuilder("<Doc", 128 * 1024);

            // Attributes are written in the fixed order BC, FC, CP, KM, LK, RK. Each appears only
            // when its argument is non-null, and its value is inserted exactly as given.
            if (bc != null)
            {
                newText = newText.Append(" BC=\"");
                newText = newText.Append(bc);
                newText = newText.Append("\"");
            }
            if (fc != null)
            {
                newText = newText.Append(" FC=\"");
                newText = newText.Append(fc);
                newText = newText.Append("\"");
            }
            if (cp != null)
            {
                newText = newText.Append(" CP=\"");
                newText = newText.Append(cp);
                newText = newText.Append("\"");
            }
            if (km != null)
            {
                newText = newText.Append(" KM=\"");
                newText = newText.Append(km);
                newText = newText.Append("\"");
            }
            if (lk != null)
            {
                newText = newText.Append(" LK=\"");
                newText = newText.Append(lk);
                newText = newText.Append("\"");
            }
            if (rk != null)
            {
                newText = newText.Append(" RK=\"");
                newText = newText.Append(rk);
                newText = newText.Append("\"");
            }
            newText = newText.Append(">");
            buf = newText.ToString();
        }

        /// <summary>
        /// Function name: EndDocText
        /// Description: Set the document structure - Add the end flag
        /// Input: none
        /// Return: none
        /// </summary>
        public void EndDocText(ref string buf)
        {
            // Appends the closing tag to the existing buffer. It pairs with the <Doc ...> opened
            // by StartDocText.
            StringBuilder newText = new StringBuilder(buf, 128 * 1024);
            newText.Append("</Doc>");
            buf = newText.ToString();
        }

        /// <summary>
        /// Function name: Text
        /// Description: ordinary text
        /// Input: bc(background color), fc(front color), cp(card pitch), text(content)
        /// Return: none
        /// </summary>
        public void Text(ref string buf, string bc, string fc, string cp, string text)
        {
            // Starts from the current buffer so the new element is appended after what callers
            // have already built.
            StringBuilder newText = new StringBuilder(buf, 128 * 1024);
            newText = newText.Append("<T");

            if (bc != null)
            {
                newText = newText.Append(" BC=\"");
                newText = newText.Append(bc);
                newText = newText.Append("\"");
            }
            if (fc != null)
            {
                newText = newText.Append(" FC=\"");
                newText = newText.Append(fc);
                newText = newText.Append("\"");
            }
            if (cp != null)
            {
                newText = newText.Append(" CP=\"");
                newText = newText.Append(cp);
                newText = newText.Append("\"");
            }
            newText = newText.Append(">");

            // A null text still produces an empty <T ...></T> element.
            if (text != null)
            {
                newText = newText.Append(text);
            }
            newText = newText.Append("</T>");
            buf = newText.ToString();
            // Every ordinary text element is followed by one empty-line element.
            TextSkipLines(ref buf, 1);
        }

        /// <summary>
        /// Function name: TextSkipLines
        /// Description: skip line number empty line
        /// Input: linecount
        /// Return: none
        /// </summary>
        public void TextSkipLines(ref string buf, int LineCount)
        {
            // Each line skipped is one carriage return inside a single <T> element. A LineCount of
            // 0 or less yields an empty <T></T>.
            string text = "\r";
            StringBuilder newText = new StringBuilder(buf, 128 * 1024);
            newText = newText.Append("<T>");
            for (int i = 0; i < LineCount; i++)
                newText = newText.Append(text);
            newText = newText.Append("</T>");
            buf = newText.ToString();
        }

        /// <summary>
        /// Function name: TextTitle
        /// Description: title
        /// Input: bc(background color), fc(front color), cp(card pitch) text(content) alignment(left,center,right)
        /// Return: none
        /// </summary>
        public void TextTitle(ref string buf, string bc, string fc, string cp, string text, int alignment)
        {
            StringBuilder newText = new StringBuilder(buf, 128 * 1024);
            newText = newText.Append("<T");

            if (bc != null)
            {
                newText = newText.Append(" BC=\"");
                newText = newText.Append(bc);
                newText = newText.Append("\"");
            }
            if (fc != null)
            {
                newText = newText.Append(" FC=\"");
                newText = newText.Append(fc);
                newText = newText.Append("\"");
            }
            if (cp != null)
            {
                newText = newText.Append(" CP=\"");
                newText = newText.Append(cp);
                newText = newText.Append("\"");
            }
            newText = newText.Append(">");

            if (text != null)
            {
                // TextAlignment takes text by ref but never assigns it, so the caller's string is
                // unchanged. For an alignment other than Left, Center or Right, the padded text is
                // replaced by the NUL-filled string TextAlignment returns in that case.
                newText = newText.Append(TextAlignment(ref text, alignment));
            }
            newText = newText.Append("</T>");
            buf = newText.ToString();
            TextSkipLines(ref buf, 1);
        }

        /// <summary>
        /// Function name: TextList
        /// Description: list
        /// Input: bc(background color), fc(front color), cp(card pitch) text(content)
        /// Return: none
        /// </summary>
        public void TextList(ref string buf, string bc_caption, string fc_caption, string cp_caption,
            string caption, string bc_content, string fc_content, string cp_content, string content)
        {
            StringBuilder newText = new StringBuilder(buf, 128 * 1024);
            newText = newText.Append("<T");

            if (bc_caption != null)
            {
                newText = newText.Append(" BC=\"");
                newText = newText.Append(bc_caption);
                newText = newText.Append("\"");
            }
            if (fc_caption != null)
            {
                newText = newText.Append(" FC=\"");
                newText = newText.Append(fc_caption);
                newText = newText.Append("\"");
            }
            if (cp_caption != null)
            {
                newText = newText.Append(" CP=\"");
                newText = newText.Append(cp_caption);
                newText = newText.Append("\"");
            }
            newText = newText.Append(">");

            // The caption is written only when content is non-null and non-empty. Otherwise the
            // caption element stays empty while its attributes remain.
            if (caption != null && content != null)
            {
                if (content.Length != 0)
                {
                    newText = newText.Append(caption);
                }
            }
            newText = newText.Append("</T>");

            newText = newText.Append("<T");

            if (bc_content != null)
            {
                newText = newText.Append(" BC=\"");
                newText = newText.Append(bc_content);
                newText = newText.Append("\"");
            }
            if (fc_content != null)
            {
                newText = newText.Append(" FC=\"");
                newText = newText.Append(fc_content);
                newText = newText.Append("\"");
            }
            if (cp_content != null)
            {
                newText = newText.Append(" CP=\"");
                newText = newText.Append(cp_content);
                newText = newText.Append("\"");
            }
            newText = newText.Append(">");

            if (content != null)
            {
                // Content is wrapped using the caption's cell width. Continuation lines are
                // indented by that width so they line up under the first content line.
                newText = newText.Append(ListAlignment(caption, content));
            }
            newText = newText.Append("</T>");

            buf = newText.ToString();
            TextSkipLines(ref buf, 1);
        }

        /// <summary>
        /// Function name: Image
        /// Description: Image
        /// Input: width, height, alignment(left,center,right) ImageFileName(file path must is full path)
        /// Return: none
        /// </summary>
        public void Image(ref string buf, string width, string height, string alignment, string ImageFileName)
        {
            // Attributes are W, H and A, then the image path as element text. Each attribute is
            // written only when non-null.
            StringBuilder newText = new StringBuilder(buf, 128 * 1024);
            newText = newText.Append("<I");

            if (width != null)
            {
                newText = newText.Append(" W=\"");
                newText = newText.Append(width);
                newText = newText.Append("\"");
            }
            if (height != null)
            {
                newText = newText.Append(" H=\"");
                newText = newText.Append(height);
                newText = newText.Append("\"");
            }
            if (alignment != null)
            {
                newText = newText.Append(" A=\"");
                newText = newText.Append(alignment);
                newText = newText.Append("\"");
            }
            newText = newText.Append(">");

            if (ImageFileName != null)
            {
                newText = newText.Append(ImageFileName);
            }
            // Unlike the text elements, no empty line is appended after an image.
            newText = newText.Append("</I>");
            buf = newText.ToString();
        }

        /// <summary>
        /// Function name: Vibration
        /// Description: Vibration
        /// Input: duration,number
        /// Return: none
        /// </summary>        
        public void Vibration(ref string buf, string duration, string number)
        {
            StringBuilder newText = new StringBuilder(buf, 128 * 1024);
            // Duration and count go in the T and N attributes of an empty <V></V> element.
            newText = newText.Append("<V");

            if (duration != null)
            {
                newText = newText.Append(" T=\"");
                newText = newText.Append(duration);
                newText = newText.Append("\"");
            }
            if (number != null)
            {
                newText = newText.Append(" N=\"");
                newText = newText.Append(number);
                newText = newText.Append("\"");
            }
            newText = newText.Append(">");
            newText = newText.Append("</V>");
            buf = newText.ToString();
        }

        /// <summary>
        /// Function name: Beeping
        /// Description: Beeping
        /// Input: type(fast,slow), number, pattern
        /// Return: none
        /// </summary>        
        public void Beeping(ref string buf, string type, string number, string pattern)
        {
            StringBuilder newText = new StringBuilder(buf, 128 * 1024);
            newText = newText.Append("<B");

            if (type != null)
            {
                newText = newText.Append(" T=\"");
                newText = newText.Append(type);
                newText = newText.Append("\"");
            }
            if (number != null)
            {
                newText = newText.Append(" N=\"");
                newText = newText.Append(number);
                newText = newText.Append("\"");
            }
            newText = newText.Append(">");
            // The beep pattern is written as element text between <B ...> and </B>. Type and
            // number go in the T and N attributes.
            if (pattern != null)
            {
                newText = newText.Append(pattern);
            }
            newText = newText.Append("</B>");
            buf = newText.ToString();
        }

        #endregion
    }
}
