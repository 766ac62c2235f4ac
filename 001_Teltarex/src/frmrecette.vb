Option Strict Off
Option Explicit On

Imports DMPa.DMPa
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.PowerPacks
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmrecette
	Inherits System.Windows.Forms.Form

	'Requise par le Concepteur Windows Form
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents t_message As System.Windows.Forms.TextBox
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents lmessage As System.Windows.Forms.GroupBox
	Public WithEvents t_aide As System.Windows.Forms.PictureBox
	Public WithEvents cnom As System.Windows.Forms.ComboBox
	Public WithEvents lpaiement As System.Windows.Forms.ListBox
	Public WithEvents total As System.Windows.Forms.Label
	Public WithEvents _y_0 As System.Windows.Forms.Label
	Public WithEvents _x_5 As System.Windows.Forms.GroupBox
	Public WithEvents num_cheque As System.Windows.Forms.TextBox
	Public WithEvents caisse_amo As System.Windows.Forms.ComboBox
	Public WithEvents caisse_amc As System.Windows.Forms.ComboBox
	Public WithEvents payeur As System.Windows.Forms.TextBox

	Private encoursdeselect As Boolean
	Public tzz As Object()
	
	Private enchargement As Boolean = True ' echange sur la variable de masquage avec le frm conso
	
	Public n_data As Integer ' selection du paiement dans la consult avater
	
	'22/03/2007 ajout de l'impression ticket X90
	'22-06-2007 ajout du choix du mode de facturation apres le règlement éventuel
	'13-10-2008 ajout cds banque regie
	'----------------------------------------------
	'NE PAS OUBLIER LES MODIF DE LA NOMENCLATURE
	'----------------------------------------------
	
	Public ModeForm As Short
	
	Const frm_efface As Boolean = True
	Private NumFrmRetour As Short
	
	Private mem_session As Short
	
	'----------------------------------------------
	'NE PAS OUBLIER LES MODIF DES MODES DE PAIEMENT
	'----------------------------------------------
	Private Imprimante As Teleservices.ImprimanteUtil.TypeImprimante
	
	Public KEcran As Double
	Public KEcranHorizontal As Double
	'17/01/2007 modif pour l'affichage dans une fenetre ppte
	
	Dim n_paiement As Integer
	''' <summary>
	''' Inclusive bound: 16 entries, indices 0 to 15.
	''' </summary>
	Dim tnom(15) As type_nomenclature
	''' <summary>
	''' A single slot, index 0 only.
	''' </summary>
	Dim Tmontant_1(0) As type_montant
	''' <summary>
	''' VB array bounds are inclusive: 201 slots, indices 0 to 200. Writing index 201 or higher
	''' raises IndexOutOfRangeException.
	''' </summary>
	Public Tmontant(200) As type_montant
	''' <summary>
	''' This matches the six mode checkboxes, _mode_1 to _mode_6. The paid checkboxes run from
	''' _paye_0 to _paye_6, seven in all, so the two sets are numbered differently.
	''' </summary>
	Const nb_type_paiment As Short = 6
	
	Dim pt As Short
	' variable que recheche la ligne de recette ouverte ou un pae est affecté
	' pour savoir si on l'ajoute au paiment solde
	' ou si l'on revient sur la SF du patientant
	Dim montant_recette As Integer
	Dim montant_attente As Integer
	
	' 09/11/2010 pour entrer le code de la caisse si on tape son code dans le combo
	Dim caisse_amo_patient As String
	Dim caisse_amc_patient As String
	Dim banque_patient As String
	' 07/10/2011
	Dim flg_masque As Short ' MLP ou Uporéa
	Dim flg_autre_recette As Boolean
	
	Dim DateUnite As String ' date min MLP ou Uporéa
	
	'version 9.1.80(24/07/2014)
	' traitement de la case impayé pour ne pas la réactiver en decochaant la facture à règler immediat
	Dim flg_maj_check As Boolean
	Private Const sItemReglementEnAttente As String = "Afficher les règlements en attente"
	
	Private printer As Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer

	''' <summary>
	''' DebuggerNonUserCode makes the debugger step over this constructor. InitializeComponent has
	''' to run first so the controls exist before the MDI setup below.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		' Cet appel est requis par le Concepteur Windows Form.
		InitializeComponent()
		' The form always opens as a child of the FrmMdi default instance. Reading My.Forms.FrmMdi
		' creates that instance if it does not exist yet, and showing it gives the child a visible
		' container.
		Me.MdiParent = My.Forms.FrmMdi
		My.Forms.FrmMdi.Show()
	End Sub

	'Form remplace la méthode Dispose pour nettoyer la liste des composants.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Managed components are released only on an explicit Dispose. When called from a
		' finalizer, other objects may already be collected, so they are not touched.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base call runs in both cases and comes last, after this form's own components are
		' released.
		MyBase.Dispose(Disposing)
	End Sub
	
End Class
