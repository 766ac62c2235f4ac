' Edits a patient's history in five multi-line text boxes, _ant_0 to _ant_4, each tied to one
' column of the patient row: ant_med, ant_chir, ant_allergie, ant_famil and ant_obs. factivate
' empties the boxes and calls maj_ecran. maj_ecran loads the columns and uses parseAntecedent to
' split each stored line into the text shown and a hidden code kept in listeCodesAntecedents.
' maj_enr rebuilds the stored form with compAntecedent and writes all five columns back. Key,
' mouse, focus and drag events on the boxes are passed to frmglossaire.GestionGlossaire, which
' gets the User, CCAM or Cim10 base chosen from the last digit of the control name, and the key
' handler keeps the code lists in step with merged lines and inserted codes. The navigation
' buttons save with maj_enr before opening another form, and losing activation closes this form.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices
Partial Friend Class frmantecedent
	Inherits System.Windows.Forms.Form

    Private Const frm_efface As Boolean = True

    Public n_data As Integer
    Public ModeForm As Short
	''' <summary>
	''' Form number returned by FrmMdi.maj_frm in factivate; retour_Click hands it to appel_frm_menu
	''' to go back.
	''' </summary>
	Private NumFrmRetour As Short
	''' <summary>
	''' mem_session and mem_sexe hold the session and sexe seen at the last factivate, so maj_fond
	''' runs again only when one of them changes; Load resets both to 0.
	''' </summary>
	Private mem_session As Short
    ''' <summary>
    ''' Printer settings set up in Load by InitImprimante, changed through config_impri and passed
    ''' to imprime_antecedent.
    ''' </summary>
    Private Imprimante As ImprimanteUtil.TypeImprimante
    Public KEcran As Double
    Public KEcranHorizontal As Double
    Private date_refus_ald As String
    Private archive As String
    Private cmp_ald As String

    Private mem_sexe As Short
    ''' <summary>
    ''' False between emptying the boxes and loading them. maj_enr does nothing while it is False,
    ''' so the empty boxes left by Load or factivate are never written over the stored history.
    ''' </summary>
    Private patientCharge As Boolean = False
    ''' <summary>
    ''' VB6-style printer object, reinitialised from Imprimante in config_impri.
    ''' </summary>
    Private Printer As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
    ''' <summary>
    ''' One list of codes per box, indexed by the box's digit 0 to 4. Entry i is the code of
    ''' displayed line i, or an empty string when the line has none. Load creates the five lists, so
    ''' parseAntecedent and the key handler must not run before it.
    ''' </summary>
    Private listeCodesAntecedents As New List(Of List(Of String))

    ''' <summary>
    ''' Does nothing while maj_ecran is filling the boxes (flg_maj_ecran True); maj_ecran calls it
    ''' once at the end instead. After the common button update, ajoute and efface are always
    ''' disabled on this form.
    ''' </summary>
    Private Sub maj_bouton()
        If (flg_maj_ecran = True) Then Exit Sub
		CommunMajBoutonsFrm(Me)
		ajoute.Enabled = False
		efface.Enabled = False
		
	End Sub
	
	
    ''' <summary>
    ''' Cancel discards edits by reloading all five boxes and their code lists from tbPatient.
    ''' </summary>
    Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        maj_ecran()
    End Sub

    ''' <summary>
    ''' The last character of the control name must be a digit. It sets the box's Tag and the value
    ''' passed as Shift to appelerGlossaire, with KeyCode 1 and glossary id 7; for _ant_2 this gives
    ''' Tag 2 and Shift 4. Any other digit leaves Tag unchanged and passes 0.
    ''' </summary>
    Private Sub ant_Enter(ByVal Sender As Object, ByVal eventArgs As System.EventArgs)
        Dim ID As Short
        Select Case CShort(Mid(CStr(Sender.name), Len(Sender.name), 1))
            Case 0
                Sender.Tag = 4
                ID = 1
            Case 1
                Sender.Tag = 3
                ID = 2
            Case 2
                Sender.Tag = 2
                ID = 4
            Case 3
                Sender.Tag = 1
                ID = 5
            Case 4
                Sender.Tag = 1
                ID = 3
        End Select
        Sender.BringToFront()
        appelerGlossaire(Sender, 1, ID, 7)
    End Sub

    ''' <summary>
    ''' Picks the glossary base from the last digit of the control name: 2 uses the User base, 1 the
    ''' CCAM base, and any other digit the Cim10 base. So _y1_1 uses CCAM, while _y1_0, _y1_3 and
    ''' _y1_4 use Cim10.
    ''' </summary>
    Public Overloads Sub appelerGlossaire(ByRef Sender As System.Windows.Forms.Control, ByRef KeyCode As Short, ByRef Shift As Short, ByRef IdGlossaire As Short)
        Dim i As Short = CShort(Mid(Sender.Name, Len(Sender.Name), 1))
        If i = 2 Then
            frmglossaire.GestionGlossaire(Sender, KeyCode, Shift, IdGlossaire, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        ElseIf i = 1 Then
            frmglossaire.GestionGlossaire(Sender, KeyCode, Shift, IdGlossaire, Nothing, Nothing, frmglossaire.ebaseOrigine.CCAM)
        Else
            frmglossaire.GestionGlossaire(Sender, KeyCode, Shift, IdGlossaire, Nothing, Nothing, frmglossaire.ebaseOrigine.Cim10)
        End If
    End Sub
    Private Sub ant_KeyDown(ByVal Sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim ID As Short
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division of KeyData by &H10000 drops the key code and keeps the modifiers as
        ' Shift 1, Control 2 and Alt 4; for example Ctrl+Shift+A, &H30041, gives 3.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' ID is the box digit and is the index into listeCodesAntecedents.
        ID = CShort(Mid(CStr(Sender.name), Len(Sender.name), 1))

        Dim flgAjoutCodeAntecedent As Boolean = False
        ' Insert or key code 149 with no modifier marks a glossary insertion; further down, the
        ' returned code is stored for the cursor's line.
        If ((KeyCode = System.Windows.Forms.Keys.Insert Or KeyCode = 149) And Shift = 0) Then
            flgAjoutCodeAntecedent = True
        End If
        ' Before the key changes the text, the codes of lines that this Backspace or Delete will
        ' join onto the line above are dropped, so every remaining code stays with its line.
        If (KeyCode = System.Windows.Forms.Keys.Back Or KeyCode = System.Windows.Forms.Keys.Delete) Then
            Dim txtCtrl As TextBox = CType(Sender, System.Windows.Forms.TextBox)
            Dim ligneAffichees As String() = RTrim(txtCtrl.Text).Split(vbCrLf)
            Dim ct As Integer = 0
            Dim idx As Short = 0
            Dim selDebut As Integer = txtCtrl.SelectionStart
            Dim selLongueur As Integer = txtCtrl.SelectionLength
            If (KeyCode = System.Windows.Forms.Keys.Back And selLongueur = 0) Then
                ' Backspace at the start of a line removes the CR and LF just before the cursor.
                selDebut = selDebut - 2
                selLongueur = 1
            ElseIf (KeyCode = System.Windows.Forms.Keys.Delete And selLongueur = 0) Then
                ' Delete at the end of a line removes the CR and LF just after the cursor.
                selLongueur = 1
            End If
            ' A line break is treated as removed when the range from selDebut to
            ' selDebut+selLongueur covers the position just after line k, which is its length plus
            ' ct. For example, with text "ab" CR LF "cd", Backspace with the cursor at 4 gives
            ' selDebut 2 and length 1; for k=0, 2 <= 2 and 3 > 2, so the code of "cd" is removed.
            For k As Integer = 0 To ligneAffichees.Length - 1
                If (selDebut <= ligneAffichees(k).Length + ct And _
                    selDebut + selLongueur > ligneAffichees(k).Length + ct) Then
                    ' idx is set once, at the first joined line. Each further break in the
                    ' selection removes at the same idx because RemoveAt shifts later codes down,
                    ' so consecutive lines lose their codes; an entry past the end of the list is
                    ' skipped.
                    If (idx = 0) Then
                        idx = k + 1
                    End If
                    If (idx < listeCodesAntecedents(ID).Count) Then
                        listeCodesAntecedents(ID).RemoveAt(idx)
                    End If
                End If
                ' ct becomes the start offset assumed for the next line: this line's length plus
                ' one.
                ct = ct + ligneAffichees(k).Length + 1
            Next
        End If

        ' The allergy box (ID 2) uses the User base and never records a code here; ID 1 uses CCAM
        ' and every other box uses Cim10.
        If ID = 2 Then
            frmglossaire.GestionGlossaire(Sender, KeyCode, Shift, 1, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        Else
            If ID = 1 Then
                frmglossaire.GestionGlossaire(Sender, KeyCode, Shift, 1, Nothing, Nothing, frmglossaire.ebaseOrigine.CCAM)
            Else
                frmglossaire.GestionGlossaire(Sender, KeyCode, Shift, 1, Nothing, Nothing, frmglossaire.ebaseOrigine.Cim10)
            End If
            If (flgAjoutCodeAntecedent) Then
                Dim txtCtrl As TextBox = CType(Sender, System.Windows.Forms.TextBox)
                ' numLigneCurseur is the number of pieces the text before the current line's start
                ' splits into, minus one; on the first line that text is empty, which gives 0. If
                ' the list holds 1 entry and the line is 2, entries 1 and 2 are added as empty
                ' strings before frmglossaire.codeRet is stored at 2.
                Dim pos As Integer = txtCtrl.GetFirstCharIndexOfCurrentLine()
                Dim numLigneCurseur As Integer = txtCtrl.Text.Substring(0, pos).Split(vbCrLf).Length - 1
                For k As Integer = listeCodesAntecedents(ID).Count To numLigneCurseur
                    listeCodesAntecedents(ID).Add("")
                Next
                listeCodesAntecedents(ID)(numLigneCurseur) = frmglossaire.codeRet

            End If
        End If

        ' When KeyCode is 0 after the glossary call, the key is marked handled and the TextBox
        ' does not apply it.
        If KeyCode = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub ant_KeyUp(ByVal Sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Key releases reach the glossary with id 2, with the real key and modifiers.
        appelerGlossaire(Sender, KeyCode, Shift, 2)
    End Sub
    Private Sub ant_Leave(ByVal Sender As Object, ByVal eventArgs As System.EventArgs)
        Dim j As Short = CShort(Mid(CStr(Sender.name), Len(Sender.name), 1))
        ' Leaving a box passes its digit plus one as Shift with id 6, so _ant_0 sends 1 and _ant_4
        ' sends 5.
        appelerGlossaire(Sender, 1, j + 1, 6)
    End Sub
    Private Sub ant_MouseDown(ByVal Sender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' Dividing the MouseButtons value by &H100000 gives Left 1, Right 2 and Middle 4; mouse
        ' down uses glossary id 4, mouse up id 5.
        Dim Button As Short = eventArgs.Button \ &H100000
        appelerGlossaire(Sender, KeyCode, Button, 4)
    End Sub
    Private Sub ant_MouseUp(ByVal Sender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        Dim Button As Short = eventArgs.Button \ &H100000
        appelerGlossaire(Sender, KeyCode, Button, 5)
    End Sub
	
    Private Sub BAllergies_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAllergies.Click
        ' When the save button is disabled, sp_arret is called with a handler name. The edits are
        ' then saved with maj_enr before the other form opens, and the buttons are refreshed after
        ' AffichageFrm returns.
        If Me.enregistre.Enabled = False Then sp_arret(id_arret, "bouton_interdit_Click")
        maj_enr()
        AffichageFrm(FrmAllergie, Nothing, False)
        maj_bouton()
    End Sub

    Private Sub BAutre_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAutre.Click
        If Me.enregistre.Enabled = False Then sp_arret(id_arret, "bouton_interdit_Click")
        maj_enr()
        AffichageFrm(frmPhysiologie, Nothing, False)
        ' After AffichageFrm returns, the patient data for prescriptions is reloaded and the
        ' reminder text refreshed.
        InitPatientOrdo(BasCommun.patient.NumPatient, BasCommun.patient)
        frmpensebete.maj_texte_pensebete()
        maj_bouton()
    End Sub
	
    Private Sub bouton_interdit_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)
        If FlgPensebeteActif = False Then
            frmpensebete.maj_pensebete(-5)
        End If
    End Sub

    Private Sub bouton_terrain_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_terrain.Click
        If Me.enregistre.Enabled = False Then sp_arret(id_arret, "bouton_terrain_Click")
        maj_enr()
        AffichageFrm(frmterrain, Nothing, False)
        maj_bouton()
    End Sub

    Private Sub BPathologie_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BPathologie.Click
        If Me.enregistre.Enabled = False Then sp_arret(id_arret, "bouton_terrain_Click")
        maj_enr()
        AffichageFrm(FrmPathologie, Nothing, False)
        maj_bouton()
    End Sub
	
    Public Sub frmantecedent_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated


    End Sub
	
    Public Sub frmantecedent_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        FinFormDeactivate(Me, CStr(FrmMdi.menu_medical_antecedent.Enabled))
        ' Losing activation closes the form, after FinFormDeactivate has run. The close is posted:
        ' Mono also raises Deactivate while this form is being closed (Retour à l'accueil closes it),
        ' and a second Close inside that one breaks its MDI window and the whole program.
        Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
    End Sub
	
    Private Sub Form_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)
        If FlgPensebeteActif = False Then
            frmpensebete.maj_pensebete(-5)
        End If
    End Sub

    Private Sub frmantecedent_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        gestion_clavier(KeyCode, Me)
    End Sub
    ''' <summary>
    ''' Hands the current settings to frmconfig through the shared ImprimanteConfig, reads back what
    ''' it leaves there, then reinitialises Printer from them.
    ''' </summary>
    Public Sub config_impri()
        ImprimanteConfig = Imprimante
        AffichageFrm(frmconfig, Nothing, False)
        Imprimante = ImprimanteConfig
        InitPrinter(Printer, Imprimante)
    End Sub

    Public Sub frmantecedent_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        DebutFormLoad(Me, False)
        InitImprimante(Imprimante, Me.Name)
        ' No patient is loaded yet, so maj_enr stays inactive until maj_ecran has run.
        patientCharge = False

		mem_session = 0
		ModeForm = IdModeFormNonDefini
		mem_sexe = 0

        ' _y1_2 gets no handler, matching y1_MouseDown, which has no case for 2.
        AddHandler Me._y1_0.MouseDown, AddressOf y1_MouseDown
        AddHandler Me._y1_1.MouseDown, AddressOf y1_MouseDown
        AddHandler Me._y1_3.MouseDown, AddressOf y1_MouseDown
        AddHandler Me._y1_4.MouseDown, AddressOf y1_MouseDown
        ' Five lists, for box digits 0 to 4, must exist before maj_ecran parses into them.
        For i As Integer = 1 To 5
            listeCodesAntecedents.Add(New List(Of String))
        Next

        ' The five boxes share handlers, which tell them apart by the last digit of the control
        ' name.
        AddHandler Me._ant_0.Enter, AddressOf ant_Enter
        AddHandler Me._ant_1.Enter, AddressOf ant_Enter
        AddHandler Me._ant_2.Enter, AddressOf ant_Enter
        AddHandler Me._ant_3.Enter, AddressOf ant_Enter
        AddHandler Me._ant_4.Enter, AddressOf ant_Enter

        AddHandler Me._ant_0.KeyDown, AddressOf ant_KeyDown
        AddHandler Me._ant_1.KeyDown, AddressOf ant_KeyDown
        AddHandler Me._ant_2.KeyDown, AddressOf ant_KeyDown
        AddHandler Me._ant_3.KeyDown, AddressOf ant_KeyDown
        AddHandler Me._ant_4.KeyDown, AddressOf ant_KeyDown

        AddHandler Me._ant_0.KeyUp, AddressOf ant_KeyUp
        AddHandler Me._ant_1.KeyUp, AddressOf ant_KeyUp
        AddHandler Me._ant_2.KeyUp, AddressOf ant_KeyUp
        AddHandler Me._ant_3.KeyUp, AddressOf ant_KeyUp
        AddHandler Me._ant_4.KeyUp, AddressOf ant_KeyUp

        AddHandler Me._ant_0.Leave, AddressOf ant_Leave
        AddHandler Me._ant_1.Leave, AddressOf ant_Leave
        AddHandler Me._ant_2.Leave, AddressOf ant_Leave
        AddHandler Me._ant_3.Leave, AddressOf ant_Leave
        AddHandler Me._ant_4.Leave, AddressOf ant_Leave

        AddHandler Me._ant_0.MouseDown, AddressOf ant_MouseDown
        AddHandler Me._ant_1.MouseDown, AddressOf ant_MouseDown
        AddHandler Me._ant_2.MouseDown, AddressOf ant_MouseDown
        AddHandler Me._ant_3.MouseDown, AddressOf ant_MouseDown
        AddHandler Me._ant_4.MouseDown, AddressOf ant_MouseDown

        AddHandler Me._ant_0.MouseUp, AddressOf ant_MouseUp
        AddHandler Me._ant_1.MouseUp, AddressOf ant_MouseUp
        AddHandler Me._ant_2.MouseUp, AddressOf ant_MouseUp
        AddHandler Me._ant_3.MouseUp, AddressOf ant_MouseUp
        AddHandler Me._ant_4.MouseUp, AddressOf ant_MouseUp
	End Sub
	
    Private Sub bouton_interdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_interdit.Click
        If Me.enregistre.Enabled = False Then sp_arret(id_arret, "bouton_interdit_Click")
        maj_enr()
        AffichageFrm(frminterdit, Nothing, False)

        maj_bouton()
	End Sub
	
	
    Private Sub imprime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imprime.Click

        ' The save handler runs before imprime_antecedent is given the patient number and printer
        ' settings.
        enregistre_Click()
        imprime_antecedent(BasCommun.patient.NumPatient, Imprimante)
    End Sub

	
    Private Sub label_ant_obs_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)
        If FlgPensebeteActif = False Then
            frmpensebete.maj_pensebete(-5)
        End If
    End Sub

    ''' <summary>
    ''' Shows only the part of each line before StringUtil.SepExtr and stores the part after it as
    ''' that line's code, or an empty string when there is none; anything after a second separator
    ''' is dropped. For example, a line "Text", SepExtr, "K1" shows "Text" and stores "K1". The list
    ''' is cleared first, so its entries match the displayed lines one to one.
    ''' </summary>
    Public Sub parseAntecedent(ByRef ctr As TextBox, ByVal index As Short)
        Dim lines As String() = ctr.Text.Split(vbCrLf)
        ctr.Text = ""
        listeCodesAntecedents(index).Clear()
        For i As Int16 = 0 To lines.Length - 1
            ' Removes any line feed left on the piece by the split, so it does not reach the box.
            lines(i) = lines(i).Replace("" & Chr(10) & "", "")
            Dim lineParts As String() = lines(i).Split(StringUtil.SepExtr)
            If (i > 0) Then
                ' Lines after the first are rejoined with CRLF.
                ctr.Text = ctr.Text & vbCrLf
            End If
            If (lineParts.Length > 1) Then
                listeCodesAntecedents(index).Add(lineParts(1))
            Else
                listeCodesAntecedents(index).Add("")
            End If
            ctr.Text = ctr.Text & lineParts(0)
        Next

    End Sub

    Public Sub maj_ecran()
		
		' flg_maj_ecran stays True while the boxes are filled, so maj_bouton does nothing until
		' the final call below.
		flg_maj_ecran = True
        _ant_0.Text = reduc(tbPatient.Fields("ant_med").Value, 0)
        _ant_1.Text = reduc(tbPatient.Fields("ant_chir").Value, 0)
        _ant_4.Text = reduc(tbPatient.Fields("ant_obs").Value, 0)
        _ant_2.Text = reduc(tbPatient.Fields("ant_allergie").Value, 0)
        _ant_3.Text = reduc(tbPatient.Fields("ant_famil").Value, 0)

        ' Parsing must follow the raw load: each call rewrites its box's text and rebuilds that
        ' box's code list from it.
        parseAntecedent(_ant_0, 0)
        parseAntecedent(_ant_1, 1)
        parseAntecedent(_ant_2, 2)
        parseAntecedent(_ant_3, 3)
        parseAntecedent(_ant_4, 4)

        ' Only from here on may maj_enr write the boxes back.
        patientCharge = True

        flg_maj_ecran = False
		maj_bouton()
	End Sub

    ''' <summary>
    ''' Reverses parseAntecedent. It joins the non-empty lines with CRLF and appends SepExtr plus
    ''' the code at the same line index when that code is non-empty. Line indexes count empty lines
    ''' too, so a code stays matched to its line's position in the box. For example, lines "A" and
    ''' "B" with codes {"K1",""} give "A", SepExtr, "K1", CRLF, "B".
    ''' </summary>
    Public Function compAntecedent(ByRef ctr As TextBox, ByVal index As Short) As String
        Dim lines As String() = ctr.Text.Split(vbLf)
        compAntecedent = ""
        For i As Int16 = 0 To lines.Length - 1
            ' Splitting on LF and removing CR leaves only the text of each CRLF-ended line.
            lines(i) = lines(i).Replace(vbCr, "")
            If (lines(i).Length > 0) Then
                If (i > 0) Then compAntecedent = compAntecedent & vbCrLf
                ' Lines beyond the end of the code list are written without a code.
                If (i < listeCodesAntecedents(index).Count) Then
                    If (listeCodesAntecedents(index)(i).Length > 0) Then
                        compAntecedent = compAntecedent & lines(i) & StringUtil.SepExtr & listeCodesAntecedents(index)(i)
                    Else
                        compAntecedent = compAntecedent & lines(i)
                    End If
                Else
                    compAntecedent = compAntecedent & lines(i)
                End If

            End If
        Next
    End Function


    ''' <summary>
    ''' Builds one update of the patient_data row whose num is the current patient and sets all five
    ''' columns from compAntecedent. Box digits map to columns as in maj_ecran: 2 is ant_allergie, 3
    ''' ant_famil and 4 ant_obs.
    ''' </summary>
    Public Sub maj_enr()
        If (patientCharge = False) Then Return
        SqlInit()

        SqlAjout("ant_med", compAntecedent(_ant_0, 0), False)
        SqlAjout("ant_chir", compAntecedent(_ant_1, 1), False)
        SqlAjout("ant_obs", compAntecedent(_ant_4, 4), False)

        SqlAjout("ant_allergie", compAntecedent(_ant_2, 2), False)
        SqlAjout("ant_famil", compAntecedent(_ant_3, 3), False)

        SqlUpdate(db_pat, "patient_data", "where num = " & patient.NumPatient, 0, False)
        Return


	End Sub
	
    ''' <summary>
    ''' Shows _ant_4 and label_ant_obs only when sexe is 2, 3 or 5; when hidden, _ant_4 is still
    ''' loaded and saved like the other boxes.
    ''' </summary>
    Private Sub maj_fond()
        If (tbPatient.Fields("sexe").value = 2 Or _
            tbPatient.Fields("sexe").value = 3 Or tbPatient.Fields("sexe").value = 5) Then
            _ant_4.Visible = True
            label_ant_obs.Visible = True
        Else
            _ant_4.Visible = False
            label_ant_obs.Visible = False

        End If

    End Sub
	
	Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
		commun_aide_keydown(KeyCode)
	End Sub
	
	Private Sub t_aide_LostFocus()
		t_aide.Visible = False
	End Sub
	
    Public Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        appel_frm_menu(NumFrmRetour, False)
    End Sub
	
    Private Sub tout_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)
        If FlgPensebeteActif = False Then
            frmpensebete.maj_pensebete(-5)
        End If
    End Sub


    Public Sub enregistre_Click()
        ' Lets other code, such as imprime_Click, run the save handler without a click event.
        enregistre_Click1(enregistre, New System.EventArgs())
    End Sub
    Public Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click

        commun_enregistre_click(Me, Nothing, Nothing)

		' The reminder text is refreshed after the common save.
		frmpensebete.maj_texte_pensebete()
		
	End Sub
	
	
    Private Sub _x1_1_DragDrop(ByRef Index As Short, ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)
    End Sub
	
    Private Sub _x1_1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _x1_1.MouseDown

    End Sub
    Private Sub y1_DragDrop(ByRef Index As Short, ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)
    End Sub
    ''' <summary>
    ''' Each _y1_ control calls the glossary with id 6 and passes the mouse button as Shift; only
    ''' digits 0, 1, 3 and 4 are handled, matching the handlers added in Load.
    ''' </summary>
    Private Sub y1_MouseDown(ByVal Sender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        Select Case CShort(Mid(CStr(Sender.name), Len(Sender.name), 1))
            Case 0
                appelerGlossaire(_y1_0, KeyCode, Button, 6)
            Case 1
                appelerGlossaire(_y1_1, KeyCode, Button, 6)
            Case 3
                appelerGlossaire(_y1_3, KeyCode, Button, 6)
            Case 4
                appelerGlossaire(_y1_4, KeyCode, Button, 6)
        End Select
    End Sub
	
    Public Sub frmantecedent_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' FinFormUnload does the common teardown once the form has closed.
        FinFormUnload(Me)
    End Sub
    ''' <summary>
    ''' Dropping onto a box calls the glossary with id 3 and the box digit plus one as Shift, the
    ''' same value ant_Leave passes.
    ''' </summary>
    Private Sub _ant_0_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _ant_0.DragDrop
        appelerGlossaire(sender, KeyCode, 1, 3)
    End Sub
    Private Sub _ant_1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _ant_1.DragDrop
        appelerGlossaire(sender, KeyCode, 2, 3)
    End Sub
    Private Sub _ant_2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _ant_2.DragDrop
        appelerGlossaire(sender, KeyCode, 3, 3)
    End Sub
    Private Sub _ant_3_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _ant_3.DragDrop
        appelerGlossaire(sender, KeyCode, 4, 3)
    End Sub
    Private Sub _ant_4_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _ant_4.DragDrop
        appelerGlossaire(sender, KeyCode, 5, 3)
    End Sub

    ''' <summary>
    ''' Runs on each activation: it updates the sexe-dependent layout, empties the boxes, sets
    ''' ModeForm, registers the form with FrmMdi and then reloads the patient's history.
    ''' </summary>
    Public Sub factivate()
        DebutFormActivate(Me)

		' maj_fond runs only when the session or sexe differs from the values stored at the last
		' run.
		If mem_session <> session Or mem_sexe <> tbPatient.Fields("sexe").value Then
			mem_session = session
			mem_sexe = tbPatient.Fields("sexe").value
            maj_fond()
		End If

        ' patientCharge goes False before the boxes are emptied, so no blank history can be saved
        ' until maj_ecran refills them.
        patientCharge = False
        _ant_0.Text = ""
        _ant_1.Text = ""
        _ant_2.Text = ""
        _ant_3.Text = ""
        _ant_4.Text = ""

        ' An empty or unrecognised tampon(0) leaves ModeForm as it was; Load sets it to
        ' IdModeFormNonDefini.
        Select Case tampon(0)
            Case ""
            Case "init"
                ModeForm = IdModeFormInit
            Case "modif"
                ModeForm = IdModeFormModif
            Case "edit"
                ModeForm = IdModeFormEdit
        End Select
        NumFrmRetour = FrmMdi.maj_frm(Me, -1, CStr(FrmMdi.menu_medical_antecedent.Enabled), True)
		
		FinFormActivate(Me, True)
        ' maj_ecran comes last, after registration and FinFormActivate, and sets patientCharge
        ' back to True.
        maj_ecran()
	End Sub
End Class
