' Runs a page-by-page dialogue with a device on a serial port. button1 connects and registers
' RecvDataFromSocketCallBack for incoming frames. The command letter at byte 8 of each frame
' either changes the record suffix or advances a page state machine held in g_APChoose, and the
' page for each state is produced through calls on CP with Page_Info. Two CSV tables named in
' Global.ini are loaded at start-up into CSV01 and CSV02; scanned payloads are looked up in them,
' and ModfCSV rewrites a table whole when a value is confirmed. Any change to RecordSuffix is
' followed by re-registering through DelegateMethod on the UI thread, so the parser and the
' registered option word stay in step.
Imports System.IO
Imports System.Text

Partial Public Class StermApp : Inherits Form

    '#########################################################
    Public Const IMAGE_FIX As Integer = 7 + 3 + 2 + 8
    Public Const SOffSet As Integer = 8
    ''' <summary>
    ''' Resolved against the executable's folder by ReadInitFile, not against the current directory.
    ''' </summary>
    Public Const INI_FILE_NAME As String = "Global.ini"
    '#########################################################
    Private hConnect As Integer
    Private is_connect As Integer
    ''' <summary>
    ''' Shared by the CP page calls, LookupCSV and ModfCSV. param is sized to twelve slots in
    ''' StermApp_Load, index is the menu selection (1 or 2), and Codepage follows comboBox3.
    ''' </summary>
    Private Page_Info As PageInfo
    Private g_IniDtata As Tag_IniData
    ''' <summary>
    ''' Page state of the dialogue: 0 after the welcome page, 1 on the menu, 11-15 and 131 for the
    ''' CSV01 flow, and 21-25, 245 and 247 for the CSV02 flow; each received frame is read according
    ''' to it and usually moves it on.
    ''' </summary>
    Private g_APChoose As Integer
    Private CP As New CreatePage
    ''' <summary>
    ''' Loaded once at start-up. ModfCSV edits rows in this same table before writing it out, so the
    ''' in-memory copy stays equal to the file.
    ''' </summary>
    Private CSV01 As DataTable
    Private CSV02 As DataTable
    ''' <summary>
    ''' Option word for EnableDecodeNotify: the low byte holds the fixed flags &amp;H1 Or &amp;H20,
    ''' bits 16-23 the first suffix byte and bits 24-31 the second.
    ''' </summary>
    Private OP As UInt32
    ''' <summary>
    ''' Held in a field so the delegate handed to EnableDecodeNotify stays referenced for as long as
    ''' that registration lasts; replaced at each re-registration.
    ''' </summary>
    Private myCallBack As DelegateNotifyCallBack
    ''' <summary>
    ''' Its size, 256, is passed alongside it at every EnableDecodeNotify call, so both must change
    ''' together.
    ''' </summary>
    Private UnmanagedPointerBuf As IntPtr = System.Runtime.InteropServices.Marshal.AllocHGlobal(256)
    ' CR LF until an R frame sets another suffix, the same default OP registers at connect.
    Private RecordSuffix As Byte() = New Byte() {&HD, &HA}

    ''' <summary>
    ''' ImagePath is overwritten in StermApp_Load with the Image folder beside the executable, so
    ''' the INI's IMAGEPATH only has to be non-empty for ReadInitFile to accept the file.
    ''' </summary>
    Structure Tag_IniData
        Dim NetProt As String
        Dim CSVName01 As String
        Dim CSVName02 As String
        Dim ImagePath As String
    End Structure

    ''' <summary>
    ''' After a successful LookupCSV, param holds the found row's columns by position; param(3) and
    ''' param(9) also carry the values entered in the CSV01 and CSV02 flows.
    ''' </summary>
    Public Structure PageInfo
        Public index As Integer
        Public imagepath As String
        Public param() As String
        Public Codepage As String
    End Structure
    ''' <summary>
    ''' Matches DelegateMethod so BeginInvoke can queue it with the new suffix bytes as its one
    ''' argument.
    ''' </summary>
    Public Delegate Sub InvokeDelegate(ByVal rs As Byte())


    Private Sub button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button1.Click

        Dim last_err As Integer = 0
        Try
            If comboBox1.Text <> "" Then
                ' SearchCOMA gets the port name and comboBox2's text joined by a colon; an
                ' exception is shown in textBox1 and leaves the buttons as they were.
                hConnect = SearchCOMA(comboBox1.Text + ":" + comboBox2.Text)
            Else
                Return
            End If
        Catch ex As Exception
            textBox1.AppendText(ex.ToString() + vbCrLf)
            Return
        End Try
        ' Only a zero error code counts as success; only then are the buttons swapped and
        ' notifications registered.
        last_err = GetLastErrorCode(hConnect)
        If last_err = 0 Then
            textBox1.AppendText("Connected!" + vbCrLf)
            button1.Enabled = False
            button2.Enabled = True
            ' Built for the default CR LF suffix: &H21 Or (&HD << 16) Or (&HA << 24) = &H0A0D0021,
            ' matching RecordSuffix's starting value.
            OP = CUInt(&H1) Or CUInt(&H20) Or (CUInt(&HD) << 16) Or (CUInt(&HA) << 24)
            myCallBack = New DelegateNotifyCallBack(AddressOf Me.RecvDataFromSocketCallBack)
            EnableDecodeNotify(hConnect, IntPtr.Zero, OP, UnmanagedPointerBuf, 256, myCallBack)
        Else
            textBox1.AppendText("Open COM failed!" + vbCrLf)
        End If

    End Sub

    Private Sub StermApp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GetComList(comboBox1)
        ' Gives param twelve slots (0-11) before any frame can arrive; LookupCSV copies columns
        ' into it by index, so the CSV tables must have at most twelve columns.
        ReDim Page_Info.param(11)
        If comboBox1.Items.Count <> 0 Then
            comboBox1.SelectedIndex = 0
        Else
            comboBox1.Text = ""
        End If

        comboBox2.SelectedIndex = 0
        comboBox3.SelectedIndex = 0
        button2.Enabled = False
        is_connect = 0

        ' A non-zero result means Global.ini wasn't beside the executable; loading goes on, and
        ' the CSV check below then fails because the names are unset.
        Dim val As Integer = ReadInitFile(INI_FILE_NAME, g_IniDtata)
        If val <> 0 Then
            textBox1.AppendText("Open Init file falid !" + vbCrLf)
            textBox1.AppendText("Please exit application !" + vbCrLf)
        End If

        ' Both files must exist for either to load; otherwise CSV01 and CSV02 stay Nothing.
        If IO.File.Exists(g_IniDtata.CSVName01) And IO.File.Exists(g_IniDtata.CSVName02) Then
            CSV01 = ReadCSV(g_IniDtata.CSVName01, "StockTakingTable")
            CSV02 = ReadCSV(g_IniDtata.CSVName02, "PatientCareTable")
        Else
            textBox1.AppendText("Open CSV file falid !" + vbCrLf)
            textBox1.AppendText("Please exit application !" + vbCrLf)
        End If

        ' The image folder is the executable's folder plus Image\, which replaces any IMAGEPATH
        ' read from the INI; it is copied into Page_Info for the page calls.
        Dim CurrentPath As String = Application.ExecutablePath
        g_IniDtata.ImagePath = CurrentPath.Substring(0, CurrentPath.LastIndexOf("\") + 1) + "Image\"
        Page_Info.imagepath = g_IniDtata.ImagePath
    End Sub

    ''' <summary>
    ''' Refills the list from the ports the system reports; called at load and on every drop-down,
    ''' so ports attached later still appear.
    ''' </summary>
    Public Sub GetComList(ByVal CB_COM As ComboBox)
        Dim m_MyCom As String
        CB_COM.Items.Clear()
        For Each m_MyCom In System.IO.Ports.SerialPort.GetPortNames()
            CB_COM.Items.Add(m_MyCom)
        Next m_MyCom
    End Sub
    ''' <summary>
    ''' Parses one frame from the unmanaged buffer: bytes 0-7 aren't interpreted, byte 8 is the
    ''' command letter in either case, and the payload runs from byte 10 up to the record suffix.
    ''' </summary>
    Public Sub RecvDataFromSocketCallBack(ByVal ptr_Buf As IntPtr, ByVal len As Integer)
        Dim nSize As Integer = 0
        Dim ch As Byte = 0
        ' Frames of 8 bytes or fewer are dropped, because byte 8 is needed to choose the case.
        If len <= 8 Then
            Return
        End If
        Dim buf(len - 1) As Byte

        ' Copies the frame out while keeping in nSize the distance from the last byte equal to the
        ' first suffix byte to the end; with no such byte, nSize stays 0 and the payload runs to
        ' the end.
        For i As Integer = 0 To len - 1
            buf(i) = System.Runtime.InteropServices.Marshal.ReadByte(ptr_Buf, i)
            If buf(i) = RecordSuffix(0) Then
                nSize = len - i
            End If
        Next

        ' The payload length is that last suffix index minus 10. For len = 20 with CR at 18, nSize
        ' = 2, the bound is 7 and the arrays hold 8 bytes for indexes 10-17; Math.Max keeps the
        ' bound at -1 (an empty array) for 9- or 10-byte frames.
        Dim payloadUpper As Integer = Math.Max(len - nSize - 11, -1)
        Dim bar_buf(payloadUpper) As Byte
        Dim recv_buf(payloadUpper) As Byte
        ' The whole frame as text in the system default encoding, searched only in R frames.
        Dim check As [String] = System.Text.Encoding.Default.GetString(buf)
        ' R frame: the ';'-separated part containing RS gives the new suffix, so RS=13,10 yields
        ' bytes 13 and 10. Registration is redone on the UI thread, and the dialogue restarts at
        ' the welcome page in state 0.
        If (buf(8) = AscW("R"c)) Or ((buf(8) = AscW("r"c))) Then

            Dim tmp() As String = check.Split(New Char() {";"c})
            For i As Integer = 0 To tmp.Length - 1
                If tmp(i).IndexOf("RS") <> -1 Then
                    RecordSuffix = GetRecordSuffix(tmp(i).Substring(tmp(i).IndexOf("=") + 1))
                    Me.BeginInvoke(New InvokeDelegate(AddressOf DelegateMethod), New Object() {RecordSuffix})
                    CP.CreatePage_Welcome(Page_Info)
                    g_APChoose = 0
                End If
            Next

        ElseIf (buf(8) = AscW("B"c)) Or ((buf(8) = AscW("b"c))) Then

            ' SubByteArray returns one byte more than asked for and GetBarcodeOrQuantity drops the
            ' last byte, so together they yield exactly the payload bytes.
            bar_buf = SubByteArray(buf, 10, bar_buf.Length())
            Dim bar_quant As Byte() = GetBarcodeOrQuantity(bar_buf)
            Dim Read_value As [String] = System.Text.Encoding.Default.GetString(bar_quant)

            ' A B payload is a lookup key in states 11 and 21 and a stored value in 245; in any
            ' other state the empty page is shown and the state is left unchanged.
            Select Case g_APChoose
                Case 11
                    ' LookupCSV returns 0 on a match and -1 on no match. As a condition 0 is
                    ' False, so the Else branch is the found path (state 131) and state 12 is the
                    ' no-match page.
                    Dim i As Integer = LookupCSV(CSV01, bar_quant, Page_Info)
                    If (i) Then
                        CP.CreatePage_AP1_Page2(Page_Info)
                        g_APChoose = 12
                    Else
                        CP.CreatePage_AP1_Page3_1(Page_Info)
                        g_APChoose = 131
                    End If
                Case 21
                    ' Same reading: -1 (no match in CSV02) leads to state 23, a match to state 22.
                    Dim i As Integer = LookupCSV(CSV02, bar_quant, Page_Info)
                    If (i) Then
                        CP.CreatePage_AP2_Page3(Page_Info)
                        g_APChoose = 23
                    Else
                        CP.CreatePage_AP2_Page2(Page_Info)
                        g_APChoose = 22
                    End If
                Case 245
                    ' param(9) is the value ModfCSV later writes into CSV02's last column.
                    Page_Info.param(9) = Read_value
                    CP.CreatePage_AP2_Page4_7(Page_Info)
                    g_APChoose = 247
                Case Else
                    CP.CreatePage_Empty(Page_Info)
            End Select
        ElseIf buf(8) = AscW("Q"c) Or buf(8) = AscW("q"c) Then

            recv_buf = SubByteArray(buf, 10, recv_buf.Length())
            Dim bar_quant As Byte() = GetBarcodeOrQuantity(recv_buf)
            Dim Read_value As [String] = System.Text.Encoding.Default.GetString(bar_quant)
            ' Q payloads are taken only in state 13; the value becomes param(3), which is written
            ' into CSV01 once confirmed in state 14.
            Select Case g_APChoose
                Case 13
                    Page_Info.param(3) = Read_value
                    CP.CreatePage_AP1_Page4(Page_Info)
                    g_APChoose = 14
                Case Else
                    CP.CreatePage_Empty(Page_Info)
            End Select

        ElseIf buf(8) = AscW("P"c) Or buf(8) = AscW("p"c) Then

            recv_buf = SubByteArray(buf, 10, recv_buf.Length())
            Dim bar_quant As Byte() = GetBarcodeOrQuantity(recv_buf)
            Dim Read_value As [String] = System.Text.Encoding.Default.GetString(bar_quant)
            ' A P payload is accepted in every state that takes a B or Q payload and is handled
            ' exactly as there.
            Select Case g_APChoose
                Case 11
                    Dim i As Integer = LookupCSV(CSV01, bar_quant, Page_Info)
                    If (i) Then
                        CP.CreatePage_AP1_Page2(Page_Info)
                        g_APChoose = 12
                    Else
                        CP.CreatePage_AP1_Page3_1(Page_Info)
                        g_APChoose = 131
                    End If
                Case 13
                    Page_Info.param(3) = Read_value
                    CP.CreatePage_AP1_Page4(Page_Info)
                    g_APChoose = 14
                Case 21
                    Dim i As Integer = LookupCSV(CSV02, bar_quant, Page_Info)
                    If (i) Then
                        CP.CreatePage_AP2_Page3(Page_Info)
                        g_APChoose = 23
                    Else
                        CP.CreatePage_AP2_Page2(Page_Info)
                        g_APChoose = 22
                    End If

                Case 245
                    Page_Info.param(9) = Read_value
                    CP.CreatePage_AP2_Page4_7(Page_Info)
                    g_APChoose = 247
                Case Else
                    CP.CreatePage_Empty(Page_Info)
            End Select

        ElseIf (buf(8) = AscW("K"c)) Or (buf(8) = AscW("k"c)) Then
            ' buf.Length equals len, so a K frame with no byte 10 is dropped without changing
            ' state.
            If buf.Length <= 10 Then
                Return
            End If
            ch = buf(10)
            Select Case g_APChoose
                ' Any key on the welcome page opens the menu with the first entry selected.
                Case 0
                    Page_Info.index = 1
                    CP.CreatePage_Menu(Page_Info)
                    g_APChoose = 1
                Case 1
                    ' On the menu, L opens the flow for the selected entry, U and D move the
                    ' selection, and any other key shows the empty page.
                    If ch = AscW("L"c) Then
                        If Page_Info.index = 1 Then
                            CP.CreatePage_AP1_Page1(Page_Info)
                            g_APChoose = 11
                        ElseIf Page_Info.index = 2 Then
                            CP.CreatePage_AP2_Page1(Page_Info)
                            g_APChoose = 21
                        End If
                    ElseIf ch = AscW("U"c) Then
                        ' Up from entry 1 wraps to 2, and Down from 2 wraps to 1, so index stays 1
                        ' or 2.
                        If Page_Info.index <> 1 Then
                            Page_Info.index = Page_Info.index - 1
                        Else
                            Page_Info.index = 2
                        End If
                        CP.CreatePage_Menu(Page_Info)
                        g_APChoose = 1
                    ElseIf ch = AscW("D"c) Then
                        If Page_Info.index <> 2 Then
                            Page_Info.index = Page_Info.index + 1
                        Else
                            Page_Info.index = 1
                        End If
                        CP.CreatePage_Menu(Page_Info)
                        g_APChoose = 1
                    Else
                        CP.CreatePage_Empty(Page_Info)

                    End If
                Case 11
                    If ch = AscW("R"c) Then
                        CP.CreatePage_Menu(Page_Info)
                        g_APChoose = 1
                    Else
                        CP.CreatePage_Empty(Page_Info)
                    End If
                Case 21
                    If ch = AscW("R"c) Then
                        CP.CreatePage_Menu(Page_Info)
                        g_APChoose = 1
                    Else
                        CP.CreatePage_Empty(Page_Info)
                    End If
                ' Pages 12 and 23 go back to their scan page on any key.
                Case 12
                    CP.CreatePage_AP1_Page1(Page_Info)
                    g_APChoose = 11
                Case 13
                    If ch = AscW("R"c) Then
                        CP.CreatePage_AP1_Page1(Page_Info)
                        g_APChoose = 11
                    Else
                        CP.CreatePage_Empty(Page_Info)
                    End If
                ' R clears param(3) before returning to the scan page; L goes on to entry of the
                ' CSV01 value.
                Case 131
                    If ch = AscW("R"c) Then
                        CP.CreatePage_AP1_Page1(Page_Info)
                        g_APChoose = 11
                        Page_Info.param(3) = ""
                    ElseIf ch = AscW("L"c) Then
                        CP.CreatePage_AP1_Page3(Page_Info)
                        g_APChoose = 13
                    Else
                        CP.CreatePage_Empty(Page_Info)
                    End If
                ' L confirms: ModfCSV writes param(3) into the matching CSV01 row and rewrites the
                ' file before the next page is shown.
                Case 14
                    If ch = AscW("R"c) Then
                        CP.CreatePage_AP1_Page3(Page_Info)
                        g_APChoose = 13
                        Page_Info.param(3) = ""
                    ElseIf ch = AscW("L"c) Then
                        ModfCSV(CSV01, g_IniDtata.CSVName01, Page_Info)
                        CP.CreatePage_AP1_Page5(Page_Info)
                        g_APChoose = 15
                    Else
                        CP.CreatePage_Empty(Page_Info)
                    End If
                Case 15
                    If ch = AscW("R"c) Then
                        CP.CreatePage_AP1_Page3(Page_Info)
                        g_APChoose = 13
                        Page_Info.param(3) = ""
                    ElseIf ch = AscW("L"c) Then
                        CP.CreatePage_AP1_Page1(Page_Info)
                        g_APChoose = 11
                    Else
                        CP.CreatePage_Empty(Page_Info)
                    End If
                Case 23
                    CP.CreatePage_AP2_Page1(Page_Info)
                    g_APChoose = 21
                Case 22
                    If ch = AscW("R"c) Then
                        CP.CreatePage_AP2_Page1(Page_Info)
                        g_APChoose = 21
                        Page_Info.param(3) = ""
                    ElseIf ch = AscW("L"c) Then
                        CP.CreatePage_AP2_Page4(Page_Info)
                        g_APChoose = 24
                    Else
                        CP.CreatePage_Empty(Page_Info)
                    End If
                Case 24
                    If ch = AscW("R"c) Then
                        CP.CreatePage_AP2_Page2(Page_Info)
                        g_APChoose = 22
                    ElseIf ch = AscW("L"c) Then
                        CP.CreatePage_AP2_Page4_5(Page_Info)
                        g_APChoose = 245
                    Else
                        CP.CreatePage_Empty(Page_Info)
                    End If

                Case 245
                    If ch = AscW("R"c) Then
                        CP.CreatePage_AP2_Page4(Page_Info)
                        g_APChoose = 24
                    Else
                        CP.CreatePage_Empty(Page_Info)
                    End If
                ' L confirms: CSV02 is rewritten with param(9) in the last column of the row keyed
                ' by param(0).
                Case 247
                    If ch = AscW("R"c) Then
                        CP.CreatePage_AP2_Page4_5(Page_Info)
                        g_APChoose = 245
                    ElseIf ch = AscW("L"c) Then
                        ModfCSV(CSV02, g_IniDtata.CSVName02, Page_Info)
                        CP.CreatePage_AP2_Page5(Page_Info)
                        g_APChoose = 25
                    Else
                        CP.CreatePage_Empty(Page_Info)
                    End If
                Case 25
                    If ch = AscW("R"c) Then
                        CP.CreatePage_AP2_Page4_5(Page_Info)
                        g_APChoose = 245
                    ElseIf ch = AscW("L"c) Then
                        CP.CreatePage_AP2_Page1(Page_Info)
                        g_APChoose = 21
                    Else
                        CP.CreatePage_Empty(Page_Info)
                    End If

                Case Else

                    CP.CreatePage_Empty(Page_Info)

            End Select
        ElseIf buf(8) = AscW("E"c) Or buf(8) = AscW("e"c) Then

            RecordSuffix(0) = &HD
            RecordSuffix(1) = &HA
            BeginInvoke(New InvokeDelegate(AddressOf DelegateMethod), New Object() {RecordSuffix})
        Else


        End If
    End Sub

    ''' <summary>
    ''' Rebuilds OP from the suffix bytes and registers the callback again with the same buffer.
    ''' With a single-number suffix the second byte is &amp;HFF, so 13 alone gives OP =
    ''' &amp;HFF0D0021.
    ''' </summary>
    Public Sub DelegateMethod(ByVal rs As Byte())
        OP = CUInt(&H1) Or CUInt(&H20) Or (CUInt(rs(0)) << 16) Or (CUInt(rs(1)) << 24)
        myCallBack = New DelegateNotifyCallBack(AddressOf Me.RecvDataFromSocketCallBack)
        EnableDecodeNotify(hConnect, IntPtr.Zero, OP, UnmanagedPointerBuf, 256, myCallBack)
    End Sub

    ''' <summary>
    ''' Copies all but the last byte; it pairs with SubByteArray, whose extra trailing zero it
    ''' removes.
    ''' </summary>
    Public Function GetBarcodeOrQuantity(ByVal data As Byte()) As Byte()


        Dim tmp_buf(data.Length() - 2) As Byte
        For i As Integer = 0 To tmp_buf.Length() - 1
            tmp_buf(i) = data(i)
        Next
        Return tmp_buf

    End Function


    ''' <summary>
    ''' Copies length bytes from src starting at begin into an array of length + 1, so the last
    ''' element stays 0; a length of 0 gives a single zero byte.
    ''' </summary>
    Public Function SubByteArray(ByVal src As Byte(), ByVal begin As Integer, ByVal length As Integer) As Byte()
        Dim tmp_buf(length) As Byte
        Dim i As Integer = 0
        Dim J As Integer = begin
        While J <= begin + length - 1
            tmp_buf(i) = src(J)
            i = i + 1
            J = J + 1
        End While

        Return tmp_buf

    End Function

    ''' <summary>
    ''' Parses the text after RS=: "13,10" gives 13 and 10, and "13" gives 13 and &amp;HFF. Only the
    ''' first two comma parts count. A non-number makes Integer.Parse throw, and a number outside
    ''' 0-255 makes Convert.ToByte throw. Only elements 0 and 1 are read by DelegateMethod.
    ''' </summary>
    Public Function GetRecordSuffix(ByVal str As String) As Byte()
        Dim tmp_buf(2) As Byte
        Dim b_comma As Boolean = False
        Dim sp_text() As Char
        sp_text = str.ToCharArray()
        For i As Integer = 0 To sp_text.Length() - 1
            If sp_text(i) = "," Then
                b_comma = True
                Dim Res() As String = str.Split(New Char() {","c})
                tmp_buf(0) = Convert.ToByte(Integer.Parse(Res(0)))
                tmp_buf(1) = Convert.ToByte(Integer.Parse(Res(1)))
            End If
        Next
        If b_comma = False Then
            tmp_buf(0) = Convert.ToByte(Integer.Parse(str))
            tmp_buf(1) = &HFF
        End If
        Return tmp_buf


    End Function


    ''' <summary>
    ''' Returns -1 when the file isn't beside the executable, and 0 otherwise, even when a key is
    ''' empty; in that case the message is shown and ptIni keeps its earlier values.
    ''' </summary>
    Public Function ReadInitFile(ByVal FileName As String, ByRef ptIni As Tag_IniData) As Integer
        Dim CurrentPath As String = Application.ExecutablePath
        FileName = CurrentPath.Substring(0, CurrentPath.LastIndexOf("\") + 1) + FileName
        If File.Exists(FileName) Then
            ' Absolute on Windows and left unchanged; elsewhere the folder above is empty, so the
            ' name is made absolute against the current directory, as File.Exists checked it.
            FileName = Path.GetFullPath(FileName)
            Dim csvName01 As StringBuilder = New StringBuilder(255)
            Dim csvName02 As StringBuilder = New StringBuilder(255)
            Dim imagePath As StringBuilder = New StringBuilder(255)
            ' GetPrivateProfileString gives the empty default for a missing key, which is what the
            ' non-empty test below detects; values are limited to the 255-character buffers.
            GetPrivateProfileString("Section", "CSVNAME1", "", csvName01, 255, FileName)
            GetPrivateProfileString("Section", "CSVNAME2", "", csvName02, 255, FileName)
            GetPrivateProfileString("Section", "IMAGEPATH", "", imagePath, 255, FileName)
            If (csvName01.ToString() <> "") And (csvName02.ToString() <> "") And (imagePath.ToString() <> "") Then
                ptIni.CSVName01 = csvName01.ToString()
                ptIni.CSVName02 = csvName02.ToString()
                ptIni.ImagePath = imagePath.ToString()
            Else
                textBox1.AppendText("Can't find the value!")
            End If
        Else
            Return -1
        End If
        Return 0
    End Function
    ''' <summary>
    ''' The first non-blank line names the columns, and each later line becomes a row split on plain
    ''' commas, so fields can't hold commas. Extra fields are ignored. A row with fewer fields than
    ''' the header throws, and the handler shows the error and returns Nothing. Encoding.Unicode
    ''' matches what ModfCSV writes.
    ''' </summary>
    Public Function ReadCSV(ByVal path As String, ByVal TableName As String) As DataTable
        If Not File.Exists(path) Then
            textBox1.AppendText("File does not exist:" + vbCrLf + path + "No File")
            Return Nothing
        End If
        Dim prev_count As Integer = 0
        Dim is_Col_row As Boolean = True
        Dim NewFs As FileStream = New FileStream(path, FileMode.Open, FileAccess.Read)
        Dim NewSr As New StreamReader(NewFs, System.Text.Encoding.Unicode)
        Dim dt As DataTable = New DataTable(TableName)
        Dim dc As DataColumn = New DataColumn
        Dim str As String = Nothing
        Dim out_loop As Boolean = True
        Try
            While out_loop
                str = NewSr.ReadLine()
                ' Only end of file (Nothing) ends the read; a blank line is skipped, so rows
                ' after it are still loaded.
                If str IsNot Nothing Then
                    If str = "" Then Continue While

                    Dim strValues() As String = str.Split(New Char() {","c})
                    If is_Col_row Then
                        is_Col_row = False
                        prev_count = strValues.Length()
                        For i As Integer = 0 To prev_count - 1
                            dc = New DataColumn(strValues(i))
                            dt.Columns.Add(dc)
                        Next
                    Else
                        Dim dr As DataRow = dt.NewRow()
                        For i As Integer = 0 To prev_count - 1
                            If Not Convert.IsDBNull(strValues(i)) Then
                                dr(i) = strValues(i)
                            Else
                                dr(i) = " "
                            End If
                        Next
                        dt.Rows.Add(dr)

                    End If
                Else
                    out_loop = False

                End If
            End While
            NewSr.Close()
            NewFs.Close()
            Return dt
        Catch ex As Exception
            NewSr.Close()
            textBox1.AppendText(ex.ToString())
            MessageBox.Show(ex.ToString())
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Compares the decoded text with column 0 of each row in order and stops at the first match,
    ''' copying every column into param by position. On no match, param(0) takes the decoded text
    ''' and the other slots keep their earlier contents.
    ''' </summary>
    Public Function LookupCSV(ByVal dt As DataTable, ByVal data As Byte(), ByRef Page_Info As PageInfo) As Integer
        Dim Read_value As String = System.Text.Encoding.Default.GetString(data)
        Dim is_exist As Boolean = False
        Dim container(dt.Columns.Count() - 1) As String
        Dim count As Integer
        For Each dc As DataColumn In dt.Columns
            container(count) = dc.ColumnName
            count = count + 1
        Next

        For Each dr As DataRow In dt.Rows
            If dr(0).ToString() = Read_value.ToString() Then
                Page_Info.param(0) = dr(0).ToString()
                For i As Integer = 0 To dt.Columns.Count - 1
                    Page_Info.param(i) = dr(i).ToString()
                Next
                is_exist = True
            End If
            If is_exist Then
                Exit For
            End If
        Next
        If is_exist = False Then
            Page_Info.param(0) = Read_value
            Return -1
        End If

        Return 0
    End Function

    ''' <summary>
    ''' FileMode.Create empties the file as soon as it opens, before the table is written back.
    ''' Which slot is written is chosen by matching path against the two INI names: param(3) for
    ''' CSVName01 and param(9) for CSVName02, into the last column of every row whose first column
    ''' equals param(0).
    ''' </summary>
    Public Function ModfCSV(ByVal dt As DataTable, ByVal path As String, ByRef Page_Info As PageInfo) As Integer
        Dim sb As New StringBuilder
        Dim col_num As Integer = dt.Columns.Count()
        Dim key_value As String = Page_Info.param(0)

        Dim NewFs As FileStream = New FileStream(path, FileMode.Create, FileAccess.Write)
        Dim NewSr As New StreamWriter(NewFs, System.Text.Encoding.Unicode)

        If path = g_IniDtata.CSVName01 Then
            For Each dr As DataRow In dt.Rows
                If (dr(0) = key_value) Then
                    dr(col_num - 1) = Page_Info.param(3)
                End If
            Next
        ElseIf path = g_IniDtata.CSVName02 Then
            For Each dr As DataRow In dt.Rows
                If (dr(0) = key_value) Then
                    dr(col_num - 1) = Page_Info.param(9)
                End If
            Next
        End If

        ' Header line first, then each row, every line ending in CRLF and using the same comma
        ' layout that ReadCSV splits.
        For i As Integer = 0 To dt.Columns.Count - 1
            sb.Append(dt.Columns(i).ColumnName)
            If (i = dt.Columns.Count - 1) Then
                sb.Append(vbCrLf)
            Else
                sb.Append(",")
            End If
        Next

        For Each drView As DataRowView In dt.DefaultView
            For i As Integer = 0 To col_num - 1
                sb.Append(drView(i).ToString())
                If (i + 1 <> col_num) Then sb.Append(",")
            Next
            sb.Append(vbCrLf)
        Next

        ' Drops the final CRLF so the file ends on the last row: "a,b" CRLF "1,2" CRLF becomes
        ' "a,b" CRLF "1,2". With no rows, the header alone remains.
        sb.Remove(sb.Length() - 2, 2)
        NewSr.Write(sb.ToString())
        NewSr.Close()
        NewFs.Close()
        Return 0
    End Function

    ''' <summary>
    ''' Keeps the first three characters when the fourth is a space and the first four otherwise, so
    ''' "ABC x" gives "ABC" and "ABCD x" gives "ABCD"; text shorter than four characters makes the
    ''' index throw.
    ''' </summary>
    Private Function CodePageStr(ByVal text As String) As String
        Dim sp_text() As Char
        sp_text = text.ToCharArray()
        If sp_text(3) = " " Then
            Return text.Substring(0, 3)
        Else
            Return text.Substring(0, 4)
        End If

    End Function

    ''' <summary>
    ''' Also fires when StermApp_Load sets SelectedIndex to 0, so Codepage has a value before any
    ''' connection.
    ''' </summary>
    Private Sub comboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBox3.SelectedIndexChanged
        If comboBox3.Text <> "" Then
            Page_Info.Codepage = CodePageStr(comboBox3.Text)
        End If
    End Sub

    Private Sub button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button2.Click
        Try
            ' QuitPage is sent while the connection is still open and only then is it closed;
            ' nothing happens when IfConnected reports no connection.
            If IfConnected(hConnect) Then
                CP.QuitPage(Page_Info)
                Disconnect(hConnect)
                textBox1.AppendText("Disconnected!" + vbCrLf)
                button1.Enabled = True
                button2.Enabled = False
            End If

        Catch ex As Exception

            textBox1.AppendText(ex.ToString() + vbCrLf)

        End Try
    End Sub

    Private Sub ComboBox1_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBox1.DropDown
        GetComList(comboBox1)
    End Sub

    Private Sub ComboBox1_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBox1.DropDownClosed
        If comboBox1.Text = "" Then
            comboBox1.Text = ""
        End If
    End Sub

    Private Sub StermApp_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Runs whether or not a connection is open.
        CP.QuitPage(Page_Info)
        ' Disconnecting first stops the notification that writes into the buffer handed to
        ' EnableDecodeNotify; the buffer is released only here, when the form closes.
        If IfConnected(hConnect) Then Disconnect(hConnect)
        System.Runtime.InteropServices.Marshal.FreeHGlobal(UnmanagedPointerBuf)
    End Sub

End Class
