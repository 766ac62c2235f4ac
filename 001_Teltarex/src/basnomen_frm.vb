' Shared state and helpers for the nomenclature screen used by several forms, which are told apart
' by f1.Name (frmNomenCCAM, frmfse and others). init_ecran_nomen resets the state, fills the
' combos, decodes a starting Nomen record and then calls maj_ecran_nomen. maj_ecran_nomen decodes
' the selected nomenclature, rebuilds the CCAM grid, runs the NGAP and CCAM checks into
' remarqueCCAM and refreshes the indemnities and buttons. protect and flg_maj_ecran_nomen stay
' True for the whole refresh. Option Compare Text makes every string comparison here
' case-insensitive, including the form-name tests and the "MU" test.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports DAO
Imports Teleservices.BaseUtil
Imports Teltarex.BasCommun
Imports Teltarex.ssv_ecrans
Imports Teltarex.basnomen
Imports Teltarex.BasFacturation
Imports ZenveLio
Imports Teltarex.Systeme
Imports CTRLTeltarexDotnet
Imports CTRLTeltarex
Imports Teltarex.bascommun_frm

Partial Module basnomen_frm

    Public n_data As Integer 'contient l'indice du code NGAP ou CCAM à mettre à jour.
    Public rSRTRef As DAO.Recordset

    ''' <summary>
    ''' Set True by both screen routines; only maj_ecran_nomen's last line clears it, so
    ''' init_ecran_nomen's setting ends when its closing refresh ends.
    ''' </summary>
    Public protect As Boolean
    Public lost_focus As Boolean
    Public i_col_current As Short
    Public i_row_current As Short
    Public index_prestation As Short
    Public n_prestation As Integer
    ''' <summary>
    ''' When either flag is True, maj_ecran_nomen neither reloads nor decodes record n_data and does
    ''' not reselect it in the combos.
    ''' </summary>
    Public flg_modif As Boolean
    Public flg_ajout As Boolean

    Public actes_select() As String
    Public sCodeAssociation As String
    Public i_num_presta_idf As Short
    Public Const index_option_id As Short = 0
    Public Const index_option_ik As Short = 1

    ''' <summary>
    ''' Column indexes of the CCAM grid, 0 to 28; each lib_col_ constant below has the id_col_
    ''' constant of the same suffix.
    ''' </summary>
    Public Const id_col_acte As Short = 0
    Public Const id_col_montant As Short = 1
    Public Const id_col_taux As Short = 2
    Public Const id_col_rbmt As Short = 3
    Public Const id_col_AMC As Short = 4
    Public Const id_col_prix As Short = 5
    Public Const id_col_activite As Short = 6
    Public Const id_col_regroupe As Short = 7
    Public Const id_col_ext_docu As Short = 8
    Public Const id_col_phase As Short = 9
    Public Const id_col_modif1 As Short = 10
    Public Const id_col_modif2 As Short = 11
    Public Const id_col_modif3 As Short = 12
    Public Const id_col_modif4 As Short = 13
    Public Const id_col_asso As Short = 14
    Public Const id_col_rbmt_except As Short = 15
    Public Const id_col_supp As Short = 16
    Public Const id_col_supp_val As Short = 17
    Public Const id_col_seuil As Short = 18
    Public Const id_col_dent As Short = 19
    Public Const id_col_exo_fact As Short = 20
    Public Const id_col_ngap As Short = 21
    Public Const id_col_prix_dom As Short = 22

    Public Const id_col_regle_tarif As Short = 23
    Public Const id_col_forfait_modif As Short = 24
    Public Const id_col_taux_modif As Short = 25
    Public Const id_col_forfait_BR As Short = 26
    Public Const id_col_taux_BR As Short = 27
    Public Const id_col_new_regroupe As Short = 28

    Public Const lib_col_acte As String = "Acte"
    Public Const lib_col_montant As String = "Montant"
    Public Const lib_col_taux As String = "Taux"
    Public Const lib_col_rbmt As String = "Rbmt SS"
    Public Const lib_col_AMC As String = " AMC "
    Public Const lib_col_prix As String = "Prix"
    Public Const lib_col_activite As String = "Activ."
    Public Const lib_col_regroupe As String = "Regroup"
    Public Const lib_col_ext_docu As String = "ExtD"
    Public Const lib_col_phase As String = "Phase"
    Public Const lib_col_modif1 As String = "Modif1"
    Public Const lib_col_modif2 As String = "Modif2"
    Public Const lib_col_modif3 As String = "Modif3"
    Public Const lib_col_modif4 As String = "Modif4"
    Public Const lib_col_asso As String = "Asso"
    Public Const lib_col_rbmt_except As String = "Except"
    Public Const lib_col_supp As String = "Supp"
    Public Const lib_col_supp_val As String = "Val"
    Public Const lib_col_seuil As String = "Seuil"
    Public Const lib_col_dent As String = "Dent"
    Public Const lib_col_exo_fact As String = "ExoF"
    Public Const lib_col_prix_dom As String = "Pu Dom"

    Public Const lib_col_regle_tarif As String = "Regle"
    Public Const lib_col_forfait_modif As String = "Forf.M"
    Public Const lib_col_taux_modif As String = "Taux.M"
    Public Const lib_col_forfait_BR As String = "Forf.BR"
    Public Const lib_col_taux_BR As String = "Taux.BR"

    Public Const lib_col_new_regroupe As String = "N Regr."

    ''' <summary>
    ''' Eighteen comma-separated 0/1 values: seventeen 1s and a final 0.
    ''' </summary>
    Public Const sAfficheCols As String = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,0"

    ''' <summary>
    ''' OLE colour values; marron_clair is turned into a colour with ColorTranslator.FromOle.
    ''' </summary>
    Public Const ColorForcePonctuel As Integer = 16746632
    Public Const ColorForcePermanent As Integer = 65280
    Public Const marron_clair As Integer = 128
    Public iTotalRow As Short
    Public iNGAP1Row As Short

    Public Const id_forcage_permanent As Short = 1
    Public Const id_forcage_ponctuel As Short = 2
    Public Const sLibForcageActe As String = "code acte"
    Public Const sLibForcageTaux As String = "taux applicable"
    Public Const sLibForcageBR As String = "base de remboursement AMO"
    Public Const sLibForcagePrix As String = "prix unitaire"
    Public Const sLibForcageRegroupe As String = "code regroupement"
    Public Const sLibForcageJustif As String = "code justicatif"
    Public Const sLibForcageSeuil As String = "seuil du ticket modérateur"
    Public Const sLibForcageExtDocu As String = "code extension documentaire"
    Public Const sLibForcagePhase As String = "code phase"
    Public Const sLibForcageActivite As String = "code activité"
    Public Const sLibForcageDent As String = "numéro de dent"
    Public Const sLibForcageModif As String = "code modificateur "
    Public Const sLibForcageRbmtExcept As String = "code remboursement exceptionnel"
    Public Const sLibForcageSupplement As String = "supplément de charge en cabinet"
    Public Const sLibForcageAssociation As String = "code association"
    Public Const sLibForcagePuDOM As String = "majoration DOM du prix unitaire"
    Public Const sLibForcageRegle As String = "coefficient pour une association non prévue"
    Public Const sLibForcageForfaitModif As String = "forfait associé à un modificateur"
    Public Const sLibForcageTauxModif As String = "Taux associé à un modificateur"
    Public Const sLibForcageForfaitBR As String = "à appliquer sur la base de remboursement pour les PS non conventionnés"
    Public Const sLibForcageTauxBR As String = "de réduction à appliquer sur la base de remboursement pour les PS non conventionnés"
    Public Const sLibForcageNewRegroupe As String = "nouveau code regroupement"
    Public Const sLibForcageDelRegroupe As String = "annulation code regroupement"

    Public detail_acte As T_details
    Public force_seuil_TM_ref As Boolean
    Public SeuilTm As String
    Public flg_maj_ecran_nomen As Boolean

    Public Const index_BR_SECU As Short = 1
    Public Const index_BR_FSE As Short = 2
    Public Const index_BR_AMO As Short = 3

    ''' <summary>
    ''' Declared with upper bound 2, so the array has three elements, indexes 0 to 2.
    ''' </summary>
    Public i_num_presta_ik(2) As Short

    ''' <summary>
    ''' Selects record indexValeur of PrestationNgap and returns its nom with leading blanks
    ''' removed; "MU" is returned as "U".
    ''' </summary>
    Function getValeurQualificatif(ByVal indexValeur As Integer) As String
        SelEnrTb(indexValeur, BasCommun.PrestationNgap, IdErreurSelEnrTbMessageEtEnr0, "")
        getValeurQualificatif = LTrim(BasCommun.PrestationNgap.Fields("nom").Value)
        If getValeurQualificatif = "MU" Then
            getValeurQualificatif = "U"
        End If
    End Function

    ''' <summary>
    ''' Returns the num of the qualifier record whose trimmed nom equals the argument, not its
    ''' position. For example, a match on the record with num 203 returns 203. It returns 0 when
    ''' nothing matches.
    ''' </summary>
    Function getIndexQualificatif(ByVal val_qualificatif As String) As Integer
        Dim index As Integer
        Dim z As String

        ' Index on num, then seek the first record with num >= 200; only records up to num 210 are
        ' compared.
        IndexEnr(BasCommun.PrestationNgap, "num")
        SeekEnr(BasCommun.PrestationNgap, ">=", 200)
        index = 1
        ' The scan stops at end of table, when the seek found nothing (NoMatch), or when num
        ' passes 210. Each of those cases falls through to the 0 result.
        Do Until BasCommun.PrestationNgap.EOF Or BasCommun.PrestationNgap.NoMatch
            If BasCommun.PrestationNgap.Fields("num").Value > 210 Then Exit Do
            z = BasCommun.PrestationNgap.Fields("nom").Value
            If Trim(z) = val_qualificatif Then
                getIndexQualificatif = BasCommun.PrestationNgap.Fields("num").Value
                Exit Function
            Else
                index = index + 1
                BasCommun.PrestationNgap.MoveNext()
            End If
        Loop

        getIndexQualificatif = 0
    End Function

    Function getIndexComplement(ByVal val_complement As String) As Integer

        ' Looks up by exact nom: "U" is searched as is, any other code with a leading space. This
        ' matches the LTrim in getValeurQualificatif. val_complement is ByVal, so the caller's
        ' string is not changed.
        IndexEnr(BasCommun.PrestationNgap, "nom")
        If val_complement = "U" Then
        Else
            val_complement = " " & val_complement
        End If
        If SeekEnr(BasCommun.PrestationNgap, "=", val_complement) Then
            getIndexComplement = BasCommun.PrestationNgap.Fields("num").Value
        Else
            getIndexComplement = 0
        End If
    End Function

    Sub maj_ecran_nomen(ByRef f1 As Object)
        Dim z As String = ""
        Dim LremarqueCCAM As String = ""
        Dim LremarqueNGAP As String = ""


        protect = True

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        flg_maj_ecran_nomen = True
        ' Grid repainting is off until the rebuild is complete and is switched back on near the
        ' end.
        f1.GridCCAM.Redraw = False
        ' Only for n_data above 1 and outside modification: reloads that Nomen record and decodes
        ' its detail field. With n_data 0 or 1, what was decoded before stays in place.
        If n_data > 1 And flg_modif = False Then
            SelEnrTb(n_data, BasCommun.Nomen, IdErreurSelEnrTbMessageEtEnr0, "")
            SSV_ecrans.DecompNomenFse(BasCommun.Nomen.Fields("detail").Value, True, False, False, True, False, False)
        End If

        ' Only frmfse keeps the current protection state; every other form clears it before the
        ' frmconsult test below reads it.
        If f1.Name <> "frmfse" Then SSV_ecrans.flg_protection = False

        If n_data > 0 And flg_ajout = False And f1.Name = "frmNomenCCAM" And flg_modif = False Then
            bascombo.SelItem(n_data, f1.cnom, -1)
            ' bBloc is True only while frmconsult's CCAM combo is set to the same record, when
            ' that screen is unprotected and its SSccam box is checked.
            If Not SSV_ecrans.flg_protection And frmconsult.SSccam.Checked Then
                bBloc = True
                bascombo.SelItem(n_data, frmconsult.cnomenCCAM, -1)
                bBloc = False
            End If
        End If

        ' frmfse shows the name held in nom_nomenclature; other forms copy the selected combo
        ' text.
        If f1.Name = "frmfse" Then
            f1.tnom.text = nom_nomenclature
        Else
            f1.tnom.text = f1.cnom.text
        End If

        init_grid_CCAM(f1)

        ' The checks run only for categories that have prestations: index 1 for NGAP, index 2 for
        ' CCAM. Each non-empty result gets its heading.
        If nb_presta(1) > 0 Then LremarqueNGAP = CtrlNomenNGAP(f1, False)

        If LremarqueNGAP <> "" Then LremarqueNGAP = "NGAP : " & BasChaine.CrLf & LremarqueNGAP

        If nb_presta(2) > 0 Then LremarqueCCAM = CtrlNomenCCAM(f1)
        If LremarqueCCAM <> "" Then LremarqueCCAM = "CCAM : " & BasChaine.CrLf & LremarqueCCAM
        ' The two blocks are always joined by a line break. With only CCAM remarks, z therefore
        ' starts with an empty line.
        z = LremarqueNGAP & BasChaine.CrLf & LremarqueCCAM
        If LremarqueNGAP <> "" Or LremarqueCCAM <> "" Then
            f1.remarqueCCAM.Visible = True
            f1.remarqueCCAM.text = z
        Else
            f1.remarqueCCAM.Visible = False
            f1.remarqueCCAM.text = ""
        End If
        ' flg_maj_ecran is True only while the qualifier combo is set from the first prestation's
        ' qualifdep. A qualifier with no match gives index 0.
        flg_maj_ecran = True
        bascombo.SelItem(getIndexQualificatif(Strfse.facfse.prest(1).qualifdep), f1.cqualificatif, 0)
        flg_maj_ecran = False

        gereTopParcours()

        b_flag = True
        b_flag = False

        ' The grid is filled only after init_grid_CCAM and the checks. The indemnities and buttons
        ' are refreshed after it.
        maj_grid_CCAM(f1)

        Maj_LIndemnites(f1)

        maj_bouton_nomen(f1)

        f1.GridCCAM.Redraw = True

        ' Pending window messages are processed while protect and flg_maj_ecran_nomen are still
        ' True. Handlers they trigger therefore still see the refresh as in progress.
        System.Windows.Forms.Application.DoEvents()

        flg_maj_ecran_nomen = False

        Cursor.Current = System.Windows.Forms.Cursors.Default

        protect = False

    End Sub

    Sub init_ecran_nomen(ByRef f1 As Object)
        Dim i As Short
        Dim num_tnom As String = ""

        protect = True
        ' Outside frmfse this starts from a clean state: no modification, no addition, n_data 0.
        If f1.Name <> "frmfse" Then
            flg_modif = False
            flg_ajout = False
            n_data = 0
        End If

        init_grid_CCAM(f1)

        If f1.Name = "frmNomenCCAM" Then
            f1.cnom.items.Clear()

            ' Rebuilds the form's nomenclature list after clearing it.
            InitCNomen(f1.cnom, True, True, False)
            If Not SSV_ecrans.flg_protection And frmconsult.SSccam.Checked Then
                ' The selected index of frmconsult's combo is kept across the clear and refill,
                ' and bBloc is True during the restore.
                i = frmconsult.cnomenCCAM.SelectedIndex
                frmconsult.cnomenCCAM.Items.Clear()
                InitCNomen(frmconsult.cnomenCCAM, True, True, False)
                BasCommun.bBloc = True
                frmconsult.cnomenCCAM.SelectedIndex = i
                BasCommun.bBloc = False
            End If

            InitCNomen(f1.cnomenclature, False, True, False)
            ' The second list is filled with different options and left with no selection.
            f1.cnomenclature.selectedindex = -1
        End If

        init_qualificatif(f1.cqualificatif, Nothing)
        init_cexo(f1.cexo_tmCCAM)
        f1.remarqueCCAM.text = ""
        InitCComp(f1)
        maj_bouton_nomen(f1)

        f1.LInfos.text = ""

        ' Only non-FSE forms get the frame colour and the default nomenclature number shown in
        ' TNomenDef.
        If f1.Name <> "frmfse" Then
            f1.FrExo.ForeColor = System.Drawing.ColorTranslator.FromOle(marron_clair)
            NumDefNomen(True, num_tnom)
            f1.TNomenDef.text = num_tnom
        End If

        sNomenNgapSelect = ""
        flg_ajout = False
        ' -1 means no prestation is current; the selected NGAP nomenclature text is also emptied.
        index_prestation = -1
        If f1.Name = "frmNomenCCAM" Then
            ' On frmNomenCCAM, record 0 of Nomen is decoded. maj_ecran_nomen then runs with n_data
            ' 0, which fails both its > 1 reload test and its > 0 combo test, so this decoded
            ' content is what it displays.
            SelEnrTb(0, BasCommun.Nomen, IdErreurSelEnrTbMessageEtEnr0, "")
            DecompNomenFse(BasCommun.Nomen.Fields("detail").Value, True, False, False, True, False, False)
        End If

        maj_ecran_nomen(f1)
        ' The refresh may have shown check remarks; they are emptied and hidden so the freshly
        ' initialised screen opens without them.
        f1.remarqueCCAM.text = ""
        f1.remarqueCCAM.Visible = False

    End Sub
End Module
