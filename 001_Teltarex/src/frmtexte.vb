' Displays a text block passed in through the shared tampon array and returns the result through
' the same array. The caller puts a mode keyword in tampon(0), the text in tampon(1) and the title
' in tampon(2), which is also the help record number in mode "aide". OK and Cancel only hide the
' form, so the caller can read the array afterwards. Activate, deactivate and close events hand
' off to common form helpers.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports Teleservices.ImprimanteUtil
Friend Class frmtexte
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Printer settings for this form, set in Load from the form name and used by InitPrinter when
	''' printing.
	''' </summary>
	Private Imprimante As TypeImprimante
	
    ''' <summary>
    ''' Text box and form geometry before the full-screen switch, saved in twips.
    ''' </summary>
    Private lmemWidhtTexte As Integer
    Private lmemHeightTexte As Integer
    Private lmemTopTexte As Integer
    Private lmemLeftTexte As Integer

    Private lmemWidhtForm As Integer
    Private lmemHeightForm As Integer
    Private lmemTopForm As Integer
    Private lmemLeftForm As Integer

    Public KEcran As Double
    Public KEcranHorizontal As Double

    Private Printer As New Printer

	
	Private Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
		
        BasCommun.tampon(0) = ""
		Me.Hide()
		
	End Sub
	
	''' <summary>
	''' Sizes the form to the primary screen and the text box to the screen minus margins from
	''' ajust_screen. It then hides the button so the switch happens only once, and drops the font
	''' to 8 points.
	''' </summary>
	Private Sub BEcranPlein_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BEcranPlein.Click

        lmemWidhtTexte = _PixelsToTwipsX(Texte.Width)
        lmemHeightTexte = _PixelsToTwipsY(Texte.Height)
        lmemTopTexte = _PixelsToTwipsY(Texte.Top)
        lmemLeftTexte = _PixelsToTwipsX(Texte.Left)

        lmemWidhtForm = _PixelsToTwipsX(Me.Width)
        lmemHeightForm = _PixelsToTwipsY(Me.Height)
        lmemTopForm = _PixelsToTwipsY(Me.Top)
        lmemLeftForm = _PixelsToTwipsX(Me.Left)

        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Height = Screen.PrimaryScreen.Bounds.Height
        Me.Top = 0
        Me.Left = 0

        Texte.Width = _TwipsToPixelsX(_PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) - ajust_screen("w", 50, False))
        Texte.Height = _TwipsToPixelsY(_PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) - ajust_screen("h", 400, False))
        Texte.Top = 0
        Texte.Left = 0

        BEcranPlein.Visible = False
        Texte.Font = VB6.FontChangeSize(Texte.Font, 8)
        Texte.Focus()

    End Sub
	
	Public Sub frmtexte_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		
		DebutFormActivate(Me)
		
		FinFormActivate(Me, False)
        Texte.Focus()
		
	End Sub
	
	''' <summary>
	''' Passes keys through the text box handler; a character code of zero marks the key as handled
	''' so it is discarded.
	''' </summary>
	Private Sub frmtexte_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call texte_KeyPress(Texte, New System.Windows.Forms.KeyPressEventArgs(Chr(KeyAscii)))
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Public Sub frmtexte_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
		
		DebutFormLoad(Me, False)
		
		InitImprimante(Imprimante, Me.Name)
		
		' Option Compare Text makes these keyword matches case-insensitive, so "sts" selects the
		' "STS" branch.
		Select Case tampon(0)
			' These modes use the fixed-pitch screen font at 10 points and keep full screen
			' unavailable.
			Case "cps", "vitale", "fse", "optimise", "scanner", "lot", "fichier", "config", "tla"
				Texte.Font = VB6.FontChangeName(Texte.Font, Parametres.Ecran.NamePoliceChasseFixe)
				Texte.Font = VB6.FontChangeSize(Texte.Font, 10)
				Texte.Text = tampon(1)
				BEcranPlein.Visible = False
			Case "aide"
				Texte.Text = tampon(1)
				num.Text = tampon(2)
				' Loads the help record numbered by tampon(2) into Aide so its liaison field can
				' be shown.
				SelEnrTb(CInt(num.Text), Aide, IdErreurSelEnrTbEnr0, "")
				liaison.Text = Aide.Fields.Item("liaison").Value
				_l_texte_0.Visible = True
				_l_texte_1.Visible = True
				num.Visible = True
				liaison.Visible = True
            Case "STS"
                Texte.Font = VB6.FontChangeName(Texte.Font, Parametres.Ecran.NamePoliceChasseFixe)
                Texte.Font = VB6.FontChangeSize(Texte.Font, 8)
                Texte.Text = tampon(1)
            Case Else
                ' An unknown mode stops only in debug runs; otherwise the form opens with an empty
                ' text box.
                If flg_debug Then sp_arret(id_arret, "")
		End Select
		' Every mode takes its title from tampon(2), so in "aide" the title is the record number.
		Me.Text = tampon(2)
	End Sub
	
	Private Sub imprime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imprime.Click
		' Each print uses a new Printer; if InitPrinter fails nothing is printed, and EndDoc sends
		' the job.
		Dim Imp As New Printer
		If InitPrinter(Imp, Imprimante) = False Then Exit Sub
		Imp.Font = VB6.FontChangeSize(Imp.Font, 8)
		Imp.Print(Texte.Text)
		Imp.EndDoc()
	End Sub
	
	Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
		
		' Callers tell confirmation from cancel by checking tampon(0) for "ok"; cancel sets it to
		' an empty string.
		tampon(0) = "ok"
		tampon(1) = Texte.Text
		tampon(2) = num.Text
		tampon(3) = liaison.Text
		Me.Hide()
		
	End Sub
	
	Private Sub texte_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Texte.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Public Sub frmtexte_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
		
		FinFormDeactivate(Me, "")
		
	End Sub
	
	Public Sub frmtexte_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		
		FinFormUnload(Me)
		
	End Sub
End Class
