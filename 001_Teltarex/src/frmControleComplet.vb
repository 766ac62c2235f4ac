Option Strict Off
Option Explicit On
''' <summary>
''' Règles CCAM non respectées au contrôle complet de la facture : une règle forçable cochée
''' prend CC_Force, que la librairie reporte ensuite sur les actes concernés.
''' </summary>
Friend Class frmControleComplet

    Private forcages() As ZenveLio.structures_publiques_librairie.tForcages

    Private Sub frmControleComplet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        forcages = ZenveLio.Interface_entree_librairie.getTabForcages()
        lforcage.Items.Clear()
        If forcages Is Nothing Then Exit Sub
        ' L'élément 0 du tableau n'est pas utilisé.
        For i As Integer = 1 To UBound(forcages)
            lforcage.Items.Add(Trim(forcages(i).Regle & " " & forcages(i).libelle) & If(forcages(i).Forcable, "", " (non forçable)"), forcages(i).CC_Force)
        Next
    End Sub

    Private Sub lforcage_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles lforcage.ItemCheck
        If Not forcages(e.Index + 1).Forcable Then e.NewValue = e.CurrentValue
    End Sub

    Private Sub ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ok.Click
        For i As Integer = 1 To lforcage.Items.Count
            forcages(i).CC_Force = lforcage.GetItemChecked(i - 1)
        Next
        Me.Close()
    End Sub

End Class
