Partial Class FrmOrdonnance
	Inherits System.Windows.Forms.Form

	Public WithEvents COrdoStandard As System.Windows.Forms.ComboBox
	Public WithEvents _CClasse_4 As System.Windows.Forms.ComboBox
	Public WithEvents _zz_0 As System.Windows.Forms.Panel
	Public WithEvents FlgAutreMedecin As System.Windows.Forms.CheckBox
	Public WithEvents BEnCours As System.Windows.Forms.Button
	Public WithEvents FlgAncien As System.Windows.Forms.CheckBox
	Public WithEvents BDecale4_3 As System.Windows.Forms.Button
	Public WithEvents BDupliquer As System.Windows.Forms.Button
	Public WithEvents FlgToutesLesAlertes As System.Windows.Forms.CheckBox
	Public WithEvents TPrix As System.Windows.Forms.TextBox
	Public WithEvents CVoiePoso As System.Windows.Forms.ComboBox
	Public WithEvents TPoso As System.Windows.Forms.TextBox
	Public WithEvents TNumPoso As System.Windows.Forms.TextBox
	Public WithEvents TNbBoite As System.Windows.Forms.TextBox
	Public WithEvents CDureePoso As System.Windows.Forms.ComboBox
	Public WithEvents CFrequencePoso As System.Windows.Forms.ComboBox
	Public WithEvents CQuantitePoso As System.Windows.Forms.ComboBox
	Public WithEvents NbDureePoso As System.Windows.Forms.TextBox
	Public WithEvents NbFrequencePoso As System.Windows.Forms.TextBox
	Public WithEvents NbUnitePoso As System.Windows.Forms.TextBox
	Public WithEvents CPosologie As System.Windows.Forms.ComboBox
	Public WithEvents TCommentairePat As System.Windows.Forms.TextBox
	Public WithEvents TCommentaireMed As System.Windows.Forms.TextBox
	Public WithEvents FlgNs As System.Windows.Forms.CheckBox
	Public WithEvents FlgNr As System.Windows.Forms.CheckBox
	Public WithEvents FlgLie As System.Windows.Forms.CheckBox
	Public WithEvents FlgSuivant As System.Windows.Forms.CheckBox
	Public WithEvents BInformation As System.Windows.Forms.Button
	Public WithEvents BrenouvelementPoso As System.Windows.Forms.Button
	Public WithEvents BChainage As System.Windows.Forms.Button
	Public WithEvents BEnregistrePoso As System.Windows.Forms.Button
	Public WithEvents TDosage As System.Windows.Forms.TextBox
	Public WithEvents LParVoie As System.Windows.Forms.Label
	Public WithEvents LDosage As System.Windows.Forms.Label
	Public WithEvents label_boite As System.Windows.Forms.Label
	Public WithEvents FPoso As System.Windows.Forms.GroupBox
	Public WithEvents lnom As System.Windows.Forms.ListBox
	Public WithEvents LRubrique As System.Windows.Forms.ListBox
	Public WithEvents FNom As System.Windows.Forms.GroupBox
End Class
