' Backs the parameters form. It maps update-frequency combo indexes to day counts and back. On
' load it fills the control arrays, attaches the shared handlers and fills the combos. It also
' shows the overseas tariff choice and routes OK and save. Two routines share the folder
' RepertoireLoocal & disk_perso: creation_personnalisation writes a package there (a basedef.mdb
' holding the medecin_base and version tables, plus the application ini saved as fichier.ini), and
' personnalisation_teltarex reads it back. Reading back checks the version, merges doctors into
' the common base, replaces the ini and can then delete demonstration patients.
Option Compare Text
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices
Partial Friend Class Frmparametre
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns a frequency combo index into a number of days: 0 gives 0, 1 gives 7, 2 gives 30, 3
    ''' gives 183 and 4 gives 365. Any other index, negative ones included, falls to 0.
    ''' </summary>
    Public Shared Function getNbJoursMaj(ByVal index As Integer) As Integer
        Select Case index
            Case 0
                Return 0
            Case 1
                Return 7
            Case 2
                Return 30
            Case 3
                Return 183
            Case 4
                Return 365
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Inverse of getNbJoursMaj, using lower bounds instead of exact values, so every value from
    ''' getNbJoursMaj maps back to its own index: 183 gives 3 and 365 gives 4. Values in between are
    ''' rounded down to a band, for example 200 days gives 3, which getNbJoursMaj then turns into
    ''' 183. Zero and negative counts give 0.
    ''' </summary>
    Public Shared Function getFreqMajIndex(ByVal nbJours As Integer) As Integer
        If nbJours < 7 Then
            Return 0
        ElseIf nbJours < 30 Then
            Return 1
        ElseIf nbJours < 180 Then
            Return 2
        ElseIf nbJours < 360 Then
            Return 3
        Else
            Return 4
        End If
    End Function

    ''' <summary>
    ''' sender is typed Object, so .checked is resolved late-bound at run time. When checked, the
    ''' combo is cleared to no selection, then each ini flag that equals 1 overwrites the selection.
    ''' The flags are tested in order, so the last one set wins: mayotte beats guyanereunion, which
    ''' beats antilles. If none is set the combo stays at -1.
    ''' </summary>
    Private Sub CheckBoxOM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxOM.CheckedChanged
        If sender.checked Then
            ComboOM.Visible = True
            ComboOM.SelectedIndex = -1
            ' Valeur par défaut
            If GetPrivateProfileint("general", "tarifantilles", 0, tcecini) = 1 Then
                ComboOM.SelectedIndex = 0
            End If
            If GetPrivateProfileint("general", "tarifguyanereunion", 0, tcecini) = 1 Then
                ComboOM.SelectedIndex = 1
            End If
            If GetPrivateProfileint("general", "tarifmayotte", 0, tcecini) = 1 Then
                ComboOM.SelectedIndex = 2
            End If

        Else
            ComboOM.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Copies the two entries of the ini "word" section into the form: the active flag into the
    ''' check box and the extension into the text box.
    ''' </summary>
    Private Sub lect_word()

        Dim section As String
        Dim entree As String

        section = "word"
        entree = "active"
        word_extern.Checked = LecIniBool(section, entree, Nothing, Nothing)

        section = "word"
        entree = "extension"
        extension_word.Text = LecIniString(section, entree, Nothing, Nothing)

    End Sub

    'Initialisation Paramétrage général 091217
    Public Sub Frmparametre_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        ' Deactivate fires each time the form loses activation, not only when it closes, so this
        ' initialisation runs again on every switch away from the form.
        init_generale_teltarex(Nothing)
        FinFormDeactivate(Me, FrmMdi.menu_vide.Name)
    End Sub

    Private Sub Frmparametre_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyCode is narrowed to Short for gestion_clavier.
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division by &H10000 moves the Keys modifier bits into the low bits: Shift gives
        ' 1, Ctrl gives 2, Alt gives 4, and Ctrl+Shift gives 3.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        gestion_clavier(KeyCode, CType(Me, System.Windows.Forms.Form))
    End Sub

    Public Sub Frmparametre_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim j As Short

        ' The numbered designer controls go into arrays so that later code can reach them by
        ' index. The array fills must come before the handlers and loops below, which index
        ' cimprimante, police, taille and qualite.
        cimprimante(0) = _cimprimante_0
        cimprimante(1) = _cimprimante_1
        cimprimante(2) = _cimprimante_2
        cimprimante(3) = _cimprimante_3
        cimprimante(4) = _cimprimante_4


        trestore(0) = _trestore_0
        trestore(1) = _trestore_1
        trestore(2) = _trestore_2
        trestore(3) = _trestore_3
        trestore(4) = _trestore_4
        trestore(5) = _trestore_5


        police(0) = _police_0
        taille(0) = _taille_0
        qualite(0) = _qualite_0
        police(1) = _police_1
        taille(1) = _taille_1
        qualite(1) = _qualite_1
        police(2) = _police_2
        taille(2) = _taille_2
        qualite(2) = _qualite_2
        police(3) = _police_3
        taille(3) = _taille_3
        qualite(3) = _qualite_3
        police(4) = _police_4
        taille(4) = _taille_4
        qualite(4) = _qualite_4
        marge(0) = _marge_0
        marge(1) = _marge_1
        marge(2) = _marge_2
        marge(3) = _marge_3
        marge(4) = _marge_4
        marge(5) = _marge_5
        marge(6) = _marge_6
        marge(7) = _marge_7

        ' The five printer combos share one handler. That handler takes its index from the last
        ' character of the control name, so each name must end in a single digit from 0 to 4 that
        ' matches its array slot.
        AddHandler _cimprimante_0.SelectedIndexChanged, AddressOf cimprimante_SelectedIndexChanged
        AddHandler _cimprimante_1.SelectedIndexChanged, AddressOf cimprimante_SelectedIndexChanged
        AddHandler _cimprimante_2.SelectedIndexChanged, AddressOf cimprimante_SelectedIndexChanged
        AddHandler _cimprimante_3.SelectedIndexChanged, AddressOf cimprimante_SelectedIndexChanged
        AddHandler _cimprimante_4.SelectedIndexChanged, AddressOf cimprimante_SelectedIndexChanged


        'charge baseimprimante et renseigne structures correspondantes.

        DebutFormLoad(Me, False)

        InitImprimante(Imprimante, Me.Name)

        ' The form is shown before the slow checks so that the wait message below can be seen.
        Show()

        'Affichage du message d'interrogation de la base
        lmessage.BringToFront()
        ' Refresh is needed because the UI thread stays busy until the end of Load, so no paint
        ' message would run otherwise.
        TMessage.Text = "Patience, TELTAREX vérifie votre système . . . . "
        TMessage.Refresh()
        lmessage.Visible = True

        mem_session = 0
        ModeForm = 0

        ' Option Compare Text makes this test case-insensitive. Licence text is set up only when
        ' the program is not the standalone parameters executable.
        If NomExe <> "Paramétrage" Then init_txt_licences()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'Creation des types d'options et groupe de boutons des options par défaut
        OptionsLancement = New Compatibility.VB6.RadioButtonArray(components)
        ' The three launch option buttons get indexes 0, 1 and 2 in the radio button array.
        OptionsLancement.SetIndex(OptionLancementSystematique, CType(0, Short))
        OptionsLancement.SetIndex(OptionLancementCible, CType(1, Short))
        OptionsLancement.SetIndex(OptionLancementManuel, CType(2, Short))

        ' initialisation imprimante
        Dim DernierecimprimMax As Short
        ' The loop bound comes from police. cimprimante, taille and qualite are indexed with the
        ' same i, so they need at least as many slots; five (0 to 4) are filled above.
        DernierecimprimMax = UBound(police)
        For i As Short = 0 To DernierecimprimMax
            ' Each of the five printer lines gets its printer, font, size and quality combos
            ' filled.
            InitComboImprimante(cimprimante(i), False)
            InitComboPoliceTaille(police(i), taille(i))
            InitComboQualite(qualite(i))
        Next

        With zoom
            .Items.Clear()
            ' Adds seven zoom entries from 70 % to 130 % in steps of 10, each carrying the bare
            ' percentage, for example 90, as its item data.
            For j = 70 To 130 Step 10
                .Items.Add(New VB6.ListBoxItem(CStr(j) & " %", CInt(j)))
            Next
        End With

        With CVitesse
            .Items.Clear()
            ' Only two speeds are offered, and the numeric baud rate is kept as the item data.
            .Items.Add(New VB6.ListBoxItem("9600", 9600))
            .Items.Add(New VB6.ListBoxItem("19200", 19200))
        End With

        ' Only slots 0, 1, 5, 6 and 7 of t_base are filled from designer controls.
        t_base(0) = _t_base_0
        t_base(1) = _t_base_1
        t_base(5) = _t_base_5
        t_base(6) = _t_base_6
        t_base(7) = _t_base_7

        ' The ten file controls share fichier_Click.
        AddHandler _fichier_1.Click, AddressOf fichier_Click
        AddHandler _fichier_2.Click, AddressOf fichier_Click
        AddHandler _fichier_3.Click, AddressOf fichier_Click
        AddHandler _fichier_4.Click, AddressOf fichier_Click
        AddHandler _fichier_5.Click, AddressOf fichier_Click
        AddHandler _fichier_6.Click, AddressOf fichier_Click
        AddHandler _fichier_7.Click, AddressOf fichier_Click
        AddHandler _fichier_8.Click, AddressOf fichier_Click
        AddHandler _fichier_9.Click, AddressOf fichier_Click
        AddHandler _fichier_10.Click, AddressOf fichier_Click

        'init le premier onglet
        sstab1.SelectedIndex = 0

        ' The wait message is cleared once the setup steps above are done, before the connection
        ' parameters are loaded.
        TMessage.Text = ""
        TMessage.Refresh()
        lmessage.Visible = False

        ' Chargement des prametres de connexion de l'utilisateur courant 
        loadParametresConnection()

        ' The wait cursor set before the long steps is put back at the end of Load.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub


    Private Sub cimprimante_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The index is the last character of the sender's name, for example "_cimprimante_3" gives
        ' 3. Names ending in a two-digit number would not work here.
        Dim Index As Short = CShort(Mid(eventSender.Name, Len(eventSender.Name), 1))
        Dim police_tmp As String
        Dim taille_tmp As String
        Dim qualite_tmp As String

        police_tmp = ""
        taille_tmp = ""
        qualite_tmp = ""

        ' Or evaluates both tests. Having no selection, or having no default printer (-1), clears
        ' the combo and disables its font, size and quality combos.
        If cimprimante(Index).SelectedIndex = -1 Or NumImprimanteParDefaut = -1 Then
            cimprimante(Index).SelectedIndex = -1
            police(Index).Enabled = False
            taille(Index).Enabled = False
            qualite(Index).Enabled = False
        Else
            ' A real selection refills the font and size lists, then passes the empty temporaries
            ' to SelCombo for font, size and quality before the three combos are enabled.
            InitComboPoliceTaille(police(Index), taille(Index))

            SelCombo(police_tmp, police(Index), 0)
            SelCombo(taille_tmp, taille(Index), 0)
            SelCombo(qualite_tmp, qualite(Index), 0)

            police(Index).Enabled = True
            taille(Index).Enabled = True
            qualite(Index).Enabled = True
        End If
    End Sub

    Private Sub SSTab1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles sstab1.SelectedIndexChanged
        ' Static keeps the value between calls. Its initialiser runs only on the first call, and
        ' after that the assignment below stores the current tab on every change.
        Static onglet_courant As Short = CType(sstab1.SelectedIndex, Short)

        onglet_courant = CType(sstab1.SelectedIndex, Short)
    End Sub


    ''' <summary>
    ''' Hides the help text box. There is no Handles clause, so this runs only when called directly.
    ''' </summary>
    Private Sub t_aide_LostFocus()

        t_aide.Visible = False
    End Sub
#Region "ACTIONS SUR OK ANNULER ENREGISTRER"
    '---------------------------------------------------------------------------------------
    ' Procedure : ok_Click
    ' Description :   evenement click sur le bouton ok
    '---------------------------------------------------------------------------------------
    '
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)> Public Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ok.Click
        ' In the main program OK returns to the form numbered NumFrmRetour. In the standalone
        ' parameters executable it saves and then ends the process with End, which stops at once
        ' without raising form closing events.
        If NomExe <> "Paramétrage" Then
            appel_frm_menu(NumFrmRetour, False)
        Else
            enregistre_Click()
            End
        End If
    End Sub

    ''' <summary>
    ''' The button is disabled while the restore runs to block a second click. True asks for
    ''' confirmation when a personalisation already exists. personnalisation_teltarex catches its
    ''' own errors, so the cleanup lines below always run.
    ''' </summary>
    Private Sub BPersoTeltarex_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BPersoTeltarex.Click
        BPersoTeltarex.Enabled = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        TMessage.Text = "Personnalisation d'Teltarex en cours . . ."
        TMessage.Refresh()
        lmessage.Visible = True

        Call personnalisation_teltarex(True)

        BPersoTeltarex.Enabled = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        lmessage.Visible = False
    End Sub

    ''' <summary>
    ''' Same pattern as the restore button: disable, show the wait message, build the package, then
    ''' restore the UI.
    ''' </summary>
    Private Sub BCreateDiskPerso_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BCreateDiskPerso.Click
        BCreateDiskPerso.Enabled = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        TMessage.Text = "Création des fichiers de personnalisation en cours . . ."
        TMessage.Refresh()
        lmessage.Visible = True

        creation_personnalisation()

        BCreateDiskPerso.Enabled = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        lmessage.Visible = False

    End Sub

    ''' <summary>
    ''' Builds the personalisation package. It returns True only when init_table_medecin succeeds
    ''' and every step completes. Otherwise it stays False, and an error shows a message box instead
    ''' of propagating.
    ''' </summary>
    Private Function creation_personnalisation() As Boolean
        Dim f_ini As String


        On Error GoTo Err_creation_personnalisation

        creation_personnalisation = False

        ' f_ini holds a folder path, not an ini file name.
        f_ini = RepertoireLoocal & disk_perso

        CreeRepertoire(f_ini)

        If init_table_medecin() Then

            ' The working copy is rebuilt from the template basecom.mdb. Its tables are emptied,
            ' then only medecin_base and version are copied in from the live common base.
            EffaceFichier(RepertoireAltybaseLoocal & "basedef.mdb")
            CopieFichier(RepertoireEtalon & "basecom.mdb", RepertoireAltybaseLoocal & "basedef.mdb", True)

            EffaceTables(RepertoireAltybaseLoocal & "basedef.mdb")
            CopieTable(NomCompletBaseCom, "medecin_base", RepertoireAltybaseLoocal & "basedef.mdb", "medecin_base", 2, 0, 2147483647, Nothing, Nothing)
            CopieTable(NomCompletBaseCom, "version", RepertoireAltybaseLoocal & "basedef.mdb", "version", 2, 0, 2147483647, Nothing, Nothing)

            ' The base is compacted before it is copied into the package folder, so the package
            ' gets the compacted file.
            CompacteBase(RepertoireAltybaseLoocal & "basedef.mdb", Nothing)
            CopieFichier(RepertoireAltybaseLoocal & "basedef.mdb", f_ini & "\basedef.mdb", True)

            ' The current application ini travels with the package as fichier.ini and is restored
            ' by personnalisation_teltarex.
            CopieFichier(NomCompletAppIni, f_ini & "\fichier.ini", True)

            creation_personnalisation = True

        End If

        Exit Function

Err_creation_personnalisation:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "creation_personnalisation")
    End Function


    ''' <summary>
    ''' Restores a package made by creation_personnalisation. Phase one checks the version, merges
    ''' medecin_base block by block, recounts, and replaces the ini. Phase two, reached only when
    ''' phase one succeeds, can delete demonstration patients. The result is True when phase one
    ''' succeeds and the routine is not stopped by an error, even if phase two cannot open its
    ''' bases. Any error shows a message and returns False.
    ''' </summary>
    Private Function personnalisation_teltarex(ByRef flg_message As Boolean) As Boolean
        Dim f_ini As String
        Dim db_com As DAO.Database
        Dim rs_com As DAO.Recordset
        Dim db_com_peri As DAO.Database
        Dim rs_com_peri As DAO.Recordset
        Dim db_doc As DAO.Database
        Dim i As Integer, num As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Short

        Dim Version As Integer
        Dim sous_version As Integer

        'procedure de raz des tables medecin et medecin_base
        On Error GoTo err_personnalisation_teltarex
        personnalisation_teltarex = False

        ' The prompt appears only when flg_message is True and the tables already hold a
        ' personalisation. DefaultButton2 makes No the default answer.
        If flg_message Then
            If init_table_medecin() Then
                Select Case MsgBox("Le logiciel TeltaRex est déja personnalisé" & CrLf & "Confirmez vous la nouvelle personnalisation ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Personnalisation d'Teltarex")
                    Case MsgBoxResult.No
                        Exit Function
                End Select
            End If
        End If

        f_ini = RepertoireLoocal & disk_perso


        ' The package base is opened once only to read its version, then closed and opened again
        ' for the merge.
        If OuvertureBase(db_com_peri, f_ini & "\basedef.mdb", db_exclusif, False, True, "") Then

            ' Resume Next keeps the routine going if the version table cannot be read. The version
            ' numbers then stay at 0 and fail the comparison below.
            On Error Resume Next
            OuvertureTable(db_com_peri, rs_com_peri, "version", 0, False, "")
            ' The major version comes from the first record and the sub-version from the last
            ' record of the same field.
            Version = rs_com_peri.Fields("version").Value
            rs_com_peri.MoveLast(0)
            sous_version = rs_com_peri.Fields("version").Value
            rs_com_peri.Close()
            db_com_peri.Close()
            On Error GoTo err_personnalisation_teltarex

            ' Sub-versions are compared by hundreds. For example, package 512 and software 587
            ' both give 5 and pass, while 612 gives 6 and is refused.
            If Err.Number Or Version <> Version_soft Or _
                Int(sous_version / 100) <> Int(Sous_Version_soft / 100) Then
                MsgBox("La version de la disquette de personnalisation ( V" & VB6.Format(Version) & "." & _
                    VB6.Format(sous_version) & " ) " & CrLf & "est differente de la version du logiciel. Le transfert est impossible", MsgBoxStyle.Exclamation, "Personnalisation d'Teltarex")
                ' When flg_sherpa is set, the transfer goes on despite the version mismatch.
                If Not flg_sherpa Then Exit Function
            End If

            If OuvertureBase(db_com, NomCompletBaseCom, db_exclusif, False, False, "") Then

                OuvertureTable(db_com, rs_com, "medecin_base", 0, False, "")

                If OuvertureBase(db_com_peri, f_ini & "\basedef.mdb", db_exclusif, False, False, "") Then

                    OuvertureTable(db_com_peri, rs_com_peri, "medecin_base", 0, False, "")

                    ' Both recordsets are indexed on num so that SeekEnr can find doctors by
                    ' number.
                    IndexEnr(rs_com, "num")
                    IndexEnr(rs_com_peri, "num")

                    SelEnrTb(100, rs_com_peri, 0, "")

                    'voir si il existe deja des patients

                    maj_numero_teltarex(100, rs_com_peri)


                    'Parcours de la table de la basecom
                    For j = 100 To NbMedecinMax * 100 Step 100

                        ' Each doctor owns a block of 100 numbers headed by j = 100, 200, …,
                        ' NbMedecinMax*100. With NbMedecinMax = 3 the blocks are 100–199, 200–299
                        ' and 300–399.
                        SeekEnr(rs_com_peri, "=", j, Nothing, Nothing, Nothing, Nothing)
                        'Si c'est le def_patient
                        If NoMatch(rs_com_peri) Then
                            ' A head record missing from the package removes every live record in
                            ' its block, from j to j+99.
                            For i = j To j + 99
                                SeekEnr(rs_com, "=", i, Nothing, Nothing, Nothing, Nothing)
                                If Not NoMatch(rs_com) Then
                                    DeleteEnr(rs_com, Nothing, Nothing)
                                End If
                            Next i
                        Else
                            ' Otherwise the head record is updated, or added if missing, from the
                            ' package copy.
                            SeekEnr(rs_com, "=", j, Nothing, Nothing, Nothing, Nothing)
                            'si ça n'existe pas dans la basecom
                            If NoMatch(rs_com) Then
                                AddNewEnr(rs_com, 0)
                            Else
                                EditEnr(rs_com, Nothing)
                            End If

                            CopieChamps(rs_com_peri, rs_com)
                            UpdateEnr(rs_com, False)

                            'nombre de remplaçant
                            k = CInt(Extr(rs_com.Fields("num_radiation").Value, 0))
                            'valeur par défaut 10 remplaçant
                            m = 10
                            ' num_radiation equal to 2 raises the replacement count from 10 to
                            ' 100. For j = 200 with the default count, numbers 201 to 210 are
                            ' handled.
                            If k = 2 Then m = 100
                            'Recopie des remplacants
                            For i = j + 1 To j + m
                                ' Each replacement number is updated if it exists in the common
                                ' base and added otherwise.
                                SeekEnr(rs_com, "=", i, Nothing, Nothing, Nothing, Nothing)
                                If NoMatch(rs_com) Then
                                    AddNewEnr(rs_com, 0)
                                Else
                                    EditEnr(rs_com, Nothing)

                                End If
                                SeekEnr(rs_com_peri, "=", i, Nothing, Nothing, Nothing, Nothing)

                                ' A replacement missing from the package gets a cancelled
                                ' placeholder whose first name and initial come from the offset,
                                ' for example i = 203 gives prenom "3" and initiale "R3".
                                If NoMatch(rs_com_peri) Then
                                    rs_com.Fields("num").Value = i
                                    rs_com.Fields("nom").Value = "Remplaçant"
                                    rs_com.Fields("prenom").Value = CStr(i - j)
                                    rs_com.Fields("initiale").Value = "R" & CStr(i - j)
                                    rs_com.Fields("code").Value = "Teltarex"
                                    rs_com.Fields("code_2035").Value = "Teltarex"
                                    rs_com.Fields("num_compte").Value = ""
                                    rs_com.Fields("num_radiation").Value = ""
                                    rs_com.Fields("annule").Value = True
                                Else
                                    CopieChamps(rs_com_peri, rs_com)
                                End If

                                ' Both patient counters are reset on every replacement record,
                                ' whether it was copied or made as a placeholder; head records
                                ' keep the copied values.
                                rs_com.Fields("num_patient").Value = 0
                                rs_com.Fields("num_patient_double").Value = 0

                                UpdateEnr(rs_com, False)

                            Next i
                        End If
                    Next j

                    SelEnrTb(100, rs_com, 0, "")

                    maj_numero_teltarex(100, rs_com)

                    ControleTeltarex()

                    maj_num_serie()

                    'copie de fichier.ini
                    k = 0
                    On Error Resume Next
                    ' A missing or empty fichier.ini leaves k at 0, so the current ini is kept.
                    k = FileLen(f_ini & "\fichier.ini")
                    On Error GoTo err_personnalisation_teltarex
                    If k > 0 Then
                        ' The package ini is copied under a temporary name, the current ini is
                        ' deleted, and the copy is renamed into its place.
                        CopieFichier(f_ini & "\fichier.ini", RepertoireLoocal & "chemin.ini", True)
                        EffaceFichier(NomCompletAppIni)
                        RenommeFichier(RepertoireLoocal & "chemin.ini", NomCompletAppIni)
                    End If

                    ' Every recordset and database opened for the merge is closed and released
                    ' before phase one is marked as a success.
                    rs_com.Close()
                    rs_com = Nothing
                    db_com.Close()
                    db_com = Nothing
                    rs_com_peri.Close()
                    rs_com_peri = Nothing
                    db_com_peri.Close()
                    db_com_peri = Nothing

                    personnalisation_teltarex = True


                End If
            Else
                Exit Function
            End If
        Else
            Exit Function

        End If

        ' Demonstration cleanup needs both the patient base and the document base open.
        If OuvertureBase(db_com, NomCompletBasePat, db_exclusif, False, False, "") Then
            If OuvertureBase(db_doc, NomCompletBaseDocu, db_exclusif, False, False, "") Then

                OuvertureTable(db_com, rs_com, "patient_data", 0, False, "")

                IndexEnr(rs_com, "num")

                SelEnrTb(1, rs_com, 0, "")

                rs_com.MoveNext()

                ' The num of the record after the one SelEnrTb selects is compared with the
                ' recordset's sep_demo property; a lower value means demonstration patients are
                ' still present.
                If rs_com.Fields("num").Value < rs_com.Properties("sep_demo").Value Then
                    'Suppressions des patients de demonstration

                    Select Case MsgBox("La personnalisation d'Teltarex est terminée" & CrLf & CrLf & "Voulez vous supprimer les patients TELTAREX" & _
                            CrLf & "livrés avec la version de démonstration ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "Personnalisation d'Teltarex")

                        Case MsgBoxResult.Yes

                            num = rs_com.Fields("num").Value
                            InitTablesEtMedecin(False)
                            IndexEnr(tbPatient, "num")
                            SeekEnr(tbPatient, "=", num, Nothing, Nothing, Nothing, Nothing)
                            ' Patients are deleted upward from that number until the end of the
                            ' table, a failed seek, or a num that reaches sep_demo.
                            Do Until tbPatient.EOF OrElse tbPatient.NoMatch _
                                OrElse tbPatient.Fields("num").Value >= tbPatient.Properties("sep_demo").Value
                                num = tbPatient.Fields("num").Value
                                RazNumPatient(num)
                                DeleteEnr(tbPatient, num, Nothing)

                                tbPatient.MoveNext()
                            Loop
                            ' Demonstration entries are then removed from the document base's
                            ' docu_data table.
                            EffaceEnrDemo(db_doc, "docu_data")

                    End Select

                End If


                rs_com.Close()
                rs_com = Nothing
                db_com.Close()
                db_com = Nothing
                db_doc.Close()
                db_doc = Nothing

            Else
                ' If the document base cannot be opened, the patient base is closed before
                ' leaving, so no exclusive handle is left open.
                db_com.Close()
                db_com = Nothing
                Exit Function
            End If
        Else
            Exit Function
        End If



        Exit Function

' Any error trapped after the On Error GoTo lines lands here and forces the result to False.
err_personnalisation_teltarex:
        personnalisation_teltarex = False
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "personnalisation_teltarex")
    End Function

#End Region

#Region "acces aux differents onglet d'options"

    ''' <summary>
    ''' A wrapper with no arguments, so that ok_Click can run the same save as the Save button.
    ''' </summary>
    Public Sub enregistre_Click()
        enregistre_Click1(enregistre, New System.EventArgs())
    End Sub


    Public Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
        ' Every save goes through commun_enregistre_click with this form.
        commun_enregistre_click(Me, Nothing, Nothing)
    End Sub




#End Region

End Class
