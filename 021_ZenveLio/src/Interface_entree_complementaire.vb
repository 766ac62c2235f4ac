' Handles the complementary (AMC) part of an invoice through several paths: it checks and starts
' the STS tariff engine, applies manual AMC overrides to invoice prestations, and spreads edited
' engine results back into the invoice. It also adds, edits and deletes rows of the mutuelles4
' table, and copies complementary parameter structures. Every routine works on shared module-level
' state rather than on its own data, chiefly facfse, saisiefse, STS_Resultats, bdd and rs, so
' results depend on what earlier calls left there. recalculerComplementaire fixes its own call
' order: it sets the tiers payant flag, clears and saves AMC overrides, then runs the engine.
Option Compare Text
Option Explicit On

Imports System.Windows.Forms
Imports Teleservices.structures_publiques_cartevitale

Namespace ZenveLio
Public Module Interface_entree_complementaire


#Region "STS"

    ''' <summary>
    ''' Passes every argument unchanged to moduleValidationParametres and returns its result as is.
    ''' </summary>
    Public Function valider_parametres_complementaires_manuels(ByVal gestionUnique As Boolean,
                                                        ByVal en_CMU As Boolean,
                                                        ByVal en_AME As Boolean,
                                                        ByVal acteEnSerie As Boolean,
                                                        ByVal dreSsFse As Boolean,
                                                        ByVal parametresComplementaire As parametresComplementaireStructure) As retour_valider_parametres_complementaires_manuels_str

        Return moduleValidationParametres.valider_parametres_complementaires_manuels(gestionUnique,
                                                        en_CMU,
                                                        en_AME,
                                                        acteEnSerie,
                                                        dreSsFse,
                                                        parametresComplementaire)


    End Function

    ''' <summary>
    ''' Returns True when the STS engine was run, and also when a message box has stopped the
    ''' process. It returns False only when the STS engine is off, AMC tiers payant is "O", at least
    ''' one act has been counted and a beneficiary is selected.
    ''' </summary>
    Public Function definitionPartComplementaireSTS() As Boolean
        'En sortie de cette fonction, le tableau facfse est défini à partir du moteur de tarification sts
        ' Si on revient false : le bouton de tarification n'est pas appelé

        If utilisationSTS Then
            ' These locals only carry literal values into STS_Tarification: True, 0 and True.
            ' Other callers pass STS_DernierNoPresta where 0 is passed here.
            Dim appel_dremultiple1 As Boolean = True
            Dim appel_dremultiple2 As Integer
            Dim appel_dremultiple3 As Boolean
            appel_dremultiple2 = 0
            appel_dremultiple3 = True
            STS_Tarification(appel_dremultiple1, STS_DernierMotifAppel, appel_dremultiple2, appel_dremultiple3)

            Return True
        Else

            'Dans le cadre d'une aide à la tarification, impossible d'utiliser l'AxiPrix si le tiers payant n'est pas activé
            If facfse.ident.tpcomp <> "O" Then
                MsgBox("La facture est hors tiers payant AMC : aucune tarification complémentaire n'est effectuée.", MsgBoxStyle.Exclamation)
                Return True
            End If

            Dim recalcul As Boolean

            recalcul = False
            ' nombrefse is tested right after calcul_nombre_fse(False), so the count has to be
            ' computed before the test.
            Call calcul_nombre_fse(recalcul)
            If nombrefse = 0 Then
                MsgBox("Vous devez saisir au moins un acte avant d'appeler l'assistance à la tarification de la part complémentaire.", MsgBoxStyle.Exclamation)
                Return True
            End If
            ' A benec of 0 is taken to mean no card was read and no patient was chosen.
            If benec = 0 Then
                MsgBox("Vous devez lire une carte Vitale ou choisir un patient avant d'appeler l'assistance à la tarification de la part complémentaire.", MsgBoxStyle.Exclamation)
                Return True
            End If

            ' Reaching this point means all three preconditions hold.
            Return False
        End If

    End Function

    ''' <summary>
    ''' Converts a screen line and an act position on that line into a facfse.prest index through
    ''' saisiefse(ligne).prestfac(index_acte_sur_ligne). It sets that prestation's complementary
    ''' refund to valeur, marks it as forced, and registers the override.
    ''' </summary>
    Public Sub ajouteForcageAMC(ByVal ligne As Short, ByVal index_acte_sur_ligne As Short, ByVal valeur As Double)

        ' The count goes back to 0 and the array is resized to one element before
        ' AjouterForcageAMC runs, so earlier overrides on this prestation are dropped first.
        facfse.prest(saisiefse(ligne).prestfac(index_acte_sur_ligne)).nbforcageAMC = 0
        ReDim Preserve facfse.prest(saisiefse(ligne).prestfac(index_acte_sur_ligne)).forcageAMC(facfse.prest(saisiefse(ligne).prestfac(index_acte_sur_ligne)).nbforcageAMC)

        facfse.prest(saisiefse(ligne).prestfac(index_acte_sur_ligne)).rembcomp = valeur
        facfse.prest(saisiefse(ligne).prestfac(index_acte_sur_ligne)).rembcompforce = True
        ZenveLio.Interface_entree_generale_librairie.Log("forcage amc presta = " & CStr(index_acte_sur_ligne) & " valeur = " & CStr(valeur))

        ' The same prestation index as above is passed, with code "1", as in the other override
        ' calls in this module.
        AjouterForcageAMC(saisiefse(ligne).prestfac(index_acte_sur_ligne), "1")
    End Sub

    ''' <summary>
    ''' Rebuilds the complementary tariff and chooses between assisted and automatic STS calls.
    ''' </summary>
    Public Sub recalculerComplementaire(ByVal forcerAssistance As Boolean)

        ' tpcomp becomes "O" or "N" from tpAmc_b, the same flag that
        ' definitionPartComplementaireSTS tests.
        facfse.ident.tpcomp = IIf(facfse.ident.tpAmc_b, "O", "N")
        ' Overrides are cleared both before and after STS_SauvegarderResultatsDansFacture, so none
        ' is left in place when STS_Tarification runs below.
        EffacerTousForcagesAMC()
        STS_SauvegarderResultatsDansFacture()
        EffacerTousForcagesAMC()

        Dim aiguillageSTS As Short

        If forcerAssistance Then
            aiguillageSTS = 1
        Else
            ' Reads the STSassistanceAuto setting from the current practitioner's row. zerosinull
            ' makes a null setting count as 0, and a missing row also gives 0. The shared rs is
            ' reassigned here and is not closed.
            rs = bdd.OpenRecordset("select * from praticien where idps =" & identtableprat, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If Not rs.EOF Then
                aiguillageSTS = zerosinull(rs.Fields("STSassistanceAuto"))
            Else
                aiguillageSTS = 0
            End If
        End If
        ' Only the value 1 selects the True first argument. Any other stored value, for example 2,
        ' gives the same call as 0. Both calls reuse the last call reason and the last prestation
        ' number.
        If aiguillageSTS = 1 Then
            Call STS_Tarification(True, STS_DernierMotifAppel, STS_DernierNoPresta, False)
        Else
            Call STS_Tarification(False, STS_DernierMotifAppel, STS_DernierNoPresta, False)
        End If

    End Sub


    ''' <summary>
    ''' Writes a user edit into an STS result, then applies side effects. nochamp is 1-based and
    ''' Fields is 0-based, so field 15 is Fields(14). Fields(0) holds the facfse prestation number
    ''' that the result refers to.
    ''' </summary>
    Public Sub enregistrement_modifsSTS(ByVal indexresultat As Integer, ByVal nochamp As Integer, ByVal valeur As String)
        Dim idx As Integer

        ' Dans tous les cas on met à jour le résultat pour refléter la modif
        STS_Resultats(indexresultat).Fields(nochamp - 1) = valeur

        ' Traitements supplémentaires
        If STS_Resultats(indexresultat).Type = 1610 And nochamp = 15 Then
            ' Editing field 15 of a type 1610 result forces the complementary refund of that
            ' result's prestation.
            b_test629_fonc_rev25 = True
            AjouterForcageAMC(Val(STS_Resultats(indexresultat).Fields(0)), "1")
            facfse.prest(Val(STS_Resultats(indexresultat).Fields(0))).rembcompforce = True
        End If
        ' Spreading a justified amount over other results happens only when a justification
        ' reference is set on the invoice.
        If facfse.ident.cc.referencejustif <> "" Then
            ' répartition des montants justifiés sur hors nomenclature ou omission
            If STS_Resultats(indexresultat).Type = 1910 And nochamp = 6 Then

                ' Rognage sur les hors nomenclature et omission

                Dim montantaBaisserDe As Double = CDbl(valeur)
                ' Example with valeur "10": a 1610 row with Fields(5)=25 and Fields(13)=19 has
                ' room 6, so it gets Fields(14)="6" and 4 remains. A next row with room 8 gets "4"
                ' and the remainder becomes 0. The loop does not stop at 0, so each later eligible
                ' row also gets a Fields(14) value and is forced.
                For idx = 1 To STS_NbResultats

                    If STS_Resultats(idx).Type = 1610 Then


                        ' Rows whose Fields(5) or Fields(13) is empty are skipped and take no
                        ' override. CDbl raises an error on any other non-numeric text.
                        If STS_Resultats(idx).Fields(5) <> "" And STS_Resultats(idx).Fields(13) <> "" Then

                            ' The room on a row is Fields(5) minus Fields(13). When the remaining
                            ' amount covers that room, the row takes the full room and the
                            ' remainder shrinks by it.
                            If montantaBaisserDe >= (CDbl(STS_Resultats(idx).Fields(5)) - CDbl(STS_Resultats(idx).Fields(13))) Then
                                ' beuh ben on baisse le remboursement du depassement du maximum
                                STS_Resultats(idx).Fields(14) = CStr(CDbl(STS_Resultats(idx).Fields(5)) - CDbl(STS_Resultats(idx).Fields(13)))

                                montantaBaisserDe = montantaBaisserDe - (CDbl(STS_Resultats(idx).Fields(5)) - CDbl(STS_Resultats(idx).Fields(13)))

                                AjouterForcageAMC(CShort(Val(STS_Resultats(idx).Fields(0))), "1")
                                facfse.prest(Val(STS_Resultats(idx).Fields(0))).rembcompforce = True

                            Else
                                ' Otherwise the row absorbs the whole remainder, and the remainder
                                ' drops to 0.
                                STS_Resultats(idx).Fields(14) = CStr(montantaBaisserDe)
                                AjouterForcageAMC(CShort(Val(STS_Resultats(idx).Fields(0))), "1")
                                facfse.prest(Val(STS_Resultats(idx).Fields(0))).rembcompforce = True
                                montantaBaisserDe = 0
                            End If

                        End If

                    End If
                Next

                ' After the loop, the prestation of the edited type 1910 result is forced as well.
                AjouterForcageAMC(CShort(Val(STS_Resultats(indexresultat).Fields(0))), "1")
                facfse.prest(Val(STS_Resultats(indexresultat).Fields(0))).rembcompforce = True

            End If
        End If

    End Sub

    ''' <summary>
    ''' Passes the call to STS.StockerOuRemplacerFormule and returns its result unchanged.
    ''' </summary>
    Public Function StockerOuRemplacerFormule(ByVal nopresta As Integer, ByVal noformule As String) As Integer
        'Stockage des formules du moteur de tarification pour les modifications des réponses du moteur pour la tarification complémentaire
        'int nopresta ; numero de l'acte
        'string noformule; formule annoncée par le VI
        Return STS.StockerOuRemplacerFormule(nopresta, noformule)
    End Function

    Public Sub InsererStructuresManquantesEntree(ByVal nbActes As Integer)
        'Permet de compléter les strucutres de groupe du moteur pour qu'il  y ait une structure par acte
        STS.InsererStructuresManquantesEntree(nbActes)
    End Sub

    ''' <summary>
    ''' Shows each STS input group, numbered 1 to STS_NbEntrees, one message box at a time. Pressing
    ''' Cancel stops the remaining displays.
    ''' </summary>
    Public Sub afficherGroupesSTSEnEntree()
        Dim i As Integer
        Dim som As GroupeSV

        som = New GroupeSV

        For i = 1 To STS_NbEntrees
            ' Each input block is converted to a buffer with SSVBloc2Buffer before GroupeSV can
            ' display it, and the same GroupeSV instance is reused on every pass.
            som.Buffer = SSVBloc2Buffer(STS_Entrees(i))
            If som.AfficherPourDebug("STS - En entrée", MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "", 0) = MsgBoxResult.Cancel Then Exit Sub
        Next

    End Sub

    ''' <summary>
    ''' Does the same for the engine's output results, numbered 1 to STS_NbResultats. Pressing
    ''' Cancel ends the loop early.
    ''' </summary>
    Public Sub afficherGroupesSTSEnSortie()
        Dim i As Integer
        Dim som As GroupeSV

        som = New GroupeSV

        For i = 1 To STS_NbResultats
            som.Buffer = SSVBloc2Buffer(STS_Resultats(i))
            If som.AfficherPourDebug("STS - En sortie", MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "", 0) = MsgBoxResult.Cancel Then Exit Sub
        Next

    End Sub

    ''' <summary>
    ''' Makes the assisted call, with True as the first argument, and reuses the last reason and
    ''' prestation. Unlike recalculerComplementaire, it does not touch tpcomp or clear overrides.
    ''' </summary>
    Public Sub recalculerTarificationAuto()
        STS_Tarification(True, STS_DernierMotifAppel, STS_DernierNoPresta, False)
    End Sub

    ''' <summary>
    ''' noPresta is passed ByRef to EffacerAvantRecalcul. The engine results are then saved into the
    ''' invoice.
    ''' </summary>
    Public Sub effacerPrestationAvantRecalcul(ByRef noPresta As Integer)
        EffacerAvantRecalcul(noPresta)
        STS_SauvegarderResultatsDansFacture()
    End Sub


    ''' <summary>
    ''' Passes both options unchanged to Mutuelles.voircompmutuelle140.
    ''' </summary>
    Public Function voircompmutuelle140(Optional ByVal rechargerComplementaire As Boolean = False,
                                        Optional ByVal chargerComplementaireDeQrCode As Boolean = False) As Boolean
        Return Mutuelles.voircompmutuelle140(rechargerComplementaire,
                                             chargerComplementaireDeQrCode)
    End Function

    ''' <summary>
    ''' Passes the call to Mutuelles.okcorreg with the same four arguments.
    ''' </summary>
    Public Function okcorreg(ByVal reg As String, ByVal cai As String, ByVal cen As String, ByVal regcaicenbrut As String) As Boolean
        Return Mutuelles.okcorreg(reg, cai, cen, regcaicenbrut)
    End Function

    ''' <summary>
    ''' Returns the shared widentct value as the contract number.
    ''' </summary>
    Public Function getNumContrat() As Integer
        Return widentct
    End Function

    ''' <summary>
    ''' When recherchecomp returns a negative value, the list is not filled, actif stays 0 and the
    ''' result is False. The result is True only when remplirliste returns a positive count.
    ''' </summary>
    Public Function remplirListeComplementaire(ByRef rscomp As DAO.Recordset, ByVal critere As String, ByVal titre As String, ByRef versQui As ListView) As Boolean
        Dim actif As Integer

        If Not recherchecomp(rscomp, critere) < 0 Then
            actif = remplirliste(colaffcomp, chcomp, titre, versQui, rscomp)
        End If

        If actif > 0 Then
            Return True
        End If
        Return False
    End Function

    Public Function initMajComplementaire(ByVal titre As String, ByRef versQui As ListView) As Boolean

        ' When initliste fails, the function returns False and leaves the sort settings as they
        ' were. On success, the default sort becomes identsignataire then numcontrat, and
        ' descencourscomp is cleared.
        If initliste(colaffcomp, chcomp, titre, versQui) < 0 Then
            Return False
        Else
            triencourscomp = "identsignataire"
            triencours2comp = "numcontrat"
            descencourscomp = ""
        End If

        Return True

    End Function



#End Region

    ''' <summary>
    ''' Switches the surcharge code of one act and returns the act's paid amount. The wprest row is
    ''' detpremlig+index+1, one above the saisiefse row detpremlig+index. The surcharge of the old
    ''' code Wcomplementp is subtracted first, then the new code is stored and its surcharge added.
    ''' Codes are N, F and U. An empty code, or any other code, adds or removes nothing.
    ''' </summary>
    Public Function setComplementActe(ByVal index As Short, ByVal presta As String, ByVal complement As String, ByVal detpremlig As Short) As Double

        Dim montant As Double = facfse.wprest(detpremlig + index + 1).wmontantpaye
        Dim comp As String = facfse.wprest(detpremlig + index + 1).Wcomplementp
        ' Decodage de la part complémentaire
        If comp = "" Then
            ' Uniquement ajout ou changement de sens
        ElseIf comp = "N" Then
            ' Enlever la majo de nuit
            If presta <> "SFI" Then
                ' wmajornuitferie is reset before CalculBaseTauxRembW_140_NGAP, so a value left by
                ' an earlier act cannot decide the comparison. The larger of the computed value
                ' and the constant is used. For example, a computed 12 against a constant 10
                ' removes 12.
                wmajornuitferie = 0
                CalculBaseTauxRembW_140_NGAP(detpremlig + index + 1, indc, detpremlig + index)
                If wmajornuitferie > complementprestationnuit Then
                    facfse.wprest(detpremlig + index + 1).wmontantpaye -= wmajornuitferie
                Else
                    facfse.wprest(detpremlig + index + 1).wmontantpaye -= complementprestationnuit
                End If
                montant = facfse.wprest(detpremlig + index + 1).wmontantpaye
            Else
                ' For SFI acts a fixed SFI amount is used, and no calculation is made.
                facfse.wprest(detpremlig + index + 1).wmontantpaye -= complementprestationnuitsfi
                montant = facfse.wprest(detpremlig + index + 1).wmontantpaye
            End If
        ElseIf comp = "F" Then
            If presta <> "SFI" Then
                wmajornuitferie = 0
                CalculBaseTauxRembW_140_NGAP(detpremlig + index + 1, indc, detpremlig + index)
                ' DateDiff is positive when the act date falls before 01/01/2009. For specialty
                ' "24" in that case, 7.8 replaces complementprestationferie as the lower bound.
                If situcps(situec).Fields(CPS_CODE_SPECIALITE) = "24" And DateDiff("d", saisiefse(detpremlig + index).datesaisie, "01/01/2009") > 0 Then
                    If wmajornuitferie > 7.8 Then
                        facfse.wprest(detpremlig + index + 1).wmontantpaye -= wmajornuitferie
                    Else
                        facfse.wprest(detpremlig + index + 1).wmontantpaye -= 7.8
                    End If
                Else

                    If wmajornuitferie > complementprestationferie Then
                        facfse.wprest(detpremlig + index + 1).wmontantpaye -= wmajornuitferie
                    Else
                        facfse.wprest(detpremlig + index + 1).wmontantpaye -= complementprestationferie
                    End If
                End If
                montant = facfse.wprest(detpremlig + index + 1).wmontantpaye
            Else
                facfse.wprest(detpremlig + index + 1).wmontantpaye -= complementprestationferiesfi
                montant = facfse.wprest(detpremlig + index + 1).wmontantpaye
            End If
        ElseIf comp = "U" Then
            facfse.wprest(detpremlig + index + 1).wmontantpaye -= complementprestationurgence
            montant = facfse.wprest(detpremlig + index + 1).wmontantpaye
        End If
        ' The new code is stored before its surcharge is added, so the next call will subtract
        ' this code's surcharge.
        facfse.wprest(detpremlig + index + 1).wcomplementp = complement
        ' Calcul du montant de la part complémentaire

        If complement = "N" Then
            If presta <> "SFI" Then
                wmajornuitferie = 0
                CalculBaseTauxRembW_140_NGAP(detpremlig + index + 1, indc, detpremlig + index)
                If wmajornuitferie > complementprestationnuit Then
                    facfse.wprest(detpremlig + index + 1).wmontantpaye += wmajornuitferie
                Else
                    facfse.wprest(detpremlig + index + 1).wmontantpaye += complementprestationnuit
                End If
                ' For a non-SFI night code, the function returns here at once. Every other path
                ' returns montant, which is the last amount written, or the starting amount when
                ' neither code changed anything.
                Return facfse.wprest(detpremlig + index + 1).wmontantpaye
            Else
                facfse.wprest(detpremlig + index + 1).wmontantpaye += complementprestationnuitsfi
                montant = facfse.wprest(detpremlig + index + 1).wmontantpaye
            End If
        End If
        If complement = "F" Then
            If presta <> "SFI" Then
                wmajornuitferie = 0
                CalculBaseTauxRembW_140_NGAP(detpremlig + index + 1, indc, detpremlig + index)
                If situcps(situec).Fields(CPS_CODE_SPECIALITE) = "24" And DateDiff("d", saisiefse(detpremlig + index).datesaisie, "01/01/2009") > 0 Then
                    If wmajornuitferie > 7.8 Then
                        facfse.wprest(detpremlig + index + 1).wmontantpaye += wmajornuitferie
                    Else
                        facfse.wprest(detpremlig + index + 1).wmontantpaye += 7.8
                    End If
                Else
                    If wmajornuitferie > complementprestationferie Then
                        facfse.wprest(detpremlig + index + 1).wmontantpaye += wmajornuitferie
                    Else
                        facfse.wprest(detpremlig + index + 1).wmontantpaye += complementprestationferie
                    End If
                End If
                montant = facfse.wprest(detpremlig + index + 1).wmontantpaye
            Else
                facfse.wprest(detpremlig + index + 1).wmontantpaye += complementprestationferiesfi
                montant = facfse.wprest(detpremlig + index + 1).wmontantpaye

            End If
        End If
        If complement = "U" Then
            facfse.wprest(detpremlig + index + 1).wmontantpaye += complementprestationurgence
            montant = facfse.wprest(detpremlig + index + 1).wmontantpaye
        End If
        Return montant
    End Function

    ''' <summary>
    ''' Saves complementary settings from infosComplementaire into mutuelles4. A new row is added
    ''' when ajout is set or numMutuelle is empty. A found row with a null or 0 specialite also gets
    ''' a new row rather than an edit, so only rows already tied to a specialty are edited in place.
    ''' </summary>
    Public Sub majcomp(ByVal ajout As Boolean,
                      ByVal numMutuelle As String,
                      ByVal typeContrat As String,
                      ByVal infosComplementaire As structures_publiques_sts.frecord)
        Dim rs As DAO.Recordset

        If ajout = True Or numMutuelle.Length = 0 Then
            ' No row with numero 0 is expected. The query only opens a dynaset that AddNew can
            ' write into.
            sqlstr = "select * from mutuelles4 where numero=0"
            rs = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            rs.AddNew()
        Else
            sqlstr = "select * from mutuelles4 where numero=" & Val(numMutuelle)
            rs = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If rs.EOF And rs.EOF Then
                ' When no row has that number, the recordset is closed and nothing is written.
                MsgBox("MAJ et pas trouvé ???")
                rs.Close()
                Exit Sub
            Else
                If IsDBNull(rs.Fields("specialite").Value) Then
                    rs.AddNew()
                Else
                    If rs.Fields("specialite").Value = 0 Then
                        rs.AddNew()
                    Else
                        rs.Edit()
                    End If
                End If
            End If
        End If


        rs.Fields("numcontrat").Value = infosComplementaire.wnumcontrat
        rs.Fields("identsignataire").Value = infosComplementaire.widentsignataire
        rs.Fields("libellesignataire").Value = infosComplementaire.wlibellesignataire
        rs.Fields("libelleorganisme").Value = infosComplementaire.wlibelleorganisme
        rs.Fields("typeconvention").Value = infosComplementaire.wtypeconvention
        rs.Fields("Routage").Value = infosComplementaire.wroutage
        rs.Fields("domaine").Value = infosComplementaire.wdomaine
        rs.Fields("hote").Value = infosComplementaire.whote
        rs.Fields("criteresecondaire").Value = infosComplementaire.wcriteresecondaire
        rs.Fields("oper").Value = infosComplementaire.woper
        rs.Fields("aiguillageSTS").Value = infosComplementaire.waiguillageSTS
        rs.Fields("dreannul").Value = infosComplementaire.wDREannul
        rs.Fields("dremodif").Value = infosComplementaire.wDREmodif
        rs.Fields("conventiongroupee").Value = infosComplementaire.wconventiongroupee

        ' The stored flag is the inverse of wdesactivationsts. "O" stores "N", and any other value
        ' stores "O".
        If infosComplementaire.wdesactivationsts = "O" Then
            rs.Fields("activationsts").Value = "N"
        Else
            rs.Fields("activationsts").Value = "O"
        End If

        rs.Fields("attestationpapier").Value = infosComplementaire.wattestationpapier

        ' An empty wtypeaccord leaves the field unset, so an edited row keeps its previous accord
        ' type.
        If infosComplementaire.wtypeaccord.Length > 0 Then
            rs.Fields("typeaccord").Value = infosComplementaire.wtypeaccord
        End If
        rs.Fields("typecontrat").Value = Val(typeContrat)

        'situations Carte Vitale
        rs.Fields("specialite").Value = Teleservices.structures_publiques_cps.situcps(Teleservices.structures_publiques_cps.situec).Fields(CPS_CODE_SPECIALITE)

        rs.Update(1, False)
        rs.Close()
        rs = Nothing
    End Sub

    ''' <summary>
    ''' Deletes only the current record, the first row matching the number. Val turns non-numeric
    ''' text into 0. When nothing matches, the recordset is just closed.
    ''' </summary>
    Public Sub supprimerMutuelle(ByVal numeroMutuelle As String)
        Dim rs As DAO.Recordset

        sqlstr = "select * from mutuelles4 where numero=" & Val(numeroMutuelle)
        rs = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rs.EOF And rs.EOF Then
        Else
            rs.Delete()
        End If
        rs.Close()

    End Sub

    ''' <summary>
    ''' Builds a new infosComplementaireStr, copying each listed member one by one. When
    ''' paramEntree.parametres is Nothing, the result still gets a new, empty
    ''' parametresComplementaireStructure rather than Nothing. Members not listed keep the defaults
    ''' of the new structures.
    ''' </summary>
    Public Function dupliquerParametres(ByVal paramEntree As infosComplementaireStr) As Teleservices.structures_publiques_cartevitale.infosComplementaireStr
        Dim param As infosComplementaireStr
        param = New infosComplementaireStr

        param.parametres = New parametresComplementaireStructure
        If Not paramEntree.parametres Is Nothing Then
            param.parametres.dateDeReference = paramEntree.parametres.dateDeReference
            param.parametres.forcageTopM = paramEntree.parametres.forcageTopM
            param.parametres.index_beneficiaire = paramEntree.parametres.index_beneficiaire
            param.parametres.noAdherent = paramEntree.parametres.noAdherent

            param.parametres.contrat = paramEntree.parametres.contrat
            param.parametres.routage = paramEntree.parametres.routage
            param.parametres.domaine = paramEntree.parametres.domaine
            param.parametres.indicateurDeTraitement = paramEntree.parametres.indicateurDeTraitement
            param.parametres.hote = paramEntree.parametres.hote
            param.parametres.codeSTS = paramEntree.parametres.codeSTS

            param.parametres.noAssureAMC = paramEntree.parametres.noAssureAMC
            param.parametres.numeroAMC = paramEntree.parametres.numeroAMC
            param.parametres.type = paramEntree.parametres.type
            param.parametres.critSec = paramEntree.parametres.critSec

            param.parametres.debutValidite = paramEntree.parametres.debutValidite
            param.parametres.finValidite = paramEntree.parametres.finValidite

            param.parametres.tagDonneesFiches = paramEntree.parametres.tagDonneesFiches

            param.parametres.attestationPresentee = paramEntree.parametres.attestationPresentee     'normal accord demandé
            param.parametres.priseEnCharge = paramEntree.parametres.priseEnCharge                   'dispense AMO
            param.parametres.referencePriseEnChargeAmc = paramEntree.parametres.referencePriseEnChargeAmc
            param.parametres.reponseDevaforableAccordAMO = paramEntree.parametres.reponseDevaforableAccordAMO
            param.parametres.mutuelleAnnulee = paramEntree.parametres.mutuelleAnnulee

            param.parametres.modifAutoContrat = paramEntree.parametres.modifAutoContrat

            param.parametres.horsTP = paramEntree.parametres.horsTP
        End If

        ' These two top-level members are copied whether or not parametres exists.
        param.possedeDesDroitsComplementairesADateRefAMCb = paramEntree.possedeDesDroitsComplementairesADateRefAMCb
        param.typeComplementaire = paramEntree.typeComplementaire

        Return param
    End Function

End Module
End Namespace
