''' <summary>
''' Fenêtre de progression de la réception des messages : titre, barre, texte de progression,
''' image d'attente et bouton qui ferme la fenêtre (montré après une erreur).
''' </summary>
Public Class progressionReception
    Inherits System.Windows.Forms.Form

    Public LblTitre As New Label With {.Location = New Point(12, 12), .Size = New Size(400, 20)}
    Public PictureBox1 As New PictureBox With {.Location = New Point(12, 40), .Size = New Size(32, 32)}
    Public ProgressBar1 As New ProgressBar With {.Location = New Point(56, 44), .Size = New Size(356, 20)}
    Public LblProgress As New Label With {.Location = New Point(12, 80), .Size = New Size(400, 40)}
    Public WithEvents btAnnuler As New Button With {.Location = New Point(337, 126), .Size = New Size(75, 25), .Text = "Annuler", .Visible = False}

    Public Sub New()
        Text = Outils.titre
        ClientSize = New Size(424, 160)
        FormBorderStyle = FormBorderStyle.FixedDialog
        Controls.AddRange(New Control() {LblTitre, PictureBox1, ProgressBar1, LblProgress, btAnnuler})
    End Sub

    Private Sub btAnnuler_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btAnnuler.Click
        Close()
    End Sub
End Class
