' Reads Vitale card rights for a date window chosen from the billing context. It keeps lists of
' forced options as 1-based arrays with a separate count: CCAM and AMO lists on each billed
' service, and AMO and AMC lists on the invoice header. It also adjusts a beneficiary's coverage
' periods for maternity cases. The methods share the module-level VITALE structure, the selected
' beneficiary index benec, facfse.ident and the reading flags. Option Compare Text makes every
' string = and <> comparison here case-insensitive.
Option Compare Text
Imports System.Windows.Forms
Imports ADODB
Imports Strfse.facfse
Imports Teleservices
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.Declarat
Imports Teleservices.droits_patient
Namespace ZenveLio
Partial Module vbcartevitale

    ''' <summary>
    ''' Picks a date window, asks the reader library for rights up to the window's end date, retries
    ''' or aborts according to the error check, then loads the insured and beneficiary blocks. Sets
    ''' the timer interval and oklirevitale from the outcome.
    ''' </summary>
    Public Sub lire_carte_vitale_forcee(ByRef contrtim As Timer, ByVal dateexec As Date, ByVal datderprest As Object, ByVal date2 As Object)
' procédure de lecture de la carte vitale
        Dim dated As Date, datef As Date
        Dim OK As Integer
        Dim erreurlecture As Integer
        Dim codsitu As String
        ' Prevents re-entry while a Vitale or CPS read is already running, and does nothing when
        ' no reader is present.
        If enlecturevit Or enlecturecps Or pasdelecteur Then Exit Sub
        enlecturevit = True
        Cursor.Current = Cursors.WaitCursor
        ' The window depends on the professional type and the billing mode. For any type other
        ' than R, A, B or H, both dates keep the default Date value.
        Select Case typps
            Case "R"
                If declare32.soinsdentaires Then
                    dated = date_de_reference_AMO
                    datef = date_de_reference_AMO
                ElseIf facfse.ident.actes_en_serie Then
                    dated = datderprest
                    If IsDate(date2) Then
                        datef = date2
                    Else
                        datef = dateexec
                    End If
                Else
                    dated = dateexec
                    datef = dateexec
                End If
            Case "A"
                If facfse.ident.actes_en_serie Then
                    dated = datderprest
                    datef = date2
                Else
                    dated = dateexec
                    datef = dateexec
                End If
            Case "B", "H"
                dated = dateexec
                datef = date2
        End Select
        ' If the window matches the last one read, the read is skipped, so repeated calls for the
        ' same dates do not query the card again.
        If dated = datelecturesiperime1 And datef = datelecturesiperime2 Then
            enlecturevit = False
            Exit Sub
        Else
            datelecturesiperime1 = dated
            datelecturesiperime2 = datef
        End If
        ' A check result of 2 loops back and reads again. A result of 1 aborts the whole
        ' procedure, and any other result moves on to decode the data.
        Do
            enlecturevit = True
            log("FISISV_LireDroitsVitale CPS = " & G_resCPS & " Vitale = " & G_resVitale & datef.ToString("yyyyMMdd"))
            ' Only the end of the window, formatted yyyyMMdd, is passed to the reader. The start
            ' date serves only for the cache comparison above.
            OK = Fisisv32.FISISV_LireDroitsVitale(G_resCPS, G_resVitale, codepin, datef.ToString("yyyyMMdd"))
            If lecteurunquarante Then
                structures_publiques_cartevitale.chargerconstcommedroitsvitaleunquarante()
            Else
                chargerconstcommedroitsvitale()
                chargerconstcompunquarante()
            End If

            datelecturevitale = dateexec
            ServiceCommon.TrapError(OK)
            If facfse.ident.mode_desynchro Then
                log("mode_desynchro")
            Else
                log("mode_synchro")
            End If
            erreurlecture = controle_erreur_lecture_vitale(OK, facfse.ident.mode_desynchro)
            Select Case erreurlecture
                Case 1
                    enlecturevit = False
                    oklirevitale = 0
                    ' Clears the cached window so that the next call reads the card again instead
                    ' of being skipped by the comparison above.
                    datelecturesiperime1 = DateTime.FromOADate(0)
                    datelecturesiperime2 = DateTime.FromOADate(0)
                    enleve_vitale()
                    Cursor.Current = declare32.vbnormal
                    Exit Sub
                Case 2
                Case Else
                    Exit Do
            End Select
        Loop
        If OK = 0 Then
            contrtim.Interval = timerlongvit
            ' Index 0 holds the insured's block. The buffer is pre-filled with 64000 spaces
            ' because the call writes into it up to that length.
            tbv = Space(64000)
            ret = Fisisv32.FISISV_RecupStruct(0, tbv, 64000)
            ServiceCommon.TrapError(ret)
            ' Here a return equal to VITALE_NO_BLOC_ASSURE marks success. Any other value only
            ' shortens the polling interval.
            If ret = VITALE_NO_BLOC_ASSURE Then
                VITALE.assure = InterfaceSSV.SSVBuffer2Bloc(tbv)
                ' Needs more than two fields to treat the block as valid. With benec = 0 the full
                ' card is loaded instead of one beneficiary.
                If VITALE.assure.FieldsCount > 2 Then
                    If benec > 0 Then
                        tbv = Space(64000)
                        ret = Fisisv32.FISISV_RecupStruct(benec, tbv, 64000)
                        ServiceCommon.TrapError(ret)
                        If ret <> VITALE_NO_BLOC_BENEFICIAIRE Then
                            Structures_publiques_services.teleservices_librairie.afficherPopUp("Erreur de lecture carte vitale", popupErreurType.Avertissement)
                        Else
                            VITALE.benef(benec) = InterfaceSSV.SSVBuffer2Bloc(tbv)
                            controle_donnees_vitale(benec)
                        End If
                        ' Runs even after the error popup, so it may load an earlier block if
                        ' fetching the beneficiary failed.
                        charger_donnees_vitale(benec)
                        codsitu = VITALE.benef(benec).Fields(VITALE_SITUATION)
                        oklirevitale = 0
                    Else
                        charger_carte_vitale()
                        oklirevitale = 0
                    End If
                Else
                    Structures_publiques_services.teleservices_librairie.afficherPopUp("carte bizarre ", popupErreurType.Avertissement)
                End If
            Else
                contrtim.Interval = timercourtvit
            End If
        Else
            ' A read failure removes the card state, switches the timer to the short interval so
            ' the card is polled again soon, and sets oklirevitale to -1.
            enleve_vitale()
            contrtim.Interval = timercourtvit
            oklirevitale = -1
        End If
        Cursor.Current = declare32.vbnormal
        enlecturevit = False
    End Sub

    ''' <summary>
    ''' Appends one coverage period, of type 106 with four fields, to the current beneficiary's
    ''' list. Dates are stored as yyyyMMdd followed by four zeros.
    ''' </summary>
    Public Sub tla_ajout_per_cc(ByRef datdeb As Date, ByRef datfin As Date, ByRef ald As Object, ByRef couv As Object)
        VITALE.cbenef(benec).nbpercc += 1S
        ' The list is 1-based: the count is increased first and then used as the new upper bound,
        ' so index 0 stays unused.
        ReDim Preserve VITALE.cbenef(benec).percc(VITALE.cbenef(benec).nbpercc)
        ReDim Preserve VITALE.cbenef(benec).percc(VITALE.cbenef(benec).nbpercc).Fields(3)

        VITALE.cbenef(benec).percc(VITALE.cbenef(benec).nbpercc).FieldsCount = 4
        With VITALE.cbenef(benec).percc(VITALE.cbenef(benec).nbpercc)
            .Type = 106
            If IsDBNull(datdeb) Then
                .Fields(0) = videsinothing(datdeb)
            Else
                .Fields(0) = datdeb.ToString("yyyyMMdd0000")
            End If
            If IsDBNull(datfin) Then
                .Fields(1) = videsinothing(datfin)
            Else
                .Fields(1) = datfin.ToString("yyyyMMdd0000")
            End If
            .Fields(2) = videsinull(ald)
            .Fields(3) = videsinull(couv)
        End With

    End Sub

    ''' <summary>
    ''' Removes every entry equal to typ, case-insensitively, and compacts the rest in order. For
    ''' example, X, Y, x with typ X leaves Y and a count of 1.
    ''' </summary>
    Public Sub supprimerforcageCCAMActe(ByRef presta As prestation_facturee, ByVal typ As String)
        Dim ipresta As Integer
        ipresta = 1
        For j = 1S To presta.nbforcageCCAM
            If presta.forcageCCAM(j) = typ Then
            Else
                presta.forcageCCAM(ipresta) = presta.forcageCCAM(j)
                ipresta += 1
            End If
        Next j
        presta.nbforcageCCAM = ipresta - 1
        ' Shrinks the array so that its upper bound equals the new count again.
        ReDim Preserve presta.forcageCCAM(presta.nbforcageCCAM)

    End Sub
    ''' <summary>
    ''' Appends typ only if no entry already matches, so the list holds no duplicates under text
    ''' comparison.
    ''' </summary>
    Public Sub ajouteforcageCCAMActe(ByRef presta As prestation_facturee, ByVal typ As String)
        Dim trouve As Boolean
        trouve = False
        For j = 1S To presta.nbforcageCCAM
            If presta.forcageCCAM(j) = typ Then trouve = True
        Next j
        If Not trouve Then
            presta.nbforcageCCAM += 1S
            ReDim Preserve presta.forcageCCAM(presta.nbforcageCCAM)
            presta.forcageCCAM(presta.nbforcageCCAM) = typ
        End If
    End Sub

    Public Sub supprimerforcageAMOActe(ByRef presta As prestation_facturee, ByVal typ As String)
        Dim ipresta As Integer
        ipresta = 1
        For j = 1S To presta.nbforcageAMO
            ' Besides matching entries, this also drops slots that are Nothing.
            If presta.forcageAMO(j) <> typ And Not presta.forcageAMO(j) Is Nothing Then
                presta.forcageAMO(ipresta) = presta.forcageAMO(j)
                ipresta += 1
            End If
        Next j
        presta.nbforcageAMO = ipresta - 1
        ReDim Preserve presta.forcageAMO(presta.nbforcageAMO)

    End Sub
    ''' <summary>
    ''' Same no-duplicate append as the CCAM version, applied to the AMO list of one service.
    ''' </summary>
    Public Sub ajouteforcageAMOActe(ByRef presta As prestation_facturee, ByVal typ As String)
        Dim trouve As Boolean
        trouve = False
        For j = 1S To presta.nbforcageAMO
            If presta.forcageAMO(j) = typ Then trouve = True
        Next j
        If Not trouve Then
            presta.nbforcageAMO += 1S
            ReDim Preserve presta.forcageAMO(presta.nbforcageAMO)
            presta.forcageAMO(presta.nbforcageAMO) = typ
        End If
    End Sub


    ''' <summary>
    ''' Adds typ to the invoice-level AMO list unless it is already there.
    ''' </summary>
    Public Sub ajouteforcageAMO(ByVal typ As String)
        Dim trouve As Boolean
        trouve = False
        For j = 1S To facfse.ident.nbforcageFACAMO
            If facfse.ident.forcageFACAMO(j) = typ Then trouve = True
        Next j
        If Not trouve Then
            facfse.ident.nbforcageFACAMO += 1S
            ' The first item uses a plain ReDim, which discards any old content. That is harmless
            ' here because the count was zero.
            If facfse.ident.nbforcageFACAMO = 1S Then
                ReDim facfse.ident.forcageFACAMO(facfse.ident.nbforcageFACAMO)
            Else
                ReDim Preserve facfse.ident.forcageFACAMO(facfse.ident.nbforcageFACAMO)
            End If
            facfse.ident.forcageFACAMO(facfse.ident.nbforcageFACAMO) = typ
        End If

    End Sub

    ''' <summary>
    ''' Compacts the invoice AMO list without resizing it. Slots past the new count may keep old
    ''' values, so readers must stop at nbforcageFACAMO, as siforcageAMO does.
    ''' </summary>
    Public Sub supprimeforcageAMO(ByVal typ As String)
        Dim idem As Integer
        idem = 1
        For j = 1 To facfse.ident.nbforcageFACAMO
            If facfse.ident.forcageFACAMO(j) = typ Then
                ' Blanking a matched slot matters only when no later kept entry is moved into it.
                facfse.ident.forcageFACAMO(j) = ""
            Else
                facfse.ident.forcageFACAMO(idem) = facfse.ident.forcageFACAMO(j)
                idem += 1
            End If
        Next j
        facfse.ident.nbforcageFACAMO = idem - 1
    End Sub


    ''' <summary>
    ''' Same no-duplicate append as ajouteforcageAMO, applied to the invoice AMC list.
    ''' </summary>
    Public Sub ajouteforcageAMC(ByVal typ As String)
        Dim trouve As Boolean
        trouve = False
        For j = 1S To facfse.ident.nbforcageFACAMC
            If facfse.ident.forcageFACAMC(j) = typ Then trouve = True
        Next j
        If Not trouve Then
            facfse.ident.nbforcageFACAMC += 1S
            If facfse.ident.nbforcageFACAMC = 1S Then
                ReDim facfse.ident.forcageFACAMC(facfse.ident.nbforcageFACAMC)
            Else
                ReDim Preserve facfse.ident.forcageFACAMC(facfse.ident.nbforcageFACAMC)
            End If
            facfse.ident.forcageFACAMC(facfse.ident.nbforcageFACAMC) = typ
        End If

    End Sub


    ''' <summary>
    ''' Looks only at the first nbforcageFACAMO slots, so stale values left by supprimeforcageAMO
    ''' are never matched.
    ''' </summary>
    Public Function siforcageAMO(ByVal typ As String) As Boolean
        siforcageAMO = False
        For j = 1S To facfse.ident.nbforcageFACAMO
            If facfse.ident.forcageFACAMO(j) = typ Then
                siforcageAMO = True
                Exit For
            End If
        Next j
    End Function

    ''' <summary>
    ''' Resets the list to a zero count with only the unused index 0 left.
    ''' </summary>
    Public Sub RAZforcageAMO()
        facfse.ident.nbforcageFACAMO = 0
        ReDim facfse.ident.forcageFACAMO(0)
    End Sub

    Public Sub RAZforcageAMC()
        facfse.ident.nbforcageFACAMC = 0
        ReDim facfse.ident.forcageFACAMC(0)
    End Sub

    ''' <summary>
    ''' Acts only when VITALE_TYPE_LECTURE is 2. It saves the end date of the second-to-last period
    ''' in datefinmaterniteancienne, then overwrites that end date with the last period's end date.
    ''' </summary>
    Public Sub forcedroitsmaternite(ByRef benef As Integer)
        Dim nbsitu As Short
        nbsitu = VITALE.cbenef(benef).nbpercc
        Select Case structures_publiques_cartevitale.VITALE_TYPE_LECTURE
            Case 0
            Case 1
            Case 2
                datefinmaterniteancienne = VITALE.cbenef(benef).percc(nbsitu - 1).Fields(1)
                VITALE.cbenef(benef).percc(nbsitu - 1).Fields(1) = VITALE.cbenef(benef).percc(nbsitu).Fields(1)
        End Select
    End Sub


    ''' <summary>
    ''' Returns True only for regime 08, fund 835 and centre 0300, and then only if the user clicks
    ''' OK. Any other case returns False without asking.
    ''' </summary>
    Public Function miseAJourSMGDeStructureVitale() As Boolean
        If VITALE.assure.Fields(VITALE_CODE_REGIME) = "08" Then
            If VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = "835" Then
                If VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = "0300" Then
                    Dim rep As MsgBoxResult
                    rep = MsgBox("Le patient entre dans le cadre des soins médicaux gratuits", MsgBoxStyle.OkCancel)
                    If rep = MsgBoxResult.Cancel Then
                        Return False
                    Else
                        Return True
                    End If
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns an empty string when no period covers date_de_reference_AMO, or when the period's
    ''' start is empty or not a valid date.
    ''' </summary>
    Public Function getDateDebutGrossesse() As String
        Dim IndexTrouve As Short, dateDebut As String
        Dim dateVitale As Date
        getDateDebutGrossesse = ""

        'récupération de la date debut de la situation maternité du bénéficiaire de l'assuré
        IndexTrouve = getIndexSituationActuelle(benec, date_de_reference_AMO)
        If IndexTrouve = 0 Then Exit Function
        dateDebut = VITALE.cbenef(benec).percc(IndexTrouve).Fields(0)
        If dateDebut <> "" Then
            dateDebut = cvdatejjmmaaaa(dateDebut)
            If IsDate(dateDebut) Then
                dateVitale = dateDebut
                ' The result is the start of the current period minus five months. AddMonths keeps
                ' the day when the target month allows it, otherwise it clamps: day 31 of month 7
                ' becomes the last day of month 2.
                dateVitale = dateVitale.AddMonths(-5)
                getDateDebutGrossesse = dateVitale.ToShortDateString
            End If
        End If
    End Function

    ''' <summary>
    ''' Recognises a fixed set of situation codes as maternity. All other codes, including an empty
    ''' string, return False.
    ''' </summary>
    Public Function estMaternite(codeSituation As String) As Boolean
        Select Case codeSituation
            Case "0103", "0107", "0110", "0203", "0207", "0405", "1003"
                Return True
            Case "9003"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Only a selected beneficiary (benec &gt; 0) is checked. On success, DateMaternite is set by
    ''' reference and may still be an empty string.
    ''' </summary>
    Public Function miseAJourMaterniteDeStructureVitale(ByRef DateMaternite As String) As Boolean
        If benec > 0 Then
            If estMaternite(getCodeSituationADate(Date.MinValue)) Then
                DateMaternite = getDateDebutGrossesse()
                Return True
            End If
        End If
        Return False
    End Function

    Public Function getIndexSituationActuelle(ByVal benef As Short, ByVal dateDeReference As Date) As Short
        Dim nbsitu As Short
        Dim i As Short
        Dim datedebut As Date
        Dim datefin As Date

        nbsitu = VITALE.cbenef(benef).nbpercc
        ' Returns the 1-based index of the first period that covers the reference date, inclusive
        ' at both ends. An empty start counts as 1800 and an empty end as 3999.
        For i = 1S To nbsitu

            If VITALE.cbenef(benef).percc(i).Fields(0) = "" Then
                datedebut = CDate("01/01/1800")
            Else
                datedebut = CDate(cvdatejjmmaaaa(VITALE.cbenef(benef).percc(i).Fields(0)))
            End If

            If VITALE.cbenef(benef).percc(i).Fields(1) = "" Then
                datefin = CDate("31/12/3999")
            Else
                datefin = CDate(cvdatejjmmaaaa(VITALE.cbenef(benef).percc(i).Fields(1)))
            End If

            'datedelecture doit etre supérieure à datedebut et inférieure à datefin
            If DateDiff(DateInterval.Day, dateDeReference, datedebut) > 0 Then Continue For
            ' The check above skips periods that start after the reference date, and this one
            ' skips periods that ended before it. A date equal to either bound still matches.
            If DateDiff(DateInterval.Day, dateDeReference, datefin) < 0 Then Continue For

            'Sinon on a trouve notre situation
            Exit For
        Next i

        ' If no period matched, the loop leaves i at nbsitu + 1. Return False then converts to 0,
        ' the value that callers test for "not found".
        If i <= nbsitu Then
            getIndexSituationActuelle = i
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Only when VITALE_TYPE_LECTURE is 2: finds the first period whose fourth field ends in 03 and
    ''' that covers anciennedf, then sets its end to datedefin. Other reading types return False
    ''' without a popup.
    ''' </summary>
    Public Function forcefindroitsmaternite(ByVal benef As Integer, datedefin As String, ByVal anciennedf As Date) As Boolean
        Dim nbsitu As Short
        Dim i As Short
        Dim datedebut As Date
        Dim datefin As Date
        forcefindroitsmaternite = False
        nbsitu = VITALE.cbenef(benef).nbpercc
        Select Case structures_publiques_cartevitale.VITALE_TYPE_LECTURE
            Case 0
            Case 1
            Case 2
                For i = 1S To nbsitu
                    If VITALE.cbenef(benef).percc(i).Fields(0) = "" Then
                        datedebut = CDate("01/01/1800")
                    Else
                        datedebut = CDate(cvdatejjmmaaaa(VITALE.cbenef(benef).percc(i).Fields(0)))
                    End If
                    If VITALE.cbenef(benef).percc(i).Fields(1) = "" Then
                        datefin = CDate("31/12/3999")
                    Else
                        datefin = CDate(cvdatejjmmaaaa(VITALE.cbenef(benef).percc(i).Fields(1)))
                    End If
                    If Right(VITALE.cbenef(benef).percc(i).Fields(3), 2) = "03" Then
                        If datedebut <= anciennedf And datefin >= anciennedf Then
                            forcefindroitsmaternite = True
                            ' datedefin must convert with CDate, and is stored in the same
                            ' yyyyMMdd0000 form used by tla_ajout_per_cc.
                            VITALE.cbenef(benef).percc(i).Fields(1) = CDate(datedefin).ToString("yyyyMMdd0000")
                            Exit For
                        End If
                    End If
                Next i
                ' Warns the user when no period matched, and the function then returns False.
                If forcefindroitsmaternite = False Then Structures_publiques_services.teleservices_librairie.afficherPopUp("On n'a jamais trouvé la situation correspondante", popupErreurType.Avertissement)
        End Select
    End Function

End Module
End Namespace
