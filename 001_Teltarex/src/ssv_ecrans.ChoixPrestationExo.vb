Option Compare Text
Option Strict Off
Option Explicit On

Imports CTRLTeltarex.BasCommun
Imports CTRLTeltarex.BasBase
Imports ZenveLio
Imports CTRLTeltarex
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module ssv_ecrans

    '*******************************************************************************************
    'Objectif:   Positionne l'indicateur de calcul du prix final
    'In/Out:
    'Remarque:   appelé dans les procédures  : Cprestation_Click
    '*******************************************************************************************
    Public Sub maj_cprestation_Click(ByRef Index As Short, ByRef f As Object)

        ' While flg_selitem_click is set, the routine exits before anything else, so the form's
        ' buttons are not refreshed by maj_bouton_frm either.
        If flg_selitem_click = True Then
            Exit Sub
        End If

        Dim IndicePresta As Short
        Dim eval1 As Short
        Dim cb As System.Windows.Forms.ComboBox
        Dim flagCOX As Boolean = False

        ' Combo indexes start at 0 and facfse.prest starts at 1, so combo 0 maps to prest(1)
        ' before any skipping.
        IndicePresta = Index + 1
        ' renseigner la varaible  , interdire la visu en saisie auto sur le formulaire
        If flg_protection = False Then

            f.coeff(Index).Visible = False
            f.coeff(Index).Text = ""

            'Suppression du COEX associé

            If f.Name <> "frmnomenclature" Then
                f.cexo_tm(Index).Enabled = False
                f.cexo_tm(Index).selectedIndex = -1
            End If

            eval1 = -1
            cb = f.Cprestation(Index)


            ' Lines already taken by a numbered CCAM act are skipped. If prest(1) and prest(2) are
            ' such acts, combo 0 writes into prest(3).
            Do While facfse.prest(IndicePresta).prestaCCAM <> False And facfse.prest(IndicePresta).num_prestation > 0
                IndicePresta = IndicePresta + 1
            Loop

            eval1 = cb.SelectedIndex

            If (eval1 = -1) Then
                facfse.prest(IndicePresta).num_prestation = 0
            Else

                facfse.prest(IndicePresta).num_prestation = VB6.GetItemData(cb, cb.SelectedIndex)

                ' prestfac starts at 0 and stores the 1-based prest index of the line.
                saisiefse(0).prestfac(IndicePresta - 1) = IndicePresta

                If facfse.prest(IndicePresta).num_prestation = 0 Then
                    facfse.prest(IndicePresta).presta_Renamed = ""
                Else
                    facfse.prest(IndicePresta).presta_Renamed = cb.Text
                End If

                facfse.prest(IndicePresta).quantite = CSng("1")

            End If

            NDecSP1 = IndicePresta

            SP_NdecSais = NDecSP1

            If NDecSP1 > 0 Then
                saisiefse(0).prestasaisie = Str(NDecSP1)
            Else
                saisiefse(0).prestasaisie = ""
            End If


            ' ReDim Preserve keeps the existing entries up to the new bound. Choosing a lower line
            ' shrinks both arrays and drops the entries above it.
            ReDim Preserve DecSP1(NDecSP1)


            ReDim Preserve SP_TdecSais(NDecSP1)


            ' The COX name is noted before the reload steps so the line can be set back to COX
            ' afterwards, priced at today's COE reference rate.
            If facfse.prest(IndicePresta).presta_Renamed = "COX" Then
                flagCOX = True
            End If

            If IndicePresta - 1 <= NDecSP1 Then
                facfse.prest(IndicePresta).prestaCCAM = False
                chargePrestation(IndicePresta, IndicePresta - 1)
                ' A freshly chosen act starts with the paid amount equal to the unit price, the
                ' AMO base equal to the base, and no complementary refund.
                facfse.prest(IndicePresta).montantpaye = facfse.prest(IndicePresta).prixunitaire
                facfse.prest(IndicePresta).baserembthAMO = facfse.prest(IndicePresta).baseremb
                facfse.prest(IndicePresta).rembcomp = 0.0
                ' 231102 ---> modif pour résoudre le pb d'affichage des champs de saisie dans le cas d'une FSE multidiscontinu
                SP_TdecSais(IndicePresta - 1) = DecSP1(IndicePresta - 1)
            End If

            chg_det_fds(0)

            gereTopParcours()

            If flagCOX = True Then 'Ajout du forfait C0/C2 si besoin

                facfse.prest(IndicePresta).presta_Renamed = "COX"
                facfse.prest(IndicePresta).prixunitaire = interface_entree_tarifs.getTarifReference("COE", Date.Now)
                facfse.prest(IndicePresta).baseremb = facfse.prest(IndicePresta).prixunitaire
                facfse.prest(IndicePresta).montantpaye = facfse.prest(IndicePresta).prixunitaire
                facfse.prest(IndicePresta).baserembthAMO = facfse.prest(IndicePresta).baseremb

            End If

            'Recalcul du total
            recalculMontantsFse((True), True, facfse.ident.regime_accident_de_travail = "08")

            DET_ChargementTravail("", -1, -1)

            ' Act 500 takes its coefficient rule from the specialty's NGAP list. The box is shown
            ' only when the first matching act allows a coefficient.
            If facfse.prest(IndicePresta).num_prestation = 500 Then

                Dim acte As List(Of interface_entree_tarifs.tPrixActe) = interface_entree_tarifs.getListeActesNGAPSpecialite(saisiefse(0).executantligne.specia, False, facfse.prest(IndicePresta).presta_Renamed, False)

                If acte.Count > 0 Then

                    If acte(0).coef_autorise Then
                        f.coeff(Index).Visible = True
                        f.coeff(Index).ForeColor = ColorTranslator.FromOle(&H0)
                    End If

                End If


            Else

                'Verif si la prestation a un coéf
                Call SelEnrTb(facfse.prest(IndicePresta).num_prestation, PrestationNgap, IdErreurSelEnrTbMessageEtEnr0, "")

                ' A coeff value above 0 shows the coefficient box. A value of 2 also pre-fills it
                ' with the "min" field.
                If PrestationNgap.Fields("coeff").Value > 0 Then
                    f.coeff(Index).Visible = True
                    f.coeff(Index).ForeColor = ColorTranslator.FromOle(&H0)
                    If PrestationNgap.Fields("coeff").Value = 2 Then
                        f.coeff(Index).Text = PrestationNgap.Fields("min").Value
                    End If
                End If

            End If

        End If

        f.maj_bouton_frm()

    End Sub

    '*******************************************************************************************
    'Objectif:   Positionne l'indicateur de calcul du prix final
    'In/Out:
    'Remarque:   appelé dans les procédures  : montant_KeyUp
    '*******************************************************************************************
    Public Sub maj_montant_KeyUp(ByRef f As Object, ByRef Index As Short, ByRef KeyCode As Short)
        Dim Saisie_unitaire As Boolean
        Dim Saisie_totale As Boolean
        Dim chaine_saisie As String

        ' KeyCode 0 counts as a unit-price entry. Any key also triggers when the text already
        ' holds "€", and Enter triggers when it does not.
        Saisie_unitaire = KeyCode = 0
        chaine_saisie = "€"


        Saisie_totale = InStr(1, f.montant(Index).Text, chaine_saisie, CompareMethod.Text) > 0
        If ((Saisie_unitaire = True) _
                    Or (Saisie_totale = True) _
                    Or (KeyCode = System.Windows.Forms.Keys.Enter _
                        And InStr(1, f.montant(Index).Text, "€", CompareMethod.Text) = 0)) Then
            prix_keyup_droite(f.montant(Index), KeyCode, iOffSetCCAM, Nothing)

            Select Case Index
                ' Only boxes 0 to 10 are stored, into prest(1) to prest(11). Other indexes still
                ' recompute totals.
                Case 0 To 10
                    ' The centimes result is divided by 100, so 2500 is stored as 25.
                    facfse.prest(Index + 1).montantpaye = CDbl(CStr(BasCommun.centimes(f.montant(Index).text) / 100))
            End Select


            gereTopParcours()

            recalculMontantsFse((True), True, facfse.ident.regime_accident_de_travail = "08")


            f.maj_bouton_frm()
        End If


    End Sub
    ''' <summary>
    ''' Returns True only when the chosen practitioner's record yields a CPS identifier and a
    ''' specialty code. If no practitioner is chosen or no record is found, it returns False with no
    ''' message.
    ''' </summary>
    Public Function Active_mode_desynchro(ByRef bFlgCPE As Boolean) As Boolean


        Dim fAccord As Boolean
        Dim iresponse As MsgBoxResult
        Dim num_medecin_tampon As Integer
        Dim tb As DAO.Recordset

        fAccord = False


        If Not bFlgCPE Then
            tampon(0) = "medecin_base"
            frmsituation.ShowDialog()
        Else
            iresponse = MsgBox("Confirmez-vous la création d'une FSE désynchronisée pour le PS " & bascombo.affiche_nom_medecin(Medecin.nom, Medecin.prenom, Medecin.situation), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            ' tampon(1) is set only on Yes. With No, the function returns False.
            If iresponse = MsgBoxResult.Yes Then
                tampon(1) = Medecin.NumMedecin
            End If
        End If

        'recherche du numéro médecin associé
        If tampon(1) <> "" Then

            ' Under Option Strict Off, non-numeric text in tampon(1) makes this conversion throw.
            num_medecin_tampon = tampon(1)

            tb = basSQL.SqlSelect(db_com, "medecin_base", "where num = " & num_medecin_tampon, "", "", "", "", 0, False)
            If (tb.RecordCount > 0) Then

                DecompCarteCpsMedecin(tb.Fields("carte_cps").Value, Medecin_desynchro)


                ' verif si assez d'info
                With Medecin_desynchro
                    If .num_identification_ps <> "" Then
                        .caisse_PS = tb.Fields("caisse_PS").Value
                        .condition_exercice = tb.Fields("exercice").Value
                        .NumMedDesynchro = tb.Fields("num").Value
                        If .num_identification_ps_remplacant <> "" Then
                            .nom_remplacant = tb.Fields("nom").Value
                            .prenom_remplacant = tb.Fields("prenom").Value
                            ' A replacement identifier on the card records the replacement's name
                            ' and sets the signature indicator to 2.
                            .indicateur_signature = 2
                        End If
                        If Medecin_desynchro.code_specialite <> "" Then
                            fAccord = True
                        Else
                            MsgBox("Impossible de créer une FSE désynchronisé pour ce médecin, données CPS incomplètes !", MsgBoxStyle.Critical)
                        End If
                    Else
                        MsgBox("Impossible de créer une FSE désynchronisé pour ce médecin, données CPS incomplètes !", MsgBoxStyle.Critical)
                    End If
                End With
            End If

            ' The recordset is closed whether or not a record was found.
            tb.Close()

        End If

        Active_mode_desynchro = fAccord

    End Function
    '*******************************************************************************************
    'Objectif:   Valorisation de la variable num_code_qualificatif contenant le code de
    '            la spécialité recherchée dans NGAPR
    'In/Out:
    'Remarque:   appelé dans les procédures de  : cqualificatif_Click
    '*******************************************************************************************
    Public Sub maj_cqualificatif_click(ByRef f As Object)

        '----- cette instruction if verifie que l'on n'est pas entrain de passer volontairement
        '----- pour effectuer des traitements lors de l'affichage
        '----- quand on reste sur le meme menu, par ex aprés validation du choix medic
        If (flg_maj_ecran = False) And (f.cqualificatif.selectedIndex > -1) Then
            num_code_qualificatif = VB6.GetItemData(f.cqualificatif, f.cqualificatif.selectedIndex)

            '--- recherche de la chaine de la specialité que l'on utilisera dans la fse
            Call SelEnrTb(num_code_qualificatif, PrestationNgap, IdErreurSelEnrTbMessageEtEnr0, "")
            Dim qual_temp As String = LTrim(PrestationNgap.Fields("nom").Value)
            facfse.prest(1).qualifdep = qual_temp


            '----- faire appel aux procédures de calcul du tarif
            recalculMontantsFse((False), False, facfse.ident.regime_accident_de_travail = "08")

            If f.Name = "frmnomenclature" Then
                f.maj_bouton_frm()
            End If
        End If

    End Sub
    '*******************************************************************************************
    'Objectif:   Fonction de retour de la date d'application du forfait : avant ou aprés
    'In/Out:
    'Remarque:   appelé dans les procédures   ; croix_assiette_MouseDown
    '*******************************************************************************************
    Public Function calcul_date_av_ap(ByRef tb As DAO.Recordset, ByRef s As String, ByRef Sdate As String) As Object
        ' On the nomenclature screen, today's date replaces the given date. Sdate is ByRef, so the
        ' caller's variable changes too.
        If flg_frm_nomenclature = True Then
            Sdate = sDateJour
        End If
        ' An empty date or "??/??/????" reads the "_ap" column. For s = "tarif", a date before
        ' date_ssv reads "tarif_av", otherwise "tarif_ap".
        If Sdate <> "" And Sdate <> "??/??/????" Then
            If CDate(Sdate) < tb.Fields("date_ssv").Value Then
                Return tb.Fields(s & "_av").Value
            Else
                Return tb.Fields(s & "_ap").Value
            End If
        Else
            Return tb.Fields(s & "_ap").Value
        End If
    End Function

    ''' <summary>
    ''' Initialise la liste des qualifcatifs
    ''' </summary>
    Public Sub init_cexo(ByRef CExo As System.Windows.Forms.ComboBox)

        ' chargement du tableau en mémoire


        Dim tabChoix As List(Of structures_publiques_fse.choixDetail) = Interface_entree_librairie.getListeChoixNgap(20)
        Dim inum As Integer

        CExo.Items.Clear()

        For inum = 0 To tabChoix.Count - 1
            ' Each entry shows "label(code)" and carries the code as its item data.
            CExo.Items.Add(New VB6.ListBoxItem(tabChoix(inum).libelle & "(" & tabChoix(inum).code & ")", tabChoix(inum).code))
        Next


    End Sub

    '*****************stocke code condition exo tm saisi ou indiqué par utilis*************
    'Entréée   : 1.IndicePresta -> Numéro de la prestation qui prend en compte le montant saisi
    '                àAjuster dans les cas des COE "modificateurs" ne figurant pas sur la feuille
    '            2.sCodeSaisi -> contient le code condition tm saisi par l'utilisateur
    Public Function ctrl_exo(ByRef IndicePresta As Short, sCodeSaisi As String) As Boolean

        Dim cod_tmF As Short

        ' When the sheet has an ADR, codes 5, 6 and 8 are refused before any field is changed.
        If facfse.ident.avecAdr = True Then
            If sCodeSaisi = "5" Or sCodeSaisi = "6" Or sCodeSaisi = "8" Then
                ctrl_exo = False
                GoTo sortir
            End If
        End If

        If IsNumeric(sCodeSaisi) Then
            ' Code "4" only sets the ALD flag and leaves the justification code as it was.
            If sCodeSaisi = "4" Then
                facfse.prest(IndicePresta).ald = "O"
            Else
                If facfse.prest(IndicePresta).prestaCCAM = True Then
                    facfse.wprestCCAM(getNumActeCCAM(IndicePresta)).wcodjustifccam = CShort(sCodeSaisi)
                Else
                    facfse.wprest(IndicePresta).wcodjustif = CShort(sCodeSaisi)
                End If
                facfse.prest(IndicePresta).ald = "N"
            End If
        Else

            facfse.prest(IndicePresta).ald = "N"

            ' Among non-numeric codes, only "R" maps to 999. Any other code clears the
            ' justification to 0.
            If sCodeSaisi = "R" Then
                cod_tmF = 999
            Else
                cod_tmF = 0
            End If

            If facfse.prest(IndicePresta).prestaCCAM = True Then
                ' CCAM lines keep the code as text, while NGAP lines keep it as a number.
                facfse.wprestCCAM(getNumActeCCAM(IndicePresta)).wcodjustifccam = CStr(cod_tmF)
            Else
                facfse.wprest(IndicePresta).wcodjustif = cod_tmF
            End If

        End If

        'verif si présence Adr dans feuille de soins, pb de mémorisation du code tm 

        If facfse.prest(IndicePresta).prestaCCAM = True Then
            CalculBaseTauxRembW_140_CCAM(IndicePresta, saisiefse(0).datesaisie)
        Else
            CalculBaseTauxRembW_140_NGAP(IndicePresta, indc, IndicePresta - 1)
        End If

        ' modif du 310702 pour tenir cpte des exo dans la fonction validerdetail()
        validerDetail(saisiefse(0).datesaisie, saisiefse(0).lieuexec = 0, saisiefse(0).lieuexercice, saisiefse(0).identreseau, infosExecutant, -1)

        ' ajout du 150703 pour rafraichir les montants en cas de tiers payant
        recalculMontantsFse((True), True, facfse.ident.regime_accident_de_travail = "08")
        ctrl_exo = True

sortir:
    End Function
End Module
