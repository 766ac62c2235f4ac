Imports VB = Microsoft.VisualBasic
Imports CTRLALTYSE.BasCommun
Imports CTRLALTYSE.BasInitTable
Imports CTRLALTYSE.BasDivers
Imports Microsoft.VisualBasic.Compatibility
Imports CTRLALTYSE.frmprogres
Imports CTRLALTYSE.CrystalReportsModule_2013
Imports CTRLALTYSE.MOD_TABLE
Imports CTRLALTYSE.PopupFenetreModule
Imports Microsoft.VisualBasic.Compatibility.VB6


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmrecherche
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' This is the designer container. Components registered with it are disposed together with the
	''' form.
	''' </summary>
	Private components As System.ComponentModel.IContainer

	'constante
	
	'1er numéro de controle des critéres
	Const nb_critere0 As Short = 7
	
	''' <summary>
	''' Tab pages are declared with indexes 0 to 8, nine in all, so this value is the last tab index
	''' rather than the tab count. A loop from 0 to nb_onglet visits every page.
	''' </summary>
	Const nb_onglet As Short = 8
	'constantes gerant l'etat precedent de la feuille au moment de la connexion derriere la feuille recherche
	Public n_data As Integer
	Public ModeForm As Short
	''' <summary>
	''' This is a constant fixed to True, so any test on it always takes the same branch.
	''' </summary>
	Const frm_efface As Boolean = True
	Private NumFrmRetour As Short
	Private mem_session As Short 'mode precedent de travail : modif ou annuaire
	Private Imprimante As Teleservices.ImprimanteUtil.TypeImprimante
	
	Public KEcran As Double
	Public KEcranHorizontal As Double
	Private NumFrm As Short 'numero de la feuille
	Private num_onglet As Short
	'flag de grille
	Private FlgListeComplete As Boolean 'indique si la liste est complete
	Private clasthe0 As Short 'classement par defaut de l'identification des malades
	Private tnom_en_cours As String
	Private mem_rmed As String
	Private num_med_class As Integer
	Private num_med As Integer
	Private NumClasseDoc As Short
	
	Private texte_recherche_base As String 'chaine de recherche en execution
	Private flg_recherche As Boolean 'true si recherche en cours
	Private nb_jours_patient As Integer 'nombre de jours entre cha critere
	
	''' <summary>
	''' These DAO recordsets are form fields, so one stays open from the moment it is opened until
	''' it is closed, across separate searches.
	''' </summary>
	Private recherche As DAO.Recordset 'objet de recherche sur recordset
	Private med As DAO.Recordset 'objet de recherche sur recordset
	Private foorme As DAO.Recordset 'objet de recherche sur recordset
	
	''' <summary>
	''' Four separate recordsets are kept so that several therapeutic lookups can be open at once
	''' without one cursor moving another.
	''' </summary>
	Private ct1 As DAO.Recordset 'objet de recherche sur recordset des therapeutiques
	Private ct2 As DAO.Recordset 'objet de recherche sur recordset des therapeutiques
	Private ct3 As DAO.Recordset 'objet de recherche sur recordset des therapeutiques
	Private ct4 As DAO.Recordset 'objet de recherche sur recordset des therapeutiques
	
	'**** recherche standard ********
	Private patient_critere As type_patient_critere
	Private consult_critere As type_consult_critere
	
	'*** recherche personnalisée : liste des variables
	Private var_critere As type_var_critere
	Private patient_pays() As Short
	Private patient_profession_1() As Short
	Private patient_profession_2() As Short
	
	Private FlgAnnule As Boolean
End Class
