' An information window with a Texte text control and a Command1 button that closes it. Resizing
' keeps the text filling the client area with the button under its right edge, and focus entering
' the text moves to the button.
Option Strict Off
Option Explicit On
Namespace ZenveLio
Public Class frmInfo
	Inherits System.Windows.Forms.Form
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click   
        Close()
	End Sub
	
	
	Private Sub frmInfo_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		' Keeps a 330-twip right margin: the client width is converted to twips, reduced, then
		' converted back to pixels.
		Texte.Width = CInt(Teleservices.ImprimanteUtil._TwipsToPixelsX(Teleservices.ImprimanteUtil._PixelsToTwipsX(Me.ClientSize.Width) - 330))
		Texte.Height = Me.ClientSize.Height - Texte.Top - 40
		Command1.Left = Texte.Width + Texte.Left - Command1.Width
		Command1.Top = Texte.Height + Texte.Top + 5
	End Sub
	
	
	Private Sub Texte_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Texte.Enter
        Command1.Focus()
	End Sub

    Private Sub frmInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
End Namespace
