Imports System.IO
Imports System.Text

''' <summary>
''' One test per job of 002, each from a fresh start with the stand-in device under it: frames go
''' in through FSC_FRAMES, the pages sent come back in FSC_LOG.
''' </summary>
Public Class Jobs

    ''' <summary>
    ''' Runs once with Global.ini copied into the fresh folder and once without it. Without the
    ''' file, the message text must begin with the given text.
    ''' </summary>
    <Theory>
    <InlineData(True, "")>
    <InlineData(False, "Open Init file falid !")>
    Public Sub StartListsPortsAndCodePagesAndReadsGlobalIni(ByVal withIni As Boolean, ByVal message As String)
        Using app As New Sterm(withIni)
            Assert.Equal("STerm Demo Application", app.Form.Text)
            ' The first combo box must list exactly the port names the system reports, in the same
            ' order.
            Assert.Equal(IO.Ports.SerialPort.GetPortNames(), app.Ctl(Of ComboBox)("comboBox1").Items.Cast(Of String)())
            Assert.Equal("115200", app.Ctl(Of ComboBox)("comboBox2").Text)
            Assert.Equal(3, app.Ctl(Of ComboBox)("comboBox3").Items.Count)
            Assert.Equal(" 437  United States", app.Ctl(Of ComboBox)("comboBox3").Text)
            ' Boxes holds the texts of message boxes closed while the form was shown, so an empty
            ' list means the start raised none.
            Assert.Empty(app.Boxes)
            Assert.StartsWith(message, app.Messages)
            ' StartsWith passes for any text when the prefix is empty, so the run with the ini
            ' file checks separately that no message was written at all.
            If message = "" Then Assert.Equal("", app.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectAndDisconnect()
        Using app As New Sterm()
            app.Connect("COM3")
            Assert.Equal("Connected!" + vbCrLf, app.Messages)
            ' The handle is matched loosely with \d+. The port search must report LastError 0
            ' before decode notification is enabled.
            Assert.Matches("SearchCOMA h=\d+ ret=\d+ LastError=0 Port=COM3 Baud=115200", app.Log())
            Assert.Matches("EnableDecodeNotify h=\d+ ret=1 .*Option=0x0A0D0021", app.Log())
            ' While a connection is open, button1 stays disabled.
            Assert.False(app.Ctl(Of Button)("button1").Enabled)

            app.Ctl(Of Button)("button2").PerformClick()
            ' On disconnect, a 36-byte document with QT="1" goes out on handle 0 just before
            ' Disconnect. The \n in the pattern requires the two log entries on consecutive lines.
            Assert.Matches("SendSTermData h=0 ret=1 DataLen=36 Data=<Doc QT=""1""></Doc>\nDisconnect h=\d+ ret=1", app.Log())
            Assert.EndsWith("Disconnected!" + vbCrLf, app.Messages)
            Assert.True(app.Ctl(Of Button)("button1").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TerminalSession()
        Using app As New Sterm()
            app.Connect()
            ' Feed returns only the log written after this frame. An R frame with suffix 13,10
            ' draws the welcome page and enables decode notification again, with the suffix bytes
            ' in the option as 0x0A0D.
            Dim page As String = app.Feed("00000000R;RS=13,10;", "SendSTermData", "EnableDecodeNotify")
            Assert.Contains("Option=0x0A0D0021", page)
            Assert.Contains(">Image\welcome.bmp</I>", page)
            ' With two menu items, U and D both wrap around, so the yellow highlight alternates
            ' between items 1 and 2 on every key.
            Assert.Contains("FC=""#FFFF00"">1.Inventory", app.Feed("00000000K,A", "SendSTermData"))
            Assert.Contains("FC=""#FFFF00"">2.Patient Care", app.Feed("00000000K,U", "SendSTermData"))
            Assert.Contains("FC=""#FFFF00"">1.Inventory", app.Feed("00000000K,U", "SendSTermData"))
            Assert.Contains("FC=""#FFFF00"">2.Patient Care", app.Feed("00000000K,D", "SendSTermData"))
            Assert.Contains("FC=""#FFFF00"">1.Inventory", app.Feed("00000000K,D", "SendSTermData"))
            ' L opens the highlighted item, here item 1, which shows the product scan page.
            Assert.Contains("Scan Product NO.", app.Feed("00000000K,L", "SendSTermData"))
            Assert.Contains("FC=""#FFFF00"">1.Inventory", app.Feed("00000000K,R", "SendSTermData"))
            ' X is answered with an empty document.
            Assert.Contains("Data=<Doc></Doc>", app.Feed("00000000K,X", "SendSTermData"))

            ' A single suffix number puts 0xFF in the second suffix byte, so the top byte of the
            ' option changes from 0x0A to 0xFF.
            Assert.Contains("Option=0xFF0D0021", app.Feed("00000000R;RS=13;", "SendSTermData", "EnableDecodeNotify"))
            ' An E frame enables notification again with the CR LF option, even after the
            ' single-byte suffix above.
            Assert.Contains("Option=0x0A0D0021", app.Feed("00000000E;", "EnableDecodeNotify"))
        End Using
    End Sub

    <Fact>
    Public Sub StockTaking()
        Using app As New Sterm()
            app.Connect()
            Assert.Equal("Connected!" + vbCrLf, app.Messages)
            ' The first scan comes before any R frame, under the CR LF suffix registered at connect.
            app.Feed("00000000K,A", "SendSTermData")
            app.Feed("00000000K,L", "SendSTermData")
            ' Product codes arrive as B frames; the page shows the name from the matching CSV row.
            Assert.Contains(">Notebook A5</T>", app.Feed("00000000B,P002", "SendSTermData"))
            ' The R frame restarts from the welcome page, so A and L are needed again to reach the
            ' scan page.
            app.Feed("00000000R;RS=13,10;", "SendSTermData", "EnableDecodeNotify")
            app.Feed("00000000K,A", "SendSTermData")
            app.Feed("00000000K,L", "SendSTermData")
            Dim page As String = app.Feed("00000000B,P999", "SendSTermData")
            Assert.Contains(">P999</T>", page)
            Assert.Contains("Data not found!", page)
            ' After a miss, A returns to the scan page rather than to the menu.
            Assert.Contains("Scan Product NO.", app.Feed("00000000K,A", "SendSTermData"))

            Assert.Contains(">Notebook A5</T>", app.Feed("00000000B,P002", "SendSTermData"))
            Assert.Contains("Input Quantity", app.Feed("00000000K,L", "SendSTermData"))
            ' A Q frame carries the quantity, which is echoed in white after the Q: caption.
            Assert.Contains(">Q:</T><T FC=""#FFFFFF"">77</T>", app.Feed("00000000Q,77", "SendSTermData"))
            Assert.Contains("Record Saved!", app.Feed("00000000K,L", "SendSTermData"))
            ' The file is read as UTF-16. The shipped row for P002 ends in 45, so this row shows
            ' the entered quantity replacing only the last column.
            Assert.Contains(vbCrLf + "P002,Notebook A5,A-02,77" + vbCrLf, File.ReadAllText(Path.Combine(app.Folder, "StockTaking.csv"), Encoding.Unicode))
        End Using
    End Sub

    <Fact>
    Public Sub PatientCare()
        Using app As New Sterm()
            app.Connect()
            Assert.Equal("Connected!" + vbCrLf, app.Messages)
            app.Feed("00000000R;RS=13,10;", "SendSTermData", "EnableDecodeNotify")
            app.Feed("00000000K,A", "SendSTermData")
            ' D moves the highlight to item 2, so L opens the patient scan page.
            app.Feed("00000000K,D", "SendSTermData")
            Assert.Contains("Scan Patient ID", app.Feed("00000000K,L", "SendSTermData"))
            ' Patient IDs arrive as P frames, while the nurse ID later comes as a B frame.
            Assert.Contains("Data not found!", app.Feed("00000000P,9999", "SendSTermData"))
            app.Feed("00000000K,A", "SendSTermData")

            Dim page As String = app.Feed("00000000P,1002", "SendSTermData")
            Assert.Contains(">Image\p002.bmp</I>", page)
            Assert.Contains(">Mary Jones</T>", page)
            ' Each L steps on through the patient pages until the nurse scan page, and the final L
            ' saves the record.
            Assert.Contains(">Blood sugar</T>", app.Feed("00000000K,L", "SendSTermData"))
            Assert.Contains("Scan Nurse ID:", app.Feed("00000000K,L", "SendSTermData"))
            Assert.Contains(">N042</T>", app.Feed("00000000B,N042", "SendSTermData"))
            Assert.Contains("Record Saved!", app.Feed("00000000K,L", "SendSTermData"))
            ' The saved row keeps every patient column and puts the scanned nurse ID in the last
            ' column.
            Assert.Contains(vbCrLf + "1002,Mary Jones,F,14,p002.bmp,Temperature,Insulin,Blood sugar,Diet,Walk,N042" + vbCrLf, File.ReadAllText(Path.Combine(app.Folder, "PatientCare.csv"), Encoding.Unicode))
        End Using
    End Sub

End Class
