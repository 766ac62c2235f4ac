Option Strict Off
Option Explicit On
''' <summary>
''' Médecin d'une ordonnance « Autre médecin » (FrmOrdonnance, bouton +) : nom et spécialité,
''' gardés dans OrdonnanceEnCours.AutreMedecin sous la forme nom:spécialité, que le libellé de
''' l'ordonnance montre avec un espace à la place du deux-points.
''' </summary>
Friend Class DetailsAutreMedecin

    Private Sub DetailsAutreMedecin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim s As String = OrdonnanceEnCours.AutreMedecin & ""
        TNom.Text = Split(s & ":", ":")(0)
        TSpecialite.Text = Mid(s, Len(TNom.Text) + 2)
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command1.Click
        OrdonnanceEnCours.AutreMedecin = Trim(Replace(TNom.Text, ":", " ")) & ":" & Trim(TSpecialite.Text)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
