Partial Class frmmaquette
	Inherits System.Windows.Forms.Form

    Public WithEvents _libelle_7 As System.Windows.Forms.Label
    Public WithEvents _libelle_6 As System.Windows.Forms.Label
    Public WithEvents _libelle_5 As System.Windows.Forms.Label
    Public WithEvents _libelle_4 As System.Windows.Forms.Label
    Public WithEvents _libelle_3 As System.Windows.Forms.Label
    Public WithEvents _libelle_2 As System.Windows.Forms.Label
    Public WithEvents _libelle_1 As System.Windows.Forms.Label
    Public WithEvents _libelle_0 As System.Windows.Forms.Label
    Public WithEvents _x_3 As System.Windows.Forms.GroupBox
    Public WithEvents enregistre As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button
    Public WithEvents imprime As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button
    Public WithEvents ajoute As System.Windows.Forms.Button
    Public WithEvents efface As System.Windows.Forms.Button
    Public WithEvents ajoute_feuillet As System.Windows.Forms.Button
    Public WithEvents efface_feuillet As System.Windows.Forms.Button
    Public WithEvents administration As Button
    Public WithEvents courbe As System.Windows.Forms.Button
    Public WithEvents duplic_feuillet As System.Windows.Forms.Button
    Public WithEvents synthese As Button
    Public WithEvents label_page As System.Windows.Forms.Button
    Public WithEvents page_fin As System.Windows.Forms.Button
    Public WithEvents page_debut As System.Windows.Forms.Button
    Public WithEvents page_precedente As System.Windows.Forms.Button
    Public WithEvents page_suivante As System.Windows.Forms.Button
    Public WithEvents label_feuillet As System.Windows.Forms.Button
    Public WithEvents feuillet_fin As System.Windows.Forms.Button
    Public WithEvents feuillet_debut As System.Windows.Forms.Button
    Public WithEvents feuillet_precedent As System.Windows.Forms.Button
    Public WithEvents feuillet_suivant As System.Windows.Forms.Button
	Public WithEvents tout As System.Windows.Forms.GroupBox
    Public WithEvents libelle As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents saisie As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
    Public WithEvents tete As Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray
    Public WithEvents y As Microsoft.VisualBasic.Compatibility.VB6.LabelArray


End Class
