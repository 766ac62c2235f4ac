' Imports a Vitale opposition list into the oppositionvitale table, counts working days backwards,
' and builds the start and end headers of an outgoing batch file. TransGenererListeOpposition
' checks the file's CRC through FISISV, reads a fixed-width header, empties the table and inserts
' one row per card serial. generationEntetes first calls recupererStatistiquesLots to count the
' pending lots. It then fills three SSV blocks, has FISISV_FormaterFichier format them, and reads
' the start and end structures back with FISISV_RecupStruct. Option Compare Text makes the string
' comparisons here case-insensitive, including the "SI" and "ERREUR" tests.
Option Compare Text

Imports Teleservices
Imports Teleservices.Declare32

Namespace ZenveLio
Partial Public Module Transmit

    ' Transmission des messages

Public Function TransGenererListeOpposition(ByRef pFile As String) As Boolean
    'trt  interne à translib.bas

    On Error GoTo erreur_gestion
    Dim datejour As String
    Dim part1 As String
    Dim typeFichier As String
    Dim part2 As String
    Dim adminRef As String
    Dim nbligne As Integer
    Dim ctnumerocarte As String
    Dim longueurNoSerie As Short
    Dim nombreligne As String
    Dim rso As DAO.Recordset
    Dim nocarte As Integer
    Dim filler As String
    Dim dateRefPFT As Date
    Dim dateRefPFTstr As String
    Dim list_opposition_code_version As Short
    Dim r As Integer

    ' message de bienvenue
    MsgBox("Vous avez reçu une nouvelle liste d'opposition VITALE." & vbCrLf _
                    & "Le traitement de cette liste peut prendre plusieurs minutes " & vbCrLf _
                    & "et ne doit pas être interrompu." & vbCrLf & vbCrLf & "Appuyez sur OK pour commencer le traitement...",
                    MsgBoxStyle.Information, "TransCAM")

    ' on  test  le CRC
    r = Teleservices.Fisisv32.FISISV_VerifCRCFichier(pFile)
    ' A list that is incomplete (-1) or fails the CRC (-2) is reported and the function still
    ' returns True, so the caller treats the file as handled. Only an unreadable file (-3) returns
    ' False.
    If r = -1 Then
        TransGenererErreurTraitement(0, 0, "Erreur de traitement d'une liste d'opposition.",
                        "Vous avez recu une liste de cartes Vitale en opposition permanente (Fichier " & pFile &
                        ") mais cette liste est incomplète et ne peut pas être traitée. Vous devez demander demander l'envoi d'une nouvelle liste.",
                        DBNull.Value, DBNull.Value, DBNull.Value, "", "", "")
        TransGenererListeOpposition = True
        Exit Function
    ElseIf r = -2 Then
        TransGenererErreurTraitement(0, 0, "Erreur de traitement d'une liste d'opposition.",
                        "Vous avez recu une liste de cartes Vitale en opposition permanente (Fichier " & pFile &
                        ") mais cette liste est incorrecte et ne peut pas être traitée (Erreur de CRC). Vous devez demander demander l'envoi d'une nouvelle liste.",
                        DBNull.Value, DBNull.Value, DBNull.Value, "", "", "")
        TransGenererListeOpposition = True
        Exit Function
    ElseIf r = -3 Then
        TransGenererErreurTraitement(0, 0, "Erreur de traitement d'une liste d'opposition.", "Impossible de lire le fichier " & pFile & ". Fermez toute vos applications et essayez de nouveau.",
                        DBNull.Value, DBNull.Value, DBNull.Value, "", "", "")
        TransGenererListeOpposition = False
        Exit Function
    End If

    ' init
    list_opposition_code_version = 0

    ' File number 1 is hard-coded, and the error handler closes that same number. The header has
    ' fixed widths: 20 chars, a 2-char file type, a 12-char date, 4 chars whose last digit gives
    ' the record length, and an 8-char line count, 46 chars in all before the card records.
    FileOpen(1, pFile, OpenMode.Binary)
    part1 = InputString(1, 20)
    typeFichier = InputString(1, 2)
    datejour = InputString(1, 12)
    part2 = InputString(1, 4)
    nombreligne = InputString(1, 8)

    ' The date starts with yyyyMMdd and is rebuilt as dd/MM/yyyy for CDate, for example
    ' "202403150000" gives "15/03/2024". adminRef is the following month, written with the current
    ' culture's month name.
    dateRefPFTstr = Mid(datejour, 7, 2) & "/" & Mid(datejour, 5, 2) & "/" & Left(datejour, 4)
    dateRefPFT = CDate(dateRefPFTstr)


    adminRef = DateAdd(DateInterval.Month, 1, dateRefPFT).ToString("MMMM yyyy")

    ' Keeps only the first 8 date characters and appends "0000", so "202403151230" is stored as
    ' "202403150000".
    EcrireParametre(bdd, "DATE_REF_OPPV", Left(datejour, 8) & "0000")

    ' The table is emptied before any record is read, so after a full run it holds only this
    ' list's serials.
    base_envoi.Execute("delete from oppositionvitale")


    ' The serial length is the numeric value of the last header character of part2. For example, a
    ' part2 ending in "8" reads 8 characters per card.
    longueurNoSerie = CShort(Val(Right(part2, 1)))


    ' Val skips the leading zeros, so "00001234" gives 1234 records to read.
    nbligne = CInt(Val(nombreligne))

    For lignesVolumeOpposition As Integer = 1 To nbligne
        ' Each record is longueurNoSerie raw characters converted by Bcd2Long. The serial is then
        ' padded to 20 digits for both the lookup and the insert, so 123456 becomes
        ' "00000000000000123456" and the key always matches.
        ctnumerocarte = InputString(1, longueurNoSerie)
        nocarte = Bcd2Long(ctnumerocarte)
        rso = base_envoi.OpenRecordset("select * from oppositionvitale where noserie ='" & Format(nocarte, "00000000000000000000") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
        ' A serial that appears twice in the file is stored once, because a row is added only when
        ' the lookup finds none.
        If rso.EOF Then
            rso.AddNew()
            rso.Fields("noserie").Value = Format(nocarte, "00000000000000000000")
            rso.Update(1, False)

        End If
        ' DoEvents lets the window repaint during a loop that the opening message warns can take
        ' several minutes.
        System.Windows.Forms.Application.DoEvents()
        rso.Close()
        rso = Nothing

    Next

    ' NB : la liste se termine par un filler
    ' donc on doit en prendre compte sinon ça fout tout en l'air lors du calcul CRC
    filler = InputString(1, 2)
    FileClose(1)
    MsgBox("La nouvelle liste d'opposition VITALE a été prise en compte." & vbCrLf & vbCrLf & _
                            "Mois de référence : " & adminRef & vbCrLf & _
                            "Nombre de cartes VITALE en opposition : " & fonctionsCommunes.zerosivide(nombreligne), MsgBoxStyle.Information, "TransCAM")

    TransGenererListeOpposition = True

    Exit Function
' rso is set to Nothing at the end of each pass, so it is non-Nothing here only when the error
' happened inside a loop iteration.
erreur_gestion:
    erreur("Erreur dans la fonction TransGenererListeOpposition")
    MsgBox("Impossible de traiter la liste d'opposition " & pFile, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "TransCAM")
    FileClose(1)
    If Not rso Is Nothing Then rso.Close()
    TransGenererListeOpposition = False
    Exit Function

End Function


''' <summary>
''' Steps back one day at a time from datedebut and counts only days that are not Saturday, Sunday
''' or reported by ssvfse.isferie. It returns the day where the count reaches n. datedebut itself is
''' never counted, so a Monday with n = 1 and no holidays gives the previous Friday. An n of 0 or
''' less returns datedebut unchanged.
''' </summary>
Public Function YaNJoursOuvres(ByRef datedebut As Date, ByRef n As Short) As Date
    ' utilisé pour les mises à jour de cartes
    Dim dj As Date
    Dim i As Short
    Dim wTabjws As Short
    dj = datedebut
    i = 0
    Do While (i < n)
        dj = DateAdd(DateInterval.Day, -1, dj)
        ' Weekday defaults to Sunday = 1 and Saturday = 7, the same values as
        ' FirstDayOfWeek.Sunday and FirstDayOfWeek.Saturday.
        wTabjws = CShort(Weekday(dj))
        ' si férié passer au jour précédent
        If (ssvfse.isferie(dj) Or wTabjws = FirstDayOfWeek.Sunday Or wTabjws = FirstDayOfWeek.Saturday) Then
        Else
            i = CShort(i + 1)
        End If
    Loop
    YaNJoursOuvres = dj
End Function

''' <summary>
''' Counts the lots with ENV_ETAT = 1 whose lot date is empty or not later than today, into
''' lYEnACombien. It also adds up the length of field 0 of each lot's ENV_BLOC into
''' lCestGrosComment. When fichierUnique is True, codeRegroupement is ignored and every such lot is
''' counted.
''' </summary>
Public Sub recupererStatistiquesLots(ByVal codeRegroupement As String, ByVal fichierUnique As Boolean, ByRef lYEnACombien As Integer, ByRef lCestGrosComment As Integer)

    Dim bloc As Structures_publiques_services.SSVBloc
    Dim lr As DAO.Recordset
    Dim dDateEnCours As String

    ' Access reads #...# date literals in month/day order, so the date is formatted with the
    ' invariant culture as MM/dd/yyyy.
    dDateEnCours = Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture)
    lYEnACombien = 0
    lCestGrosComment = 0

    Dim sql As String = ""
    If fichierUnique Then
        sql = " SELECT DISTINCTROW ENVOI_LOT.* " & _
              "From ENVOI_LOT " & _
              "Where (ENVOI_LOT.ENV_ETAT = 1 " & _
              "AND (ENVOI_LOT.ENV_DATE_LOT IS NULL OR ENVOI_LOT.ENV_DATE_LOT <= #" & dDateEnCours & "#)) " & _
              "ORDER BY ENVOI_LOT.ENV_REGROUP_FIC, ENVOI_LOT.ENV_CODE;"

    Else
        ' Single quotes in the grouping code are doubled so they stay inside the SQL string
        ' literal.
        sql = "SELECT DISTINCTROW ENVOI_LOT.* " & _
              "From ENVOI_LOT " & _
              "Where ((ENVOI_LOT.ENV_REGROUP_FIC = '" & Replace(codeRegroupement, "'", "''") & "') " & _
              " And ENVOI_LOT.ENV_ETAT = 1 " & _
              "AND (ENVOI_LOT.ENV_DATE_LOT IS NULL OR ENVOI_LOT.ENV_DATE_LOT <= #" & dDateEnCours & "#)) " & _
              "ORDER BY ENVOI_LOT.ENV_REGROUP_FIC, ENVOI_LOT.ENV_CODE;"

    End If

    lr = base_envoi.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)


    ' tant que l'on est dans le lot
    While Not lr.EOF
        lYEnACombien = lYEnACombien + 1
        bloc = InterfaceSSV.SSVBuffer2Bloc(CStr(lr.Fields("ENV_BLOC").Value))
        lCestGrosComment = lCestGrosComment + Len(bloc.Fields(0))
        lr.MoveNext()
    End While

    lr.Close()
    lr = Nothing

End Sub


'-------------------------------------------------------------------------------
'                       Generation Des Entetes
'-------------------------------------------------------------------------------
Public Function generationEntetes(ByVal pCurType As String,
                                  ByRef rslot As DAO.Recordset,
                                  ByVal pFile As String,
                                  ByRef destinataire As String,
                                  ByRef enteteDebut As String,
                                  ByRef enteteFin As String,
                                  ByVal fichierUnique As Boolean) As Boolean


    ' Builds the short header, header and emitter blocks from the lot record rslot. enteteDebut
    ' and enteteFin receive field 0 of the start and end structures that FISISV returns. pCurType
    ' "2" uses block types 90/92/94 and sets destinataire to "". Any other value uses types
    ' 10/12/14 with routing fields and returns the routing number in destinataire.
    Dim blocSSVDebutCort As Structures_publiques_services.SSVBloc
    Dim blocSSVDebut As Structures_publiques_services.SSVBloc
    Dim blocSSVEmetteur As Structures_publiques_services.SSVBloc
    Dim blocSSVFin As Structures_publiques_services.SSVBloc
    Dim bufferSSVDebutCort As String
    Dim bufferSSVDebut As String
    Dim bufferSSVEmetteur As String
    Dim bufferDebut As String
    Dim bufferFin As String
    Dim blocAContenu As Structures_publiques_services.SSVBloc
    Dim programmeSSV As Short

    Dim word As String
    Dim regime As Integer
    Dim numDestinataire As String
    Dim ret4 As Integer
    Dim nombreLot As Integer
    Dim nombreFactures As Integer
    Dim rsd As DAO.Recordset

    Dim centreinfo As String

    ' recuperer le nombre de lots pour l'entete de fichier
    recupererStatistiquesLots(rslot.Fields("ENV_REGROUP_FIC").Value, fichierUnique, nombreLot, nombreFactures)

    ' The header needs the lot and invoice totals, so a grouping with no pending lot stops here
    ' with False.
    If nombreLot = 0 Then
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        MsgBox("Erreur interne : bloc non retrouvés", MsgBoxStyle.OkOnly, "TransCAM")
        Return False
    End If

    word = ""
    ' Characters 8 to 16 of the grouping code are passed to TransLireMessagePraticien to fill
    ' emitter field 2.
    word = Mid(CStr(rslot.Fields("ENV_REGROUP_FIC").Value), 8, 9)

    If pCurType = "2" Then

        ' ENTETE

        destinataire = ""

        'blocs ==============================================
        blocSSVDebutCort.FieldsCount = 1
        ' ReDim to FieldsCount gives indices 0 to FieldsCount, one more than the fields filled
        ' below.
        ReDim blocSSVDebutCort.Fields(blocSSVDebutCort.FieldsCount)
        blocSSVDebut.FieldsCount = 4
        ReDim blocSSVDebut.Fields(blocSSVDebut.FieldsCount)
        blocSSVEmetteur.FieldsCount = 3
        ReDim blocSSVEmetteur.Fields(blocSSVEmetteur.FieldsCount)

        'traitements =======================================
        blocAContenu = SSVBuffer2Bloc(rslot.Fields("ENV_IDENT_LOT").Value)
        blocSSVDebutCort.Type = 90
        blocSSVDebutCort.Fields(0) = rslot.Fields("ENV_REGROUP_FIC").Value
        blocSSVDebut.Type = 92
        ' Field 0 is today's date followed by "0000", and field 1 is the last 6 characters of the
        ' file name.
        blocSSVDebut.Fields(0) = Today.ToString("yyyyMMdd") & "0000"
        blocSSVDebut.Fields(1) = Right(pFile, 6)
        blocSSVDebut.Fields(2) = CStr(nombreLot)
        blocSSVDebut.Fields(3) = CStr(nombreFactures)

        blocSSVEmetteur.Type = 94
        blocSSVEmetteur.Fields(0) = Mid(rslot.Fields("ENV_TYPE_EMETTEUR").Value, 1, 2)
        ' "SI" emitters keep their number as stored. Any other emitter type gets five zeros in
        ' front, so "123456789" becomes "00000123456789".
        If blocSSVEmetteur.Fields(0) = "SI" Then
            blocSSVEmetteur.Fields(1) = rslot.Fields("ENV_NO_EMETTEUR").Value
        Else
            blocSSVEmetteur.Fields(1) = "00000" & rslot.Fields("ENV_NO_EMETTEUR").Value
        End If
        ' 29/11/2012 Ajout Message qualifiant l'émetteur
        blocSSVEmetteur.Fields(2) = TransLireMessagePraticien(word, True)

        'transformer en buffer
        bufferSSVDebutCort = SSVBloc2Buffer(blocSSVDebutCort)
        bufferSSVDebut = SSVBloc2Buffer(blocSSVDebut)
        bufferSSVEmetteur = SSVBloc2Buffer(blocSSVEmetteur)

        ' formatage
        vbcartecps.ret = Teleservices.Fisisv32.FISISV_FormaterFichier(bufferSSVDebutCort, Len(bufferSSVDebutCort), bufferSSVDebut, Len(bufferSSVDebut), bufferSSVEmetteur, Len(bufferSSVEmetteur))
        ' A nonzero result from TrapSSVError ends the header build with False.
        programmeSSV = Teleservices.Fisisv32.TrapSSVError(vbcartecps.ret, -1, "")
        If programmeSSV Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Return False
        End If

        'recu structure
        bufferDebut = Space(32000)
        ' The 32000-space buffer receives the structure. Index 0 asks for the file start and index
        ' 1 for the file end, and this branch only accepts the return values 25 and 26.
        vbcartecps.ret = Teleservices.Fisisv32.FISISV_RecupStruct(0, bufferDebut, 32000)
        If vbcartecps.ret <> 25 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Erreur interne : pas d'entete de fichier", MsgBoxStyle.OkOnly, "TransCAM")
            Return False
        End If
        blocSSVDebut = SSVBuffer2Bloc(bufferDebut)

        bufferFin = Space(32000)
        vbcartecps.ret = Teleservices.Fisisv32.FISISV_RecupStruct(1, bufferFin, 32000)
        If vbcartecps.ret <> 26 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Erreur interne : pas de fin de fichier", MsgBoxStyle.OkOnly, "TransCAM")
            Return False
        End If
        blocSSVFin = SSVBuffer2Bloc(bufferFin)

        enteteDebut = blocSSVDebut.Fields(0)
        enteteFin = blocSSVFin.Fields(0)

    Else

        ' ENTETE

        Dim bufferSSVDebutCort2 As String = ""
        Dim bufferSSVDebut2 As String = ""
        Dim bufferSSVEmetteur2 As String = ""

        'blocs ==============================================
        blocSSVDebutCort.FieldsCount = 1
        ReDim blocSSVDebutCort.Fields(blocSSVDebutCort.FieldsCount)
        blocSSVDebut.FieldsCount = 7
        ReDim blocSSVDebut.Fields(blocSSVDebut.FieldsCount)
        blocSSVEmetteur.FieldsCount = 3
        ReDim blocSSVEmetteur.Fields(blocSSVEmetteur.FieldsCount)

        'traitements =======================================
        regime = CInt(Mid(rslot.Fields("ENV_REGROUP_FIC").Value, 17, 2))
        blocAContenu = SSVBuffer2Bloc(rslot.Fields("ENV_IDENT_LOT").Value)
        numDestinataire = ""
        numDestinataire = Mid(blocAContenu.Fields(3), 9, 3)
        centreinfo = NullDonneVide(rslot.Fields("ENV_CENTREINFO"))
        ' When the lot has no computing centre, it is looked up in orgadest by destination and
        ' regime, then left-padded to three digits, so "7" becomes "007".
        If Len(centreinfo) = 0 Then
            rsd = base_envoi.OpenRecordset("SELECT DISTINCTROW orgadest.centreinfo From orgadest WHERE (((orgadest.destinataire)=" & numDestinataire & ") AND ((orgadest.Regime)=" & regime & "));",
                                     DAO.RecordsetTypeEnum.dbOpenDynaset,
                                     structures_publiques_generales.dbOptions)

            If rsd.EOF Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox("Erreur interne : centre informatique non trouvé (regime='" & regime & "', Orgadest='" & numDestinataire & "')", MsgBoxStyle.OkOnly, "TransCAM")
                rsd.Close()
                Return False
            End If
            centreinfo = fonctionsCommunes.videsinull(rsd.Fields("centreinfo")).PadLeft(3, "0"c)
            rsd.Close()
            rsd = Nothing
        End If

        blocSSVDebutCort.Type = 10
        blocSSVDebutCort.Fields(0) = rslot.Fields("ENV_REGROUP_FIC").Value
        blocSSVDebut.Type = 12
        blocSSVDebut.Fields(0) = Today.ToString("yyyyMMdd") & "0000"
        blocSSVDebut.Fields(1) = Right(pFile, 6)
        blocSSVDebut.Fields(2) = CStr(nombreLot)
        blocSSVDebut.Fields(3) = CStr(nombreFactures)

        ' build routing
        Dim param1 As String
        Dim param2 As String
        Dim ret4B As Integer
        Dim ret3B As Integer
        Dim word5 As String
        param1 = ""
        param2 = ""
        ' param1 is then used as the section name for the useOct and oct* keys of the fisisv32 ini
        ' file.
        SMTPUtil.retrieveConnectionIniInfos(param1, param2, structures_publiques_cps.situcps(structures_publiques_cps.situec).Fields(8), structures_publiques_cps.situcps(structures_publiques_cps.situec).Fields(9))
        word5 = Space(255)
        ret4B = GetPrivateProfileint(param1, "useOct", 0, structures_publiques_generales.fisisv32ini)
        ret3B = GetPrivateProfileint(param1, "octType", 0, structures_publiques_generales.fisisv32ini)
        ' Routing is read from the ini only when useOct and octType are both 1. Empty values
        ' default to "TO" and "OT", but the destination number has no default.
        If (ret4B = 1 And ret3B = 1) Then
            ret4 = GetPrivateProfileString(param1, "octApplication", "", word5, 255, structures_publiques_generales.fisisv32ini)
            ' GetPrivateProfileString returns the number of characters copied, and Left removes
            ' the space padding of word5.
            blocSSVDebut.Fields(4) = Left(word5, ret4)
            If blocSSVDebut.Fields(4) = "" Then
                blocSSVDebut.Fields(4) = "TO"
            End If
            ret4 = GetPrivateProfileString(param1, "octTypeDestinataire", "", word5, 255, structures_publiques_generales.fisisv32ini)
            blocSSVDebut.Fields(5) = Left(word5, ret4)
            If blocSSVDebut.Fields(5) = "" Then
                blocSSVDebut.Fields(5) = "OT"
            End If
            ' OT + caisse +regime+destinataire
            ret4 = GetPrivateProfileString(param1, "octNumeroDuDestinataire", "", word5, 255, structures_publiques_generales.fisisv32ini)
            blocSSVDebut.Fields(6) = Left(word5, ret4)

        Else

            ' appel pour trouver le destinataire
            ' OT + caisse +regime+destinataire
            blocSSVDebut.Fields(4) = "TR"
            ' GetTypeDestinataire returning "ERREUR" stops the build with False.
            blocSSVDebut.Fields(5) = GetTypeDestinataire(regime, True)
            If blocSSVDebut.Fields(5) = "ERREUR" Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Return False
            End If
            ' For regime 1, centre "007" and destination "123", the result is "000000" & "01" &
            ' "007" & "123" = "00000001007123".
            blocSSVDebut.Fields(6) = "000000" & regime.ToString("00") & centreinfo & numDestinataire

        End If

        ' The caller receives field 6 whether it came from the ini file or was built from regime,
        ' centre and destination.
        destinataire = blocSSVDebut.Fields(6)

        'blocs ==============================================

        blocSSVEmetteur.Type = 14
        blocSSVEmetteur.Fields(0) = Mid(rslot.Fields("ENV_TYPE_EMETTEUR").Value, 1, 2)
        If blocSSVEmetteur.Fields(0) = "SI" Then
            blocSSVEmetteur.Fields(1) = rslot.Fields("ENV_NO_EMETTEUR").Value
        Else
            blocSSVEmetteur.Fields(1) = "00000" & rslot.Fields("ENV_NO_EMETTEUR").Value
        End If

        ' 29/11/2012 Ajout Message qualifiant l'émetteur
        blocSSVEmetteur.Fields(2) = TransLireMessagePraticien(word, True)

        bufferSSVDebutCort2 = SSVBloc2Buffer(blocSSVDebutCort)
        bufferSSVDebut2 = SSVBloc2Buffer(blocSSVDebut)
        bufferSSVEmetteur2 = SSVBloc2Buffer(blocSSVEmetteur)

        ' formatage
        vbcartecps.ret = Teleservices.Fisisv32.FISISV_FormaterFichier(bufferSSVDebutCort2, Len(bufferSSVDebutCort2), bufferSSVDebut2, Len(bufferSSVDebut2), bufferSSVEmetteur2, Len(bufferSSVEmetteur2))
        programmeSSV = Teleservices.Fisisv32.TrapSSVError(vbcartecps.ret, -1, "")
        If (programmeSSV) Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Return False
        End If

        'recu structure
        bufferDebut = Space(32000)
        vbcartecps.ret = Teleservices.Fisisv32.FISISV_RecupStruct(0, bufferDebut, 32000)
        ' In this branch the start structure must return 20 and the end structure 21.
        If vbcartecps.ret <> 20 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Erreur interne : pas d'entete de fichier", MsgBoxStyle.OkOnly, "TransCAM")
            Return False
        End If
        blocSSVDebut = SSVBuffer2Bloc(bufferDebut)

        bufferFin = Space(32000)
        vbcartecps.ret = Teleservices.Fisisv32.FISISV_RecupStruct(1, bufferFin, 32000)
        If vbcartecps.ret <> 21 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Erreur interne : pas de fin de fichier", MsgBoxStyle.OkOnly, "TransCAM")
            Return False
        End If
        blocSSVFin = SSVBuffer2Bloc(bufferFin)

        ' The output parameters are set only on this success path, so a False return leaves
        ' enteteDebut and enteteFin as the caller passed them.
        enteteDebut = blocSSVDebut.Fields(0)
        enteteFin = blocSSVFin.Fields(0)

    End If

    Return True

End Function



End Module
End Namespace
