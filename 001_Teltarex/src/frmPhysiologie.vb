' Dialog that shows and edits a patient's physiological values (weight, height, creatinine
' clearance, glomerular filtration rate, amenorrhea and breastfeeding, plus a derived body
' surface) and a list of food interaction classes. factivate fills the value rows from the shared
' patient record and the var_base table. v_KeyUp pushes each keystroke back into patient and
' recomputes the surface. brETOUR_Click calls MajEnr to write the values through EnrVar, then
' hides the form with tampon(0) set to "ok"; cancelling hides it with tampon(0) empty. Rows are
' numbered 0 to 6 and picked from the last character of a control name, with row 5 being the
' surface.
Option Compare Text

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices.BaseUtil
Imports Teleservices.StringUtil
Imports Teleservices.fonctionsCommunes
Imports ZenveLio.interface_entree_vitale
Imports ZenveLio.Strfse

Friend Class frmPhysiologie
	Inherits System.Windows.Forms.Form
    Public KEcran As Double
    Public KEcranHorizontal As Double
    '============================================================================
    ' Cette procedure met à jour tous les champs affichés avec les variables
    ' physiologiques du patient
    '============================================================================
    Sub MajEnr()
        Dim tb As DAO.Recordset
        ' Each call passes an unopened recordset; EnrVar opens var_base itself, so the order of
        ' these writes does not matter.
        EnrVar(0, tb, NumVarPhysio(1), patient.Poids, patient.DatePoids)
        EnrVar(0, tb, NumVarPhysio(6), patient.taille, patient.DateTaille)
        EnrVar(0, tb, NumVarPhysio(4), patient.ClairanceCreatinine, patient.DateClairanceCreatinine)
        ' For amenorrhea and breastfeeding the stored value is the computed start date, not the
        ' week count, and the value date is today.
        EnrVar(0, tb, NumVarPhysio(2), patient.DateAmenorrhee, CDate(sDateJour))
        EnrVar(0, tb, NumVarPhysio(3), patient.DateAllaitement, CDate(sDateJour))
        EnrVar(0, tb, NumVarPhysio(7), patient.DebitFiltrationGlomerulaire, patient.DateDebitFiltrationGlomerulaire)

        ' An author button is shown only for rows that currently hold a value; the surface row has
        ' no author button.
        _AuteurV_0.Visible = (_v_0.Text <> "")
        _AuteurV_1.Visible = (_v_1.Text <> "")
        _AuteurV_2.Visible = (_v_2.Text <> "")
        _AuteurV_3.Visible = (_v_3.Text <> "")
        _AuteurV_4.Visible = (_v_4.Text <> "")
        _AuteurV_6.Visible = (_v_6.Text <> "")
    End Sub

    ''' <summary>
    ''' Formats a value for display: numeric zero gives "" so an unset field shows empty, a date
    ''' shows as dd/mm/yyyy only when later than the 1900 floor date, and anything else goes through
    ''' VB6.Format with forme. Example: Poids 72.46 with "0.0" gives "72.5", Poids 0 gives "".
    ''' </summary>
    Function CtrlVar(ByRef Valeur As Object, Optional ByRef forme As String = "0") As String
        CtrlVar = ""
        Select Case VarType(Valeur)
            Case VariantType.Short, VariantType.Integer, VariantType.Single, VariantType.Double
                ' The comparison uses the Variant value, so any numeric subtype (Short, Integer,
                ' Single, Double) is tested against zero in the same way.
                If Valeur <> 0 Then CtrlVar = VB6.Format(Valeur, forme)
            Case VariantType.Date
                ' v_KeyUp stores the 1900 floor date for a non-positive week count, and this test
                ' turns it back into an empty field.
                If Valeur > "1/1/1900" Then CtrlVar = VB6.Format(Valeur, "dd/mm/yyyy")
            Case Else
                CtrlVar = VB6.Format(Valeur, forme)
        End Select
    End Function

    '============================================================================
    ' Cette procedure affiche le libelle et l'unite d'une variable physiologique
    ' et reaffiche les autres composants (valeur, date, auteur)
    '============================================================================
    Sub MajVar(ByRef Index As Short, ByRef tb As DAO.Recordset, ByRef NumVar As Integer, ByRef Valeur As String, ByRef VDate As Date)
        'chargement de variables physiologique
        If SelEnrTb(NumVar, tb, IdErreurSelEnrTbEnr0, "") Then 'si la variable est definie
            ' tb must already be open on var_base; SelEnrTb positions it on record NumVar, and the
            ' second Select below reads that record's "unite" field.
            Select Case Index
                Case 0
                    _libelle_0.Visible = True
                    ' Errors from the text or date assignment are swallowed so one bad value
                    ' cannot stop the other rows from loading.
                    Try
                        _v_0.Text = Valeur
                        _v_0.Visible = True
                        ' The Tag keeps the patient-side variable number derived from NumVar; the
                        ' undefined branch resets it to 0.
                        _v_0.Tag = calcul_num_var_ext(9, NumVar)
                        ' The Date converts to text here, so a date with no value shows as a time
                        ' string; v_KeyUp later hides a date label whose text is "00:00:00".
                        _DateV_0.Text = VDate
                        _DateV_0.Visible = (_v_0.Text <> "")
                    Catch excpt As Exception

                    End Try

                Case 1
                    _libelle_1.Visible = True
                    Try
                        _v_1.Text = Valeur
                        _v_1.Visible = True
                        _v_1.Tag = calcul_num_var_ext(9, NumVar)
                        _DateV_1.Text = VDate
                        _DateV_1.Visible = (_v_1.Text <> "")
                    Catch excpt As Exception

                    End Try

                Case 2
                    _libelle_2.Visible = True
                    Try
                        _v_2.Text = Valeur
                        _v_2.Visible = True
                        _v_2.Tag = calcul_num_var_ext(9, NumVar)
                        _DateV_2.Text = VDate
                        _DateV_2.Visible = (_v_2.Text <> "")
                        ' The DFG button needs rows 0, 1 and 2 all filled, because calculDFG uses
                        ' the weight and parses the row 2 text.
                        Bdfg.Visible = (_v_2.Text <> "") And (_v_0.Text <> "") And (_v_1.Text <> "")
                    Catch excpt As Exception

                    End Try

                Case 3
                    _libelle_3.Visible = True
                    Try
                        _v_3.Text = Valeur
                        _v_3.Visible = True
                        _v_3.Tag = calcul_num_var_ext(9, NumVar)
                        _DateV_3.Text = VDate
                        _DateV_3.Visible = (_v_3.Text <> "")
                    Catch excpt As Exception

                    End Try

                Case 4
                    _libelle_4.Visible = True
                    Try
                        _v_4.Text = Valeur
                        _v_4.Visible = True
                        _v_4.Tag = calcul_num_var_ext(9, NumVar)
                        _DateV_4.Text = VDate
                        _DateV_4.Visible = (_v_4.Text <> "")
                    Catch excpt As Exception

                    End Try

                Case 5
                    _libelle_5.Visible = True
                    Try
                        ' Row 5 is the computed surface: it has no date, unit or author controls
                        ' and no KeyUp handler.
                        vSurface.Text = Valeur
                        vSurface.Visible = True
                        vSurface.Tag = calcul_num_var_ext(9, NumVar)
                    Catch excpt As Exception

                    End Try

                Case 6
                    _libelle_6.Visible = True
                    Try
                        _v_6.Text = Valeur
                        _v_6.Visible = True
                        _v_6.Tag = calcul_num_var_ext(9, NumVar)
                        _DateV_6.Text = VDate
                        _DateV_6.Visible = (_v_6.Text <> "")
                    Catch excpt As Exception

                    End Try
            End Select

            ' Unit labels come from the var_base record selected above; row 5 has no unit label
            ' and is skipped.
            Select Case Index
                Case 0
                    _LDate_0.Visible = (_v_0.Text <> "")
                    _luNITE_0.Visible = True
                    _luNITE_0.Text = tb.Fields("unite").Value

                Case 1
                    _LDate_1.Visible = (_v_1.Text <> "")
                    _luNITE_1.Visible = True
                    _luNITE_1.Text = tb.Fields("unite").Value

                Case 2
                    _LDate_2.Visible = (_v_2.Text <> "")
                    _luNITE_2.Visible = True
                    _luNITE_2.Text = tb.Fields("unite").Value

                Case 3
                    _LDate_3.Visible = (_v_3.Text <> "")
                    _luNITE_3.Visible = True
                    _luNITE_3.Text = tb.Fields("unite").Value


                Case 4
                    _LDate_4.Visible = (_v_4.Text <> "")
                    _luNITE_4.Visible = True
                    _luNITE_4.Text = tb.Fields("unite").Value

                Case 6
                    _LDate_6.Visible = (_v_6.Text <> "")
                    _luNITE_6.Visible = True
                    _luNITE_6.Text = tb.Fields("unite").Value

            End Select

        Else
            ' When the variable is not defined in var_base, the whole row is hidden and its Tag is
            ' cleared.
            Select Case Index
                Case 0
                    _v_0.Visible = False
                    _v_0.Tag = 0
                    _LDate_0.Visible = False
                    _luNITE_0.Visible = False
                    _libelle_0.Visible = False
                    _DateV_0.Visible = False

                Case 1
                    _v_1.Visible = False
                    _v_1.Tag = 0
                    _LDate_1.Visible = False
                    _luNITE_1.Visible = False
                    _libelle_1.Visible = False
                    _DateV_1.Visible = False

                Case 2
                    _v_2.Visible = False
                    _v_2.Tag = 0
                    _LDate_2.Visible = False
                    _luNITE_2.Visible = False
                    _libelle_2.Visible = False
                    _DateV_2.Visible = False
                    ' Without row 2 the DFG calculation has no input, so its button is hidden as
                    ' well.
                    Bdfg.Visible = False

                Case 3
                    _v_3.Visible = False
                    _v_3.Tag = 0
                    _LDate_3.Visible = False
                    _luNITE_3.Visible = False
                    _libelle_3.Visible = False
                    _DateV_3.Visible = False

                Case 4
                    _v_4.Visible = False
                    _v_4.Tag = 0
                    _LDate_4.Visible = False
                    _luNITE_4.Visible = False
                    _libelle_4.Visible = False
                    _DateV_4.Visible = False

                Case 6
                    _v_6.Visible = False
                    _v_6.Tag = 0
                    _LDate_6.Visible = False
                    _luNITE_6.Visible = False
                    _libelle_6.Visible = False
                    _DateV_6.Visible = False

            End Select
        End If
    End Sub

    '============================================================================
    'Cette procedure enregistre la valeur d'une variable physiologique donnée
    'passée en paramètre par son index dans le tableau des variables
    '============================================================================
    Sub EnrVar(ByRef Index As Short, ByRef tb As DAO.Recordset, ByRef NumVar As Integer, ByRef Valeur As Object, ByRef DateValeur As Object)

        ' Opens var_base into tb on every call and closes it at the end, whether or not the
        ' variable is found.
        OuvertureTable(db_com, tb, "var_base", 4, False, "")
        If SelEnrTb(NumVar, tb, IdErreurSelEnrTbEnr0, "") Then
            ' Both numbers are derived through the shared calcul_num_* helpers; n_data is the
            ' current document number held outside this form.
            Dim NumVaVarPatient As Integer = calcul_num_var_ext(9, NumVar)
            Dim NumDoc As Integer = calcul_num_doc_ext(21, n_data)

            ' The var_base "unique" flag is passed to enr_variable along with the value and its
            ' date.
            Dim EstUnique As Boolean = tb.Fields("unique").Value
            ' DateValeur may arrive as text or as a Date; CType raises an error if it cannot be
            ' read as a date.
            Dim DateVar As Object = CType(DateValeur, Date)

            enr_variable(NumVaVarPatient, NumDoc, EstUnique, DateVar, Valeur)
        End If
        tb.Close()
        tb = Nothing
    End Sub

    Private Sub bannule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAnnule.Click
        ' An empty tampon(0) tells the caller the dialog was cancelled; nothing is written.
        tampon(0) = ""
        Me.Hide()
    End Sub

    Private Sub RazListIndex()
        ' Entering the search box clears its text and the list selection, so the next Return
        ' inserts only what is picked now.
        _cmed_0.Text = ""
        _LMed_0.SelectedIndex = -1
    End Sub

    Private Sub _cmed_0_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmed_0.Enter
        RazListIndex()
    End Sub

    Private Sub cmed_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmed_0.Leave
        _LMed_0.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the patient's food interaction classes, storing each class number as
    ''' the item data so it can be read back later.
    ''' </summary>
    Private Sub TransfertInterditMemoireEcran(ByRef patient As TypePatient)
        Dim Index As Short
        _LMed_0.Items.Clear()
        For Index = 0 To patient.NbMedicamentAlimentaire - 1
            _LMed_0.Items.Add(New VB6.ListBoxItem(patient.MedicamentAlimentaire(Index).LibelleClasse, patient.MedicamentAlimentaire(Index).NumClasse))
        Next
    End Sub

    Private Sub cmed_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _cmed_0.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Modifier bits sit above the low 16 bits of KeyData; dividing by &H10000 moves them down.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim temp As String
        Dim Sav_Pos As Short
        Dim sSql As String
        Dim SavCurseur As System.Windows.Forms.Cursor
        SavCurseur = Me.Cursor
        ' The wait cursor is restored on every path, including the early F5 exit.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        With _cmed_0
            If KeyCode = System.Windows.Forms.Keys.F5 Then Me.Cursor = SavCurseur : Exit Sub
            temp = .Text
            ' Text and caret position are saved because clearing and refilling Items can reset
            ' them; both are restored after the search.
            Sav_Pos = .SelectionStart
            Select Case KeyCode

                Case System.Windows.Forms.Keys.Delete
                    .Items.Clear()

                Case 39 'quote ' a eviter
                    System.Windows.Forms.SendKeys.Send("{tab}")

                Case System.Windows.Forms.Keys.Return
                    ' Return acts like a click on the list: the selected search result is inserted
                    ' into the list.
                    _lmed_0_MouseUp(_LMed_0, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 0, 0, 0, 0))

                ' Only editing keys trigger a search; navigation keys fall through and leave the
                ' results unchanged.
                Case System.Windows.Forms.Keys.Back, System.Windows.Forms.Keys.A To System.Windows.Forms.Keys.Z, System.Windows.Forms.Keys.D0 To System.Windows.Forms.Keys.Sleep, System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.Multiply
                    .Items.Clear()

                    sSql = temp
                    ' The pattern always ends in "*". Example: "pam" becomes "pam*", and an empty
                    ' box becomes "*" so every class is listed.
                    If sSql = "" Then sSql = "*"
                    If Microsoft.VisualBasic.Right(sSql, 1) <> "*" Then sSql = sSql & "*"

                    vidal.interface_vidal.RechercheInteractionAlimentaire(_cmed_0, sSql)
                    ' The text turns red (OLE &HFF) when there are no results or the first result
                    ' does not match the typed prefix, and black otherwise.
                    If _cmed_0.Items.Count = 0 Then
                        _cmed_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                    Else
                        ' Accents are removed from the first result before the Like test; Option
                        ' Compare Text also makes the test case-insensitive.
                        If EffaceAccent(VB6.GetItemString(_cmed_0, 0)) Like SqlCtrlLike(sSql, False) & "*" Then
                            _cmed_0.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            _cmed_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                        End If
                    End If
                    .Text = temp
                    .SelectionStart = Sav_Pos
            End Select
        End With
        Me.Cursor = SavCurseur
    End Sub

    Sub factivate()
        Dim tb As DAO.Recordset = Nothing
        ' The Retour and Annule buttons stay disabled between DebutFormActivate and
        ' FinFormActivate so the dialog cannot be closed while it is half loaded.
        DebutFormActivate(Me)

        BRetour.Enabled = False
        BAnnule.Enabled = False

        _cmed_0.Items.Clear()

        ' The interaction classes are first loaded from the database into patient, then copied
        ' into the list.
        TransfertInterditBaseMemoire(patient)
        TransfertInterditMemoireEcran(patient)

        ' One var_base recordset is shared by all MajVar calls and closed after the last one.
        OuvertureTable(db_com, tb, "var_base", 4, False, "")
        MajVar(0, tb, NumVarPhysio(1), CtrlVar(patient.Poids, "0.0"), patient.DatePoids)
        MajVar(1, tb, NumVarPhysio(6), CtrlVar(BasCommun.patient.taille), patient.DateTaille)
        MajVar(2, tb, NumVarPhysio(4), CtrlVar(patient.ClairanceCreatinine), patient.DateClairanceCreatinine)
        MajVar(6, tb, NumVarPhysio(7), CtrlVar(patient.DebitFiltrationGlomerulaire), patient.DateDebitFiltrationGlomerulaire)

        ' The amenorrhea and breastfeeding rows are filled only for sex codes 2, 3 and 5; for any
        ' other code they are emptied and hidden.
        If patient.sexe = 2 Or patient.sexe = 3 Or patient.sexe = 5 Then
            MajVar(3, tb, NumVarPhysio(2), CtrlVar(patient.Amenorrhee), patient.DateAmenorrhee)
            MajVar(4, tb, NumVarPhysio(3), CtrlVar(patient.Allaitement), patient.DateAllaitement)
        Else
            _v_3.Text = ""
            _v_3.Visible = False
            _luNITE_3.Visible = False
            _libelle_3.Visible = False
            _DateV_3.Visible = False
            _LDate_3.Visible = False

            _v_4.Text = ""
            _v_4.Visible = False
            _luNITE_4.Visible = False
            _libelle_4.Visible = False
            _DateV_4.Visible = False
            _LDate_4.Visible = False


        End If
        tb.Close()
        tb = Nothing
        ' The surface is computed elsewhere; here it is only formatted with up to three decimals.
        vSurface.Text = CtrlVar(patient.SurfaceCorporelle, "0.###")

        FinFormActivate(Me, False)
        BRetour.Enabled = True
        BAnnule.Enabled = True

    End Sub

    ''' <summary>
    ''' Copies tracked physiological values from consultation record n_data into the patient's
    ''' variables, using the consultation's date.
    ''' </summary>
    Public Sub enr_var_consult(ByRef n_data As Integer)
        Dim tb As DAO.Recordset = Nothing
        Dim i As Short
        Dim X, Y As String
        OuvertureTable(db_com, tb, "var_base", 4, False, "")
        ' consult is a recordset opened outside this method; SelEnrTb positions it on record
        ' n_data.
        If SelEnrTb(n_data, consult, IdErreurSelEnrTbMessageEtEnr0, "") Then
            ' The first five Extr results are overwritten without being used; each loop pass then
            ' takes one Extr value and one ExtrNum value from X.
            X = Reduc(consult.Fields("texte"), 0)
            Y = Extr(X, 0)
            Y = Extr(X, 0)
            Y = Extr(X, 0)
            Y = Extr(X, 0)
            Y = Extr(X, 0)
            For i = 0 To 5
                Y = Extr(X, 0)
                ' A value is stored only when its ExtrNum companion is 0 and the value is not
                ' empty; var_base records 2 to 7 map to passes 0 to 5.
                If ExtrNum(X, 0) = 0 And Y <> "" Then
                    ' AndAlso ensures "suivie" is read only after SelEnrTb has positioned tb on a
                    ' record.
                    If SelEnrTb(i + 2, tb, IdErreurSelEnrTbMessageEtEnr0, "") AndAlso tb.Fields("suivie").Value Then
                        enr_variable(calcul_num_var_ext(9, i + 2), calcul_num_doc_ext(21, n_data), tb.Fields("unique").Value, consult.Fields("date").Value, Y)
                    End If
                End If
            Next i
        End If
        tb.Close()
        tb = Nothing
    End Sub

    Private Sub frmPhysiologie_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Every key pressed on the form is routed to the shared gestion_clavier handler.
        gestion_clavier(KeyCode, Me)
    End Sub


    Sub frmPhysiologie_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim dateaccmat As Date
        DebutFormLoad(Me, False)

        ' The value boxes share one handler for each event; the handler works out the row from the
        ' last character of the sender's name, so these controls must keep names ending in their
        ' row digit.
        AddHandler _v_0.KeyUp, AddressOf v_KeyUp
        AddHandler _v_1.KeyUp, AddressOf v_KeyUp
        AddHandler _v_2.KeyUp, AddressOf v_KeyUp
        AddHandler _v_3.KeyUp, AddressOf v_KeyUp
        AddHandler _v_4.KeyUp, AddressOf v_KeyUp
        AddHandler _v_6.KeyUp, AddressOf v_KeyUp

        AddHandler _v_0.KeyPress, AddressOf v_KeyPress
        AddHandler _v_1.KeyPress, AddressOf v_KeyPress
        AddHandler _v_2.KeyPress, AddressOf v_KeyPress
        AddHandler _v_3.KeyPress, AddressOf v_KeyPress
        AddHandler _v_4.KeyPress, AddressOf v_KeyPress
        AddHandler _v_6.KeyPress, AddressOf v_KeyPress

        AddHandler _AuteurV_0.Click, AddressOf AuteurV_Click
        AddHandler _AuteurV_1.Click, AddressOf AuteurV_Click
        AddHandler _AuteurV_2.Click, AddressOf AuteurV_Click
        AddHandler _AuteurV_3.Click, AddressOf AuteurV_Click
        AddHandler _AuteurV_4.Click, AddressOf AuteurV_Click
        AddHandler _AuteurV_6.Click, AddressOf AuteurV_Click

        ' estEnMaternite fills dateaccmat through ByRef; the amenorrhea button appears only when
        ' that date matches the one held in facfse.ident.
        If estEnMaternite(dateaccmat) Then
            If dateaccmat = CDate(facfse.ident.dateaccmat) Then
                BcalcAmnrh.Visible = True
            End If
        End If


    End Sub

    Public Sub frmPhysiologie_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        FinFormUnload(Me)
    End Sub

    Private Sub _lmed_0_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _LMed_0.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short

        With _LMed_0
            Index = .SelectedIndex
            ' Delete removes the selected class and keeps a selection at the same position, or on
            ' the new last item. On an emptied list the index becomes -1, which clears the
            ' selection.
            If Index > -1 And KeyCode = System.Windows.Forms.Keys.Delete Then
                .Items.RemoveAt(Index)
                If Index > .Items.Count - 1 Then Index = .Items.Count - 1
                .SelectedIndex = Index
            End If
        End With
    End Sub


    Private Sub _lmed_0_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _LMed_0.MouseUp
        ' Button and modifier values are shifted down by division in the same way as in the key
        ' handlers; X and Y are converted to twips but not used after that.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = Teleservices.ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = Teleservices.ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        Dim Index As Short

        ' Nothing happens unless a search result is selected; this handler is also called from the
        ' Return key in the search box.
        If _cmed_0.SelectedIndex > -1 Then
            With _LMed_0
                Index = .SelectedIndex
                ' With no list selection the class is appended; otherwise it is inserted in front
                ' of the selected item. The class number travels as the item data.
                If Index = -1 Then Index = .Items.Count
                .Items.Insert(Index, New VB6.ListBoxItem(VB6.GetItemString(_cmed_0, _cmed_0.SelectedIndex), VB6.GetItemData(_cmed_0, _cmed_0.SelectedIndex)))
                .SelectedIndex = Index
            End With
            _cmed_0.SelectedIndex = -1

            ' Duplicates are removed after the insert, so picking a class already in the list
            ' leaves a single entry.
            EffaceDoubleDansList(_LMed_0)
        End If
    End Sub


    Private Sub brETOUR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BRetour.Click


        ' MajEnr writes to the database before tampon(0) tells the caller that the dialog was
        ' confirmed.
        MajEnr()
        tampon(0) = "ok"

        Me.Hide()
    End Sub

    Private Sub v_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' num_keypress may change KeyAscii; a result of 0 means the character was rejected, and
        ' the key is then swallowed.
        num_keypress(eventSender, KeyAscii, Nothing)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub v_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' The row is the last character of the control name, for example "_v_3" gives 3.
        Dim Index As Short = Mid(eventSender.name, Len(eventSender.name), 1)
        Dim ValNum As Double
        ' Text that cannot be read as a number leaves ValNum at 0 instead of raising an error.
        On Error Resume Next
        ValNum = eventSender.Text
        On Error GoTo 0
        With patient
            Select Case Index
                Case 0
                    .Poids = CSng(ValNum)
                    ' Every edit re-dates the value to today.
                    .DatePoids = sDateJour
                    _DateV_0.Text = VB6.Format(.DatePoids, "dd/mm/yyyy")
                Case 1
                    .taille = ValNum
                    .DateTaille = sDateJour
                    _DateV_1.Text = VB6.Format(.DateTaille, "dd/mm/yyyy")
                Case 2
                    .ClairanceCreatinine = ValNum
                    .DateClairanceCreatinine = sDateJour
                    _DateV_2.Text = VB6.Format(.DateClairanceCreatinine, "dd/mm/yyyy")
                Case 3
                    .Amenorrhee = CSng(ValNum)
                    If ValNum > 0 Then
                        ' The week count is turned into a start date by going back 7 days per
                        ' week. Example: 10 weeks gives a date 70 days before today.
                        .DateAmenorrhee = System.DateTime.FromOADate(CDate(sDateJour).ToOADate() - (ValNum * 7))
                        _DateV_3.Text = VB6.Format(.DateAmenorrhee, "dd/mm/yyyy")
                    Else
                        ' The 1900 floor date marks "no value", and CtrlVar shows it as empty.
                        .DateAmenorrhee = "1/1/1900"
                    End If
                Case 4
                    .Allaitement = ValNum
                    If ValNum > 0 Then
                        .DateAllaitement = System.DateTime.FromOADate(CDate(sDateJour).ToOADate() - (ValNum * 7))
                        _DateV_4.Text = VB6.Format(.DateAllaitement, "dd/mm/yyyy")
                    Else
                        .DateAllaitement = "1/1/1900"
                    End If
                Case 5
                Case 6
                    .DebitFiltrationGlomerulaire = ValNum
                    .DateDebitFiltrationGlomerulaire = sDateJour
                    _DateV_6.Text = VB6.Format(.DateDebitFiltrationGlomerulaire, "dd/mm/yyyy")
                Case Else
                    StopDev("")
            End Select
            ' The surface is recomputed after every edit on any row, from the weight and height
            ' currently held in patient.
            .SurfaceCorporelle = CalculSurfaceCorporelle(.Poids, .taille)
            vSurface.Text = CtrlVar(.SurfaceCorporelle, "0.###")
            Select Case Index
                Case 0
                    ' The date and its label are hidden when the date text is the bare time
                    ' "00:00:00"; rows 0 to 2 also re-check whether the DFG button can be shown.
                    _DateV_0.Visible = (UCase(_DateV_0.Text) <> "00:00:00")
                    _LDate_0.Visible = _DateV_0.Visible
                    Bdfg.Visible = (_v_2.Text <> "") And (_v_0.Text <> "") And (_v_1.Text <> "")
                Case 1
                    _DateV_1.Visible = (UCase(_DateV_1.Text) <> "00:00:00")
                    _LDate_1.Visible = _DateV_1.Visible
                    Bdfg.Visible = (_v_2.Text <> "") And (_v_0.Text <> "") And (_v_1.Text <> "")
                Case 2
                    _DateV_2.Visible = (UCase(_DateV_2.Text) <> "00:00:00")
                    _LDate_2.Visible = _DateV_2.Visible
                    Bdfg.Visible = (_v_2.Text <> "") And (_v_0.Text <> "") And (_v_1.Text <> "")
                Case 3
                    _DateV_3.Visible = (UCase(_DateV_3.Text) <> "00:00:00")
                    _LDate_3.Visible = _DateV_3.Visible
                Case 4
                    _DateV_4.Visible = (UCase(_DateV_4.Text) <> "00:00:00")
                    _LDate_4.Visible = _DateV_4.Visible

                Case 5
                Case 6
                    _DateV_6.Visible = (UCase(_DateV_6.Text) <> "00:00:00")
                    _LDate_6.Visible = _DateV_6.Visible
            End Select
        End With

    End Sub


    Public Sub frmPhysiologie_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        FinFormDeactivate(Me, "")
    End Sub

    Private Function calculDFG() As Integer
        ' The age in years is the part of patient.age before the first "."; for example "45.3"
        ' gives 45.
        Dim ageEnAn As Integer = CInt(patient.age.Split(".")(0))
        Dim ValDFG As Integer
        Dim PoidIdeal, F, k, a, coefSexe As Double

        ' With no clearance or no weight the function returns Nothing, which is 0 for an Integer,
        ' and Bdfg_Click then shows "0".
        If patient.ClairanceCreatinine > 0 And patient.Poids > 0 Then

            ' Only sex codes 1 and 4, or 2, 3 and 5, set the constants; coefSexe is 1.018 in the
            ' second group and 1 in the first.
            If patient.sexe = 1 Or patient.sexe = 4 Then

                F = 1.23
                k = 79.6
                a = -0.411
                coefSexe = 1

            ElseIf patient.sexe = 2 Or patient.sexe = 3 Or patient.sexe = 5 Then

                F = 1.04
                k = 61.9
                a = -0.329
                ' femme 
                coefSexe = 1.018

            End If

            ' The denominator is the row 2 text, which the Bdfg button's visibility rule requires
            ' to be filled. Example: age 40, weight 70, text 100, F 1.23 gives 100 x 86.1 / 100 =
            ' 86.1.
            PoidIdeal = Math.Round(((140 - ageEnAn) * ((F * patient.Poids) / Double.Parse(_v_2.Text))), 2)

            ' Continuing the example with k 79.6: ratio 1.0817, the min term is 1, the max term is
            ' 1.0817^-1.209 ≈ 0.9095, and 0.993^40 ≈ 0.755. 141 x 0.9095 x 0.755 ≈ 96.8, and the
            ' Integer conversion rounds it to 97.
            ValDFG = 141 * (CDbl(BasSysteme.min(PoidIdeal / k, 1)) ^ a) * (CDbl(BasSysteme.max(PoidIdeal / k, 1)) ^ -1.209) * (0.993 ^ ageEnAn) * coefSexe

            Return ValDFG

        Else
            Return Nothing
        End If

    End Function

    Private Sub Bdfg_Click(sender As Object, e As EventArgs) Handles Bdfg.Click
        ' The result is written into row 6, and v_KeyUp is called directly so that patient, the
        ' row date and the visibility all update as if the user had typed it.
        Me._v_6.Text = calculDFG().ToString()
        Dim KeyArgs As New KeyEventArgs(Keys.Tab)
        Me.v_KeyUp(Me._v_6, KeyArgs)
    End Sub

    Private Sub Bdfg_MouseDown(sender As Object, e As MouseEventArgs) Handles Bdfg.MouseDown
        ' A right click explains the formula in a message box; a left click goes to Bdfg_Click.
        If e.Button = MouseButtons.Right Then
            Dim Describe As String = ""

            Describe = "Formule du Chronic Kidney Disease Epidemiology Collaboration (CKD-EPI) : " + vbCrLf
            Describe &= "DFG = 141 x min(CR/k, 1)a x max(CR/k, 1)-1.209 x 0.993age x 1.018 [si femme] " + vbCrLf + vbCrLf
            Describe &= "Avec : " + vbCrLf
            Describe &= "DFG: Débit de filtration glomérulaire estimé en mL/min/1.73 m2 " + vbCrLf
            Describe &= "CR: Créatinine sérique en micromol/L" + vbCrLf
            Describe &= "k: 61.9 (femmes) ou 79.6 (hommes) " + vbCrLf
            Describe &= "a: -0.329 (femmes) or -0.411 (hommes) " + vbCrLf
            Describe &= "min: indique le minimum de CR/k ou 1 " + vbCrLf
            Describe &= "max: indique le maximum de CR/k ou 1 " + vbCrLf
            Describe &= "age: en années" + vbCrLf + vbCrLf
            Describe &= "Arrondi à l'unité supérieure" + vbCrLf
            Describe &= "Standardisation IDMS indispensable pour le calcul du DFG"

            MsgBox(Describe)
        End If
    End Sub

    Private Sub AuteurV_Click(sender As Object, e As EventArgs)
        ' The row again comes from the last character of the control name, so _AuteurV_3 reads the
        ' variable behind row 3.
        Dim Index As Short = Mid(sender.name, Len(sender.name), 1)
        Dim ValNum As Double
        On Error Resume Next
        ValNum = sender.Text
        On Error GoTo 0
        Dim info As DAO.Recordset = Nothing
        Dim speed As String
        Dim auteur, modif
        With patient

            Select Case Index
                Case 0
                    auteur = auteur_variable(calcul_num_var_ext(9, NumVarPhysio(1)))
                    modif = valeur_variable(calcul_num_var_ext(9, NumVarPhysio(1)), False)
                Case 1
                    auteur = auteur_variable(calcul_num_var_ext(9, NumVarPhysio(6)))
                    modif = valeur_variable(calcul_num_var_ext(9, NumVarPhysio(6)), False)
                Case 2
                    auteur = auteur_variable(calcul_num_var_ext(9, NumVarPhysio(4)))
                    modif = valeur_variable(calcul_num_var_ext(9, NumVarPhysio(4)), False)
                Case 3
                    auteur = auteur_variable(calcul_num_var_ext(9, NumVarPhysio(2)))
                    modif = valeur_variable(calcul_num_var_ext(9, NumVarPhysio(2)), False)
                Case 4
                    auteur = auteur_variable(calcul_num_var_ext(9, NumVarPhysio(3)))
                    modif = valeur_variable(calcul_num_var_ext(9, NumVarPhysio(3)), False)
                Case 6 'Débit de filtration glomérulaire
                    auteur = auteur_variable(calcul_num_var_ext(9, NumVarPhysio(7)))
                    modif = valeur_variable(calcul_num_var_ext(9, NumVarPhysio(7)), False)
                Case Else
                    StopDev("")
            End Select


            ' The third field of the value record, split on sep0, is shown as the modification
            ' date, along with the author's "nom" and "prenom" fields.
            If IsNothing(modif) = False Then

                speed = modif.Split(Teleservices.StringUtil.sep0)(2)

                modif = "Auteur de la dernière modification : " & auteur.Fields("nom").Value & " " & auteur.Fields("prenom").Value & vbCrLf
                modif += "Date de la dernière modification : " & speed

            Else

                modif = "Aucune modification trouvée"

            End If

            MsgBox(modif)

        End With
    End Sub

    Private Sub BcalcAmnrh_Click(sender As Object, e As EventArgs) Handles BcalcAmnrh.Click
        Dim amnrhSA As Double
        ' The week count is counted from dateaccmat minus 14 days when that date is already past,
        ' and from dateaccmat minus 287 days otherwise. Example: dateaccmat 10 days ago gives 24
        ' days, or about 3.43 weeks.
        If CDate(facfse.ident.dateaccmat) < CDate(sDateJour) Then
            amnrhSA = Integer.Parse(CDate(sDateJour).Subtract((CDate(facfse.ident.dateaccmat).AddDays(-14))).Days) / 7
        Else
            amnrhSA = Integer.Parse(CDate(sDateJour).Subtract((CDate(facfse.ident.dateaccmat).AddDays(-287))).Days) / 7
        End If

        ' The fractional week count goes into row 3, and v_KeyUp turns it back into a date; in the
        ' example above it goes back 24 days from today.
        _v_3.Text = amnrhSA
        Dim KeyArgs As New KeyEventArgs(Keys.Tab)
        Me.v_KeyUp(Me._v_3, KeyArgs)
    End Sub
End Class
