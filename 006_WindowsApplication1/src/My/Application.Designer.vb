Namespace My
    Partial Friend Class MyApplication
        <Global.System.Diagnostics.DebuggerStepThrough()> Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.WindowsApplication1.frmChoixLecteur
        End Sub
    End Class
End Namespace
