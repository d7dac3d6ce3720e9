' Builds a tagged script string by appending elements to a ByRef buffer: StartDocText starts a new
' buffer with a Doc tag, the other Subs append T, I, V or B elements to it, and EndDocText closes
' it. Each attribute is written only when its argument is neither Nothing nor empty, because VB
' compares Nothing as equal to an empty string. Text, TextTitle and TextList end with a separate T
' element holding a line feed. Layout is measured in cells: GetCellCount counts encoded bytes, and
' GetCharCountPerLine counts characters with Asc codes above 255 as two cells. TextAlignment pads
' titles into rows of MaxLetterPerLine cells, and ListAlignment wraps content beside a caption.
Imports System.Text

Public Class ScriptGenerator

    Public Const MaxLetterPerLine As Integer = 18

    Public Const MaxLine As Integer = 10

    ''' <summary>
    ''' 10 rows of 18 cells give 180 cells.
    ''' </summary>
    Public Const MaxLetter As Integer = ScriptGenerator.MaxLine * ScriptGenerator.MaxLetterPerLine

    ''' <summary>
    ''' These are the values accepted by TextAlignment's align parameter.
    ''' </summary>
    Public Const Left As Integer = 0
    Public Const Center As Integer = 1
    Public Const Right As Integer = 2



    ''' <summary>
    ''' Width is the byte count in the process default encoding, so a character that encodes to two
    ''' bytes counts as two cells. For example, "AB" gives 2.
    ''' </summary>
    Public Function GetCellCount(ByVal unText As String) As Integer

        Dim byteCoding As Byte()

        byteCoding = ASCIIEncoding.Default.GetBytes(unText)


        GetCellCount = byteCoding.Length

    End Function

    ''' <summary>
    ''' Returns how many leading characters fit into maxcell cells. bNotFullLine is 1 when the scan
    ''' stops at a two-cell character with one cell still free, and 0 when it stops with the row
    ''' exactly full. When all of the text fits, it receives the number of unused cells instead. For
    ''' example, "abc" with maxcell 16 returns 3 and sets it to 13, and empty text returns 0 and
    ''' sets it to maxcell.
    ''' </summary>
    Public Function GetCharCountPerLine(ByVal unText As String, ByVal maxcell As Integer, ByRef bNotFullLine As Integer) As Integer

        Dim i As Object

        Dim textlen As Integer = unText.Length
        Dim totalLetterCount As Object = 0
        Dim charcode As Char()

        charcode = unText.ToCharArray()
        For i = 0 To textlen - 1
            ' Characters whose Asc code exceeds 255 take two cells.
            If Asc(charcode(i)) > 255 Then
                If (totalLetterCount + 2 > maxcell) Then
                    ' This tells an exactly full row apart from one that leaves a single cell
                    ' unused because the two-cell character moves to the next row.
                    If totalLetterCount <> maxcell Then
                        bNotFullLine = 1
                    Else
                        bNotFullLine = 0
                    End If
                    Return i
                End If
                totalLetterCount += 2
            Else

                If totalLetterCount + 1 > maxcell Then
                    bNotFullLine = 0
                    Return i
                End If
                totalLetterCount += 1
            End If

        Next

        ' When the loop completes, i equals textlen, and the remaining cell count becomes the
        ' padding width that callers use.
        bNotFullLine = maxcell - totalLetterCount
        Return i

    End Function

    ''' <summary>
    ''' Each row holds 16 cells of text and is padded to 18 cells using the free-cell count j from
    ''' GetCharCountPerLine. Rows are concatenated without line breaks, so the fixed width alone
    ''' separates them. text is not modified despite being ByRef.
    ''' </summary>
    Public Function TextAlignment(ByRef text As String, ByVal align As Integer) As String

        Dim i As Integer = 0
        Dim j As Object
        Dim ln As Object
        Dim off As Integer
        Dim nCellCount As Integer
        Dim nLine As Integer
        Dim nAdder As Object
        Dim space As Integer
        Dim max As Integer
        Dim unTempText As String

        Dim byteCoding As Byte()

        j = 0
        nCellCount = GetCellCount(text)

        ' The row count is the number of 16-cell rows GetCharCountPerLine fills, so 40 cells
        ' give 3 rows, or 4 when a two-cell character wrapping early leaves an unused cell.
        Do While i < text.Length
            i += GetCharCountPerLine(text.Substring(i), 16, j)
            nLine += 1
        Loop
        i = 0


        space = MaxLetterPerLine - nCellCount
        max = space \ 2

        ' The row count above runs zero times for empty text, and here the text is returned
        ' unchanged.
        If nCellCount = 0 Then
            Return text
        End If

        ' New Byte(MaxLetter) has 181 elements. Decoding them yields a string of null characters,
        ' which is the return value when align is not Left, Center or Right.
        byteCoding = New Byte(MaxLetter) {}

        For off = 0 To MaxLetter - 1
            byteCoding(off) = 0
        Next

        unTempText = ASCIIEncoding.Default.GetString(byteCoding)

        Dim sb As New StringBuilder()


        Select Case align

            Case Center

                For ln = 0 To nLine - 1

                    nAdder = GetCharCountPerLine(text.Substring(i), 16, j)

                    ' The free cells are split between the two sides with one margin cell each.
                    ' For example, "Hello" leaves j = 11, giving 6 spaces before and 7 after, for
                    ' 6 + 5 + 7 = 18 cells. An odd remainder goes to the right.
                    space = j \ 2 + 1

                    For off = 0 To space - 1
                        sb = sb.Append(" ")
                    Next
                    sb = sb.Append(text.Substring(i, CInt(nAdder)))

                    For off = 0 To space + (j Mod 2) - 1

                        sb = sb.Append(" ")
                    Next

                    ' The result is refreshed after every row, so it holds all rows once the loop
                    ' ends.
                    unTempText = sb.ToString()

                    i += nAdder

                Next

            Case Left

                ' A left-aligned row gets a one-cell margin, then the text, then j + 1 trailing
                ' spaces, which totals 18 cells.
                For ln = 0 To nLine - 1

                    nAdder = GetCharCountPerLine(text.Substring(i), 16, j)


                    sb.Append(" ")
                    sb.Append(text.Substring(i, CInt(nAdder)))

                    For off = 0 To j + 1 - 1
                        sb.Append(" ")
                    Next

                    unTempText = sb.ToString()
                    i += nAdder

                Next


            Case Right

                ' A right-aligned row mirrors the left case: j + 1 leading spaces and a single
                ' trailing space.
                For ln = 0 To nLine - 1


                    nAdder = GetCharCountPerLine(text.Substring(i), 16, j)

                    For off = 0 To j + 1 - 1

                        sb.Append(" ")
                    Next
                    sb.Append(text.Substring(i, CInt(nAdder)))
                    sb.Append(" ")

                    unTempText = sb.ToString()

                    i += nAdder

                Next

        End Select

        Return unTempText
    End Function


    ''' <summary>
    ''' Wraps content into rows that are 18 minus the caption's width wide. Each continuation row is
    ''' indented so that it starts under the content column rather than under the caption. The
    ''' content is returned unchanged when the caption is empty, when the caption fills the row, or
    ''' when the content fits in one row.
    ''' </summary>
    Public Function ListAlignment(ByVal caption As String, ByVal content As String) As String

        Dim i As Integer = 0
        Dim j As Object
        Dim capLen As Integer
        Dim txtLen As Integer
        Dim nMaxPerLine As Integer
        Dim byteCoding As Byte()
        Dim off As Integer
        Dim unTempText As String
        Dim nAdder As Object
        Dim nLine As Object


        j = 0

        ' A Nothing caption counts as zero cells. content must not be Nothing; TextList only calls
        ' this when content is non-empty.
        capLen = GetCellCount(If(caption, ""))
        txtLen = GetCellCount(content)

        nMaxPerLine = MaxLetterPerLine - capLen

        byteCoding = New Byte(MaxLetter) {}

        For off = 0 To MaxLetter - 1
            byteCoding(off) = 0
        Next

        unTempText = ASCIIEncoding.Default.GetString(byteCoding)

        Dim sb As New StringBuilder

        If capLen = 0 Or nMaxPerLine <= 0 Then
            Return content
        End If

        ' The row count is the number of rows GetCharCountPerLine fills. For example, 30 content
        ' cells beside a 6-cell caption (12 cells per row) give 3 rows, or 4 when two-cell
        ' characters wrapping early leave unused cells. A row too narrow for the next character
        ' still counts it, so the count ends.
        nLine = 0
        Do While i < content.Length
            i += Math.Max(GetCharCountPerLine(content.Substring(i), nMaxPerLine, j), 1)
            nLine += 1
        Loop
        i = 0

        If txtLen <= nMaxPerLine Then
            Return content
        End If

        If nLine = 1 Then

            nAdder = GetCharCountPerLine(content.Substring(i), nMaxPerLine, j)

            sb = sb.Append(content.Substring(i))

        ElseIf (nLine > 1) Then

            Dim lst As Object
            ' Every row except the last is padded. The remainder is appended afterwards without
            ' padding.
            For lst = 0 To nLine - 2

                nAdder = GetCharCountPerLine(content.Substring(i), nMaxPerLine, j)

                sb = sb.Append(content.Substring(i, CInt(nAdder)))

                ' j spaces fill the rest of the current 18-cell row, and capLen spaces skip the
                ' caption width on the next row. For example, with a 6-cell caption and a row that
                ' stops with one cell free, 7 spaces are added.
                For off = 0 To capLen + j - 1
                    sb.Append(" ")
                Next

                i += nAdder

            Next

            sb.Append(content.Substring(i))

        End If


        unTempText = sb.ToString()
        Return unTempText


    End Function

    ''' <summary>
    ''' Assigns buf rather than appending to it, so this call starts a new script and must come
    ''' before the other element Subs.
    ''' </summary>
    Sub StartDocText(ByRef buf As String, ByVal bc As String, ByVal fc As String, ByVal cp As String, ByVal km As String, ByVal lk As String, ByVal rk As String)

        Dim sb As New StringBuilder("<Doc", 65536 * 2)

        If Not (bc = Nothing) Then
            sb = sb.Append(" BC=""")
            sb = sb.Append(bc)
            sb = sb.Append("""")
        End If

        If Not (fc = Nothing) Then
            sb = sb.Append(" FC=""")
            sb = sb.Append(fc)
            sb = sb.Append("""")
        End If

        If Not (cp = Nothing) Then
            sb = sb.Append(" CP=""")
            sb = sb.Append(cp)
            sb = sb.Append("""")
        End If

        If Not (km = Nothing) Then
            sb = sb.Append(" KM=""")
            sb = sb.Append(km)
            sb = sb.Append("""")
        End If

        If Not (lk = Nothing) Then
            sb = sb.Append(" LK=""")
            sb = sb.Append(lk)
            sb = sb.Append("""")
        End If

        If Not (rk = Nothing) Then
            sb = sb.Append(" RK=""")
            sb = sb.Append(rk)
            sb = sb.Append("""")
        End If


        sb = sb.Append(">")
        buf = sb.ToString()

    End Sub

    ''' <summary>
    ''' Appends the closing tag, so it is called after all elements have been added.
    ''' </summary>
    Sub EndDocText(ByRef buf As String)


        Dim sb As New StringBuilder(buf, 8192)
        sb = sb.Append("</Doc>")
        buf = sb.ToString()

    End Sub

    Sub Text(ByRef buf As String, ByVal bc As String, ByVal fc As String, ByVal cp As String, ByVal text As String)


        Dim sb As New StringBuilder(buf, 65536 * 2)
        sb = sb.Append("<T")

        If Not bc = Nothing Then
            sb = sb.Append(" BC=""")
            sb = sb.Append(bc)
            sb = sb.Append("""")
        End If

        If Not fc = Nothing Then
            sb = sb.Append(" FC=""")
            sb = sb.Append(fc)
            sb = sb.Append("""")
        End If

        If Not cp = Nothing Then
            sb = sb.Append(" CP=""")
            sb = sb.Append(cp)
            sb = sb.Append("""")
        End If


        sb.Append(">")

        If Not text = Nothing Then
            sb = sb.Append(text)

        End If

        sb.Append("</T>")
        buf = sb.ToString()

        ' A separate T holding one line feed follows each text element, so the next element starts
        ' on a new line.
        TextSkipLines(buf, 1)

    End Sub

    ''' <summary>
    ''' Appends LineCount line feeds inside one T element. A count of zero or less leaves an empty
    ''' element.
    ''' </summary>
    Sub TextSkipLines(ByRef buf As String, ByVal LineCount As Integer)


        Dim enter As Char = vbLf
        Dim i As Integer
        Dim sb As New StringBuilder(buf, 65536 * 2)
        sb = sb.Append("<T>")
        For i = 0 To LineCount - 1
            sb = sb.Append(enter)
        Next
        sb = sb.Append("</T>")
        buf = sb.ToString()

    End Sub

    Sub TextTitle(ByRef buf As String, ByVal bc As String, ByVal fc As String, ByVal cp As String, ByVal text As String, ByVal alignment As Integer)


        Dim sb As New StringBuilder(buf, 65536 * 2)
        sb = sb.Append("<T")

        If Not bc = Nothing Then
            sb = sb.Append(" BC=""")
            sb = sb.Append(bc)
            sb = sb.Append("""")
        End If

        If Not fc = Nothing Then
            sb = sb.Append(" FC=""")
            sb = sb.Append(fc)
            sb = sb.Append("""")
        End If

        If Not cp = Nothing Then
            sb = sb.Append(" CP=""")
            sb = sb.Append(cp)
            sb = sb.Append("""")
        End If

        sb = sb.Append(">")


        If Not text = Nothing Then
            ' The title goes through TextAlignment, so it is padded into 18-cell rows according to
            ' alignment.
            sb = sb.Append(TextAlignment(text, alignment))
        End If

        sb = sb.Append("</T>")
        buf = sb.ToString()

        TextSkipLines(buf, 1)
    End Sub


    ''' <summary>
    ''' Writes two adjacent T elements, the caption and then the content, each with its own
    ''' attributes. The content is wrapped by ListAlignment so its later rows line up after the
    ''' caption width.
    ''' </summary>
    Sub TextList(ByRef buf As String, ByVal bc_caption As String, ByVal fc_caption As String, ByVal cp_caption As String, ByVal caption As String, ByVal bc_content As String, ByVal fc_content As String, ByVal cp_content As String, ByVal content As String)


        Dim sb As New StringBuilder(buf, 65536 * 2)
        sb = sb.Append("<T")

        If Not bc_caption = Nothing Then
            sb = sb.Append(" BC=""")
            sb = sb.Append(bc_caption)
            sb = sb.Append("""")
        End If

        If Not fc_caption = Nothing Then
            sb = sb.Append(" FC=""")
            sb = sb.Append(fc_caption)
            sb = sb.Append("""")
        End If

        If Not cp_caption = Nothing Then
            sb = sb.Append(" CP=""")
            sb = sb.Append(cp_caption)
            sb = sb.Append("""")
        End If

        sb = sb.Append(">")

        ' The caption text is written only when both caption and content are non-empty. Otherwise
        ' the caption element stays empty, though its attributes are still written.
        If Not caption = Nothing And Not content = Nothing Then

            If Not content.Length = 0 Then
                sb = sb.Append(caption)
            End If
        End If

        sb = sb.Append("</T>")

        sb = sb.Append("<T")

        If Not bc_content = Nothing Then
            sb = sb.Append(" BC=""")
            sb = sb.Append(bc_content)
            sb = sb.Append("""")
        End If

        If Not fc_content = Nothing Then
            sb = sb.Append(" FC=""")
            sb = sb.Append(fc_content)
            sb = sb.Append("""")
        End If

        If Not cp_content = Nothing Then
            sb = sb.Append(" CP=""")
            sb = sb.Append(cp_content)
            sb = sb.Append("""")
        End If

        sb = sb.Append(">")


        If Not content = Nothing Then
            sb = sb.Append(ListAlignment(caption, content))
        End If


        sb = sb.Append("</T>")
        buf = sb.ToString()

        TextSkipLines(buf, 1)
    End Sub

    Sub Image(ByRef buf As String, ByVal width As String, ByVal height As String, ByVal alignment As String, ByVal ImageFileName As String)


        Dim sb As New StringBuilder(buf, 65536 * 2)

        sb = sb.Append("<I")

        If width <> Nothing Then
            sb = sb.Append(" W=""")
            sb = sb.Append(width)
            sb = sb.Append("""")
        End If

        If height <> Nothing Then
            sb = sb.Append(" H=""")
            sb = sb.Append(height)
            sb = sb.Append("""")
        End If

        If alignment <> Nothing Then
            sb = sb.Append(" A=""")
            sb = sb.Append(alignment)
            sb = sb.Append("""")
        End If

        sb = sb.Append(">")

        If ImageFileName <> Nothing Then
            sb = sb.Append(ImageFileName)

        End If

        sb = sb.Append("</I>")

        buf = sb.ToString()

    End Sub
    ''' <summary>
    ''' The duration goes into the T attribute, and the element has no content.
    ''' </summary>
    Sub Vibration(ByRef buf As String, ByVal duration As String, ByVal number As String)


        Dim sb As New StringBuilder(buf, 65536 * 2)
        sb = sb.Append("<V")

        If Not duration = Nothing Then
            sb = sb.Append(" T=""")
            sb = sb.Append(duration)
            sb = sb.Append("""")
        End If

        If Not number = Nothing Then
            sb = sb.Append(" N=""")
            sb = sb.Append(number)
            sb = sb.Append("""")
        End If

        sb = sb.Append(">")
        sb = sb.Append("</V>")

        buf = sb.ToString()

    End Sub

    ''' <summary>
    ''' Writes the pattern as the element's text, while type and number become attributes.
    ''' </summary>
    Sub Beeping(ByRef buf As String, ByVal type As String, ByVal number As String, ByVal pattern As String)


        Dim sb As New StringBuilder(buf, 65536 * 2)
        sb = sb.Append("<B")

        If type <> Nothing Then
            sb = sb.Append(" T=""")
            sb = sb.Append(type)
            sb = sb.Append("""")
        End If

        If number <> Nothing Then
            sb = sb.Append(" N=""")
            sb = sb.Append(number)
            sb = sb.Append("""")
        End If

        sb = sb.Append(">")

        If pattern <> Nothing Then
            sb = sb.Append(pattern)
        End If

        sb = sb.Append("</B>")
        buf = sb.ToString()

    End Sub

End Class
