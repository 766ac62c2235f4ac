Partial Class FrmMdi
    Inherits System.Windows.Forms.Form

    Friend WithEvents menu_option_demasquer As ToolStripMenuItem
    Friend WithEvents menu_option_demasquer_medicament As ToolStripMenuItem
    Friend WithEvents menu_option_demasquer_Bio As ToolStripMenuItem
    Friend WithEvents menu_option_demasquer_image As ToolStripMenuItem
    Friend WithEvents menu_option_demasquer_Para As ToolStripMenuItem
    Friend WithEvents menu_administratif_etat_civil As ToolStripMenuItem
    Friend WithEvents menu_administratif_ss As ToolStripMenuItem
    Friend WithEvents menu_administratif_1 As ToolStripSeparator
    Friend WithEvents menu_administratif_recette As ToolStripMenuItem
    Friend WithEvents menu_administratif_2 As ToolStripSeparator
    Friend WithEvents menu_administratif_TransfertPatient As ToolStripMenuItem
    Friend WithEvents Médical_1 As ToolStripSeparator

End Class
