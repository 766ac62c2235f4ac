Option Compare Text
Option Strict Off
Option Explicit On

Partial Module basnomen_frm

    ' Boutons d'actes de la grille CCAM de f1 : ajout hors protection, modification et effacement
    ' sur une ligne d'acte choisie.
    Public Sub maj_bouton_nomen(ByRef f1 As Object)
        Dim choisi As Boolean = f1.GridCCAM.Row > 0 And f1.GridCCAM.Row < f1.GridCCAM.Rows
        On Error Resume Next
        f1.ajoute_acte.Enabled = Not flg_protection
        f1.modifie_acte.Enabled = Not flg_protection And choisi
        f1.efface_acte.Enabled = Not flg_protection And choisi
    End Sub

End Module
