Imports System.IO

''' <summary>
''' Starts StermApp the way a user does from its output folder: a fresh folder holding copies of
''' Global.ini and both CSV files becomes the current directory, FSC_LOG and FSC_FRAMES point to
''' fresh files in it, and the form is shown. Dispose disconnects, closes the form and restores the
''' directory and the environment.
''' </summary>
Friend Class Sterm
    Implements IDisposable

    Public ReadOnly Form As StermDemoApp_VB.StermApp
    ''' <summary>Texts of the message boxes the start opened (closed at once).</summary>
    Public ReadOnly Boxes As List(Of String)
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly oldDir As String = Environment.CurrentDirectory
    Private ReadOnly logPath As String = Path.Combine(Folder, "fsc.log")
    Private ReadOnly framesPath As String = Path.Combine(Folder, "frames.txt")

    Public Sub New(Optional ByVal withIni As Boolean = True)
        Dim shipped As String = Path.GetDirectoryName(GetType(Sterm).Assembly.Location)
        Directory.CreateDirectory(Folder)
        For Each name As String In {"Global.ini", "StockTaking.csv", "PatientCare.csv"}
            If withIni Or name <> "Global.ini" Then File.Copy(Path.Combine(shipped, name), Path.Combine(Folder, name))
        Next
        File.WriteAllText(framesPath, "")
        Environment.SetEnvironmentVariable("FSC_LOG", logPath)
        Environment.SetEnvironmentVariable("FSC_FRAMES", framesPath)
        Environment.CurrentDirectory = Folder
        Form = New StermDemoApp_VB.StermApp()
        Boxes = Ui.CloseBoxes(Sub() Form.Show())
        Application.DoEvents()
    End Sub

    Public Function Ctl(Of T As Control)(ByVal name As String) As T
        Return CType(Form.Controls(name), T)
    End Function

    Public ReadOnly Property Messages As String
        Get
            Return Ctl(Of TextBox)("textBox1").Text
        End Get
    End Property

    Public Function Log() As String
        Return If(File.Exists(logPath), File.ReadAllText(logPath), "")
    End Function

    Public Sub Connect(Optional ByVal port As String = "COM1")
        Ctl(Of ComboBox)("comboBox1").Text = port
        Ctl(Of Button)("button1").PerformClick()
    End Sub

    ''' <summary>
    ''' The terminal sends one frame; returns the log written after it once every waitFor text is
    ''' in it, or after 5 seconds.
    ''' </summary>
    Public Function Feed(ByVal frame As String, ParamArray waitFor() As String) As String
        Dim start As Integer = Log().Length
        File.AppendAllText(framesPath, frame + vbLf)
        Dim deadline As DateTime = DateTime.Now.AddSeconds(5)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Dim seen As String = Log().Substring(start)
            If waitFor.All(Function(w) seen.Contains(w)) Or DateTime.Now > deadline Then Return seen
        Loop
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Ctl(Of Button)("button2").Enabled Then Ctl(Of Button)("button2").PerformClick()
        Form.Close()
        Form.Dispose()
        Environment.CurrentDirectory = oldDir
        Environment.SetEnvironmentVariable("FSC_LOG", Nothing)
        Environment.SetEnvironmentVariable("FSC_FRAMES", Nothing)
        Directory.Delete(Folder, True)
    End Sub

End Class
