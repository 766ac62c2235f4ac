' Checks one receipt (a rec_data row) against its payments (paiement_data) and its impaye_data
' rows, and rewrites whatever disagrees. It fixes placeholder deposit dates, franc/euro amounts on
' either side of 2002, and doctor and patient numbers on payments. It also resets the receipt's
' unpaid amount, its single remainder row (type_origine 2) and its single overpayment row
' (type_origine 3). The three recordsets are opened through the shared DAO helpers and walked by
' seeking on an index, then advancing until the key changes. Each correction adds a line to serr,
' which is logged through AjouteJournal; the function returns True only when the receipt exists
' and nothing had to change.
Option Compare Text

Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Math
Imports System.Data.SqlClient
Imports CtrlPmsi_Library
Imports CTRLLibrary
Imports GENLibrary
Imports dao
Imports Teleservices.BaseUtil

Partial Module BasCommun
    'Controle la cohérence montant recette, paiement, reliquat, trop perçu, montant facture, montant impayé
    Function CtrlRecetteImpayePaiement(ByVal NumRecette As Integer,
                                       ByRef dbPatient As DAO.Database,
                                       Optional ByRef serr As String = "") As Boolean
        Dim rsImpaye As DAO.Recordset = Nothing, _rsPaiement As DAO.Recordset = Nothing, rsRecette As DAO.Recordset = Nothing
        Dim i As Integer, j As Integer, k As Integer, total As Integer, maj As Boolean, montant As Integer, paiement As Integer
        Dim impaye As Integer, TrpPercu As Integer, NumReliquat As Integer, NumTrpPercu As Integer
        Dim conv As Boolean, convD As Boolean, ter As Boolean, ter2 As Boolean

        ' serr is cleared so that, at the end, an empty string means no correction and no error;
        ' the result stays False for the early exits below.
        serr = "" : CtrlRecetteImpayePaiement = False
        Try
        OuvertureTable(dbPatient, rsRecette, "rec_data")

        ' Receipts numbered 1 or lower, or equal to the number held in the table's sep_demo
        ' property, are skipped. Exit Function keeps the False result, the Finally block still
        ' closes rsRecette, and nothing is written to the journal.
        If NumRecette <= 1 Or NumRecette = rsRecette.Properties("sep_demo").Value Then Exit Function
        If Not SelEnrTb(NumRecette, rsRecette) Then
            serr &= "La recette n° " & NumRecette & " n'existe pas" & CrLf
        Else
            ' conv is True when the receipt itself is dated 2002 or later. The later steps use it
            ' to decide which side of the franc/euro switch the receipt amount belongs to,
            ' converting with ConvFrancEuro and ConvEuroFranc.
            conv = Year(rsRecette.Fields("date").Value) >= 2002

            OuvertureTable(dbPatient, rsImpaye, "impaye_data")
            OuvertureTable(dbPatient, _rsPaiement, "paiement_data")

            ter = False
            ' Seek finds the first payment of this receipt through the num_recette index; the loop
            ' then moves forward and stops as soon as num_recette changes, a pattern repeated in
            ' every scan below. This first pass only detects whether any payment uses mode 2 or 5,
            ' which gates the repair block that follows.
            IndexEnr(_rsPaiement, "num_recette")
            SeekEnr(_rsPaiement, "=", NumRecette)
            Do While Not (_rsPaiement.EOF Or _rsPaiement.NoMatch)
                If _rsPaiement.Fields("num_recette").Value <> NumRecette Then Exit Do
                If _rsPaiement.Fields("mode").Value = 5 Or _rsPaiement.Fields("mode").Value = 2 Then ter = True
                _rsPaiement.MoveNext()
            Loop

            If ter Then
                IndexEnr(rsImpaye, "num_recette")
                SeekEnr(rsImpaye, "=", NumRecette)
                Do While Not (rsImpaye.NoMatch Or rsImpaye.EOF)
                    If rsImpaye.Fields("num_recette").Value <> NumRecette Then Exit Do
                    If rsImpaye.Fields("type_origine").Value = 1 And
                        rsImpaye.Fields("num_patient").Value <> rsRecette.Fields("num_patient").Value Then
                    End If
                    rsImpaye.MoveNext()
                Loop
                ' total and paiement are two candidate sums of the same payments. Mode 2 is
                ' converted in total and kept raw in paiement, mode 5 the reverse, and all other
                ' modes enter both unchanged. For mode-2 payments A and B and a mode-3 payment C,
                ' total = ConvFrancEuro(A)+ConvFrancEuro(B)+C and paiement = A+B+C.
                total = 0
                paiement = 0
                montant = 0
                ter = False
                ter2 = False
                IndexEnr(_rsPaiement, "num_recette")
                SeekEnr(_rsPaiement, "=", NumRecette)
                Do While Not (_rsPaiement.EOF Or _rsPaiement.NoMatch)
                    If _rsPaiement.Fields("num_recette").Value <> NumRecette Then Exit Do
                    If _rsPaiement.Fields("mode").Value = 2 Then
                        ter = True
                        total += ConvFrancEuro(_rsPaiement.Fields("montant").Value)
                        paiement += _rsPaiement.Fields("montant").Value
                    ElseIf _rsPaiement.Fields("mode").Value = 5 Then
                        ter2 = True
                        total += _rsPaiement.Fields("montant").Value
                        paiement += ConvFrancEuro(_rsPaiement.Fields("montant").Value)
                    Else
                        total += _rsPaiement.Fields("montant").Value
                        paiement += _rsPaiement.Fields("montant").Value
                    End If

                    ' A deposit date of 01/01/1900 is replaced by the receipt date, and if that
                    ' date is 2002 or later the stored amount is converted too. The sums above
                    ' were already taken from the amount read before this change.
                    If _rsPaiement.Fields("date_depot").Value = CDate("01/01/1900") Then
                        serr &= "Correction date depot " & rsRecette.Fields("date").Value & " dans paiement n° " & _rsPaiement.Fields("num").Value & CrLf
                        EditEnr(_rsPaiement)
                        _rsPaiement.Fields("date_depot").Value = rsRecette.Fields("date").Value
                        If _rsPaiement.Fields("date_depot").Value >= CDate("01/01/2002") Then _
                            _rsPaiement.Fields("montant").Value = ConvFrancEuro(_rsPaiement.Fields("montant").Value)
                        UpdateEnr(_rsPaiement)
                    End If
                    _rsPaiement.MoveNext()
                Loop

                ' When the sum with mode-2 amounts converted lies within 10 of the receipt amount,
                ' mode-2 payments deposited after the receipt date are converted in place.
                If ter And Abs(total - rsRecette.Fields("montant").Value) < 10 Then
                    IndexEnr(_rsPaiement, "num_recette")
                    SeekEnr(_rsPaiement, "=", NumRecette)
                    Do While Not (_rsPaiement.EOF Or _rsPaiement.NoMatch)
                        If _rsPaiement.Fields("num_recette").Value <> NumRecette Then Exit Do
                        If _rsPaiement.Fields("mode").Value = 2 And
                            _rsPaiement.Fields("date_depot").Value > rsRecette.Fields("date").Value Then
                            serr &= "Conversion montant dans paiement n° " & _rsPaiement.Fields("num").Value & CrLf
                            EditEnr(_rsPaiement)
                            _rsPaiement.Fields("montant").Value = ConvFrancEuro(_rsPaiement.Fields("montant").Value)
                            UpdateEnr(_rsPaiement)
                        End If
                        _rsPaiement.MoveNext()
                    Loop
                End If

                ' Same rule for mode 5, tested against the sum in which mode-5 amounts were
                ' converted.
                If ter2 And Abs(paiement - rsRecette.Fields("montant").Value) < 10 Then
                    IndexEnr(_rsPaiement, "num_recette")
                    SeekEnr(_rsPaiement, "=", NumRecette)
                    Do While Not (_rsPaiement.EOF Or _rsPaiement.NoMatch)
                        If _rsPaiement.Fields("num_recette").Value <> NumRecette Then Exit Do
                        If _rsPaiement.Fields("mode").Value = 5 And
                            _rsPaiement.Fields("date_depot").Value > rsRecette.Fields("date").Value Then
                            serr &= "Conversion montant dans paiement n° " & _rsPaiement.Fields("num").Value & CrLf
                            EditEnr(_rsPaiement)
                            _rsPaiement.Fields("montant").Value = ConvFrancEuro(_rsPaiement.Fields("montant").Value)
                            UpdateEnr(_rsPaiement)
                        End If
                        _rsPaiement.MoveNext()
                    Loop
                End If
            End If

            ' For a receipt dated 2002 or later, type_origine 1 rows are summed into impaye, and
            ' ter is set when any of them is dated before 2002. If the receipt amount is then
            ' within 10 of that unconverted sum, it is replaced by ConvFrancEuro(impaye). Type 2
            ' rows are summed into total.
            If conv Then
                total = 0
                impaye = 0
                ter = False
                IndexEnr(rsImpaye, "num_recette")
                SeekEnr(rsImpaye, "=", NumRecette)
                Do While Not (rsImpaye.NoMatch Or rsImpaye.EOF)
                    If rsImpaye.Fields("num_recette").Value <> NumRecette Then Exit Do
                    If rsImpaye.Fields("type_origine").Value = 1 Then
                        If rsImpaye.Fields("date").Value < CDate("01/01/2002") Then ter = True
                        impaye += rsImpaye.Fields("montant").Value
                    ElseIf rsImpaye.Fields("type_origine").Value = 2 Then
                        total += rsImpaye.Fields("montant").Value
                    End If
                    rsImpaye.MoveNext()
                Loop
                If ter AndAlso Abs(rsRecette.Fields("montant").Value - impaye) < 10 Then
                    serr &= "Conversion montant dans recette n° " & rsRecette.Fields("num").Value & CrLf
                    EditEnr(rsRecette, NumRecette)
                    rsRecette.Fields("montant").Value = ConvFrancEuro(impaye)
                    UpdateEnr(rsRecette)
                End If
            End If

            ' Despite its name, impaye now adds up the payments in the receipt's unit: a payment
            ' whose deposit year falls on the other side of 2002 from the receipt is converted
            ' first. paiement keeps the raw stored sum, and both are compared with the receipt
            ' amount further down.
            impaye = 0 : paiement = 0
            IndexEnr(_rsPaiement, "num_recette")
            SeekEnr(_rsPaiement, "=", NumRecette)
            Do While Not (_rsPaiement.EOF Or _rsPaiement.NoMatch)
                If _rsPaiement.Fields("num_recette").Value <> NumRecette Then Exit Do
                montant = _rsPaiement.Fields("montant").Value
                convD = Year(_rsPaiement.Fields("date_depot").Value) >= 2002
                If conv <> convD Then
                    If conv Then
                        montant = ConvFrancEuro(montant)
                    Else
                        ' After converting back with ConvEuroFranc, a last digit of 9 or 1 is
                        ' moved to the nearest ten: 1999 becomes 2000 and 2001 becomes 2000, while
                        ' other last digits are kept.
                        montant = ConvEuroFranc(montant)
                        If (montant Mod 10) = 9 Then montant += 1
                        If (montant Mod 10) = 1 Then montant -= 1
                    End If
                End If
                impaye += montant
                paiement += _rsPaiement.Fields("montant").Value

                ' Payments are aligned with the receipt's doctor and patient numbers; these
                ' updates do not change the sums.
                If _rsPaiement.Fields("num_medecin").Value <> rsRecette.Fields("num_medecin").Value Then
                    serr &= "correction n° medecin dans paiement n° " & _rsPaiement.Fields("num").Value & CrLf
                    EditEnr(_rsPaiement)
                    _rsPaiement.Fields("num_medecin").Value = rsRecette.Fields("num_medecin").Value
                    UpdateEnr(_rsPaiement)
                End If

                If _rsPaiement.Fields("num_patient").Value <> rsRecette.Fields("num_patient").Value Then
                    serr &= "correction n° patient dans paiement n° " & _rsPaiement.Fields("num").Value & CrLf
                    EditEnr(_rsPaiement)
                    _rsPaiement.Fields("num_patient").Value = rsRecette.Fields("num_patient").Value
                    UpdateEnr(_rsPaiement)
                End If
                _rsPaiement.MoveNext()
            Loop

            ' Sums this receipt's impaye rows into total, converting rows dated before 2002 when
            ' the receipt is dated 2002 or later.
            total = 0
            IndexEnr(rsImpaye, "num_recette")
            SeekEnr(rsImpaye, "=", NumRecette)
            Do While Not (rsImpaye.EOF Or rsImpaye.NoMatch)
                If rsImpaye.Fields("num_recette").Value <> NumRecette Then Exit Do
                montant = rsImpaye.Fields("montant").Value
                If conv And Year(rsImpaye.Fields("date").Value) < 2002 Then
                    montant = ConvFrancEuro(montant)
                End If
                total += montant
                rsImpaye.MoveNext()
            Loop

            ' A gap below 10 between the receipt amount and the normalized payment sum counts as
            ' equal, so the receipt is treated as fully paid. For montant 1000 and impaye 995,
            ' impaye becomes 1000, giving no remainder and no overpayment.
            If Abs(rsRecette.Fields("montant").Value - impaye) < 10 Then
                impaye = rsRecette.Fields("montant").Value
            Else
                ' Here the receipt is from before 2002 and the normalized and raw sums differ,
                ' which only happens through payments deposited in 2002 or later. If the raw sum
                ' is within 10 of the receipt, those later payments are converted in place with
                ' ConvFrancEuro, and impaye is rebuilt as the raw sum read before conversion.
                If Not conv And impaye <> paiement Then
                    If Abs(rsRecette.Fields("montant").Value - paiement) < 10 Then
                        impaye = 0
                        IndexEnr(_rsPaiement, "num_recette")
                        SeekEnr(_rsPaiement, "=", NumRecette)
                        Do While Not (_rsPaiement.EOF Or _rsPaiement.NoMatch)
                            If _rsPaiement.Fields("num_recette").Value <> NumRecette Then Exit Do
                            montant = _rsPaiement.Fields("montant").Value
                            impaye += montant
                            convD = Year(_rsPaiement.Fields("date_depot").Value) >= 2002

                            If convD Then
                                serr &= "Conversion montant dans paiement n° " & _rsPaiement.Fields("num").Value & CrLf
                                montant = ConvFrancEuro(montant)
                                EditEnr(_rsPaiement)
                                _rsPaiement.Fields("montant").Value = montant
                                UpdateEnr(_rsPaiement)
                            End If
                            _rsPaiement.MoveNext()
                        Loop
                    End If
                ElseIf conv Then
                    If Abs(rsRecette.Fields("montant").Value - ConvFrancEuro(impaye)) < 10 Then
                        impaye = 0
                        IndexEnr(_rsPaiement, "num_recette")
                        SeekEnr(_rsPaiement, "=", NumRecette)
                        Do While Not (_rsPaiement.EOF Or _rsPaiement.NoMatch)
                            If _rsPaiement.Fields("num_recette").Value <> NumRecette Then Exit Do
                            montant = _rsPaiement.Fields("montant").Value
                            montant = ConvFrancEuro(montant)
                            serr &= "Conversion montant dans paiement n° " & _rsPaiement.Fields("num").Value & CrLf
                            EditEnr(_rsPaiement)
                            _rsPaiement.Fields("montant").Value = montant
                            UpdateEnr(_rsPaiement)
                            impaye += montant
                            _rsPaiement.MoveNext()
                        Loop
                    End If
                End If
            End If

            ' The receipt's impaye field must equal its amount minus the payment sum worked out
            ' above, and it is rewritten whenever it differs. A fully paid receipt ends with 0 and
            ' an overpaid one with a negative value.
            If rsRecette.Fields("impaye").Value <> rsRecette.Fields("montant").Value - impaye Then
                serr &= "Modification du montant impaye de la facture de la recette" & NumRecette & CrLf
                EditEnr(rsRecette, NumRecette)
                rsRecette.Fields("impaye").Value = rsRecette.Fields("montant").Value - impaye
                UpdateEnr(rsRecette)
            End If

            ' Splits the difference into a positive remainder or a negative overpayment, with at
            ' most one of them nonzero. For montant 1000 and payments 1200, NumReliquat = 0 and
            ' TrpPercu = -200; for payments 700, NumReliquat = 300 and TrpPercu = 0.
            If rsRecette.Fields("montant").Value > impaye Then
                NumReliquat = rsRecette.Fields("montant").Value - impaye : TrpPercu = 0
            ElseIf rsRecette.Fields("montant").Value < impaye Then
                NumReliquat = 0 : TrpPercu = rsRecette.Fields("montant").Value - impaye
            Else
                NumReliquat = 0 : TrpPercu = 0
            End If

            ' Finds the remainder row through the composite index on type_origine 2 and the
            ' receipt number. With no remainder due, an existing row is deleted; with a remainder
            ' and no row, one is created with num_recette 0. Otherwise the first row found is
            ' realigned with the receipt and its amount updated if it differs. NumTrpPercu holds
            ' the num of the row kept and stays 0 when none is.
            IndexEnr(rsImpaye, "type_origine-num_origine")
            SeekEnr(rsImpaye, "=", 2, rsRecette.Fields("num").Value)
            NumTrpPercu = 0
            If NumReliquat = 0 And Not NoMatch(rsImpaye) Then
                serr &= "Le reliquat n° " & rsImpaye.Fields("num").Value & " de la recette n° " &
                        NumRecette & " est effacé" & CrLf
                DeleteEnr(rsImpaye)

            ElseIf NumReliquat > 0 And NoMatch(rsImpaye) Then
                AddNewEnr(rsImpaye)
                rsImpaye.Fields("num_medecin").Value = rsRecette.Fields("num_medecin").Value
                rsImpaye.Fields("num_patient").Value = rsRecette.Fields("num_patient").Value
                rsImpaye.Fields("date").Value = rsRecette.Fields("date").Value
                rsImpaye.Fields("type_origine").Value = 2
                rsImpaye.Fields("num_origine").Value = rsRecette.Fields("num").Value
                rsImpaye.Fields("num_recette").Value = 0
                rsImpaye.Fields("montant").Value = NumReliquat
                UpdateEnr(rsImpaye)
                ' num is read back from rsImpaye after the update and becomes the row spared by
                ' the duplicate sweep below.
                NumTrpPercu = rsImpaye.Fields("num").Value
                serr &= "Le reliquat n° " & rsImpaye.Fields("num").Value & " de la recette n° " &
                        NumRecette & " est ajouté" & CrLf
            ElseIf NumReliquat > 0 Then
                EditEnr(rsImpaye)
                rsImpaye.Fields("num_medecin").Value = rsRecette.Fields("num_medecin").Value
                rsImpaye.Fields("num_patient").Value = rsRecette.Fields("num_patient").Value
                rsImpaye.Fields("date").Value = rsRecette.Fields("date").Value
                rsImpaye.Fields("type_origine").Value = 2
                rsImpaye.Fields("num_origine").Value = rsRecette.Fields("num").Value
                UpdateEnr(rsImpaye)
                NumTrpPercu = rsImpaye.Fields("num").Value
                If rsImpaye.Fields("montant").Value <> NumReliquat Then
                    serr &= "Le reliquat n° " & rsImpaye.Fields("num").Value & " de la recette n° " &
                            NumRecette & " est modifié" & CrLf
                    EditEnr(rsImpaye)
                    rsImpaye.Fields("montant").Value = NumReliquat
                    UpdateEnr(rsImpaye)
                    NumTrpPercu = rsImpaye.Fields("num").Value
                End If

            End If

            ' Deletes every further type 2 row for this receipt whose num is not NumTrpPercu, so
            ' at most one remainder row survives. When no remainder is due, NumTrpPercu is 0 and
            ' any leftover rows are removed as well; the scan ends when either key part changes.
            IndexEnr(rsImpaye, "type_origine-num_origine")
            SeekEnr(rsImpaye, "=", 2, rsRecette.Fields("num").Value)
            Do While Not (rsImpaye.EOF Or rsImpaye.NoMatch)
                If rsImpaye.Fields("num_origine").Value <> rsRecette.Fields("num").Value Or
                    rsImpaye.Fields("type_origine").Value <> 2 Then Exit Do
                If rsImpaye.Fields("num").Value <> NumTrpPercu Then
                    serr &= "Le reliquat n° " & rsImpaye.Fields("num").Value & " de la recette n° " &
                            NumRecette & " est en double, il est effacé" & CrLf
                    DeleteEnr(rsImpaye)
                End If
                rsImpaye.MoveNext()
            Loop

            ' Same steps for the overpayment row, type_origine 3, whose amount is stored as the
            ' negative TrpPercu; a zero TrpPercu deletes the existing row.
            IndexEnr(rsImpaye, "type_origine-num_origine")
            SeekEnr(rsImpaye, "=", 3, rsRecette.Fields("num").Value)
            NumTrpPercu = 0
            If TrpPercu = 0 And Not NoMatch(rsImpaye) Then
                serr &= "Le trop perçu n° " & rsImpaye.Fields("num").Value & " de la recette n° " &
                NumRecette & " est effacé" & CrLf
                DeleteEnr(rsImpaye)

            ElseIf TrpPercu < 0 And NoMatch(rsImpaye) Then
                AddNewEnr(rsImpaye)
                rsImpaye.Fields("num_medecin").Value = rsRecette.Fields("num_medecin").Value
                rsImpaye.Fields("num_patient").Value = rsRecette.Fields("num_patient").Value
                rsImpaye.Fields("date").Value = rsRecette.Fields("date").Value
                rsImpaye.Fields("type_origine").Value = 3
                rsImpaye.Fields("num_origine").Value = rsRecette.Fields("num").Value
                rsImpaye.Fields("num_recette").Value = 0
                rsImpaye.Fields("montant").Value = TrpPercu
                UpdateEnr(rsImpaye)
                NumTrpPercu = rsImpaye.Fields("num").Value
                serr &= "Le trop perçu n° " & rsImpaye.Fields("num").Value & " de la recette n° " &
                NumRecette & " est ajouté" & CrLf

            ElseIf TrpPercu < 0 Then
                EditEnr(rsImpaye)
                rsImpaye.Fields("num_medecin").Value = rsRecette.Fields("num_medecin").Value
                rsImpaye.Fields("num_patient").Value = rsRecette.Fields("num_patient").Value
                rsImpaye.Fields("date").Value = rsRecette.Fields("date").Value
                rsImpaye.Fields("type_origine").Value = 3
                rsImpaye.Fields("num_origine").Value = rsRecette.Fields("num").Value
                UpdateEnr(rsImpaye)
                NumTrpPercu = rsImpaye.Fields("num").Value
                If rsImpaye.Fields("montant").Value <> TrpPercu Then
                    serr &= "Le trop perçu n° " & rsImpaye.Fields("num").Value & " de la recette n° " &
                            NumRecette & " est modifié" & CrLf
                    EditEnr(rsImpaye)
                    rsImpaye.Fields("montant").Value = TrpPercu
                    UpdateEnr(rsImpaye)
                    NumTrpPercu = rsImpaye.Fields("num").Value
                End If
            End If

            ' Duplicate sweep for type 3 rows, keeping only the row numbered NumTrpPercu.
            IndexEnr(rsImpaye, "type_origine-num_origine")
            SeekEnr(rsImpaye, "=", 3, rsRecette.Fields("num").Value)
            Do While Not (rsImpaye.EOF Or rsImpaye.NoMatch)
                If rsImpaye.Fields("num_origine").Value <> rsRecette.Fields("num").Value Or
                    rsImpaye.Fields("type_origine").Value <> 3 Then Exit Do
                If rsImpaye.Fields("num").Value <> NumTrpPercu Then
                    serr &= "Le trop perçu n° " & rsImpaye.Fields("num").Value & " de la recette n° " &
                            NumRecette & " est en double, il est effacé" & CrLf
                    DeleteEnr(rsImpaye)
                End If
                rsImpaye.MoveNext()
            Loop
            ' The recordsets are closed and set to Nothing here so that the Finally block, which
            ' tests for Nothing, does not close them a second time.
            rsRecette.Close() : rsRecette = Nothing
            rsImpaye.Close() : rsImpaye = Nothing
            _rsPaiement.Close() : _rsPaiement = Nothing
        End If
        Finally
            ' Finally closes whatever is still open after an early Exit Function or an exception;
            ' with no Catch, the exception then reaches the caller.
            If rsRecette IsNot Nothing Then rsRecette.Close() : rsRecette = Nothing
            If rsImpaye IsNot Nothing Then rsImpaye.Close() : rsImpaye = Nothing
            If _rsPaiement IsNot Nothing Then _rsPaiement.Close() : _rsPaiement = Nothing
        End Try

        ' True only when no message was produced. Any message, including the one for a missing
        ' receipt, is written to the journal.
        CtrlRecetteImpayePaiement = serr = ""
        If serr <> "" Then AjouteJournal(serr)
    End Function
End Module
