' Fills the parameters form from stored settings. Most values are INI entries read through
' LecIniVal, LecIniString and LecIniBool, or through GetPrivateProfileInt and
' GetPrivateProfileString against tcecini, fisisv32ini, Filenameini and the MsSante configuration.
' The single method walks section by section: init, base, backups, care sheet, prescription,
' printed outputs, preferences, ssv, external software, network and options. It then positions a
' recordset on the current practitioner to build the key under which phone, mail and the OCT
' settings of configOCTForm are read. It ends by closing that recordset and calling
' afficheMSSante.
Option Compare Text

Imports Teleservices
Imports Teleservices.Structures_publiques_services
Imports ZenveLio
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class Frmparametre
    Inherits System.Windows.Forms.Form

    Private Sub lec_teltarex_dat_para()
        ' Every statement that raises is skipped and the next one runs, so a missing key, an
        ' out-of-range list index or an empty recordset never stops the load. A failed assignment
        ' leaves its control or variable as it was.
        On Error Resume Next

        Dim j As Short
        Dim oprecu, utittx As Short
        Dim liste_prat As List(Of Teleservices.structures_publiques_generales.infoPraticien)
        Dim indexcourant As Integer
        ' Holds the practitioners that have both billing identifiers; it is positioned on the
        ' current one, read for the key cleidentfac, and closed near the end.
        Dim rstpraticien As DAO.Recordset
        Dim nvar As Integer
        ' One 255-character buffer is shared by every GetPrivateProfileString call below; each
        ' result is cut to the returned count nvar, so only the characters written by that call
        ' are kept.
        Dim infini As VB6.FixedLengthString
        Dim jp As Integer


        Dim wnomsection, wcleentree As String
        Dim wvaldefaut As Object = Nothing
        Dim wvalnonrep As Object = Nothing

        ' Each of the first reads sets the section and key variables, then passes them with the
        ' two Nothing objects to the reader.
        wnomsection = "init"
        wcleentree = "mem_min"
        mem_min = LecIniVal(wnomsection, wcleentree, wvaldefaut, wvalnonrep)

        wnomsection = "init"
        wcleentree = "journal"

        s_journal.CheckState = IIf(LecIniBool(wnomsection, wcleentree, wvaldefaut, wvalnonrep), CheckState.Checked, CheckState.Unchecked)
        wnomsection = "base"
        wcleentree = "Chemin_local"
        ' Both database folders go through AjouteSlashRepertoire before display, while the
        ' software names at indexes 5 to 7 are shown exactly as stored.
        t_base(0).Text = AjouteSlashRepertoire(LecIniString(wnomsection, wcleentree, wvaldefaut, wvalnonrep))

        wnomsection = "base"
        wcleentree = "chemin_serveur"
        t_base(1).Text = AjouteSlashRepertoire(LecIniString(wnomsection, wcleentree, wvaldefaut, wvalnonrep))


        wnomsection = "logiciel"
        wcleentree = "nom_agenda"
        t_base(5).Text = LecIniString(wnomsection, wcleentree, wvaldefaut, wvalnonrep)

        wnomsection = "logiciel"
        wcleentree = "nom_internet"
        t_base(6).Text = LecIniString(wnomsection, wcleentree, wvaldefaut, wvalnonrep)

        wnomsection = "logiciel"
        wcleentree = "nom_favori"
        t_base(7).Text = LecIniString(wnomsection, wcleentree, wvaldefaut, wvalnonrep)

        ' The bound comes from tsauve alone, so tsauvelog, trestore and trestorelog need at least
        ' as many entries. Keys carry the index after a space; for j = 2 the first read is
        ' "nom_sauvegarde 2".
        For j = 0 To tsauve.Count() - 1
            wnomsection = "sauvegarde"
            wcleentree = "nom_sauvegarde " & CStr(j)
            tsauve(j).Text = LecIniString(wnomsection, wcleentree, wvaldefaut, wvalnonrep)
            wcleentree = "nom_logiciel_sauvegarde " & CStr(j)
            tsauvelog(j).Text = LecIniString(wnomsection, wcleentree, wvaldefaut, wvalnonrep)

            wcleentree = "nom_restauration " & CStr(j)
            trestore(j).Text = LecIniString(wnomsection, wcleentree, wvaldefaut, wvalnonrep)
            wcleentree = "nom_logiciel_restauration " & CStr(j)
            trestorelog(j).Text = LecIniString(wnomsection, wcleentree, wvaldefaut, wvalnonrep)
        Next j

        'FEUILLE DE SOINS

        donfds.wsnouf = ""
        Interface_entree_librairie.initialisationParametresFeuilleDeSoins()



        ' wsnouf was emptied just before the library initialisation, so a non-empty value here was
        ' set by that call. Only then does it replace wsverso; otherwise wsverso keeps its
        ' previous value.
        If Len(donfds.wsnouf) > 0 Then
            donfds.wsverso = donfds.wsnouf
        End If

        interface_entree_Transmission.chargeNewParams()

        ' Unlike the other printed outputs, the care sheet takes its font name and size from wfont
        ' rather than from police and taille keys of its INI section.
        SelCombo(wfont.Name, police(0), -1)


        SelItem(wfont.Size, taille(0), -1)
        ' In every section, the quality lists pass their last index as the third argument, where
        ' the font and size lists pass -1.
        SelItem(LecIniVal("Feuille_de_soins", "qualite", wvaldefaut, wvalnonrep), qualite(0), qualite(0).ListCount - 1)

        ' The offsets in mm that the care-sheet print reads (imprimanteTeltarex).
        xoff_feuille_soins.Text = LecIniVal("Feuille_de_soins", "xoff", wvaldefaut, wvalnonrep)
        yoff_feuille_soins.Text = LecIniVal("Feuille_de_soins", "yoff", wvaldefaut, wvalnonrep)

        ' The Cerfa option is read as a boolean and assigned directly to the box.
        ModeleCerfa.Checked = LecIniBool("Feuille_de_soins", "Cerfa", wvaldefaut, wvalnonrep)


        'ORDONNANCE
        SelItem(RechercheNumImprimante("Ordonnance", True), cimprimante(1), -1)
        SelCombo(LecIniString("Ordonnance", "police"), police(1), -1)
        SelItem(LecIniVal("Ordonnance", "taille"), taille(1), -1)
        SelItem(LecIniVal("Ordonnance", "qualite"), qualite(1), qualite(1).ListCount - 1)

        SelItem(LecIniVal("Ordonnance", "zoom"), zoom, -1)

        ' Offsets 1 to 4 come from the Ordonnance section and 5 to 8 from Ordonnance_ald, with
        ' keys X<j> and Y<j>; for example, xoff(6) reads X6 from Ordonnance_ald. Index 0 of xoff
        ' and yoff is not set here.
        For j = 1 To 4
            xoff(j).Text = LecIniVal("Ordonnance", "X" & CStr(j))
            yoff(j).Text = LecIniVal("Ordonnance", "Y" & CStr(j))
        Next j
        For j = 5 To 8
            xoff(j).Text = LecIniVal("Ordonnance_ald", "X" & CStr(j))
            yoff(j).Text = LecIniVal("Ordonnance_ald", "Y" & CStr(j))
        Next j
        cbChaqueImpression.Checked = LecIniBool("Ordonnance", "choixChaqueImpression", False)

        ' The stored count is 1-based and the list is 0-based. The default 2 selects index 1, and
        ' a stored 0 gives -1, which clears the selection.
        cbNbCar.SelectedIndex = LecIniVal("Ordonnance", "NbCarAvantRecherche", 2) - 1 '2 par défaut
        tbAttente.Text = LecIniString("Ordonnance", "TempsAttenteCaractere", 500)


        'MARGES DES ETATS
        SelItem(RechercheNumImprimante("Recette", True), cimprimante(4), -1)
        ' Each printed output keeps its printer, font, size and quality under its own section, and
        ' the control arrays are indexed per output: Ordonnance 1, Courrier 2, etiquette 3,
        ' Recette 4. The same index appears in the margin box names.
        SelCombo(LecIniString("Recette", "police"), police(4), -1)
        SelItem(LecIniVal("Recette", "taille"), taille(4), -1)
        SelItem(LecIniVal("Recette", "qualite"), qualite(4), qualite(4).ListCount - 1)
        _marge_haut_4.Text = LecIniVal("Recette", "MargeHaut")
        _marge_bas_4.Text = LecIniVal("Recette", "margebas")
        _marge_gauche_4.Text = LecIniVal("Recette", "margegauche")
        _marge_droite_4.Text = LecIniVal("Recette", "MargeDroitee")

        SelItem(RechercheNumImprimante("Courrier", True), cimprimante(2), -1)
        SelCombo(LecIniString("Courrier", "police"), police(2), -1)
        SelItem(LecIniVal("Courrier", "taille"), taille(2), -1)
        SelItem(LecIniVal("Courrier", "qualite"), qualite(2), qualite(2).ListCount - 1)
        _marge_haut_2.Text = LecIniVal("Courrier", "MargeHaut")
        _marge_bas_2.Text = LecIniVal("Courrier", "margebas")
        _marge_gauche_2.Text = LecIniVal("Courrier", "margegauche")
        _marge_droite_2.Text = LecIniVal("Courrier", "MargeDroitee")


        SelItem(RechercheNumImprimante("etiquette", True), cimprimante(3), -1)
        SelCombo(LecIniString("etiquette", "police"), police(3), -1)
        SelItem(LecIniVal("etiquette", "taille"), taille(3), -1)
        SelItem(LecIniVal("etiquette", "qualite"), qualite(3), qualite(3).ListCount - 1)

        ' Label height and width are read from the etiquette section next to its four margins.
        eti_hauteur.Text = LecIniVal("etiquette", "hauteur")
        eti_largeur.Text = LecIniVal("etiquette", "largeur")
        _marge_haut_3.Text = LecIniVal("etiquette", "MargeHaut")
        _marge_bas_3.Text = LecIniVal("etiquette", "margebas")
        _marge_gauche_3.Text = LecIniVal("etiquette", "margegauche")
        _marge_droite_3.Text = LecIniVal("etiquette", "MargeDroitee")

        ' Offsets for the traitant and transport forms come from their own sections.
        xoff_bon_traitant.Text = LecIniVal("traitant", "xoff")
        yoff_bon_traitant.Text = LecIniVal("traitant", "yoff")

        xoff_bon_transport.Text = LecIniVal("transport", "xoff")
        yoff_bon_transport.Text = LecIniVal("transport", "yoff")

        'PREFERENCES
        'CHECKBOX
        For j = 0 To UBound(bpref)
            ' The bound comes from bpref, but the boxes filled are c(j), read from keys "pref 0",
            ' "pref 1" and so on.
            If j <> 66 Then 'la case 66 est grisée et va servir de bouton pour ouvrir le formulaire de paramétrage des plage de pré comptabilisation
                c(j).Checked = LecIniBool("preference", "pref " & CStr(j))
                If j = 48 Then
                    If c(j).Checked Then
                        c(j).Checked = True
                    Else
                        c(j).Checked = False
                    End If
                End If
            End If
        Next j

        'ZONES DE TEXTE
        For j = 0 To UBound(vpref)
            ' The bound comes from vpref; the text boxes cc(j) are read from keys "prefcc 0",
            ' "prefcc 1" and so on.
            cc(j).Text = LecIniString("preference", "prefcc " & CStr(j))
        Next j

        'ss Vitale
        tbSAM.Text = LecIniString("BCB", "SAMIgnores")
        ' f_ssv and CheckBox1 read the same key, so both show the same state.
        f_ssv.Checked = LecIniBool("ssv", "validation_ssv")
        CheckBox1.Checked = LecIniBool("ssv", "validation_ssv")
        num_com.Text = LecIniString("ssv", "num_com")
        ssv_delai_lot.Text = LecIniVal("ssv", "delai_lot")
        ssv_nb_essai.Text = LecIniVal("ssv", "nb_essai")
        SSTraceRss.Checked = LecIniBool("ssv", "TraceRss")
        ' Vitesse is read as text and converted with Val, so a missing or non-numeric entry
        ' becomes 0 before the selection is made.
        SelItem(Val(LecIniString("ssv", "Vitesse")), CVitesse, 0)


        'LOGICIELS COMPLEMENTAIRES
        _nom_logiciel_ext_1.Text = LecIniString("logiciel", "nom_logiciel n°1")
        _chemin_logiciel_1.Text = LecIniString("logiciel", "chemin_logiciel n°1")

        _nom_logiciel_ext_2.Text = LecIniString("logiciel", "nom_logiciel n°2")
        _chemin_logiciel_2.Text = LecIniString("logiciel", "chemin_logiciel n°2")

        _nom_logiciel_ext_3.Text = LecIniString("logiciel", "nom_logiciel n°3")
        _chemin_logiciel_3.Text = LecIniString("logiciel", "chemin_logiciel n°3")

        _nom_logiciel_ext_4.Text = LecIniString("logiciel", "nom_logiciel n°4")
        _chemin_logiciel_4.Text = LecIniString("logiciel", "chemin_logiciel n°4")

        _nom_logiciel_ext_5.Text = LecIniString("logiciel", "nom_logiciel n°5")
        _chemin_logiciel_5.Text = LecIniString("logiciel", "chemin_logiciel n°5")

        _nom_logiciel_ext_6.Text = LecIniString("logiciel", "nom_logiciel n°6")
        _chemin_logiciel_6.Text = LecIniString("logiciel", "chemin_logiciel n°6")

        _nom_logiciel_ext_7.Text = LecIniString("logiciel", "nom_logiciel n°7")
        _chemin_logiciel_7.Text = LecIniString("logiciel", "chemin_logiciel n°7")

        _nom_logiciel_ext_8.Text = LecIniString("logiciel", "nom_logiciel n°8")
        _chemin_logiciel_8.Text = LecIniString("logiciel", "chemin_logiciel n°8")

        _nom_logiciel_ext_9.Text = LecIniString("logiciel", "nom_logiciel n°9")
        _chemin_logiciel_9.Text = LecIniString("logiciel", "chemin_logiciel n°9")

        _nom_logiciel_ext_10.Text = LecIniString("logiciel", "nom_logiciel n°10")
        _chemin_logiciel_10.Text = LecIniString("logiciel", "chemin_logiciel n°10")

        ' IIf turns each stored boolean into the CheckState the box expects.
        multi_utilisateur.CheckState = IIf(LecIniBool("reseau", "multi_utilisateur"), CheckState.Checked, CheckState.Unchecked)
        WinSocket.CheckState = IIf(LecIniBool("reseau", "socket"), CheckState.Checked, CheckState.Unchecked)
        txt_time_out.Text = LecIniString("reseau", "time_out")

        txt_time_out.Text = "8"

        'Ordonnance
        _TBasOrdo_0.Text = LecIniString("Ordonnance", "TexteBas0")
        _TBasOrdo_1.Text = LecIniString("Ordonnance", "TexteBas1")

        lect_word()

        ' Each of the three ePrescription boxes is made visible, then checked only when the stored
        ' value equals 1.
        cbEPrescIntegre.Visible = True
        cbEPrescIntegre.Checked = (BasSysteme.LectureFichierIni("options", "activerEPrescription", "1") = 1) ' par défaut activé

        CbTracesEPresc.Visible = True
        CbTracesEPresc.Checked = (BasSysteme.LectureFichierIni("options", "tracesEPrescription", "0") = 1) ' par défaut désactivé

        cbEnvoyerTracesEPresc.Visible = True
        cbEnvoyerTracesEPresc.Checked = (BasSysteme.LectureFichierIni("options", "envoyerTracesEPrescription", "0") = 1)

        ' DMP activation is read with no default; automatic DMP search has the default 0.
        ActiverDMP.Checked = BasSysteme.LectureFichierIni("logiciel", "activationDMP") = 1

        cbRechercheAutoDMP.Checked = BasSysteme.LectureFichierIni("logiciel", "activationRechercheAutoDMP", 0) = 1
        cbDegrade.Checked = BasSysteme.LectureFichierIni("logiciel", "degradeDefaut") = 1

        Dim tarifOM As Integer = declare32.GetPrivateProfileint("general", "tarifOM", 0, tcecini)
        ' The box is only set when tarifOM is 1; any other value leaves CheckBoxOM as it was.
        If tarifOM = 1 Then CheckBoxOM.Checked = True

        ' The integer is assigned to Checked, so any non-zero value checks the box.
        cbAffConvUnique.Checked = declare32.GetPrivateProfileint("general", "afficheconventionunique", 0, tcecini)



        ' The magnifier factor defaults to 120 and is shown as text.
        TKLoupe.Text = CStr(LecIniVal("Affichage", "KLoupe", 120))
        ' The stored integer becomes the CheckState directly: 0 is unchecked, 1 checked and 2
        ' indeterminate.
        tpamo.CheckState = CShort(declare32.GetPrivateProfileint("options", "tiersPayantAMO", 0, tcecini))

        ' The key is prefixed with field 8 of the current card situation, unprefixed with none, as
        ' setOptionTpAcs writes it; with the default -1, any value other than 0 or 1 leaves both
        ' radio buttons as they were.
        If declare32.GetPrivateProfileint("options", situcps(situec).Fields?(8) & "optionTPACS", -1, tcecini) = 0 Then
            Me.rbtpCoord.Checked = True
            Me.rbtpContrat.Checked = False
        ElseIf declare32.GetPrivateProfileint("options", situcps(situec).Fields?(8) & "optionTPACS", -1, tcecini) = 1 Then
            Me.rbtpContrat.Checked = True
            Me.rbtpCoord.Checked = False
        End If

        ' Only 0 to 3 select Option1(oprecu); anything else, for example 5, selects Option1(2),
        ' the same as the default. A value too large for Short fails the assignment, so oprecu
        ' stays 0.
        oprecu = declare32.GetPrivateProfileint("options", "oprecu", 2, tcecini)
        If oprecu < 4 And oprecu >= 0 Then
            Option1(oprecu).Checked = True
        Else
            Option1(2).Checked = True
        End If

        utittx = declare32.GetPrivateProfileint("options", "utittx", 0, tcecini)
        ' The same rule applies with two buttons: values outside 0 and 1 fall back to optttx(0).
        If utittx < 2 And utittx >= 0 Then
            optttx(utittx).Checked = True
        Else
            optttx(0).Checked = True
        End If

        CheckIMT.Checked = IMTservice.imt_active()

        CheckPSC.Checked = BasSysteme.LecIniBool("logiciel", "PSC", False)

        ' INSAutoValid defaults to 1, so automatic validation is on when the key is absent.
        cbINSAutoValid.Checked = IIf(BasSysteme.GetPrivateProfileInt("general", "INSAutoValid", 1, tcecini) = 1, True, False)

        cleidentfac = ""

        liste_prat = teleservices_librairie.getListePraticiens()


        indexcourant = Interface_entree_cps.getIndexPraticien(teleservices_librairie.getInfosPraticienCourant())

        ' The index from getIndexPraticien is used as a row offset from the first row of this
        ' filtered query. Both must therefore list practitioners in the same order; index 0 stays
        ' on the first row.
        rstpraticien = bdd.OpenRecordset("select * from praticien where noidentfac is not null and cleidentfac is not null")
        rstpraticien.MoveFirst()
        rstpraticien.Move(indexcourant)


        ' The key is "0" followed by the national number when iprotocole is 1. Otherwise it is "0"
        ' followed by noidentfac and cleidentfac; for example, 12345678 and 9 give "0123456789".
        If iprotocole = 1 Then
            cleidentfac = "0" & rstpraticien.Fields!noidentnat.Value
        Else
            cleidentfac = "0" & rstpraticien.Fields!noidentfac.Value & rstpraticien.Fields!cleidentfac.Value
        End If

        infini = New VB6.FixedLengthString(255)

        wnomsection = "telephone"
        wcleentree = ""
        ' In these reads the practitioner key is the INI section, wnomsection holds the key name
        ' and wcleentree the default. For example, octApplication falls back to "TO" and
        ' octTypeDestinataire to "OT".
        nvar = declare32.GetPrivateProfileString(cleidentfac, wnomsection, wcleentree, infini.Value, 255, fisisv32ini)
        TelTxt.Text = Strings.Left(infini.Value, nvar)
        wnomsection = "mail"
        wcleentree = ""
        nvar = declare32.GetPrivateProfileString(cleidentfac, wnomsection, wcleentree, infini.Value, 255, fisisv32ini)
        MailTxt.Text = Strings.Left(infini.Value, nvar)

        wnomsection = "useOct"
        ' The stored integer is used as the CheckState, with 0 when the key is absent.
        Use_OCT.CheckState = declare32.GetPrivateProfileint(cleidentfac, wnomsection, 0, fisisv32ini)

        wnomsection = "octType"
        jp = declare32.GetPrivateProfileint(cleidentfac, wnomsection, 0, fisisv32ini)
        ' Only 0 and 1 select an OCT type; any other stored value leaves both radio buttons as
        ' they were.
        If jp = 0 Then
            configOCTForm.octType1.Checked = True
            configOCTForm.octType2.Checked = False
        ElseIf jp = 1 Then
            configOCTForm.octType1.Checked = False
            configOCTForm.octType2.Checked = True
        End If

        wnomsection = "useFseEnrichie"
        configOCTForm.FseEnrichieCb.CheckState = declare32.GetPrivateProfileint(cleidentfac, wnomsection, 0, fisisv32ini)

        wnomsection = "octApplication"
        wcleentree = "TO"
        nvar = declare32.GetPrivateProfileString(cleidentfac, wnomsection, wcleentree, infini.Value, 255, fisisv32ini)
        configOCTForm.octApplication.Text = Strings.Left(infini.Value, nvar)

        wnomsection = "octAdresseDeDestination"
        wcleentree = ""
        nvar = declare32.GetPrivateProfileString(cleidentfac, wnomsection, wcleentree, infini.Value, 255, fisisv32ini)
        configOCTForm.octAdresseDeDestination.Text = Strings.Left(infini.Value, nvar)

        wnomsection = "octNumeroDuDestinataire"
        wcleentree = ""
        nvar = declare32.GetPrivateProfileString(cleidentfac, wnomsection, wcleentree, infini.Value, 255, fisisv32ini)
        configOCTForm.octNumeroDuDestinataire.Text = Strings.Left(infini.Value, nvar)

        wnomsection = "octTypeDestinataire"
        wcleentree = "OT"
        nvar = declare32.GetPrivateProfileString(cleidentfac, wnomsection, wcleentree, infini.Value, 255, fisisv32ini)
        configOCTForm.octTypeDestinataire.Text = Strings.Left(infini.Value, nvar)

        wnomsection = "octCertificat"
        wcleentree = ""
        nvar = declare32.GetPrivateProfileString(cleidentfac, wnomsection, wcleentree, infini.Value, 255, fisisv32ini)
        configOCTForm.CertificatCombo.Text = Strings.Left(infini.Value, nvar)

        Dim Rep As Integer

        ' The launch options are only set when that control array exists. Values 0 to 2 select
        ' their button, and anything else selects index 1, which is also the default.
        If OptionsLancement IsNot Nothing Then
            Rep = declare32.GetPrivateProfileint("general", "appelAuto_Adr", 1, tcecini)
            If Rep < 3 And Rep >= 0 Then
                OptionsLancement(Rep).Checked = True
            Else
                OptionsLancement(1).Checked = True
            End If
        End If

        nvar = declare32.GetPrivateProfileString("general", "formuleactedefaut", "", infini.Value, 255, tcecini)
        If nvar <> 0 Then
            ' The stored code is cut to its numeric prefix by Val and padded to three digits: "7"
            ' shows "007" and "12a" shows "012". An absent key leaves the box empty.
            formdef.Text = VB6.Format(Val(Strings.Left(infini.Value, nvar)), "000")
        Else
            formdef.Text = ""
        End If

        ' Les imprimantes installées, pour le reçu ; celle de printerrecu choisie.
        List4.Items.Clear()
        For Each imprimante As String In Drawing.Printing.PrinterSettings.InstalledPrinters
            List4.Items.Add(imprimante)
        Next
        nvar = declare32.GetPrivateProfileString("options", "printerrecu", "", infini.Value, 255, tcecini)
        ' IndexOf returns -1 when the saved printer is no longer installed, which leaves the list
        ' with no selection.
        List4.SelectedIndex = List4.Items.IndexOf(Strings.Left(infini.Value, nvar))

        ' The stored value is 1-based: the default 3 selects index 2.
        cbParcoursDefaut.SelectedIndex = GetPrivateProfileInt("options", "parcoursParDefaut", 3, tcecini) - 1
        tb_moisTP.Text = GetPrivateProfileInt("tableausuivitierspayants", "moisChargement", 1, tcecini)

        CbEnvoyerNonPayees.Checked = IIf(GetPrivateProfileInt("general", "envoyerFSENonPayees", 1, tcecini) = 1, True, False)

        cbFreqMajAutoAnnuaire.SelectedIndex = getFreqMajIndex(GetPrivateProfileInt("options", "freqMajAutoAnnuaire", 0, tcecini))

        cbFreqVSM.SelectedIndex = getFreqMajIndex(GetPrivateProfileInt("options", "freqMajAutoVSM", 0, tcecini))
        cbPatientsVSM.SelectedIndex = GetPrivateProfileInt("options", "freqMajAutoVSMPatients", 0, tcecini) ' 0 toutes / 1 nouvelle
        ' The stored values are used directly as list indexes.
        cbAffMajAutoVSM.SelectedIndex = GetPrivateProfileInt("options", "affMajAutoVSMPatients", 0, tcecini)

        ' The return address is first looked up under a key suffixed by NumMedecinSaisie in the
        ' MsSante configuration. Only when that is empty is the kermyse.ini list searched.
        nvar = declare32.GetPrivateProfileString("general", "adresseRetourMsSante" & NumMedecinSaisie, "", infini.Value, 255, teleservices_dossier_patient.getConfigIniMsSante)
        If nvar <> 0 Then
            tbAdresseRetourMsSante.Text = Strings.Left(infini.Value, nvar)
        Else
            Dim sValeur As String = Space(5000)
            ' The whole length of the 5000-character buffer is passed as the size, so at most
            ' 4999 characters are filled.
            nvar = GetPrivateProfileString("MsSante", "emails", "", sValeur, Len(sValeur), RepertoireKermyse & "\kermyse.ini")
            sValeur = Strings.Left(sValeur, nvar)
            ' The list is comma-separated entries of the form address:flag. The first entry whose
            ' flag is "1" is taken, so "first:0, second:1" picks "second". Entries without a colon
            ' are ignored, and if none is flagged the text box keeps its value.
            Dim aMails() As String = sValeur.Split(",")
            For i = 0 To aMails.Length - 1
                aMails(i) = Trim(aMails(i))
                If aMails(i).Length > 0 Then
                    Dim aInfoMails() As String = aMails(i).Split(":")
                    If aInfoMails.Length > 1 Then
                        If aInfoMails(1) = "1" Then
                            tbAdresseRetourMsSante.Text = aInfoMails(0)
                            Exit For
                        End If
                    End If
                End If
            Next
        End If


        ' The three MsSante alert and sending options come from Filenameini, each checked only
        ' when its value is 1.
        cbResultatRecu.Checked = IIf(GetPrivateProfileInt("general", "alerterResultatRecu", 0, Filenameini) = 1, True, False)

        cbPrescMssante.Checked = IIf(GetPrivateProfileInt("general", "prescMsSante", 0, Filenameini) = 1, True, False)
        cbCourriersMssante.Checked = IIf(GetPrivateProfileInt("general", "courriersMsSante", 0, Filenameini) = 1, True, False)

        rstpraticien.Close()

        ' Called last, after every MsSante box has been filled.
        afficheMSSante()

    End Sub
End Class
