' Shows the text returned by BasSysteme.DetailsSystemeInfo in one text box until the user presses
' the return button. The shared bascommun_frm helpers run on load, deactivation and close.
Option Strict Off
Option Explicit On
Friend Class frmsysinfo
	Inherits System.Windows.Forms.Form

	Public KEcran As Double
	Public KEcranHorizontal As Double


	''' <summary>
	''' Left empty. The activation helpers run once in Load instead.
	''' </summary>
	Public Sub frmsysinfo_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
	End Sub

    Public Sub frmsysinfo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The details are read only when the form loads, so later activations do not refresh them.
        texte.Text = BasSysteme.DetailsSystemeInfo()

        bascommun_frm.DebutFormActivate(Me)
        bascommun_frm.FinFormActivate(Me, False)

    End Sub

	Public Sub frmsysinfo_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        bascommun_frm.FinFormUnload(Me)

	End Sub

    Private Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click

        Me.Close()
    End Sub

    Public Sub frmsysinfo_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        bascommun_frm.FinFormDeactivate(Me, "")
    End Sub

End Class
