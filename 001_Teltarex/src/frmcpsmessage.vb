' Lets the user pick a regime, then one of that regime's funds, and edit the message stored on the
' fund's row. The form fills the regime list from ssv_regime_base on Load and opens the shared
' organisme recordset there. Activated then selects the first regime, which fills the fund list,
' which in turn loads the first fund. Before switching regime or fund, and on Retour, the form
' saves the current message first, while num_orga and organisme still point at the old fund.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices.BaseUtil

Partial Friend Class frmcpsmessage
	Inherits System.Windows.Forms.Form
	'Le recordset des organimes payeurs
	Private organisme As DAO.Recordset
	''' <summary>
	''' Regime whose funds are currently listed in Corganisme.
	''' </summary>
	Private num_regime As Integer
	''' <summary>
	''' Row num of the fund being edited. Zero means no fund is loaded, and enregistre_Click then
	''' skips saving.
	''' </summary>
	Private num_orga As Integer
	Public KEcran As Double
	Public KEcranHorizontal As Double

	Private Sub annule_frm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule_frm.Click
		' Hides the form without calling enregistre_Click, so the edited text is not written here.
		Me.Hide()
	End Sub

	Private Sub Corganisme_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Corganisme.SelectedIndexChanged
		' Saves the previous fund's message before num_orga and organisme move to the new
		' selection.
		If num_orga > 0 Then
			enregistre_Click()
		End If
		num_orga = VB6.GetItemData(Corganisme, Corganisme.SelectedIndex)
		SelEnrTb(num_orga, organisme, IdErreurSelEnrTbMessageEtEnr0, "")
		caisse.Text = organisme.Fields("num_caisse").Value
		' A centre number of zero or below shows as an empty box.
		If organisme.Fields("num_centre").Value > 0 Then
			centre.Text = organisme.Fields("num_centre").Value
		Else
			centre.Text = ""
		End If
		message.Text = Reduc(organisme.Fields("message").Value, 0)
	End Sub

	Private Sub cregime_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cregime.SelectedIndexChanged
		If num_orga > 0 Then
			enregistre_Click()
		End If
		num_regime = VB6.GetItemData(cregime, cregime.SelectedIndex)
		' Cleared so that the automatic selection of the first fund below does not save a second
		' time.
		num_orga = 0
		caisse.Text = ""
		centre.Text = ""
		message.Text = ""
		Corganisme.Items.Clear()
		IndexEnr(organisme, "num_regime")
		' The seek lands on the first row with this regime. The loop relies on the num_regime
		' index order and stops at the first row of another regime, so regime 3 lists rows until a
		' regime-4 row appears.
		SeekEnr(organisme, "=", num_regime, Nothing, Nothing, Nothing, Nothing)
		Do While Not (organisme.NoMatch Or organisme.EOF)
			If organisme.Fields("num_regime").Value <> num_regime Then
				Exit Do
			End If
			Corganisme.Items.Add(New VB6.ListBoxItem(organisme.Fields("libelle").Value + " - Caisse: " + CStr(organisme.Fields("num_caisse").Value), organisme.Fields("num").Value))
			organisme.MoveNext()
		Loop 
		If Corganisme.Items.Count > 0 Then
			' Setting the index raises Corganisme_SelectedIndexChanged, which loads this fund.
			Corganisme.SelectedIndex = 0
		End If
	End Sub

	Public Sub enregistre_Click()
		enregistre_Click1(enregistre, New System.EventArgs())
	End Sub

	Private Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
		' Compares against the stored value so an unchanged message issues no UPDATE. This relies
		' on organisme still sitting on num_orga's record, so it must run before SelEnrTb moves
		' it. With no fund loaded there is nothing to save.
		If num_orga <= 0 Then Exit Sub
		If organisme.Fields("message").Value <> message.Text Then
			SqlInit()
			SqlAjout("message", message.Text, False)
			SqlUpdate(db_com, "ssv_regime_caisse_centre", "where num = " & num_orga, 0, False)
		End If
	End Sub

	Sub frmcpsmessage_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Activated
		DebutFormActivate(Me)
		' Selecting the first regime on every activation rebuilds the fund list through
		' cregime_SelectedIndexChanged.
		cregime.SelectedIndex = 0
		FinFormActivate(Me, False)
	End Sub

	Sub frmcpsmessage_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
		Dim base_r As DAO.Recordset
		DebutFormLoad(Me, False)
		OuvertureTable(db_com, base_r, "ssv_regime_base", 4, False, "")
		Do While Not (base_r.EOF)
			' Only rows whose phase flag is True become selectable regimes.
			If base_r.Fields("phase").Value = True Then
				cregime.Items.Add(New VB6.ListBoxItem(VB6.Format(base_r.Fields("num").Value, "00") & " - " + base_r.Fields("nom").Value, base_r.Fields("num").Value))
			End If
			base_r.MoveNext()
		Loop 
		base_r.Close()
		OuvertureTable(db_com, organisme, "ssv_regime_caisse_centre", 0, False, "")
	End Sub

	Sub frmcpsmessage_FormClosed(ByVal eventSender As Object, ByVal eventArgs As FormClosedEventArgs) Handles Me.FormClosed
		FinFormUnload(Me)
	End Sub

	Private Sub message_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles message.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		ctrl_texte_keypress(message, KeyAscii, 37, "A", 0, 0)
		eventArgs.KeyChar = Chr(KeyAscii)
		' A KeyAscii of 0 after validation means the key is rejected, so Handled drops it.
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Retour.Click
		' Saves the pending edit before hiding.
		enregistre_Click()
		Me.Hide()
	End Sub

	Sub frmcpsmessage_Deactivate(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Deactivate
		FinFormDeactivate(Me, "")
	End Sub
End Class
