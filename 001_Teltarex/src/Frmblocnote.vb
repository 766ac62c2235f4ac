' Edits a patient's free-text blocks, held in the bloc_note field of patient_data, together with a
' grid of vaccination rows from vaccin_data, and synchronises those rows with the DMP. maj_ecran
' fills the eight text boxes and then the grid through chargeGrille, and maj_enr writes both back,
' the grid row by row through sauvegardeRow. baseItemForRow maps each grid row index to its
' vaccin_data num, so it must stay aligned with the grid rows on load, insert and delete. The
' statut column tracks sending: an edit sets it to 0, and btMajVaccin_Click imports DMP
' vaccinations, sends rows still at 0 as vaccination notes and sets them to 1 on success. Option
' Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Imports Teleservices
Imports Teleservices.ImprimanteUtil
Imports Teleservices.StringUtil
Imports Teleservices.fonctionsCommunes
Imports Teleservices.frmLectQrCode
Imports DMPLibrary
Imports DMPLibrary.Tools
Imports vidal

Friend Class frmblocnote
	Inherits System.Windows.Forms.Form

	Public n_data As Integer
	Public ModeForm As Short

	Const frm_efface As Boolean = True

	''' <summary>
	''' Menu number returned by FrmMdi.maj_frm in factivate; retour_Click hands it to
	''' appel_frm_menu.
	''' </summary>
	Private NumFrmRetour As Short
	Dim mem_session As Short
	Dim Imprimante As TypeImprimante
	Public KEcran As Double ' ratio ecran
    Public KEcranHorizontal As Double ' largeure ecran
    ''' <summary>
    ''' After the ReDim in Load this holds indices 0 to 8, but only 0 to 7 get text boxes, so every
    ''' loop stops at UBound - 1 = 7 and slot 8 stays Nothing.
    ''' </summary>
    Dim ttexte_bn() As Object

    ''' <summary>
    ''' Printer object that config_impri reinitialises with InitPrinter after the printer settings
    ''' change.
    ''' </summary>
    Dim Printer As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer


    ''' <summary>
    ''' Parallel to GridParamGauche.Rows: entry i is the vaccin_data num of grid row i. Rows at or
    ''' beyond Count are not yet in the database, which is how sauvegardeRow chooses between update
    ''' and insert.
    ''' </summary>
    Private baseItemForRow As New List(Of Integer)

    ''' <summary>
    ''' Raised while code fills cells so that GridParamGauche_CellValueChanged neither looks up
    ''' labels nor resets statut for values that did not come from the user.
    ''' </summary>
    Public majChargeGrille As Boolean = False

	Private Sub imprime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imprime.Click

		' Prints the notepad of the current patient with this form's printer settings.
		imprime_blocnote(patient.NumPatient, Imprimante, Me)

	End Sub

    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        commun_aide_keydown(KeyCode)

    End Sub


    Private Sub maj_bouton()

        ' maj_ecran sets flg_maj_ecran while it loads and calls this again once the flag is
        ' cleared, so the buttons are only updated once per load.
        If flg_maj_ecran = True Then Exit Sub

        CommunMajBoutonsFrm(Me)
        ' The common refresh may enable these, so they are switched off again afterwards: this
        ' form never enables add or erase.
        ajoute.Enabled = False
        efface.Enabled = False

    End Sub

	''' <summary>
	''' Redisplays the stored bloc_note and reloads the grid from vaccin_data, overwriting unsaved
	''' edits in both.
	''' </summary>
	Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
		maj_ecran()

	End Sub

    Public Sub frmblocnote_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

	End Sub


    Public Sub frmblocnote_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate

        ' Passes the menu entry's enabled state so the shared deactivate logic can restore it.
        FinFormDeactivate(Me, FrmMdi.menu_medical_blocnote.Enabled)

	End Sub


	Private Sub Form_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)

        If FlgPensebeteActif = False Then
            frmpensebete.maj_pensebete(-5)
        End If

    End Sub

	Private Sub frmblocnote_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' KeyData carries the modifier flags above bit 16, so integer division by &H10000 gives 1
		' for Shift, 2 for Ctrl and 4 for Alt; Ctrl+Shift yields 3.
		Dim Shift As Short = eventArgs.KeyData \ &H10000

		gestion_clavier(KeyCode, Me)

	End Sub

	''' <summary>
	''' Puts this form's settings into the shared ImprimanteConfig for frmconfig, reads back
	''' whatever it holds once AffichageFrm returns, and only then rebuilds the Printer from them.
	''' </summary>
	Sub config_impri()
		ImprimanteConfig = Imprimante

		AffichageFrm(frmconfig)

		Imprimante = ImprimanteConfig

        InitPrinter(Printer, Imprimante)

	End Sub

	Public Sub frmblocnote_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load



		' Eight text boxes are wired below, and their event handlers recover the box index from
		' the last character of the control name.
		ReDim ttexte_bn(8)

		ttexte_bn(0) = _texte_bn_0
		ttexte_bn(1) = _texte_bn_1
		ttexte_bn(2) = _texte_bn_2
		ttexte_bn(3) = _texte_bn_3
		ttexte_bn(4) = _texte_bn_4
		ttexte_bn(5) = _texte_bn_5
		ttexte_bn(6) = _texte_bn_6
		ttexte_bn(7) = _texte_bn_7


		' Every box shares one handler per event, and each handler works out which box raised it
		' from the sender's name.
		AddHandler _texte_bn_0.Enter, AddressOf texte_bn_Enter
		AddHandler _texte_bn_1.Enter, AddressOf texte_bn_Enter
		AddHandler _texte_bn_2.Enter, AddressOf texte_bn_Enter
		AddHandler _texte_bn_3.Enter, AddressOf texte_bn_Enter
		AddHandler _texte_bn_4.Enter, AddressOf texte_bn_Enter
		AddHandler _texte_bn_5.Enter, AddressOf texte_bn_Enter
		AddHandler _texte_bn_6.Enter, AddressOf texte_bn_Enter
		AddHandler _texte_bn_7.Enter, AddressOf texte_bn_Enter

		AddHandler _texte_bn_0.KeyDown, AddressOf texte_bn_KeyDown
		AddHandler _texte_bn_1.KeyDown, AddressOf texte_bn_KeyDown
		AddHandler _texte_bn_2.KeyDown, AddressOf texte_bn_KeyDown
		AddHandler _texte_bn_3.KeyDown, AddressOf texte_bn_KeyDown
		AddHandler _texte_bn_4.KeyDown, AddressOf texte_bn_KeyDown
		AddHandler _texte_bn_5.KeyDown, AddressOf texte_bn_KeyDown
		AddHandler _texte_bn_6.KeyDown, AddressOf texte_bn_KeyDown
		AddHandler _texte_bn_7.KeyDown, AddressOf texte_bn_KeyDown


		AddHandler _texte_bn_0.KeyUp, AddressOf texte_bn_KeyUp
		AddHandler _texte_bn_1.KeyUp, AddressOf texte_bn_KeyUp
		AddHandler _texte_bn_2.KeyUp, AddressOf texte_bn_KeyUp
		AddHandler _texte_bn_3.KeyUp, AddressOf texte_bn_KeyUp
		AddHandler _texte_bn_4.KeyUp, AddressOf texte_bn_KeyUp
		AddHandler _texte_bn_5.KeyUp, AddressOf texte_bn_KeyUp
		AddHandler _texte_bn_6.KeyUp, AddressOf texte_bn_KeyUp
		AddHandler _texte_bn_7.KeyUp, AddressOf texte_bn_KeyUp


		AddHandler _texte_bn_0.Leave, AddressOf texte_bn_Leave
		AddHandler _texte_bn_1.Leave, AddressOf texte_bn_Leave
		AddHandler _texte_bn_2.Leave, AddressOf texte_bn_Leave
		AddHandler _texte_bn_3.Leave, AddressOf texte_bn_Leave
		AddHandler _texte_bn_4.Leave, AddressOf texte_bn_Leave
		AddHandler _texte_bn_5.Leave, AddressOf texte_bn_Leave
		AddHandler _texte_bn_6.Leave, AddressOf texte_bn_Leave
		AddHandler _texte_bn_7.Leave, AddressOf texte_bn_Leave

		AddHandler _texte_bn_0.MouseDown, AddressOf texte_bn_MouseDown
		AddHandler _texte_bn_1.MouseDown, AddressOf texte_bn_MouseDown
		AddHandler _texte_bn_2.MouseDown, AddressOf texte_bn_MouseDown
		AddHandler _texte_bn_3.MouseDown, AddressOf texte_bn_MouseDown
		AddHandler _texte_bn_4.MouseDown, AddressOf texte_bn_MouseDown
		AddHandler _texte_bn_5.MouseDown, AddressOf texte_bn_MouseDown
		AddHandler _texte_bn_6.MouseDown, AddressOf texte_bn_MouseDown
		AddHandler _texte_bn_7.MouseDown, AddressOf texte_bn_MouseDown


		AddHandler _texte_bn_0.MouseUp, AddressOf texte_bn_MouseUp
		AddHandler _texte_bn_1.MouseUp, AddressOf texte_bn_MouseUp
		AddHandler _texte_bn_2.MouseUp, AddressOf texte_bn_MouseUp
		AddHandler _texte_bn_3.MouseUp, AddressOf texte_bn_MouseUp
		AddHandler _texte_bn_4.MouseUp, AddressOf texte_bn_MouseUp
		AddHandler _texte_bn_5.MouseUp, AddressOf texte_bn_MouseUp
		AddHandler _texte_bn_6.MouseUp, AddressOf texte_bn_MouseUp
		AddHandler _texte_bn_7.MouseUp, AddressOf texte_bn_MouseUp

		DebutFormLoad(Me)

        ' Loads the printer settings stored under this form's name; mem_session and ModeForm are
        ' reset to be set again in factivate.
        InitImprimante(Imprimante, Me.Name)

        mem_session = 0
		ModeForm = IdModeFormNonDefini

	End Sub

    ''' <summary>
    ''' Splits the stored bloc_note into the eight boxes, folds boxes 3 and 7 into 2 and 6, then
    ''' reloads the grid. The screen flag stays raised for the whole load so maj_bouton waits until
    ''' it ends.
    ''' </summary>
    Public Sub maj_ecran()

        Dim NumTexte As Short
        Dim b As String

        flg_maj_ecran = True

        ' The field text is taken through Reduc, and Extr is then called once per box to yield
        ' that box's part, in the order maj_enr wrote them.
        b = Reduc(tbPatient.Fields("bloc_note").value)

        ' UBound is 8, so this fills boxes 0 to 7.
        For NumTexte = 0 To UBound(ttexte_bn) - 1
            ttexte_bn(NumTexte).Text = Extr(b)
        Next NumTexte


        ' Box 3's text is appended to box 2 and box 3 is emptied, and the same is done for 7 into
        ' 6, so after a reload the content shows only in boxes 2 and 6 and is saved there.
        ttexte_bn(2).Text = ttexte_bn(2).Text & ttexte_bn(3).Text
        ttexte_bn(3).Text = ""

        ttexte_bn(6).Text = ttexte_bn(6).Text & ttexte_bn(7).Text
        ttexte_bn(7).Text = ""

        chargeGrille()

        flg_maj_ecran = False

        maj_bouton()

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from every vaccin_data row of the current patient, filling baseItemForRow
    ''' in the same order so row i maps to the i-th record read.
    ''' </summary>
    Public Sub chargeGrille()

        Dim rs As DAO.Recordset

        majChargeGrille = True

        ' The rows and the index list are cleared together; if only one were cleared, saves and
        ' deletes would address the wrong records.
        GridParamGauche.Rows.Clear()
        baseItemForRow.Clear()

        rs = db_pat.OpenRecordset("Select * FROM vaccin_data WHERE num_patient = " & patient.NumPatient)

        While Not rs.EOF

            Dim posRow As Integer = GridParamGauche.Rows.Add
            ' Recorded before the cells are filled, so the mapping exists even if a later step
            ' fails.
            baseItemForRow.Add(rs.Fields("num").Value)

            Dim row As DataGridViewRow = GridParamGauche.Rows(posRow)

            row.Cells(0).Value = rs.Fields("Libelle").Value
            row.Cells(1).Value = rs.Fields("DateInjection").Value
            row.Cells(2).Value = rs.Fields("Commentaire").Value
            row.Cells(3).Value = rs.Fields("CodeCIS").Value
            row.Cells(4).Value = rs.Fields("NumInj").Value
            row.Cells(5).Value = rs.Fields("NumLot").Value
            row.Cells(6).Value = rs.Fields("ZoneInj").Value
            row.Cells(7).Value = rs.Fields("ModeInj").Value
            row.Cells(8).Value = rs.Fields("DateExpiration").Value


            ' A row turns green when the DMP check finds an earlier instance of this vaccination
            ' document and the DMP state is not "no document prepared"; any other row is white.
            DMP.dmp.verifierDocumentBdd(typeDocumentDMP.Vaccins, rs.Fields("num").Value)
            If DMP.dmp.ancienneInstanceDocument.Length > 0 And DMP.dmp.etatDmp <> DMP.structures_publiques_dmp.etat_dmp.aucunDocumentPrepare Then

                row.DefaultCellStyle.BackColor = Color.LightGreen

            Else

                row.DefaultCellStyle.BackColor = Color.White

            End If



            rs.MoveNext()

        End While

        rs.Close()

        majChargeGrille = False

    End Sub

    ''' <summary>
    ''' Writes one grid row to vaccin_data. A row whose cells are all Nothing, such as the empty
    ''' entry row, is skipped. Rows within baseItemForRow are updated by their num, and any other
    ''' row is inserted and its new num recorded.
    ''' </summary>
    Public Sub sauvegardeRow(ByRef row As DataGridViewRow)

        Dim vide As Boolean = True

        ' One non-Nothing cell is enough to save the row, even if it holds only an empty string.
        For i = 0 To row.Cells.Count - 1

            If Not row.Cells(i).Value Is Nothing Then

                vide = False
                Exit For

            End If

        Next

        If vide = True Then Exit Sub

        SqlInit()

        SqlAjout("num_medecin", NumMedecinSaisie)
        SqlAjout("num_patient", patient.NumPatient)

        SqlAjout("Libelle", videsinothing(row.Cells(0).Value))

        ' Dates are only written when they parse; an unparsable or empty cell leaves DateInjection
        ' out of the statement.
        If IsDate(row.Cells(1).Value) Then
            SqlAjout("DateInjection", CDate(row.Cells(1).Value))
        End If

        SqlAjout("Commentaire", videsinothing(row.Cells(2).Value))
        SqlAjout("CodeCIS", videsinothing(row.Cells(3).Value))
        SqlAjout("NumInj", zerosinothing(row.Cells(4).Value))
        SqlAjout("NumLot", videsinothing(row.Cells(5).Value))
        SqlAjout("ZoneInj", videsinothing(row.Cells(6).Value))
        SqlAjout("ModeInj", videsinull(row.Cells(7).Value))

        If IsDate(row.Cells(8).Value) Then
            SqlAjout("DateExpiration", CDate(row.Cells(8).Value))
        End If

        ' Rows loaded by chargeGrille sit at indices 0 to Count - 1, so a lower index means the
        ' record already exists.
        If row.Index < baseItemForRow.Count Then  'deja en base : on fait un update

            SqlUpdate(db_pat, "vaccin_data", "where num = " & baseItemForRow.Item(row.Index))

        Else

            Dim num As Integer = SqlInsert(db_pat, "vaccin_data")
            ' For a new row right after the loaded ones, row.Index equals Count, so the Insert
            ' appends; the next new row then finds itself inside the list and is updated rather
            ' than inserted again.
            baseItemForRow.Insert(row.Index, num)

        End If

    End Sub

    ''' <summary>
    ''' Saves every grid row in display order, so inserts happen top to bottom and keep
    ''' baseItemForRow in step.
    ''' </summary>
    Public Sub sauvegardeGrille()

        For Each row As DataGridViewRow In GridParamGauche.Rows

            sauvegardeRow(row)

        Next

    End Sub


    ''' <summary>
    ''' Builds bloc_note as sep0, box 0, sep0, box 1, … box 7, sep0, after passing each box through
    ''' SupprimeSep, then saves the grid before the patient record.
    ''' </summary>
    Public Sub maj_enr()

        Dim NumTexte As Short
        Dim b As String
        Dim a As String

        ' Opening with sep0 and closing every box with it gives eight delimited parts, the layout
        ' maj_ecran splits back into boxes 0 to 7.
        b = sep0

		For NumTexte = 0 To 7
			a = SupprimeSep(ttexte_bn(NumTexte).Text)
			b = b & a & sep0
		Next NumTexte

        ' Grid changes go to vaccin_data here, so saving the notepad also saves the vaccination
        ' rows.
        sauvegardeGrille()

		SqlInit()
		SqlAjout("bloc_note", b)
		SqlUpdate(db_pat, "patient_data", "where num = " & patient.NumPatient)

	End Sub

	Private Sub t_aide_LostFocus()

		t_aide.Visible = False

	End Sub

    Public Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click

        appel_frm_menu(NumFrmRetour)

    End Sub

    ''' <summary>
    ''' Boxes 0 to 3 map to 1 to 4 (Index + 1) and boxes 4 to 7 also map to 1 to 4 (Index - 3), so
    ''' each half is numbered from 1 for the glossary.
    ''' </summary>
    Private Sub texte_bn_DragDrop(ByRef Index As Short, ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)

        If Index < 4 Then
            frmglossaire.GestionGlossaire(ttexte_bn(Index), KeyCode, Index + 1, 3)
        Else
            frmglossaire.GestionGlossaire(ttexte_bn(Index), KeyCode, Index - 3, 3)
        End If

    End Sub


    Private Sub texte_bn_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' The index is the last character of the control name, so "_texte_bn_5" gives 5; this only
        ' works while the suffix is a single digit.
        Dim Index As Short = CShort(Mid(eventSender.name, Len(eventSender.name), 1))

        ' Boxes 0 to 3 are tagged 2 and boxes 4 to 7 tagged 1, and the number passed is the same 1
        ' to 4 position as in texte_bn_DragDrop.
        If Index < 4 Then

            ttexte_bn(Index).Tag = 2
            frmglossaire.GestionGlossaire(ttexte_bn(Index), 5, Index + 1, 7)

        Else

            ttexte_bn(Index).Tag = 1
            frmglossaire.GestionGlossaire(ttexte_bn(Index), 5, Index - 3, 7)

        End If

    End Sub


    Private Sub texte_bn_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)

        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short = CShort(Mid(eventSender.name, Len(eventSender.name), 1))

        ' Boxes 2 and 6, and every box while the grid is hidden, use the glossary without the
        ' vaccine origin; other boxes pass ebaseOrigine.Vaccin while the grid is shown.
        If Index = 2 Or Index = 6 Or GridParamGauche.Visible = False Then
            frmglossaire.GestionGlossaire(ttexte_bn(Index), KeyCode, Shift, 1)
        Else
            frmglossaire.GestionGlossaire(ttexte_bn(Index), KeyCode, Shift, 1, , , frmglossaire.ebaseOrigine.Vaccin)
        End If

        ' A KeyCode of 0 here means the glossary consumed the key, so the key is marked handled
        ' and does not reach the text box.
        If KeyCode = 0 Then eventArgs.Handled = True

    End Sub

    Private Sub texte_bn_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)

        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short = CShort(Mid(eventSender.name, Len(eventSender.name), 1))

        If Index = 2 Or Index = 6 Or GridParamGauche.Visible = False Then
            frmglossaire.GestionGlossaire(ttexte_bn(Index), KeyCode, Button, 2)
        Else
            frmglossaire.GestionGlossaire(ttexte_bn(Index), KeyCode, Button, 2, , , frmglossaire.ebaseOrigine.Vaccin)
        End If

    End Sub

		Private Sub texte_bn_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
			Dim Index As Short = CShort(Mid(eventSender.name, Len(eventSender.name), 1))

			If Index = 2 Or Index = 6 Or GridParamGauche.Visible = False Then
				frmglossaire.GestionGlossaire(ttexte_bn(Index), KeyCode, Button, 6)
			Else
				frmglossaire.GestionGlossaire(ttexte_bn(Index), KeyCode, Button, 6, , , frmglossaire.ebaseOrigine.Vaccin)
		End If

		End Sub

        Private Sub texte_bn_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)

            ' MouseButtons values sit above bit 20, so division by &H100000 gives 1 for left, 2
            ' for right and 4 for middle; modifiers are read the same way as in the key handlers.
            Dim Button As Short = eventArgs.Button \ &H100000
            Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
            Dim x As Single = Teleservices.ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
            Dim y As Single = Teleservices.ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
            Dim Index As Short = CShort(Mid(eventSender.name, Len(eventSender.name), 1))

            frmglossaire.GestionGlossaire(ttexte_bn(Index), KeyCode, Button, 4)

        End Sub

        Private Sub texte_bn_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)

            Dim Button As Short = eventArgs.Button \ &H100000
            Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
            Dim x As Single = Teleservices.ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
            Dim y As Single = Teleservices.ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
            Dim Index As Short = CShort(Mid(eventSender.name, Len(eventSender.name), 1))

            frmglossaire.GestionGlossaire(ttexte_bn(Index), KeyCode, Button, 5)

        End Sub


        ''' <summary>
        ''' Runs the save handler from code, with the enregistre button as the sender.
        ''' </summary>
        Public Sub enregistre_Click()

            enregistre_Click1(enregistre, New System.EventArgs())

        End Sub


        ''' <summary>
        ''' Runs the common save, then refreshes the text shown in frmpensebete.
        ''' </summary>
        Public Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click

            Call commun_enregistre_click(Me)
            frmpensebete.maj_texte_pensebete()

        End Sub

        Public Sub frmblocnote_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

            FinFormUnload(Me)

        End Sub

        ''' <summary>
        ''' Runs when the form is first shown: empties the boxes, sets the mode from tampon(0), lays
        ''' the vaccination grid over box 1, registers the form with FrmMdi, then loads the data
        ''' through maj_ecran.
        ''' </summary>
        Public Sub factivate()

            Dim NumTexte As Integer

            ' Boxes are emptied first so the previous patient's text never shows while the form
            ' activates.
            For NumTexte = 0 To UBound(ttexte_bn) - 1
                ttexte_bn(NumTexte).Text = ""
            Next

            Me.WindowState = FormWindowState.Maximized

            DebutFormActivate(Me)

            If mem_session <> session Then
                mem_session = session
            End If

            ' Any other tampon(0) value leaves ModeForm as it was, IdModeFormNonDefini after Load.
            Select Case tampon(0)
                Case "init"
                    ModeForm = IdModeFormInit
                Case "modif"
                    ModeForm = IdModeFormModif
                Case "edit"
                    ModeForm = IdModeFormEdit
            End Select


            GridParamGauche.Visible = True

            ' The grid takes box 1's exact position and size, so box 1 is only visible when
            ' SwitchAncienVaccins hides the grid.
            initGridCommun(GridParamGauche)
            GridParamGauche.Left = _texte_bn_1.Left
            GridParamGauche.Top = _texte_bn_1.Top
            GridParamGauche.Width = _texte_bn_1.Width
            GridParamGauche.Height = _texte_bn_1.Height

            SwitchAncienVaccins.Visible = True
            btQrCode.Visible = True
            btMajVaccin.Visible = True

            ' Returns the menu number retour_Click goes back to.
            NumFrmRetour = FrmMdi.maj_frm(Me, , FrmMdi.menu_medical_blocnote.Enabled, True)

            FinFormActivate(Me)

            ' Data is loaded last, after the grid has been given its columns by initGridCommun.
            maj_ecran()

        End Sub

    ''' <summary>
    ''' Sets up nine columns whose order matches the cell indices used by chargeGrille,
    ''' sauvegardeRow and creerStructureDonneesVaccin; RowCount 1 plus AllowUserToAddRows leaves the
    ''' empty entry row at the bottom.
    ''' </summary>
    Public Sub initGridCommun(ByRef tableau As DataGridView)

        tableau.ColumnCount = 9
        tableau.RowCount = 1
        tableau.AllowUserToAddRows = True
        tableau.AllowUserToDeleteRows = True
        tableau.AllowUserToDeleteRows = True
        tableau.RowHeadersVisible = False
        tableau.AllowUserToResizeRows = False
        tableau.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        tableau.ColumnHeadersVisible = True

        tableau.Columns(0).HeaderText = "Libellé"
        tableau.Columns(1).HeaderText = "Date Inj."
        tableau.Columns(2).HeaderText = "Commentaire"
        tableau.Columns(3).HeaderText = "Code CIP"
        tableau.Columns(4).HeaderText = "N° Inj."
        tableau.Columns(5).HeaderText = "Num Lot"
        tableau.Columns(6).HeaderText = "Zone Inj."
        tableau.Columns(7).HeaderText = "Mode Inj."
        tableau.Columns(8).HeaderText = "Date Exp."

        ' Sorting is disabled because sorting would reorder rows away from their entries in
        ' baseItemForRow.
        For Each col As DataGridViewColumn In tableau.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

    End Sub


    Private Sub frmblocnote_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        factivate()


    End Sub

    Private Sub SwitchAncienVaccins_Click(sender As Object, e As EventArgs) Handles SwitchAncienVaccins.Click

        ' Toggles between the grid and text box 1 underneath it; the key handlers check this
        ' visibility to choose the glossary origin.
        GridParamGauche.Visible = Not GridParamGauche.Visible

    End Sub

    Private Sub btQrCode_Click(sender As Object, e As EventArgs) Handles btQrCode.Click

        frmQrCode.type = frmLectQrCode.typeLecture.Vaccin

        ' The reader only opens when the shared counter is even before this click: 0 opens, 1 does
        ' not, 2 opens, so every other click shows it.
        If CompteurAffichages Mod 2 <> 1 Then
            frmQrCode.cip = ""
            frmQrCode.Show()
        End If

        CompteurAffichages += 1

    End Sub

    ''' <summary>
    ''' Called after a QR scan: hides the reader and, when a code came back, writes the scanned
    ''' vaccine into a grid row with today's date, dose number 1, lot number and expiry date.
    ''' majChargeGrille is raised so these writes neither trigger a label lookup nor reset statut.
    ''' </summary>
    Public Sub retour_qr_code()

        frmQrCode.Visible = False

        If frmQrCode.cip.Length > 0 Then

            majChargeGrille = True

            Dim row As DataGridViewRow
            Dim posRef As Integer = 0

            ' With a selection on the last row, a row is added and the row one above the selected
            ' index is filled while the selected row's cells are blanked; with a selection on any
            ' other row, that row is overwritten; with no selection, a new row is added and
            ' filled.
            If GridParamGauche.SelectedCells.Count > 0 Then

                If GridParamGauche.SelectedCells.Item(0).RowIndex = GridParamGauche.Rows.Count - 1 Then

                    posRef = GridParamGauche.Rows.Add
                    row = GridParamGauche.Rows(GridParamGauche.SelectedCells.Item(0).RowIndex - 1)

                    Dim rowSelection As DataGridViewRow = GridParamGauche.Rows(GridParamGauche.SelectedCells.Item(0).RowIndex)
                    For i = 0 To rowSelection.Cells.Count - 1
                        rowSelection.Cells(i).Value = ""
                    Next

                Else

                    row = GridParamGauche.Rows(GridParamGauche.SelectedCells.Item(0).RowIndex)

                End If

            Else
                posRef = GridParamGauche.Rows.Add
                row = GridParamGauche.Rows(posRef)
            End If

            Dim cipUtilise As String = frmQrCode.cip

            ' One leading zero is dropped before the lookup and storage, so "0123" is used as
            ' "123".
            If Strings.Left(frmQrCode.cip, 1) = "0" Then
                cipUtilise = Mid(frmQrCode.cip, 2)
            End If

            row.Cells(0).Value = interface_vidal.getLibelleMedicamentDeCIP(cipUtilise)
            ' The date is stored as day/month/year text; sauvegardeRow turns it back into a date
            ' with IsDate and CDate.
            row.Cells(1).Value = Date.Now.ToString("dd/MM/yyyy")
            row.Cells(3).Value = cipUtilise
            row.Cells(4).Value = 1
            row.Cells(5).Value = frmQrCode.numeroLot

            Dim datePerempUtilise As String = ""

            ' The expiry text is read as two-digit year, month and day. "251231" gives
            ' "31/12/2025", while "250600", whose day is "00", gives "06/2025" with no day part.
            If Strings.Right(frmQrCode.datePeremption, 2) <> "00" Then
                datePerempUtilise = Strings.Right(frmQrCode.datePeremption, 2) & "/"
            End If

            datePerempUtilise = datePerempUtilise & Mid(frmQrCode.datePeremption, 3, 2) & "/20" & Strings.Left(frmQrCode.datePeremption, 2)

            row.Cells(8).Value = datePerempUtilise

            majChargeGrille = False

        End If

    End Sub

    ''' <summary>
    ''' Copies one grid row into the vaccination structure sent to the DMP; cell indices follow the
    ''' order set in initGridCommun, and the quantity is always 1.
    ''' </summary>
    Public Function creerStructureDonneesVaccin(ByRef row As DataGridViewRow) As CDAReader.clTraitementAuLongCours

        Dim vaccination As New CDAReader.clTraitementAuLongCours

        vaccination.dateDebut = videsinothing(row.Cells(1).Value)

        ' A parsable injection date becomes yyyyMMddHHmmss with a fixed "+0100" offset: under a
        ' day-first culture "15/03/2024" gives "20240315000000+0100". Unparsable text is passed on
        ' unchanged.
        If IsDate(vaccination.dateDebut) Then
            vaccination.dateDebut = CDate(vaccination.dateDebut).ToString("yyyyMMddHHmmss") & "+0100"
        End If

        vaccination.rangVaccination = videsinothing(row.Cells(4).Value)
        vaccination.code = videsinothing(row.Cells(3).Value)
        vaccination.lotNumber = videsinothing(row.Cells(5).Value)
        vaccination.medicament = videsinothing(row.Cells(0).Value)
        vaccination.reactionEventuelle = videsinothing(row.Cells(2).Value)
        vaccination.route = videsinothing(row.Cells(7).Value)
        vaccination.quantite = 1
        vaccination.regionAdministration = videsinothing(row.Cells(6).Value)

        Return vaccination

    End Function

    ''' <summary>
    ''' Saves the grid, imports the vaccinations found in approved DMP documents that are missing
    ''' locally, then sends every local row whose statut is 0 as a vaccination note. The success
    ''' message only shows when no send failed.
    ''' </summary>
    Private Sub btMajVaccin_Click(sender As Object, e As EventArgs) Handles btMajVaccin.Click

        Dim dateAujourdhui As Date = Date.Now
        Dim dateAujourdhuiString As String = dateAujourdhui.ToString("ddMMyyHHmmss")

        Dim erreur As Boolean = False

        ' Saving first gives every filled row a vaccin_data num, which the send loop below reads
        ' through baseItemForRow.
        sauvegardeGrille()

        Dim listUUID As New List(Of String)
        Dim listStatus As New List(Of String)

        ' Only documents with this approved status are requested; the first query uses format code
        ' "11369-6" and, if it finds nothing, a second query uses "SYNTH".
        listStatus.Add("urn:oasis:names:tc:ebxml-regrep:StatusType:Approved")

        Dim listeDocumentsVaccin As List(Of ServicesDMP.XDSDocumentBaseService.tDocumentInfos) = DMP.dmp.getListeDocumentsDmpPatient(ServicesDMP.XDSDocumentBaseService.eTypeRequeteRechercheAttribut.FormatCode, "11369-6", listStatus, listUUID)

        Dim syntheseMedicaleTrouvee As Boolean = False

        If listeDocumentsVaccin.Count > 0 Then
            syntheseMedicaleTrouvee = True
        Else
            listeDocumentsVaccin = DMP.dmp.getListeDocumentsDmpPatient(ServicesDMP.XDSDocumentBaseService.eTypeRequeteRechercheAttribut.FormatCode, "SYNTH", listStatus, listUUID)
            If listeDocumentsVaccin.Count > 0 Then
                syntheseMedicaleTrouvee = True
            End If
        End If

        Dim listeVaccinationsCDA As New List(Of CDAReader.CDAFile)
        Dim cdaFile As CDAReader.CDAFile = Nothing

        For i = 0 To listeDocumentsVaccin.Count - 1

            cdaFile = DMP.dmpInterface.getCDAFile(listeDocumentsVaccin.Item(i).externalId, listeDocumentsVaccin.Item(i).repositoryId)

            ' Documents with no vaccination list, or an empty one, are not kept, so later loops
            ' can index vaccinations without checking.
            If cdaFile.vaccinations Is Nothing Then
                Continue For
            End If

            If cdaFile.vaccinations.Count > 0 Then

                listeVaccinationsCDA.Add(cdaFile)

            End If

        Next

        If syntheseMedicaleTrouvee Then

            If listeVaccinationsCDA.Count > 0 Then

                For i = 0 To listeVaccinationsCDA.Count - 1

                    cdaFile = listeVaccinationsCDA.Item(i)

                    For j = 0 To cdaFile.vaccinations.Count - 1

                        Dim rs As DAO.Recordset

                        ' A DMP vaccination counts as already present when the patient, CodeCIS
                        ' and injection date all match; the date goes into a #…# literal in
                        ' month/day/year order, as Access date literals need.
                        rs = SqlSelect(db_pat, "vaccin_data", "where num_patient=" & patient.NumPatient & " and CodeCIS = '" & Replace(cdaFile.vaccinations.Item(j).code, "'", "''") & "' and DateInjection=#" & Microsoft.VisualBasic.Compatibility.VB6.Format(CDate(cdaFile.vaccinations.Item(j).dateDebut), "mm/dd/yyyy") & "#")
                        Dim recordFound As Boolean = False

                        If Not rs Is Nothing Then
                            If Not rs.EOF Then
                                recordFound = True
                            End If
                            rs.Close()
                            rs = Nothing
                        End If

                        If Not recordFound Then

                            SqlInit()

                            SqlAjout("num_medecin", NumMedecinSaisie)
                            SqlAjout("num_patient", patient.NumPatient)

                            ' Label and comment are cut to their first 50 characters before
                            ' insert.
                            SqlAjout("Libelle", Strings.Left(videsinothing(cdaFile.vaccinations.Item(j).medicament), 50))

                            If IsDate(cdaFile.vaccinations.Item(j).dateDebut) Then
                                SqlAjout("DateInjection", CDate(cdaFile.vaccinations.Item(j).dateDebut))
                            End If

                            SqlAjout("Commentaire", Strings.Left(videsinothing(cdaFile.vaccinations.Item(j).reactionEventuelle), 50))
                            SqlAjout("CodeCIS", videsinothing(cdaFile.vaccinations.Item(j).code))
                            SqlAjout("NumInj", zerosinothing(cdaFile.vaccinations.Item(j).rangVaccination))
                            SqlAjout("NumLot", videsinothing(cdaFile.vaccinations.Item(j).lotNumber))

                            Dim regionUtilisee As String = videsinothing(cdaFile.vaccinations.Item(j).regionAdministration)

                            If regionUtilisee.Length > 0 Then
                                SqlAjout("ZoneInj", regionUtilisee)
                            End If

                            SqlAjout("identDMP", videsinothing(cdaFile.vaccinations.Item(j).id))

                            ' Imported rows start at statut 1, so the send loop below does not
                            ' send them back to the DMP.
                            SqlAjout("statut", 1)

                            Dim newId As Integer = SqlInsert(db_pat, "vaccin_data")

                        End If


                    Next

                Next

                ' The grid is reloaded so the imported rows appear and baseItemForRow lists their
                ' nums before the send loop reads it.
                chargeGrille()

            End If
        End If

        ' Empty rows, including the entry row, are skipped before any lookup in baseItemForRow.
        For Each row As DataGridViewRow In GridParamGauche.Rows

            Dim vide As Boolean = True

            For i = 0 To row.Cells.Count - 1

                If Not row.Cells(i).Value Is Nothing Then
                    vide = False
                    Exit For
                End If
            Next

            If vide = True Then Continue For

            Dim presenceDMP As Boolean = False

            If syntheseMedicaleTrouvee Then

                For i = 0 To listeVaccinationsCDA.Count - 1
                    cdaFile = listeVaccinationsCDA.Item(i)

                    For j = 0 To cdaFile.vaccinations.Count - 1

                        Dim dateDMP As String = cdaFile.vaccinations.Item(j).dateDebut
                        ' A year-only DMP date such as "2019" becomes "01/01/2019" before it is
                        ' compared with the grid's date text.
                        If dateDMP.Length = 4 Then
                            dateDMP = "01/01/" & dateDMP
                        End If

                        Dim myDate As Date = CDate(dateDMP)

                        If videsinothing(row.Cells(1).Value) <> dateDMP Then
                            Continue For
                        End If

                        If cdaFile.vaccinations.Item(j).code = videsinothing(row.Cells(3).Value) Then

                            presenceDMP = True
                            Exit For

                        End If

                    Next

                Next

            End If

            DMP.dmp.verifierDocumentBdd(typeDocumentDMP.Vaccins, baseItemForRow.Item(row.Index))

            Dim documentC0dansLocal As Boolean = False

            ' statut 0 marks a row changed since its last send, as set by
            ' GridParamGauche_CellValueChanged; only such rows are sent.
            Dim rsF As DAO.Recordset = db_pat.OpenRecordset("Select * FROM vaccin_data WHERE num = " & baseItemForRow.Item(row.Index))

            If Not rsF.EOF Then
                If rsF.Fields("statut").Value = 0 Then
                    documentC0dansLocal = True
                End If
            End If

            rsF.Close() : rsF = Nothing


            ' The DMP parameters name this vaccin_data record as the local document before the
            ' send is prepared.
            If documentC0dansLocal Then

                DMP.dmp.setDMPParameter("document", "vac.pdf")
                DMP.dmp.setDMPParameter("idTableDocument", typeDocumentDMP.Vaccins)
                DMP.dmp.setDMPParameter("idDocumentDansTable", baseItemForRow.Item(row.Index))
                DMP.dmp.setDMPParameter("titreDocument", "Note de vaccination")

                DMP.dmp.verifierDocumentBdd(typeDocumentDMP.Vaccins, baseItemForRow.Item(row.Index))

                Structures_publiques_services.destinataireDocument = "DMP Patient"

                Structures_publiques_services.typeDocument = "87273-9"

                Dim alimentation As ServicesDMP.Alimentation = DMP.dmp.initialiserEnvoiDocument(dateAujourdhuiString, "87273-9", Nothing, False, True, True)

                alimentation.ident_medecin_effectuant_acte = "800000000000"
                alimentation.nom_medecin_effectuant_acte = "MEDECIN TEST"
                alimentation.prenom_medecin_effectuant_acte = "Prenom"

                Dim erreurDmp As ServicesDMP.tErreursDMP = alimentation.initialiserService(DMP.dmp.getInfosDocumentLocal())

                Dim vaccin As CDAReader.clTraitementAuLongCours = creerStructureDonneesVaccin(row)

                Dim doc As System.Xml.XmlDocument = alimentation.creerDocumentNoteDeVaccination(vaccin, dateAujourdhui.ToUniversalTime, Nothing)

                If doc Is Nothing Then
                    Exit Sub
                End If

                ' A copy of the generated note is written to noteVac.xml in the startup folder
                ' before sending, replacing the previous copy.
                doc.Save(Application.StartupPath & "\noteVac.xml")

                alimentation.xdsTypeDocumentForce = "urn:asip:ci-sis:vac:2019"

                erreurDmp = DMP.dmp.envoyerDocumentCDADansDMP(alimentation, doc, dateAujourdhui)

                ' A failed send leaves statut at 0, so the row is tried again on the next click,
                ' and the loop goes on to the next row.
                If erreurDmp.CodeErreur <> "DMPOk" Then
                    erreur = True
                    Continue For
                End If

                ' Only a successful send sets statut to 1, which keeps the row out of later sends
                ' until it is edited again.
                rsF = db_pat.OpenRecordset("Select * FROM vaccin_data WHERE num = " & baseItemForRow.Item(row.Index))
                If Not rsF.EOF Then
                    rsF.Edit()
                    rsF.Fields("statut").Value = 1
                    rsF.Update()
                End If
                rsF.Close() : rsF = Nothing

            End If

        Next

        ' When creerDocumentNoteDeVaccination returns Nothing, the method has already left above,
        ' so no message is shown in that case either.
        If Not erreur Then
            MessageBox.Show("Synchronisation reussie")
        End If

    End Sub

    Private Sub GridParamGauche_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles GridParamGauche.UserDeletedRow


    End Sub

    Private Sub GridParamGauche_TextChanged(sender As Object, e As EventArgs) Handles GridParamGauche.TextChanged


    End Sub

    Private Sub GridParamGauche_RowValidated(sender As Object, e As DataGridViewCellEventArgs) Handles GridParamGauche.RowValidated


    End Sub

    Private Sub GridParamGauche_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles GridParamGauche.CellValueChanged

        ' Header events (index -1) and writes made by code while majChargeGrille is raised are
        ' ignored.
        If e.RowIndex < 0 Or majChargeGrille Then Exit Sub

        ' Typing a code in column 3 while the label in column 0 is empty fills the label from
        ' Vidal by that code.
        If e.ColumnIndex = 3 And Trim(GridParamGauche.Rows.Item(e.RowIndex).Cells(0).Value).Length = 0 Then

            Dim codeVidal As String = Trim(GridParamGauche.Rows.Item(e.RowIndex).Cells(3).Value)
            Dim libelleVidal As String = interface_vidal.getLibelleMedicamentDeCIS(codeVidal)
            GridParamGauche.Rows.Item(e.RowIndex).Cells(0).Value = libelleVidal

        End If


        ' Rows not yet in vaccin_data have no record to mark; they are written by sauvegardeRow on
        ' the next save.
        If e.RowIndex >= baseItemForRow.Count Then Exit Sub

        ' Resetting statut to 0 makes btMajVaccin_Click send this row again.
        Dim rs As DAO.Recordset = db_pat.OpenRecordset("Select * FROM vaccin_data WHERE num = " & baseItemForRow.Item(e.RowIndex))

        If Not rs.EOF Then
            rs.Edit()
            rs.Fields("statut").Value = 0
            rs.Update()
        End If

        rs.Close()
        rs = Nothing

    End Sub

    Private Sub GridParamGauche_KeyUp(sender As Object, e As KeyEventArgs) Handles GridParamGauche.KeyUp

        ' The deletion prompt opens on the release of the Delete key in the grid.
        If e.KeyCode <> Keys.Delete Then Exit Sub
        ' The first selected cell decides which row is deleted.
        Dim rowIndex As Integer = GridParamGauche.SelectedCells.Item(0).RowIndex

        If rowIndex < 0 Then Exit Sub

        Dim msgSuppression As New messageSupressionLigneVaccin
        msgSuppression.ShowDialog()

        If msgSuppression.result Then

            ' Only rows already in vaccin_data touch the DMP and the database; a new row is only
            ' removed from the grid.
            If rowIndex < baseItemForRow.Count Then

                DMP.dmp.verifierDocumentBdd(typeDocumentDMP.Vaccins, baseItemForRow.Item(rowIndex))

                ' The DMP deprecation is offered under the same condition that colours a row green
                ' in chargeGrille, and is only run when the user also asked for it in the dialog.
                If DMP.dmp.ancienneInstanceDocument.Length > 0 And DMP.dmp.etatDmp <> DMP.structures_publiques_dmp.etat_dmp.aucunDocumentPrepare Then

                    If msgSuppression.supprDmp Then

                        Dim dateAujourdhui As Date = Date.Now
                        Dim dateAujourdhuiString As String = dateAujourdhui.ToString("ddMMyyHHmmss")

                        DMP.dmp.setDMPParameter("document", "vac.pdf")
                        DMP.dmp.setDMPParameter("idTableDocument", "50")
                        DMP.dmp.setDMPParameter("idDocumentDansTable", baseItemForRow.Item(rowIndex))
                        DMP.dmp.setDMPParameter("titreDocument", "Note de vaccination")

                        Dim alimentation As ServicesDMP.Alimentation = DMP.dmp.initialiserEnvoiDocument(dateAujourdhuiString, "87273-9", Nothing, False, True, True)

                        ' The date of birth is read as dd/MM/yyyy and rebuilt as yyyyMMdd followed
                        ' by "0000": "15/03/1980" gives "198003150000".
                        Dim dateFormattDMP As String = ServiceCommon.date_Naissance.Substring(6, 4) & ServiceCommon.date_Naissance.Substring(3, 2) & ServiceCommon.date_Naissance.Substring(0, 2) & "0000"

                        alimentation.date_Naissance = dateFormattDMP
                        alimentation.purposeOfUseDMP = VIHF.tPurposeOfUse.TREATMENT
                        alimentation.modeAccesRaison = ""

                        Dim ancienDoc As New ServicesDMP.XDSDocumentBaseService.tDocumentInfos
                        ancienDoc.uuid = ""

                        If alimentation.lancerUpdateMetadonneesService(ServicesDMP.XDSDocumentBaseService.eChangeAttribut.Deprecate, ancienDoc).CodeErreur = "DMPOk" Then
                            MessageBox.Show("Vaccination supprimée")
                        End If

                    End If

                End If

                Dim rs As DAO.Recordset

                ' The local record is deleted whether or not a DMP deprecation was done or
                ' succeeded.
                rs = db_pat.OpenRecordset("Select * FROM vaccin_data WHERE num = " & baseItemForRow.Item(rowIndex))
                rs.Delete()
                rs.Close()

                ' The num is removed at the same index as the grid row, so the rows below and
                ' their nums both shift up one place and stay aligned.
                baseItemForRow.RemoveAt(rowIndex)
            End If

            ' The empty entry row of a DataGridView cannot be removed and raises an exception,
            ' which is caught here so a delete on that row does nothing further.
            Try
                GridParamGauche.Rows.RemoveAt(rowIndex)
            Catch ex As Exception

            End Try


        End If


    End Sub


End Class
