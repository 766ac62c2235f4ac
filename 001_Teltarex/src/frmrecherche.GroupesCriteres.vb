Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class frmrecherche

    ' Active (couleur rouge, Tag 1) ou désactive (gris, Tag 0) le groupe de critères y(Index) ;
    ' un groupe désactivé est vidé par maj_y_allControls ; Index -1 ne fait que ce vidage.
    Private Sub maj_y(ByVal Index As Short, ByVal FlgActif As Boolean)
        If Index >= 0 Then
            y(Index).Tag = If(FlgActif, 1, 0)
            y(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(If(FlgActif, &HC0, &H808080))
        End If
        controlsUtil.maj_y_allControls(Me.Controls, y)
        ' maj_y_allControls montre aussi (par Control.Visible) la page de chaque groupe : seule la page choisie le reste.
        For Each p As TabPage In onglet.TabPages
            CType(p, Control).Visible = p Is onglet.SelectedTab
        Next
    End Sub

End Class
