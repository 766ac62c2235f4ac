Partial Class frmdefmedecin
    Inherits System.Windows.Forms.Form

Public WithEvents _z_0 As System.Windows.Forms.Label
Public WithEvents _zzz_0 As System.Windows.Forms.GroupBox
Public WithEvents enregistre As System.Windows.Forms.Button
Public WithEvents retour As System.Windows.Forms.Button
Public WithEvents imprime As System.Windows.Forms.Button
Public WithEvents annule As System.Windows.Forms.Button
Public WithEvents ajoute As System.Windows.Forms.Button
Public WithEvents efface As System.Windows.Forms.Button
Public WithEvents protection As protectionbouton
Public WithEvents bouton_doc_precedent As System.Windows.Forms.Button
Public WithEvents bouton_doc_debut As System.Windows.Forms.Button
Public WithEvents bouton_doc_suivant As System.Windows.Forms.Button
Public WithEvents bouton_doc_fin As System.Windows.Forms.Button
Public WithEvents b_jour_ferie As System.Windows.Forms.Button
Public WithEvents code_key As System.Windows.Forms.Button
Public WithEvents en_tete_ald As System.Windows.Forms.Button
Public WithEvents en_tete_tiers As System.Windows.Forms.Button
Public WithEvents en_tete_banque As System.Windows.Forms.Button
Public WithEvents en_tete_ordo As System.Windows.Forms.Button
Public WithEvents b_carte_cps As System.Windows.Forms.Button
Public WithEvents en_tete_lettre As System.Windows.Forms.Button
Public WithEvents c_version_teltarex_aux As System.Windows.Forms.ComboBox
Public WithEvents c_version_compta As System.Windows.Forms.ComboBox
Public WithEvents C_version_teltarex As System.Windows.Forms.ComboBox
Public WithEvents CheckTLA As System.Windows.Forms.CheckBox
Public WithEvents CheckStock As System.Windows.Forms.CheckBox
Public WithEvents Label1 As System.Windows.Forms.Label
Public WithEvents l_c_version As System.Windows.Forms.Label
Public WithEvents l_perso As System.Windows.Forms.GroupBox
Public WithEvents CheckAux As System.Windows.Forms.CheckBox
Public WithEvents tout As System.Windows.Forms.GroupBox
End Class
