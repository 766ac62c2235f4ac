' Form handlers that pass each lifecycle event (load, activation, deactivation, close) straight to
' shared routines, giving the form only the behaviour those routines supply.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
#Region "FrmNonUtilisee"
Partial Friend Class FrmNonUtilisee
	Inherits System.Windows.Forms.Form
	
	
	Public Sub FrmNonUtilisee_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
		' Hands the form and an empty string to the shared deactivation routine.
		Call FinFormDeactivate(Me, "")
	End Sub
	
	
	Public Sub FrmNonUtilisee_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' The False argument is the only setting this form passes to the shared load routine.
		Call DebutFormLoad(Me, False)
	End Sub
	
	Public Sub FrmNonUtilisee_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		Call DebutFormActivate(Me)
	End Sub
	
	Public Sub FrmNonUtilisee_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		' Runs after the form has closed, so the shared unload routine sees the form after its
		' closing has finished.
		Call FinFormUnload(Me)
	End Sub
End Class
#End Region 
