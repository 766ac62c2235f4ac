' Declares the fields of a Windows Forms form class: publicly exposed standard dialogs, menu items
' whose events the class can handle, a shared reference to a form of its own type, and
' per-instance values and collaborator objects. Because the class is Partial, these fields belong
' to the whole FrmMdi class and are visible to all of its members.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class FrmMdi
  Inherits System.Windows.Forms.Form

  'Requise par le Concepteur Windows Form
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' These dialogs are Public rather than WithEvents, so code outside the form can read or replace
  ''' them, but no method can bind to their events with a Handles clause.
  ''' </summary>
  Public ToolTip1 As System.Windows.Forms.ToolTip
  Public File As System.Windows.Forms.OpenFileDialog
  Public DialogSave As System.Windows.Forms.SaveFileDialog
  Public DialogFont As System.Windows.Forms.FontDialog
  Public DialogColor As System.Windows.Forms.ColorDialog
  Public DialogPrint As System.Windows.Forms.PrintDialog
  ''' <summary>
  ''' WithEvents lets methods of this class subscribe to these items' events through Handles
  ''' clauses; assigning a new item to one of these fields moves those handlers onto the new item.
  ''' </summary>
  Friend WithEvents TableauDeBordToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents ModèleDeNonPrescriptionDAntibiotiquesToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem1 As ToolStripMenuItem
  Friend WithEvents GestionDesMessagesToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents NouveauCourrierToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents TableauDeBordToolStripMenuItemToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents NouveauMailMsSantéToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents RechercheDeDossierPatientEuropéenSésaliToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents RemettreLesActesCCAMEnregistrésAuTarifDeRéférenceToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents RécupererContexteAPCVToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents RechercheAvancéeToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents RécupérerSurLeDMPToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents LireQRVitaleToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents FonctionINSToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents ListeDeTravailToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents TracesINSToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents IntégrerFluxIdentitéToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents InterrogerINSToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents VérifierINSToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents AccèsWebToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents StatutDMPToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents AutorisationsDMPToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents VerifierPatientDMPToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents RechercherDocumentsDMPToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents CréerAccèsPatientDMPToolStripMenuItem As ToolStripMenuItem

  ''' <summary>
  ''' Because it is Shared, a single reference exists for the whole type rather than one per form,
  ''' and it holds Nothing until something assigns it.
  ''' </summary>
  Public Shared instanceMDI As FrmMdi

  Dim flg As Short
  ''' <summary>
  ''' A compile-time constant of type Short, the same type as the public iCptSec field.
  ''' </summary>
  Const iTimeClose As Short = 10
  Public iCptSec As Short

  Public KEcran As Double
  Private mem_control_aide As Control
  Private texte_aide As String
  Private bx As Integer
  Public KEcranHorizontal As Double
  Public NumSousMenuZoom As Short
  Dim FlgOutilMouseUp As Boolean 'Flag
  ''' <summary>
  ''' A class-level Dim makes these three fields Private, and each holds Nothing until an instance
  ''' is assigned.
  ''' </summary>
  Dim ecranGestionFSE As ZenveLio.gestionFSE
  Dim alim As DMPLibrary.ServicesDMP.Alimentation
  Dim syntheseImpression As CDAReader.clPathologies

End Class
