Namespace My
    ' The compiler's My.MyApplication holds Sub Main; this makes frmMain its main form.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ExtIpCheck.frmMain
        End Sub
    End Class
End Namespace
