' Reads the blocks of a Vitale card one by one through FISISV_RecupStruct into the shared VITALE
' structure, fills the current patient record from it, and checks the card's serial number against
' the oppositionvitale table. charger_carte_vitale drives the reading: index 0 must be the insured
' block, and later indexes are beneficiary blocks followed by their own groups. Each group is
' attached to the beneficiary read most recently, tracked through indbvit. Once reading stops,
' unused beneficiary slots are cleared and charger_donnees_vitale copies beneficiary 1 into
' patient(indpat). Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text
Imports Teleservices.Structures_publiques_services
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.Structures_publiques_fse
Imports Teleservices.structures_publiques_amo
Imports Teleservices.structures_accueil
Imports Teleservices.structures_referentiels
Imports Teleservices.structures_publiques_cps
Imports Teleservices.structures_publiques_generales
Imports Teleservices.Vitale_declaration
Imports Teleservices.Wsitv
Imports Teleservices.Fisisv32
Imports Teleservices.ServiceCommon
Namespace ZenveLio
Partial Module vbcartevitale

    'modifié POUR CCAM '''''''''''''
    Public Sub charger_carte_vitale()

        Dim bof As Short, ptrbuff As Integer, pbuff As Integer
        ' Receives the fields of 106, 107, 108 and 109 blocks in the loops below; its value is not
        ' read afterwards.
        Dim curbloc As Object
        Dim i As Short, j As Short


        ' Resets VITALE before anything is read, so no block from a previous card can remain
        ' attached to this one.
        Call VITALE.Initialize()

        ' blocs VITALE encodes dans une string servant de buffer .....

        ptrbuff = 0              'pointeur dans le buffer de reception
        ' Stays 0 until the first beneficiary block arrives, so groups 105 to 111 always belong to
        ' the beneficiary read just before them.
        indbvit = 0       'index beneficiaire

        initSTSfds()

        ' Block index passed to FISISV_RecupStruct; it goes up by one on each turn of the loop,
        ' whatever the block type.
        pbuff = 0

        Do

            ' realiser autant de lectures que de blocs differents....

            If pbuff = 0 Then
                ' A fresh 64000-space buffer is given to each read, and the same size is passed as
                ' its length, so text from an earlier block cannot remain at its end.
                tbv = Space(64000)
                ret = FISISV_RecupStruct(pbuff, tbv, 64000)
                TrapError(ret)

                ' The first block must be the insured block. On any other result a popup is shown
                ' and the routine stops before the clean-up after the loop.
                If ret = VITALE_NO_BLOC_ASSURE Then

                    VITALE.assure = SSVBuffer2Bloc(tbv)
                    'effacer le bloc des ouvertures droits
                    VITALE.accidenttravail.Type = 0
                    ' The accident and family-rights blocks are emptied here: the arrays keep one
                    ' element but FieldsCount is 0, so nothing from an earlier card stays if the
                    ' card has no 102 or 103 block.
                    VITALE.accidenttravail.Fields = New String(0) {}
                    VITALE.accidenttravail.FieldsCount = 0

                    VITALE.amofamille.Type = 0
                    VITALE.amofamille.Fields = New String(0) {}
                    VITALE.amofamille.FieldsCount = 0

                    ' conversion40_101 runs only when the insured block id equals 40 and
                    ' lecteurunquarante is False.
                    If VITALE_NO_BLOC_ASSURE = 40 And lecteurunquarante = False Then
                        Call conversion40_101()
                    End If
                Else
                    'ne devrait jamais arriver (peut arriver sur carte non vitale)
                    teleservices_librairie.afficherPopUp("Pas de 4 ??  " & Str(VITALE_NO_BLOC_ASSURE), Teleservices.popupErreurType.clibre)
                    Exit Sub
                End If

                If ret < 0 Then
                    'erreur de lecture
                    Exit Do
                End If

            Else

                tbv = Space(64000)
                ret = FISISV_RecupStruct(pbuff, tbv, 64000)
                TrapError(ret)


                ' A negative result ends the reading normally; the loop exits and the clean-up and
                ' loading steps below still run.
                If ret < 0 Then
                    Exit Do
                End If

                ' The result of the read is the id of the block now in tbv, and it selects where
                ' that block is stored.
                Select Case CInt(ret)

                    Case VITALE_NO_BLOC_BENEFICIAIRE
                        indbvit = indbvit + 1

                        ' Beneficiaries are stored from index 1. Slot 0 stays unused, so indbvit
                        ' also counts the beneficiaries read so far.
                        VITALE.benef(indbvit) = SSVBuffer2Bloc(tbv)

                        ' When the check fails, the reading flags are cleared, the card is removed
                        ' and the routine returns without loading any patient data.
                        If controle_donnees_vitale(indbvit) = False Then
                            enlecturevit = False
                            oklirevitale = -1

                            enleve_vitale()

                            rep = MsgBox("   ATTENTION ! " & vbLf & vbCr & "Cette carte VITALE comporte des données incorrectes, vous ne pouvez pas facturer avec !" & vbLf & vbCr & "Veuillez mettre à jour la carte !", vbExclamation Or vbOKCancel, "Lire carte VITALE")
                            Exit Sub
                        End If

                        If VITALE.benef(indbvit).Fields(VITALE_NIR_CERTIFIE) <> "" Then

                        End If

                        ' The group counters are reset for each new beneficiary, so the 105 to 111
                        ' blocks that follow start counting from zero.
                        VITALE.cbenef(indbvit).presencegroupe105 = False
                        VITALE.cbenef(indbvit).nbperdamo = 0
                        VITALE.cbenef(indbvit).nbpercc = 0
                        VITALE.cbenef(indbvit).nbmutuelle = 0
                        VITALE.cbenef(indbvit).nbpermutuelle = 0
                        VITALE.cbenef(indbvit).nbdonneescomp = 0
                        VITALE.cbenef(indbvit).nbrufcomp = 0
                        ' For block id 41, the mutual-insurance conversion runs only when field 7
                        ' of the beneficiary has text other than spaces.
                        If ret = 41 Then
                            If Trim(VITALE.benef(indbvit).Fields(7)) <> "" Then
                                conversionmutuelle131140(indbvit)
                            End If
                        End If

                    Case 102
                        ' amofamille
                        VITALE.amofamille = SSVBuffer2Bloc(tbv)


                    Case 103
                        ' accidenttravail
                        VITALE.accidenttravail = SSVBuffer2Bloc(tbv)
                        ' ret is reused for field 0 of the accident block; it is read again from
                        ' the next FISISV_RecupStruct call before it is tested.
                        ret = CInt(VITALE.accidenttravail.Fields(0))


                    Case 105
                        VITALE.cbenef(indbvit).presencegroupe105 = True

                        ' A buffer of 11 characters once trimmed is a 105 group with no period.
                        ' The count is set to 0 and the rest of this case is skipped, though pbuff
                        ' still goes up.
                        If Len(Trim(tbv)) = 11 Then
                            'bloc 105 sans bloc 106 (pt sur carte non vitale ou smartv)
                            VITALE.cbenef(indbvit).nbperdamo = 0
                            GoTo next_buf
                        Else
                            ' The counter goes up first, then the array is resized to it, so
                            ' periods fill indexes 1 to n. For example, a second 105 block gives
                            ' nbperdamo 2 and is stored at perdamo(2).
                            VITALE.cbenef(indbvit).nbperdamo = VITALE.cbenef(indbvit).nbperdamo + 1
                            ReDim Preserve VITALE.cbenef(indbvit).perdamo(VITALE.cbenef(indbvit).nbperdamo)
                            VITALE.cbenef(indbvit).perdamo(VITALE.cbenef(indbvit).nbperdamo) = SSVBuffer2Bloc(tbv)
                        End If

                    ' Same append pattern as 105, with no check on buffer length: each 106 block
                    ' adds one entry to percc, from index 1.
                    Case 106

                        VITALE.cbenef(indbvit).nbpercc = VITALE.cbenef(indbvit).nbpercc + 1
                        ReDim Preserve VITALE.cbenef(indbvit).percc(VITALE.cbenef(indbvit).nbpercc)
                        VITALE.cbenef(indbvit).percc(VITALE.cbenef(indbvit).nbpercc) = SSVBuffer2Bloc(tbv)
                        For bof = 0 To 3
                            curbloc = VITALE.cbenef(indbvit).percc(VITALE.cbenef(indbvit).nbpercc).Fields(bof)
                        Next bof


                    Case 107

                        VITALE.cbenef(indbvit).nbmutuelle = VITALE.cbenef(indbvit).nbmutuelle + 1
                        ReDim Preserve VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle)
                        VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle) = SSVBuffer2Bloc(tbv)

                        ' Field 0 is padded on the left with zeros up to 8 characters. For
                        ' example, "12345" becomes "000000012345", and Right keeps "00012345";
                        ' values of 8 characters or more are left as they are.
                        If Len(VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle).Fields(0)) < 8 Then
                            VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle).Fields(0) = _
                                Right("0000000" & VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle).Fields(0), 8)
                        End If
                        ' The services field is kept only when the service type is "7", and then
                        ' at most its first 10 characters; for any other type it is emptied.
                        If VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle).Fields(VITALE_MUT_TYPSERVSTS) <> "7" Then
                            VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle).Fields(VITALE_MUT_SERVICESSTS) = ""
                        Else
                            If Len(VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle).Fields(VITALE_MUT_SERVICESSTS)) > 10 Then
                                VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle).Fields(VITALE_MUT_SERVICESSTS) = Left$(VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle).Fields(VITALE_MUT_SERVICESSTS), 10)
                            End If
                        End If
                        For bof = 0 To 5
                            curbloc = VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle).Fields(bof)
                        Next bof


                    Case 108

                        ' As for 105, an 11-character trimmed buffer means a 108 group with no
                        ' period. It resets nbpermutuelle and adds no entry.
                        If Len(Trim(tbv)) = 11 Then
                            '  bloc 108 sans bloc 110 (pt sur carte non vitale ou smartv)
                            VITALE.cbenef(indbvit).nbpermutuelle = 0
                            GoTo next_buf
                        Else
                            VITALE.cbenef(indbvit).nbpermutuelle = VITALE.cbenef(indbvit).nbpermutuelle + 1
                            ReDim Preserve VITALE.cbenef(indbvit).perdmut(VITALE.cbenef(indbvit).nbpermutuelle)
                            VITALE.cbenef(indbvit).perdmut(VITALE.cbenef(indbvit).nbpermutuelle) = SSVBuffer2Bloc(tbv)
                            For bof = 0 To 1
                                curbloc = VITALE.cbenef(indbvit).perdmut(VITALE.cbenef(indbvit).nbpermutuelle).Fields(bof)
                            Next bof

                        End If

                    Case 109
                        VITALE.cbenef(indbvit).nbdonneescomp = VITALE.cbenef(indbvit).nbdonneescomp + 1
                        ReDim Preserve VITALE.cbenef(indbvit).donneescomp(VITALE.cbenef(indbvit).nbdonneescomp)
                        VITALE.cbenef(indbvit).donneescomp(VITALE.cbenef(indbvit).nbdonneescomp) = SSVBuffer2Bloc(tbv)
                        For bof = 0 To 11
                            curbloc = VITALE.cbenef(indbvit).donneescomp(VITALE.cbenef(indbvit).nbdonneescomp).Fields(bof)
                        Next bof
                        ' Routing, domain and host id are kept only as a complete set. If any one
                        ' is empty, all three are emptied.
                        If VITALE.cbenef(indbvit).donneescomp(VITALE.cbenef(indbvit).nbdonneescomp).Fields(VITALE_COMPL_ROUTAGE) = "" _
                            Or VITALE.cbenef(indbvit).donneescomp(VITALE.cbenef(indbvit).nbdonneescomp).Fields(VITALE_COMPL_DOMAINE) = "" _
                            Or VITALE.cbenef(indbvit).donneescomp(VITALE.cbenef(indbvit).nbdonneescomp).Fields(VITALE_COMPL_IDENTHOTE) = "" _
                            Then
                            VITALE.cbenef(indbvit).donneescomp(VITALE.cbenef(indbvit).nbdonneescomp).Fields(VITALE_COMPL_ROUTAGE) = ""
                            VITALE.cbenef(indbvit).donneescomp(VITALE.cbenef(indbvit).nbdonneescomp).Fields(VITALE_COMPL_DOMAINE) = ""
                            VITALE.cbenef(indbvit).donneescomp(VITALE.cbenef(indbvit).nbdonneescomp).Fields(VITALE_COMPL_IDENTHOTE) = ""
                        End If

                    ' Block 110 is accepted but stored nowhere. Visual Basic cases do not fall
                    ' through, so it does not reach the 111 code.
                    Case 110
                    Case 111
                        ' ruf complementaire
                        VITALE.cbenef(indbvit).nbrufcomp = VITALE.cbenef(indbvit).nbrufcomp + 1
                        ' nbrufcomp counts every 111 block, but rufcomp is a single block, so only
                        ' the last one read is kept.
                        VITALE.cbenef(indbvit).rufcomp = SSVBuffer2Bloc(tbv)

                    ' An unknown block id stops the whole load, with no clean-up of the remaining
                    ' slots and no patient loading.
                    Case Else
                        teleservices_librairie.afficherPopUp("Id de bloc inconnu ?", Teleservices.popupErreurType.clibre)
                        Exit Sub

                End Select
            End If

next_buf:     'on passe ici lorsque un bloc invalide a été reconnu

            pbuff = pbuff + 1

            ' Caps the reading at indexes 0 to 300, so at most 301 reads are made even if the card
            ' never returns a negative result.
            If pbuff > 300 Then
                Exit Do
            End If
        Loop


        ' efface les beneficiaires suivants
        indbvit = indbvit + 1
        ' After the increment, indbvit points just past the last beneficiary read. Slots from
        ' there up to 19 are emptied; for example, three beneficiaries leave slots 4 to 19 blank.
        For i = indbvit To 19
            For j = 0 To VITALE.benef(i).FieldsCount - 1
                VITALE.benef(i).Fields(j) = ""
            Next

            ' The counters of each emptied slot are reset, so no cbenef entry from a previous card
            ' still shows periods, mutuals or extra data.
            For j = 0 To 11
                VITALE.cbenef(i).nbrufcomp = 0
                VITALE.cbenef(i).nbpercc = 0
                VITALE.cbenef(i).nbdonneescomp = 0
                VITALE.cbenef(i).nbmutuelle = 0
            Next
        Next

        currentAdrBeneficiaire = 0

        ' indbvit is one past the last beneficiary read here: above 1, the card had one at least.
        If indbvit > 1 Then
            ' une carte VITALE a ete lue dans le lecteur ou
            ' elle a ete chargee

            vitale_presente = True
            ' The first beneficiary is loaded by default; chdonfds is called only after
            ' patient(indpat) has been filled.
            benec = 1
            charger_donnees_vitale(benec)
            structures_publiques_librairie.interface_librairie.chdonfds()

        Else
            ' il faut relire la carte
            structures_publiques_librairie.interface_librairie.afficheRelectureVitale()
        End If

    End Sub

    ''' <summary>
    ''' Copies one beneficiary of VITALE into patient(indpat). ben is expected in 1 to 19; the
    ''' registration number and identification type always come from the insured block.
    ''' </summary>
    Sub charger_donnees_vitale(ByVal ben As Short)

        identvit = VITALE.assure.Fields(VITALE_NUMERO_IMMAT)

        'attention le beneficiaire peut etre different de l'assure !!!!!!!!!!!!!!!!!!


        patient(indpat).nom = VITALE.benef(ben).Fields(VITALE_NOM_PATRO)
        patient(indpat).prenom = VITALE.benef(ben).Fields(VITALE_PRENOM)
        ' The insured's name is always taken from beneficiary 1, whatever ben is, so beneficiary 1
        ' is treated as the insured.
        patient(indpat).nomass = VITALE.benef(1).Fields(VITALE_NOM_PATRO)
        patient(indpat).prenomass = VITALE.benef(1).Fields(VITALE_PRENOM)
        patient(indpat).adresse = VITALE.benef(ben).Fields(VITALE_ADRESSE)
        ' The card date is read as YYYYMMDD and rewritten as DD/MM/YYYY. For example, "19850317"
        ' becomes "17/03/1985".
        patient(indpat).datenais = Mid$(VITALE.benef(ben).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & Mid$(VITALE.benef(ben).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid$(VITALE.benef(ben).Fields(VITALE_DATE_NAISSANCE), 1, 4)
        patient(indpat).numeroimm = VITALE.assure.Fields(VITALE_NUMERO_IMMAT)
        patient(indpat).qualite = VITALE.benef(ben).Fields(VITALE_QUALITE)
        patient(indpat).typident = VITALE.assure.Fields(VITALE_TYPE_IDENTIFICATION)
        ' The FSE is marked valid only when situec is non-zero and both a CPS and a Vitale card
        ' are present.
        If situec <> 0 And cpspresente And vitale_presente Then
            structures_publiques_librairie.interface_librairie.setValiditeFse(True)
            Strfse.facfse.ident.fsevalid = "O"
        End If

    End Sub

    ''' <summary>
    ''' Takes characters 3 to 8 of a numeric YYYYMMDD date as YYMMDD, for example "19850317" gives
    ''' "850317". Input that is not numeric or has fewer than 6 characters gives "000000"; input of
    ''' 6 or 7 digits gives a shorter result.
    ''' </summary>
    Function cvdateaammjj(ByRef dateentree As String) As String


        If IsNumeric(dateentree) And Len(dateentree) >= 6 Then
            cvdateaammjj = Mid$(dateentree, 3, 2) & Mid$(dateentree, 5, 2) & Mid$(dateentree, 7, 2)
        Else
            cvdateaammjj = "000000"
        End If


    End Function

    Function carte_en_opposition() As Boolean
        Dim ret As Boolean
        ret = False
        ' When VITALE_TYPE_LECTURE is 0, the function leaves early and returns its default value
        ' of False.
        If VITALE_TYPE_LECTURE = 0 Then
            'ne doit jamais arriver car interdit en amont
            Exit Function
        End If
        Dim correc As String
        ' The trimmed serial number is padded on the left with zeros to 20 characters, for example
        ' "123" becomes 17 zeros then "123", to match the form used in noserie.
        Dim nserie As String = Right$("00000000000000000000" & Trim(VITALE.assure.Fields(VITALE_NUMERO_SERIE)), 20)
        correc = "PARAMETERS pnoserie Text ( 255 ); select * from oppositionvitale where noserie=[pnoserie]"
        ' The serial number is passed as a DAO parameter rather than joined into the SQL text. The
        ' empty name makes the QueryDef a temporary one that is not saved in the database.
        Dim qd As DAO.QueryDef = bdd.CreateQueryDef("", correc)
        qd.Parameters("pnoserie").Value = nserie
        Dim sa As DAO.Recordset
        sa = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' EOF and BOF both true means no row was found. Any matching row marks the card as in
        ' opposition, and the recordset is closed in both branches.
        If sa.EOF And sa.BOF Then
            sa.Close()
            sa = Nothing
        Else
            'carte en opposition
            ret = True
            sa.Close()
            sa = Nothing
        End If
        carte_en_opposition = ret
    End Function

End Module
End Namespace
