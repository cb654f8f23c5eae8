Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.OGV_Converter.frmMain
        End Sub
    End Class
End Namespace
