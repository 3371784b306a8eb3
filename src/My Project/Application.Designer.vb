Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ARKPntEditor.Main
        End Sub
    End Class
End Namespace
