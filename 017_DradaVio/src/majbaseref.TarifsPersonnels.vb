' Maintains personal tariff tables in a DAO database. majmutuelle creates or refreshes one tariff
' row per contract and prestation, and F2Euro converts a field amount using the module rate
' tauxeuro. The remaining routines remove act codes from saisie_actesE that are no longer allowed.
' CorrectionTarifsPersosV2BIS loads the old-to-new code table aCorrigerV2BIS, then makes two
' passes over a snapshot of saisie_actesE, each calling VerifierActePersoV2BIS, which fills the
' shared CorrectionsV2BIS list and its counter nbCorrectionsV2BIS. The first pass only collects
' messages to show the user; the second, run on confirmation, deletes or rewrites each affected
' row, and Option Compare Text makes every = and <> string comparison case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module majbaseref

    '----------------------
    ' controler les saisies de tarifs personnels par mutuelle
    '----------------------
    Public Sub majmutuelle(ByRef db As DAO.Database, ByRef tb As String, ByRef contratmut As Object, ByRef typepresta As Object, ByRef presta As Object, ByRef typecontrat As Object)
        Dim sqltb As String
        Dim r As DAO.Recordset
        ' A presta of four spaces stands for no specific prestation: such rows match whether
        ' presta was stored as NULL or as those spaces, while any other value must match exactly;
        ' quotes are doubled in every value before it is concatenated into the SQL.
        If presta = "    " Then
            sqltb = "select * from " & tb & " where numcontrat = '" & Replace(contratmut & "", "'", "''") & "' and typepresta = '" & Replace(typepresta & "", "'", "''") & "' and (presta is null or presta = '" & Replace(presta & "", "'", "''") & "')"
        Else
            sqltb = "select * from " & tb & " where numcontrat = '" & Replace(contratmut & "", "'", "''") & "' and typepresta = '" & Replace(typepresta & "", "'", "''") & "' and presta = '" & Replace(presta & "", "'", "''") & "'"
        End If
        ' Only the first matching row is examined below; any further rows with the same keys are
        ' left as they are.
        r = db.OpenRecordset(sqltb)
        ' BOF and EOF both true means no row exists for this contract and prestation, so a new one
        ' is created with default flags.
        If r.BOF And r.EOF Then
            r.AddNew()
            r.Fields("numcontrat").Value = contratmut
            r.Fields("typecontrat").Value = typecontrat
            r.Fields("typepresta").Value = typepresta
            If presta <> "    " Then
                ' The stored presta is trimmed, but the comparisons here still use the untrimmed
                ' argument.
                r.Fields("presta").Value = Trim(presta)
                r.Fields("stmalpres").Value = 3
                r.Fields("malpres").Value = 100
                ' Prestations starting with FD, or equal to FPC or FPO, also get stnrpres = 1 and
                ' nrres = 100; contract 75500017 gets those values for every prestation, in both
                ' branches.
                If Left(presta, 2) = "FD" Or presta = "FPC" Or presta = "FPO" Then
                    r.Fields("stnrpres").Value = 1
                    r.Fields("nrres").Value = 100
                Else
                End If
                If contratmut = "75500017" Then
                    r.Fields("stnrpres").Value = 1
                    r.Fields("nrres").Value = 100
                End If
            Else
                ' Without a specific prestation the presta column is left unset, and only the
                ' stmalpres/malpres defaults and the contract 75500017 case apply.
                r.Fields("stmalpres").Value = 3
                r.Fields("malpres").Value = 100
                If contratmut = "75500017" Then
                    r.Fields("stnrpres").Value = 1
                    r.Fields("nrres").Value = 100
                End If
            End If
            r.Fields("stmalpres").Value = 3
            r.Fields("malpres").Value = 100
            r.Update()
        Else
            ' An existing row is never recreated; only its typecontrat is brought in line with the
            ' argument, and Edit/Update run only when the stored value differs.
            If r.Fields("typecontrat").Value <> typecontrat Then
                r.Edit()
                r.Fields("typecontrat").Value = typecontrat
                r.Update()
            End If
        End If
        r.Close()
    End Sub


    ''' <summary>
    ''' Reads the value property of a late-bound field-like object; a DBNull amount yields 0,
    ''' otherwise the value divided by tauxeuro is passed to arrondi5 and returned as Decimal.
    ''' </summary>
    Public Function F2Euro(ByRef mt As Object) As Decimal
        If IsDBNull(mt.value) = False Then
            F2Euro = arrondi5(CObj(mt.value / tauxeuro))
        Else
            F2Euro = 0
        End If
    End Function


    '--------------------------------------------
    ' supprimer une prestation dans tarifs personnels
    '--------------------------------------------
    Public Sub supprimerPrestationSaisieActes(ByRef bd As DAO.Database, ByVal presta As String)
        Dim rSaisieActes As DAO.Recordset
        Dim tarifactuel As Double
        ' sqlstr is not declared in this routine, so this assigns the variable of that name
        ' declared outside it.
        sqlstr = "select * from saisie_actesE where acte_saisi='" & Replace(presta, "'", "''") & "'"
        rSaisieActes = bd.OpenRecordset(sqlstr)
        ' With no matching row the routine returns at once.
        If rSaisieActes.BOF And rSaisieActes.EOF Then Exit Sub
        Do While Not rSaisieActes.EOF
            tarifactuel = rSaisieActes.Fields("prix_acte").Value
            ' Delete leaves the cursor on the removed record, so MoveNext is what advances to the
            ' next match; every row whose acte_saisi equals presta is deleted.
            rSaisieActes.Delete()
            rSaisieActes.MoveNext()
        Loop
    End Sub
    '-----------------------------------------------
    ' corriger codes CCE,CCX,MCX,MTX des grilles personnelles.
    '-----------------------------------------------
    Public Sub CorrectionTarifsPersosConvention2016(ByRef bd As DAO.Database)
        ' Each call removes all saisie_actesE rows entered under one of these four codes; a code
        ' with no rows is simply passed over.
        supprimerPrestationSaisieActes(bd, "CCE")
        supprimerPrestationSaisieActes(bd, "CCX")
        supprimerPrestationSaisieActes(bd, "MCX")
        supprimerPrestationSaisieActes(bd, "MTX")
    End Sub

    '-----------------------------------------------
    ' corriger codes MTO,MTN,...LC,LK,... des grilles personnelles.
    '-----------------------------------------------
    Public Sub CorrectionTarifsPersosV2BIS( _
            ByRef bd As DAO.Database, _
                ByRef AppelDepuisInstallation As Boolean, _
                    ByRef CheminApplication As String, _
                        Optional ByVal fderoul As Object = Nothing)
        Dim sqlstr As String, aUpdater As String
        Dim ancacte As String, ancacte_saisi As String
        Dim Saisie As String, Act1 As String, Act2 As String
        Dim Act3 As String, MsgCorr As String
        Dim X As Integer
        Dim rActes As DAO.Recordset
        Dim ActesAModif As String
        Dim NbModif As Integer

        ActesAModif = ""
        ' fderoul is an optional progress form used through late binding; when supplied it is
        ' shown and labelled here, and unloaded before the message boxes below.
        If IsNothing(fderoul) Then
            'RAS
        Else
            fderoul.Show()
            fderoul.Label1.text = "Correction tarifs personnels V2BIS"
        End If
        ' DoEvents lets the form repaint before the database work starts.
        System.Windows.Forms.Application.DoEvents()

        ' Any runtime error from here on jumps to L1 and ends the routine without a message.
        On Error GoTo L1

        ' A trailing backslash is ensured because the Notepad command below appends the file name
        ' directly to this path.
        If VB.Right(CheminApplication, 1) <> "\" Then CheminApplication = CheminApplication & "\"
        ' Row 0 of aCorrigerV2BIS holds a code no longer accepted and row 1 its replacement, where
        ' an empty replacement means the code is dropped; VerifierActePersoV2BIS scans columns
        ' from 0 until it meets an empty code, so the entries must stay contiguous.
        aCorrigerV2BIS(0, 0) = "MTO" : aCorrigerV2BIS(1, 0) = ""
        aCorrigerV2BIS(0, 1) = "MTN" : aCorrigerV2BIS(1, 1) = ""
        aCorrigerV2BIS(0, 2) = "MTD" : aCorrigerV2BIS(1, 2) = ""
        aCorrigerV2BIS(0, 3) = "MTU" : aCorrigerV2BIS(1, 3) = ""
        aCorrigerV2BIS(0, 4) = "MTH" : aCorrigerV2BIS(1, 4) = ""
        aCorrigerV2BIS(0, 5) = "MTR" : aCorrigerV2BIS(1, 5) = ""
        aCorrigerV2BIS(0, 6) = "HCS" : aCorrigerV2BIS(1, 6) = ""

        ' From here each L-prefixed code maps to a new code, for example LK to K and LFH to STH.
        aCorrigerV2BIS(0, 7) = "LC" : aCorrigerV2BIS(1, 7) = "C"
        aCorrigerV2BIS(0, 8) = "LCC" : aCorrigerV2BIS(1, 8) = "KCC"
        aCorrigerV2BIS(0, 9) = "LCM" : aCorrigerV2BIS(1, 9) = "SCM"
        aCorrigerV2BIS(0, 10) = "LCS" : aCorrigerV2BIS(1, 10) = "CS"
        aCorrigerV2BIS(0, 11) = "LDD" : aCorrigerV2BIS(1, 11) = "MDD"
        aCorrigerV2BIS(0, 12) = "LDE" : aCorrigerV2BIS(1, 12) = "MDE"
        aCorrigerV2BIS(0, 13) = "LDI" : aCorrigerV2BIS(1, 13) = "MDI"
        aCorrigerV2BIS(0, 14) = "LDN" : aCorrigerV2BIS(1, 14) = "MDN"
        aCorrigerV2BIS(0, 15) = "LES" : aCorrigerV2BIS(1, 15) = "SES"
        aCorrigerV2BIS(0, 16) = "LFA" : aCorrigerV2BIS(1, 16) = "KFA"
        aCorrigerV2BIS(0, 17) = "LFB" : aCorrigerV2BIS(1, 17) = "KFB"
        aCorrigerV2BIS(0, 18) = "LFD" : aCorrigerV2BIS(1, 18) = "KFD"
        aCorrigerV2BIS(0, 19) = "LFH" : aCorrigerV2BIS(1, 19) = "STH"
        aCorrigerV2BIS(0, 20) = "LHR" : aCorrigerV2BIS(1, 20) = "THR"
        aCorrigerV2BIS(0, 21) = "LID" : aCorrigerV2BIS(1, 21) = "ID"
        aCorrigerV2BIS(0, 22) = "LK" : aCorrigerV2BIS(1, 22) = "K"
        aCorrigerV2BIS(0, 23) = "LKE" : aCorrigerV2BIS(1, 23) = "KE"
        aCorrigerV2BIS(0, 24) = "LKC" : aCorrigerV2BIS(1, 24) = "KC"
        aCorrigerV2BIS(0, 25) = "LMD" : aCorrigerV2BIS(1, 25) = "MD"
        aCorrigerV2BIS(0, 26) = "LMN" : aCorrigerV2BIS(1, 26) = "MM"
        aCorrigerV2BIS(0, 27) = "LMO" : aCorrigerV2BIS(1, 27) = "KMO"
        aCorrigerV2BIS(0, 28) = "LNP" : aCorrigerV2BIS(1, 28) = "CNP"
        aCorrigerV2BIS(0, 29) = "LP" : aCorrigerV2BIS(1, 29) = "P"
        aCorrigerV2BIS(0, 30) = "LPC" : aCorrigerV2BIS(1, 30) = "MPC"
        aCorrigerV2BIS(0, 31) = "LRA" : aCorrigerV2BIS(1, 31) = "PRA"
        aCorrigerV2BIS(0, 32) = "LRO" : aCorrigerV2BIS(1, 32) = "PRO"
        aCorrigerV2BIS(0, 33) = "LRT" : aCorrigerV2BIS(1, 33) = "ORT"
        aCorrigerV2BIS(0, 34) = "LSC" : aCorrigerV2BIS(1, 34) = "CSC"
        aCorrigerV2BIS(0, 35) = "LST" : aCorrigerV2BIS(1, 35) = "CST"
        aCorrigerV2BIS(0, 36) = "LTC" : aCorrigerV2BIS(1, 36) = "MTC"
        aCorrigerV2BIS(0, 37) = "LTH" : aCorrigerV2BIS(1, 37) = "KTH"
        aCorrigerV2BIS(0, 38) = "LV" : aCorrigerV2BIS(1, 38) = "V"
        aCorrigerV2BIS(0, 39) = "LVA" : aCorrigerV2BIS(1, 39) = "VA"
        aCorrigerV2BIS(0, 40) = "LVP" : aCorrigerV2BIS(1, 40) = "VNP"
        aCorrigerV2BIS(0, 41) = "LVS" : aCorrigerV2BIS(1, 41) = "VS"
        aCorrigerV2BIS(0, 42) = "LZ" : aCorrigerV2BIS(1, 42) = "Z"
        aCorrigerV2BIS(0, 43) = "LZM" : aCorrigerV2BIS(1, 43) = "ZM"
        aCorrigerV2BIS(0, 44) = "LZN" : aCorrigerV2BIS(1, 44) = "ZN"


        ' One row per distinct combination of entered code, act, equivalent and flag, with
        ' coef_autorise true first.
        sqlstr = "SELECT DISTINCT ACTE_SAISI, ACTE, ACTE_EQUIV, COEF_AUTORISE FROM saisie_actesE order by COEF_AUTORISE DESC"

        ' A snapshot is a static copy, so the deletes and updates executed later on bd do not
        ' change what this recordset walks through on the second pass.
        rActes = bd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot)
        If rActes.EOF Then
            If Not (fderoul Is Nothing) Then fderoul.unload()
            If AppelDepuisInstallation = False Then
                MsgBox("Aucune correction n'est nécessaire dans" & vbCrLf & "vos tarifs personnels TransCAM.", MsgBoxStyle.Information)
            End If
            Exit Sub
        End If

        ' VerifierActePersoV2BIS grows the list with ReDim Preserve, so messages sit at indexes 1
        ' to nbCorrectionsV2BIS and index 0 stays unused.
        nbCorrectionsV2BIS = 0
        ReDim CorrectionsV2BIS(0)

        rActes.MoveFirst()

        While Not rActes.EOF
            ancacte_saisi = UCase(videsinull(rActes.Fields("acte_saisi")))
            ancacte = UCase(videsinull(rActes.Fields("acte")))
            ' First pass: the return value is ignored, and the call only records a message for
            ' each act that needs correcting.
            VerifierActePersoV2BIS(ancacte_saisi, ancacte, rActes.Fields("coef_autorise").Value)
            rActes.MoveNext()
        End While

        Saisie = ""
        Act1 = ""
        Act2 = ""
        Act3 = ""
        ' Act3 holds a warning that is appended both to the saved list and to the confirmation
        ' box.
        Act3 = Act3 & "ATTENTION : la correction automatique ne peut pas " & vbCrLf
        Act3 = Act3 & "traiter tous les cas de figures : il est recommandé de " & vbCrLf
        Act3 = Act3 & "vérifier manuellement lors de la saisie des prochaines" & vbCrLf
        Act3 = Act3 & "feuilles de soins que le résultat obtenu est correct (à " & vbCrLf
        Act3 = Act3 & "l'aide de la fenêtre 'Saisie détaillée')." & vbCrLf
        Act3 = Act3 & vbCrLf
        If Not (fderoul Is Nothing) Then fderoul.unload()
        If nbCorrectionsV2BIS > 0 Then
            Act1 = Act1 & "Le nouveau Cahier des Charges SESAM-Vitale n'autorise plus les actes " & vbCrLf
            Act1 = Act1 & "de parcours de soins MTO, MTN, MTD, MTU, MTH, MTR, HCS ni les actes " & vbCrLf
            Act1 = Act1 & "en L (LC, LCS, LK, ...)." & vbCrLf
            Act1 = Act1 & vbCrLf
            Act1 = Act1 & "L'indicateur de Parcours de Soins doit maintenant, s'il est nécessaire, " & vbCrLf
            Act1 = Act1 & "être indiqué directement sur l'écran principal de TransCAM." & vbCrLf
            Act1 = Act1 & vbCrLf
            Act1 = Act1 & "Les actes personnels suivants, détectés dans votre configuration," & vbCrLf
            Act1 = Act1 & "ne sont donc plus valides et doivent être corrigés :" & vbCrLf
            Act1 = Act1 & vbCrLf
            ' The box shows at most five messages: with eight corrections, X covers 1 to 5 and the
            ' line (+ 3 correction(s)) is added.
            For X = 1 To 5
                If X <= UBound(CorrectionsV2BIS) Then
                    ActesAModif = ActesAModif & "- " & CorrectionsV2BIS(X) & vbCrLf
                End If
            Next X
            If nbCorrectionsV2BIS > 5 Then
                ActesAModif = ActesAModif & "-  ...    (+ " & nbCorrectionsV2BIS - 5 & " correction(s))" & vbCrLf
            End If
            Act2 = Act2 & vbCrLf
            Act2 = Act2 & "Désirez-vous visualiser la liste de ces actes dans le bloc-notes de façon " & vbCrLf
            Act2 = Act2 & "à l'imprimer ou l'enregistrer (Recommandé) ?" & vbCrLf
            MsgCorr = MsgBox(Act1 & ActesAModif & Act2, MsgBoxStyle.YesNo Or MsgBoxStyle.Information)
            If MsgCorr = MsgBoxResult.Yes Then
                ' File number 123 is fixed; the full message list, not just five entries, is
                ' written, then opened maximized in Notepad.
                FileOpen(123, CheminApplication & "\CorrectionsActesV2Bis.txt", OpenMode.Output, OpenAccess.Default, OpenShare.Default)
                ActesAModif = ""
                For X = 1 To nbCorrectionsV2BIS
                    ActesAModif = ActesAModif & "- " & CorrectionsV2BIS(X) & vbCrLf
                Next X
                PrintLine(123, Act1 & ActesAModif & vbCrLf & vbCrLf & Act3)
                FileClose(123)
                Shell("Notepad.exe """ & CheminApplication & "CorrectionsActesV2Bis.txt""", AppWinStyle.MaximizedFocus)
            End If

            Act1 = ""
            Act1 = Act1 & "Voulez-vous effectuer une correction automatique" & vbCrLf
            Act1 = Act1 & "de vos tarifs personnels (Recommandé) ?" & vbCrLf
            Act1 = Act1 & vbCrLf
            Act1 = Act1 & "Si vous répondez non à cette question, " & vbCrLf
            Act1 = Act1 & "vous devrez effectuer manuellement l'ensemble" & vbCrLf
            Act1 = Act1 & "des modifications nécessaires." & vbCrLf
            Act1 = Act1 & vbCrLf
            MsgCorr = MsgBox(Act1 & Act3, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical)
            If MsgCorr = MsgBoxResult.Yes Then
                ' Second pass: the counter and list are rebuilt from scratch so messages are not
                ' counted twice.
                nbCorrectionsV2BIS = 0
                ReDim CorrectionsV2BIS(0)
                rActes.MoveFirst()

                Do While rActes.EOF = False
                    ' The variable names are swapped here, but so is their argument order below,
                    ' so saisie still receives acte_saisi and acte still receives acte, as in the
                    ' first pass.
                    ancacte = UCase(videsinull(rActes.Fields("acte_saisi")))
                    ancacte_saisi = UCase(videsinull(rActes.Fields("acte")))

                    Act1 = VerifierActePersoV2BIS(ancacte, ancacte_saisi, rActes.Fields("coef_autorise").Value)
                    If Act1 = "" Then GoTo supersuivant
                    ' <DELETE> comes back when the act reduces to nothing, e.g. acte MTO; the row
                    ' is deleted by matching all four columns, where an empty acte or acte_equiv
                    ' matches both '' and NULL.
                    If Act1 = "<DELETE>" Then
                        aUpdater = "delete from saisie_actesE where ACTE_SAISI = '" & Replace(rActes.Fields("acte_saisi").Value & "", "'", "''") & "' and " & IIf(videsinull(rActes.Fields("acte")) = "", "(ACTE = '' or ACTE is NULL)", "ACTE = '" & Replace(rActes.Fields("acte").Value & "", "'", "''") & "'") & " and " & IIf(videsinull(rActes.Fields("acte_equiv")) = "", "(ACTE_EQUIV = '' or ACTE_EQUIV is NULL)", "ACTE_EQUIV = '" & Replace(rActes.Fields("acte_equiv").Value & "", "'", "''") & "'") & " and COEF_AUTORISE = " & IIf(rActes.Fields("coef_autorise").Value, "True", "False")
                        bd.Execute(aUpdater)
                        ' NbModif counts executed statements, one per distinct combination, though
                        ' one statement may affect several identical rows.
                        NbModif = NbModif + 1
                        GoTo suivant
                    End If
                    If videsinull(rActes.Fields("acte")) = "" Then
                        Act2 = "(ACTE = '' or ACTE is NULL)"
                    Else
                        Act2 = "ACTE = '" & Replace(rActes.Fields("acte").Value & "", "'", "''") & "'"
                    End If
                    If videsinull(rActes.Fields("acte_equiv")) = "" Then
                        Act3 = "(ACTE_EQUIV = '' or ACTE_EQUIV is NULL)"
                    Else
                        Act3 = "ACTE_EQUIV = '" & Replace(rActes.Fields("acte_equiv").Value & "", "'", "''") & "'"
                    End If

                    ' Any other result sets both ACTE and ACTE_EQUIV to the corrected act for rows
                    ' matching the original four values.
                    aUpdater = "update saisie_actesE" & _
                        " set ACTE = '" & Replace(Act1, "'", "''") & "', ACTE_EQUIV = '" & Replace(Act1, "'", "''") & "'" & _
                        " where ACTE_SAISI = '" & Replace(rActes.Fields("acte_saisi").Value & "", "'", "''") & "'" & _
                        " and " & Act2 & _
                        " and " & Act3 & _
                        " and COEF_AUTORISE = " & IIf(rActes.Fields("coef_autorise").Value, "True", "False")
                    bd.Execute(aUpdater)
                    NbModif = NbModif + 1
' Both labels mark the same point, so unchanged, deleted and updated rows all continue with
' MoveNext.
supersuivant:
suivant:
                    rActes.MoveNext()
                Loop

                If AppelDepuisInstallation = False Then
                    MsgBox("Mise à jour terminée : " & vbCrLf & NbModif & " tarif(s) personnel(s) ont été corrigés.", MsgBoxStyle.Information)
                End If
            End If
        Else
            ' Reached when the first pass found nothing to correct.
            If AppelDepuisInstallation = False Then
                MsgBox("Aucune correction n'est nécessaire dans" & vbCrLf & "les tarifs personnels TransCAM.", MsgBoxStyle.Information)
            End If
        End If

' Target of On Error GoTo L1; the routine simply ends.
L1:
    End Sub


    ''' <summary>
    ''' Tests one act against the code table and returns '' when no code matches, &lt;DELETE&gt;
    ''' when the act reduces to nothing, or the corrected act otherwise; in the last two cases it
    ''' appends one message to CorrectionsV2BIS, and LettreCle selects the wording of the deletion
    ''' message.
    ''' </summary>
    Private Function VerifierActePersoV2BIS(ByRef saisie As String, ByRef acte As String, ByVal LettreCle As Boolean) As String
        Dim y As String, i1 As Integer, nbr1 As Integer

        ' An error jumps to L0 and the function returns whatever result was assigned by then, ''
        ' if none.
        On Error GoTo L0

        VerifierActePersoV2BIS = ""
        nbr1 = 0
        While aCorrigerV2BIS(0, nbr1) <> ""
            ' An act matches when it equals a code or contains it joined by a plus sign, so
            ' combined acts such as C+MTO are caught; the first matching code ends the outer
            ' search.
            If acte = aCorrigerV2BIS(0, nbr1) Or _
                    InStr(acte, "+" & aCorrigerV2BIS(0, nbr1)) > 0 Or _
                        InStr(acte, aCorrigerV2BIS(0, nbr1) & "+") > 0 Then
                nbCorrectionsV2BIS = nbCorrectionsV2BIS + 1
                ReDim Preserve CorrectionsV2BIS(nbCorrectionsV2BIS)
                ' Once a match is found, the whole act is rewritten against every table entry, not
                ' only the matching one.
                y = Trim(acte)
                i1 = 0
                While aCorrigerV2BIS(0, i1) <> ""
                    ' Only the first occurrence of each +code and code+ is replaced, using a text
                    ' compare, and an empty replacement drops the code together with its plus
                    ' sign; for example C+MTO loses +MTO at entry 0 and ends as C.
                    y = Replace(y, "+" & aCorrigerV2BIS(0, i1), IIf(aCorrigerV2BIS(1, i1) = "", "", "+" & aCorrigerV2BIS(1, i1)), , , 1)
                    y = Replace(y, aCorrigerV2BIS(0, i1) & "+", IIf(aCorrigerV2BIS(1, i1) = "", "", aCorrigerV2BIS(1, i1) & "+"), , , 1)
                    ' A lone code maps directly: LK passes entries 0 to 21 unchanged and becomes K
                    ' at entry 22, while MTO becomes an empty string at entry 0.
                    If y = aCorrigerV2BIS(0, i1) Then
                        y = aCorrigerV2BIS(1, i1)
                        Exit While
                    End If
                    i1 = i1 + 1
                End While
                ' An empty result means nothing usable remains, so the row is flagged for
                ' deletion.
                If Trim(y) = "" Then
                    If LettreCle = True Then
                        CorrectionsV2BIS(nbCorrectionsV2BIS) = "L'acte " & saisie & " n'existe plus et doit être supprimé"
                    Else
                        CorrectionsV2BIS(nbCorrectionsV2BIS) = "L'acte " & saisie & " (" & acte & ") doit être supprimé"
                    End If
                    VerifierActePersoV2BIS = "<DELETE>"
                    Exit Function
                End If
                CorrectionsV2BIS(nbCorrectionsV2BIS) = "L'acte " & saisie & " (" & acte & ") doit être corrigé en " & y
                VerifierActePersoV2BIS = y
                Exit Function
            End If
            nbr1 = nbr1 + 1
        End While
' Leaving the outer loop without a match returns '', which the caller treats as no change.
L0:
    End Function

End Module
