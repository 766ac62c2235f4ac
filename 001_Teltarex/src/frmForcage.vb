Option Strict Off
Option Explicit On
''' <summary>
''' Choix des forçages de la facture en cours (afficheChoixForcage) : un contrôle incohérent
''' coché est forcé (setForcage) ; un contrôle non forçable reste grisé.
''' </summary>
Friend Class frmForcage

    Private liste As List(Of ZenveLio.structures_publiques_librairie.tControles)

    Private Sub frmForcage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        liste = ZenveLio.Interface_entree_librairie.getListeForcages()
        lforcage.Items.Clear()
        For Each c As ZenveLio.structures_publiques_librairie.tControles In liste
            lforcage.Items.Add(Trim(c.Regle & " " & c.Texte) & If(c.Forcable, "", " (non forçable)"), c.Force)
        Next
    End Sub

    Private Sub lforcage_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles lforcage.ItemCheck
        If e.Index < liste.Count AndAlso Not liste(e.Index).Forcable Then e.NewValue = e.CurrentValue
    End Sub

    Private Sub ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ok.Click
        ' Les forçages sont numérotés à partir de 1 (tForcages).
        For i As Integer = 0 To liste.Count - 1
            ZenveLio.Interface_entree_librairie.setForcage(i + 1, lforcage.GetItemChecked(i))
        Next
        Me.Close()
    End Sub

End Class
