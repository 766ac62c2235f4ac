Option Strict Off
Option Explicit On

Imports Teleservices.declare32
Imports Teleservices.structures_publiques_cps

Namespace ZenveLio
''' <summary>
''' Sending to an OCT: the settings screen fills the controls from the practitioner's section of
''' fisisv32.ini; OK writes them back in the connection section of the current situation, where
''' the library reads them (Transmit.ListeOppositionEntetes and ssvfse.ControlesPrestations: octType 1 for a single destination,
''' octApplication, octTypeDestinataire, octNumeroDuDestinataire; Internet: octAdresseDeDestination,
''' octCertificat; useFseEnrichie).
''' </summary>
Partial Public Class frmConfigOCT
	Inherits System.Windows.Forms.Form

	Private Sub octType_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles octType1.CheckedChanged, octType2.CheckedChanged
		octApplication.Enabled = octType2.Checked
		octTypeDestinataire.Enabled = octType2.Checked
		octNumeroDuDestinataire.Enabled = octType2.Checked
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		If situec <= 0 Then
			MsgBox("Lisez d'abord la carte CPS du praticien.", MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		Dim section As String = ""
		Dim fichier As String = Teleservices.structures_publiques_generales.fisisv32ini
		Teleservices.SMTPUtil.retrieveConnectionIniInfos(section, fichier, situcps(situec).Fields(CPS_IDENT_FACTURATION), situcps(situec).Fields(CPS_CLE_IDENT_FACTURATION))
		WritePrivateProfileString(section, "octType", If(octType2.Checked, "1", "0"), fichier)
		WritePrivateProfileString(section, "useFseEnrichie", If(FseEnrichieCb.Checked, "1", "0"), fichier)
		WritePrivateProfileString(section, "octApplication", Trim(octApplication.Text), fichier)
		WritePrivateProfileString(section, "octTypeDestinataire", Trim(octTypeDestinataire.Text), fichier)
		WritePrivateProfileString(section, "octNumeroDuDestinataire", Trim(octNumeroDuDestinataire.Text), fichier)
		WritePrivateProfileString(section, "octAdresseDeDestination", Trim(octAdresseDeDestination.Text), fichier)
		WritePrivateProfileString(section, "octCertificat", Trim(CertificatCombo.Text), fichier)
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub
End Class
End Namespace
