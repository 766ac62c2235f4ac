' Options dialog for recording an FSE that sends its result back through tampon(1) ("ok" or
' "annule") and, on OK, copies its two checkboxes onto frmconsult. On each activation it refreshes
' frmconsult and itself with maj_TP_ecran, then may uncheck choix(4) depending on the current
' Carte Vitale beneficiary's AMO service field.
Option Strict Off
Option Explicit On
Friend Class FrmEnrFSEAux
	Inherits System.Windows.Forms.Form

	Public bform_active As Boolean

	Public KEcran As Double
	Public KEcranHorizontal As Double

	Private Sub bannule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAnnule.Click
        tampon(1) = "annule"
        Me.Close()

    End Sub


	Private Sub BOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BOK.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' flg_protection stays True only while the two frmconsult checkboxes are written, and is
        ' reset right after.
        flg_protection = True
		' With Option Strict Off the CheckState becomes a Boolean, so Unchecked (0) gives False
		' and both Checked (1) and Indeterminate (2) give True.
		frmconsult._choix_4.Checked = Me.choix(4).CheckState
		frmconsult._choix_5.Checked = Me.choix(5).CheckState
		flg_protection = False

		tampon(1) = "ok"
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Me.Close()

    End Sub

	Private Sub choix_Click(ByRef Index As Short, ByRef Value As Short)

	End Sub

    Public Sub FrmEnrFSEAux_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        bascommun_frm.DebutFormActivate(Me)
		bform_active = True
		flg_protection = False
		maj_TP_ecran(frmconsult, True, False)
        maj_TP_ecran(Me, False, True)

        ' Val turns a non-numeric or empty field into 0, so choix(4) is unchecked only when the
        ' field of the beneficiary indexed by benec reads exactly 11.
        If Val(Teleservices.structures_publiques_cartevitale.VITALE.benef(Teleservices.structures_publiques_cartevitale.benec).Fields(Teleservices.structures_publiques_cartevitale.VITALE_SERVICE_AMO)) = 11 Then
			choix(4).CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		bform_active = False


        bascommun_frm.FinFormActivate(Me, False)
    End Sub

    Public Sub FrmEnrFSEAux_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        bascommun_frm.DebutFormLoad(Me, False)

    End Sub
	
	Public Sub FrmEnrFSEAux_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        bascommun_frm.FinFormDeactivate(Me, "")

    End Sub
	
	Public Sub FrmEnrFSEAux_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        bascommun_frm.FinFormUnload(Me)

    End Sub
End Class
