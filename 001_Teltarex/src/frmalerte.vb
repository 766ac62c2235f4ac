' Shows an alert text in a rich text box and reacts to clicks on its lines: a web link or a
' "DS_Docs" path is opened through the shell, while an abstract reference or a prescribed drug
' name switches to a panel of two web browsers filled by the Vidal interface. The panel and
' browser layout is computed once per opening, guarded by AffichageInitialise, which FormClosed
' resets. Each browser keeps its base height in twips in Tag, so later clicks can restore either
' one slot or a doubled height. The return button first leaves the abstract panel and only closes
' the form on a second press.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices.ImprimanteUtil

Friend Class frmalerte
	Inherits System.Windows.Forms.Form
	Public KEcran As Double
	Public KEcranHorizontal As Double
    ''' <summary>
    ''' Product codes parsed by Texte_Click, reused by BAbstractComplet_Click to reload both
    ''' browsers.
    ''' </summary>
    Dim CodeProduitGlobal1 As String
    Dim CodeProduitGlobal2 As String
    Dim IdAbstract As Short
    Dim AffichageInitialise As Boolean
	Private Sub BAbstractComplet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAbstractComplet.Click
		' Reloads both browsers with the codes from the last abstract click, passing -1 instead of
		' the parsed abstract id.
		vidal.interface_vidal.InitWebBrowser(CodeProduitGlobal1, _WebBrowser_0, -1)
		vidal.interface_vidal.InitWebBrowser(CodeProduitGlobal2, _WebBrowser_1, -1)
		
		' With the second browser hidden, the first takes twice its stored twips height and fills
		' both slots.
		If _WebBrowser_1.Visible = False Then
			_WebBrowser_0.Height = _TwipsToPixelsY(2 * CDbl(_WebBrowser_0.Tag))
		End If
	End Sub
	
	Private Sub brETOUR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BRetour.Click
		' While the abstract panel is shown, the button goes back to the text instead of closing.
		If SSAbstract.Visible Then
			SSAbstract.Visible = False
			BAbstractComplet.Visible = False
			Texte.Visible = True
		Else
			Me.Close()
		End If
		
	End Sub
	
	Public Sub frmalerte_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		Dim NbAbstract As Short
		Call DebutFormActivate(Me)
		' Layout runs once per opening; the flag is cleared in FormClosed so a reopened form is
		' laid out again.
		If Not AffichageInitialise Then
		
		Texte.Font = VB6.FontChangeName(Texte.Font, Parametres.Ecran.NamePolice)
		Texte.Font = VB6.FontChangeBold(Texte.Font, False)
        Texte.Rtf = tampon(0)
		Texte.Visible = True
        With SSAbstract
			.Visible = False
			.Top = Texte.Top
			.Left = Texte.Left
			.Width = Texte.Width
			.Height = Texte.Height
		End With
		With _WebBrowser_0
			' NbAbstract is still 0 here, so the first browser sits 200 twips from the panel top.
			.Top = _TwipsToPixelsY(200 + (NbAbstract * (_PixelsToTwipsY(_WebBrowser_0.Height) + 100)))
			.Left = _TwipsToPixelsX(100)
			.Width = _TwipsToPixelsX(_PixelsToTwipsX(SSAbstract.Width) - 400)
			' Each browser gets half of the panel height minus 1200 twips: a 7200-twip panel gives
			' (7200 - 1200) / 2 = 3000 twips each, and the second browser's top becomes 200 + 3000
			' + 100 = 3300.
			.Height = _TwipsToPixelsY((_PixelsToTwipsY(SSAbstract.Height) - 1200) / 2)
			' Tag keeps the base height in twips for the later single or doubled resizing.
			.Tag = _PixelsToTwipsY(.Height)
		End With
		NbAbstract = 1
		With _WebBrowser_1
			.Top = _TwipsToPixelsY(200 + (NbAbstract * (_PixelsToTwipsY(_WebBrowser_0.Height) + 100)))
			.Left = _TwipsToPixelsX(100)
			.Width = _TwipsToPixelsX(_PixelsToTwipsX(SSAbstract.Width) - 400)
			.Height = _TwipsToPixelsY((_PixelsToTwipsY(SSAbstract.Height) - 1200) / 2)
			.Tag = _PixelsToTwipsY(.Height)
		End With
		AffichageInitialise = True
		End If
		Call FinFormActivate(Me, False)
	End Sub
	
	Private Sub frmalerte_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Click
		' A click anywhere on the form acts like the return button.
		brETOUR_Click(BRetour, New System.EventArgs())
	End Sub
	
	Private Sub frmalerte_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyAscii As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		' Only the key code is passed on to the shared keyboard handler.
		Call gestion_clavier(KeyAscii, Me)
	End Sub
	Public Sub frmalerte_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
		
		Call DebutFormLoad(Me, False)
	End Sub
	
	Public Sub frmalerte_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		AffichageInitialise = False
		Call FinFormUnload(Me)
	End Sub
	
	Private Sub Texte_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Texte.Click
		
		Dim MousePointerInit As System.Windows.Forms.Cursor
		Dim IPos As Integer
		Dim SousChaine As String
		Dim Chaine As String
		Dim I As Short
        Dim PositionDansligne As Integer
        Dim Fsec As Integer
        Dim F1 As Integer
        Dim F2 As Integer

		' The cursor is saved here and restored at the end of the method.
		MousePointerInit = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Chaine = Texte.Text
        ' ExtraitLigne returns the clicked line and sets PositionDansligne; the appended space
        ' ensures a link at the end of the line still has a terminating space.
        Chaine = ExtraitLigne(Chaine, (Texte.SelectionStart), PositionDansligne) & " "
		
        IPos = VB.InStr(Chaine, "http", CompareMethod.Text)
        If IPos > 0 Then
            'ici il faut que je recalcule l'adresse du médicament pour les services web VIDAL
            SousChaine = VB.Mid(Chaine, IPos)
            IPos = InStr(SousChaine, " ", CompareMethod.Text)
            If IPos > 0 Then
                ' The extracted link keeps its trailing space.
                SousChaine = VB.Left(SousChaine, IPos)
            Else
                SousChaine = ""
            End If
            SousChaine = ModifHttpVidal(SousChaine)
            ShellExecute(Me.Handle.ToInt32(), "open", SousChaine, 0, 0, SW_NORMAL)
        Else
            IPos = InStr(Chaine, "DS_Docs", CompareMethod.Text)
            If IPos > 0 Then
                ' The text after "DS_Docs" (7 characters) is appended to the local base folder and
                ' "BaseSempDocs".
                SousChaine = RepertoireAltybaseLoocal & "BaseSempDocs" & VB.Mid(Chaine, IPos + 7)
                ShellExecute(Me.Handle.ToInt32(), "open", SousChaine, 0, 0, SW_NORMAL)
            Else
                IPos = InStr(Chaine, "détails dans les abstract", CompareMethod.Text)
                If IPos > 0 Then
                    Chaine = VB.Mid(Chaine, IPos)
                    IPos = InStr(Chaine, "(", CompareMethod.Text)
                    ' Expects "(code1 - code2 - id)": for "(AB - CD - 5)", IPos=1, F1=5, F2=10,
                    ' Fsec=13, giving code1 "AB", code2 "CD" and id 5, with the spaces around each
                    ' dash skipped by the -2/+2/-3 offsets.
                    F1 = InStr(IPos + 1, Chaine, "-", CompareMethod.Text)
                    F2 = InStr(F1 + 1, Chaine, "-", CompareMethod.Text)
                    Fsec = InStr(F2 + 1, Chaine, ")", CompareMethod.Text)
                    CodeProduitGlobal1 = VB.Mid(Chaine, IPos + 1, (F1 - IPos) - 2)
                    CodeProduitGlobal2 = VB.Mid(Chaine, F1 + 2, (F2 - F1) - 3)
                    IdAbstract = Val(VB.Mid(Chaine, F2 + 2, (Fsec - F2) - 2))
                    vidal.interface_vidal.InitWebBrowser(CodeProduitGlobal1, _WebBrowser_0, IdAbstract)
                    vidal.interface_vidal.InitWebBrowser(CodeProduitGlobal2, _WebBrowser_1, IdAbstract)
                    SSAbstract.Visible = True
                    Texte.Visible = False
                    _WebBrowser_0.Height = _TwipsToPixelsY(CDbl(_WebBrowser_0.Tag))
                    ' When the second code is not 6 characters long, the first browser takes the
                    ' doubled height.
                    If Len(CodeProduitGlobal2) <> 6 Then
                        _WebBrowser_0.Height = _TwipsToPixelsY(2 * CDbl(_WebBrowser_0.Tag))
                    End If
                Else
                    ' A click on a drug name shows abstracts without a specific abstract id.
                    IdAbstract = -1
                    For I = 0 To OrdonnanceTraitement.NbMedicament - 1
                        IPos = InStr(Chaine, OrdonnanceTraitement.Medicament(I).LibellePublicMed, CompareMethod.Text)
                        ' Picks the first medication whose public label appears in the line and
                        ' spans the click; IPos - 1 converts the 1-based InStr position to the
                        ' 0-based offset in PositionDansligne.
                        If IPos > 0 And (IPos - 1) <= PositionDansligne And (IPos - 1 + Len(OrdonnanceTraitement.Medicament(I).LibellePublicMed)) >= PositionDansligne Then
                            Exit For
                        End If
                    Next I
                    If I < OrdonnanceTraitement.NbMedicament Then
                        
                        SSAbstract.Visible = True
                        Texte.Visible = False
                        vidal.interface_vidal.InitWebBrowser(OrdonnanceTraitement.Medicament(I).CodeSpecialiteGlobalPourAbstract, _WebBrowser_0, IdAbstract) 'codespecialiteOUGroupecode
                        ' The second browser receives an empty code; only the first one shows
                        ' content, at double height.
                        vidal.interface_vidal.InitWebBrowser("", _WebBrowser_1, IdAbstract)
                        SSAbstract.Visible = True
                        _WebBrowser_0.Height = _TwipsToPixelsY(2 * CDbl(_WebBrowser_0.Tag))
                        BAbstractComplet.Visible = False
                    End If
                End If
            End If
        End If
		
		System.Windows.Forms.Cursor.Current = MousePointerInit
	End Sub
	
	Private Sub texte_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Texte.Enter
		
		Call frmglossaire.GestionGlossaire(Texte, -8, 2, 7, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
	End Sub
	Private Sub Texte_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Call frmglossaire.GestionGlossaire(Texte, KeyCode, Shift, 1, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
		' When KeyCode is 0 after the glossary handler, the key is marked handled.
		If (KeyCode = 0) Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Public Sub frmalerte_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
		' Deactivation is delegated to the shared form handler with an empty string argument.
		Call FinFormDeactivate(Me, "")
	End Sub
End Class
