Option Strict Off
Option Explicit On

''' <summary>
''' Dialog that exchanges data through tampon. On load tampon(3) is the date, (0) the patient, (1)
''' the fund and (2) the amount due in cents. On exit tampon(0) is "ok" or "", and tampon(1) holds
''' the entered amount.
''' </summary>
Friend Class frmtiers
    Inherits System.Windows.Forms.Form
    Public KEcran As Double
	Public KEcranHorizontal As Double
	'UPGRADE_NOTE: Le paramètre eventArgs est ajouté pour prendre en charge l'événement Click de Button. Cliquez ici pour en savoir plus 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="B108E8F7-4316-4293-89F7-E7402036AE6B"'
	Private Sub annule_frm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule_frm.Click
		'Annule la règlement
		tampon(0) = ""
		Me.Hide()
	End Sub
	
	
	Public Sub frmtiers_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Activated
		DebutFormActivate(Me)
		FinFormActivate(Me, False)
	End Sub
	Private Sub frmtiers_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000

		gestion_clavier(KeyCode, Me)
	End Sub

    'UPGRADE_WARNING: L'événement frmtiers.Load a changé de comportement Cliquez ici pour en savoir plus 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Le paramètre eventArgs est ajouté pour prendre en charge l'événement Load. Cliquez ici pour en savoir plus 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="B4BFF5DC-DFAB-4379-9C57-303419BACD5F"'
    Public Sub frmtiers_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        DebutFormLoad(Me, False)
        date_Renamed.Text = CStr(tampon(3))
        patient.Text = CStr(tampon(0))
        caisse.Text = CStr(tampon(1))
        ' tampon(2) is in cents, so "12550" is passed as 125.5. Setting the text raises
        ' TextChanged, which sets the OK state before the form is shown.
        montant.Text = PrixCadre(Val(tampon(2)) / 100, Nothing, Nothing, Nothing, Nothing, "")
    End Sub
	
	Public Sub frmtiers_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		FinFormUnload(Me)
	End Sub
	'UPGRADE_WARNING: L'événement montant.Change a changé de comportement Cliquez ici pour en savoir plus 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	'UPGRADE_NOTE: Le paramètre eventArgs est ajouté pour prendre en charge l'événement TextChanged de Textbox. Cliquez ici pour en savoir plus 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="B4BFF5DC-DFAB-4379-9C57-303419BACD5F"'
	Private Sub montant_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles montant.TextChanged
		' The comparison is strict, so OK stays disabled when the entry equals or exceeds the
		' amount due.
		If Val(tampon(2)) > centimes(montant.Text) Then
			ok.Enabled = True
		Else
			ok.Enabled = False
		End If
	End Sub
	'UPGRADE_NOTE: Le paramètre eventArgs est ajouté pour prendre en charge l'événement KeyDown de montant. Cliquez ici pour en savoir plus 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="B4BFF5DC-DFAB-4379-9C57-303419BACD5F"'
	Private Sub montant_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles montant.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000

		prix_keydown(montant, KeyCode)
	End Sub
	'UPGRADE_NOTE: Le paramètre eventArgs est ajouté pour prendre en charge l'événement KeyPress de montant. Cliquez ici pour en savoir plus 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="B4BFF5DC-DFAB-4379-9C57-303419BACD5F"'
	Private Sub montant_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles montant.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

		prix_keypress(montant, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		' A zero left by prix_keypress means the key is rejected, so it is discarded.
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	'UPGRADE_NOTE: Le paramètre eventArgs est ajouté pour prendre en charge l'événement KeyUp de montant. Cliquez ici pour en savoir plus 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="B4BFF5DC-DFAB-4379-9C57-303419BACD5F"'
	Private Sub montant_KeyUp(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles montant.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000

		prix_keyup(montant, KeyCode, Nothing, "")
	End Sub
	'UPGRADE_NOTE: Le paramètre eventArgs est ajouté pour prendre en charge l'événement Click de Button. Cliquez ici pour en savoir plus 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="B108E8F7-4316-4293-89F7-E7402036AE6B"'
	Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
		'Déroule le règlement partiel en tiers payant
		tampon(0) = "ok"
		' This is the displayed text, not cents. The caller must convert it and must check
		' tampon(0) first, since the input slots are overwritten.
		tampon(1) = montant.Text
		' Hide rather than Close keeps the form alive so the caller can read tampon. FormClosed is
		' not raised here.
		Me.Hide()
	End Sub
	Public Sub frmtiers_Deactivate(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Deactivate
        FinFormDeactivate(Me, "")
    End Sub
End Class
