' Centres a control inside a form and reports the primary screen's resolution and related display
' state. centre_controle can first size the form around the control before centring it;
' CentreControle only centres. DetailsEcran turns the screen bounds into twips and back into pixel
' counts, sorts them by aspect ratio to a known resolution name, and adds the Parametres.Ecran
' values and the active form and control. It returns either that full report or just "width x
' height".
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Timers
Imports Teleservices.ImprimanteUtil
Imports Teleservices.SpoolerUtil
Imports Teleservices.FolderUtil
Imports VB = Microsoft.VisualBasic
Imports VBelse = Microsoft.VisualBasic.Compatibility.VB6.Support
Imports WinFrm = System.Windows.Forms
Imports System.Data.Common
Imports WinForms = System.Windows.Forms

Partial Module bascommun_frm
	Public Sub centre_controle(ByRef c As System.Windows.Forms.Control, ByRef f As System.Windows.Forms.Form, Optional ByRef t As Object = Nothing)
		'----------------------------------------------------------------
		' redimensionne la Form si c'est demandé
		'----------------------------------------------------------------
		Dim flgcomplet As Boolean
		If IsNothing(t) Then
			flgcomplet = False
		Else
			' CBool accepts True/False strings and numbers, where any nonzero number gives True;
			' any other string throws InvalidCastException.
			flgcomplet = CBool(t)
		End If

		' Resizes only when t converts to True and the form is in normal state; the form becomes the
		' control size plus fixed margins.
		If flgcomplet And f.WindowState = System.Windows.Forms.FormWindowState.Normal Then
			' Example: a 400x300 control gives a form 410 wide and 327 high.
			f.Height = c.Height + 27
			f.Width = c.Width + 10
		End If

		'----------------------------------------------------------------
		' centre le contrôle dans la Form
		'----------------------------------------------------------------
		c.Top = (f.ClientRectangle.Height - c.Height) / 2
		c.Left = (f.ClientRectangle.Width - c.Width) / 2

	End Sub



	Public Sub CentreControle(ByRef Controle As System.Windows.Forms.Control, ByRef f As System.Windows.Forms.Form)
        With Controle
            ' Math.Abs keeps the offset positive even when the control is larger. For a client
            ' height of 200 and a control of 300, Top becomes 50 rather than -50, so the control
            ' overflows at the bottom.
            .Top = Math.Abs(f.ClientRectangle.Height - .Height) / 2
            .Left = Math.Abs(f.ClientRectangle.Width - .Width) / 2
        End With
	End Sub


	Public Function DetailsEcran(Optional ByRef flgcomplet As Boolean = False) As String
		Dim NomEcran As String
		Dim u_w As Integer
		Dim u_h As Integer

		DetailsEcran = ""

		DetailsEcran = DetailsEcran & "Screen:" & CrLf
		DetailsEcran = DetailsEcran & "   .Height: " & _PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) & " twips" & CrLf
		DetailsEcran = DetailsEcran & "   .width: " & _PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) & " twips" & CrLf
		DetailsEcran = DetailsEcran & "   .TwipsPerPixelX: " & VBelse.TwipsPerPixelX & CrLf
		DetailsEcran = DetailsEcran & "   .TwipsPerPixelY: " & VBelse.TwipsPerPixelY & CrLf
		DetailsEcran = DetailsEcran & CrLf

		' Dividing the twips value by TwipsPerPixelX gives a pixel count again, which is then
		' matched against the resolution table below.
		u_w = _PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) / VBelse.TwipsPerPixelX
		u_h = _PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) / VBelse.TwipsPerPixelY

		' Stays "????" when the pixel size is not listed under the detected ratio.
		NomEcran = "????"
		' The ratios are compared exactly as floating-point values. A size whose ratio is only
		' close, such as 1366/768 ≈ 1.7786 against 16/9 ≈ 1.7778, falls through. This is why
		' 1366x768 is added explicitly in the next test.
		If (_PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) / _PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height)) = (4 / 3) Then
			DetailsEcran = DetailsEcran & "   Ecran 4:3"
			If u_w = 800 And u_h = 600 Then NomEcran = "SVGA"
			If u_w = 1024 And u_h = 768 Then NomEcran = "XVGA"
			If u_w = 1280 And u_h = 960 Then NomEcran = "SXGA"
			If u_w = 1400 And u_h = 1050 Then NomEcran = "SXGA+"
			If u_w = 1600 And u_h = 1200 Then NomEcran = "UXGA"
			If u_w = 2048 And u_h = 1536 Then NomEcran = "QXGA"
		ElseIf (_PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) / _PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height)) = (16 / 9) Or (u_w = 1366 And u_h = 768) Then
			DetailsEcran = DetailsEcran & "   Ecran 16:9"
			If u_w = 1280 And u_h = 720 Then NomEcran = "HD 720"
			If u_w = 1366 And u_h = 768 Then NomEcran = "HD 768"
			If u_w = 1600 And u_h = 900 Then NomEcran = "HD 900"
			If u_w = 1920 And u_h = 1080 Then NomEcran = "HD 1080"
			If u_w = 2560 And u_h = 1440 Then NomEcran = "HD 1440"
		ElseIf (_PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) / _PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height)) = 1.6 Then
			DetailsEcran = DetailsEcran & "   Ecran 16:10"
			If u_w = 1280 And u_h = 800 Then NomEcran = "WXGA"
			If u_w = 1440 And u_h = 900 Then NomEcran = "WSXGA"
			If u_w = 1680 And u_h = 1050 Then NomEcran = "WSXGA+"
			If u_w = 1920 And u_h = 1200 Then NomEcran = "WUXGA"
			If u_w = 2560 And u_h = 1600 Then NomEcran = "WQXGA"
		Else
            ' Unknown ratios still report the pixel size with the name "????".
            DetailsEcran = DetailsEcran & "   Ecran ??:??   "
		End If
		DetailsEcran = DetailsEcran & "   Resolution: " & NomEcran & " = " & u_w & " x " & u_h
		DetailsEcran = DetailsEcran & BasChaine.CrLf & BasChaine.CrLf

        With Parametres.Ecran
            DetailsEcran = DetailsEcran & "Parametres.ecran" & CrLf
            DetailsEcran = DetailsEcran & "   .K = " & .k & CrLf
            DetailsEcran = DetailsEcran & "   .k1 = " & .K1 & CrLf
            DetailsEcran = DetailsEcran & "   .MdiHeight = " & .MdiHeight & CrLf
            DetailsEcran = DetailsEcran & "   .MdiWidth = " & .MdiWidth & CrLf
            DetailsEcran = DetailsEcran & "   .NamePolice = " & .NamePolice & CrLf
            DetailsEcran = DetailsEcran & "   .NamePoliceChasseFixe = " & .NamePoliceChasseFixe & CrLf
            DetailsEcran = DetailsEcran & "   .Rapport = " & .Rapport & CrLf
            DetailsEcran = DetailsEcran & CrLf
        End With

		' The active control is read only when a form is active. GetActiveControl is called once
		' for the test and again for the With block.
		If Not (System.Windows.Forms.Form.ActiveForm Is Nothing) Then
            With System.Windows.Forms.Form.ActiveForm
                DetailsEcran = DetailsEcran & "Screen.ActiveForm" & CrLf
                DetailsEcran = DetailsEcran & "   .name = " & .Name & CrLf
                DetailsEcran = DetailsEcran & CrLf
            End With
            If Not (VBelse.GetActiveControl() Is Nothing) Then
                With VBelse.GetActiveControl()
                    DetailsEcran = DetailsEcran & "Screen.ActiveControl" & CrLf
                    DetailsEcran = DetailsEcran & "   .name = " & .Name & CrLf
                    DetailsEcran = DetailsEcran & CrLf
                End With
            End If
        End If
		' When flgcomplet is False, the whole report is discarded. The caller gets only the size,
		' such as "1920 x 1080".
		If flgcomplet Then
            Return DetailsEcran
        End If
        Return u_w & " x " & u_h
    End Function

End Module
