Imports System.IO
Imports System.Text
Imports StermDemoApp_VB

''' <summary>
''' The rules and error paths the jobs rest on.
''' </summary>
Public Class Rules

    ''' <summary>
    ''' The test assembly's folder, holding the shipped CSV files, which are read here without being
    ''' copied.
    ''' </summary>
    Private Shared ReadOnly Shipped As String = Path.GetDirectoryName(GetType(Rules).Assembly.Location)

    <Fact>
    Public Sub ConnectFailsOnAPortTheDeviceDoesNotAnswer()
        ' With FSC_PORT naming COM9, connecting on COM1 must fail.
        Environment.SetEnvironmentVariable("FSC_PORT", "COM9")
        Try
            Using app As New Sterm()
                app.Connect("COM1")
                Assert.Equal("Open COM failed!" + vbCrLf, app.Messages)
                Assert.True(app.Ctl(Of Button)("button1").Enabled)
                ' On failure, button1 stays enabled and decode notification is never requested.
                Assert.DoesNotContain("EnableDecodeNotify", app.Log())
            End Using
        Finally
            ' The variable is cleared even when an assert fails, so later tests connect normally.
            Environment.SetEnvironmentVariable("FSC_PORT", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A single number fills the second byte with &amp;HFF, so "13" gives {13, &amp;HFF}, while
    ''' "13,10" gives {13, 10}.
    ''' </summary>
    <Theory>
    <InlineData("13,10", 13, 10)>
    <InlineData("13", 13, &HFF)>
    Public Sub GetRecordSuffixTakesOneOrTwoNumbers(ByVal text As String, ByVal first As Byte, ByVal second As Byte)
        Using form As New StermApp()
            Dim suffix As Byte() = form.GetRecordSuffix(text)
            Assert.Equal(first, suffix(0))
            Assert.Equal(second, suffix(1))
        End Using
    End Sub

    ''' <summary>
    ''' Bytes 0–7 are zeros, 8 is the type letter and 9 the comma, so the payload starts at index
    ''' 10. For B,P002 the cut takes 5 bytes, "P002" plus the CR; GetBarcodeOrQuantity drops that
    ''' extra byte to leave "P002". An empty Q frame yields only the CR, and so an empty payload.
    ''' </summary>
    <Theory>
    <InlineData("00000000B,P002", 4, "P002")>
    <InlineData("00000000Q,", 0, "")>
    Public Sub FramePayloadIsCutFromByteTen(ByVal frame As String, ByVal length As Integer, ByVal payload As String)
        Using form As New StermApp()
            Dim cut As Byte() = form.SubByteArray(Encoding.Default.GetBytes(frame + vbCrLf), 10, length)
            Assert.Equal(length + 1, cut.Length)
            Assert.Equal(payload, Encoding.Default.GetString(form.GetBarcodeOrQuantity(cut)))
        End Using
    End Sub

    ''' <summary>
    ''' A hit returns 0 and copies the row's first four columns into param. A miss returns -1 and
    ''' fills only param(0) with the code, so the other three join as blanks.
    ''' </summary>
    <Theory>
    <InlineData("P002", 0, "P002,Notebook A5,A-02,45")>
    <InlineData("P404", -1, "P404,,,")>
    Public Sub LookupCsvCopiesTheMatchingRow(ByVal code As String, ByVal result As Integer, ByVal param As String)
        Using form As New StermApp()
            Dim info As New StermApp.PageInfo With {.param = New String(11) {}}
            Dim table As DataTable = form.ReadCSV(Path.Combine(Shipped, "StockTaking.csv"), "StockTakingTable")
            Assert.Equal(result, form.LookupCSV(table, Encoding.Default.GetBytes(code), info))
            Assert.Equal(param, String.Join(",", info.param.Take(4)))
        End Using
    End Sub

    ''' <summary>
    ''' Both slots are set for both files. The stock file takes param(3) and the patient file
    ''' param(9), each into its row's last column, leaving the rest of the file untouched.
    ''' </summary>
    <Theory>
    <InlineData("StockTaking.csv", "P003", "P003,Stapler,B-03,8", "P003,Stapler,B-03,5")>
    <InlineData("PatientCare.csv", "1003", "1003,Peter Brown,M,21,p003.bmp,Pulse,Painkiller,X-ray,Fluids,Rest,N-01", "1003,Peter Brown,M,21,p003.bmp,Pulse,Painkiller,X-ray,Fluids,Rest,N007")>
    Public Sub ModfCsvWritesTheEnteredValueIntoTheLastColumn(ByVal file As String, ByVal code As String, ByVal before As String, ByVal after As String)
        Using app As New Sterm()
            Dim info As New StermApp.PageInfo With {.param = New String(11) {}}
            ' The file name is relative and Sterm made its fresh folder current, so the copy is
            ' read and rewritten, not the shipped file.
            Dim table As DataTable = app.Form.ReadCSV(file, "Table")
            app.Form.LookupCSV(table, Encoding.Default.GetBytes(code), info)
            info.param(3) = "5"
            info.param(9) = "N007"
            Dim original As String = IO.File.ReadAllText(file, Encoding.Unicode)

            app.Form.ModfCSV(table, file, info)
            Dim bytes As Byte() = IO.File.ReadAllBytes(file)
            ' The rewritten file starts with the UTF-16 little-endian byte order mark FF FE.
            Assert.Equal({&HFF, &HFE}, bytes.Take(2).Select(Function(b) CInt(b)))
            Assert.Equal(original.Replace(before, after), Encoding.Unicode.GetString(bytes, 2, bytes.Length - 2))
            ' Reading the file back must give the same number of rows, so the rewrite adds or
            ' drops none.
            Assert.Equal(table.Rows.Count, app.Form.ReadCSV(file, "Again").Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ReadCsvReportsAShortRowAndReturnsNothing()
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllText(file, "A,B,C" + vbCrLf + "1,2", Encoding.Unicode)
        Try
            Using form As New StermApp()
                Dim table As DataTable = Nothing
                ' A data row shorter than the header makes ReadCSV show exactly one box naming
                ' IndexOutOfRangeException and return Nothing. CloseBoxes closes that box so the
                ' test cannot hang.
                Dim boxes As List(Of String) = Ui.CloseBoxes(Sub() table = form.ReadCSV(file, "Table"))
                Assert.Null(table)
                Assert.Contains("IndexOutOfRangeException", Assert.Single(boxes))
            End Using
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub ReadCsvSkipsABlankLineAndKeepsTheRowsAfterIt()
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllText(file, "A,B" + vbCrLf + "1,2" + vbCrLf + vbCrLf + "3,4", Encoding.Unicode)
        Try
            Using form As New StermApp()
                Dim table As DataTable = form.ReadCSV(file, "Table")
                ' The header is not a row, and the blank line is skipped without ending the read.
                Assert.Equal({"1,2", "3,4"}, table.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(",", r.ItemArray)))
            End Using
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Theory>
    <InlineData("Patient Care Information", ScriptGenerator.Left, " Patient Care Inf  ormation         ")>
    <InlineData("Patient Care Information", ScriptGenerator.Center, " Patient Care Inf      ormation     ")>
    <InlineData("Patient Care Information", ScriptGenerator.Right, " Patient Care Inf          ormation ")>
    <InlineData("Dépôt réservé", ScriptGenerator.Left, " Dépôt réservé    ")>
    Public Sub TextAlignmentWrapsIntoPaddedRowsOf18(ByVal text As String, ByVal align As Integer, ByVal rows As String)
        ' Text is cut into 16-character pieces, ignoring word breaks; each row gets a leading
        ' space and padding up to 18 characters. For "ormation", the 10 spare columns go 1/9 when
        ' left-aligned, 5/5 when centred and 9/1 when right-aligned. Accented letters count as one
        ' character each.
        Assert.Equal(rows, New ScriptGenerator().TextAlignment(text, align))
    End Sub

    <Theory>
    <InlineData("D:", "Notebook A5", "Notebook A5")>
    <InlineData(Nothing, "Notebook A5", "Notebook A5")>
    <InlineData("Name:", "Alexandra Catherine Whitfield", "Alexandra Cat     herine Whitfi     eld")>
    Public Sub ListAlignmentWrapsBesideTheCaption(ByVal caption As String, ByVal content As String, ByVal rows As String)
        ' Content that fits beside the caption comes back unchanged. For "Name:" the pieces are 13
        ' characters long, and the gaps between them are five spaces, the caption's width.
        Assert.Equal(rows, New ScriptGenerator().ListAlignment(caption, content))
    End Sub

End Class
