Option Strict Off
Option Explicit On
''' <summary>
''' Détail des ALD de la fiche frmiris (bouton Autre ALD) : les trois lignes de l'écran avec leurs
''' libellés entiers, que les listes étroites de l'onglet AMO - ALD coupent.
''' </summary>
Friend Class DetailALD

    Public Sub New(ByVal f As frmiris)
        InitializeComponent()
        For ck As Short = 0 To 2
            ListView1.Items.Add(New ListViewItem(New String() {f.cald(ck).Text, f.ccim(ck).Text, f.debald(ck).Text, f.finald(ck).Text, f.medald(ck).Text}))
        Next
    End Sub

End Class
