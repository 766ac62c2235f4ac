Option Strict Off
Option Explicit On

Namespace ZenveLio
''' <summary>
''' Creation of a CCAM act done outside the practice, from its line of the table (ligneActe, set
''' by CCAM_ActeExiste_HorsCabinet): Créer writes it to ActesCCAM, and to the practitioner's own
''' acts when ticked, through interface_entree_CCAM; okRetour says whether it was created.
''' </summary>
Partial Public Class FormCreateActeCCAM
	Inherits System.Windows.Forms.Form

	Public creationALaVolee As Boolean
	Friend ligneActe As mResources.ligneCCAM
	Public okRetour As Boolean

	Private Sub FormCreateActeCCAM_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		okRetour = False
		If ligneActe Is Nothing Then Exit Sub
		Text1.Text = ligneActe.code
		Text2.Text = ligneActe.libelle
		Text3.Text = ligneActe.codeRegroupement
		Text4.Text = ligneActe.tarifSecteur1.ToString("0.00")
		' Created while a sheet is being entered: the act is for this sheet, not kept as personal.
		Check1.Checked = Not creationALaVolee
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		If Trim(Text2.Text) = "" Or Not IsNumeric(Text4.Text) Then
			MsgBox("Indiquez le libellé et le prix de l'acte.", MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		Dim info As New interface_entree_CCAM.infoActeCCAM
		info.codeActe = Trim(Text1.Text)
		info.libelle = Trim(Text2.Text)
		info.codeRegroupement = Trim(Text3.Text)
		info.prixUnitaire = CDec(Text4.Text)
		' Both searches position the rows miseAJourActeCCAMBase then writes.
		interface_entree_CCAM.rechercheActeCCAMBase(info.codeActe)
		interface_entree_CCAM.estActePersonnel(info.codeActe, info.prixUnitaire)
		interface_entree_CCAM.miseAJourActeCCAMBase(Check1.Checked, info)
		okRetour = True
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub
End Class
End Namespace
