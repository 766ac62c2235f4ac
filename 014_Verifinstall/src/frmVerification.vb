Public Class frmVerification
    ' Runs the checks of Verifications in their order; each one appends its lines to TextBox1.
    Private Sub frmVerification_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TesterVersionFramework()
        TCfl(TextBox1)
        changefichierlog(TextBox1)
        For Each dossier As String In New String() {dossierx86santesocial(), dossierprogdatasantesocial()}
            Try
                voirdroits(dossier)
                donnerdroits(dossier)
            Catch ex As Exception
                TextBox1.Text = TextBox1.Text & "Problème d'accès au dossier " & dossier & " " & ex.Message & vbCrLf
            End Try
        Next
        controlerfichiers(dossierx86santesocial(), TextBox1)
    End Sub
End Class
