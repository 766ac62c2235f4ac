' Loads bank labels either from an AG2035 accounting base or from the local banque table, and
' writes payment return lines as comma-separated records to file number 3, which must already be
' open. getLibellesBanques picks the source from the lienag2035 ini flag. The AG2035 path fills
' codbqe in step with the returned list, so codbqe(i) is the code of label i, while the local path
' leaves codbqe untouched. exporterLigneRetourVersAg2035 builds one record per return line, with a
' layout chosen by the optionrspag ini setting, and can mark the matching row as processed.
Option Compare Text
Imports DAO
Imports System.Data.OleDb
Imports Teleservices
Imports ZenveLio.mag2035

Namespace ZenveLio
Public Module mag2035

#Region "Déclarations"
    ''' <summary>
    ''' Module-level recordset used only by the FoxPro branch of loadbanqueag2035, which opens it,
    ''' walks it, then closes it and sets it to Nothing.
    ''' </summary>
    Public tb2035 As Recordset
    ''' <summary>
    ''' Bank codes parallel to the list returned by loadbanqueag2035; after n banks the upper bound
    ''' is n, one past the last filled index n-1.
    ''' </summary>
    Public codbqe() As String
    ''' <summary>
    ''' Path to the AG2035 data: a name ending in MDB is opened through ADO, any other non-empty
    ''' value as a FoxPro base through DAO, and an empty value yields an empty list.
    ''' </summary>
    Public varag2035b As String

#End Region
#Region "Fonctions appelées par les autres modules"
    ''' <summary>
    ''' Returns the AG2035 bank labels sorted by libelle and fills codbqe at the same indexes; on
    ''' any failure it shows a message and returns the labels read so far.
    ''' </summary>
    Private Function loadbanqueag2035() As List(Of String)
        loadbanqueag2035 = New List(Of String)
        Dim thedb As Database
        Dim exist As Short
        Dim data As ADODB.Recordset
        Dim cn As ADODB.Connection
        Dim libellebanque As String
        Dim i As Short
        libellebanque = ""
        cn = New ADODB.Connection
        data = New ADODB.Recordset
        If varag2035b <> "" Then
            ' The suffix test is case-insensitive both through UCase and through Option Compare
            ' Text.
            If Right(UCase(varag2035b), 3) = "MDB" Then
                cn = OuvrirBaseAg7(varag2035b)
                If cn Is Nothing Then
                    MsgBox("Impossible d'ouvrir le fichier  " & varag2035b & vbCrLf & "Vérifiez s'il n'a pas été supprimé ou déplacé." & vbCrLf & "Les banques émettrices ne correspondront pas à celles de votre comptabilité.", MsgBoxStyle.Critical, "Attention")
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Else
                    Try
                        i = 0
                        ' Here the BQE rows are filtered in SQL, whereas the FoxPro branch reads
                        ' all of agfsys and filters in its loop.
                        data.Open("select * from agfsys where cle = 'BQE' order by libelle", cn)
                        While Not data.EOF
                            If Not IsDBNull(data.Fields("libelle").Value) Then
                                libellebanque = Trim(data.Fields("libelle").Value)
                            Else
                                ' A null label becomes spaces as long as the previous label, so a
                                ' null first label gives an empty string.
                                libellebanque = LSet("", Len(libellebanque))
                            End If
                            loadbanqueag2035.Add(libellebanque)
                            ' Grows the array one slot ahead of the index written next, keeping
                            ' earlier codes.
                            ReDim Preserve codbqe(i + 1)
                            If IsDBNull(data.Fields("code").Value) Then
                                codbqe(i) = ""
                            Else
                                codbqe(i) = data.Fields("code").Value
                            End If
                            i = i + 1
                            ' Lets the UI process pending events during a long read.
                            System.Windows.Forms.Application.DoEvents()
                            data.MoveNext()
                        End While
                        data.Close()
                        cn.Close()
                    Catch ex As Exception
                        MsgBox(" Erreur " + ex.Message + ". Impossible de charger les banques depuis Ag2035!" + vbCrLf + ex.StackTrace, vbCritical, "Attention")
                        exist = True
                    End Try
                End If
            Else
                ' Dir returns an empty string when no normal file matches the path.
                If Dir(varag2035b, FileAttribute.Normal) = "" Then
                    MsgBox("Impossible de trouver le fichier  " & varag2035b & "  vérifiez s'il n'a pas été supprimé ou déplacé." & vbLf & vbCr & "Les banques émettrices ne correspondront pas à celles de votre comptabilité. ", MsgBoxStyle.Critical, "Attention")
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Else
                    Try
                        i = 0
                        ' The base path is varag2035b without its last 10 characters, opened
                        ' non-exclusive and not read-only.
                        thedb = DAODBEngine_definst.OpenDatabase(Left(varag2035b, Len(varag2035b) - 10), False, False, "FoxPro 2.0;")
                        tb2035 = thedb.OpenRecordset("select * from agfsys order by libelle", RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                        ' A recordset positioned at both BOF and EOF is empty, so the walk is
                        ' skipped.
                        If tb2035.BOF And tb2035.EOF Then
                        Else
                            tb2035.MoveFirst()
                            While Not tb2035.EOF
                                ' Under Option Compare Text this match ignores case.
                                If tb2035.Fields("cle").Value = "BQE" Then
                                    If Not IsDBNull(tb2035.Fields("libelle").Value) Then
                                        libellebanque = Trim(tb2035.Fields("libelle").Value)
                                    Else
                                        libellebanque = LSet("", Len(libellebanque))
                                    End If
                                    loadbanqueag2035.Add(libellebanque)
                                    ReDim Preserve codbqe(i + 1)
                                    codbqe(i) = videsinull(tb2035.Fields("code"))
                                    i = i + 1
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                                tb2035.MoveNext()
                            End While
                        End If
                        tb2035.Close()
                        tb2035 = Nothing
                        thedb.Close()
                        thedb = Nothing
                    Catch ex As Exception
                        If Not exist Then
                            ' Error 3051 is reported to the user as an open AG2035 session; every
                            ' other error gets the generic message.
                            Select Case Err.Number
                                Case 3051
                                    MsgBox("Une session d'AG2035 est ouverte !" + vbCrLf + "Fermer cette session pour comptabiliser des actes.", vbCritical, "Attention")
                                Case Else
                                    MsgBox(" Erreur " + ex.Message + ". Impossible de charger les banques depuis Ag2035.", vbCritical, "Attention")
                            End Select
                        End If
                        exist = True
                    End Try
                End If
            End If
            ' The list built so far is returned; only an empty varag2035b reaches the line after
            ' this block.
            Exit Function
        End If
        exist = True
    End Function

    Public Function getLibellesBanques() As List(Of String)
        ' GetPrivateProfileint returns 0 when the key is absent, which selects the local banque
        ' table.
        If GetPrivateProfileint("general", "lienag2035", 0, tcecini) = 1 Then
            Return loadbanqueag2035()
        End If
        getLibellesBanques = New List(Of String)
        sqlstr = "select * from banque order by nom"
        Dim Banque As Recordset
        Banque = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If Banque.EOF And Banque.BOF Then
        Else
            Banque.MoveFirst()
            While Not Banque.EOF
                ' Rows whose name is null or empty are skipped, so the list holds only non-empty
                ' names.
                If videsinull(Banque.Fields("nom")) <> "" Then
                    getLibellesBanques.Add(Banque.Fields("nom").Value)
                    System.Windows.Forms.Application.DoEvents()
                End If
                Banque.MoveNext()
            End While
        End If
        Banque.Close()
        Banque = Nothing
    End Function


    ''' <summary>
    ''' Writes one record for a return line to file 3 and, when asked, marks the matching
    ''' retourpaiements row as processed; nothing is written or marked when regleAMO is not numeric.
    ''' </summary>
    Public Sub exporterLigneRetourVersAg2035(ligne As structures_publiques_fse.ligneRetour, marquertraités As Short)
        Dim optag2035 As Integer
        Dim numpat As Integer
        Dim tb_ As Recordset
        Dim freq, provenance, canal, numeroFacture, Mutuelle As String
        Dim type, u, u2, u3, u4, u5, u7, u8, amc, cmp As String
        Dim banque As String
        Dim nomPrenomPat As String
        Dim codeBanque, dateact As String
        tb_ = Nothing
        banque = ""
        ' Selects which values go into the invoice and patient-name fields in the Select Case
        ' below.
        optag2035 = GetPrivateProfileint("general", "optionrspag", 0, tcecini)
        freq = ""
        u3 = ""
        provenance = ""
        codeBanque = ""
        cmp = ""
        canal = ""
        numeroFacture = ""
        Mutuelle = ""
        u4 = ""
        amc = ""
        nomPrenomPat = ""
        type = ""
        amc = ligne.regleAMO
        If IsNumeric(amc) Then


            ' The string is compared numerically, so "0" and "0.00" both give COMP.
            If amc = 0 Then
                cmp = "COMP"
            Else
                cmp = "CPAM"
            End If

            numpat = 4

            ' Adds the AMC amount when numeric and formats two decimals, e.g. AMO 10 and AMC 2.5
            ' give 12.50.
            If IsNumeric(ligne.regleAMC) And IsNumeric(amc) Then amc = (CDbl(amc) + CDbl(ligne.regleAMC)).ToString("0.00") Else amc = CDbl(amc).ToString("0.00")
            ' Forces the decimal separator to a dot whatever the culture: in "12,50" position
            ' 5-2=3 is the comma, giving "12.50".
            Mid(amc, Len(amc) - 2, 1) = "."

            dateact = ligne.dateSoins

            provenance = "90"
            freq = "9"
            canal = "9000"
            ' A zero idsel leaves banque empty and tb_ Nothing, so no row can be marked later.
            If ligne.idsel <> 0 Then
                If tb_ Is Nothing Then
                Else
                    tb_.Close()
                    tb_ = Nothing
                End If
                tb_ = bdd.OpenRecordset("select * from retourpaiements left join reception_arl on retourpaiements.identrsp=reception_arl.rec_code where retourpaiements.ident=" + Trim(Str(ligne.idsel)) + " order by retourpaiements.ident", RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If tb_.EOF And tb_.BOF Then
                    banque = ""
                Else
                    ' Only the first 8 characters of the received file name are kept.
                    banque = Left(videsinull(tb_.Fields("rec_nom_fichier")), 8)
                End If
            End If
            ' Options 0 and 1 use FSE plus numFse as invoice number (1 also appends the bank in
            ' parentheses); 2 and 3 use the file name; any other value leaves the invoice empty
            ' and the name is filled by the fallback below.
            Select Case optag2035
                Case 0
                    If ligne.numFse <> "0" Then
                        numeroFacture = "FSE" + ligne.numFse
                    Else
                        numeroFacture = ligne.numFse
                    End If

                    nomPrenomPat = ligne.patient & " " & ligne.prenom
                Case 1
                    If ligne.numFse <> "0" Then
                        numeroFacture = "FSE" + ligne.numFse
                    Else
                        numeroFacture = ligne.numFse
                    End If

                    nomPrenomPat = ligne.patient & " " & ligne.prenom & " (" & banque & ")"
                Case 2
                    numeroFacture = Left(banque, 8)
                    nomPrenomPat = ligne.patient & " " & ligne.prenom
                Case 3
                    numeroFacture = Left(banque, 8)
                    nomPrenomPat = ligne.patient & " " & ligne.prenom
                    If ligne.numFse <> "0" Then
                        nomPrenomPat = nomPrenomPat & " (FSE" & ligne.numFse & ")"
                        ' When the joined row exists, the name and FSE number come from the
                        ' database instead of the return line.
                        If tb_ IsNot Nothing AndAlso Not tb_.EOF Then
                            nomPrenomPat = videsinull(tb_.Fields("nompatient")) _
                            + " " + videsinull(tb_.Fields("prenompatient")) + " (FSE " + Trim(Str(zerosinull(tb_.Fields("fsecreation"))))
                        End If
                    End If
            End Select

            ' The integer is stored as the text "2" or "1".
            If ligne.type = "E" Then type = 2 Else type = 1
            If nomPrenomPat = "" Then nomPrenomPat = ligne.patient & " " & ligne.prenom
            codeBanque = "0"
            u3 = "A"
            Mutuelle = "REG"
            u = "1.0"
            u5 = "0.00"
            u7 = " "
            u2 = ""
            u8 = " "

            ' Inverts the sign as text: "12.50" becomes "-12.50" and "-3.00" becomes "3.00".
            If Left(amc, 1) <> "-" Then amc = "-" & amc Else amc = Right(amc, Len(amc) - 1)

            ' Text fields are quoted and each is truncated with Left to its fixed width; the empty
            ' field before type stays unquoted.
            PrintLine(3, dateact & ",""" & Left(provenance, 2) & """,""" & Left(freq, 1) & """," & Left(amc, 10) & "," & Left(codeBanque, 3) & ",""" & Left(nomPrenomPat, 36) & """,""" & Left(numeroFacture, 8) & """,""" & Left(u3, 1) & """,""" & Left(Mutuelle, 8) & """," & Left(u5, 10) & ",""" & Left(canal, 4) & """,""" & Left(Trim(cmp), 8) & """," & Left(u, 8) & ",""" & Left(u7, 1) & """,""" & Left(u4, 8) & """,""" & Left(u2, 1) & """,""" & Left(u8, 1) & """,," & """" & Left(type, 1) & """")

        End If

        ' 6 is the value MsgBox returns for Yes; the row is marked only if the query found it.
        If marquertraités = 6 Then
            If tb_ Is Nothing OrElse tb_.EOF Then
            Else
                tb_.Edit()
                tb_.Fields("retourtraite").Value = "T"
                tb_.Update(1, False)
            End If
        End If
        ' Closes the recordset whether or not a record was written or marked.
        If tb_ Is Nothing Then
        Else
            tb_.Close()
            tb_ = Nothing
        End If
    End Sub
#End Region
End Module
End Namespace
