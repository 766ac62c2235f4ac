' Writes payment-return rows (table retourpaiements, selected by one RSP identifier) as
' comma-separated accounting lines to the file whose path is in varag2035n. Both functions use
' that path and file number 3: ev79exportrsp writes optional per-record detail lines plus one
' settlement line for the total, and counts them through nbecritures; exportRSP_Ag2035 writes one
' negated line per non-zero row, can flag rows as treated, and returns its count. Each appends to
' an existing file, creates a missing one when its folder exists, and closes #3 before returning
' or rethrowing, so calls must not overlap. Settings come from the INI file named by
' Teleservices.tcecini, and Option Compare Text makes every string comparison here
' case-insensitive.
Option Compare Text
Imports System.Data.OleDb
Imports DAO

Imports CAPPS = Fisigrille.CAPPS
Imports ObjSocket = Fisigrille.ObjSocket
Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Imports Teleservices.Exportcsv
Imports Teleservices

Namespace ZenveLio
Partial Public Module mag2035
    ''' <summary>
    ''' Returns True only after the whole export finishes; every early exit leaves it False with the
    ''' reason in retmsg. nbecritures is only incremented, never reset, so the caller's starting
    ''' value is carried into the count.
    ''' </summary>
    Function ev79exportrsp(ByVal identrsp As Integer, ByVal exporterdetail As Boolean, ByVal exporterreglement As Boolean, ByRef retmsg As String, ByRef nbecritures As Integer) As Boolean
        ev79exportrsp = False
        Dim bq, devise As String
        Dim libcodepaiement As String = ""
        Dim montantfr As String
        Dim datecomptable As String = ""
        Dim datecomptable1 As String
        Dim totalglobal As Double
        Dim libnp As String = ""
        Dim libjournal, compte, libtiers, montantdevise, typecli, sc, cptebanque, eau, col1, col2, pays, valeurechange As String
        Dim libpatient As String = ""
        Dim pu As String = ""
        Dim bqedefaut As Integer
        Dim libprescrdossier As String = "general"
        Dim nomprescrdossier As String = "lienag2035"

        ' A zero value, or a missing key (default 0), for general/lienag2035 aborts before the
        ' export file is touched.
        bqedefaut = Teleservices.GetPrivateProfileint(libprescrdossier, nomprescrdossier, 0, Teleservices.tcecini)

        If bqedefaut = 0 Then
            retmsg = "Lien ag2035 non défini"
            Exit Function
        End If
        ' An empty path aborts. An existing file is opened for Append, so earlier exports stay in
        ' it.
        If UCase(varag2035n) <> "" Then
            If (Dir(varag2035n) <> "") Then
                FileOpen(3, varag2035n, OpenMode.Append)
            Else
                ' When the path has a folder part, the folder up to the last backslash must exist
                ' or the export aborts before opening; a bare file name is created relative to the
                ' current directory.
                If (InStrRev(varag2035n, "\") <> 0) Then
                    If Dir(Mid(varag2035n, 1, InStrRev(varag2035n, "\")), FileAttribute.Directory) <> "" Then
                        FileOpen(3, varag2035n, OpenMode.Output)
                    Else
                        retmsg = "Chemin fichier invalide"
                        Exit Function
                    End If
                Else
                    FileOpen(3, varag2035n, OpenMode.Output)
                End If
            End If
        Else
            retmsg = "Fichier d'export non défini"
            Exit Function
        End If
        ' From here file #3 is open; the Catch closes it and rethrows so the handle is not left
        ' open on an error.
        Try
        Dim codeta As Integer
        libprescrdossier = "general"
        nomprescrdossier = "optionrspag"
        codeta = GetPrivateProfileint(libprescrdossier, nomprescrdossier, 0, Teleservices.tcecini)
        Dim qret As DAO.Recordset

        Dim libprs As String = ""

        totalglobal = 0

        ' Ordering by ident fixes which row is last, and the last row supplies the settlement
        ' line's date and label.
        qret = bdd.OpenRecordset("select * from retourpaiements where identrsp = " & identrsp & " order by ident", DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.dbOptions)
        ' With no rows the function returns False, but the file was already opened, so a newly
        ' created file remains empty.
        If qret.EOF And qret.BOF Then
            retmsg = "Aucune écriture à exporter"
            FileClose(3)
            Exit Function
        End If

        While Not qret.EOF
            ' Set from the first row only: the payer when present, otherwise regime and caisse
            ' joined by a slash, e.g. "01" and "123" give "01/123". It ends every line after a
            ' "|".
            If libcodepaiement = "" Then
                If videsinull(qret.Fields("payeur")) <> "" Then libcodepaiement = videsinull(qret.Fields("payeur")) Else libcodepaiement = videsinull(qret.Fields("regimeemetteur")) & "/" & videsinull(qret.Fields("caisseemetteur"))
            End If

            ' Commas become periods so the label cannot add CSV fields; the value left by the last
            ' row is reused by the settlement line.
            libprs = Replace(Trim(videsinull(qret.Fields("libellevir1")) & " " & videsinull(qret.Fields("libellevir2"))), ",", ".")
            ' This is overwritten on every record, so the settlement line gets the last record's
            ' accounting date, or its date of care when the accounting date is not a date.
            If IsDate(videsinull(qret.Fields("Datecomptable"))) Then
                datecomptable = Format(CDate(videsinull(qret.Fields("Datecomptable"))), "dd/MM/yyyy")
            Else
                datecomptable = Format(CDate(videsinull(qret.Fields("Datedessoins"))), "dd/MM/yyyy")
            End If
            '**********************************************************
            ' Export ag2035 comptes patients
            '**********************************************************
            If exporterdetail Then
                ' Rows whose four amounts sum to zero write no detail line.
                If zerorsinull(qret.Fields("montantact")) + zerorsinull(qret.Fields("montantsup")) + zerorsinull(qret.Fields("mtalsace")) + zerorsinull(qret.Fields("mtcomp")) <> 0 Then

                    montantfr = CDbl(zerorsinull(qret.Fields("montantact")) + zerorsinull(qret.Fields("montantsup")) + zerorsinull(qret.Fields("mtalsace")) + zerorsinull(qret.Fields("mtcomp"))).ToString("0.00")

                    compte = ""

                    ' ToString uses the current culture, so the decimal separator may be a comma;
                    ' overwriting the character three from the end forces a period, e.g. "1234,50"
                    ' (length 7, position 5) becomes "1234.50".
                    Mid(montantfr, Len(montantfr) - 2, 1) = "."

                    ' The accounting date is used unless it is not a date or formats as
                    ' 01/01/0001; then the date of care is used. A date of care that is not a date
                    ' makes CDate throw, which the Catch passes on.
                    If IsDate(videsinull(qret.Fields("Datecomptable"))) Then
                        If Format(CDate(videsinull(qret.Fields("Datecomptable"))), "dd/MM/yyyy") <> "01/01/0001" Then
                            datecomptable1 = Format(CDate(videsinull(qret.Fields("Datecomptable"))), "dd/MM/yyyy")
                        Else
                            datecomptable1 = Format(CDate(videsinull(qret.Fields("Datedessoins"))), "dd/MM/yyyy")

                        End If

                    Else
                        datecomptable1 = Format(CDate(videsinull(qret.Fields("Datedessoins"))), "dd/MM/yyyy")

                    End If

                    libjournal = "01"
                    libprescrdossier = "ev79lienag2035"
                    nomprescrdossier = "bqedefaut"

                    ' Read as an integer with default 1 and stored as text; only its first
                    ' character is written.
                    bq = GetPrivateProfileint(libprescrdossier, nomprescrdossier, 1, Teleservices.tcecini)

                    libtiers = ag_comptee2035
                    montantdevise = "100"


                    ' fsecreation 0 takes the detail label; below 100000 gives "FSE" plus the
                    ' number, e.g. 4521 gives "FSE4521"; larger values give "F" plus the last
                    ' seven digits, e.g. 12345678 gives "F2345678". The line keeps at most 8
                    ' characters.
                    If Teleservices.zerosinull(qret.Fields("fsecreation")) = 0 Then
                        If videsinull(qret.Fields("detlibelle")) = "" Then
                            libnp = videsinull(qret.Fields("detlibelle"))
                        Else
                            libnp = videsinull(qret.Fields("detlibelle"))
                        End If
                    Else
                        If Teleservices.zerosinull(qret.Fields("fsecreation")) < 100000 Then
                            libnp = "FSE" & zerosinull(qret.Fields("fsecreation"))
                        Else
                            libnp = "F" & Microsoft.VisualBasic.Right(CStr(Teleservices.zerosinull(qret.Fields("fsecreation"))), 7)
                        End If
                    End If

                    libpatient = videsinull(qret.Fields("nompatient")) & " " & videsinull(qret.Fields("prenompatient")) & " " & libprs

                    typecli = CStr(2)


                    sc = "R"
                    cptebanque = ""
                    devise = "1.0"
                    eau = "0.00"
                    col1 = " "
                    col2 = ""
                    pays = " "

                    valeurechange = datecomptable

                    ' Each Mid caps a field's width. Text fields are quoted, while dates and
                    ' amounts are not. The pays and typecli fields have an empty field between
                    ' them, and the last field joins the payment code and the transfer label with
                    ' "|".
                    PrintLine(3, datecomptable1 & ",""" &
                    Mid(libjournal, 1, 2) & """,""" &
                      Mid(bq, 1, 1) & """," &
                       Mid(montantfr, 1, 10) & "," &
                        Mid(montantdevise, 1, 3) & ",""" &
                         Mid(libpatient, 1, 36) & """,""" &
                          Mid(libnp, 1, 8) & """,""" &
                          Mid(sc, 1, 1) & """,""" &
                          Mid(cptebanque, 1, 8) & """," &
                           Mid(eau, 1, 10) & ",""" &
                           Mid(libtiers, 1, 4) & """,""" & Mid(Trim(compte), 1, 8) & """," &
                            Mid(devise, 1, 8) & ",""" &
                            Mid(col1, 1, 1) & """,""" &
                              Mid(pu, 1, 8) & """,""" &
                              Mid(col2, 1, 1) & """,""" &
                              Mid(pays, 1, 1) & """,,""" &
                              Mid(typecli, 1, 1) & """," & valeurechange & ",""" & libcodepaiement & "|" & libprs & """")
                    nbecritures += 1
                End If

            End If
            ' Every row adds to the total, whether or not detail lines are written, so the
            ' settlement line covers the whole RSP.
            totalglobal = totalglobal + zerorsinull(qret.Fields("montantact")) + zerorsinull(qret.Fields("mtcomp")) + zerorsinull(qret.Fields("mtalsace")) + zerorsinull(qret.Fields("montantsup"))

            qret.MoveNext()
        End While


        ' A zero or negative total writes no settlement line. Its date is datecomptable from the
        ' last row, without the 01/01/0001 check used for detail lines.
        If exporterreglement And totalglobal > 0 Then
            montantfr = totalglobal.ToString("0.00")

            compte = ""

            Mid(montantfr, Len(montantfr) - 2, 1) = "."
            datecomptable1 = datecomptable

            libjournal = "01"
            libprescrdossier = "ev79lienag2035"
            nomprescrdossier = "bqedefaut"

            bq = GetPrivateProfileint(libprescrdossier, nomprescrdossier, 1, Teleservices.tcecini)

            libtiers = ag_comptee2035
            ' The payment code serves as the reference (cut to 8 characters) and the last row's
            ' transfer label as the text.
            libnp = libcodepaiement

            libpatient = libprs

            typecli = CStr(2)
            montantdevise = "100"
            sc = "R"
            cptebanque = ""
            devise = "1.0"
            eau = "0.00"
            col1 = " "
            col2 = ""
            pays = " "

            valeurechange = datecomptable

            PrintLine(3, datecomptable1 & ",""" &
            Mid(libjournal, 1, 2) & """,""" &
              Mid(bq, 1, 1) & """," &
               Mid(montantfr, 1, 10) & "," &
                Mid(montantdevise, 1, 3) & ",""" &
                 Mid(libpatient, 1, 36) & """,""" &
                  Mid(libnp, 1, 8) & """,""" &
                  Mid(sc, 1, 1) & """,""" &
                  Mid(cptebanque, 1, 8) & """," &
                   Mid(eau, 1, 10) & ",""" &
                   Mid(libtiers, 1, 4) & """,""" & Mid(Trim(compte), 1, 8) & """," &
                    Mid(devise, 1, 8) & ",""" &
                    Mid(col1, 1, 1) & """,""" &
                      Mid(pu, 1, 8) & """,""" &
                      Mid(col2, 1, 1) & """,""" &
                      Mid(pays, 1, 1) & """,,""" &
                      Mid(typecli, 1, 1) & """," & valeurechange & ",""" & libcodepaiement & "|" & libprs & """")
            nbecritures += 1

        End If

        ' The recordset is closed and the result set to True before the file is closed.
        qret.Close()
        qret = Nothing

        ev79exportrsp = True

        FileClose(3)
        Catch
            FileClose(3)
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the number of lines written, or -1 when the target folder is missing. Rows whose
    ''' retourtraite is 'N' are skipped.
    ''' </summary>
    Function exportRSP_Ag2035(ByVal noRSP As String, ByVal reference As String, ByVal optionExport As Integer, ByVal marquertraités As Boolean) As Integer
        Dim typetp As String = ""
        Dim libtiers, montantdevise, sc, col1, col2 As String
        Dim codepaiement, fin, code1, code2, typepatient, sens, fincontrat As String
        Dim refop As String = ""
        Dim sensligne As String
        Dim libellepaiement As String = ""
        Dim codeanaligne As String
        Dim refaccu As String
        Dim montantfr, pu As String
        Dim qrettp As DAO.Recordset
        Dim nbline As Integer = 0

        ' Same opening rules as ev79exportrsp, but a bad folder shows a message box; this function
        ' has no check for an empty path.
        If Dir(varag2035n, FileAttribute.Normal) <> "" Then
            FileOpen(3, varag2035n, OpenMode.Append)
        Else
            If (InStrRev(varag2035n, "\") <> 0) Then
                If Dir(Microsoft.VisualBasic.Left(varag2035n, InStrRev(varag2035n, "\")), FileAttribute.Directory) <> "" Then
                    FileOpen(3, varag2035n, OpenMode.Output)
                Else
                    MsgBox("Chemin fichier invalide")
                    Return -1
                End If
            Else
                FileOpen(3, varag2035n, OpenMode.Output)
            End If
        End If

        Try
        ' Str(Val(noRSP)) keeps only the leading numeric part, e.g. "42 " gives 42 and "abc" gives
        ' 0, so raw text from noRSP never reaches the SQL.
        majcsv.sqlstr = "select * from retourpaiements where identrsp=" & Trim(Str(Val(noRSP))) & " and retourtraite <> 'N'"
        qrettp = bdd.OpenRecordset(majcsv.sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If Not (qrettp.EOF And qrettp.BOF) Then

            While Not qrettp.EOF

                refaccu = reference

                ' The amount is negated, e.g. a sum of 45.5 gives "-45.50".
                montantfr = VB6.Format(-1.0 * (zerorsinull(qrettp.Fields("montantact")) + zerorsinull(qrettp.Fields("montantsup")) + zerorsinull(qrettp.Fields("mtalsace")) + zerorsinull(qrettp.Fields("mtcomp"))), "#####0.00")
                montantfr = montantfr.Replace(".", ",")


                If Convert.ToDouble(montantfr) = 0 Then
                    If marquertraités Then
                        qrettp.Edit()
                        qrettp.Fields("retourtraite").Value = "T"
                        qrettp.Update()
                    End If
                    qrettp.MoveNext()
                    Continue While
                End If

                ' Forces a period at the third character from the end, e.g. "-45,50" becomes
                ' "-45.50".
                Mid(montantfr, Len(montantfr) - 2, 1) = "."

                Dim sectionini As String = "options"
                Dim cleini As String = "gerecodetpamo"
                ' With gerecodetpamo 0 the payment code is always "CPAM"; otherwise codetpamo
                ' receives the regime, the caisse and the default "0000".
                If GetPrivateProfileint(sectionini, cleini, 0, Teleservices.tcecini) = 0 Then
                    codepaiement = "CPAM"
                Else
                    cleini = videsinull(qrettp.Fields("regimeemetteur"))
                    sectionini = videsinull(qrettp.Fields("caisseemetteur"))
                    Dim codedefaut As String = "0000"
                    codepaiement = codetpamo(cleini, sectionini, codedefaut)
                End If
                fin = VB6.Format(videsinull(qrettp.Fields("Datedessoins")), "dd/mm/yyyy")
                code1 = "90" 'code1
                code2 = "9"  'code2
                codeanaligne = "9000" 'code anal
                ' optionExport selects the reference and the label. Any other value leaves both as
                ' set by the previous row, or refop empty and the label empty on the first row.
                Select Case optionExport
                    Case 0
                        If zerosinull(qrettp.Fields("fsecreation")) = 0 Then
                            refop = "0"
                        Else
                            refop = "FSE" & VB6.Format(zerosinull(qrettp.Fields("fsecreation")), "####0")
                        End If
                        libellepaiement = videsinull(qrettp.Fields("nompatient")) & " " & videsinull(qrettp.Fields("prenompatient"))
                    Case 1
                        If zerosinull(qrettp.Fields("fsecreation")) = 0 Then
                            refop = "0"
                        Else
                            refop = "FSE" & VB6.Format(zerosinull(qrettp.Fields("fsecreation")), "####0")
                        End If
                        ' The name gets 34 minus the reference length, and " (reference)" is
                        ' appended after it.
                        libellepaiement = Microsoft.VisualBasic.Left(videsinull(qrettp.Fields("nompatient")) & " " & videsinull(qrettp.Fields("prenompatient")), 34 - Len(refaccu)) & " (" & refaccu & ")"
                    Case 2
                        refop = Microsoft.VisualBasic.Left(refaccu, 8)
                        libellepaiement = videsinull(qrettp.Fields("nompatient")) & " " & videsinull(qrettp.Fields("prenompatient"))
                    Case 3
                        refop = Microsoft.VisualBasic.Left(refaccu, 8)
                        If zerosinull(qrettp.Fields("fsecreation")) = 0 Then
                            libellepaiement = videsinull(qrettp.Fields("nompatient")) & " " & videsinull(qrettp.Fields("prenompatient"))
                        Else
                            ' Str adds a leading space, which Trim removes. For fsecreation 123
                            ' the suffix " (FSE 123)" is 10 characters, so the name is cut to 26
                            ' and the label totals 36.
                            libellepaiement = Microsoft.VisualBasic.Left(videsinull(qrettp.Fields("nompatient")) & " " & videsinull(qrettp.Fields("prenompatient")), 36 - Len(" (FSE " & Trim(Str(zerosinull(qrettp.Fields("fsecreation")))) & ")")) & " (FSE " & Trim(Str(zerosinull(qrettp.Fields("fsecreation")))) & ")"
                        End If
                    Case 4
                        If zerosinull(qrettp.Fields("fsecreation")) = 0 Then
                            refop = Microsoft.VisualBasic.Left(refaccu, 8)
                            libellepaiement = videsinull(qrettp.Fields("nompatient")) & " " & videsinull(qrettp.Fields("prenompatient"))
                        Else
                            refop = "FSE" & VB6.Format(zerosinull(qrettp.Fields("fsecreation")), "####0")
                            libellepaiement = Microsoft.VisualBasic.Left(videsinull(qrettp.Fields("nompatient")) & " " & videsinull(qrettp.Fields("prenompatient")), 34 - Len(refaccu)) & " (" & refaccu & ")"
                        End If

                End Select


                ' Because comparison is case-insensitive, both "E" and "e" give patient type 2;
                ' anything else gives 1.
                If videsinull(qrettp.Fields("devise")) = "E" Then
                    typepatient = CStr(2)
                Else
                    typepatient = CStr(1)
                End If

                col2 = "0"
                sc = "A"
                libtiers = "REG"
                montantdevise = "1.0"  'typecreance code devise
                pu = "0.00"
                col1 = " "
                sens = ""
                sensligne = " "

                fincontrat = ""

                ' Left caps each field's width, and text fields are quoted as in the other export.
                ' typetp stays empty, and the line ends with an empty field after the patient
                ' type.
                PrintLine(3, fin &
                    ",""" & Microsoft.VisualBasic.Left(code1, 2) & """,""" &
                    Microsoft.VisualBasic.Left(code2, 1) & """," & Microsoft.VisualBasic.Left(montantfr, 10) & "," &
                    Microsoft.VisualBasic.Left(col2, 3) & ",""" &
                    Microsoft.VisualBasic.Left(libellepaiement, 36) & """,""" &
                    Microsoft.VisualBasic.Left(refop, 8) & """,""" &
                    Microsoft.VisualBasic.Left(sc, 1) & """,""" &
                    Microsoft.VisualBasic.Left(libtiers, 8) & """," &
                    Microsoft.VisualBasic.Left(pu, 10) & ",""" &
                    Microsoft.VisualBasic.Left(codeanaligne, 4) & """,""" &
                    Microsoft.VisualBasic.Left(Trim(codepaiement), 8) & """," &
                    Microsoft.VisualBasic.Left(montantdevise, 8) & ",""" &
                    Microsoft.VisualBasic.Left(col1, 1) & """,""" &
                    Microsoft.VisualBasic.Left(typetp, 8) & """,""" &
                    Microsoft.VisualBasic.Left(sens, 1) & """,""" &
                    Microsoft.VisualBasic.Left(sensligne, 1) & """,,""" &
                    Microsoft.VisualBasic.Left(typepatient, 1) & """," &
                    fincontrat)
                nbline = nbline + 1
                ' The "T" flag is set only after the line is written. Flagged rows still match
                ' retourtraite <> 'N', so a later call exports them again.
                If marquertraités Then
                    qrettp.Edit()
                    qrettp.Fields("retourtraite").Value = "T"
                    qrettp.Update()
                End If
                qrettp.MoveNext()
            End While
        End If
        ' On the success path the recordset is closed before the file. The Catch closes only the
        ' file.
        qrettp.Close()
        qrettp = Nothing
        FileClose(3)
        Catch
            FileClose(3)
            Throw
        End Try
        Return nbline
    End Function
End Module
End Namespace
