Friend Class frmEnd
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Closes the form; Timer1_Tick also calls this, so the same close path runs whether the user
	''' clicks OK or the timer fires.
	''' </summary>
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Me.Close()
	End Sub

	Private Sub frmEnd_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Text = "Sauvegarde DALNERIA  V" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision
		Timer1.Enabled = True
	End Sub

	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		' Calls the OK handler directly, so the first tick closes the form exactly as a click
		' would.
		cmdOK_Click(cmdOK, New System.EventArgs())
	End Sub
End Class
