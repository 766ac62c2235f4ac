Option Strict Off
Option Explicit On
''' <summary>
''' Message de la librairie Sesam Vitale (affichemessage). Pour une erreur, Cmderreur imprime le
''' message avec la marge gauche de mi_fichierini ([impressions] margegauche, en twips).
''' </summary>
Friend Class frmmessage

    Public mi_fichierini As String = ""

    Private Sub ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ok.Click
        Me.Close()
    End Sub

    Private Sub Cmderreur_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cmderreur.Click
        Dim p As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
        Dim marge As Integer = 0
        If mi_fichierini <> "" Then marge = GetPrivateProfileInt("impressions", "margegauche", 0, mi_fichierini)
        p.FontSize = 10
        p.Print(Me.Text)
        For Each ligne As String In Split(Text1.Text, vbCrLf)
            p.CurrentX = marge
            p.Print(ligne)
        Next
        p.EndDoc()
    End Sub

End Class
