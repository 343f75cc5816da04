Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.SBSMillog_OffLine.Form1
        End Sub
    End Class
End Namespace
