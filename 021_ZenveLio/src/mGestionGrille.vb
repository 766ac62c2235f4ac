' Sets up and fills the FSE invoice grid. InitGridIris always builds twelve columns and reads
' their widths from the tcecini profile. chargerLigneGrilleDeFse turns one rsfse record into
' display text for one row. It writes cells by position, so its order must follow the columns as
' built with the selection column first. Amounts come from the shared database bdd: first the
' paiements table, then unsigned stockage_FSE groups when no payment total is found.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Fisigrille
Imports accesbd32
Imports DAO
Imports Teleservices
Imports System.Windows.Forms


Namespace ZenveLio
Module mGestionGrille


    ''' <summary>
    ''' The selection column is placed first when colonneSel is True and last otherwise, so the grid
    ''' always has twelve columns and the width loop below can use fixed indexes 0 to 11.
    ''' </summary>
    Public Sub InitGridIris(ByRef Listefs As Fisigrille.Fisigrille, colonneSel As Boolean)
        Dim i As Integer
        ' Any failing step, such as a missing column name or an unreadable profile entry, is
        ' skipped silently and the rest of the setup still runs.
        On Error Resume Next

        'Initialisation de la fenêtre de listefs

        Listefs.Columns.Clear()
        If colonneSel Then
            Listefs.Columns.Add("columnSel", "Sél")
        End If
        Listefs.Columns.Add("columnFSE", "Facture")
        Listefs.Columns.Add("columnLot", "Lot")
        Listefs.Columns.Add("column2", "Praticien    ")
        Listefs.Columns.Add("column3", "Patient           ")
        Listefs.Columns.Add("column4", "N° sécu        ")
        Listefs.Columns.Add("column5", "Date FS     ")
        Listefs.Columns.Add("columnEtat", "Type/Etat      ")
        Listefs.Columns.Add("column7", "Montant FS ")
        Listefs.Columns.Add("column8", "Remb AMO ")
        Listefs.Columns.Add("column9", "R. COMP")
        Listefs.Columns.Add("column10", "Dest")

        Listefs.Columns.Item("columnFSE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        Listefs.Columns.Item("column7").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Listefs.Columns.Item("column8").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Listefs.Columns.Item("column9").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Listefs.Columns.Item("column5").DefaultCellStyle.Format = "dd/MM/yyyy"

        If colonneSel = False Then
            Listefs.Columns.Add("columnSel", "Sél")
        End If

        ' Each width comes from the "col{i}widthn" key. When that key is absent, the older
        ' "col{i+1}width" key divided by 15 is used instead. With neither key present, 900 / 15
        ' gives a width of 60.
        For i = 0 To 11
            Listefs.Columns.Item(i).Width = GetPrivateProfileint("gestionfse", "col" & Trim(Str(i)) & "widthn", CInt(GetPrivateProfileint("gestionfse", "col" & Trim(Str(i + 1)) & "width", 900, tcecini) / 15), tcecini)
        Next i

    End Sub

    ''' <summary>
    ''' Fills the cells of row from the current rsfse record and returns row.Cells itself, so row is
    ''' already updated when the function returns. Cell 0 is cleared, and cells 1 to 11 match the
    ''' InitGridIris columns built with colonneSel True.
    ''' </summary>
    Public Function chargerLigneGrilleDeFse(ByRef row As DataGridViewRow, ByRef rsfse As DAO.Recordset) As DataGridViewCellCollection

        Dim etat2 As String = ""
        Dim etat1 As String = ""
        Dim etat As String = ""
        Dim typefse As String = ""
        Dim typefac As String = ""

        Dim montantAMO, montantNCAMO, montantCOMP As Double
        Dim requeteSql As String

        Dim rs As DAO.Recordset

        Dim i As Short

        Dim cells As DataGridViewCellCollection

        cells = row.Cells

        ' The demo/test flag is one character of SDES_REGROUP_LOT. It is at position 43 for
        ' invoice type 2, at position 21 for other types, and not read for type 3. If the string
        ' is shorter than that position, Mid returns "" and the flux type decides instead.
        If NullDonneZero(rsfse.Fields("SDES_TYPE_FACTURE")) = 2 Then
            typefac = UCase(Mid(NullDonneVide(rsfse.Fields("SDES_REGROUP_LOT")), 43, 1))
        Else
            If NullDonneZero(rsfse.Fields("SDES_TYPE_FACTURE")) = 3 Then
                typefac = ""
            Else
                typefac = UCase(Mid(NullDonneVide(rsfse.Fields("SDES_REGROUP_LOT")), 21, 1))
            End If
        End If


        ' Only etat2 is used further down. It is appended to the invoice and lot numbers, giving
        ' "T" for test, "D" for demo and "" otherwise.
        Select Case typefac
            Case "D"
                etat1 = " (Démo)"
                etat2 = "D"
            Case "T"
                etat1 = " (Test)"
                etat2 = "T"
            Case Else
                If videsinull(rsfse.Fields("SDES_TYPE_FLUX")) = "T" Then
                    etat1 = " (Test)"
                    etat2 = "T"
                Else
                    If videsinull(rsfse.Fields("SDES_TYPE_FLUX")) = "D" Then
                        etat1 = " (Démo)"
                        etat2 = "D"
                    Else
                        etat1 = ""
                        etat2 = ""
                    End If
                End If
        End Select

        'Construction des lignes
        Select Case NullDonneZero(rsfse.Fields("SDES_TYPE_FACTURE"))
            ' The string cases are compared with the number from NullDonneZero because Option
            ' Strict is Off.
            Case "2"
                typefse = "DRE"
            Case "3"
                typefse = "FAC"
            Case Else
                typefse = "FSE"
        End Select

        i = 0
        cells.Item(i).Value = ""
        i = i + 1
        ' The invoice label is code, flag, "/", type and then a number. The number is the TLA
        ' invoice number when it is set. For type 2 it is otherwise the associated FSE number, and
        ' failing both it is the record's own code. Example: code 1234, test flag and TLA number
        ' 56 give "1234T/FSE56".
        If NullDonneZero(rsfse.Fields("SDES_NO_FACT_TLA")) <> 0 Then
            cells.Item(i).Value = rsfse.Fields("SDES_CODE").Value & etat2 & "/" & typefse & rsfse.Fields("SDES_NO_FACT_TLA").Value
        Else
            If NullDonneZero(rsfse.Fields("SDES_TYPE_FACTURE")) = 2 Then
                If NullDonneZero(rsfse.Fields("SDES_NO_FSE_ASSOCIEE")) <> 0 Then
                    cells.Item(i).Value = rsfse.Fields("SDES_CODE").Value & etat2 & "/" & typefse & rsfse.Fields("SDES_NO_FSE_ASSOCIEE").Value
                Else
                    cells.Item(i).Value = rsfse.Fields("SDES_CODE").Value & etat2 & "/" & typefse & rsfse.Fields("SDES_CODE").Value
                End If
            Else
                cells.Item(i).Value = rsfse.Fields("SDES_CODE").Value & etat2 & "/" & typefse & rsfse.Fields("SDES_CODE").Value
            End If
        End If
        i = i + 1

        ' The lot label is shown only when SDES_NO_LOT is nonzero. Its second part is the ARL lot
        ' when that is positive, otherwise the DRE ARL lot. Example: lot 12, demo flag, ARL lot 0
        ' and DRE lot 7 give "12D/7".
        If NullDonneZero(rsfse.Fields("SDES_NO_LOT")) <> 0 Then
            If NullDonneZero(rsfse.Fields("ENV_ARL_NO_LOT")) > 0 Then
                cells.Item(i).Value = NullDonneZero(rsfse.Fields("SDES_NO_LOT")) & etat2 & "/" & NullDonneVide(rsfse.Fields("ENV_ARL_NO_LOT"))
            Else
                cells.Item(i).Value = NullDonneZero(rsfse.Fields("SDES_NO_LOT")) & etat2 & "/" & NullDonneVide(rsfse.Fields("ENV_ARL_NO_LOT_DRE"))
            End If
        Else
            cells.Item(i).Value = ""
        End If

        i = i + 1
        cells.Item(i).Value = rsfse.Fields("nomps").Value & " " & rsfse.Fields("prenomps").Value
        i = i + 1
        cells.Item(i).Value = Trim(videsinull(rsfse.Fields("SDES_NOMPATIENT"))) & " " & videsinull(rsfse.Fields("SDES_PRENOMPATIENT"))
        i = i + 1
        cells.Item(i).Value = NullDonneVide(rsfse.Fields("SDES_NOSECU"))
        i = i + 1
        ' A null date leaves the cell blank. A real date is displayed through the dd/MM/yyyy
        ' format set on column5.
        If IsDBNull(rsfse.Fields("SDES_DATFSE").Value) Then
            cells.Item(i).Value = ""
        Else
            cells.Item(i).Value = rsfse.Fields("SDES_DATFSE").Value
        End If
        i = i + 1

        ' OLE colour 0 is black, so the state cell's text colour is reset each time the row is
        ' filled.
        cells.Item(i).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(0)

        etat = ""

        Select Case rsfse.Fields("SDES_TYPE_FSE").Value
            Case "I"
                etat = "Non Séc."
            Case "S"
                etat = "Sans Vitale"
            Case "T"
                etat = "TLA"
            Case "E"
                etat = "Sécurisé"
            Case "D"
                etat = "Désync."
            Case "G"
                etat = "Dégradé"
            Case Else
                etat = "?"
        End Select

        ' TLA records get their own labels from SDES_ETAT_TLA and the load count. A cancelled TLA
        ' is reported before its load state is checked.
        If etat = "TLA" Then
            If rsfse.Fields("SDES_ANNULEE").Value Then
                cells.Item(i).Value = "TLA / Annulée"
            Else
                Select Case NullDonneZero(rsfse.Fields("SDES_ETAT_TLA"))
                    Case 0S
                        If NullDonneZero(rsfse.Fields("SDES_NB_CHARG_TLA")) = 0 Then
                            cells.Item(i).Value = "TLA / A Charger"
                        Else
                            cells.Item(i).Value = "TLA / A Recharger"
                        End If
                    Case 1S
                        If NullDonneZero(rsfse.Fields("SDES_NB_CHARG_TLA")) = 1 Then
                            cells.Item(i).Value = "TLA / Chargée"
                        Else
                            cells.Item(i).Value = "TLA / Rechargée"
                        End If
                    Case Else
                        cells.Item(i).Value = "TLA / To do"
                End Select
            End If
        Else
            ' The nested checks set a priority order in which the first true flag wins. The order
            ' is cancelled (manual handling first), then ARL received (accepted or refused), in
            ' transmission, transmission requested, signed, and finally not signed. Example:
            ' SDES_ARL True with SDES_ACCEPTEE False gives "Sécurisé / Refusée" whatever
            ' SDES_TRANSMISE holds.
            If rsfse.Fields("SDES_ANNULEE").Value Then
                If rsfse.Fields("SDES_TRAITEMAN").Value Then
                    cells.Item(i).Value = (etat & " / Traitée manuellement")
                Else
                    If rsfse.Fields("SDES_ATRAITERMAN").Value Then
                        cells.Item(i).Value = (etat & " / A traiter manuellement")
                    Else
                        cells.Item(i).Value = (etat & " / Annulée")
                    End If
                End If
            Else
                If rsfse.Fields("SDES_ARL").Value Then
                    If rsfse.Fields("SDES_ACCEPTEE").Value Then
                        cells.Item(i).Value = (etat & " / Transmise")
                    Else
                        cells.Item(i).Value = (etat & " / Refusée")
                    End If
                Else
                    If rsfse.Fields("SDES_TRANSMISE").Value Then
                        cells.Item(i).Value = (etat & " / Trans. en cours")
                    Else
                        If rsfse.Fields("SDES_TRANS_DEMANDEE").Value Then
                            cells.Item(i).Value = (etat & " / Trans. demandée")
                        Else
                            If rsfse.Fields("SDES_FSE_SIGNEE").Value Then
                                If rsfse.Fields("SDES_TYPE_FSE").Value = "D" Then
                                    cells.Item(i).Value = (etat & " / Pré-signée")
                                Else
                                    cells.Item(i).Value = (etat & " / Signée")
                                End If
                            Else
                                cells.Item(i).Value = (etat & " / Non signée")
                            End If
                        End If
                    End If
                End If
            End If
        End If
        i = i + 1

        'Montants donnés par les paiements des actes avec redistribution comptable (PS caisse)
        montantAMO = 0.0#
        montantNCAMO = 0.0#
        montantCOMP = 0.0#

        requeteSql = ""
        ' The payments are selected by the record's SDES_CODE. Every row has the same nofse, so
        ' the ORDER BY does not decide which row is read last.
        requeteSql = "select montanttotal, montantdu, typetierspayant from paiements where nofse=" & zerosinull(rsfse.Fields("SDES_CODE")) & " order by nofse"
        rs = bdd.OpenRecordset(requeteSql, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' EOF and BOF both true means no payment row exists, and all three amounts stay at 0.
        If rs.EOF And rs.BOF Then
            'Pas de paiement sur la FSE
        Else
            Do While Not rs.EOF

                ' Each payment row overwrites the amounts instead of adding to them. The values
                ' kept are the last row's montanttotal and the last CPAM and COMP montantdu
                ' values.
                montantAMO = rs.Fields("montanttotal").Value


                If videsinull(rs.Fields("typetierspayant")) = "CPAM" Then
                    montantNCAMO = rs.Fields("montantdu").Value
                End If
                If videsinull(rs.Fields("typetierspayant")) = "COMP" Then
                    montantCOMP = rs.Fields("montantdu").Value
                End If

                rs.MoveNext()
            Loop
        End If
        rs.Close()
        rs = Nothing

        ' With no payment total, the unsigned stored groups for this FSE are searched instead.
        If montantAMO = 0 Then
            'On regarde s'il y a un groupe avec un total remboursement dans le stockage
            Dim rsstock As DAO.Recordset = Nothing
            Try
                rsstock = bdd.OpenRecordset("select * from stockage_FSE where SFSE_CODE_STOCK = " & zerosinull(rsfse.Fields("SDES_CODE")) & " and SFSE_SIGNEE = false order by sfse_code", RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

                Dim buffer As New GroupeSV
                ' On an empty result MoveFirst raises an error. The Catch logs it as "no storage",
                ' as it does any failure to open the query, and montantAMO stays 0.
                rsstock.MoveFirst()

                Do While Not rsstock.EOF
                    buffer.Buffer = rsstock.Fields("SFSE_SSVBLOC").Value
                    ' Only the first group of type 1910 is used, and its element 1 is divided by
                    ' 100. Example: 2350 becomes 23.5, which is displayed as "23.50".
                    If buffer.TypeDeGroupe = 1910 Then
                        montantAMO = buffer(1) / 100
                        Exit Do
                    End If
                    rsstock.MoveNext()

                Loop
            Catch ex As Exception
                Log("pas de stockage pour la fse " & rsfse.Fields("SDES_CODE").Value)
            Finally
                ' rsstock is still Nothing if OpenRecordset itself failed, so it is closed only
                ' when it was actually opened.
                If rsstock IsNot Nothing Then rsstock.Close()
            End Try

        End If
        ' All three amounts are written with two decimals, including zeros, which appear as
        ' "0.00".
        cells.Item(i).Value = montantAMO.ToString("0.00")
        i = i + 1
        cells.Item(i).Value = montantNCAMO.ToString("0.00")
        i = i + 1
        cells.Item(i).Value = montantCOMP.ToString("0.00")
        i = i + 1
        cells.Item(i).Value = ""

        ' The Dest cell stays blank unless SDES_REGROUP_LOT has at least 16 characters. Otherwise
        ' it shows characters 12–13, characters 14–16 and the centre info, separated by "/".
        ' Example: "01", "123" and centre "456" give "01/123/456".
        If Not (Len(videsinull(rsfse.Fields("SDES_REGROUP_LOT"))) < 16) Then
            cells.Item(i).Value = Mid(rsfse.Fields("SDES_REGROUP_LOT").Value, 12, 2) & "/" & Mid(rsfse.Fields("SDES_REGROUP_LOT").Value, 14, 3) & "/" & videsinull(rsfse.Fields("SDES_CENTREINFO"))
        End If
        i = i + 1

        Return cells

    End Function


End Module
End Namespace
