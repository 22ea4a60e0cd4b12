Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.SplicerDataExplorer.Form_Main
        End Sub
    End Class
End Namespace
