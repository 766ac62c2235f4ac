' Works on the card data held in the shared VITALE structure and on the invoice being built in
' facfse, using VITALE_TYPE_LECTURE to choose how the beneficiary records are laid out. Rights and
' conventional-situation periods are scanned by turning their start and end fields into dates. An
' empty start is read as a far-past date and an empty end as a far-future one, so open bounds
' cover practically any date. Some routines only read those periods to answer a date question,
' while others write back into them, into facfse.ident.cc or into assurecomp131, so call order
' decides which state later steps see. The reference date for the checks can first be picked from
' the prescription, entry or service dates. Option Compare Text makes every string comparison
' here, including Select Case on codes, ignore letter case.
Option Compare Text
Imports Teleservices
Imports Teleservices.Structures_publiques_services
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.structures_publiques_cps
Imports Teleservices.Vitale_function

Namespace ZenveLio
Partial Module vbcartevitale

    ''' <summary>
    ''' Flags the period of beneficiary benef that contains datedefin and returns True when one was
    ''' flagged. A null read type, a read type with no branch here, or no matching period returns
    ''' False. The comparison is inclusive at both ends, so a period ending on datedefin still
    ''' counts.
    ''' </summary>
    Public Function forceunald(benef As Integer, datedefin As Date, acteEnSerie As Boolean) As Boolean
        Dim tDebell As Date
        Dim datedebdrmax As Date
        Dim col As Short
        Dim datedeb, datefin As Date
        Dim poscar As Short
        Dim nsit As Short
        Dim nombresit As Short
        Dim rep As Boolean = True

        forceunald = False

        ' Read before the read type is checked, so cbenef(benef) must exist even when the function
        ' then exits at once.
        nsit = VITALE.cbenef(benef).nbpercc

        If VITALE_TYPE_LECTURE = typevitale.vitale_null Then Exit Function

        Select Case VITALE_TYPE_LECTURE
            Case typevitale.vitale_fabriquant
                If Rech_date_AMO(CStr(datedefin), facfse.ident.datpres, CStr(facfse.ident.datfse), typps, situcps(situec).Fields(13), Not acteEnSerie, datedefin, datedefin, VITALE.assure.Fields(CInt(VITALE_CODE_REGIME))) <> 1 Then tDebell = Now
                ' For a manufacturer read the benef Fields form one flat list. At offset
                ' VITALE_NOMBRE_PERIODES_DROITS_AMO (N) there is a count followed by two fields
                ' per period, then a second count with two fields per entry, then a third count
                ' with four fields per AMO right. With nsit = 1 and a second count of 2, that
                ' count sits at N+3, poscar becomes N+8, the rights count is read there and the
                ' first right starts at N+9.
                nsit = Val(VITALE.benef(benef).Fields(CInt(VITALE_NOMBRE_PERIODES_DROITS_AMO)))
                nombresit = Val(VITALE.benef(benef).Fields(CInt(VITALE_NOMBRE_PERIODES_DROITS_AMO + 2 * nsit + 1)))
                poscar = CShort(VITALE_NOMBRE_PERIODES_DROITS_AMO + 2 * nsit + 1 + 2 * nombresit + 1)
                datedebdrmax = CDate(vbnulldate)
                datefin = CDate(vbnulldate)
                nombresit = Val(VITALE.benef(benef).Fields(CInt(poscar)))
                poscar = CShort(poscar + 1)
                'parcours de tous les droits AMO
                For col = 0 To nombresit - 1
                    ' Each right spans four fields from poscar + 4 * col: start, end, then two
                    ' more, the last of which receives the flag below.
                    If VITALE.benef(benef).Fields(poscar + 4 * col) = "" Then
                        datedeb = CDate("01/01/1800")
                    Else
                        datedeb = CDate(cvdatejjmmaaaa(VITALE.benef(benef).Fields(poscar + 4 * col)))
                    End If
                    If VITALE.benef(benef).Fields(poscar + 4 * col + 1) = "" Then
                        datefin = CDate("31/12/3999")
                    Else
                        datefin = CDate(cvdatejjmmaaaa(VITALE.benef(benef).Fields(poscar + 4 * col + 1)))
                    End If
                    ' Every right whose range contains datedefin gets its fourth field set to "1",
                    ' and the loop keeps going, so several overlapping rights can all be flagged.
                    If datedeb <= datedefin And datefin >= datedefin Then
                        VITALE.benef(benef).Fields(poscar + 4 * col + 2 + 1) = "1"
                        forceunald = True
                    End If
                Next
                Exit Function
            Case typevitale.vitale_lecteur2
                'analyse des situations conventionnelles
                If nsit = 0 Then
                    VITALE.cbenef(benef).nbpercc = CShort(VITALE.cbenef(benef).nbpercc + 1)
                    ' Preserve keeps the earlier situations; the next ReDim gives the new entry
                    ' four Fields slots, 0 to 3.
                    ReDim Preserve VITALE.cbenef(benef).percc(VITALE.cbenef(benef).nbpercc)
                    ReDim VITALE.cbenef(benef).percc(VITALE.cbenef(benef).nbpercc).Fields(3)
                    VITALE.cbenef(benef).percc(VITALE.cbenef(benef).nbpercc).Fields(0) = ""
                    VITALE.cbenef(benef).percc(VITALE.cbenef(benef).nbpercc).Fields(1) = ""
                    VITALE.cbenef(benef).percc(VITALE.cbenef(benef).nbpercc).Fields(2) = "1"
                    VITALE.cbenef(benef).percc(VITALE.cbenef(benef).nbpercc).Fields(3) = "0100"
                    forceunald = True
                    Exit Function
                End If
                ' Unlike the manufacturer branch, only the first situation covering datedefin is
                ' flagged before returning.
                For col = 1 To nsit
                    If VITALE.cbenef(benef).percc(col).Fields(0) = "" Then
                        datedeb = CDate("01/01/1800")
                    Else
                        datedeb = CDate(cvdatejjmmaaaa(VITALE.cbenef(benef).percc(col).Fields(0)))
                    End If
                    If VITALE.cbenef(benef).percc(col).Fields(1) = "" Then
                        datefin = CDate("31/12/3999")
                    Else
                        datefin = CDate(cvdatejjmmaaaa(VITALE.cbenef(benef).percc(col).Fields(1)))
                    End If
                    If datedeb <= datedefin And datefin >= datedefin Then
                        forceunald = True
                        VITALE.cbenef(benef).percc(col).Fields(2) = "1"
                        Exit Function
                    End If
                Next col
                ' Reached when no situation covers datedefin; the user is warned and the function
                ' returns False.
                teleservices_librairie.afficherPopUp("On n'a jamais trouvé la situation correspondante", popupErreurType.ERREUR)
                Exit Function
        End Select
    End Function

    ''' <summary>
    ''' Answers only for a reader-2 read; every other read type returns False. Returns True when the
    ''' next-to-last conventional situation has a code ending in "03" and the last one does not. For
    ''' example codes "0100", "0103", "0100" with nsit = 3 give True at col = 2. With fewer than two
    ''' situations col never equals nsit - 1, so the result is False.
    ''' </summary>
    Public Function onestenfindematernite(benef As Integer, refDate As Date) As Boolean
        Dim col As Short
        Dim datedeb, datefin As Date
        Dim nsit As Short

        onestenfindematernite = False

        If VITALE_TYPE_LECTURE = typevitale.vitale_null Then Exit Function

        Select Case VITALE_TYPE_LECTURE
            Case typevitale.vitale_fabriquant
                Exit Function
            Case typevitale.vitale_lecteur
                Exit Function
            Case typevitale.vitale_lecteur2
                'analyse des situations conventionnelles
                nsit = VITALE.cbenef(benef).nbpercc
                'parcours de toutes les situations conventionnelles
                For col = 1 To nsit
                    If VITALE.cbenef(benef).percc(col).Fields(0) = "" Then
                        datedeb = CDate("01/01/1800")
                    Else
                        datedeb = CDate(cvdatejjmmaaaa(VITALE.cbenef(benef).percc(col).Fields(0)))
                    End If
                    If VITALE.cbenef(benef).percc(col).Fields(1) = "" Then
                        datefin = CDate("31/12/3999")
                    Else
                        datefin = CDate(cvdatejjmmaaaa(VITALE.cbenef(benef).percc(col).Fields(1)))
                    End If
                    If Right(VITALE.cbenef(benef).percc(col).Fields(3), 2) = "03" Then
                        If col = nsit - 1 Then
                            If Right(VITALE.cbenef(benef).percc(nsit).Fields(3), 2) <> "03" Then
                                onestenfindematernite = True
                                Exit For
                            End If
                        End If
                    End If
                Next col
                Exit Function
        End Select
    End Function

    ''' <summary>
    ''' Clears the complementary contract data on the current invoice and the mutual contract
    ''' number. Most fields become empty strings, modegestion becomes 0 and the flags become False.
    ''' referencejustif, however, is reset to sixteen spaces and nonaccordAMO to a single space
    ''' rather than to empty.
    ''' </summary>
    Public Sub razcontratcomp()

        facfse.ident.topcmu = False
        enrmut.nocontrat = ""
        facfse.ident.cc.aiguillage = ""
        facfse.ident.cc.contrat = ""
        facfse.ident.cc.contratEDI = ""
        facfse.ident.cc.criteresecondaire = ""
        facfse.ident.cc.domaine = ""
        facfse.ident.cc.hote = ""
        facfse.ident.cc.identifiantassureAMC = ""
        facfse.ident.cc.indictrt = ""
        facfse.ident.cc.modegestion = 0
        facfse.ident.cc.noadherent = ""
        facfse.ident.cc.normeretour = ""
        facfse.ident.cc.operateurreglement = ""
        facfse.ident.cc.piecejustif = ""
        facfse.ident.cc.referencejustif = "                "
        facfse.ident.cc.Routage = ""
        facfse.ident.cc.service = ""
        ' A contract type of "01" survives the reset; any other value is cleared.
        If facfse.ident.cc.typecontrat <> "01" Then facfse.ident.cc.typecontrat = "" 'pas de razconv() 22/01/07
        facfse.ident.cc.typeconvention = ""
        facfse.ident.cc.typeservice = ""
        facfse.ident.cc.desactivationSTS = False
        facfse.ident.cc.nonaccordAMO = " "
        facfse.ident.tpcoordonne = False
        facfse.ident.mutuelleforcee = False
        facfse.ident.cc.numeroAMC = ""

    End Sub

    ''' <summary>
    ''' Returns the date against which the card is read and sets libelle to the label of the date
    ''' chosen. For types "R", "A", "B" and "P", a date given as text is used only when IsDate
    ''' accepts it and its year is after 1900. Otherwise datderprest is returned with the label
    ''' "Date prestation". For example typeps "R", specialite "18" and a datpres in year 1900 fall
    ''' back to datderprest.
    ''' </summary>
    Public Function determinedatelecturevitale(typeps As String, ByRef specialite As String, ByRef datderprest As Date, ByRef datpres As String, ByRef datesaisie As String, ByRef libelle As String) As Date

        Select Case typeps

            Case "R"
                Select Case specialite
                    ' These specialties take the start-of-care date from datpres; every other "R"
                    ' specialty uses datesaisie, labelled as the first act date.
                    Case "18", "19", "36", "44", "45"
                        If IsDate(datpres) Then
                            If CDate(datpres).Year > 1900 Then
                                determinedatelecturevitale = CDate(datpres)
                                libelle = "Date début soins"
                            Else
                                determinedatelecturevitale = datderprest
                                libelle = "Date prestation"
                            End If
                        Else
                            determinedatelecturevitale = datderprest
                            libelle = "Date prestation"
                        End If
                    Case Else
                        If IsDate(datesaisie) Then
                            If CDate(datesaisie).Year > 1900 Then
                                determinedatelecturevitale = CDate(datesaisie)
                                libelle = "Date premier acte"
                            Else
                                determinedatelecturevitale = datderprest
                                libelle = "Date prestation"
                            End If
                        Else
                            determinedatelecturevitale = datderprest
                            libelle = "Date prestation"
                        End If
                End Select


            Case "A", "B", "P"
                ' Specialty "27" whose first entered service belongs to the "LPP" nomenclature
                ' uses the service date directly. Because And evaluates both sides, saisiefse(0)
                ' is read on every A, B or P call, not only for specialty 27.
                If specialite = "27" And donfds.typenomenclature(saisiefse(0).prestasaisie) = "LPP" Then
                    determinedatelecturevitale = datderprest
                    libelle = "Date prestation"
                Else
                    If IsDate(datpres) Then
                        If CDate(datpres).Year > 1900 Then
                            determinedatelecturevitale = CDate(datpres)
                            libelle = "Date prescription"
                        Else
                            determinedatelecturevitale = datderprest
                            libelle = "Date prestation"
                        End If
                    Else
                        determinedatelecturevitale = datderprest
                        libelle = "Date prestation"
                    End If
                End If

            ' Other types try datpres, then datesaisie, then datderprest, with no year check, and
            ' leave libelle unchanged.
            Case Else
                If IsDate(datpres) Then
                    determinedatelecturevitale = CDate(datpres)
                Else
                    If IsDate(datesaisie) Then
                        determinedatelecturevitale = CDate(datesaisie)
                    Else
                        determinedatelecturevitale = datderprest
                    End If
                End If
        End Select
    End Function

    ''' <summary>
    ''' Fills assurecomp131 as a 14-field block of type 101 from the insured record. Assure fields 0
    ''' and 1 keep their positions, fields 2 to 8 move to slots 6 to 12 with field 3 trimmed, and
    ''' slots 2 to 5 and 13 stay empty. ReDim without Preserve drops whatever the block held before.
    ''' </summary>
    Public Sub conversion40_101()

        ' bloc 101 utilisé pour l' AT ou hors AT sur dossier majeur 
        ReDim assurecomp131.Fields(13)
        assurecomp131.FieldsCount = 14
        assurecomp131.Type = 101
        assurecomp131.Fields(0) = VITALE.assure.Fields(0)
        assurecomp131.Fields(1) = VITALE.assure.Fields(1)
        assurecomp131.Fields(2) = ""
        assurecomp131.Fields(3) = ""
        assurecomp131.Fields(4) = ""
        assurecomp131.Fields(5) = ""
        assurecomp131.Fields(6) = VITALE.assure.Fields(2)
        assurecomp131.Fields(7) = Trim(VITALE.assure.Fields(3))
        assurecomp131.Fields(8) = VITALE.assure.Fields(4)
        assurecomp131.Fields(9) = VITALE.assure.Fields(5)
        assurecomp131.Fields(10) = VITALE.assure.Fields(6)
        assurecomp131.Fields(11) = VITALE.assure.Fields(7)
        assurecomp131.Fields(12) = VITALE.assure.Fields(8)
        assurecomp131.Fields(13) = ""

    End Sub

    ''' <summary>
    ''' Builds the same 14-field type 101 block from a shorter insured record. Assure fields 1 to 6
    ''' go to slots 7 to 12, with field 3 trimmed into slot 9, while slots 0 to 6 and 13 stay empty.
    ''' It overwrites assurecomp131 just as conversion40_101 does, so whichever runs last decides
    ''' its content.
    ''' </summary>
    Public Sub conversion4_101()

        ReDim assurecomp131.Fields(13)
        assurecomp131.FieldsCount = 14
        assurecomp131.Type = 101
        assurecomp131.Fields(0) = ""
        assurecomp131.Fields(1) = ""
        assurecomp131.Fields(2) = ""
        assurecomp131.Fields(3) = ""
        assurecomp131.Fields(4) = ""
        assurecomp131.Fields(5) = ""
        assurecomp131.Fields(6) = ""
        assurecomp131.Fields(7) = VITALE.assure.Fields(1)
        assurecomp131.Fields(8) = VITALE.assure.Fields(2)
        assurecomp131.Fields(9) = Trim(VITALE.assure.Fields(3))
        assurecomp131.Fields(10) = VITALE.assure.Fields(4)
        assurecomp131.Fields(11) = VITALE.assure.Fields(5)
        assurecomp131.Fields(12) = VITALE.assure.Fields(6)
        assurecomp131.Fields(13) = ""

    End Sub

    ''' <summary>
    ''' Returns True when refdate falls outside every AMO rights period of the beneficiary. The
    ''' beneficiary is passed explicitly or, with the default -1, taken from the shared benec. A
    ''' card read without group 105 counts as outside when useVitale is set, while a beneficiary
    ''' with no periods counts as inside.
    ''' </summary>
    Public Function referencehorsdroitsAMO(ByRef refdate As Date, useVitale As Boolean, Optional beneficiaire As Integer = -1) As Boolean
        Dim indexperamo As Integer
        'V1.13.014
        Dim benec As Integer = If(beneficiaire = -1, structures_publiques_cartevitale.benec, beneficiaire)

        If Not VITALE.cbenef(benec).presencegroupe105 And useVitale Then  ' V1.11.012
            referencehorsdroitsAMO = True
            Exit Function
        End If

        referencehorsdroitsAMO = False
        If VITALE.cbenef(benec).nbperdamo = 0 Then Exit Function

        '  V1.11.013

        referencehorsdroitsAMO = True
        ' The result starts at True, and each period that covers refdate turns it to False; the
        ' loop does not stop early. A period with an end field whose two fields don't both convert
        ' to dates is ignored.
        For indexperamo = 1 To VITALE.cbenef(benec).nbperdamo
            If VITALE.cbenef(benec).perdamo(indexperamo).Fields(1) <> "" Then
                'velocite
                If IsDate(cvdatejjmmaaaa(Trim(VITALE.cbenef(benec).perdamo(indexperamo).Fields(0)))) And IsDate(cvdatejjmmaaaa(VITALE.cbenef(benec).perdamo(indexperamo).Fields(1))) Then

                    ' DateDiff in days is positive when the start is after refdate and negative
                    ' when the end is before it, so both bounds are inclusive. A refdate 14 days
                    ' after the start and 16 days before the end gives -14 and 16, so that period
                    ' covers it.
                    If DateDiff(DateInterval.Day, refdate, CDate(cvdatejjmmaaaa(VITALE.cbenef(benec).perdamo(indexperamo).Fields(0)))) > 0 Then Continue For
                    If DateDiff(DateInterval.Day, refdate, CDate(cvdatejjmmaaaa(VITALE.cbenef(benec).perdamo(indexperamo).Fields(1)))) < 0 Then Continue For

                    referencehorsdroitsAMO = False
                End If
            Else
                ' An empty end field is taken as an open right, so it counts as covering refdate
                ' whatever its start.
                referencehorsdroitsAMO = False
            End If


        Next
    End Function

    ''' <summary>
    ''' Reconciles the complementary contract with the ACS tiers payant option, asking the user with
    ''' Yes/No/Cancel boxes and writing the outcome to the ByRef arguments. Cancel makes it return
    ''' False; every other path returns True, even when nothing changed.
    ''' </summary>
    Public Function gererLeTiersPayantCoordonne(indexBeneficiaire As Integer, ByRef ACSTOPMforce As Boolean, ByRef contrat As String, ByRef modifAutoContrat As Boolean, ByRef routage As String, en_AME As Boolean) As Boolean


        Dim rep As MsgBoxResult
        Dim typeACS As String

        If TPACS.optionTPACS = TierPayantACS.TPCoordonne Then
            Select Case VITALE.benef(indexBeneficiaire).Fields(CInt(VITALE_SERVICE_AMO))
                Case "12", "13", "14"
                    ' Under coordinated tiers payant, a question is asked only for AMO service
                    ' codes "12", "13" and "14" with a contract present that is not one of the
                    ' three ACS numbers.
                    If contrat <> "" And contrat <> NO_CONTRAT_ACS_A And contrat <> NO_CONTRAT_ACS_B And contrat <> NO_CONTRAT_ACS_C Then
                        rep = MsgBox("Option tiers payant coordonné choisie et contrat complémentaire présent" & vbCrLf & "Voulez-vous faire du TP coordonné?", MsgBoxStyle.YesNoCancel)
                        If rep = MsgBoxResult.Cancel Then
                            gererLeTiersPayantCoordonne = False
                            Exit Function
                        End If
                        ' Yes replaces the contract with the ACS number matching the service code
                        ' (12 to A, 13 to B, 14 to C), routes it "RO" and resets the beneficiary's
                        ' complementary data and mutual lists to zero counts. Later steps
                        ' therefore see no card mutual. No keeps the contract and forces the
                        ' complementary part as TOPM.
                        If rep = MsgBoxResult.Yes Then
                            modifAutoContrat = True
                            If VITALE.benef(indexBeneficiaire).Fields(CInt(VITALE_SERVICE_AMO)) = "12" Then contrat = NO_CONTRAT_ACS_A
                            If VITALE.benef(indexBeneficiaire).Fields(CInt(VITALE_SERVICE_AMO)) = "13" Then contrat = NO_CONTRAT_ACS_B
                            If VITALE.benef(indexBeneficiaire).Fields(CInt(VITALE_SERVICE_AMO)) = "14" Then contrat = NO_CONTRAT_ACS_C
                            routage = "RO"
                            If VITALE.cbenef(indexBeneficiaire).nbdonneescomp > 0 Then
                                VITALE.cbenef(indexBeneficiaire).nbdonneescomp = 0
                                ReDim VITALE.cbenef(indexBeneficiaire).donneescomp(0)
                            End If
                            If VITALE.cbenef(indexBeneficiaire).nbmutuelle > 0 Then
                                VITALE.cbenef(indexBeneficiaire).nbmutuelle = 0
                                VITALE.cbenef(indexBeneficiaire).nbpermutuelle = 0
                                ReDim VITALE.cbenef(indexBeneficiaire).mutuelle(0)
                                ReDim VITALE.cbenef(indexBeneficiaire).perdmut(0)
                            End If
                        Else
                            ACSTOPMforce = True
                        End If
                    End If

            End Select
        End If

        If TPACS.optionTPACS = TierPayantACS.TPConventionnel Then
            ' Under conventional tiers payant, estcontratcompACS gives the beneficiary's ACS type;
            ' an empty result leaves the arguments untouched.
            typeACS = TPACS.estcontratcompACS(CShort(indexBeneficiaire), en_AME)
            Select Case typeACS
                Case Is <> ""
                    ' An ACS number already in contrat can't carry a complementary part here: Yes
                    ' forces TOPM, No clears contrat and routage, and Cancel aborts.
                    If contrat = NO_CONTRAT_ACS_A Or contrat = NO_CONTRAT_ACS_B Or contrat = NO_CONTRAT_ACS_C Then
                        rep = MsgBox("Vous ne pouvez pas facturer de part complémentaire avec ce contrat mutuelle" & vbCrLf & "Voulez-vous facturer la part complémentaire en TOPM ?", MsgBoxStyle.YesNoCancel)
                        If rep = MsgBoxResult.Yes Then
                            ACSTOPMforce = True
                        Else
                            If rep = MsgBoxResult.No Then
                                contrat = ""
                                routage = ""
                            Else
                                gererLeTiersPayantCoordonne = False
                                Exit Function
                            End If
                        End If
                    Else
                        ' With no contract, Yes forces TOPM and, for type "A", "B" or "C", fills
                        ' in the matching ACS number, marks the invoice as coordinated and routes
                        ' it "RO". Any other type leaves contrat empty. A contract that is neither
                        ' empty nor ACS gets no question.
                        If contrat = "" Then
                            rep = MsgBox("En absence de contrat ACS, voulez-vous facturer la part complémentaire en TOPM ?", MsgBoxStyle.YesNoCancel)
                            If rep = MsgBoxResult.Yes Then
                                ACSTOPMforce = True
                                If typeACS = "A" Then
                                    contrat = NO_CONTRAT_ACS_A
                                    facfse.ident.tpcoordonne = True
                                    routage = "RO"
                                ElseIf typeACS = "B" Then
                                    contrat = NO_CONTRAT_ACS_B
                                    facfse.ident.tpcoordonne = True
                                    routage = "RO"
                                ElseIf typeACS = "C" Then
                                    contrat = NO_CONTRAT_ACS_C
                                    facfse.ident.tpcoordonne = True
                                    routage = "RO"
                                End If
                            Else
                                If rep = MsgBoxResult.No Then
                                    ' do nothing
                                Else
                                    gererLeTiersPayantCoordonne = False
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
            End Select
        End If

        gererLeTiersPayantCoordonne = True
    End Function

End Module
End Namespace
