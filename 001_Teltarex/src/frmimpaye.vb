' Shows a patient's unpaid items and their total in a dialog. On load, it fills the list through
' frmrecette, recomputes the patient's unpaid amount, and passes it through SqlAjout and SqlUpdate
' on patient_data. It then formats the stored value for display. Activation, deactivation, key
' presses and closing are handed to shared form helpers.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmimpaye
	Inherits System.Windows.Forms.Form
	Public KEcran, KEcranHorizontal As Double
	
	Sub frmimpaye_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		bascommun_frm.DebutFormActivate(Me)
		bascommun_frm.FinFormActivate(Me, False)
	End Sub
	
	Sub frmimpaye_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
		bascommun_frm.FinFormDeactivate(Me, "")
	End Sub
	
	Private Sub frmimpaye_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		Call gestion_clavier(KeyCode, Me)
	End Sub
	
	Sub frmimpaye_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		bascommun_frm.DebutFormLoad(Me, False)
		
		Me.impaye_perso.Items.Clear()
		frmrecette.maj_limpaye_perso(impaye_perso, False)
		
		' These run in order for the patient_data row whose num matches the current patient.
		Call SqlInit()
		Call SqlAjout("impaye", calcul_impaye_perso(patient.NumPatient), False)
		Call SqlUpdate(db_pat, "patient_data", " where num = " & patient.NumPatient, 0, False)
		
		' The total is read back from tbPatient's impaye field and divided by 100, so a stored
		' 1250 is formatted as 12.5.
		total_perso.Text = PrixCadre(Val(Reduc(tbPatient.Fields("impaye").Value, 0)) / 100, Nothing, Nothing, Nothing, Nothing, "")
	End Sub
	
	Sub frmimpaye_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		bascommun_frm.FinFormUnload(Me)
	End Sub
	
	Public Sub Protection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		
	End Sub
	
	Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
		' Hiding keeps the form instance alive, so FormClosed, and with it FinFormUnload, does not
		' run here.
		Me.Hide()
	End Sub
End Class
