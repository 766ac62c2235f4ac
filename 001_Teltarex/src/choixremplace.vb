Option Strict Off
Option Explicit On
''' <summary>
''' Choix du remplacement quand la CPS lue est celle d'un remplaçant (librairie Sesam Vitale,
''' affiche_choix_situation_remplacement_praticien) : un des praticiens remplacés ce jour, ou le
''' remplaçant en son nom. Le choix va à selectionnerCPSRemplace (un identifiant négatif : en son nom).
''' </summary>
Friend Class choixremplace

    Private remplaces As List(Of ZenveLio.Interface_entree_cps.cpsRemplaceStr)

    Private Sub choixremplace_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        remplaces = ZenveLio.Interface_entree_cps.getListeCPSRemplaces()
        List1.Items.Clear()
        For Each r As ZenveLio.Interface_entree_cps.cpsRemplaceStr In remplaces
            List1.Items.Add(Trim(r.nomPs & " " & r.prenomPs) & " (" & r.identifiantRemplace & ", situation n°" & r.situationRemplace & ")")
        Next
        List1.Items.Add("En mon nom")
        List1.SelectedIndex = 0
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command1.Click
        If List1.SelectedIndex >= 0 And List1.SelectedIndex < remplaces.Count Then
            ZenveLio.Interface_entree_cps.selectionnerCPSRemplace(remplaces(List1.SelectedIndex).identifiant)
        Else
            ZenveLio.Interface_entree_cps.selectionnerCPSRemplace(-1)
        End If
        Me.Close()
    End Sub

    Private Sub List1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles List1.DoubleClick
        Command1.PerformClick()
    End Sub

End Class
