Public Class FormOpens
    <Fact>
    Public Sub StermAppWindowOpens()
        Using form As New StermDemoApp_VB.StermApp()
            form.Show()
            Application.DoEvents()
            Assert.Equal("STerm Demo Application", form.Text)
        End Using
    End Sub
End Class
