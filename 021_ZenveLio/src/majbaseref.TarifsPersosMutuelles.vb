' Maintains reference tables held in a DAO database. It inserts or updates mutual-contract rows,
' converts amounts with the module-level tauxeuro, corrects personal act tariffs in saisie_actesE
' by replacing or deleting obsolete act codes, and writes travel prices into prixdep rows that
' each have a validity period. The correction routine fills the shared aCorrigerV2BIS table of old
' and new codes before calling VerifierActePersoV2BIS, which reads that table and appends messages
' to the shared nbCorrectionsV2BIS and CorrectionsV2BIS. Option Compare Text makes string
' comparisons with = case-insensitive, so act and prestation codes match whatever their case.
Option Compare Text
Imports System.Math
Imports DAO
Imports Teleservices
Imports System.ServiceModel
Imports System.Net.Configuration
Imports OpenPop.Pop3
Imports OpenPop.Mime
Imports System.Text.Encoding
Imports System.Net.Mime
Imports System.Web.Services.Protocols



Namespace ZenveLio
Partial Module majbaseref

    ''' <summary>
    ''' Finds the row of table tb for this contract, prestation type and prestation. If none exists,
    ''' it inserts one with default coverage values. If one exists, only its typecontrat is brought
    ''' in line with the argument, so calling it again with the same keys never adds a duplicate.
    ''' </summary>
    Public Sub majmutuelle(ByRef db As DAO.Database, ByVal tb As String, ByVal contratmut As String, ByVal typepresta As String, ByVal presta As String, ByVal typecontrat As Integer, Optional ByVal aiguillage As String = "")
        Dim sSQL As String
        ' A blank prestation, either empty or exactly four spaces, also matches rows whose presta
        ' is NULL, so a blank code finds the row whether it was stored as NULL or as text.
        If presta = "    " Or presta = "" Then
            sSQL = "select * from " & tb & " where numcontrat = '" & Replace(contratmut, "'", "''") & "' and typepresta = '" & Replace(typepresta, "'", "''") & "' and (presta is null or presta = '" & Replace(presta, "'", "''") & "')"
        Else
            sSQL = "select * from " & tb & " where numcontrat = '" & Replace(contratmut, "'", "''") & "' and typepresta = '" & Replace(typepresta, "'", "''") & "' and presta = '" & Replace(presta, "'", "''") & "'"
        End If
        Dim rs As DAO.Recordset = db.OpenRecordset(sSQL, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' BOF and EOF are both true only when the query returned no row, which is the sole case
        ' where a new row is added.
        If rs.BOF And rs.EOF Then
            rs.AddNew()
            rs.Fields("numcontrat").Value = contratmut
            rs.Fields("typecontrat").Value = typecontrat
            rs.Fields("typepresta").Value = typepresta
            rs.Fields("aiguillagests").Value = aiguillage
            ' Only a prestation of exactly four spaces takes the Else branch and leaves the presta
            ' field unset. Any other value, including an empty string, is stored trimmed.
            If presta <> "    " Then
                rs.Fields("presta").Value = Trim(presta)
                rs.Fields("stmalpres").Value = 3
                rs.Fields("malpres").Value = 100
                ' Codes starting with FD and the codes FPC and FPO also get stnrpres 1 and nrres
                ' 100. Because of Option Compare Text, "fd01" qualifies as well.
                If Left(presta, 2) = "FD" Or presta = "FPC" Or presta = "FPO" Then
                    rs.Fields("stnrpres").Value = 1
                    rs.Fields("nrres").Value = 100
                End If
                ' This one contract number gets the same stnrpres and nrres pair whatever its
                ' prestation code.
                If contratmut = "75500017" Then
                    rs.Fields("stnrpres").Value = 1
                    rs.Fields("nrres").Value = 100
                End If
            Else
                rs.Fields("stmalpres").Value = 3
                rs.Fields("malpres").Value = 100
                If contratmut = "75500017" Then
                    rs.Fields("stnrpres").Value = 1
                    rs.Fields("nrres").Value = 100
                End If
            End If
            ' Every inserted row leaves with stmalpres 3 and malpres 100, whichever branch ran
            ' above.
            rs.Fields("stmalpres").Value = 3
            rs.Fields("malpres").Value = 100
            rs.Update()
        Else
            ' On an existing row, aiguillagests and the coverage fields keep their stored values.
            ' Only typecontrat is rewritten, and only when it differs, which avoids a needless
            ' Edit/Update.
            If rs.Fields("typecontrat").Value <> typecontrat Then
                rs.Edit()
                rs.Fields("typecontrat").Value = typecontrat
                rs.Update()
            End If
        End If
        rs.Close()
        rs = Nothing
    End Sub

    ''' <summary>
    ''' Returns donfds.arrondi5 applied to mt divided by tauxeuro. mt is passed ByRef but is not
    ''' modified.
    ''' </summary>
    Public Function F2Euro(ByRef mt As Double) As Double
        Return donfds.arrondi5(mt / tauxeuro)
    End Function

    'Corrige en V2.XX BIS les modifications introduites en V2.XX BIS
    Sub CorrectionTarifsPersosV2BIS(ByRef bd As DAO.Database, ByRef AppelDepuisInstallation As Boolean, ByRef CheminApplication As String)
        Dim compte As Integer
        Dim msg As String = ""
        Dim item As Integer
        Dim sSQL As String
        Dim NouvelleValeur As String
        Dim i1 As String = ""
        Dim i2 As String = ""
        ' Any runtime error jumps to L1 and ends the sub silently. Updates and deletes already
        ' executed stay in the database.
        On Error GoTo L1
        If Right(CheminApplication, 1) <> "\" Then CheminApplication = CheminApplication & "\"

        ' Column 0 holds an obsolete code and column 1 its replacement. An empty replacement means
        ' the code is simply removed. VerifierActePersoV2BIS stops at the first empty column-0
        ' entry, so the entries must stay contiguous from index 0.
        aCorrigerV2BIS(0, 0) = "MTO" : aCorrigerV2BIS(1, 0) = ""
        aCorrigerV2BIS(0, 1) = "MTN" : aCorrigerV2BIS(1, 1) = ""
        aCorrigerV2BIS(0, 2) = "MTD" : aCorrigerV2BIS(1, 2) = ""
        aCorrigerV2BIS(0, 3) = "MTU" : aCorrigerV2BIS(1, 3) = ""
        aCorrigerV2BIS(0, 4) = "MTH" : aCorrigerV2BIS(1, 4) = ""
        aCorrigerV2BIS(0, 5) = "MTR" : aCorrigerV2BIS(1, 5) = ""
        aCorrigerV2BIS(0, 6) = "HCS" : aCorrigerV2BIS(1, 6) = ""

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

        Dim rsts As DAO.Recordset
        ' A snapshot is a static copy, so the deletes and updates run later do not disturb the
        ' rows being iterated. DISTINCT over the four columns means one snapshot row can stand for
        ' several identical table records.
        rsts = bd.OpenRecordset("SELECT DISTINCT ACTE_SAISI, ACTE, ACTE_EQUIV, COEF_AUTORISE FROM saisie_actesE order by COEF_AUTORISE DESC", DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        ' An empty table needs no correction. The message is suppressed when the call comes from
        ' installation.
        If rsts.EOF Then
            If Not AppelDepuisInstallation Then MsgBox("Aucune correction n'est nécessaire dans" & vbCrLf & "vos tarifs personnels TransCAM.", MsgBoxStyle.Information)
            Exit Sub
        End If
        'Liste les erreurs...
        nbCorrectionsV2BIS = 0 : ReDim CorrectionsV2BIS(0)
        ' First pass, report only: the verifier's return value is ignored, and its side effect
        ' fills CorrectionsV2BIS from index 1 with one message per row that needs changing.
        rsts.MoveFirst()
        Do While Not rsts.EOF
            Call VerifierActePersoV2BIS(UCase(videsinull(rsts.Fields("acte_saisi"))), UCase(videsinull(rsts.Fields("acte"))), rsts.Fields("coef_autorise").Value)
            rsts.MoveNext()
        Loop
        Dim texte = ""
        Dim msg2 = ""
        Dim msg3 = ""
        Dim msg4 = ""
        ' This warning is reused both in the exported file and in the confirmation prompt for the
        ' automatic correction.
        msg4 = msg4 & "ATTENTION : la correction automatique ne peut pas " & vbCrLf
        msg4 = msg4 & "traiter tous les cas de figures : il est recommandé de " & vbCrLf
        msg4 = msg4 & "vérifier manuellement lors de la saisie des prochaines" & vbCrLf
        msg4 = msg4 & "feuilles de soins que le résultat obtenu est correct (à " & vbCrLf
        msg4 = msg4 & "l'aide de la fenêtre 'Saisie détaillée')." & vbCrLf & vbCrLf
        If nbCorrectionsV2BIS > 0 Then
            texte = texte & "Le nouveau Cahier des Charges SESAM-Vitale n'autorise plus les actes " & vbCrLf
            texte = texte & "de parcours de soins MTO, MTN, MTD, MTU, MTH, MTR, HCS ni les actes " & vbCrLf
            texte = texte & "en L (LC, LCS, LK, ...)." & vbCrLf
            texte = texte & vbCrLf
            texte = texte & "L'indicateur de Parcours de Soins doit maintenant, s'il est nécessaire, " & vbCrLf
            texte = texte & "être indiqué directement sur l'écran principal de TransCAM." & vbCrLf
            texte = texte & vbCrLf
            texte = texte & "Les actes personnels suivants, détectés dans votre configuration," & vbCrLf
            texte = texte & "ne sont donc plus valides et doivent être corrigés :" & vbCrLf
            texte = texte & vbCrLf
            ' The message box shows at most five corrections. For example, with 8 corrections it
            ' lists items 1 to 5 and then "(+ 3 correction(s))".
            For item = 1 To Min(5, nbCorrectionsV2BIS)
                msg = msg & "- " & CorrectionsV2BIS(item) & vbCrLf
            Next
            If nbCorrectionsV2BIS > 5 Then
                msg = msg & "-  ...    (+ " & nbCorrectionsV2BIS - 5 & " correction(s))" & vbCrLf
            End If
            msg2 = msg2 & vbCrLf
            msg2 = msg2 & "Désirez-vous visualiser la liste de ces actes dans le bloc-notes de façon " & vbCrLf
            msg2 = msg2 & "à l'imprimer ou l'enregistrer (Recommandé) ?" & vbCrLf
            If MsgBox(texte & msg & msg2, MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' File number 123 is used for the whole list, which is written to the application
                ' folder and then opened in Notepad.
                FileOpen(123, CheminApplication & "\CorrectionsActesV2Bis.txt", OpenMode.Output)
                ' msg is reset so that the file gets every correction rather than the five shown
                ' on screen.
                msg = ""
                For item = 1 To nbCorrectionsV2BIS
                    msg = msg & "- " & CorrectionsV2BIS(item) & vbCrLf
                Next
                PrintLine(123, texte & msg & vbCrLf & vbCrLf & msg4)
                FileClose(123)
                Shell("Notepad.exe " & CheminApplication & "CorrectionsActesV2Bis.txt", AppWinStyle.MaximizedFocus)
            End If
            texte = ""
            texte = texte & "Voulez-vous effectuer une correction automatique" & vbCrLf
            texte = texte & "de vos tarifs personnels (Recommandé) ?" & vbCrLf & vbCrLf
            texte = texte & "Si vous répondez non à cette question, " & vbCrLf
            texte = texte & "vous devrez effectuer manuellement l'ensemble" & vbCrLf
            texte = texte & "des modifications nécessaires." & vbCrLf & vbCrLf
            If MsgBox(texte & msg4, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                ' The counters are reset because the second pass calls the verifier again, and
                ' each call appends its message once more.
                nbCorrectionsV2BIS = 0 : ReDim CorrectionsV2BIS(0)
                rsts.MoveFirst()
                Do While Not rsts.EOF
                    NouvelleValeur = VerifierActePersoV2BIS(UCase(videsinull(rsts.Fields("acte_saisi"))), UCase(videsinull(rsts.Fields("acte"))), rsts.Fields("coef_autorise").Value)
                    ' The verifier returns "<DELETE>" when every code in the act was removed, ""
                    ' when no obsolete code was found, and otherwise the rewritten act.
                    Select Case NouvelleValeur
                        Case "<DELETE>"
                            ' The delete identifies the row by all four snapshot columns. An empty
                            ' acte or acte_equiv matches both '' and NULL, and COEF_AUTORISE is
                            ' written as a True/False literal. All identical records therefore go
                            ' in one statement.
                            sSQL = "delete from saisie_actesE where ACTE_SAISI = '" & Replace(rsts.Fields("acte_saisi").Value & "", "'", "''") & "' and " & IIf(videsinull(rsts.Fields("acte")) = "", "(ACTE = '' or ACTE is NULL)", "ACTE = '" & Replace(rsts.Fields("acte").Value & "", "'", "''") & "'") & " and " & IIf(videsinull(rsts.Fields("acte_equiv")) = "", "(ACTE_EQUIV = '' or ACTE_EQUIV is NULL)", "ACTE_EQUIV = '" & Replace(rsts.Fields("acte_equiv").Value & "", "'", "''") & "'") & " and COEF_AUTORISE = " & IIf(rsts.Fields("coef_autorise").Value, "True", "False")
                            bd.Execute(sSQL)
                            compte = compte + 1
                        Case ""
                        Case Else
                            If videsinull(rsts.Fields("acte")) = "" Then
                                i1 = "(ACTE = '' or ACTE is NULL)"
                            Else
                                i1 = "ACTE = '" & Replace(rsts.Fields("acte").Value & "", "'", "''") & "'"
                            End If
                            If videsinull(rsts.Fields("acte_equiv")) = "" Then
                                i2 = "(ACTE_EQUIV = '' or ACTE_EQUIV is NULL)"
                            Else
                                i2 = "ACTE_EQUIV = '" & Replace(rsts.Fields("acte_equiv").Value & "", "'", "''") & "'"
                            End If
                            ' ACTE and ACTE_EQUIV both receive the new code while ACTE_SAISI stays
                            ' unchanged. For example, acte "LC+MTO" becomes "C": "+MTO" is
                            ' removed, and the remaining "LC" then maps to "C".
                            sSQL = "update saisie_actesE set ACTE = '" & Replace(NouvelleValeur, "'", "''") & "', ACTE_EQUIV = '" & Replace(NouvelleValeur, "'", "''") & "' where ACTE_SAISI = '" & Replace(rsts.Fields("acte_saisi").Value & "", "'", "''") & "' and " & i1 & " and " & i2 & " and COEF_AUTORISE = " & IIf(rsts.Fields("coef_autorise").Value, "True", "False")
                            bd.Execute(sSQL)
                            compte = compte + 1
                    End Select
                    rsts.MoveNext()
                Loop
                ' compte counts executed statements, one per changed snapshot row, which can
                ' differ from the number of table records affected.
                If Not AppelDepuisInstallation Then MsgBox("Mise à jour terminée : " & vbCrLf & compte & " tarif(s) personnel(s) ont été corrigés.", MsgBoxStyle.Information)
            End If
        Else
            If Not AppelDepuisInstallation Then MsgBox("Aucune correction n'est nécessaire dans" & vbCrLf & "les tarifs personnels TransCAM.", MsgBoxStyle.Information)
        End If
' Target of On Error: the routine ends here without any message.
L1:
    End Sub
    ''' <summary>
    ''' Scans aCorrigerV2BIS for the first old code that is the whole act, or part of it as "+CODE"
    ''' or "CODE+". On a match it builds the new act by applying every mapping in the table to it,
    ''' records a message, and returns either the new act or "&lt;DELETE&gt;".
    ''' </summary>
    Private Function VerifierActePersoV2BIS(ByVal saisie As String, ByVal acte As String, ByVal LettreCle As Boolean) As String
        'Retourne un nouveau tarif personnel comme le suggère la norme V2.XX BIS
        On Error GoTo L0
        ' The default result is "", which is what the caller receives when nothing matches or when
        ' an error jumps to L0.
        VerifierActePersoV2BIS = ""
        Dim nouvActe As String
        Dim item As Integer

        ' The scan covers at most indexes 0 to 100 and ends at the first empty old code.
        For itemligne = 0 To 100
            If aCorrigerV2BIS(0, itemligne) = "" Then Exit Function
            If acte = aCorrigerV2BIS(0, itemligne) Or InStr(acte, "+" & aCorrigerV2BIS(0, itemligne)) > 0 Or InStr(acte, aCorrigerV2BIS(0, itemligne) & "+") > 0 Then
                ' The array grows by one while keeping earlier messages, so messages occupy
                ' indexes 1 to nbCorrectionsV2BIS and index 0 stays unused.
                nbCorrectionsV2BIS = nbCorrectionsV2BIS + 1 : ReDim Preserve CorrectionsV2BIS(nbCorrectionsV2BIS)
                nouvActe = Trim(acte)
                For item = 0 To 100
                    If aCorrigerV2BIS(0, item) = "" Then Exit For
                    ' Every mapping is applied to the act, not just the one that matched. An empty
                    ' replacement removes the code together with its "+", so "LC+MTO" becomes
                    ' "LC".
                    nouvActe = Replace(nouvActe, "+" & aCorrigerV2BIS(0, item), IIf(aCorrigerV2BIS(1, item) = "", "", "+" & aCorrigerV2BIS(1, item)), 1, , CompareMethod.Text)
                    nouvActe = Replace(nouvActe, aCorrigerV2BIS(0, item) & "+", IIf(aCorrigerV2BIS(1, item) = "", "", aCorrigerV2BIS(1, item) & "+"), 1, , CompareMethod.Text)
                    ' Whole-string equality handles a code standing alone with no "+". For
                    ' example, "LK" becomes "K", and "MTO" becomes "", which ends in deletion.
                    If nouvActe = aCorrigerV2BIS(0, item) Then nouvActe = aCorrigerV2BIS(1, item) : Exit For
                Next
                ' An act reduced to nothing must be deleted. LettreCle only chooses the wording of
                ' the message.
                If Trim(nouvActe) = "" Then
                    If LettreCle Then
                        CorrectionsV2BIS(nbCorrectionsV2BIS) = "L'acte " & saisie & " n'existe plus et doit être supprimé"
                    Else
                        CorrectionsV2BIS(nbCorrectionsV2BIS) = "L'acte " & saisie & " (" & acte & ") doit être supprimé"
                    End If

                    Return "<DELETE>"
                Else
                    CorrectionsV2BIS(nbCorrectionsV2BIS) = "L'acte " & saisie & " (" & acte & ") doit être corrigé en " & nouvActe
                    Return nouvActe
                End If
            End If
        Next
L0:
    End Function

    ''' <summary>
    ''' Maps a travel prestation code, compared in upper case, to its prixdep column. An unknown
    ''' code returns "", which callers treat as no column.
    ''' </summary>
    Public Function getColonneDePrestation(ByVal prestation As String) As String
        Select Case prestation.ToUpper
            Case "ID"
                Return "indemID"
            Case "IF"
                Return "indemIF"
            Case "IFA"
                Return "indemIFA"
            Case "IK"
                Return "PrixIK"
            Case "IKM"
                Return "PrixIKM"
            Case "IKS"
                Return "PrixIKS"
        End Select
        Return ""
    End Function
    ''' <summary>
    ''' Writes each dictionary amount into its column and skips keys with no column. The recordset
    ''' must already be in Edit or AddNew mode, which is why callers call one of them first.
    ''' </summary>
    Public Sub remplirColonnesDeplacement(ByRef rsts As DAO.Recordset, ByRef prestations As Dictionary(Of String, Double))
        For Each prestation In prestations
            Dim col As String = getColonneDePrestation(prestation.Key)
            If col.Length = 0 Then
                Continue For
            End If
            rsts.Fields(col).Value = prestation.Value

        Next
    End Sub

    '***************************************************************
    Public Sub majbase_majprixDep_selection(ByRef rsts As DAO.Recordset,
                                  ByRef prestations As Dictionary(Of String, Double),
                                  specia As Integer, zonetarif As Integer,
                                  convention As Integer,
                                  debutvalid As Date, finvalid As Date,
                                  Optional dansIntervalleDate As Boolean = False)


        ' Records new travel prices for rsts, which is positioned on the row of the current
        ' period. Depending on dates, it edits that row in place, closes it and appends a new
        ' period, or appends without closing. sqlstr and bdd are module-level.
        Dim numr As DAO.Recordset

        ' The next N° is the highest existing number plus one, read from the prixdep table named
        ' with the posteuro suffix. An empty table yields NULL, which is treated as 0, so the
        ' first row gets 1.
        sqlstr = "select max(N°) as maxnum from prixdep" & posteuro
        numr = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        Dim num As Integer = If(IsDBNull(numr.Fields("maxnum").Value), 0, CInt(numr.Fields("maxnum").Value))

        If Not (rsts.EOF And rsts.BOF) Then

            Dim bModification As Boolean = False
            Dim bFermeturePeriodeActuelle As Boolean = True

            ' In date-range mode, the first test checks whether the stored period overlaps
            ' [debutvalid, finvalid]. If it does and the stored period starts on or after the new
            ' start, the row is rewritten in place with the new dates. If it does not overlap, the
            ' stored row is left open and a new row is appended.
            If dansIntervalleDate Then

                If (rsts.Fields("finvalid").Value >= debutvalid) And (rsts.Fields("debutvalid").Value <= finvalid) Then
                    If rsts.Fields("debutvalid").Value >= debutvalid Then
                        bModification = True

                    End If

                Else
                    bFermeturePeriodeActuelle = False
                End If

            Else
                ' Without a date range, the row is edited in place only when the stored start
                ' equals the new start. Any other start closes the current period and appends a
                ' new one.
                If rsts.Fields("debutvalid").Value = Format(debutvalid, "dd/MM/yyyy") Then bModification = True



            End If

            If bModification Then
                ' semblable à un enregistrement existant. Faire une simple modif
                rsts.Edit()

                remplirColonnesDeplacement(rsts, prestations)

                If dansIntervalleDate Then
                    rsts.Fields("debutvalid").Value = debutvalid
                    rsts.Fields("finvalid").Value = finvalid
                End If

                rsts.Update()


            Else

                ' différente de l'enregistrement existant
                ' il faut clore la période en cours.

                If bFermeturePeriodeActuelle Then

                    rsts.Edit()
                    ' Closing the current period on the day before the new start keeps periods
                    ' from overlapping. For example, a new start of 01/07 closes the old row on
                    ' 30/06.
                    rsts.Fields("finvalid").Value = DateAdd(DateInterval.Day, -1, debutvalid)
                    rsts.Update()

                End If

                rsts.AddNew()
                ' N° is assigned here from the maximum read above rather than generated by the
                ' database.
                rsts.Fields("N°").Value = num + 1

                rsts.Fields("specia").Value = specia
                rsts.Fields("zonetarif").Value = zonetarif
                remplirColonnesDeplacement(rsts, prestations)
                rsts.Fields("convention").Value = convention
                rsts.Fields("debutvalid").Value = debutvalid
                rsts.Fields("finvalid").Value = finvalid
                rsts.Update()


            End If

        Else

            ' With no current row there is nothing to close, so the new period is simply appended
            ' with the next N°.
            rsts.AddNew()
            rsts.Fields("N°").Value = num + 1
            rsts.Fields("specia").Value = specia
            rsts.Fields("zonetarif").Value = zonetarif
            remplirColonnesDeplacement(rsts, prestations)
            rsts.Fields("convention").Value = convention
            rsts.Fields("debutvalid").Value = debutvalid
            rsts.Fields("finvalid").Value = finvalid
            rsts.Update()
        End If

        ' Only numr is closed here. rsts belongs to the caller and stays open.
        numr.Close()
        numr = Nothing

    End Sub

End Module
End Namespace
