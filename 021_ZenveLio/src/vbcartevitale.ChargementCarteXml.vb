' Reads the Vitale card data, block by block, from the reader library into the shared VITALE
' structure. The other functions then query that structure for one beneficiary.
' getIdentAncienneMutuelle finds the complementary contract valid today.
' informationsMiseAJourAdrParRapportAVitale builds the difference parameters from the card and
' today's contract. ACSforceTOPM and ACScontratvalideencarte set and check the ACS contract on
' Facfse against the entry date. charger_carte_vitale_xml_lib must run first, because every other
' function reads VITALE.benef and VITALE.cbenef by the index held in currentAdrBeneficiaire or
' benec.
Option Compare Text


Imports System.Threading.Thread
Imports System.Web.Services

Imports Teleservices.ServiceCommon

Imports Teleservices
Imports Teleservices.Structures_publiques_services
Imports Teleservices.FacturationFSEModele

Namespace ZenveLio
Partial Module vbcartevitale

    ''' <summary>
    ''' Returns True once all blocks are read, and False when the first block is not the insured
    ''' block or a block id is unknown. Blocks that belong to a beneficiary attach to the current
    ''' value of indbvit, so they must come after their beneficiary block. Any that arrive before
    ''' the first beneficiary land at index 0.
    ''' </summary>
    Public Function charger_carte_vitale_xml_lib() As Boolean
        Dim nbappels, nocar As Integer
        Dim i As Short
        Dim j As Object

        ' Resets the beneficiary cursor and the shared state before reading, so data from an
        ' earlier card is not mixed in.
        nbappels = 0
        indbvit = 0
        initSTSfds()

        ' At most 100 blocks are requested. The loop also stops early when the library returns a
        ' negative value.
        For nocar = 0 To 99

            ' Block 0 must be the insured block. Every later block is dispatched by the id the
            ' library returns.
            If nocar = 0 Then
                tbv = New String(" ", 64000)
                nocar = 0
                ' The 64000-character space-filled buffer receives the block text, and ret
                ' receives the block id or a negative code.
                ret = Fisisv_RecupStruct(nocar, tbv, 64000) : TrapError(ret)
                If ret = VITALE_NO_BLOC_ASSURE Then
                    VITALE.assure = SSVBuffer2Bloc(tbv)

                    ' gestion des accidents de travail 
                    VITALE.accidenttravail.Type = 0
                    ' The accident-at-work and non-family AMO blocks are cleared to zero fields,
                    ' so a card without those blocks leaves them empty rather than stale.
                    ReDim VITALE.accidenttravail.Fields(0) : VITALE.accidenttravail.FieldsCount = 0

                    VITALE.amofamille.Type = 0
                    ReDim VITALE.amofamille.Fields(0) : VITALE.amofamille.FieldsCount = 0
                    ' The conversion runs only when the insured block id is 40 and the reader is
                    ' not flagged by lecteurunquarante.
                    If VITALE_NO_BLOC_ASSURE = 40 And Not lecteurunquarante Then
                        conversion40_101()

                    End If
                Else

                    ' Any other first block aborts the whole load.
                    teleservices_librairie.afficherPopUp("Pas de 4 ??  " & Str(VITALE_NO_BLOC_ASSURE), popupErreurType.Avertissement)
                    Return False
                End If
                If ret < 0 Then Exit For
            Else

                ' Each later block gets a fresh buffer, so no text from the previous block remains
                ' in it.
                tbv = New String(" ", 64000)
                ret = Fisisv_RecupStruct(nocar, tbv, 64000) : TrapError(ret)

                If ret < 0 Then Exit For

                Select Case ret
                    Case VITALE_NO_BLOC_BENEFICIAIRE
                        ' Each beneficiary block moves the cursor. VITALE.benef is therefore
                        ' 1-based, and the first beneficiary is stored at index 1.
                        indbvit = indbvit + 1

                        VITALE.benef(indbvit) = SSVBuffer2Bloc(tbv)
                        controle_donnees_vitale(indbvit)
                        If VITALE.benef(indbvit).Fields(VITALE_NIR_CERTIFIE) <> "" Then

                        End If

                        ' The per-beneficiary counters start at zero, so the blocks that follow
                        ' append to this beneficiary's own arrays.
                        VITALE.cbenef(indbvit).nbperdamo = 0
                        VITALE.cbenef(indbvit).nbpercc = 0
                        VITALE.cbenef(indbvit).nbmutuelle = 0
                        VITALE.cbenef(indbvit).nbpermutuelle = 0
                        VITALE.cbenef(indbvit).nbdonneescomp = 0
                        VITALE.cbenef(indbvit).nbrufcomp = 0

                        ' Block id 41 with a non-blank field 7 triggers the mutual-insurance
                        ' conversion for this beneficiary.
                        If ret = 41 Then
                            If Trim(VITALE.benef(indbvit).Fields(7)) <> "" Then
                                conversionmutuelle131140(indbvit)
                            End If

                        End If
                    Case VITALE_NO_BLOC_AMONON_FAMILLE
                        VITALE.amofamille = SSVBuffer2Bloc(tbv)
                    Case VITALE_NO_BLOC_AT
                        VITALE.accidenttravail = SSVBuffer2Bloc(tbv)
                        ret = VITALE.accidenttravail.Fields(0)
                    Case VITALE_NO_BLOC_PERMANENTS_DROITS_AMO
                        ' A block whose trimmed text is exactly 11 characters resets the AMO
                        ' period count to zero instead of adding an entry.
                        If Len(Trim(tbv)) = 11 Then
                            VITALE.cbenef(indbvit).nbperdamo = 0
                        Else
                            VITALE.cbenef(indbvit).nbperdamo = VITALE.cbenef(indbvit).nbperdamo + 1
                            ' Each array grows to the new count and the new block goes at that
                            ' count, so entries run from 1 to the count and index 0 stays unused.
                            ReDim Preserve VITALE.cbenef(indbvit).perdamo(VITALE.cbenef(indbvit).nbperdamo)
                            VITALE.cbenef(indbvit).perdamo(VITALE.cbenef(indbvit).nbperdamo) = SSVBuffer2Bloc(tbv)
                        End If
                    Case VITALE_NO_BLOC_COMPLEMENTAIRE
                        VITALE.cbenef(indbvit).nbpercc = VITALE.cbenef(indbvit).nbpercc + 1
                        ReDim Preserve VITALE.cbenef(indbvit).percc(VITALE.cbenef(indbvit).nbpercc)
                        VITALE.cbenef(indbvit).percc(VITALE.cbenef(indbvit).nbpercc) = SSVBuffer2Bloc(tbv)

                        For i = 0 To 3
                            j = VITALE.cbenef(indbvit).percc(VITALE.cbenef(indbvit).nbpercc).Fields(i)
                        Next
                    Case VITALE_NO_BLOC_MUTUELLE
                        VITALE.cbenef(indbvit).nbmutuelle = VITALE.cbenef(indbvit).nbmutuelle + 1
                        ReDim Preserve VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle)
                        VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle) = SSVBuffer2Bloc(tbv)
                        ' Short mutual-insurance idents are left-padded with zeros to 8
                        ' characters, so "1234" becomes "00001234".
                        If Len(VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle).Fields(0)) < 8 Then
                            VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle).Fields(0) = Right("0000000" & _
                            VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle).Fields(0), 8)
                        End If

                        For i = 0 To 5
                            j = VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle).Fields(i)
                        Next
                    Case VITALE_NO_BLOC_PERMANENTS_DROITS_MUTUELLE
                        ' As with AMO periods, an 11-character block resets the mutual-insurance
                        ' period count.
                        If Len(Trim(tbv)) = 11 Then
                            VITALE.cbenef(indbvit).nbpermutuelle = 0
                        Else
                            VITALE.cbenef(indbvit).nbpermutuelle = VITALE.cbenef(indbvit).nbpermutuelle + 1
                            ReDim Preserve VITALE.cbenef(indbvit).perdmut(VITALE.cbenef(indbvit).nbpermutuelle)
                            VITALE.cbenef(indbvit).perdmut(VITALE.cbenef(indbvit).nbpermutuelle) = SSVBuffer2Bloc(tbv)

                            For i = 0 To 1
                                j = VITALE.cbenef(indbvit).perdmut(VITALE.cbenef(indbvit).nbpermutuelle).Fields(i)
                            Next
                        End If

                    Case VITALE_NO_BLOC_COMPLEMENT_BENEFICIAIRE
                        VITALE.cbenef(indbvit).nbdonneescomp = VITALE.cbenef(indbvit).nbdonneescomp + 1
                        ReDim Preserve VITALE.cbenef(indbvit).donneescomp(VITALE.cbenef(indbvit).nbdonneescomp)

                        VITALE.cbenef(indbvit).donneescomp(VITALE.cbenef(indbvit).nbdonneescomp) = SSVBuffer2Bloc(tbv)

                        For i = 0 To 11
                            j = VITALE.cbenef(indbvit).donneescomp(VITALE.cbenef(indbvit).nbdonneescomp).Fields(i)
                        Next
                    ' Treating-doctor blocks are accepted but not stored.
                    Case VITALE_NO_BLOC_MEDECIN_TRAITANT

                    Case VITALE_NO_BLOC_REFERENT_PORTE_ENTREE_UNIQUE

                        ' The counter goes up for each such block, but rufcomp holds only the last
                        ' one read.
                        VITALE.cbenef(indbvit).nbrufcomp = VITALE.cbenef(indbvit).nbrufcomp + 1

                        VITALE.cbenef(indbvit).rufcomp = SSVBuffer2Bloc(tbv)

                    ' An unknown block id stops the load with False, leaving VITALE partly filled.
                    Case Else

                        teleservices_librairie.afficherPopUp("Id de bloc inconnu ?", popupErreurType.Avertissement)

                        Return False


                End Select
            End If
        Next

        ' After the loop, indbvit is one more than the number of beneficiary blocks. For example,
        ' two beneficiaries leave it at 3.
        indbvit = indbvit + 1

        Return True
    End Function
    ''' <summary>
    ''' Calcule l'ancien contrat MT  à priori par rapport à la 
    ''' date du jour. 
    ''' </summary>
    ''' <returns>
    ''' Si pas d'ancien contrat alors renvoie ""sinon numéro du contrat ancien 
    ''' </returns>
    Public Function getIdentAncienneMutuelle() As String
        ' Periods are tested against today, and both the start day and the end day count as
        ' inside.
        Dim dateReferenceAControler As Date = Date.Now
        Dim indexAncienneMut As Integer = -1
        Dim i As Integer
        Dim max As Integer = VITALE.cbenef(currentAdrBeneficiaire).nbpermutuelle

        ' Empty date fields mean open-ended bounds: an unset start is far in the past and an unset
        ' end is far in the future.
        Dim dateDebut As Date = CDate("01/01/1800")
        Dim dateFin As Date = CDate("31/12/3999")
        Dim identAncienneMut As String = ""
        Try
            ' Mutual-insurance periods are used when there are any. Otherwise the complementary
            ' data blocks are searched instead.
            If VITALE.cbenef(currentAdrBeneficiaire).nbpermutuelle > 0 Then
                Dim perdmut As SSVBloc
                For i = 1 To VITALE.cbenef(currentAdrBeneficiaire).nbpermutuelle
                    perdmut = VITALE.cbenef(currentAdrBeneficiaire).perdmut(i)
                    ' When a field is Nothing, the date from the previous period is kept, because
                    ' dateDebut and dateFin are not reset for each entry.
                    If perdmut.Fields(VITALE_MUT_DEBUTDROITS) IsNot Nothing Then
                        If perdmut.Fields(VITALE_MUT_DEBUTDROITS).Length > 0 Then
                            dateDebut = CDate(cvdatejjmmaaaa(perdmut.Fields(VITALE_MUT_DEBUTDROITS)))
                        Else
                            dateDebut = CDate("01/01/1800")
                        End If
                    End If
                    If perdmut.Fields(VITALE_MUT_FINDROITS) IsNot Nothing Then
                        If perdmut.Fields(VITALE_MUT_FINDROITS).Length > 0 Then
                            dateFin = CDate(cvdatejjmmaaaa(perdmut.Fields(VITALE_MUT_FINDROITS)))
                        Else
                            dateFin = CDate("31/12/3999")
                        End If
                    End If

                    ' A period starting after today (DateDiff > 0) or ending before today
                    ' (DateDiff < 0) is skipped.
                    If DateDiff(DateInterval.Day, dateReferenceAControler, dateDebut) > 0 Then
                        Continue For
                    End If
                    If DateDiff(DateInterval.Day, dateReferenceAControler, dateFin) < 0 Then
                        Continue For
                    End If
                    ' If several periods cover today, the last one in card order wins.
                    indexAncienneMut = i
                Next

                ' The ident is taken from the mutuelle block at the same position as the matching
                ' period. Index -1 means no period matched, and "" is returned.
                If indexAncienneMut >= 0 And VITALE.cbenef(currentAdrBeneficiaire).mutuelle IsNot Nothing Then
                    Dim mut As SSVBloc = VITALE.cbenef(currentAdrBeneficiaire).mutuelle(indexAncienneMut)
                    identAncienneMut = mut.Fields(VITALE_MUT_IDENT)
                End If

            Else
                If (VITALE.cbenef(currentAdrBeneficiaire).donneescomp IsNot Nothing) Then
                    Dim dc As SSVBloc
                    ' The loop runs from 1 to the upper bound of donneescomp, which matches the
                    ' 1-based filling done in charger_carte_vitale_xml_lib.
                    For i = 1 To VITALE.cbenef(currentAdrBeneficiaire).donneescomp.Length - 1
                        dc = VITALE.cbenef(currentAdrBeneficiaire).donneescomp(i)
                        ' on controle qu'il y a un  contrat complementaire valide 
                        If dc.Fields IsNot Nothing Then
                            ' In complementary data blocks, field 4 is the start date and field 5
                            ' is the end date, with the same empty-field defaults as above.
                            If dc.Fields(4) IsNot Nothing Then
                                If (dc.Fields(4).Length > 0) Then
                                    dateDebut = CDate(cvdatejjmmaaaa(dc.Fields(4)))
                                Else
                                    dateDebut = CDate("01/01/1800")

                                End If
                            End If
                            If dc.Fields(5) IsNot Nothing Then
                                If (dc.Fields(5).Length > 0) Then
                                    'oui une date de fin est renseignée
                                    dateFin = CDate(cvdatejjmmaaaa(dc.Fields(5)))
                                Else
                                    dateFin = CDate("31/12/3999")
                                End If
                            End If

                            If DateDiff(DateInterval.Day, dateReferenceAControler, dateDebut) > 0 Then
                                Continue For
                            End If
                            If DateDiff(DateInterval.Day, dateReferenceAControler, dateFin) < 0 Then
                                Continue For
                            End If
                            ' Field 0 of the last block valid today becomes the result.
                            identAncienneMut = dc.Fields(0)
                        End If

                    Next
                End If
            End If
        Catch ex As Exception
            ' Any exception, such as an unparseable date or an index out of range, yields "".
            Return ""
        End Try
        Return identAncienneMut

    End Function


    ''' <summary>
    ''' Fills the difference parameters from the current beneficiary and the insured block, then
    ''' returns what informationsMiseAJourAdr returns.
    ''' </summary>
    Public Function informationsMiseAJourAdrParRapportAVitale() As Boolean

        Try
            ' Il faut maintenant lancer la fonction de DNE si on trouve des differences 
            Dim parametresDiffADR As New structures_publiques_cartevitale.parametresDifferencesADRStructure


            parametresDiffADR.nomDeFamille = VITALE.benef(currentAdrBeneficiaire).Fields(VITALE_NOM_PATRO)
            parametresDiffADR.nomUsuel = VITALE.benef(currentAdrBeneficiaire).Fields(VITALE_NOM_USUEL)
            parametresDiffADR.prenom = VITALE.benef(currentAdrBeneficiaire).Fields(VITALE_PRENOM)
            parametresDiffADR.qualite = Format(VITALE.benef(currentAdrBeneficiaire).Fields(VITALE_QUALITE), "00")
            ' ancienMedecinTraitant is True unless the RUF AMO field is missing, empty, or starts
            ' with "1".
            Dim amoTrtTrtaMede As Boolean = True
            Dim ruf As String = VITALE.benef(currentAdrBeneficiaire).Fields(VITALE_RUF_AMO)
            If ruf Is Nothing Then
                amoTrtTrtaMede = False
            ElseIf ruf.Length = 0 Or Left(ruf, 1) = "1" Then
                amoTrtTrtaMede = False
            End If
            parametresDiffADR.ancienMedecinTraitant = amoTrtTrtaMede

            parametresDiffADR.regime = VITALE.assure.Fields(VITALE_CODE_REGIME)
            parametresDiffADR.caisse = VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)
            parametresDiffADR.centre = VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)
            parametresDiffADR.codeGestion = VITALE.assure.Fields(VITALE_CODE_GESTION)

            parametresDiffADR.situationParticuliere = VITALE.benef(currentAdrBeneficiaire).Fields(VITALE_SERVICE_AMO)
            ' a condition que le traitement de la fin de droit est fait avant l'affichage pour   refreshPanelDonneesOCBeneficiaire()
            parametresDiffADR.identAncienneMut = getIdentAncienneMutuelle()

            Dim indexAld As Integer = -1
            Dim ancienAld As String = ""
            Dim ancienneSituation As String = ""
            ' indexAld, ancienAld and ancienneSituation are passed to lireLesAnciennesValeurs. If
            ' that call leaves them unchanged, -1 and empty strings are copied into the
            ' parameters.
            lireLesAnciennesValeurs(indexAld, ancienAld, ancienneSituation)
            parametresDiffADR.ancienAld = ancienAld
            parametresDiffADR.ancienneSituation = ancienneSituation
            parametresDiffADR.ancienIndexAmo = indexAld

            Return informationsMiseAJourAdr(parametresDiffADR)

        Catch ex As Exception
            ' Any failure is logged with its stack trace, and the function returns True.
            Log(ex.Message & vbCrLf & ex.StackTrace)
            Return True
        End Try


    End Function

    ''' <summary>
    ''' Marks the current FSE as coordinated third-party payment under ACS. TC0 becomes
    ''' ACScontratTPI, which ACScontratvalideencarte later compares, and TC1 and TC2 become the
    ''' contract type and number.
    ''' </summary>
    Private Sub ACSforceTOPM(TC0 As String, TC1 As String, TC2 As String)
        Dim codmut As String = ""
        Dim nump As String = ""
        Dim nums As String = ""
        Dim acsVersionString As String = ""
        Dim ermuti As Short
        Facfse.ident.tpcoordonne = True
        Facfse.ident.ACS = True
        Facfse.ident.ACScontratTPI = TC0
        Facfse.ident.cc.typecontrat = TC1
        Facfse.ident.cc.contrat = TC2
        Facfse.ident.cc.Routage = "RO"
        Facfse.ident.cc.modegestion = 1
        Facfse.ident.cc.origineContexteConventionnel = ""
        wcontratcompm = TC2
        ' widentct is reset before the lookup, so recherche_OC starts from zero. codmut, nump,
        ' nums, ermuti and acsVersionString are local and discarded afterwards.
        structures_publiques_librairie.widentct = 0
        ' The contract is looked up by number, entry date, and the insured's regime, fund and
        ' centre. A failed lookup only warns the user, and the settings above stay in place.
        If Not recherche_OC(benec, saisiefse(0).datesaisie, TC2, VITALE.assure.Fields(VITALE_CODE_REGIME), VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE), VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE), "", codmut, nump, nums, structures_publiques_librairie.widentct, ermuti, acsVersionString) Then
            teleservices_librairie.afficherPopUp("Attention : Le numéro de contrat complémentaire n'est pas connu dans la table des conventions." + vbCr + vbLf + "Pas de tiers payant sur part AMC possible", popupErreurType.Avertissement)
        End If
        ' The CMU flag is cleared whether or not the lookup succeeded.
        Facfse.ident.topcmu = False

    End Sub
    ''' <summary>
    ''' appelée juste après avoir demandé l'ident et avant l'appel à informationsMiseAJourAdr()
    ''' qui donne les infos à l'utilisateur avant de créer un dossier
    ''' si le contrat de la date est renseigné et si celui-ci existe dans la carte vitale
    ''' </summary>
    Private Function ACScontratvalideencarte(typcontrat As String) As Boolean
        Dim b As Boolean = False
        ' Each guard returns False: no selected beneficiary, ACS not set, a different TPI contract
        ' type, or an entry date that is not a valid date.
        If (benec < 1) Then
            Return False
        End If
        If Not (Facfse.ident.ACS) Then
            Return False
        End If
        If (Facfse.ident.ACScontratTPI <> typcontrat) Then
            Return False
        End If
        If Not IsDate(saisiefse(0).datesaisie) Then
            Return False
        End If
        Dim nc As Integer = VITALE.cbenef(benec).nbpermutuelle

        Dim i As Integer

        ' True as soon as the entry date falls inside a mutual-insurance period, with both bounds
        ' included.
        If nc > 0 Then
            For i = 1 To nc
                ' Unlike getIdentAncienneMutuelle, empty date fields get no open-ended default
                ' here and there is no Try, so conversion errors reach the caller.
                If CDate(saisiefse(0).datesaisie) >= CDate(cvdatejjmmaaaa(VITALE.cbenef(benec).perdmut(i).Fields(VITALE_MUT_DEBUTDROITS))) And CDate(saisiefse(0).datesaisie) <= CDate(cvdatejjmmaaaa(VITALE.cbenef(benec).perdmut(i).Fields(VITALE_MUT_FINDROITS))) Then
                    Return True
                End If

            Next
        End If

        ' Otherwise the complementary data validity periods are checked the same way.
        If (VITALE.cbenef(benec)).nbdonneescomp > 0 Then
            nc = VITALE.cbenef(benec).nbdonneescomp
            For i = 1 To nc
                If CDate(saisiefse(0).datesaisie) >= CDate(cvdatejjmmaaaa(VITALE.cbenef(benec).donneescomp(i).Fields(VITALE_COMPL_DEBUTVALID))) And CDate(saisiefse(0).datesaisie) <= CDate(cvdatejjmmaaaa(VITALE.cbenef(benec).donneescomp(i).Fields(VITALE_COMPL_FINVALID))) Then
                    Return True
                End If

            Next
        End If

        ' b is never changed, so reaching this line returns False.
        Return b
    End Function

End Module
End Namespace
