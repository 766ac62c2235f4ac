<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmdefssv
	Inherits System.Windows.Forms.Form

	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As ToolTip
	Friend WithEvents ParcoursDeSoins As TabPage
	Friend WithEvents Button8 As Button
	Friend WithEvents Button7 As Button
	Friend WithEvents Button6 As Button
	Friend WithEvents Button5 As Button
	Friend WithEvents Button4 As Button
	Friend WithEvents Button3 As Button
	Friend WithEvents Button2 As Button
	Friend WithEvents Button1 As Button
	Friend WithEvents CodesPrestations As TabPage
	Friend WithEvents Button16 As Button
	Friend WithEvents Button15 As Button
	Friend WithEvents Button14 As Button
	Friend WithEvents Button13 As Button
	Friend WithEvents Button12 As Button
	Friend WithEvents Button11 As Button
	Friend WithEvents Button10 As Button
	Friend WithEvents Button9 As Button

#Region "Déclaration"

	'-----------------------------------------
	'Définition des variables module
	'----------------------------------------
	Public n_data As Integer
	''' <summary>
	''' Stored as a 16-bit Short, so it holds -32768 to 32767. The mode codes listed below, 112 to
	''' 154, fit, but a code above 32767 would overflow on assignment.
	''' </summary>
	Public ModeForm As Short
	''' <summary>
	''' Being a Const, this value is fixed when the code is built, so every test of it takes the
	''' True path. Changing that means editing the value here, since it cannot be assigned at run
	''' time.
	''' </summary>
	Private Const frm_efface As Boolean = True

	'-----------------------------------------
	'Déclaration des variables internes
	'-----------------------------------------
	Dim NumFrmRetour As Short
	Dim mem_session As Short

	'Variables ajoutées version 1.0.0.6
	Public KEcran As Double
	Public KEcranHorizontal As Double

	'mode default 112
	'mode pss 113
	'mode tds 114
	'mode cpam 116
	'mdoe SLV 154

	'compteurs nombres lignes grid
	Private n_specialite As Integer
	Private n_prestation As Integer
	Private n_prestation_mut As Integer 'ajout V 1.0.1.7

	'Recordset pour contenu table spécialités
	Dim specialite As DAO.Recordset
	'Variable ajoutée version 1.0.0.6
	Dim regime As DAO.Recordset
	'Variable ajoutée version 1.0.1.1
	Dim CaisseCentre As DAO.Recordset

	'Variable ajoutée version 1.0.1.4
	Dim liaison As DAO.Recordset

	'Variable ajoutée version 1.0.1.7
	Dim centreAMC As DAO.Recordset

#End Region

End Class
