' Saves the settings screen: each control's value goes through EcritureFichierIni under a section
' and key, and each report's font, size, quality and margins go through EcritureEtat and
' EcritureMarges. The Sesam-Vitale options are then written straight into tcecini, and into the
' practitioner's section of fisisv32ini, with WritePrivateProfileString. Besides the ini files,
' the loop over c also refreshes bpref in memory.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class Frmparametre

    ' La section du praticien dans fisisv32.ini, que lec_teltarex_dat_para a lue.
    Private cleidentfac As String

    ''' <summary>
    ''' Ecrit dans Teltarex.ini les réglages que lec_teltarex_dat_para a chargés dans l'écran,
    ''' sous les mêmes sections et clés. Comme à la lecture, un contrôle absent est passé.
    ''' </summary>
    Private Sub enr_teltarex_dat_para()
        ' Each failing statement is skipped and the next one runs, so one bad control or write
        ' loses only its own key; for example, a Controls.Find with no match fails on (0) and the
        ' loop moves on.
        On Error Resume Next
        Dim j As Short

        EcritureFichierIni(mem_min, "init", "mem_min")
        EcritureFichierIni(s_journal.CheckState = CheckState.Checked, "init", "journal")
        EcritureFichierIni(t_base(0).Text, "base", "chemin_local")
        EcritureFichierIni(t_base(1).Text, "base", "chemin_serveur")
        EcritureFichierIni(t_base(5).Text, "logiciel", "nom_agenda")
        EcritureFichierIni(t_base(6).Text, "logiciel", "nom_internet")
        EcritureFichierIni(t_base(7).Text, "logiciel", "nom_favori")
        ' Keys carry the row index after a space, so row 0 gives "nom_sauvegarde 0"; all four
        ' arrays are read up to the bound of tsauve.
        For j = 0 To tsauve.Count() - 1
            EcritureFichierIni(tsauve(j).Text, "sauvegarde", "nom_sauvegarde " & CStr(j))
            EcritureFichierIni(tsauvelog(j).Text, "sauvegarde", "nom_logiciel_sauvegarde " & CStr(j))
            EcritureFichierIni(trestore(j).Text, "sauvegarde", "nom_restauration " & CStr(j))
            EcritureFichierIni(trestorelog(j).Text, "sauvegarde", "nom_logiciel_restauration " & CStr(j))
        Next j

        EcritureFichierIni(item_data_combo(qualite(0)), "Feuille_de_soins", "qualite")
        EcritureFichierIni(ModeleCerfa.Checked, "Feuille_de_soins", "Cerfa")
        ' Val keeps the leading number and gives 0 for text with none, so "12mm" is stored as 12
        ' and an empty box as 0.
        EcritureFichierIni(Val(xoff_feuille_soins.Text), "Feuille_de_soins", "xoff")
        EcritureFichierIni(Val(yoff_feuille_soins.Text), "Feuille_de_soins", "yoff")

        EcritureEtat("Ordonnance", 1)
        EcritureFichierIni(item_data_combo(zoom), "Ordonnance", "zoom")
        For j = 1 To 8
            ' Offsets 1 to 4 go to Ordonnance and 5 to 8 to Ordonnance_ald, with the key still
            ' numbered by j, so offset 5 is stored as X5 in Ordonnance_ald.
            EcritureFichierIni(Val(xoff(j).Text), If(j <= 4, "Ordonnance", "Ordonnance_ald"), "X" & CStr(j))
            EcritureFichierIni(Val(yoff(j).Text), If(j <= 4, "Ordonnance", "Ordonnance_ald"), "Y" & CStr(j))
        Next j
        EcritureFichierIni(cbChaqueImpression.Checked, "Ordonnance", "choixChaqueImpression")
        ' The stored count is the list position plus one: the first entry writes 1, and no
        ' selection (-1) writes 0.
        EcritureFichierIni(cbNbCar.SelectedIndex + 1, "Ordonnance", "NbCarAvantRecherche")
        EcritureFichierIni(tbAttente.Text, "Ordonnance", "TempsAttenteCaractere")
        EcritureFichierIni(_TBasOrdo_0.Text, "Ordonnance", "TexteBas0")
        EcritureFichierIni(_TBasOrdo_1.Text, "Ordonnance", "TexteBas1")

        ' State indexes pair with sections as Ordonnance 1, Courrier 2, etiquette 3 and Recette 4;
        ' index 0 of qualite belongs to the care sheet.
        EcritureEtat("Recette", 4)
        EcritureMarges("Recette", _marge_haut_4, _marge_bas_4, _marge_gauche_4, _marge_droite_4)
        EcritureEtat("Courrier", 2)
        EcritureMarges("Courrier", _marge_haut_2, _marge_bas_2, _marge_gauche_2, _marge_droite_2)
        EcritureEtat("etiquette", 3)
        EcritureMarges("etiquette", _marge_haut_3, _marge_bas_3, _marge_gauche_3, _marge_droite_3)
        EcritureFichierIni(Val(eti_hauteur.Text), "etiquette", "hauteur")
        EcritureFichierIni(Val(eti_largeur.Text), "etiquette", "largeur")

        EcritureFichierIni(Val(xoff_bon_traitant.Text), "traitant", "xoff")
        EcritureFichierIni(Val(yoff_bon_traitant.Text), "traitant", "yoff")
        EcritureFichierIni(Val(xoff_bon_transport.Text), "transport", "xoff")
        EcritureFichierIni(Val(yoff_bon_transport.Text), "transport", "yoff")

        ' Index 66 is neither written nor copied into bpref, so its values stay as they were;
        ' every other index also updates bpref, so it applies without rereading the file.
        For j = 0 To UBound(bpref)
            If j <> 66 Then
                EcritureFichierIni(c(j).Checked, "preference", "pref " & CStr(j))
                bpref(j) = c(j).Checked
            End If
        Next j
        ' Only the ini file gets these texts; vpref bounds the loop but is not updated here.
        For j = 0 To UBound(vpref)
            EcritureFichierIni(cc(j).Text, "preference", "prefcc " & CStr(j))
        Next j

        EcritureFichierIni(tbSAM.Text, "BCB", "SAMIgnores")
        EcritureFichierIni(CheckBox1.Checked, "ssv", "validation_ssv")
        EcritureFichierIni(num_com.Text, "ssv", "num_com")
        EcritureFichierIni(Val(ssv_delai_lot.Text), "ssv", "delai_lot")
        EcritureFichierIni(Val(ssv_nb_essai.Text), "ssv", "nb_essai")
        EcritureFichierIni(SSTraceRss.Checked, "ssv", "TraceRss")
        EcritureFichierIni(item_data_combo(CVitesse), "ssv", "Vitesse")

        For j = 1 To 10
            ' The search goes through nested containers, with names from _nom_logiciel_ext_1 to
            ' _10 and keys from "nom_logiciel n°1" to "nom_logiciel n°10".
            EcritureFichierIni(Controls.Find("_nom_logiciel_ext_" & j, True)(0).Text, "logiciel", "nom_logiciel n°" & j)
            EcritureFichierIni(Controls.Find("_chemin_logiciel_" & j, True)(0).Text, "logiciel", "chemin_logiciel n°" & j)
        Next j

        ' Comparing with Checked writes a Boolean, so an indeterminate box counts as False.
        EcritureFichierIni(multi_utilisateur.CheckState = CheckState.Checked, "reseau", "multi_utilisateur")
        EcritureFichierIni(WinSocket.CheckState = CheckState.Checked, "reseau", "socket")
        EcritureFichierIni(txt_time_out.Text, "reseau", "time_out")

        EcritureFichierIni(cbEPrescIntegre.Checked, "options", "activerEPrescription")
        EcritureFichierIni(CbTracesEPresc.Checked, "options", "tracesEPrescription")
        EcritureFichierIni(cbEnvoyerTracesEPresc.Checked, "options", "envoyerTracesEPrescription")
        EcritureFichierIni(ActiverDMP.Checked, "logiciel", "activationDMP")
        EcritureFichierIni(cbRechercheAutoDMP.Checked, "logiciel", "activationRechercheAutoDMP")
        EcritureFichierIni(cbDegrade.Checked, "logiciel", "degradeDefaut")
        EcritureFichierIni(Val(TKLoupe.Text), "Affichage", "KLoupe")
        EcritureFichierIni(CheckPSC.Checked, "logiciel", "PSC")

        ' Les options Sesam-Vitale, dans tcsoin.ini et fisisv32.ini où lec_teltarex_dat_para les lit.
        Teleservices.declare32.WritePrivateProfileString("options", "tiersPayantAMO", CStr(CInt(tpamo.CheckState)), tcecini)
        ' This is called only when one of the two buttons is checked, passing True for
        ' coordination and False for contract; with neither checked, the option is left as it was.
        If rbtpCoord.Checked Or rbtpContrat.Checked Then Interface_entree_librairie.setOptionTpAcs(rbtpCoord.Checked)
        ' One loop serves three radio groups of four, two and three buttons; only the checked
        ' button's index is written, so a group with none checked keeps its old key.
        For j = 0 To 3
            If Option1(j).Checked Then Teleservices.declare32.WritePrivateProfileString("options", "oprecu", CStr(j), tcecini)
            If j < 2 AndAlso optttx(j).Checked Then Teleservices.declare32.WritePrivateProfileString("options", "utittx", CStr(j), tcecini)
            If j < 3 AndAlso OptionsLancement(j).Checked Then Teleservices.declare32.WritePrivateProfileString("general", "appelAuto_Adr", CStr(j), tcecini)
        Next j
        Teleservices.declare32.WritePrivateProfileString("options", "printerrecu", List4.Text, tcecini)
        Teleservices.declare32.WritePrivateProfileString("options", "parcoursParDefaut", CStr(cbParcoursDefaut.SelectedIndex + 1), tcecini)
        Teleservices.declare32.WritePrivateProfileString("tableausuivitierspayants", "moisChargement", tb_moisTP.Text, tcecini)
        ' The phone and mail go under the practitioner's section named by cleidentfac.
        Teleservices.declare32.WritePrivateProfileString(cleidentfac, "telephone", TelTxt.Text, fisisv32ini)
        Teleservices.declare32.WritePrivateProfileString(cleidentfac, "mail", MailTxt.Text, fisisv32ini)
    End Sub

    ' Police, taille et qualité d'un état (listes d'indice Index).
    Private Sub EcritureEtat(ByVal Section As String, ByVal Index As Short)
        ' Writes police, taille and qualite in the report's section from the lists at Index; the
        ' two combo values go through item_data_combo.
        EcritureFichierIni(police(Index).Text, Section, "police")
        EcritureFichierIni(item_data_combo(taille(Index)), Section, "taille")
        EcritureFichierIni(item_data_combo(qualite(Index)), Section, "qualite")
    End Sub

    Private Sub EcritureMarges(ByVal Section As String, ByVal Haut As Control, ByVal Bas As Control, ByVal Gauche As Control, ByVal Droite As Control)
        EcritureFichierIni(Val(Haut.Text), Section, "MargeHaut")
        EcritureFichierIni(Val(Bas.Text), Section, "margebas")
        EcritureFichierIni(Val(Gauche.Text), Section, "margegauche")
        EcritureFichierIni(Val(Droite.Text), Section, "MargeDroitee")
    End Sub

End Class
