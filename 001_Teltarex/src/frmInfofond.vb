' Runs the startup and login screen: factivate does its work once, on the first activation. It
' checks for other running instances, opens the shared databases and compares the stored version
' records with the running build. It then picks the practitioner, from a Pro Santé Connect token
' if there is one, and fills the practitioner combo. The user goes on with okay (which either
' reveals the combo and code entry or goes straight to initialisation) or with okay1 after typing
' a matching code; both paths call InitMedecin, run the same checks and close the form. State
' moves through globals such as NumMedecinSaisie, tbMedecin and flg_nouvelle_version, and through
' the combo's ForeColor, which marks a practitioner already in use; Option Compare Text makes
' every string comparison here, access codes included, case-insensitive.
Option Compare Text

Imports System.Diagnostics
Imports Teleservices
Imports ZenveLio
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmInfofond

    ''' <summary>
    ''' Set on the first pass through factivate, so later activations only bring the form forward
    ''' and skip the whole startup sequence.
    ''' </summary>
    Dim flg_active As Boolean
    ''' <summary>
    ''' Expected access code for the selected practitioner, loaded in
    ''' cmedecin_fond_SelectedIndexChanged and compared against T_code by t_code_TextChanged and
    ''' okay1_Click.
    ''' </summary>
    Dim tcode As String
    ''' <summary>
    ''' Identifier derived from the Pro Santé Connect token in factivate; okay1_Click writes it back
    ''' to numidentification when the user asks to remember it.
    ''' </summary>
    Dim rpps

#Region "Variables"
    Public KEcran As Double
    Public KEcranHorizontal As Double
#End Region

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        Me.Font = SystemFonts.MessageBoxFont

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'This form is an MDI child.
        Me.MdiParent = FrmMdi
    End Sub

    ''' <summary>
    ''' Startup sequence, kept behind flg_active. The buttons stay disabled while it runs: annule
    ''' comes back near the end and okay only after FinFormActivate. Several branches quit the
    ''' application through FinPgm or End.
    ''' </summary>
    Public Sub factivate()

        bascommun_frm.DebutFormActivate(Me)

        BringToFront()

        If flg_active Then Exit Sub

        flg_active = True

        ' Disabled so the user cannot go on or cancel while the checks below are still running.
        okay.Enabled = False
        okay1.Enabled = False
        annule.Enabled = False
        Refresh()

        Dim iCmp As Short
        ' Pumps the message loop many times so the form and its disabled buttons get painted
        ' before the long synchronous work starts.
        For iCmp = 0 To 10000
            System.Windows.Forms.Application.DoEvents()
        Next iCmp

        With SSPanel1
            ' Centres horizontally in twips and converts back: for example, a client width of 1000
            ' px and a panel of 400 px give a left of 300 px, apart from rounding.
            .Left = System.Math.Round(ImprimanteUtil._TwipsToPixelsX((ImprimanteUtil._PixelsToTwipsX(ClientRectangle.Width) - ImprimanteUtil._PixelsToTwipsX(.Width)) / 2))
            ' If the executable cannot be found in RepertoireLoocal, FileDateTime raises and the
            ' caption keeps its designer text; GoTo 0 restores normal error handling right after.
            On Error Resume Next
            .Text = "Teltarex   Version " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision & "   du " & VB6.Format(FileDateTime(RepertoireLoocal & My.Application.Info.AssemblyName & ".exe"))
            On Error GoTo 0
            .Visible = True
        End With

        With lokay
            .Left = System.Math.Round(ImprimanteUtil._TwipsToPixelsX((ImprimanteUtil._PixelsToTwipsX(ClientRectangle.Width) - ImprimanteUtil._PixelsToTwipsX(.Width)) / 2))
            .Visible = True
        End With

        With TNouvelleVersion
            .Left = System.Math.Round(ImprimanteUtil._TwipsToPixelsX((ImprimanteUtil._PixelsToTwipsX(ClientRectangle.Width) - ImprimanteUtil._PixelsToTwipsX(.Width)) / 2))
            .Visible = False
        End With

        bascommun_frm.CentreControle(lmessage, Me)
        lmessage.Visible = True
        lmessage.Refresh()

        ' Trace files in the local directory are deleted at every startup.
        EffaceFichiers(RepertoireLoocal & "trace_*")

        'On vérifie qu'Teltarex ou Compta ne sont pas déjà lancées ! 
        TMessage.Text = "Teltarex vérifie le chargement du logiciel . . ."
        lmessage.Refresh()

        Dim proc_name As String = System.Diagnostics.Process.GetCurrentProcess.ProcessName
        ' UBound above 0 means at least two processes share this name, so another copy is running
        ' besides this one; setting bpref(21) skips the check. Declining ends the application at
        ' once through End.
        If UBound(System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName)) > 0 And Not bpref(21) Then ' ATTENTION on vérifie les doublons POUR tous les exe
            If MessageBox.Show("D'autres instances de Teltarex sont en cours d'execution, voulez-vous les fermer ?", "", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                For Each p As System.Diagnostics.Process In System.Diagnostics.Process.GetProcessesByName("Teltarex")
                    ' Looks up processes named "Teltarex" and kills each one except the current
                    ' process, matched by Id.
                    If p.Id <> System.Diagnostics.Process.GetCurrentProcess.Id Then p.Kill()
                Next
            Else
                End
            End If

        End If

        'On charge les tables systèmes.
        TMessage.Text = "Teltarex controle le fichier basecom.mdb . . ."
        lmessage.Refresh()
        ' basecom must be open first, because db_com serves every query and table access below.
        BaseUtil.OuvertureBase(db_com, NomCompletBaseCom, False, False, False, "")

        TMessage.Text = "Teltarex controle la version du logiciel . . ."
        lmessage.Refresh()

        Dim UnRs As DAO.Recordset 'Recordset
        ' The version table is indexed on num: the first record holds the full version and the
        ' last record holds the incremental one.
        BaseUtil.OuvertureTable(db_com, UnRs, "version", 0, False, "")
        BaseUtil.IndexEnr(UnRs, "num")

        Dim iVersion As Integer

        flg_nouvelle_version = False
        CodeVersion = 0
        Dim i As Short
        flg_change_sauvegarde = False

        ' The version check needs at least two records; with fewer, flg_nouvelle_version stays
        ' False and CodeVersion stays 0.
        If UnRs.RecordCount > 1 Then

            'Premier enregistrement : version soft complète
            UnRs.MoveFirst()
            If Val(UnRs.Fields("version").Value) <> Version_soft Then
                flg_nouvelle_version = True
            End If
            ' The full part is scaled by 10000 and the incremental part is added below: a full
            ' version of 7 and an incremental value of 1300 give iVersion 71300.
            iVersion = Val(UnRs.Fields("version").Value) * 10000
            CodeVersion = UnRs.Fields("flg").Value

            'Dernier enregistrement : version soft incrémentielle
            UnRs.MoveLast()
            ' A mismatch in either part flags a new version. The flag suppresses the demo dialog,
            ' the ini read and the duplicate check, shows TNouvelleVersion and blocks client
            ' machines in the click handlers.
            If Val(UnRs.Fields("version").Value) <> Sous_Version_soft Then
                iVersion += Val(UnRs.Fields("version").Value)
                If iVersion < 71300 And Version_soft_complet >= 71300 Then
                End If
                flg_nouvelle_version = True
            End If
        End If

        TMessage.Text = "Teltarex recherche les medecins autorisés . . ."
        lmessage.Refresh()
        'On sauvegarde la liste des medecins autorisés.
        Dim rsListe As DAO.Recordset
        ' Collects the undeleted entries whose num is a multiple of 100, ordered by num. Slot 0
        ' holds the count: nums 100 and 200 give TbNumMedecin = {2, 100, 200}.
        rsListe = basSQL.SqlSelect(db_com, "medecin_base", "((num mod 100) = 0) and (annule = false) ", "num", "", "", "", 0, False)
        ReDim TbNumMedecin(0)
        For i = 0 To rsListe.RecordCount - 1
            TbNumMedecin(0) += 1
            ReDim Preserve TbNumMedecin(TbNumMedecin(0))
            TbNumMedecin(TbNumMedecin(0)) = rsListe.Fields("num").Value
            rsListe.MoveNext()
        Next i

        BaseUtil.OuvertureTable(BasCommun.db_com, tbMedecin, "medecin_base", 0, False, "")
        BaseUtil.IndexEnr(tbMedecin, "num")
        ' Seeks the remembered practitioner on the num index and falls back to record 100 when
        ' there is no match, so tbMedecin ends up positioned on one of the two.
        BaseUtil.SeekEnr(tbMedecin, "=", NumMedecinSaisie, Nothing, Nothing, Nothing, Nothing)
        If NoMatch(tbMedecin) Then
            BaseUtil.SeekEnr(tbMedecin, "=", 100, Nothing, Nothing, Nothing, Nothing)
        End If

        ' Without a PSC token, the practitioner is whichever row the seek above left tbMedecin on.
        If accesPSC.dicAccessTokenPSC Is Nothing Then
            NumMedecinSaisie = tbMedecin.Fields("num").Value
        Else
            rpps = accesPSC.dicAccessTokenPSC.Item("SubjectNameID")
            ' Drops the first character of SubjectNameID and appends a copy of its last character.
            ' The result is matched against numidentification with quotes doubled for the SQL
            ' literal, and tbMedecin's row is used when nothing matches.
            rpps = Microsoft.VisualBasic.Right(rpps, Len(rpps) - 1)
            rpps &= Microsoft.VisualBasic.Right(rpps, 1)
            Dim rs As DAO.Recordset = db_com.OpenRecordset("Select * FROM medecin_base WHERE numidentification ='" & Replace(CStr(rpps), "'", "''") & "'")
            If Not rs.EOF Then
                NumMedecinSaisie = rs.Fields("num").Value
            Else
                NumMedecinSaisie = tbMedecin.Fields("num").Value
            End If
            rs.Close()
        End If

        NbMedecinMax = NbMedecinBase()

        TMessage.Text = "Teltarex recherche les paramètres du logiciel . . ."
        lmessage.Refresh()

        maj_numero_teltarex(NumMedecinSaisie, tbMedecin)

        'On vérifie l'accès aux bases
        Dim db As DAO.Database = Nothing
        ' The Compta and Comptabilite executables skip these bases. Each open here only proves
        ' that the file can be opened.
        If NomExe <> "Compta" And NomExe <> "Comptabilite" Then

            TMessage.Text = "Teltarex controle le fichier basepat.mdb . . ."
            lmessage.Refresh()
            BaseUtil.OuvertureBase(db, NomCompletBasePat, False, False, False, "")

            TMessage.Text = "Teltarex controle le fichier baseconsult.mdb . . ."
            lmessage.Refresh()
            BaseUtil.OuvertureBase(db, NomCompletBaseConsult, False, False, False, "")

            TMessage.Text = "Teltarex controle le fichier basedocu.mdb . . ."
            lmessage.Refresh()
            BaseUtil.OuvertureBase(db, NomCompletBaseDocu, False, False, False, "")

            TMessage.Text = "Teltarex controle le fichier basevar.mdb . . ."
            lmessage.Refresh()
            BaseUtil.OuvertureBase(db, NomCompletBaseVar, False, False, False, "")

            TMessage.Text = "Teltarex controle le fichier basesemp.mdb . . ."
            lmessage.Refresh()
            BaseUtil.OuvertureBase(db, NomCompletBaseMed, False, False, False, "")

            db.Close()
            db = Nothing

        End If

        TMessage.Text = "Teltarex controle le paramétrage de Sésam Vitale . . ."
        lmessage.Refresh()

        flg_ssv_ini = False

        ' The demo dialog appears only for the Teltarex executable, in demo mode, and only when no
        ' new version is pending.
        If BasCommun.NomExe = "Teltarex" Then

            If flg_demo And Not flg_nouvelle_version Then
                With dialog_teltarex
                    .sFormCaption = "Teltarex médical en mode démonstration"
                    .sMessage = "Veuillez choisir votre famille de professionnel de santé"
                    '   .sChoix(..) : texte à afficher
                    If .sChoix Is Nothing Then
                        .Initialize()
                    End If
                    .sChoix(1) = "Prescripteur"
                    .sChoix(2) = "Auxiliaire Médical"
                    .sChoix(3) = "Annuler"
                    .iChoixDef = 1
                    .sCheckLib = "Simuler la présence d'un lecteur de carte Sesam Vitale"

                    ' The dialog position is given in twips: left is offset from the form's
                    ' horizontal centre and top comes from ajust_screen.
                    .lFormLeft = Math.Round(ImprimanteUtil._PixelsToTwipsX(Width) / 2 - 3465)
                    .lFormTop = ajust_screen("h", 6450, False)
                End With
                BasSysteme.wait(0)
                lmessage.Visible = False
                lmessage.Refresh()
                System.Windows.Forms.Application.DoEvents()

                My.Forms.frmdialog.ShowDialog()

                ' Clearing the default instance makes the next access to frmdialog build a fresh
                ' form.
                My.Forms.frmdialog = Nothing

                lmessage.Visible = True
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
                With dialog_teltarex
                    ' Choice 1 switches to prescriber mode, 2 to auxiliary mode and 3 quits; any
                    ' other value leaves the mode as it is.
                    Select Case .iChoixUtilisateur

                        Case 1
                            BasculeModeTeltarex(False)
                        Case 2
                            BasculeModeTeltarex(True)
                        Case 3
                            FinPgm()
                    End Select

                    ' The checkbox simulates a card reader: it sets flg_ssv_ini, forces
                    ' practitioner 300 and repositions tbMedecin on that record.
                    If .bCheckUtilisateur Then
                        flg_ssv_ini = True
                        Medecin.NumMedecin = 300
                        NumMedecinSaisie = Medecin.NumMedecin
                        SelEnrTb(Medecin.NumMedecin, tbMedecin, 0, "")
                    End If
                End With

            ElseIf Not flg_nouvelle_version Then

                ' Outside demo mode, the SESAM-Vitale flag comes from key validation_ssv in
                ' section ssv; while a new version is pending it stays False.
                flg_ssv_ini = LecIniBool("ssv", "validation_ssv", Nothing, Nothing)
            End If
        End If

        num_agrement_logiciel = getNumeroAgrementLogiciel()
        lmessage.Visible = False
        lmessage.Refresh()

        Dim appel As String = ""
        UnRs.Close()
        BaseUtil.OuvertureTable(db_com, UnRs, "version", 0, False, "")
        UnRs.Close()
        AjouteJournal("APR OuvertureTable(db_com", True)
        If NomExe = "Teltarex" Then
            'charge la carte CPS
            chargeCPSInfofondTeltarexExe()
        End If

        AjouteJournal("APR chargeCPSInfofondTeltarexExe", True)


        Dim strFamille As String

        cmedecin_fond.Items.Clear()

        'si lecteur Vitale actif on vérifie que la spécialité de la carte CPS est agréée
        If FlgLectureCarteCps Then

            ' On récupère le type de médecin.
            Dim rs1 As DAO.Recordset
            ' Numbers that are multiples of 100 take the specialty from the current Situation, the
            ' others from Medecin.code_specialite; Val keeps only the leading numeric part.
            If NumMedecinSaisie Mod 100 = 0 Then

                strFamille = Val(Medecin.Situations(Medecin.NumSituation).code_specialite)
            Else

                strFamille = Medecin.code_specialite
            End If


            ' strFamille goes into the WHERE clause without quotes, so it has to be numeric.
            rs1 = basSQL.SqlSelect(db_com, "ssv_specialite_base", "where num = " & strFamille, "", "", "", "", 0, False)

            ' flg_debug or FlgAdrCnda skip both the existence test and the cps_valide test;
            ' otherwise the specialty row must exist and be flagged valid.
            If rs1.RecordCount > 0 Or flg_debug Or BasCommun.FlgAdrCnda Then ' on affiche la carte CPS indiquée par l'utilisateur

                Dim flgOK As Boolean = False

                If flg_debug Or BasCommun.FlgAdrCnda Then
                    flgOK = True
                Else

                    If rs1.Fields("cps_valide").Value Then 'Ajout test Validite specialite . . .

                        flgOK = True

                    End If

                End If


                If flgOK Then

                    'Combo dans le menu fichier
                    cmedecin_fond.Items.Add(New VB6.ListBoxItem(affiche_nom_medecin(tbMedecin.Fields("nom").Value, tbMedecin.Fields("prenom").Value, tbMedecin.Fields("situation").Value) & " (" + tbMedecin.Fields("NumIdFacture").Value + ")", tbMedecin.Fields("num").Value))

                End If
            End If

            ' An empty combo means the card's specialty was not accepted, so card reading is
            ' turned off and the program ends.
            If cmedecin_fond.Items.Count = 0 Then
                MsgBox(" Teltarex n'est pas agréé pour la spécialité enregistrée sur la carte CPS ", MsgBoxStyle.Critical, "Agrement Sesam Vitale")
                FlgLectureCarteCps = False
                FinPgm()
            End If

            rs1.Close()

        Else

            Dim sVerifAnnule As String

            ' Without a card, every undeleted entry from 100 upwards whose num is a multiple of
            ' 100 is listed, ordered by name.
            rsListe = basSQL.SqlSelect(db_com, "medecin_base", "(num mod 100 = 0) and (num >= 100) and (annule = false)", "nom", "", "", "", 0, False)

            For i = 0 To rsListe.RecordCount - 1
                sVerifAnnule = rsListe.Fields("num_radiation").Value
                Dim num As Integer = StringUtil.ExtrNum(sVerifAnnule, 0)

                ' And binds tighter than Or: non-Compta executables list every such entry, while
                ' Compta ones list only entries whose num_radiation yields a non-zero number
                ' through ExtrNum.
                If NomExe <> "Compta" And NomExe <> "Comptabilite" Or num <> 0 Then
                    strFamille = rsListe.Fields("situation").Value
                    'Combo dans le menu fichier
                    strFamille = affiche_nom_medecin(rsListe.Fields("nom").Value, rsListe.Fields("prenom").Value, strFamille)
                    If rsListe.Fields("numidentification").Value <> "" Then
                        strFamille &= " (" + rsListe.Fields("numidentification").Value + " - " + rsListe.Fields("numidfacture").Value + ")"
                    End If
                    cmedecin_fond.Items.Add(New VB6.ListBoxItem(strFamille, rsListe.Fields("num").Value))
                End If

                If NomExe = "Teltarex" Then
                    Dim rsMed As DAO.Recordset
                    ' Teltarex also lists the entries strictly between the listed num and num +
                    ' 100, indented by six spaces: under 200, entries 201 to 299.
                    rsMed = basSQL.SqlSelect(db_com, "medecin_base", "(num > " & rsListe.Fields("num").Value & ") and (num < " & rsListe.Fields("num").Value + 100 & ") and annule = false", "nom", "", "", "", 0, False)

                    For j As Short = 0 To rsMed.RecordCount - 1
                        strFamille = rsMed.Fields("situation").Value
                        'Combo dans le menu fichier
                        strFamille = affiche_nom_medecin(rsMed.Fields("nom").Value, rsMed.Fields("prenom").Value, strFamille)
                        If rsMed.Fields("numidentification").Value <> "" Then
                            strFamille = strFamille & " (" + rsMed.Fields("numidentification").Value + ")"
                        End If
                        cmedecin_fond.Items.Add(New VB6.ListBoxItem("      " & strFamille, rsMed.Fields("num").Value))
                        rsMed.MoveNext()
                    Next
                    rsMed.Close()
                End If
                rsListe.MoveNext()
            Next i

        End If

        appel = ("AVT crétion des repertoires facultatifs")
        AjouteJournal(appel, True)

        ' Creates the working directories the later screens rely on.
        CreeRepertoire(RepertoireAgenda)
        CreeRepertoire(accesMSSante.RepertoireKermyse)
        CreeRepertoire(RepertoireBaseDoc)
        CreeRepertoire(RepertoireBaseCour)

        appel = RepertoireLoocal & "Boite\"
        CreeRepertoire(appel)

        appel = RepertoireLoocal & "bibliotheque\"
        CreeRepertoire(appel)

        'ouverture Repertoire Recherche
        CreeRepertoire(RepertoireTemp)
        CreeRepertoire(RepertoireRecherche)

        lmessage.Visible = False
        lmessage.Refresh()
        lokay.Visible = True

        ' okay1 is placed exactly over okay and hidden; okay_Click reveals it later, so both
        ' buttons occupy the same spot.
        okay1.Visible = False
        okay1.Top = okay.Top
        okay1.Left = okay.Left

        Dim sNomVersion As String = ""
        If NomExe = "Teltarex" Then
            sNomVersion = nom_Version_Teltarex
        End If
        If NomExe = "Compta" Or NomExe = "Comptabilite" Then
            sNomVersion = nom_version_compta
        End If

        ' strFamille is reused here as a buffer for the licence and version text.
        strFamille = " Logiciel " & NomExe  ' Teltarex ou compta
        strFamille = strFamille & " ( " & sNomVersion & " )"
        strFamille = strFamille & CrLf & "  Propriétaire de la licence : " & nom_serie
        strFamille = strFamille & CrLf & "  Numéro de série de la licence : " & num_serie
        strFamille = strFamille & CrLf & "  Numéro de série du disque dur : " & NumSerieDisqueDur
        strFamille = strFamille & CrLf & "  Version du logiciel :" & edit_version(Version_soft_complet, 0) & "  du  " & sDateSoft & "      (" & interface_entree_generale_librairie.getInfosLibrairie().VerCDC & ")" & CrLf

        l_version.Text = strFamille
        Lcarte_cps.Visible = Medecin.flg_cps
        annule.Enabled = True

        date_ferie = ctrl_jour_ferie(sDateJour)

        ' The new-version banner appears only for non-Compta executables.
        TNouvelleVersion.Visible = flg_nouvelle_version And NomExe <> "Compta" And NomExe <> "Comptabilite"

        bascommun_frm.FinFormActivate(Me, False) 'Normalement vers ici avant Unload Me

        okay.Enabled = True
        okay.Focus()

        ' A numeric command-line argument preselects the practitioner and sets FlgAccesDirectFrm.
        ' A non-numeric one gives Val 0, which still overwrites Medecin.NumMedecin but leaves
        ' NumMedecinSaisie alone.
        If Arguments <> "" Then

            Medecin.NumMedecin = Val(Arguments)
            If Medecin.NumMedecin > 0 Then
                FlgAccesDirectFrm = True
                NumMedecinSaisie = Medecin.NumMedecin
            End If
        End If

        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Sizes the form to fill its parent's client area before the shared load handling runs.
    ''' </summary>
    Public Sub frmInfofond_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


        'Setting the form height and width to its parents height
        Me.Top = 0
        Me.Left = 0
        Me.Width = Me.Parent.ClientRectangle.Width
        Me.Height = Me.Parent.ClientRectangle.Height

        Me.BringToFront()

        bascommun_frm.DebutFormLoad(Me, False)


        Dim lHauteur As Integer

        ' Test mode forces a 4:3 frame: a height of 9000 twips gives a width of 12000 twips,
        ' centred on the primary screen.
        If BasSysteme.Parametres.Ecran.FlgForceQuartTiersPourTest Then

            lHauteur = System.Math.Round(ImprimanteUtil._PixelsToTwipsY(Height))

            Me.Height = System.Math.Round(ImprimanteUtil._TwipsToPixelsY(lHauteur))


            Me.Width = System.Math.Round(ImprimanteUtil._TwipsToPixelsX(lHauteur * 4 / 3))
            Me.Top = 0
            Me.Left = System.Math.Round(ImprimanteUtil._TwipsToPixelsX((ImprimanteUtil._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) - ImprimanteUtil._PixelsToTwipsX(Width)) / 2))
        End If

        ' The background image reaches 100 twips past every edge, so it is 200 twips wider and
        ' taller than its parent.
        With Image2
            .Top = ImprimanteUtil._TwipsToPixelsY(-100)
            .Left = ImprimanteUtil._TwipsToPixelsX(-100)
            .Width = ImprimanteUtil._TwipsToPixelsX(ImprimanteUtil._PixelsToTwipsX(.Parent.Width) + 200)
            .Height = ImprimanteUtil._TwipsToPixelsY(ImprimanteUtil._PixelsToTwipsY(.Parent.Height) + 200)
        End With

    End Sub


    ''' <summary>
    ''' Reloads the chosen practitioner and decides, through the combo's ForeColor, whether a code
    ''' is asked, whether okay1 is allowed and where focus goes.
    ''' </summary>
    Public Sub cmedecin_fond_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmedecin_fond.SelectedIndexChanged


        ' While flg_selitem_click is set, selection changes are ignored.
        If flg_selitem_click Then Exit Sub

        T_code.Text = ""


        If cmedecin_fond.SelectedIndex > -1 Then
            ' Item data holds the practitioner num; with no selection, 100 is used.
            NumMedecinSaisie = VB6.GetItemData(cmedecin_fond, cmedecin_fond.SelectedIndex)
        Else
            NumMedecinSaisie = 100
        End If

        SelEnrTb(NumMedecinSaisie, tbMedecin, 0, "")

        ' While a new version is pending, the lock reset and the duplicate check are skipped, so
        ' ForeColor keeps whatever value it already had.
        If flg_nouvelle_version Then GoTo finCharge
        tb_verrou_medecin = Nothing
        db_medecin = Nothing

        ' NB les bases sont correctement fermées
        cmedecin_fond.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
        If NomExe = "Teltarex" Then
            If cntl_medecin_double(NumMedecinSaisie) Then
                ' Si pref NePasFermerDoublons == True alors on ne signale pas le doublon
                If Not bpref(13) Then
                    cmedecin_fond.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    cmedecin_fond.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                End If
            End If
        End If

finCharge:
        If NomExe = "Compta" Or NomExe = "Comptabilite" Then
            ' Compta executables check the code against code_2035 and the others against code,
            ' after Reduc.
            tcode = Reduc(tbMedecin.Fields("code_2035").Value, 0)
        Else
            tcode = Reduc(tbMedecin.Fields("code").Value, 0)
        End If

        Dim saisi_code As Boolean = True

        ' States 0 and &HFF00 show the code entry and wait for a match. &HFF hides it and disables
        ' okay1, which leaves only annule.
        If saisi_code And (System.Drawing.ColorTranslator.ToOle(cmedecin_fond.ForeColor) = 0 Or System.Drawing.ColorTranslator.ToOle(cmedecin_fond.ForeColor) = &HFF00) Then
            Me.l_code.Visible = True
            T_code.Visible = True
            okay1.Enabled = False
        Else
            l_code.Visible = False
            T_code.Visible = False
            If System.Drawing.ColorTranslator.ToOle(cmedecin_fond.ForeColor) = &HFF Then
                okay1.Enabled = False
            Else
                okay1.Enabled = True
            End If
        End If

        If T_code.Visible Then
            T_code.Focus()
        Else

            If okay1.Enabled Then
                okay1.Focus()
            Else

                annule.Focus()
            End If
        End If
    End Sub

    Private Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        FinPgm()
    End Sub

    Private Sub t_code_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles T_code.TextChanged

        ' Vérifie le code d'accès pour ouvrir la session . . . 

        okay1.Enabled = False

        ' Comparison is case-insensitive. "Démo" is accepted only when the global
        ' Medecin.NumMedecin is 100, not NumMedecinSaisie.
        If T_code.Text = tcode Or (T_code.Text = "Démo" And Medecin.NumMedecin = 100) Then
            okay1.Enabled = True
            okay1.Focus()
        End If

        ' "Medec" enables okay1 only when section test of the ini holds a non-empty value under
        ' key Medec.
        If T_code.Text = "Medec" Then
            Dim strProg As String = LecIniString("test", T_code.Text, Nothing, Nothing)
            If strProg <> "" Then
                okay1.Enabled = True
                okay1.Focus()
            End If
        End If
    End Sub

    Public Sub frmInfofond_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed


        bascommun_frm.FinFormUnload(Me)

    End Sub

    Private Sub frmInfofond_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Hides the Pro Santé Connect info button when no PSC state is present.
        If accesPSC.statePSC.Length = 0 Then
            btInfos.Visible = False
        End If
    End Sub

    Private Sub okay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okay.Click
        Dim appel As String
        ' In this mode the first click turns the splash into the selection screen: the version
        ' text is hidden and the combo and okay1 are shown.
        If entreeSansCodePin Then
            appel = "okay_Click"
            AjouteJournal(appel, True)

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            okay.Enabled = False
            l_version.Visible = False
            Lmedecin.Visible = True
            cmedecin_fond.Visible = True
            okay1.Visible = True
            okay1.BringToFront()
            okay1.Focus()
            okay1.Enabled = True
            Refresh()
            ' The Paramétrage executable clears the sherpa and demo flags and closes without any
            ' practitioner selection.
            If NomExe = "Paramétrage" Then
                flg_sherpa = False
                flg_demo = False

                appel = "okay_Click Me.Close"
                AjouteJournal(appel, True)
                Close()
                Exit Sub
            Else
                SelItem(NumMedecinSaisie, cmedecin_fond, -1)
            End If

            ' If SelItem finds no item for NumMedecinSaisie, the first entry is selected.
            If cmedecin_fond.SelectedIndex = -1 And cmedecin_fond.Items.Count > 0 Then
                cmedecin_fond.SelectedIndex = 0
            End If

            Cursor.Current = System.Windows.Forms.Cursors.Default

            ' Re-runs the code check so okay1 reflects the code of the practitioner just
            ' preselected.
            t_code_TextChanged(T_code, New System.EventArgs())
        Else

            ' Otherwise it does the same initialisation as okay1_Click, without the code keywords
            ' or the RPPS prompt.
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            lmessage.Visible = True
            lmessage.Refresh()

            TMessage.Text = "Teltarex initialise le medecin . . ."
            lmessage.Refresh()

            appel = "vat InitMedecin " & NumMedecinSaisie

            AjouteJournal(appel, True)
            ' The log records NumMedecinSaisie before the call and Medecin.NumMedecin after it;
            ' everything afterwards uses Medecin.NumMedecin.
            ssv_ecrans.InitMedecin(NumMedecinSaisie)
            appel = "apr InitMedecin " & Medecin.NumMedecin
            AjouteJournal(appel, True)

            maj_numero_teltarex(Medecin.NumMedecin, tbMedecin)
            If TestPresenceChamp_Recordset(tbMedecin, "auxiliaire") Then
                init_version_aux(Medecin.NumMedecin)
                If FlgVersionAuxiliaire Then
                    MessageBox.Show("Attention cette version d'teltarex ne supporte pas les auxilliaires médicaux")
                End If
            End If

            If NomExe = "Teltarex" Then
                chargeCPSManuelleTeltarex()
            End If

            appel = "apr chargeCPSManuelleTeltarex " & Medecin.NumMedecin
            AjouteJournal(appel, True)

            enr_teltarex_ini()
            appel = vbCrLf & "*********" & Today & " " & TimeOfDay & " - Début du logiciel ******" & vbCrLf
            AjouteJournal(appel, False)

            ctrl_table_medecin_traitant()

            lmessage.Visible = False
            lmessage.Refresh()

            ' A pending new version on a client machine gets a warning and ends the program,
            ' unless flg_sherpa is set.
            If flg_nouvelle_version And NomExe = "Teltarex" Then
                If FlgMachineClient Then
                    MsgBox("Vous essayez de mettre à jour un poste client avant le poste serveur." & vbCrLf & vbCrLf & _
                        " Veuillez effectuer la mise à jour et lancer Teltarex sur le poste serveur avant d'exécuter ce poste client.", MsgBoxStyle.Critical)
                    If Not flg_sherpa Then FinPgm()
                End If
            End If

            ' &HFF00 means the practitioner is already in use; the user must accept the risk, or
            ' the program ends.
            If System.Drawing.ColorTranslator.ToOle(cmedecin_fond.ForeColor) = &HFF00 Then
                If MsgBox("ATTENTION, vous êtes sur le point d'ouvrir Teltarex avec un nom de professionnel en cours d'utilisation." & vbCrLf & _
                          "Cette option, sous votre responsabilité, déverouille les contrôles d'accès, ce qui peut avoir pour conséquence de perdre l'intégrité de vos données." & vbCrLf & vbCrLf & _
                          "Acceptez-vous de prendre le risque ?", _
                          MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    FinPgm()
                End If
            End If

            appel = "okay1_Click Me.Close"
            AjouteJournal(appel, True)

            Close()
        End If
    End Sub

    Private Sub okay1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okay1.Click

        Dim appel As String

        appel = "okay1_Click"
        AjouteJournal(appel, True)

        okay1.Enabled = False
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        flg_sherpa = False
        ' flg_sherpa is reset on each click, and the keywords match case-insensitively. "Teltarex"
        ' sets flginstal to True unless tcode is itself teltarex.
        Select Case T_code.Text
            Case "Sherpa_démo"
                flg_sherpa = True
            Case "Démo"
                flg_demo = True
            Case "Teltarex"
                ' contrôle facile si installation
                flginstal = Not (tcode = "teltarex")
        End Select

        FlgVisuApi = True
        FlgAdrCnda = False
        lmessage.Visible = True
        lmessage.Refresh()

        If accesPSC.dicAccessTokenPSC IsNot Nothing Then
            ' The result is compared as a string with CStr(Yes), so No and Cancel both skip
            ' saving; No is the default button.
            Dim test = CStr(MsgBox("Voulez vous mémoriser le numéro RPPS pour les prochaines connexions", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton2))
            Select Case test
                Case CStr(MsgBoxResult.Yes)
                    ' Ecr de rpps
                    Dim rs = db_com.OpenRecordset("Select * FROM medecin_base WHERE num=" & NumMedecinSaisie)
                    ' Writes only when the selected record exists and the token carries a sub key;
                    ' both subPSC and numidentification are stored.
                    If Not rs.EOF And accesPSC.dicAccessTokenPSC.ContainsKey("sub") Then
                        rs.Edit()
                        rs.Fields("subPSC").Value = accesPSC.dicAccessTokenPSC.Item("sub")
                        rs.Fields("numidentification").Value = rpps
                        rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
                    End If
                    rs.Close()
                    rs = Nothing
            End Select

        End If

        TMessage.Text = "Teltarex initialise le medecin . . ."
        lmessage.Refresh()

        appel = "vat InitMedecin " & NumMedecinSaisie
        AjouteJournal(appel, True)
        ssv_ecrans.InitMedecin(NumMedecinSaisie)
        appel = "apr InitMedecin " & Medecin.NumMedecin
        AjouteJournal(appel, True)

        'Mise à jour numéro teltarex !

        maj_numero_teltarex(Medecin.NumMedecin, tbMedecin)
        If TestPresenceChamp_Recordset(tbMedecin, "auxiliaire") Then
            init_version_aux(Medecin.NumMedecin)
            If FlgVersionAuxiliaire Then
                MessageBox.Show("Attention cette version d'teltarex ne supporte pas les auxilliaires médicaux")
            End If
        End If

        If NomExe = "Teltarex" Then
            chargeCPSManuelleTeltarex()
        End If

        appel = "apr chargeCPSManuelleTeltarex " & Medecin.NumMedecin

        AjouteJournal(appel, True)

        enr_teltarex_ini()
        appel = vbCrLf & "*********" & Today & " " & TimeOfDay & " - Début du logiciel ******" & vbCrLf

        AjouteJournal(appel, False)

        ctrl_table_medecin_traitant()

        lmessage.Visible = False
        lmessage.Refresh()

        ' Same client-machine and duplicate checks as in okay_Click, run after initialisation and
        ' just before the form closes.
        If flg_nouvelle_version And NomExe = "Teltarex" Then
            If FlgMachineClient Then
                MsgBox("Vous essayez de mettre à jour un poste client avant le poste serveur." & vbCrLf & vbCrLf & _
                             " Veuillez effectuer la mise à jour et lancer Teltarex sur le poste serveur avant d'exécuter ce poste client.", MsgBoxStyle.Critical)
                If Not flg_sherpa Then FinPgm()
            End If
        End If

        If System.Drawing.ColorTranslator.ToOle(cmedecin_fond.ForeColor) = &HFF00 Then
            If MsgBox("ATTENTION, vous êtes sur le point d'ouvrir Teltarex avec un nom de professionnel en cours d'utilisation." & vbCrLf & _
                      "Cette option, sous votre responsabilité, déverouille les contrôles d'accès, ce qui peut avoir pour conséquence de perdre l'intégrité de vos données." & vbCrLf & vbCrLf & _
                      "Acceptez-vous de prendre le risque ?", _
                      MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                FinPgm()
            End If
        End If

        appel = "okay1_Click Me.Close"
        AjouteJournal(appel, True)
        Close()
    End Sub

    Private Sub btInfos_Click(sender As System.Object, e As System.EventArgs) Handles btInfos.Click

        ' Shows the token's sub value only when a token exists and contains that key.
        If accesPSC.dicAccessTokenPSC Is Nothing Then
            Exit Sub
        Else
            If accesPSC.dicAccessTokenPSC.ContainsKey("sub") Then
                MessageBox.Show("Informations Pro Santé Connect" & vbCrLf & "sub : " & accesPSC.dicAccessTokenPSC.Item("sub"))
            End If
        End If
    End Sub
End Class
