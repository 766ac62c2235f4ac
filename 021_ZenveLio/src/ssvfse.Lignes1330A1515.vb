' Builds entries of the shared fsessv list for billing structures 1330 to 1515. Each mef_ function
' advances indfsessv through ajouteindfsessv, sizes a Fields array, sets FieldsCount and Type,
' then fills the fields from the shared facfse.ident record, Vitale card data, a database lookup
' or the FISISV library. Some functions add nothing when their condition fails but still return 1,
' while mef_1440 and mef_1450 return -1 after a message box. Several write back into facfse.ident,
' so later calls see the changed values. Option Compare Text makes comparisons such as <> "O"
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices.Marshal
Imports Fisigrille
Imports Teleservices
Namespace ZenveLio
Partial Public Module ssvfse
    'mef enveloppe 1201 : Spécial ET : 10/12/01 2022
    'integration de cette structure en deux parties
    'la premiere 1330 est transmise avec 1201
    '-------------------------------------------------------
    Function mef_1330() As Object
        'la 1330 alimente un champ de la structure 1410
        indfsessv = ajouteindfsessv(indfsessv) : fsessv(indfsessv).Fields = New String(2) {} : fsessv(indfsessv).FieldsCount = 3 : fsessv(indfsessv).Type = 1330 : fsessv(indfsessv).Fields(0) = ""
        ' Field 0 stays empty unless there is a payment operator, or there is none and widentct is
        ' positive, the management mode is 1 and an AMC number exists.
        If Trim$(facfse.ident.cc.operateurreglement) = "" Then
            If widentct > 0 And facfse.ident.cc.modegestion = 1 Then
                If Trim$(facfse.ident.cc.numeroAMC) <> "" Then fsessv(indfsessv).Fields(0) = UCase$(Trim(facfse.ident.cc.numeroAMC))
            End If
        Else
            fsessv(indfsessv).Fields(0) = Trim$(facfse.ident.cc.operateurreglement)
        End If
        ' The month and day fields of the current situation are formatted as two digits and at
        ' least one digit, so Fields(13)=5 and Fields(12)=3 give "01053".
        fsessv(indfsessv).Fields(1) = "01" & CInt(situcps(situec).Fields(13)).ToString("00") & CInt(situcps(situec).Fields(12)).ToString("0")
        ' A type starting with Chr(0) counts as no convention and is replaced by eight spaces.
        If Left$(facfse.ident.cc.typeconvention, 1) = Chr(0) Then
            fsessv(indfsessv).Fields(1) = fsessv(indfsessv).Fields(1) & "        "
        Else
            ' Empty secondary criterion or return standard are padded to 9 and 3 spaces. Otherwise
            ' the criterion keeps its length with ? turned to X and the standard has ? and Chr(0)
            ' removed.
            fsessv(indfsessv).Fields(1) = fsessv(indfsessv).Fields(1) & facfse.ident.cc.typeconvention & IIf(facfse.ident.cc.criteresecondaire = "", "         ", rmppibyx(facfse.ident.cc.criteresecondaire)) & IIf(facfse.ident.cc.normeretour = "", "   ", rmppibybl(facfse.ident.cc.normeretour))
        End If
        fsessv(indfsessv).Fields(1) = fsessv(indfsessv).Fields(1) & "      " & facfse.ident.cc.origineContexteConventionnel : fsessv(indfsessv).Fields(2) = "" : mef_1330 = 1S
    End Function
    ''' <summary>
    ''' Copies the input while dropping every "?" and Chr(0) character, so "A?B" gives "AB". Input
    ''' of length 0 gives "".
    ''' </summary>
    Public Function rmppibybl(ByRef entree As Object) As String
        Dim i As Integer
        rmppibybl = ""
        For i = 1 To Len(entree)
            If Mid$(entree, i, 1) = "?" Or Mid$(entree, i, 1) = Chr(0) Then
                rmppibybl = rmppibybl & vbNullString
            Else
                rmppibybl = rmppibybl & Mid$(entree, i, 1)
            End If

        Next i
    End Function
    ''' <summary>
    ''' Copies the input with the same length, turning "?" into "X" and Chr(0) into a space, so "1?"
    ''' followed by Chr(0) gives "1X ".
    ''' </summary>
    Public Function rmppibyx(ByRef entree As Object) As String
        Dim i As Integer
        rmppibyx = ""
        For i = 1 To Len(entree)
            If Mid$(entree, i, 1) = "?" Then
                rmppibyx = rmppibyx & "X"
            Else
                If Mid$(entree, i, 1) = Chr(0) Then
                    rmppibyx = rmppibyx & " "
                Else
                    rmppibyx = rmppibyx & Mid$(entree, i, 1)
                End If
            End If
        Next i
    End Function
    'les constantes de la structure 1410
    Function getCodeTiersPayant() As String
        'TP 1 : DR+AM+AC
        'TP 1 A : DR+AM
        'TP 2: DR+AC
        'TP 2 A: AC
        'TP 3 : exemption
        'TP 4 : aucun
        'TP 5 : Employeur "100% Médecin "
        If facfse.ident.tpamo <> "O" Then
            'PT DRE integre à   TP 1    
            If fseEnrichie And facfse.ident.cc.modegestion = 2 Or facfse.ident.tpcomp <> "O" Or facfse.ident.avec_DRE Or facfse.ident.en_dreSsFse Then Return 1 Else Return 4
        Else
            ' From here AMO third-party payment is "O". Each branch returns a number, which the
            ' String return type turns into its text, for example "2".
            If facfse.ident.tpcomp <> "O" Then
                'TP 5 seulement en TP 2 A
                If Val(VITALE.assure.Fields(VITALE_CODE_REGIME)) = 4 And facfse.ident._100_medecin_sncf Then Return 5 Else Return 2
            Else
                ' When both AMO and complementary payment are "O", an enriched FSE in management
                ' mode 2 gives 2 before any regime test.
                If fseEnrichie And facfse.ident.cc.modegestion = 2 Then Return 2
                ' Regime codes 4 and 7 without CMU can give 5 for the 100% flag. Other regimes use
                ' the same chain without that step.
                If (Val(VITALE.assure.Fields(VITALE_CODE_REGIME)) = 4 Or Val(VITALE.assure.Fields(VITALE_CODE_REGIME)) = 7) And Not facfse.ident.topcmu Then
                    ' A zero globtotalao outside AME gives 4. Otherwise the chain ends in 2 for
                    ' mode 2 without coordinated payment, or 3.
                    If globtotalao = 0 And Not facfse.ident.en_AME Then Return 4 Else If facfse.ident.avec_DRE And facfse.ident.tpamo <> "O" Then Return 1 Else If facfse.ident._100_medecin_sncf Then Return 5 Else If facfse.ident.cc.modegestion = 2 And Not facfse.ident.tpcoordonne Then Return 2 Else Return 3
                Else
                    If globtotalao = 0 And Not facfse.ident.en_AME Then Return 4 Else If facfse.ident.avec_DRE And facfse.ident.tpamo <> "O" Then Return 1 Else If facfse.ident.cc.modegestion = 2 And Not facfse.ident.tpcoordonne Then Return 2 Else Return 3
                End If
            End If
        End If

    End Function
    Function mef_1410() As Object
        indfsessv = ajouteindfsessv(indfsessv) : fsessv(indfsessv).Fields = New String(1) {} : fsessv(indfsessv).FieldsCount = 2 : fsessv(indfsessv).Type = 1410
        ' Field 0 holds the code from getCodeTiersPayant and field 1 is "O" only when the patient
        ' advances the fees.
        fsessv(indfsessv).Fields(0) = getCodeTiersPayant()
        If facfse.ident.avance_de_frais Then fsessv(indfsessv).Fields(1) = "O" Else fsessv(indfsessv).Fields(1) = ""

        mef_1410 = 1S
    End Function
    Function mef_1420() As Object
        Dim avecadr As Boolean = facfse.ident.avecAdr
        indfsessv = ajouteindfsessv(indfsessv) : fsessv(indfsessv).Fields = New String(2) {} : fsessv(indfsessv).FieldsCount = 3 : fsessv(indfsessv).Type = 1420
        If avecadr = True Then
            ' With an ADR, an SMG invoice with APCV forces nature "1". The date is always the
            ' current day with its time part written as 0000.
            If facfse.ident.SMGfse = "O" And facfse.ident.avecAPCV Then fsessv(indfsessv).Fields(0) = "1" Else fsessv(indfsessv).Fields(0) = facfse.ident.naturePieceJointeAdr.ToString
            fsessv(indfsessv).Fields(1) = System.DateTime.Now.ToString("yyyyMMdd0000")
            fsessv(indfsessv).Fields(2) = ""
        Else
            'voir pbm p 22 cr reunion mias 12 mars 2018 fonc ad coop
            If facfse.ident.code_piece_justificative = -1 And vitale_presente Then
                ' An unset code (-1) becomes 4 when a Vitale card is present. This is stored back
                ' into facfse, so later structures see 4. Without a card, field 0 is written as
                ' "-1".
                facfse.ident.code_piece_justificative = 4
            End If
            If facfse.ident.SMGfse = "O" Then fsessv(indfsessv).Fields(0) = "1" Else fsessv(indfsessv).Fields(0) = CStr(facfse.ident.code_piece_justificative)
            If facfse.ident.date_piece_justificative Is Nothing Then facfse.ident.date_piece_justificative = ""
            If facfse.ident.date_piece_justificative.Length = 0 Then
                fsessv(indfsessv).Fields(1) = ""
            Else
                ' The stored date text must be convertible by CDate or the conversion throws.
                fsessv(indfsessv).Fields(1) = CDate(facfse.ident.date_piece_justificative).ToString("yyyyMMddHHmm")
            End If
            If facfse.ident.code_piece_justificative > -1 Then
                ' Only document code 2 carries an origin, formatted on three digits, so 7 gives
                ' "007".
                If facfse.ident.code_piece_justificative = 2 Then
                    fsessv(indfsessv).Fields(2) = CInt(facfse.ident.origine_piece_justificative).ToString("000")
                Else
                    fsessv(indfsessv).Fields(2) = ""
                End If
            Else
                fsessv(indfsessv).Fields(2) = ""
            End If
        End If
        mef_1420 = 1S
    End Function
    Function mef_1430() As Object
        ' Str puts a leading space before positive numbers, which Trim removes before the
        ' identifier is joined to the query.
        sqlstr = "select * from appareils where ident=" & Trim(Str(saisiefse(indfse1).appasaisi))
        If sqlstr Is Nothing Then sqlstr = ""
        snapcont = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        ' When no device matches, no 1430 entry is added and the function still returns 1.
        If snapcont.EOF And snapcont.BOF Then
            mef_1430 = 1S : snapcont.Close() : snapcont = Nothing : Exit Function
        Else
            snapcont.MoveFirst()
            ' The identification is also kept in the shared apparmt record before the snapshot is
            ' closed.
            apparmt.identification = videsinull(snapcont.Fields("identification"))
            snapcont.Close() : snapcont = Nothing
            indfsessv = ajouteindfsessv(indfsessv) : fsessv(indfsessv).Fields = New String(1) {} : fsessv(indfsessv).FieldsCount = 2 : fsessv(indfsessv).Type = 1430
            ' Field 0 is the practitioner number on four digits, so 7 gives "0007".
            fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
            fsessv(indfsessv).Fields(1) = apparmt.identification
            mef_1430 = 1S
        End If
    End Function
    Function mef_1440() As Object
        indfsessv = ajouteindfsessv(indfsessv) : fsessv(indfsessv).Fields = New String(2) {} : fsessv(indfsessv).FieldsCount = 3 : fsessv(indfsessv).Type = 1440
        ' Each forcing indicator is filled only when at least one AMO or AMC forcing was recorded.
        ' Otherwise it is a single space.
        If facfse.ident.nbforcageFACAMO > 0 Then
            fsessv(indfsessv).Fields(0) = determineindicateur14401()
        Else
            fsessv(indfsessv).Fields(0) = " "
        End If
        If facfse.ident.nbforcageFACAMC > 0 Then
            fsessv(indfsessv).Fields(1) = determineindicateur14402()
        Else
            fsessv(indfsessv).Fields(1) = " "
        End If
        Dim gtabreponse As New GroupeSV
        Dim resret As Integer = FISISV_SRT_LireVersion()
        ' When the version read fails, the 1440 entry has already been added and keeps its third
        ' field unset when -1 is returned.
        If resret <> 0 Then
            MsgBox("Mise en forme de la structure de facturation: erreur lecture du nb de champs de la dernière structure correctement renseignée au STS-SSM",
                   MsgBoxStyle.OkOnly, ProjectName) : Return -1
        End If
        Dim tabstr As String = Space(32000)
        ' The library writes its answer into a 32000-character buffer that GroupeSV splits, and
        ' its first element becomes field 2.
        resret = FISISV_RecupStruct(0, tabstr, 32000)
        gtabreponse.Buffer = tabstr
        fsessv(indfsessv).Fields(2) = gtabreponse(0)

        mef_1440 = 1S
    End Function
    Function mef_1450() As Object
        Dim gtabreponse As New GroupeSV
        indfsessv = ajouteindfsessv(indfsessv) : fsessv(indfsessv).Fields = New String(1) {} : fsessv(indfsessv).FieldsCount = 2 : fsessv(indfsessv).Type = 1450
        ' The STS module ident must be 1 character and its version 4. Any other length, including
        ' an unset value, triggers a fresh read from the library.
        If Len(facfse.ident.STSidentModule) <> 1 Or Len(facfse.ident.STSversionModule) <> 4 Then
            Dim resret As Integer = FISISV_STS_LireVersion()
            ' TrapSSVError handles the return code. On failure the message is shown and -1 is
            ' returned before the cache is updated.
            TrapSSVError(resret, -1, "")
            If resret = 0 Then
                Dim tabstr As String = Space(32000)
                resret = FISISV_RecupStruct(0, tabstr, 32000)
                gtabreponse.Buffer = tabstr
                fsessv(indfsessv).Fields(0) = gtabreponse(0) : fsessv(indfsessv).Fields(1) = gtabreponse(1)
            Else
                MsgBox("Impossible de lire la version des STS pour la structure 1450") : Return -1
            End If
            ' Caching the values in facfse.ident lets later calls take the else branch without
            ' calling the library again.
            facfse.ident.STSidentModule = fsessv(indfsessv).Fields(0)
            facfse.ident.STSversionModule = fsessv(indfsessv).Fields(1)
        Else
            fsessv(indfsessv).Fields(0) = facfse.ident.STSidentModule : fsessv(indfsessv).Fields(1) = facfse.ident.STSversionModule
        End If

        mef_1450 = 1S
    End Function
    Function mef_1511() As Object
        ' Structure 1511 is built only for invoices that are not maternity, work accident or SMG.
        ' Those cases use 1512, 1513 or 1515.
        If facfse.ident.matfse <> "O" And facfse.ident.acctfse <> "O" And facfse.ident.SMGfse <> "O" Then
            Dim numversionrefpresc As String 'Al-V05-04R06 souches SESAM VITALE 
            indfsessv = ajouteindfsessv(indfsessv) : fsessv(indfsessv).Fields = New String(1) {} : fsessv(indfsessv).FieldsCount = 2 : fsessv(indfsessv).Type = 1511
            If facfse.ident.accfse = "O" Then
                ' The accident date is formatted only for an accident invoice with a parsable
                ' date. Otherwise it is left empty.
                If IsDate(facfse.ident.dateaccmat) Then fsessv(indfsessv).Fields(0) = CDate(facfse.ident.dateaccmat).ToString("yyyyMMddHHmm") Else fsessv(indfsessv).Fields(0) = ""
            Else
                fsessv(indfsessv).Fields(0) = ""
            End If
            'Al-V05-04R06 souches SESAM VITALE 
            numversionrefpresc = getCodeSituationADate(DateTime.MinValue)
            If facfse.ident.fsevalid <> "O" Then
                ' For an invoice not yet validated, the Alsace-Moselle flag is normalized and
                ' stored back: empty becomes "N" and any value other than "N" becomes "O".
                If facfse.ident.alsacemoselle = "" Then
                    facfse.ident.alsacemoselle = "N"
                Else
                    If facfse.ident.alsacemoselle <> "N" Then facfse.ident.alsacemoselle = "O"
                End If
                fsessv(indfsessv).Fields(1) = facfse.ident.alsacemoselle
            Else
                ' For a validated invoice, the flag comes from the situation code: only the listed
                ' codes give "O".
                Select Case numversionrefpresc
                    Case "0105", "0106", "0107", "0108", "0109", "0110", "0205", "0206", "0207", "0225", "0226", "0227" 'LE 27/06/2016 le 0227
                        fsessv(indfsessv).Fields(1) = "O"
                    Case Else
                        fsessv(indfsessv).Fields(1) = "N"
                End Select
            End If
        End If
        mef_1511 = 1S
    End Function
    Function mef_1512() As Object
        If facfse.ident.matfse = "O" Then
            ' A maternity invoice gets one field with the maternity date, or an empty field when
            ' the date does not parse.
            indfsessv = ajouteindfsessv(indfsessv) : fsessv(indfsessv).Fields = New String(0) {} : fsessv(indfsessv).FieldsCount = 1 : fsessv(indfsessv).Type = 1512
            'ajout integration Fise
            If IsDate(facfse.ident.dateaccmat) Then fsessv(indfsessv).Fields(0) = CDate(facfse.ident.dateaccmat).ToString("yyyyMMddHHmm") Else fsessv(indfsessv).Fields(0) = ""
        End If
        mef_1512 = 1S

    End Function
    Function mef_1513() As Object
        ' A work accident entry is added only with a parsable date. Its accident number and key
        ' are copied as they are.
        If facfse.ident.acctfse = "O" And IsDate(facfse.ident.dateaccmat) Then
            indfsessv = ajouteindfsessv(indfsessv) : fsessv(indfsessv).Fields = New String(2) {} : fsessv(indfsessv).FieldsCount = 3 : fsessv(indfsessv).Type = 1513
            fsessv(indfsessv).Fields(0) = CDate(facfse.ident.dateaccmat).ToString("yyyyMMddHHmm")
            fsessv(indfsessv).Fields(1) = facfse.ident.noacc
            fsessv(indfsessv).Fields(2) = facfse.ident.cleacct
        End If
        mef_1513 = 1S
    End Function

    Function mef_1515() As Object
        If facfse.ident.SMGfse = "O" Then
            ' The array has two slots but FieldsCount declares one, so only field 0 is counted.
            indfsessv = ajouteindfsessv(indfsessv) : fsessv(indfsessv).Fields = New String(1) {} : fsessv(indfsessv).FieldsCount = 1 : fsessv(indfsessv).Type = 1515
            If facfse.ident.montant_prise_en_charge_renseigne Then
                ' The amount is turned into cents, so 12.5 gives "1250". CInt rounds half to even.
                fsessv(indfsessv).Fields(0) = CStr(CInt(facfse.ident.mttotsmg * 100))
            Else
                fsessv(indfsessv).Fields(0) = ""
            End If
        End If
        mef_1515 = 1S

    End Function


End Module
End Namespace
