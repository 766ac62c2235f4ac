' Writes diagnostic text exports of billing data to file number 1, opened in binary mode, and
' copies act tariffs from one specialty to another. enregligne is the only writer: it puts one
' character per byte position, tracked in the shared counter deplafichier, so each export resets
' that counter to 0 right after FileOpen and closes file 1 when done. testSituations runs the
' reimbursement calculation over combinations of regime, testald value and situation code, and
' uses mefligne to format each computed prestation line. testActes dumps price tables read through
' DAO, and recopieTarifs fills the gaps in one specialty from another.
Option Compare Text

Imports DAO
Imports Teleservices

Namespace ZenveLio
Module mtesttarifs
    ''' <summary>
    ''' Set to True only while testSituations is writing its export, and back to False after
    ''' FileClose. It is Public, so code outside this module can read it.
    ''' </summary>
    Public testtarifs As Boolean
    ''' <summary>
    ''' Last byte position written in file 1. enregligne writes from deplafichier + 1 onward, so it
    ''' must be 0 right after the file is opened, or the new text starts partway into the file.
    ''' </summary>
    Public deplafichier As Integer
    ''' <summary>
    ''' Current ald index tried by testSituations, stored as the digit string "0" to "6". It is not
    ''' reset after a run.
    ''' </summary>
    Public testald As String = " "
    ''' <summary>
    ''' Current situation code tried, always four digits: 203 gives "0203" and 9012 stays "9012". It
    ''' keeps the last value tried once the run ends.
    ''' </summary>
    Public testsitu As String = Space(4)

    ''' <summary>
    ''' Needs file number 1 open in binary mode. Writes the text one character at a time at
    ''' consecutive positions, then CR and LF. For example, with deplafichier at 0, "AB" goes to
    ''' bytes 1 and 2, CR to 3 and LF to 4, leaving deplafichier at 4.
    ''' </summary>
    Public Sub enregligne(ByVal Texte As String)
        Dim z As Integer, caract As String, [long] As Integer
        caract = " "
        [long] = Len(Texte)
        ' An empty Texte skips this loop, so only the line break is written.
        For z = 1 To [long]
            deplafichier = deplafichier + 1
            caract = Mid(Texte, z, 1)
            FilePut(1, caract, deplafichier)
        Next
        ' A line break is always added, so a Texte that already ends in vbCrLf produces an empty
        ' line after it.
        deplafichier = deplafichier + 1
        caract = Chr(13)
        FilePut(1, caract, deplafichier)
        deplafichier = deplafichier + 1
        caract = Chr(10)
        FilePut(1, caract, deplafichier)
    End Sub

    ''' <summary>
    ''' Replaces Texte with one tab-separated record for prestation slot indtesttt of saisiefse(0).
    ''' The fields are read from the current global state, so calculbasetauxremb must already have
    ''' run for the ald value being tested.
    ''' </summary>
    Public Sub mefligne(ByRef Texte As String, ByVal indtesttt As Short)
        ' Plain assignment, not an append: any earlier content of the ByRef argument is discarded.
        Texte = situcps(situec).Fields(13) & vbTab
        Texte = Texte & VITALE.assure.Fields(VITALE_CODE_REGIME) & vbTab
        Texte = Texte & facfse.prest(saisiefse(0).prestfac(indtesttt)).presta_Renamed & vbTab
        ' Quantity is padded to two digits, so 3 becomes "03". The amount fields below use "0.00",
        ' so 12.5 becomes "12.50", with the decimal separator of the current culture.
        Texte = Texte & facfse.prest(saisiefse(0).prestfac(indtesttt)).quantite.ToString("00") & vbTab
        Texte = Texte & facfse.prest(saisiefse(0).prestfac(indtesttt)).montantpaye.ToString("0.00") & vbTab
        Texte = Texte & facfse.prest(saisiefse(0).prestfac(indtesttt)).qualifdep & vbTab
        Texte = Texte & facfse.prest(saisiefse(0).prestfac(indtesttt)).prixunitaire.ToString("0.00") & vbTab
        Texte = Texte & facfse.prest(saisiefse(0).prestfac(indtesttt)).baseremb.ToString("0.00") & vbTab
        Texte = Texte & saisiefse(0).ald & vbTab
        Texte = Texte & interface_entree_vitale.voirald(benec, date_de_reference_AMO, date_de_reference_AMO) & vbTab
        Texte = Texte & getCodeSituationADate(Nothing) & vbTab
        Texte = Texte & (facfse.prest(saisiefse(0).prestfac(indtesttt)).codjustif) & vbTab
        ' Every field, including the last one, is followed by a tab, so each record ends with a
        ' trailing tab before the CR LF added by enregligne.
        Texte = Texte & facfse.prest(saisiefse(0).prestfac(indtesttt)).tauxremb.ToString("0.00") & vbTab
    End Sub


    ''' <summary>
    ''' Writes one record for each combination of regime (regimeDebut to regimeFin), testald value 0
    ''' to 6, situation code for that regime, and filled prestation line. For example, regime 1 with
    ''' one prestation line gives 4 × 11 "N" records for I = 0, 4, 5 and 6, plus 3 × 22 records for
    ''' I = 1 to 3, which is 110 lines.
    ''' </summary>
    Public Sub testSituations(ByVal nomfichierexporttt As String, ByVal regimeDebut As String, ByVal regimeFin As String)
        Dim I As Short, j As Short, k As Short, s As Short
        ' Val returns 0 for non-numeric text, so an empty or non-numeric start regime is rejected
        ' here.
        If Val(regimeDebut) < 1 Then
            MsgBox("Régime de début invalide")
            Exit Sub
        End If
        ' The end regime must be between the start regime and 99. Case 99 below has its own range
        ' of situation codes.
        If Val(regimeFin) < Val(regimeDebut) Or Val(regimeFin) > 99 Then
            MsgBox("Régime de fin invalide")
            Exit Sub
        End If
        ' benec is used here as a Boolean and is passed to voirald in mefligne. The export stops
        ' unless it is true.
        If benec = False Then
            MsgBox("Le test doit etre fait en mode securise en mode vitale")
            Exit Sub
        End If
        ' Needs at least one entered prestation, otherwise every record would be skipped.
        If saisiefse(0).prestasaisie = "" Then
            MsgBox("Le test doit etre fait avec une ligne de prestation")
            Exit Sub
        End If

        ' The flag is raised before the file is opened and lowered only after FileClose, so it
        ' covers the whole calculation loop.
        testtarifs = True
        ' Any existing export file is deleted first. Binary mode would otherwise overwrite bytes
        ' in place and leave old bytes beyond the new end.
        If Dir(nomfichierexporttt) <> "" Then
            Kill(nomfichierexporttt)
        End If
        FileOpen(1, nomfichierexporttt, OpenMode.Binary)
        ' Resets the position counter shared with enregligne for this new file.
        deplafichier = 0
        Dim mafacture As String = ""
        Dim debutRegime As Short = CShort(Val(regimeDebut))
        Dim fin As Short
        fin = CShort(Val(regimeFin))
        For j = debutRegime To fin
            ' The regime is written into the assured's record as two digits, for example 7 becomes
            ' "07". It is not restored after the run.
            VITALE.assure.Fields(VITALE_CODE_REGIME) = j.ToString("00")
            ' I = 1, 2 and 3 add a second pass with ald "O" in each case below. 0, 4, 5 and 6 only
            ' produce "N" records.
            For I = 0 To 6
                testald = I
                ' Only regimes 1 to 7, 9 and 99 have situation codes. Regime 8 and the values 10
                ' to 98 write nothing.
                Select Case j
                    Case 1
                        For k = 100 To 110
                            ' DoEvents runs once per situation code, so the window keeps handling
                            ' messages during long runs.
                            System.Windows.Forms.Application.DoEvents()
                            testsitu = k.ToString("0000")
                            For s = 0 To MAX_LIGNES
                                saisiefse(0).ald = "N"
                                calculbasetauxremb()
                                ' Exit For leaves only the prestation loop at the first empty
                                ' slot. Here the calculation runs before the check, while case 2
                                ' checks the slot first.
                                If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                    mefligne(mafacture, s)
                                    enregligne(mafacture)
                                End If
                                ' Each "O" pass repeats the calculation, because the base and rate
                                ' change with saisiefse(0).ald.
                                If I = 1 Or I = 2 Or I = 3 Then
                                    saisiefse(0).ald = "O"
                                    calculbasetauxremb()
                                    If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                    If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                        mefligne(mafacture, s)
                                        enregligne(mafacture)
                                    End If
                                End If
                            Next
                        Next
                    Case 2
                        For k = 200 To 227
                            System.Windows.Forms.Application.DoEvents()
                            testsitu = k.ToString("0000")
                            For s = 0 To MAX_LIGNES
                                If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                saisiefse(0).ald = "N"
                                calculbasetauxremb()
                                If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                    mefligne(mafacture, s)
                                    enregligne(mafacture)
                                End If
                                If I = 1 Or I = 2 Or I = 3 Then
                                    saisiefse(0).ald = "O"
                                    calculbasetauxremb()
                                    If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                    If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                        mefligne(mafacture, s)
                                        enregligne(mafacture)
                                    End If
                                End If
                            Next
                        Next
                    Case 3
                        For k = 300 To 303
                            System.Windows.Forms.Application.DoEvents()
                            testsitu = k.ToString("0000")
                            For s = 0 To MAX_LIGNES
                                saisiefse(0).ald = "N"
                                calculbasetauxremb()
                                If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                    mefligne(mafacture, s)
                                    enregligne(mafacture)
                                End If
                                If I = 1 Or I = 2 Or I = 3 Then
                                    saisiefse(0).ald = "O"
                                    calculbasetauxremb()
                                    If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                    If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                        mefligne(mafacture, s)
                                        enregligne(mafacture)
                                    End If
                                End If
                            Next
                        Next
                    Case 4
                        For k = 400 To 415
                            System.Windows.Forms.Application.DoEvents()
                            testsitu = k.ToString("0000")
                            For s = 0 To MAX_LIGNES
                                saisiefse(0).ald = "N"
                                calculbasetauxremb()
                                If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                    mefligne(mafacture, s)
                                    enregligne(mafacture)
                                End If
                                If I = 1 Or I = 2 Or I = 3 Then
                                    saisiefse(0).ald = "O"
                                    calculbasetauxremb()
                                    If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                    If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                        mefligne(mafacture, s)
                                        enregligne(mafacture)
                                    End If
                                End If
                            Next
                        Next
                    Case 5
                        For k = 500 To 553
                            System.Windows.Forms.Application.DoEvents()
                            ' Codes 511 to 549 are skipped, so regime 5 covers 500–510 and
                            ' 550–553, which is 15 codes.
                            If k > 510 And k < 550 Then
                            Else
                                testsitu = k.ToString("0000")
                                For s = 0 To MAX_LIGNES
                                    saisiefse(0).ald = "N"
                                    calculbasetauxremb()
                                    If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                    If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                        mefligne(mafacture, s)
                                        enregligne(mafacture)
                                    End If
                                    If I = 1 Or I = 2 Or I = 3 Then
                                        saisiefse(0).ald = "O"
                                        calculbasetauxremb()
                                        If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                        If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                            mefligne(mafacture, s)
                                            enregligne(mafacture)
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    Case 6
                        For k = 600 To 610
                            System.Windows.Forms.Application.DoEvents()
                            testsitu = k.ToString("0000")
                            For s = 0 To MAX_LIGNES
                                saisiefse(0).ald = "N"
                                calculbasetauxremb()
                                If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                    mefligne(mafacture, s)
                                    enregligne(mafacture)
                                End If
                                If I = 1 Or I = 2 Or I = 3 Then
                                    saisiefse(0).ald = "O"
                                    calculbasetauxremb()
                                    If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                    If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                        mefligne(mafacture, s)
                                        enregligne(mafacture)
                                    End If
                                End If
                            Next
                        Next
                    Case 7
                        For k = 700 To 721
                            System.Windows.Forms.Application.DoEvents()
                            testsitu = k.ToString("0000")
                            For s = 0 To MAX_LIGNES
                                saisiefse(0).ald = "N"
                                calculbasetauxremb()
                                If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                    mefligne(mafacture, s)
                                    enregligne(mafacture)
                                End If
                                If I = 1 Or I = 2 Or I = 3 Then
                                    ' For regimes 7 and 99, I = 1 to 3 write an extra "N" record
                                    ' before the "O" one. That gives three records per line
                                    ' instead of two.
                                    saisiefse(0).ald = "N"
                                    calculbasetauxremb()
                                    If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                    If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                        mefligne(mafacture, s)
                                        enregligne(mafacture)
                                    End If
                                    saisiefse(0).ald = "O"
                                    calculbasetauxremb()
                                    If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                    If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                        mefligne(mafacture, s)
                                        enregligne(mafacture)
                                    End If
                                End If
                            Next
                        Next
                    ' Regime 8 writes no records for any testald value.
                    Case 8
                        'Pas de code situation
                    Case 9
                        For k = 900 To 904
                            System.Windows.Forms.Application.DoEvents()
                            testsitu = k.ToString("0000")
                            For s = 0 To MAX_LIGNES
                                saisiefse(0).ald = "N"
                                calculbasetauxremb()
                                If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                    mefligne(mafacture, s)
                                    enregligne(mafacture)
                                End If
                                If I = 1 Or I = 2 Or I = 3 Then
                                    saisiefse(0).ald = "O"
                                    calculbasetauxremb()
                                    If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                    If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                        mefligne(mafacture, s)
                                        enregligne(mafacture)
                                    End If
                                End If
                            Next
                        Next
                    Case 99
                        ' Regime 99 uses four-digit codes 9000 to 9024, so the "0000" format does
                        ' not pad them.
                        For k = 9000 To 9024
                            System.Windows.Forms.Application.DoEvents()
                            testsitu = k.ToString("0000")
                            For s = 0 To MAX_LIGNES
                                saisiefse(0).ald = "N"
                                calculbasetauxremb()
                                If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                    mefligne(mafacture, s)
                                    enregligne(mafacture)
                                End If
                                If I = 1 Or I = 2 Or I = 3 Then
                                    saisiefse(0).ald = "N"
                                    calculbasetauxremb()
                                    If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                    If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                        mefligne(mafacture, s)
                                        enregligne(mafacture)
                                    End If
                                    saisiefse(0).ald = "O"
                                    calculbasetauxremb()
                                    If saisiefse(0).prestfac(s) = Nothing Then Exit For
                                    If facfse.prest(saisiefse(0).prestfac(s)).presta_Renamed <> "" Then
                                        mefligne(mafacture, s)
                                        enregligne(mafacture)
                                    End If
                                End If
                            Next
                        Next
                End Select
            Next
        Next

        ' Closes the file shared with enregligne. The ald value, regime field, testald and
        ' testsitu keep the last values tried.
        FileClose(1)
        testtarifs = False
    End Sub

    ''' <summary>
    ''' Writes to a fixed path. For each code in prestations, it writes one line listing each
    ''' specialty's entered price in saisie_actesE, then one line for each prixprestE row valid on
    ''' or after a fixed cut-off date.
    ''' </summary>
    Public Sub testActes()
        Dim nomfichierexport
        nomfichierexport = "c:\testt.txt"
        ' The old file is deleted so the binary writes start from an empty file.
        If Dir(nomfichierexport) <> "" Then Kill((nomfichierexport))
        FileOpen(1, nomfichierexport, OpenMode.Binary)
        ' Finally closes file 1 even when a DAO call or conversion throws.
        Try
        deplafichier = 0
        Dim I As Short
        Dim accesTarif As Recordset, accesspec As Recordset, accesPresta As Recordset
        Dim Req As String
        Req = "select * from prestations"
        accesTarif = bdd.OpenRecordset(Req, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        Dim Texte As String
        Do While accesTarif.EOF = False
            ' Each line starts with the prestation code followed by two spaces.
            Texte = accesTarif.Fields("code").Value + "  "
            For I = 1 To 99
                ' Specialties are searched as text in saisie_actesE, so this runs 99 queries per
                ' prestation code.
                Req = "select * from saisie_actesE where specialite='" & Trim(Str(I)) & "' and acte_saisi='" & accesTarif.Fields("code").Value & "'"
                accesspec = bdd.OpenRecordset(Req, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                Do While accesspec.EOF = False
                    ' Appends the specialty and price, for example specialite 5 and price 23 give
                    ' "05 000023.00  ".
                    Texte = Texte & CInt(accesspec.Fields("specialite").Value).ToString("00") & " " & CDbl(accesspec.Fields("prix_acte").Value).ToString("000000.00") & "  "
                    accesspec.MoveNext()
                Loop
                accesspec.Close()
            Next
            ' enregligne adds its own CR LF, so this first line is followed by an empty line.
            Texte = Texte & vbCrLf
            enregligne(Texte)
            ' The second section starts again with the code. The code appears only on the first
            ' prixprestE row found, and is not written at all when no row matches.
            Texte = accesTarif.Fields("code").Value + "  "
            For I = 1 To 99
                ' Here the specialty is compared as a number in prixprestE. A row is kept when
                ' either its start or its end of validity is on or after the cut-off date.
                Req = "select * from prixprestE where specia=" & Trim(Str(I)) & " and prestation='" & accesTarif.Fields("code").Value & "' and (debutvalid>=#01/01/2006# or finvalid>=#01/01/2006#)"
                accesPresta = bdd.OpenRecordset(Req, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                Do While accesPresta.EOF = False
                    ' debutvalid goes through videsinulldate before formatting, and the numeric
                    ' fields are converted with CInt or CDbl, so a Null in those fields makes the
                    ' conversion throw.
                    Texte = Texte & (videsinulldate(accesPresta.Fields("debutvalid"))).ToString("dd/MM/yyyy") & " " & CInt(accesPresta.Fields("specia").Value).ToString("00") & " " & accesPresta.Fields("Prestation").Value & " " & CInt(accesPresta.Fields("zonetarif").Value).ToString("00") & "  " & CDbl(accesPresta.Fields("prixconv").Value).ToString("00000.00") & " " & CInt(accesPresta.Fields("convention").Value) & " " & CDbl(accesPresta.Fields("majornuit").Value).ToString("00.00") & " " & CDbl(accesPresta.Fields("majordjf").Value).ToString("00.00")
                    enregligne(Texte)
                    ' Cleared after each written row, so later rows for the same code have no code
                    ' prefix.
                    Texte = ""
                    accesPresta.MoveNext()
                Loop
                accesPresta.Close()
            Next
            Texte = Texte & vbCrLf
            accesTarif.MoveNext()
        Loop
        accesTarif.Close()
        Finally
        ' Only file 1 is closed here. Recordsets still open when an error occurs are not closed.
        FileClose(1)
        End Try
    End Sub

    ''' <summary>
    ''' Copies each act of specialiteDebut into specialiteFin when specialiteFin does not already
    ''' have that act_saisi. Acts the target already has are left unchanged.
    ''' </summary>
    Public Sub recopieTarifs(ByVal specialiteDebut As String, ByVal specialiteFin As String)
        Dim accesTarifs As Recordset, accesTarifsf As Recordset
        ' Read-only snapshot of the source acts, sorted by act code. Single quotes in the
        ' specialty are doubled for the SQL literal.
        accesTarifs = bdd.OpenRecordset("select * from saisie_actesE where specialite='" & Replace(specialiteDebut, "'", "''") & "' order by acte_saisi", RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        ' EOF and BOF both true means the query returned no rows.
        If accesTarifs.EOF = True And accesTarifs.BOF Then
            MsgBox("Verifiez la spécialité de départ ... aucun acte trouvé")
            accesTarifs.Close()
            Exit Sub
        End If
        Do While accesTarifs.EOF = False
            ' A dynaset is opened here because this recordset receives AddNew and Update.
            accesTarifsf = bdd.OpenRecordset("select * from saisie_actesE where specialite='" & Replace(specialiteFin, "'", "''") & "' and acte_saisi='" & accesTarifs.Fields("acte_saisi").Value & "'", RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            ' A row is added only when the target specialty has no row for this act, so running
            ' the copy twice creates no duplicates.
            If accesTarifsf.EOF = True And accesTarifsf.BOF Then
                Dim acteTr As Object
                accesTarifsf.AddNew()
                ' Copies every field by name, which needs the same columns on both sides of the
                ' same table.
                For Each acteTr In accesTarifs.Fields
                    accesTarifsf.Fields(acteTr.Name).Value = accesTarifs.Fields(acteTr.Name).Value
                Next
                ' The specialty is set after the field copy, so the new row gets the target
                ' specialty instead of the source one.
                accesTarifsf.Fields("specialite").Value = specialiteFin
                accesTarifsf.Update()
            End If
            ' The target recordset is closed on every pass, whether a row was added or not.
            accesTarifsf.Close()
            accesTarifs.MoveNext()
        Loop
        accesTarifs.Close()
    End Sub
End Module
End Namespace
