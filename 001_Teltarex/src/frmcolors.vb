' Color picker that opens at the mouse cursor, paints sixteen picture boxes with the QBColor
' palette, and on a click sets the active MDI child's texte font color to the chosen entry, then
' closes. Form lifecycle events are forwarded to bascommun_frm helpers.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmcolors
	Inherits System.Windows.Forms.Form
	Private CurrColor As Short
	Public KEcran As Double 
	Public KEcranHorizontal As Double
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Me.Close()
	End Sub
	
	Public Sub frmcolors_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim Pos As BasSysteme.POINTAPI
		Dim x, y As Integer
		Dim I As Short
		
		bascommun_frm.DebutFormLoad(Me, False)
		BasSysteme.GetCursorPos(Pos)
		' Cursor position is in screen pixels, the same unit as the form's Top and Left, so it is
		' used as is.
		x = Pos.x
		y = Pos.y
		Me.Top = y
		Me.Left = x
		For I = 0 To 15
			Picture1.Item(I).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(I))
		Next I
	End Sub
	
	Public Sub frmcolors_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		bascommun_frm.FinFormUnload(Me)
	End Sub

	Private Sub Picture1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Picture1.Click
		Dim Index As Short = Picture1.GetIndex(eventSender)
		' The call is late-bound through CObj, so the active child must expose texte with a
		' FontColor member, or this fails at runtime.
		CObj(FrmMdi.ActiveMdiChild).texte.FontColor = QBColor(Index)

		Me.Close()
	End Sub
	
	Private Sub Picture1_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
		Dim Index As Short = Picture1.GetIndex(eventSender)
		
		If Index = CurrColor Then
		End If
	End Sub
	
	Public Sub frmcolors_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
		bascommun_frm.FinFormDeactivate(Me, "")
	End Sub
	
	Public Sub frmcolors_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		bascommun_frm.DebutFormActivate(Me)
	End Sub
End Class
