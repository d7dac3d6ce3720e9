Imports System.Reflection

''' <summary>
''' Runs UI code on the test thread and closes every message box it opens, returning their texts,
''' so no test hangs. Under Mono a message box is a Form of type MessageBoxForm listed in
''' Application.OpenForms, with its text in the private field msgbox_text.
''' </summary>
Friend Module Ui

    Function CloseBoxes(ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Using timer As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                        texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                        box.Close()
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return texts
    End Function

End Module
