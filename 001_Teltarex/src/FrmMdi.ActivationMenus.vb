' Switches the main window's menus on or off and shows or hides file and edit commands.
' FrmMdiMenuEnabled passes one flag to EnableSubMenu for each of eight top-level menus.
' EnableSubMenu sets each direct drop-down entry and then the menu itself, while maj_menu_edit
' applies one numeric flag to the visibility of thirteen file and edit items.
Partial Class FrmMdi
    Inherits System.Windows.Forms.Form

    Private WithEvents time As Timer

    Public WithEvents menu_administratif As ToolStripMenuItem
    Public WithEvents menu_medical As ToolStripMenuItem
    Public WithEvents menu_prescription As ToolStripMenuItem
    Public WithEvents menu_document As ToolStripMenuItem

    Public Sub EnableSubMenu(ByVal menu As ToolStripMenuItem, ByVal FlgEnabled As Boolean)
        ' Only direct children change; entries nested inside deeper submenus keep their own
        ' Enabled value.
        For Each mnusousmenu As ToolStripItem In menu.DropDownItems
            mnusousmenu.Enabled = FlgEnabled
        Next mnusousmenu
        menu.Enabled = FlgEnabled
    End Sub
    Public Sub FrmMdiMenuEnabled(ByRef FlgEnabled As Boolean)
        EnableSubMenu(menu_fichier, FlgEnabled)
        EnableSubMenu(menu_edition, FlgEnabled)
        EnableSubMenu(menu_administratif, FlgEnabled)
        EnableSubMenu(menu_medical, FlgEnabled)
        EnableSubMenu(menu_prescription, FlgEnabled)
        EnableSubMenu(menu_document, FlgEnabled)
        EnableSubMenu(menu_outil, FlgEnabled)
        EnableSubMenu(menu_fenetre, FlgEnabled)
    End Sub
    Public Sub maj_menu_edit(ByRef f As Short)
        ' Any nonzero f shows the items and zero hides them, so f = 0 hides all thirteen while f =
        ' 1 or f = -1 shows them.
        menu_fichier_nouveau.Visible = (f <> 0)
        menu_fichier_ouvrir.Visible = (f <> 0)
        menu_fichier_importer.Visible = (f <> 0)
        menu_fichier_enregistrer.Visible = (f <> 0)
        menu_fichier_enregistrer_sous.Visible = (f <> 0)
        menu_fichier_1.Visible = (f <> 0)
        menu_edition_1.Visible = (f <> 0)
        menu_edition_2.Visible = (f <> 0)
        menu_edition_3.Visible = (f <> 0)
        menu_edition_couleur.Visible = (f <> 0)
        menu_edition_gras.Visible = (f <> 0)
        menu_edition_italique.Visible = (f <> 0)
        menu_edition_souligne.Visible = (f <> 0)

    End Sub

End Class
