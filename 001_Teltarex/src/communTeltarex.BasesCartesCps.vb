' Opens the module's databases and tables, loads the practitioner card data at startup, and shuts
' the program down. InitBases opens each database connection, and InitTableCommun then opens
' recordsets on those connections, so it must run after InitBases. chargeCPSInfofondTeltarexExe
' reads the card or a PSC token and settles the desynchronised mode. It then passes the card
' situation to chargeCPS, which matches the practitioner, updates medecin_base and starts act
' entry. FinPgm ends the process, while ToutFermer only releases resources. Option Compare Text
' makes this file's string comparisons case-insensitive.
Option Compare Text

Imports ZenveLio
Imports Teleservices
Imports System.Management
Imports System.Deployment.Internal
Imports Microsoft.Win32
Imports DMPLibrary

Partial Module communTeltarex

    ''' <summary>
    ''' Every recordset the module uses is opened here from the db_ connections, which must already
    ''' have been opened by InitBases.
    ''' </summary>
    Public Sub InitTableCommun()
        BaseUtil.OuvertureTable(db_com, tbMedecin, "medecin_base")
        BaseUtil.OuvertureTable(db_pat, tbPatient, "patient_data")
        BaseUtil.OuvertureTable(db_consult, consult, "consult_data")
        ' tbcconsult is a clone of consult, so consult has to be opened on the line before.
        BasBase.OuvertureTableClone(tbcconsult, consult)
        BaseUtil.OuvertureTable(db_pat, bio, "bio_data")
        BaseUtil.OuvertureTable(db_docu, docu, "docu_data")
        ' The flag only becomes True when the first docu record after the sep_demo property value
        ' has a texte starting with StringUtil.Sep1. Any error during the seek is swallowed, and
        ' the flag then stays False.
        FlgCompresseTexteDeDocuData = False
        ' The num_consult index must be active first, because a DAO table Seek searches the
        ' current index.
        BaseUtil.IndexEnr(docu, "num_consult")
        Try
            ' Seek with ">" positions the recordset on the first record whose num_consult is
            ' greater than the sep_demo property value.
            docu.Seek(">", docu.Properties("sep_demo").Value)
            If Not docu.NoMatch Then
                ' An empty texte leaves the flag False, so a blank record does not decide the
                ' storage format.
                If docu.Fields("texte").Value <> "" Then FlgCompresseTexteDeDocuData = Left(docu.Fields("texte").Value, 1) = StringUtil.Sep1
            End If
        Catch ex As Exception

        End Try
        ' The seek may leave the recordset anywhere, so this moves back to the first record for
        ' later code. The BOF And EOF test skips empty tables, where MoveFirst would fail.
        If Not (docu.BOF And docu.EOF) Then docu.MoveFirst()
        BaseUtil.OuvertureTable(db_pat, dessin, "dessin_data")
        BaseUtil.OuvertureTable(db_pat, b_image, "image_data")
        BaseUtil.OuvertureTable(db_pat, impaye, "impaye_data")
        ' When flg_structuration is set, fse_data, dre_data and srt_prestation_base are not
        ' opened, so any use of rFse, rDre or PrestationCcam depends on that flag.
        If Not flg_structuration Then
            BaseUtil.OuvertureTable(db_pat, rFse, "fse_data")
            BaseUtil.OuvertureTable(db_pat, rDre, "dre_data")
        End If
        BaseUtil.OuvertureTable(db_pat, paiement, "paiement_data")
        BaseUtil.OuvertureTable(db_pat, recette, "rec_data")

        BaseUtil.OuvertureTable(db_var, Variable, "var_data")
        BaseUtil.OuvertureTable(db_pat, Feuillet, "feuillet_data")
        BaseUtil.OuvertureTable(db_pat, Dossier, "dossier_data")
        BaseUtil.OuvertureTable(db_pat, Mutuelle, "mutuelle_data")

        BaseUtil.OuvertureTable(db_com, repertoire, "repertoire_base")
        BaseUtil.OuvertureTable(db_com, TbGlossaireTitre, "glossaire_titre")
        BaseUtil.OuvertureTable(db_com, Aide, "aide_base")
        BaseUtil.OuvertureTable(db_com, PrestationNgap, "ssv_prestation_base")
        If Not flg_structuration Then
            BaseUtil.OuvertureTable(db_loc, PrestationCcam, "srt_prestation_base")
        End If
        BaseUtil.OuvertureTable(db_com, Entente, "ssv_entente_base")
        BaseUtil.OuvertureTable(db_loc, TbGlossaire, "glossaire")
        BaseUtil.OuvertureTable(db_loc, BasCommun.Cache, "cache_base")

    End Sub
    ''' <summary>
    ''' The module's bases are closed first. After each open, the connection's Name is written back
    ''' into the path variable, so later code sees the name the connection actually reports. The two
    ''' control routines run only when FlgControleBases is set, and only after every base is open,
    ''' agenda included.
    ''' </summary>
    Public Sub InitBases(Optional ByRef FlgControleBases As Boolean = False)
        FermerBasesTeltarex()
        BaseUtil.OuvertureBase(db_com, NomCompletBaseCom)
        NomCompletBaseCom = db_com.Name
        BaseUtil.OuvertureBase(db_pat, NomCompletBasePat)

        NomCompletBasePat = db_pat.Name
        BaseUtil.OuvertureBase(db_consult, NomCompletBaseConsult)
        NomCompletBaseConsult = db_consult.Name
        BaseUtil.OuvertureBase(db_docu, NomCompletBaseDocu)
        NomCompletBaseDocu = db_docu.Name
        BaseUtil.OuvertureBase(db_var, NomCompletBaseVar)
        NomCompletBaseVar = db_var.Name

        BaseUtil.OuvertureBase(db_loc, NomCompletBaseLoc)
        NomCompletBaseLoc = db_loc.Name
        ' Failures of this initialisation are ignored, so startup goes on without it.
        Try
            vidal.interface_vidal.initialiserVidal()
        Catch ex As Exception

        End Try

        ' Only the agenda open keeps its return value, which becomes FlgAgendaActif.
        FlgAgendaActif = BaseUtil.OuvertureBase(db_agenda, NomcompletBaseAgenda, False, False, True)
        If FlgControleBases Then
            ctrl_BaseSemp()
            ctrl_module_teletrans()
        End If
    End Sub

    ''' <summary>
    ''' A non-empty statePSC is taken as a sign of an open PSC session. Otherwise nothing happens.
    ''' </summary>
    Public Sub FermePSC()

        If accesPSC.statePSC.Length > 0 Then
            Try
                ' The URL is handed to the shell, which opens it in the default browser.
                ' Errors are ignored.
                ShellExecute(0, "open", ServiceCommon.adresseService("https://auth.bas.psc.esante.gouv.fr/auth/realms/esante-wallet/protocol/openid-connect/logout"), 0, 0, 1)
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' The steps run in order: PSC logout, device stop, the fermeForms flag, then libraries, bases
    ''' and forms. On Error Resume Next lets each later step run even if an earlier one fails. End
    ''' terminates the process, so no caller code runs after FinPgm returns.
    ''' </summary>
    Public Sub FinPgm()
        FermePSC()
        fonctionsCommunes.StopDev()
        Fisisv32.fermeForms = True

        On Error Resume Next
        interface_entree_generale_librairie.fermerLibrairie()
        FermerBases()
        FermerForms()
        FermerForms()

        FermeWork()
        End

    End Sub
    ''' <summary>
    ''' Unlike FinPgm, the program keeps running. The work base is reopened only when
    ''' NomCompletTeltarexMda is not empty.
    ''' </summary>
    Sub ToutFermer()
        frmmenu.libererBoutons()
        FermeWork()

        If NomCompletTeltarexMda <> "" Then InitWorkTeltarex()
        interface_entree_generale_librairie.fermerLibrairie()
    End Sub

    ''' <summary>
    ''' nbSitu is the card situation number passed to getMedecinDeTransCAM and Connexion_PS. In
    ''' desynchronised mode, no practitioner matching or database update takes place; only act entry
    ''' and card reading are initialised.
    ''' </summary>
    Private Sub chargeCPS(ByVal nbSitu As Integer)
        AjouteJournal("chargeCPS nbSitu = " & nbSitu)

        If Strfse.facfse.ident.mode_desynchro Then
            ' Field 13 of the current situation (situec) is turned into a number with Val and
            ' passed on; it is logged below as the specialty code. A failure only shows a message.
            If Not interface_entree_vitale.initialiserListeSaisieActes(Val(structures_publiques_cps.situcps(structures_publiques_cps.situec).Fields(13))) Then
                Windows.Forms.MessageBox.Show("impossible d'initialiser la saisie des actes (probleme dans sesam32.mdb ?)")
            End If
            interface_entree_generale_librairie.commonLectureCPS()
            Strfse.facfse.ident.avecOct = interface_entree_generale_librairie.useOct()
            If Strfse.facfse.ident.avecOct Then Interface_pour_library_transCAM_entree.gereAffichageMenuOct()
        Else
            Medecin = interface_generale_TransCAM.getMedecinDeTransCAM(nbSitu)
            With Medecin
                ' A positive result is a matched practitioner number, 0 means not found, and a
                ' negative value is handled separately. On 0, supprimerMedecinsTirets runs and the
                ' lookup is retried once.
                NumMedecinSaisie = Connexion_PS(Medecin, nbSitu)
                If NumMedecinSaisie = 0 Then
                    supprimerMedecinsTirets()
                    NumMedecinSaisie = Connexion_PS(Medecin, nbSitu)
                End If
                AjouteJournal("chargeCPS " & Medecin.NumMedecin & " NumMedecinSaisie=" & NumMedecinSaisie)
                Dim carte_cps As String
                ' For 0 or a negative number, the user either continues (the empty Yes branch) or
                ' quits through FinPgm, which ends the program.
                If NumMedecinSaisie = 0 Then
                    If MsgBox("Le médecin ( " & Medecin.nom_titulaire & " " & Medecin.prenom_titulaire & " n° " & Medecin.Situations(structures_publiques_cps.situec).num_identification_ps & Medecin.Situations(structures_publiques_cps.situec).cle_num_identification_ps & ") de la carte CPS ou CPE n'est pas référencé dans Teltarex" & CrLf & _
                    "Voulez vous continuer sans Sesam Vitale ?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                    Else
                        FinPgm()
                    End If
                ElseIf NumMedecinSaisie < 0 Then
                    If MsgBox("Voulez vous continuer sans Sesam Vitale ?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                    Else
                        FinPgm()
                    End If
                Else
                    AjouteJournal("Apr Connexion_PS FlgLectureCarteCps = True")
                    FlgLectureCarteCps = True
                    ' Builds a single UPDATE of medecin_base. The specialty, sector, zone and
                    ' agreement codes are copied only for a practitioner who is not a replacement,
                    ' while carte_cps is always added. Val followed by CShort turns "01" into 1,
                    ' and an empty code gives 0.
                    SqlInit()
                    If Not FlgMedecinRemplacant(NumMedecinSaisie) Then
                        SqlAjout("num_specialite", CShort(Val(.code_specialite)))
                        SqlAjout("secteur", CShort(Val(.code_convention)))
                        SqlAjout("zone_tarif", CShort(Val(.code_zone_tarif)))
                        SqlAjout("NumIdFacture", .num_identification_ps & .cle_num_identification_ps)
                        SqlAjout("RaisonSociale", CalculRaisonSociale(.raison_sociale_structure, .nom_titulaire, .num_identification_ps & .cle_num_identification_ps))
                        SqlAjout("NumIdentification", .num_identification_national & .cle_num_identification_national)
                        SqlAjout("zone_ik", CShort(Val(.code_zone_ik)))
                        SqlAjout("agrement1", CShort(Val(.code_agrement_1)))
                        SqlAjout("agrement2", CShort(Val(.code_agrement_2)))
                        SqlAjout("agrement3", CShort(Val(.code_agrement_3)))


                    End If
                    AjouteJournal("CompCarteCpsMedecin")
                    ' The card data are packed into one string, with StringUtil.sep0 between the
                    ' values.
                    carte_cps = CompCarteCpsMedecin(Medecin, StringUtil.sep0)
                    SqlAjout("carte_cps", carte_cps)
                    ' condition_exercice is derived only when the card supplies a mode_exercice,
                    ' and it is written only when non-empty; otherwise the stored exercice value
                    ' is left unchanged.
                    If .mode_exercice <> "" Then .condition_exercice = identifie_exercice(.mode_exercice)
                    If .condition_exercice <> "" Then SqlAjout("exercice", .condition_exercice)

                    SqlUpdate(db_com, "medecin_base", "where num = " & NumMedecinSaisie)
                    ' carte_cps is reused here to hold the log text, since its value has already
                    ' been added to the update.
                    carte_cps = " SelEnrTb(NumMedecinSaisie, tbMedecin)"
                    AjouteJournal(carte_cps)
                    ' Reloads tbMedecin on the updated row, so majOptionsPraticienTransCAM and
                    ' later code see the new card values.
                    SelEnrTb(NumMedecinSaisie, tbMedecin)
                    AjouteJournal("majOptionsPraticienTransCAM")
                    majOptionsPraticienTransCAM()
                End If
            End With
            ' Act entry is initialised whatever the practitioner branch decided, including when
            ' the user chose to continue without card functions.
            AjouteJournal("initialiserListeSaisieActes situec = " & structures_publiques_cps.situec)
            AjouteJournal("Code Specialite = " & Val(structures_publiques_cps.situcps(structures_publiques_cps.situec).Fields(13)))
            If Not interface_entree_vitale.initialiserListeSaisieActes(Val(structures_publiques_cps.situcps(structures_publiques_cps.situec).Fields(13))) Then
                Windows.Forms.MessageBox.Show("impossible d'initialiser la saisie des actes (probleme dans sesam32.mdb ?)")
            Else
                AjouteJournal("commonLectureCPS")
                interface_entree_generale_librairie.commonLectureCPS()
                AjouteJournal("apr commonLectureCPS")

                Strfse.facfse.ident.avecOct = interface_entree_generale_librairie.useOct()
                If Strfse.facfse.ident.avecOct Then Interface_pour_library_transCAM_entree.gereAffichageMenuOct()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs the card logic only when flg_ssv_ini is set and FlgAccesDirectFrm is not.
    ''' initialisationParametresFeuilleDeSoins runs in every case.
    ''' </summary>
    Sub chargeCPSInfofondTeltarexExe()

        If flg_ssv_ini And Not FlgAccesDirectFrm Then

            Dim flgdesynchro As Boolean = True
            Dim situation As Integer = 0
            Dim flgAvecCarteCps As Boolean = False
            ' lire_carte_ps fills situation ByRef, and a read that returns True with situation 0
            ' still counts as no card. With entreeSansCodePin set, no card read is tried at all.
            If Not entreeSansCodePin Then
                flgAvecCarteCps = Interface_entree_cps.lire_carte_ps(False, flgdesynchro, situation)
                If situation = 0 Then flgAvecCarteCps = False
            Else
                flgAvecCarteCps = False
            End If
            ' Without a PSC token, a failed card read asks the user to continue or quit. If the
            ' user continues, the okdesynchro key in the ini file decides whether desynchronised
            ' mode is offered for confirmation, and notcps is set to 1.
            If accesPSC.dicAccessTokenPSC Is Nothing Then
                If Not flgAvecCarteCps Then
                    If MsgBox("Erreur lecture Carte Cps " & CrLf & _
                                   "Voulez vous continuer sans Sesam Vitale ?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                    Else
                        FinPgm()
                    End If

                    If declare32.GetPrivateProfileint("general", "okdesynchro", 0, structures_publiques_generales.tcecini) = 1 Then
                        If MsgBox("Attention, le mode désynchronisé est activé, confirmez vous ce mode? pour désactiver ce message, mettre okdescynhro à 0 dans le tcsoin.ini", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                            Strfse.facfse.ident.mode_desynchro = True
                        Else
                            Strfse.facfse.ident.mode_desynchro = False
                        End If
                    Else
                        Strfse.facfse.ident.mode_desynchro = False
                    End If
                    notcps = 1

                Else
                    Strfse.facfse.ident.mode_desynchro = False
                End If

            Else
                ' Converts the token's SubjectNameID into the numidentification format used in
                ' medecin_base. The first character is dropped, then the last character of the
                ' rest is appended again. For example, "812345" becomes "12345" and then "123455".
                Dim numIdentification As Object = accesPSC.dicAccessTokenPSC("SubjectNameID")
                numIdentification = Right(numIdentification, Len(numIdentification) - 1)
                numIdentification = numIdentification & Right(numIdentification, 1)
                ' The identifier is passed as a query parameter rather than being concatenated
                ' into the SQL text.
                Dim qdMedecin As DAO.QueryDef = db_com.CreateQueryDef("", "PARAMETERS pNumIdentification Text ( 255 ); Select * FROM medecin_base WHERE numidentification = pNumIdentification")
                qdMedecin.Parameters("pNumIdentification").Value = CStr(numIdentification)
                Dim rsMedecin As DAO.Recordset = qdMedecin.OpenRecordset()
                ' A match also needs a "sub" claim in the token. The recordset is then closed and
                ' set to Nothing, so the close after this If is skipped.
                If Not rsMedecin.EOF And accesPSC.dicAccessTokenPSC.ContainsKey("sub") Then
                    NumMedecinSaisie = CInt(rsMedecin.Fields("num").Value)
                    rsMedecin.Edit()
                    rsMedecin.Fields("subPSC").Value = accesPSC.dicAccessTokenPSC("sub")
                    rsMedecin.Update()
                    rsMedecin.Close()
                    rsMedecin = Nothing
                Else
                    ' When there is no match, the same desynchronised-mode choice as the no-token
                    ' path is made, but without a continue-or-quit prompt.
                    If Not flgAvecCarteCps Then
                        If declare32.GetPrivateProfileint("general", "okdesynchro", 0, structures_publiques_generales.tcecini) = 1 Then
                            If MsgBox("Attention, le mode désynchronisé est activé, confirmez vous ce mode? pour désactiver ce message, mettre okdescynhro à 0 dans le tcsoin.ini", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                                Strfse.facfse.ident.mode_desynchro = True
                            Else
                                Strfse.facfse.ident.mode_desynchro = False
                            End If
                        Else
                            Strfse.facfse.ident.mode_desynchro = False
                        End If
                        notcps = 1
                    Else
                        Strfse.facfse.ident.mode_desynchro = False
                    End If
                End If
                If rsMedecin IsNot Nothing Then rsMedecin.Close()
                qdMedecin.Close()
            End If
            ' chargeCPS runs only after a successful card read; a PSC login alone does not call
            ' it.
            If flgAvecCarteCps Then
                chargeCPS(situation)
            End If

        End If
        Interface_entree_librairie.initialisationParametresFeuilleDeSoins()

    End Sub

    ''' <summary>
    ''' Acts only while no card situation is loaded (situec = 0). The card data are rebuilt from the
    ''' nom and NumIdFacture of the current tbMedecin row, so tbMedecin must be positioned on the
    ''' practitioner. chargeCPS is then called with situation 2.
    ''' </summary>
    Sub chargeCPSManuelleTeltarex()
        AjouteJournal("chargeCPSManuelleTeltarex")
        If structures_publiques_cps.situec = 0 Then

            If Not Interface_entree_cps.chargeCPSManuelle(tbMedecin.Fields("nom").Value, "", tbMedecin.Fields("NumIdFacture").Value) Then
                MessageBox.Show("Erreur dans le chargement manuel du praticien. Si c'est un nouveau poste, assurez vous d'être rentré au moins une première fois avec la carte CPS")
                Return
            End If
            AjouteJournal("avt chargeCPS " & Medecin.NumMedecin)
            chargeCPS(2)
        End If
    End Sub

End Module
