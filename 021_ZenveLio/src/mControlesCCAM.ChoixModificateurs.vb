' Builds the option lists offered for each detail field of a CCAM act line, and checks modifiers
' for that act. getListeChoix switches on the requested choice type. Some lists are fixed. Others
' come from reference tables: it starts an input zone, fills it from a GroupeSV buffer, consults a
' named table for a date, then reads result records by index until the read returns -4. For
' modifier lists it calls getModificateursCompatibles to load the modifiers allowed for the act
' and activity, then RC3 to look each candidate up in that list. getModificateursCompatibles and
' RC4 both rebuild the shared gsvmotcle group, so each call overwrites what the other put there.
Option Compare Text
Option Explicit On

Imports Teleservices.structures_publiques_cps
Imports Teleservices.Fisisv32
Imports Teleservices.structures_publiques_generales
Imports Teleservices.ssvsp
Imports Teleservices.ssvfse
Imports Interface_entree_librairie.ControlesCCAM

Namespace ZenveLio
Partial Module mControlesCCAM


    'greffe pour calculer les choix associés à un acte donné
    Public Function getListeChoix(ByRef erreur As Boolean, typeChoix As structures_publiques_fse.typeChoixDetails, datePrestation As String, dateReference As String, nomActeCcam As String, code_activite As String, pActe As String, pActivite As String, mod1 As String, mod2 As String, mod3 As String, mod4 As String) As List(Of structures_publiques_fse.choixDetail)
        ' A local group is used here rather than the shared gsvmotcle, so building these queries
        ' does not disturb that shared buffer. The helpers called further down do reuse gsvmotcle.
        Dim gsvlocal As New GroupeSV
        Dim ssvreponse As Integer
        Dim i As Integer
        Dim StrBuffer As String = ""
        Dim t_activites() As mdetailCCAM.tcodelib = Nothing
        Dim t_phases() As mdetailCCAM.tcodelib = Nothing
        Dim detailcodecho As Boolean
        Dim listeChoix As New List(Of structures_publiques_fse.choixDetail)
        Dim listemodificateurs As List(Of Interface_entree_librairie.tModificateurs)
        Dim libelleretour As String = ""
        ' Each branch returns a list of choixDetail built from a label, the stored value and an
        ' enabled flag. The flag lets a caller show a choice while keeping it unselectable. erreur
        ' is only ever set to True in this function, so the caller must start it at False.
        Select Case typeChoix
            Case structures_publiques_fse.typeChoixDetails.REMBOURSEMENT_EXCEPTIONNEL
                '6.4.14	Demande de remboursement exceptionnel (Actes par dérogation)
                '3	Actes par dérogation
                Dim naturecontrole As Short
                ' CC11 classifies the act for the prestation date. Only result 3 lets the user
                ' answer the exceptional-reimbursement question.
                naturecontrole = CC11(datePrestation, pActe)
                Select Case naturecontrole
                    ' For result 3, "(Aucun)" is kept but disabled, so the user must answer O or
                    ' N. In every other case only "(Aucun)" is enabled. That empty choice is a
                    ' single space here, not the empty string used by most other lists.
                    Case 3
                        '6.4.14	Demande de remboursement exceptionnel (Actes par dérogation)
                        '3	Actes par dérogation
                        listeChoix.Add(New structures_publiques_fse.choixDetail("(Aucun)", " ", False))

                        listeChoix.Add(New structures_publiques_fse.choixDetail("O - Oui", "O", True))
                        listeChoix.Add(New structures_publiques_fse.choixDetail("N - Non", "N", True))

                    Case Else
                        listeChoix.Add(New structures_publiques_fse.choixDetail("(Aucun)", " ", True))
                        listeChoix.Add(New structures_publiques_fse.choixDetail("O - Oui", "O", False))
                        listeChoix.Add(New structures_publiques_fse.choixDetail("N - Non", "N", False))
                End Select
            Case structures_publiques_fse.typeChoixDetails.SUPLEMENT_DE_CHARGE
                listeChoix.Add(New structures_publiques_fse.choixDetail("(Aucun)", "", True))
                listeChoix.Add(New structures_publiques_fse.choixDetail("C - Supplément de charges en cabinet", "C", True))
            Case structures_publiques_fse.typeChoixDetails.CODE_ACTIVITE
                ' Activity codes come from table CCAM-2 keyed by the act code. Each record gives
                ' the code in field 0 and its label in field 1.
                gsvlocal.SupprimerChamps()
                gsvlocal.TypeDeGroupe = 3100
                gsvlocal.AjouterChamp(nomActeCcam)
                ssvreponse = FISISV_SRT_CommencerZoneEntree()
                ssvreponse = FISISV_SRT_CompleterZoneEntree(gsvlocal.Buffer, gsvlocal.Taillebuffer)
                ssvreponse = FISISV_SRT_ConsulterDonnee("CCAM-2", dateReference)
                ' On a consultation failure the list built so far is returned with erreur set.
                ' Here that list is empty.
                If TrapSSVError(ssvreponse, 0) <> 0 Then
                    erreur = True
                    Return listeChoix
                End If
                i = 0
                Do Until ssvreponse = -4
                    ' The buffer is reset to 1000 spaces before each read, so leftovers from a
                    ' longer previous record cannot leak into the fields parsed from a shorter
                    ' one.
                    StrBuffer = New String(CChar(" "), 1000)
                    ssvreponse = FISISV_RecupStruct(i, StrBuffer, 1000)
                    If Not ssvreponse = -4 Then
                        gsvlocal.Buffer = StrBuffer
                        ' RC1 decides whether this activity is enabled for the act on the
                        ' prestation date. It also writes a label into libelleretour, which this
                        ' branch does not use.
                        listeChoix.Add(New structures_publiques_fse.choixDetail(gsvlocal.Champ(1), gsvlocal.Champ(0), RC1(datePrestation, pActe, gsvlocal.Champ(0), libelleretour)))
                        i = i + 1
                    End If
                Loop
            ' Phases are read from table CCAM-4a keyed by act and activity. Only the first record
            ' is read. Its field 0 is a phase count, not a list.
            Case structures_publiques_fse.typeChoixDetails.CODE_PHASE
                gsvlocal.SupprimerChamps()
                gsvlocal.TypeDeGroupe = 3101
                gsvlocal.AjouterChamp(nomActeCcam)
                gsvlocal.AjouterChamp(code_activite)
                ssvreponse = FISISV_SRT_CommencerZoneEntree()
                ssvreponse = FISISV_SRT_CompleterZoneEntree(gsvlocal.Buffer, gsvlocal.Taillebuffer)
                ssvreponse = FISISV_SRT_ConsulterDonnee("CCAM-4a", dateReference)
                If TrapSSVError(ssvreponse, 0) <> 0 Then
                    erreur = True
                    Return listeChoix
                End If
                StrBuffer = New String(CChar(" "), 1000)
                ssvreponse = FISISV_RecupStruct(0, StrBuffer, 1000)
                If Not ssvreponse = -4 Then
                    gsvlocal.Buffer = StrBuffer
                    ' The choices are numbered from zero. For example, a count of "3" yields "0 -
                    ' Phase 0", "1 - Phase 1" and "2 - Phase 2", with values "0", "1" and "2".
                    For y As Double = 0 To CDbl(gsvlocal.Champ(0)) - 1
                        listeChoix.Add(New structures_publiques_fse.choixDetail(CStr(y) & " - Phase " & CStr(y), Trim(CStr(y)), True))
                    Next
                End If

            ' Each of the four modifier slots shares this branch. Only the list of other slots
            ' compared against differs, so a modifier is tested against the three modifiers
            ' already chosen elsewhere on the line.
            Case structures_publiques_fse.typeChoixDetails.MODIFICATEUR1, structures_publiques_fse.typeChoixDetails.MODIFICATEUR2, structures_publiques_fse.typeChoixDetails.MODIFICATEUR3, structures_publiques_fse.typeChoixDetails.MODIFICATEUR4
                'Cas des modificateurs
                'on commence par charger les modificateurs au complet et on les filtre dans un second temps
                listeChoix.Add(New structures_publiques_fse.choixDetail("(Aucun)", "", True))
                ssvreponse = FISISV_SRT_CommencerZoneEntree()
                gsvlocal.SupprimerChamps()
                gsvlocal.TypeDeGroupe = 3103
                ' datePrestation must parse with CDate under the current culture. Elsewhere
                ' dateReference is handled as a yyyyMMdd string.
                gsvlocal.AjouterChamp(contextetarifairePS(CDate(datePrestation)))
                gsvlocal.AjouterChamp(contextetarifaireBS(CDate(datePrestation)))
                ssvreponse = FISISV_SRT_CompleterZoneEntree(gsvlocal.Buffer, gsvlocal.Taillebuffer)
                ssvreponse = FISISV_SRT_ConsulterDonnee("TB11-3", dateReference)
                If TrapSSVError(ssvreponse) <> 0 Then
                    erreur = True
                    Return listeChoix
                End If

                ' t_phases is filled from index 1. The ReDim to i + 1 leaves index 0 unused, and
                ' after the loop i equals the number of records read. Despite its name, the array
                ' holds every modifier code and label from table TB11-3.
                i = 0
                Do Until ssvreponse = -4
                    StrBuffer = New String(CChar(" "), 1000)
                    ssvreponse = FISISV_RecupStruct(i, StrBuffer, 1000)
                    If Not ssvreponse = -4 Then
                        gsvlocal.Buffer = StrBuffer
                        ReDim Preserve t_phases(i + 1)
                        t_phases(i + 1).code = gsvlocal.Champ(0)
                        t_phases(i + 1).libelle = gsvlocal.Champ(1)
                        i = i + 1
                    End If
                Loop
                'charger la liste des modificateurs compatibles dans la librairie
                listemodificateurs = getModificateursCompatibles(CDate(datePrestation), pActe, pActivite)

                'puis en contrepartie on teste la compatibilité de l'acte principal avec celui-ci
                'pour chaque modificateur
                For y As Integer = 1 To i
                    ' Each candidate starts as allowed. Each check runs only while it is still
                    ' allowed, so the first failing check decides the outcome.
                    detailcodecho = True
                    If typeChoix = structures_publiques_fse.typeChoixDetails.MODIFICATEUR1 Then
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod2, CDate(datePrestation))
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod3, CDate(datePrestation))
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod4, CDate(datePrestation))
                    ElseIf typeChoix = structures_publiques_fse.typeChoixDetails.MODIFICATEUR2 Then
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod1, CDate(datePrestation))
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod3, CDate(datePrestation))
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod4, CDate(datePrestation))
                    ElseIf typeChoix = structures_publiques_fse.typeChoixDetails.MODIFICATEUR3 Then
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod1, CDate(datePrestation))
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod2, CDate(datePrestation))
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod4, CDate(datePrestation))
                    ElseIf typeChoix = structures_publiques_fse.typeChoixDetails.MODIFICATEUR4 Then
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod1, CDate(datePrestation))
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod2, CDate(datePrestation))
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod3, CDate(datePrestation))
                    End If
                    ' RC3 keeps the candidate only if it appears among the act's compatible
                    ' modifiers.
                    If detailcodecho Then detailcodecho = RC3(listemodificateurs, t_phases(y).code, libelleretour)
                    ' Modifier "F" is also rejected when controleokferie fails for the prestation
                    ' date, given the speciality code of the current CPS situation.
                    If t_phases(y).code = "F" Then
                        If Not controleokferie("", datePrestation, Val(situcps(situec).Fields(CPS_CODE_SPECIALITE))) Then detailcodecho = False
                    End If
                    ' This first pass adds only accepted modifiers, all enabled. They therefore
                    ' appear right after "(Aucun)" and ahead of the rejected ones.
                    If detailcodecho Then
                        listeChoix.Add(New structures_publiques_fse.choixDetail(t_phases(y).code & " - " & t_phases(y).libelle, t_phases(y).code, detailcodecho))
                    End If
                Next

                'Mais il faut aussi tester la compatibilité de l'acte principal avec LUI-ci
                'pour chaque modificateur
                For y As Integer = 1 To i
                    detailcodecho = True
                    If typeChoix = structures_publiques_fse.typeChoixDetails.MODIFICATEUR1 Then
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod2, CDate(datePrestation))
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod3, CDate(datePrestation))
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod4, CDate(datePrestation))
                    ElseIf typeChoix = structures_publiques_fse.typeChoixDetails.MODIFICATEUR2 Then
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod1, CDate(datePrestation))
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod3, CDate(datePrestation))
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod4, CDate(datePrestation))
                    ElseIf typeChoix = structures_publiques_fse.typeChoixDetails.MODIFICATEUR3 Then
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod1, CDate(datePrestation))
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod2, CDate(datePrestation))
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod4, CDate(datePrestation))
                    ElseIf typeChoix = structures_publiques_fse.typeChoixDetails.MODIFICATEUR4 Then
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod1, CDate(datePrestation))
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod2, CDate(datePrestation))
                        If detailcodecho Then detailcodecho = CCAMmod.CCAM_ModificateursCompatibles(t_phases(y).code, mod3, CDate(datePrestation))
                    End If
                    If detailcodecho Then detailcodecho = RC3(listemodificateurs, t_phases(y).code, libelleretour)
                    If t_phases(y).code = "F" Then
                        If Not controleokferie("", datePrestation, Val(situcps(situec).Fields(CPS_CODE_SPECIALITE))) Then detailcodecho = False
                    End If
                    If Not detailcodecho Then
                        listeChoix.Add(New structures_publiques_fse.choixDetail(t_phases(y).code & " - " & t_phases(y).libelle, t_phases(y).code, detailcodecho))
                    End If
                Next

            ' The exemption justification list is fixed and has no "(Aucun)" entry, so one of
            ' these codes is always expected.
            Case structures_publiques_fse.typeChoixDetails.JUSTIFICATIF_EXONERATION
                listeChoix.Add(New structures_publiques_fse.choixDetail("0 - Pas d'exonération", "0", True))
                listeChoix.Add(New structures_publiques_fse.choixDetail("3 - Soins particuliers exonérés", "3", True))
                listeChoix.Add(New structures_publiques_fse.choixDetail("4 - Soins relatifs aux ALD", "4", True))
                listeChoix.Add(New structures_publiques_fse.choixDetail("5 - Assuré ou bénéficiaire exonéré", "5", True))
                listeChoix.Add(New structures_publiques_fse.choixDetail("6 - Exonération régimes spéciaux", "6", True))
                listeChoix.Add(New structures_publiques_fse.choixDetail("7 - Soins exonérés dans le cadre d'un dispositif de prévention", "7", True))
                listeChoix.Add(New structures_publiques_fse.choixDetail("8 - Réservé Régime Général", "8", True))
                listeChoix.Add(New structures_publiques_fse.choixDetail("9 - FSV", "9", True))
                listeChoix.Add(New structures_publiques_fse.choixDetail("C - Soins exonérés du fait de la nature de l'acte ou du dépassement du seuil", "C", True))
            Case structures_publiques_fse.typeChoixDetails.QUALIFICATIF_DEPENSE
                listeChoix.Add(New structures_publiques_fse.choixDetail("(Aucun)", "", True))
                listeChoix.Add(New structures_publiques_fse.choixDetail("D - Entente directe", "D", True))
                listeChoix.Add(New structures_publiques_fse.choixDetail("E - Exigence particulière", "E", True))
                listeChoix.Add(New structures_publiques_fse.choixDetail("F - Déplacement non prescrit", "F", True))
                listeChoix.Add(New structures_publiques_fse.choixDetail("G - Acte gratuit", "G", True))
                listeChoix.Add(New structures_publiques_fse.choixDetail("N - Acte non remboursable", "N", True))
                ' The four overrun qualifiers A, M, B and C are offered only when the current card
                ' is of type CPX. "L" is added after them in every case.
                If Interface_entree_cps.getTypeCpsActuelle = typeCps.CPX Then
                    listeChoix.Add(New structures_publiques_fse.choixDetail("A - Dépassement autorisé", "A", True))
                    listeChoix.Add(New structures_publiques_fse.choixDetail("M - Dépassement maîtrisé", "M", True))
                    listeChoix.Add(New structures_publiques_fse.choixDetail("B - Dépassement autorisé et entente directe", "B", True))
                    listeChoix.Add(New structures_publiques_fse.choixDetail("C - Dépassement maîtrisé et exigence particulière", "C", True))
                End If
                listeChoix.Add(New structures_publiques_fse.choixDetail("L - Prestation soumise à un accord de prise en charge SMG", "L", True))
            Case structures_publiques_fse.typeChoixDetails.CODE_ENTENTE_PREALABLE
                listeChoix.Add(New structures_publiques_fse.choixDetail("(Aucun)", "", True))
                listeChoix.Add(New structures_publiques_fse.choixDetail("0 - Délai passé sans réponse", "0", True))
                listeChoix.Add(New structures_publiques_fse.choixDetail("4 - Réponse favorable obtenue", "4", True))
                listeChoix.Add(New structures_publiques_fse.choixDetail("5 - Soins d 'urgence manifeste", "5", True))
            Case structures_publiques_fse.typeChoixDetails.CODE_REGROUPEMENT
                ' Grouping codes are read from table TB13-1 with an empty input zone: nothing is
                ' added to the zone before consulting.
                ssvreponse = FISISV_SRT_CommencerZoneEntree()
                ssvreponse = FISISV_SRT_ConsulterDonnee("TB13-1", dateReference)
                If TrapSSVError(ssvreponse) <> 0 Then
                    erreur = True
                    Return listeChoix
                End If

                i = 0
                Do Until ssvreponse = -4
                    StrBuffer = New String(CChar(" "), 1000)
                    ssvreponse = FISISV_RecupStruct(i, StrBuffer, 1000)
                    If Not ssvreponse = -4 Then
                        ' Records whose read returns 3130 are skipped. The index still advances,
                        ' so the following record is still read.
                        If Not ssvreponse = 3130 Then
                            gsvlocal.Buffer = StrBuffer
                            listeChoix.Add(New structures_publiques_fse.choixDetail(gsvlocal.Champ(0) & " - " & gsvlocal.Champ(1), gsvlocal.Champ(0), True))
                        End If
                        i = i + 1
                    End If
                Loop
            Case structures_publiques_fse.typeChoixDetails.ASSOCIATION_NON_PREVUE
                listeChoix.Add(New structures_publiques_fse.choixDetail("(Aucune)", " ", True))
                ssvreponse = FISISV_SRT_CommencerZoneEntree()
                gsvlocal.SupprimerChamps()
                gsvlocal.TypeDeGroupe = 3103
                ' dateReference is split as yyyyMMdd: characters 1 to 4 give the year, 5 to 6 the
                ' month and 7 to 8 the day. A shorter or non-numeric string makes CInt or the
                ' DateTime constructor throw.
                gsvlocal.AjouterChamp(contextetarifairePS(New System.DateTime(CInt(Left(dateReference, 4)), CInt(Mid(dateReference, 5, 2)), CInt(Mid(dateReference, 7, 2)))))
                gsvlocal.AjouterChamp(contextetarifaireBS(New System.DateTime(CInt(Left(dateReference, 4)), CInt(Mid(dateReference, 5, 2)), CInt(Mid(dateReference, 7, 2)))))
                ssvreponse = FISISV_SRT_CompleterZoneEntree(gsvlocal.Buffer, gsvlocal.Taillebuffer)
                ssvreponse = FISISV_SRT_ConsulterDonnee("TB02-2", dateReference)

                If TrapSSVError(ssvreponse) <> 0 Then
                    erreur = True
                    Return listeChoix
                End If
                i = 0
                Do Until ssvreponse = -4
                    StrBuffer = New String(CChar(" "), 1000)
                    ssvreponse = FISISV_RecupStruct(i, StrBuffer, 1000)
                    If Not ssvreponse = -4 Then
                        gsvlocal.Buffer = StrBuffer
                        ' t_activites is indexed from 1, like t_phases above, so the later loop
                        ' runs from 1 to i.
                        ReDim Preserve t_activites(i + 1)
                        t_activites(i + 1).code = gsvlocal.Champ(0)

                        ' While encoursagrement is set, the fixed labels replace the table labels
                        ' for codes 1 to 4. Any other code is then left without a label.
                        If encoursagrement Then
                            Select Case gsvlocal.Champ(0)
                                Case "1"
                                    t_activites(i + 1).libelle = "Mêmes voies d'abord"
                                Case "2"
                                    t_activites(i + 1).libelle = "Voies d'abord différentes"
                                Case "3"
                                    t_activites(i + 1).libelle = "Association de plus de 3 actes"
                                Case "4"
                                    t_activites(i + 1).libelle = "Activité d'anesthésie"
                            End Select
                        Else
                            t_activites(i + 1).libelle = gsvlocal.Champ(1)

                        End If
                        i = i + 1
                    End If
                Loop

                ' For each association code, a new input zone is built with the code and the
                ' tariff context, and table TB02-1 is consulted. Only its first record is read, to
                ' get a rate for the label.
                For y As Integer = 1 To i
                    ssvreponse = FISISV_SRT_CommencerZoneEntree()
                    gsvlocal.SupprimerChamps()
                    gsvlocal.TypeDeGroupe = 3122
                    gsvlocal.AjouterChamp(t_activites(y).code)
                    ssvreponse = FISISV_SRT_CompleterZoneEntree(gsvlocal.Buffer, gsvlocal.Taillebuffer)

                    gsvlocal.SupprimerChamps()
                    gsvlocal.TypeDeGroupe = 3103
                    gsvlocal.AjouterChamp(contextetarifairePS(New System.DateTime(CInt(Left(dateReference, 4)), CInt(Mid(dateReference, 5, 2)), CInt(Mid(dateReference, 7, 2)))))
                    gsvlocal.AjouterChamp(contextetarifaireBS(New System.DateTime(CInt(Left(dateReference, 4)), CInt(Mid(dateReference, 5, 2)), CInt(Mid(dateReference, 7, 2)))))
                    ssvreponse = FISISV_SRT_CompleterZoneEntree(gsvlocal.Buffer, gsvlocal.Taillebuffer)
                    ssvreponse = FISISV_SRT_ConsulterDonnee("TB02-1", dateReference)
                    ' A failure on any code returns at once. The list then holds "(Aucune)" and
                    ' the codes already processed.
                    If TrapSSVError(ssvreponse) <> 0 Then
                        erreur = True
                        Return listeChoix
                    End If
                    StrBuffer = New String(CChar(" "), 1000)
                    ssvreponse = FISISV_RecupStruct(0, StrBuffer, 1000)
                    If Not ssvreponse = -4 Then
                        gsvlocal.Buffer = StrBuffer
                        ' Field 0 is read as a rate whose last digit is a decimal. For example
                        ' "500" gives CInt("50") then "." and "0", shown as "(50.0%)". A
                        ' one-character field leaves an empty string for CInt, which throws.
                        listeChoix.Add(New structures_publiques_fse.choixDetail(
                            t_activites(y).code & " - " & t_activites(y).libelle & " (" & CInt(Left(gsvlocal.Champ(0), Len(gsvlocal.Champ(0)) - 1)).ToString("0") & "." & Right(gsvlocal.Champ(0), 1) & "%)",
                            t_activites(y).code, True))
                    End If
                Next

            ' An unknown choice type returns an empty list with erreur set.
            Case Else
                erreur = True
                Return listeChoix
        End Select
        Return listeChoix
    End Function

    ''' <summary>
    ''' Returns every modifier that table CCAM-6 lists for the act and activity at DateReference.
    ''' Each record holds code and label pairs, in alternating fields.
    ''' </summary>
    Public Function getModificateursCompatibles(DateReference As DateTime, CodeActe As String, codeactivite As String) As List(Of Interface_entree_librairie.tModificateurs)

        Dim BufferRetour As String = Space$(1000)
        Dim SsvExecReponse As Integer
        Dim NumChamp As Integer
        Dim NumGroupe As Integer
        Dim listeModificateurs As New List(Of Interface_entree_librairie.tModificateurs)


        ' On regarde si SSV en service , le cas échéant , on le démarre.
        SsvExecReponse = FISISV_SRT_CommencerZoneEntree()
        ' Errors from starting and filling the input zone are passed to TrapSSVError, but its
        ' result is not checked here. Only a failed consultation ends the function early, with an
        ' empty list.
        Call TrapSSVError(SsvExecReponse)

        ' Apres initialisation du service on reporte le contexte dans le SSV
        ' Que doit on mettre en entree :
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3101
        gsvmotcle.AjouterChamp(CodeActe)
        gsvmotcle.AjouterChamp(codeactivite)

        SsvExecReponse = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        Call TrapSSVError(SsvExecReponse)

        ' The date is formatted as yyyyMMdd, the same form the consultation receives in
        ' getListeChoix.
        SsvExecReponse = FISISV_SRT_ConsulterDonnee("CCAM-6", DateReference.ToString("yyyyMMdd"))
        If TrapSSVError(SsvExecReponse, 0) <> 0 Then Return listeModificateurs

        ' Parcourt l'ensemble des Modificateurs du code CCAM.
        NumGroupe = 0
        Do
            ' The buffer is refilled with null characters before each read, so nothing from the
            ' previous record remains.
            BufferRetour = New String(vbNullChar, 1000)
            SsvExecReponse = FISISV_RecupStruct(NumGroupe, BufferRetour, 1000)
            ' Reading stops at the first non-positive result. That covers both the end of the
            ' records and any read error, and the modifiers already collected are returned.
            If SsvExecReponse > 0 Then
                NumGroupe = NumGroupe + 1

                gsvmotcle.Buffer = BufferRetour
                ' Fields are taken two at a time: field n is a code and n + 1 its label. A record
                ' with fields A, x, B, y adds A/x and B/y.
                For NumChamp = 0 To gsvmotcle.NombreDeChamps - 1 Step 2
                    Dim monmodificateur As Interface_entree_librairie.tModificateurs
                    monmodificateur.code_modificateur = gsvmotcle.Champ(NumChamp)
                    monmodificateur.libelle_modificateur = gsvmotcle.Champ(NumChamp + 1)
                    listeModificateurs.Add(monmodificateur)
                Next
            End If
        Loop While SsvExecReponse > 0
        Return listeModificateurs
    End Function

    ''' <summary>
    ''' Linear search, so the first entry with a matching code wins. On a match the label is written
    ''' to libelle through ByRef. With no match or an empty list it returns False and leaves libelle
    ''' unchanged.
    ''' </summary>
    Public Function RC3(ByRef listeModificateurs As List(Of Interface_entree_librairie.tModificateurs), ByRef modificateur As String, ByRef libelle As String) As Boolean

        For Each element As Interface_entree_librairie.tModificateurs In listeModificateurs
            ' The comparison follows Option Compare Text, so letter case is ignored when matching
            ' codes.
            If element.code_modificateur = modificateur Then
                libelle = element.libelle_modificateur
                Return True
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' Asks the library to run the age check C-Age-1 for one modifier, given a birth date, and
    ''' returns True only when that check returns 0.
    ''' </summary>
    Public Function RC4(DateReference As DateTime, codemodificateur As String, Datenaissance As String) As Boolean
        Dim BufferRetour As String = Space$(10000)
        Dim SsvExecReponse As Integer

        ' On regarde si SSV en service , le cas échéant , on le démarre.
        SsvExecReponse = FISISV_SRT_CommencerZoneEntree()
        Call TrapSSVError(SsvExecReponse)

        ' Apres initialisation du service on reporte le contexte dans le SSV
        ' Que doit on mettre en entree :
        gsvmotcle.SupprimerChamps()
        ' Group 3210 carries the birth date first and the modifier code second, in the order the
        ' control reads them.
        gsvmotcle.TypeDeGroupe = 3210
        gsvmotcle.AjouterChamp(Datenaissance)
        gsvmotcle.AjouterChamp(codemodificateur)

        SsvExecReponse = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        Call TrapSSVError(SsvExecReponse)

        ' Demande le controle de l'age pour le modificateur :
        SsvExecReponse = FISISV_SRT_ControlerDonnees("C-Age-1", DateReference.ToString("yyyyMMdd"))
        ' TrapSSVError is called for its handling of any error. The result is decided only by the
        ' raw response tested below, so any non-zero response gives False.
        Call TrapSSVError(SsvExecReponse)

        If SsvExecReponse = 0 Then
            RC4 = True
        Else
            RC4 = False
        End If

    End Function


End Module
End Namespace
