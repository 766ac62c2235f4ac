Option Compare Text

''' <summary>
''' Authentication with the app card (ApCV): the code the patient's phone shows is read by the
''' QR reader (or typed); OK keeps it as the token of the next authentication.
''' </summary>
Public Class FrmAuthentificationAppliCarteVitale
    Inherits Form

    Public succes As Boolean = False
    Private ReadOnly tJeton As New TextBox With {.Location = New Point(12, 36), .Width = 360}

    Public Sub New()
        Text = "Authentification appli carte Vitale"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False
        ClientSize = New Size(390, 110)
        Controls.Add(New Label With {.Text = "Lisez le code affiché par l'application carte Vitale", .Location = New Point(12, 12), .AutoSize = True})
        Controls.Add(tJeton)
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(206, 72)}
        Dim annuler As New Button With {.Text = "Annuler", .DialogResult = DialogResult.Cancel, .Location = New Point(296, 72)}
        Controls.Add(ok) : Controls.Add(annuler)
        AcceptButton = ok : CancelButton = annuler
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        succes = DialogResult = DialogResult.OK AndAlso Trim(tJeton.Text) <> ""
        If succes Then accesAPCV._tokenVitale = Trim(tJeton.Text)
        MyBase.OnFormClosing(e)
    End Sub
End Class
