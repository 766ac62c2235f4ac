' Loads a letter, a letter template or a disk file into a rich text box and writes it back to
' where it was read from. factivate turns the request left in tampon into f_edit plus either
' NumEnr or NomFichier, and Enregistrer uses that same pair to pick the table or the file. The
' save button's Enabled state serves as the modified flag: text and style changes set it, and each
' completed write clears it. Starting a new text, opening a file or going back saves first while
' it is set. ModeForm equal to IdModeFormEdit makes the text read-only and blocks saving.
Option Compare Text
Option Strict Off
Option Explicit On
''' <summary>
''' Traitement de texte (écrans 108, 298, 398). tampon(0) dit quoi éditer, tampon(1) quel
''' enregistrement : "nouveau" (courrier créé dans docu_data, texte repris de son modèle),
''' "modif" ou "edit" (lecture seule) d'un courrier, "modele" ou "modele_edit" d'un modèle de
''' cour_base, "fichier" d'un fichier (tampon(1) son chemin, vide pour un nouveau texte). Les
''' textes des courriers sont gardés compressés (CompresseChaine), ceux des modèles tels quels.
''' </summary>
Partial Friend Class EDITRTF

    ''' <summary>
    ''' Zone de texte dont FontColor (couleur OLE) colore la sélection (frmcolors).
    ''' </summary>
    Public Class TexteRTF
        Inherits CTRLTeltarex.RichTextBoxPrintCtrl
        ''' <summary>
        ''' Reads and writes the selection colour as an OLE colour number, converted through
        ''' ColorTranslator in both directions, so callers that work in OLE values can colour the
        ''' selected text.
        ''' </summary>
        Public Property FontColor() As Integer
            Get
                Return ColorTranslator.ToOle(SelectionColor)
            End Get
            Set(ByVal value As Integer)
                SelectionColor = ColorTranslator.FromOle(value)
            End Set
        End Property
    End Class

    Public KEcran As Double
    Public KEcranHorizontal As Double
    ''' <summary>
    ''' 1 means editable; factivate sets IdModeFormEdit for read-only letters, and that value keeps
    ''' the save button off in texte_TextChanged, Style_CheckedChanged and Enregistrer.
    ''' </summary>
    Public ModeForm As Short
    ''' <summary>
    ''' "fichier", "docu" (courrier de docu_data) ou "modele" (cour_base).
    ''' </summary>
    Public f_edit As String = "fichier"
    ''' <summary>
    ''' Record number in docu_data or cour_base taken from tampon(1); Enregistrer writes back to
    ''' that same record.
    ''' </summary>
    Private NumEnr As Integer
    ''' <summary>
    ''' Path of the edited file; empty for a new untitled text, which Enregistrer only writes after
    ''' Save As has given it a name.
    ''' </summary>
    Private NomFichier As String = ""
    Private NumFrmRetour As Short
    ''' <summary>
    ''' True while texte_SelectionChanged sets the style buttons, so Style_CheckedChanged does not
    ''' turn those updates into a new font on the selection.
    ''' </summary>
    Private majBarre As Boolean
    ''' <summary>
    ''' Character index where the next printed page begins; imprime_Click resets it to 0 for each
    ''' job and ImprimePage advances it page by page.
    ''' </summary>
    Private debutImpression As Integer

    ''' <summary>
    ''' Met dans rtb un texte enregistré : RTF s'il commence par {\rtf, texte simple sinon.
    ''' </summary>
    Public Shared Sub lec_texteRTF(ByVal s As String, ByVal rtb As RichTextBox)
        ' A Nothing becomes empty so StartsWith can be called; text without the RTF header, such
        ' as a plain-text letter, is loaded as plain text so its braces are not parsed as RTF.
        If s Is Nothing Then s = ""
        If s.StartsWith("{\rtf") Then
            rtb.Rtf = s
        Else
            rtb.Text = s
        End If
    End Sub

    Public Shared Function ecr_texteRTF(ByVal rtb As RichTextBox) As String
        ' Always RTF, even for text that was loaded as plain, so a plain letter is stored as RTF
        ' after its first save.
        Return rtb.Rtf
    End Function

    Private Sub EDITRTF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DebutFormLoad(Me, False)
    End Sub

    ''' <summary>
    ''' Runs on each activation: it takes the request left in tampon, loads the matching text,
    ''' registers the window with the MDI menus and leaves the save button off, because loading the
    ''' text has already raised TextChanged.
    ''' </summary>
    Public Sub factivate()
        DebutFormActivate(Me)
        Dim mode As String = CStr(RemplaceNull(tampon(0), ""))
        NumEnr = CInt(Val(RemplaceNull(tampon(1), 0)))
        tampon(0) = "" ' la demande est prise (l'écran ouvert ensuite n'y lit pas la sienne)
        ' Every request starts editable; only the "edit" mode turns read-only afterwards, so
        ' "modele_edit" stays editable like "modele".
        texte.ReadOnly = False
        ModeForm = 1
        Select Case mode
            Case "nouveau", "modif", "edit"
                f_edit = "docu"
                Dim rs As DAO.Recordset = Nothing
                Teleservices.BaseUtil.OuvertureTable(db_docu, rs, "docu_data", 0, False, "")
                If SelEnrTb(NumEnr, rs, IdErreurSelEnrTbMessage, "") Then
                    tout.Text = BasChaine.Reduc(rs.Fields("nom").Value, 0)
                    If mode = "nouveau" Then
                        ' A new letter starts from its template's text; a num_modele of 0 or Null
                        ' gives an empty text, and later saves go to the letter, never to the
                        ' template.
                        lec_texteRTF(Modele(CInt(RemplaceNull(rs.Fields("num_modele").Value, 0))), texte)
                    Else
                        ' Letters are kept compressed, so their text is read through
                        ' DeCompresseChaine, the counterpart of the CompresseChaine call in
                        ' Enregistrer.
                        lec_texteRTF(BasChaine.DeCompresseChaine(rs.Fields("texte").Value), texte)
                    End If
                End If
                rs.Close()
                If mode = "edit" Then
                    ModeForm = IdModeFormEdit
                    texte.ReadOnly = True
                End If
            Case "modele", "modele_edit"
                f_edit = "modele"
                lec_texteRTF(Modele(NumEnr), texte)
                tout.Text = "Modèle : " & CStr(RemplaceNull(tampon(2), ""))
            Case "fichier"
                f_edit = "fichier"
                NomFichier = CStr(RemplaceNull(tampon(1), ""))
                texte.Clear()
                ' A path that does not exist still becomes NomFichier: the screen opens empty
                ' under that name and the first save creates the file.
                If NomFichier <> "" AndAlso System.IO.File.Exists(NomFichier) Then Ouvrir(NomFichier, False)
                tout.Text = If(NomFichier = "", "Nouveau texte", NomFichier)
        End Select
        NumFrmRetour = FrmMdi.maj_frm(Me, -1, "menu_outil_texte", True)
        FrmMdi.maj_menu_edit(1)
        ' Cleared after loading: setting Rtf or Text above has raised TextChanged, which would
        ' otherwise count the freshly loaded text as modified.
        enregistre.Enabled = False
        FinFormActivate(Me, False)
        texte.Focus()
    End Sub

    ' Texte du modèle n de cour_base, "" s'il n'y en a pas.
    Private Function Modele(ByVal n As Integer) As String
        Dim rs As DAO.Recordset = Nothing
        Modele = ""
        If n <= 0 Then Exit Function
        Teleservices.BaseUtil.OuvertureTable(db_com, rs, "cour_base", 0, False, "")
        If SelEnrTb(n, rs, IdErreurSelEnrTb, "") Then Modele = BasChaine.Reduc(rs.Fields("texte").Value, 0)
        rs.Close()
    End Function

    Private Sub EDITRTF_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        FrmMdi.maj_menu_edit(0)
        FinFormDeactivate(Me, "menu_outil_texte")
    End Sub

    Private Sub EDITRTF_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        FinFormUnload(Me)
    End Sub

    Private Sub texte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles texte.TextChanged
        If ModeForm <> IdModeFormEdit Then enregistre.Enabled = True
    End Sub

    ' Les boutons de style suivent la police du début de la sélection.
    Private Sub texte_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles texte.SelectionChanged
        ' SelectionFont is Nothing when the selection mixes fonts; the box's own font then decides
        ' the button states.
        Dim f As Font = If(texte.SelectionFont, texte.Font)
        majBarre = True
        Bold.Checked = f.Bold
        Italic.Checked = f.Italic
        Under.Checked = f.Underline
        Strike.Checked = f.Strikeout
        majBarre = False
    End Sub

    Private Sub Style_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bold.CheckedChanged, Italic.CheckedChanged, Under.CheckedChanged, Strike.CheckedChanged
        If majBarre Or texte.ReadOnly Then Exit Sub
        Dim f As Font = If(texte.SelectionFont, texte.Font)
        Dim style As FontStyle = FontStyle.Regular
        If Bold.Checked Then style = style Or FontStyle.Bold
        If Italic.Checked Then style = style Or FontStyle.Italic
        If Under.Checked Then style = style Or FontStyle.Underline
        If Strike.Checked Then style = style Or FontStyle.Strikeout
        ' The style comes from all four buttons together, so with a mixed selection the whole
        ' selection takes the box font's family and size with that style.
        texte.SelectionFont = New Font(f, style)
        enregistre.Enabled = ModeForm <> IdModeFormEdit
    End Sub

    Public Sub Cmdcolors_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cmdcolors.Click
        If texte.ReadOnly Then Exit Sub
        AffichageFrm(frmcolors, Nothing, False)
    End Sub

    ''' <summary>
    ''' Colle le presse-papiers ; sans FlgMiseEnForme, le texte seul (Coller sans mise en forme).
    ''' </summary>
    Public Sub EditPasteProc(ByVal FlgMiseEnForme As Boolean)
        If texte.ReadOnly Then Exit Sub
        If FlgMiseEnForme Then
            texte.Paste()
        ElseIf Clipboard.ContainsText() Then
            ' A plain paste inserts only the clipboard's text over the selection; a clipboard
            ' without text leaves the box unchanged.
            texte.SelectedText = Clipboard.GetText()
        End If
    End Sub

    ''' <summary>
    ''' Saves without ever opening a dialog: an untitled file stays unsaved, unlike the button,
    ''' which asks for a name.
    ''' </summary>
    Public Sub enregistre_Click()
        Enregistrer(False)
    End Sub

    Private Sub enregistre_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles enregistre.Click
        Enregistrer(True)
    End Sub

    ' Ecrit le texte où il a été lu ; un fichier sans nom n'en demande un qu'à la demande de
    ' l'utilisateur (bouton), pas au changement de fenêtre.
    Private Sub Enregistrer(ByVal FlgDemandeNom As Boolean)
        If Not enregistre.Enabled Or ModeForm = IdModeFormEdit Then Exit Sub
        Dim rs As DAO.Recordset = Nothing
        Select Case f_edit
            Case "docu"
                Teleservices.BaseUtil.OuvertureTable(db_docu, rs, "docu_data", 0, False, "")
                ' A record that cannot be found leaves the save button on, so the text still
                ' counts as unsaved.
                If Not SelEnrTb(NumEnr, rs, IdErreurSelEnrTbMessage, "") Then Exit Sub
                rs.Edit()
                ' Letters are written compressed, with FlgCompresseTexteDeDocuData passed to
                ' CompresseChaine; templates below are written as plain RTF.
                rs.Fields("texte").Value = CompresseChaine(ecr_texteRTF(texte), FlgCompresseTexteDeDocuData)
                rs.Update()
                rs.Close()
            Case "modele"
                Teleservices.BaseUtil.OuvertureTable(db_com, rs, "cour_base", 0, False, "")
                If Not SelEnrTb(NumEnr, rs, IdErreurSelEnrTbMessage, "") Then Exit Sub
                rs.Edit()
                rs.Fields("texte").Value = ecr_texteRTF(texte)
                rs.Update()
                rs.Close()
            Case Else
                ' An untitled file is only written after Save As picks a name;
                ' menu_fichier_enregistrer_sous then clears the save button itself.
                If NomFichier = "" Then
                    If FlgDemandeNom Then menu_fichier_enregistrer_sous()
                    Exit Sub
                End If
                SauveFichier(NomFichier)
        End Select
        ' Reached only after a write, so a failed lookup or an unnamed file keeps the text marked
        ' as modified.
        enregistre.Enabled = False
    End Sub

    Private Sub SauveFichier(ByVal Nom As String)
        ' Option Compare Text makes this test case-insensitive: "note.TXT" is saved as plain text
        ' and loses its formatting, while any other extension, or none, gets RTF.
        If System.IO.Path.GetExtension(Nom) = ".txt" Then
            texte.SaveFile(Nom, RichTextBoxStreamType.PlainText)
        Else
            texte.SaveFile(Nom, RichTextBoxStreamType.RichText)
        End If
    End Sub

    ' Charge un fichier (RTF ou texte) à la place du texte, ou au curseur pour un import.
    Private Sub Ouvrir(ByVal Nom As String, ByVal FlgImport As Boolean)
        Dim s As String = System.IO.File.ReadAllText(Nom, System.Text.Encoding.Default)
        If FlgImport Then
            If s.StartsWith("{\rtf") Then texte.SelectedRtf = s Else texte.SelectedText = s
        Else
            lec_texteRTF(s, texte)
        End If
    End Sub

    Private Function ChoixFichier(ByVal dlg As FileDialog) As String
        dlg.Filter = "Documents (*.rtf;*.txt)|*.rtf;*.txt|Tous les fichiers|*.*"
        If NomFichier <> "" Then dlg.InitialDirectory = System.IO.Path.GetDirectoryName(NomFichier)
        ' Cancel gives an empty name, which every caller treats as no choice.
        If dlg.ShowDialog() <> DialogResult.OK Then Return ""
        Return dlg.FileName
    End Function

    Public Sub menu_fichier_nouveau()
        ' Pending changes are saved first, asking for a name if the text was never saved.
        If enregistre.Enabled Then Enregistrer(True)
        f_edit = "fichier"
        NomFichier = ""
        texte.Clear()
        texte.ReadOnly = False
        ModeForm = 1
        tout.Text = "Nouveau texte"
        enregistre.Enabled = False
    End Sub

    Public Sub menu_fichier_ouvrir()
        If enregistre.Enabled Then Enregistrer(True)
        Dim nom As String
        Using dlg As New OpenFileDialog
            nom = ChoixFichier(dlg)
        End Using
        If nom = "" Then Exit Sub
        f_edit = "fichier"
        NomFichier = nom
        ' Opening a file ends any letter or template mode: later saves go to the file.
        texte.ReadOnly = False
        ModeForm = 1
        Ouvrir(nom, False)
        tout.Text = nom
        enregistre.Enabled = False
    End Sub

    Public Sub menu_fichier_importer()
        If texte.ReadOnly Then Exit Sub
        Dim nom As String
        Using dlg As New OpenFileDialog
            nom = ChoixFichier(dlg)
        End Using
        If nom <> "" Then Ouvrir(nom, True)
    End Sub

    Public Sub menu_fichier_enregistrer()
        Enregistrer(True)
    End Sub

    Public Sub menu_fichier_enregistrer_sous()
        Dim nom As String
        Using dlg As New SaveFileDialog
            ' A name typed without an extension gets .rtf and is therefore saved as RTF by
            ' SauveFichier.
            dlg.DefaultExt = "rtf"
            nom = ChoixFichier(dlg)
        End Using
        If nom = "" Then Exit Sub
        ' Letters and templates are written out as a copy; only in file mode does the editor take
        ' the new name and count as saved.
        SauveFichier(nom)
        If f_edit = "fichier" Then
            NomFichier = nom
            tout.Text = nom
            enregistre.Enabled = False
        End If
    End Sub

    Public Sub imprime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imprime.Click
        Using pd As New System.Drawing.Printing.PrintDocument
            pd.DocumentName = tout.Text
            debutImpression = 0
            AddHandler pd.PrintPage, AddressOf ImprimePage
            pd.Print()
        End Using
    End Sub

    Private Sub ImprimePage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' The page at the scale Mono's printer needs, as clImpressionStandard sets it for the other prints.
        Dim echelle As New clImpressionStandard With {.ev = e}
        ' The control prints from the given index, and the returned index is where the next page
        ' resumes; pages follow while it is still below the text length.
        debutImpression = texte.Print(debutImpression, texte.TextLength, e)
        e.HasMorePages = debutImpression < texte.TextLength
    End Sub

    Public Sub retour_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles retour.Click
        If enregistre.Enabled Then Enregistrer(True)
        ' A return screen equal to this window's own Tag, or below 100, counts as having no
        ' calling screen.
        If NumFrmRetour = Val(Me.Tag) Or NumFrmRetour < 100 Then
            ' Sans écran d'appel : l'accueil du niveau (accueil, consultations, retour au dossier).
            Select Case NumMenu
                Case 2 : appel_frm_menu(204, False)
                Case 3 : appel_frm_menu(312, False)
                Case Else : appel_frm_menu(112, False)
            End Select
        Else
            appel_frm_menu(NumFrmRetour, False)
        End If
    End Sub

End Class
