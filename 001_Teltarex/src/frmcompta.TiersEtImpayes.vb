' Builds the accounting reports for the doctors selected in lmedecin. The Sub helpers cover a
' day's unpaid and overpaid invoices, unchecked third-party payments, fees by payment mode and
' acts. They append fixed-width text to t and add to counters and totals passed ByRef, so a caller
' can accumulate over several days and doctors. Tables are walked by seeking a composite index and
' then reading forward until the key changes. Unless flg_demo is set, records whose Num is not
' above the table's sep_demo property are skipped. Each report button starts with
' debut_bouton_click, writes to TexteRTF with AjoutRtfSansK, and ends with debut_rtf and
' fin_bouton_click.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices.BaseUtil
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmcompta
    Inherits System.Windows.Forms.Form

    ' En-tête des éditions : les médecins sélectionnés et la date d'édition.
    Private Function entete() As String
        Dim i As Integer
        Dim tb As DAO.Recordset = Nothing
        entete = ""
        OuvertureTableClone(tb, tbMedecin)
        For i = 0 To lmedecin.Items.Count - 1
            If lmedecin.GetSelected(i) Then
                ' Only doctors that SelEnrTb finds are named; a selected doctor it cannot find
                ' leaves no line in the header.
                If SelEnrTb(VB6.GetItemData(lmedecin, i), tb, IdErreurSelEnrTbEnr0, "") Then
                    entete = entete & "Docteur " & Reduc(tb.Fields("nom").Value, 0) & " " & Reduc(tb.Fields("prenom").Value, 0) & CrLf
                End If
            End If
        Next
        tb.Close()
        ' The header ends with the date line and a blank line, so the report body starts after two
        ' CrLf.
        entete = entete & "Edition du " & sDateJour & CrLf & CrLf
    End Function

    ' Fin d'une édition : la liste est prête, les boutons reprennent l'état de la sélection.
    Private Sub fin_bouton_click()
        ' Le pointage n'est en attente que tant que sa liste est à l'écran.
        If Not Liste.Visible Then Flg_tiers = False
        maj_boutons()
    End Sub

    ' Texte enregistré (RTF ou texte simple) mis dans la zone d'édition.
    Private Sub lec_texteRTF(ByVal s As Object, ByRef c As System.Windows.Forms.RichTextBox)
        Dim t As String = Reduc(s, 0)
        ' Only text beginning with "{\rtf" is given to the Rtf property, which rejects invalid
        ' RTF; any other text is shown as plain text.
        If Strings.Left(t, 5) = "{\rtf" Then
            c.Rtf = t
        Else
            c.Text = t
        End If
    End Sub

    ' Impayés du jour d'un médecin (factures de consultation non réglées) : un montant positif va
    ' dans la colonne des impayés, un négatif dans celle des trop perçus.
    Sub cimpaye(ByRef t As String, ByRef nb1 As Integer, ByRef total_trop As Integer, ByRef total_impaye As Integer, ByVal tdatex As String, ByVal n_medecin As Integer, ByVal impaye As DAO.Recordset)
        IndexEnr(impaye, "num_medecin-date-num_recette")
        ' The seek key ends with num_recette 0, so only invoices not yet linked to a receipt are
        ' read. The loop stops at the first record whose date, doctor or num_recette differs.
        SeekEnr(impaye, "=", n_medecin, CDate(tdatex), 0, Nothing, Nothing)
        Do While Not impaye.EOF And Not impaye.NoMatch
            If impaye.Fields("date").Value <> CDate(tdatex) Or impaye.Fields("num_medecin").Value <> n_medecin Or impaye.Fields("num_recette").Value <> 0 Then Exit Do
            ' Zero amounts and invoices whose type_origine is not 1 are skipped.
            If impaye.Fields("montant").Value <> 0 And impaye.Fields("type_origine").Value = 1 And (flg_demo Or impaye.Fields("Num").Value > impaye.Properties("sep_demo").Value) Then
                SelEnrTb(impaye.Fields("num_patient").Value, tbPatient, IdErreurSelEnrTbMessageEtEnr0, "")
                t = t & " " & ChaineCadreGauche(tdatex, 12, " ", 0, 0) & ChaineCadreGauche(decode_fisc(tbPatient.Fields("nom").Value) & "  " & decode_fisc(tbPatient.Fields("prenom").Value), 40, ".", 0, 0)
                ' A negative amount is added, still negative, to total_trop, but its absolute
                ' value is printed in the second column after 12 spaces. For example, -1500
                ' subtracts 1500 from total_trop and prints 1500; +1500 is printed in the first
                ' column and padded by 12 spaces after it.
                If impaye.Fields("montant").Value < 0 Then
                    total_trop = total_trop + impaye.Fields("montant").Value
                    t = t & Space(12) & PrixCadreDroite(Math.Abs(impaye.Fields("montant").Value), 10, 0, 0, CDate(tdate.Item(1).Text), Nothing)
                Else
                    total_impaye = total_impaye + impaye.Fields("montant").Value
                    t = t & PrixCadreDroite(impaye.Fields("montant").Value, 10, 0, 0, CDate(tdate.Item(1).Text), Nothing) & Space(12)
                End If
                t = t & CrLf
                nb1 = nb1 + 1
            End If
            impaye.MoveNext()
        Loop
    End Sub

    ' Tiers payants (modes 2 et 5) non pointés des recettes du jour d'un médecin, ceux des
    ' consultations facturées en FSE quand FlgFse, ceux des feuilles papier sinon. rs est une copie
    ' de la table des consultations ; nontrouve passe à faux quand une consultation manque.
    Sub tiers(ByRef t As String, ByRef total As Integer, ByRef nb1 As Integer, ByRef nontrouve As Boolean, ByVal n_medecin As Integer, ByVal tdatex As String, ByVal FlgFse As Boolean, ByVal impaye As DAO.Recordset, ByVal rs As DAO.Recordset)
        Dim tp As DAO.Recordset = Nothing
        Dim fse As Boolean
        Dim qd As DAO.QueryDef
        Dim facture As DAO.Recordset
        OuvertureTableClone(tp, paiement)
        IndexEnr(tp, "num_recette")
        IndexEnr(recette, "num_medecin-date-num")
        ' Seeking ">=" with receipt number 1 lands on the doctor's first receipt of that day; the
        ' loop ends when the date or doctor changes.
        SeekEnr(recette, ">=", n_medecin, CDate(tdatex), 1, Nothing, Nothing)
        Do While Not recette.EOF And Not recette.NoMatch
            If recette.Fields("date").Value <> CDate(tdatex) Or recette.Fields("num_medecin").Value <> n_medecin Then Exit Do
            If flg_demo Or recette.Fields("Num").Value > recette.Properties("sep_demo").Value Then
                ' La consultation réglée par la recette : la facture qui porte ce numéro de recette.
                fse = False
                ' A receipt with no type_origine 1 invoice keeps fse False, so it is counted with
                ' the paper forms.
                qd = db_pat.CreateQueryDef("", "PARAMETERS pRecette Long; SELECT num_origine FROM impaye_data WHERE num_recette = pRecette AND type_origine = 1")
                qd.Parameters("pRecette").Value = recette.Fields("Num").Value
                facture = qd.OpenRecordset()
                If Not facture.EOF Then
                    If SelEnrTb(facture.Fields("num_origine").Value, rs, IdErreurSelEnrTbEnr0, "") Then
                        fse = Reduc(rs.Fields("fse_signe").Value, 0) <> ""
                    Else
                        ' nontrouve is only ever set to False here, when the invoice's num_origine
                        ' is not found in rs; callers must set it before the call.
                        nontrouve = False
                    End If
                End If
                facture.Close()
                ' The receipt's payments are contiguous in the num_recette index, so the loop
                ' stops at the first payment of another receipt.
                SeekEnr(tp, "=", recette.Fields("Num").Value, Nothing, Nothing, Nothing, Nothing)
                Do While Not tp.EOF And Not tp.NoMatch
                    If tp.Fields("num_recette").Value <> recette.Fields("Num").Value Then Exit Do
                    ' Only unchecked payments in mode 2 or 5 whose FSE status equals FlgFse are
                    ' listed, so one call with True and one with False split the receipts without
                    ' overlap.
                    If (tp.Fields("mode").Value = 2 Or tp.Fields("mode").Value = 5) And tp.Fields("paye").Value = False And fse = FlgFse Then
                        ' decomp is given the payment's s field before s(4) or s(5) is printed,
                        ' depending on the mode.
                        decomp(CStr(tp.Fields("s").Value))
                        SelEnrTb(tp.Fields("num_patient").Value, tbPatient, IdErreurSelEnrTbMessageEtEnr0, "")
                        t = t & " " & ChaineCadreGauche(tdatex, 12, " ", 0, 0) & ChaineCadreGauche(decode_fisc(tbPatient.Fields("nom").Value) & "  " & decode_fisc(tbPatient.Fields("prenom").Value), 33, ".", 0, 0)
                        t = t & ChaineCadreGauche(IIf(tp.Fields("mode").Value = 2, s(4), s(5)), 12, " ", 0, 0)
                        t = t & PrixCadreDroite(tp.Fields("montant").Value, 10, 0, 0, CDate(tdate.Item(1).Text), Nothing) & CrLf
                        total = total + tp.Fields("montant").Value
                        nb1 = nb1 + 1
                    End If
                    tp.MoveNext()
                Loop
            End If
            recette.MoveNext()
        Loop
        tp.Close()
    End Sub

    ' Honoraires encaissés le jour ddate par un médecin : espèces (1), chèques (3), carte (4), et
    ' tiers payants sécu (8) et mutuelle (9) pointés ce jour-là ; le total va en 6. La ligne du
    ' jour va dans t, les cumuls dans tab, nb (nombre de paiements) et acquitement (par semaine).
    Sub honoraire(ByRef ligne_jour As String, ByRef t As String, ByRef nbj As Short, ByRef nb() As Integer, ByRef tab() As Integer, ByRef acquitement(,) As Integer, ByVal ddate As Date, ByVal n_medecin As Integer)
        Dim tt(9) As Integer
        Dim n As Integer
        Dim col As Short
        Dim i As Short
        Dim ch As String
        ' The week is counted with Monday as first day and a first week that has at least four
        ' days, so it runs from 1 to 53. acquitement's second dimension must reach 53.
        Dim semaine As Short = DatePart(DateInterval.WeekOfYear, ddate, FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays)

        IndexEnr(paiement, "num_medecin-date_depot-num")
        ' Payments are grouped by deposit date (date_depot), not by receipt date.
        SeekEnr(paiement, ">=", n_medecin, ddate, 1, Nothing, Nothing)
        Do While Not paiement.EOF And Not paiement.NoMatch
            If paiement.Fields("date_depot").Value <> ddate Or paiement.Fields("num_medecin").Value <> n_medecin Then Exit Do
            If flg_demo Or paiement.Fields("Num").Value > paiement.Properties("sep_demo").Value Then
                col = 0
                ' Column map: modes 1, 3 and 4 keep their number, a checked mode 5 goes to 8 and a
                ' checked mode 2 goes to 9. Anything else stays at 0 and is ignored. For example,
                ' cash 2000 plus a checked mode 2 of 500 gives tt(1)=2000, tt(9)=500 and
                ' tt(6)=2500.
                Select Case paiement.Fields("mode").Value
                    Case 1, 3, 4 : col = paiement.Fields("mode").Value
                    Case 5 : If paiement.Fields("paye").Value Then col = 8
                    Case 2 : If paiement.Fields("paye").Value Then col = 9
                End Select
                If col > 0 Then
                    tt(col) = tt(col) + paiement.Fields("montant").Value
                    tt(6) = tt(6) + paiement.Fields("montant").Value
                    nb(col) = nb(col) + 1
                    acquitement(col, semaine) = acquitement(col, semaine) + paiement.Fields("montant").Value
                    n = n + 1
                End If
            End If
            paiement.MoveNext()
        Loop

        ' A day with no counted payment writes no line and does not increase nbj.
        If n > 0 Then
            nbj = nbj + 1
            ch = VB6.Format(ddate, "d/mm/yy")
            ' The date is right-aligned in 9 characters.
            t = t & Space(9 - Len(ch)) & ch
            ' Columns are printed in the order 1, 3, 4, 8, 9, then the total 6, which is 15 wide
            ' instead of 13.
            For Each i In New Short() {1, 3, 4, 8, 9, 6}
                If i = 6 Then
                    ch = PrixCadreDroite(tt(i), 15, 0, 0, CDate(tdate(1).Text), Nothing)
                Else
                    ch = PrixCadreDroite(tt(i), 13, 0, 0, CDate(tdate(1).Text), Nothing)
                End If
                ' The last two characters of each formatted amount are cut before it is appended,
                ' so the columns are 11 and 13 characters wide.
                t = t & Strings.Left(ch, Len(ch) - 2)
                ' tab keeps running totals per column across calls, while tt holds only this day.
                tab(i) = tab(i) + tt(i)
            Next
            t = t & CrLf
        End If
    End Sub

    ' Actes du jour d'un médecin : les consultations facturées (factures d'origine consultation),
    ' avec leur cotation et leur montant ; les impayés sont marqués d'une étoile.
    Sub consult_journaliere(ByRef t As String, ByRef nbactes As Short, ByVal n_medecin As Integer, ByVal jour As Object, ByVal marge As String, ByVal impaye As DAO.Recordset, ByRef nbj As Short, ByRef total As Integer)
        Dim tb As DAO.Recordset = Nothing
        ' nbactes restarts at 0 on every call, but nbj and total keep accumulating across calls.
        nbactes = 0
        OuvertureTableClone(tb, impaye)
        IndexEnr(tb, "num_medecin-date-num_recette")
        ' Starting at num_recette 0 with ">=" covers every invoice of the day, settled or not.
        SeekEnr(tb, ">=", n_medecin, CDate(jour), 0, Nothing, Nothing)
        Do While Not tb.EOF And Not tb.NoMatch
            If tb.Fields("date").Value <> CDate(jour) Or tb.Fields("num_medecin").Value <> n_medecin Then Exit Do
            If tb.Fields("type_origine").Value = 1 And (flg_demo Or tb.Fields("Num").Value > tb.Properties("sep_demo").Value) Then
                ' An invoice whose consultation is not found is skipped entirely: it is not
                ' printed, not counted and not totalled.
                If SelEnrTb(tb.Fields("num_origine").Value, consult, IdErreurSelEnrTbEnr0, "") Then
                    ' The day heading is written just before the first act, so days without acts
                    ' print nothing and nbj counts only days with acts.
                    If nbactes = 0 Then
                        SelEnrTb(n_medecin, tbMedecin, IdErreurSelEnrTbMessageEtEnr0, "")
                        t = t & CrLf & "Actes du " & VB6.Format(CDate(jour), "dddd d mmmm yyyy") & "    ( " & Reduc(tbMedecin.Fields("nom").Value, 0) & " )" & CrLf & CrLf
                        nbj = nbj + 1
                    End If
                    SelEnrTb(consult.Fields("num_patient").Value, tbPatient, IdErreurSelEnrTbMessageEtEnr0, "")
                    t = t & marge & ChaineCadreGauche(decode_fisc(tbPatient.Fields("nom").Value) & "  " & decode_fisc(tbPatient.Fields("prenom").Value), 35, ".", 0, 0)
                    t = t & ChaineCadreGauche(Reduc(consult.Fields("nomenclature").Value, 0), 20, " ", 0, 0)
                    t = t & PrixCadreDroite(consult.Fields("montant").Value, 12, 0, 0, CDate(jour), Nothing)
                    ' The star marks an invoice with a positive amount that is not linked to a
                    ' receipt.
                    If tb.Fields("num_recette").Value = 0 And tb.Fields("montant").Value > 0 Then t = t & " *"
                    t = t & CrLf
                    nbactes = nbactes + 1
                    ' The total adds the consultation's montant, not the invoice's amount.
                    total = total + consult.Fields("montant").Value
                End If
            End If
            tb.MoveNext()
        Loop
        tb.Close()
    End Sub

    ' Tiers payants non pointés : édition par caisse des paiements en tiers payant de la période
    ' qui ne sont pas encore pointés (la liste de pointage les montre à l'écran).
    Private Sub _bouton_8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _bouton_8.Click
        Dim OldCursor As Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        debut_bouton_click()

        Dim texte As String = entete()
        texte = texte & "Edition des tiers payants non pointés du " & VB6.Format(tdate(0).Text, "dd/mm/yyyy") & " au " & VB6.Format(tdate(1).Text, "dd/mm/yy") & CrLf & CrLf
        AjoutRtfSansK(TexteRTF, texte, Imprimante.FontName, Imprimante.FontSize, True, Nothing, Nothing, Nothing, Nothing)

        ' maj_liste_caisse fills tabcaisse, whose columns the loop reads from index 1. Row 0 holds
        ' the fund name, row 1 the doctor number, row 2 the payment number and row 3 the checked
        ' flag.
        Dim tabcaisse(,) As String = New String(1, 0) {}
        Dim k0, k, j As Integer
        Dim nb, totcaisse As Integer
        Dim ncaisse As String
        Dim sp As String = "     "
        maj_liste_caisse(texte, tabcaisse, False, True)

        For k0 = 1 To UBound(tabcaisse, 2)
            ncaisse = tabcaisse(0, k0)
            ' A row's fund name is emptied once it is printed. The first column carrying a name
            ' prints every later matching row for the selected doctors. For example, with names A,
            ' B, A, k0=1 prints rows 1 and 3, k0=2 prints B, and k0=3 is skipped.
            If ncaisse <> "" Then
                nb = 0
                totcaisse = 0
                texte = CrLf & "Caisse : " & ncaisse & CrLf
                AjoutRtfSansK(TexteRTF, texte, Imprimante.FontName, Imprimante.FontSize, True, Nothing, Nothing, Nothing, Nothing)
                For k = k0 To UBound(tabcaisse, 2)
                    For j = 0 To lmedecin.Items.Count - 1
                        If lmedecin.GetSelected(j) Then
                            ' A row is printed only for a selected doctor, the same fund, and a
                            ' flag that converts to False.
                            If Val(tabcaisse(1, k)) = VB6.GetItemData(lmedecin, j) And tabcaisse(0, k) = ncaisse And Not CBool(tabcaisse(3, k)) Then
                                SelEnrTb(CInt(Val(tabcaisse(2, k))), paiement, IdErreurSelEnrTbMessageEtEnr0, "")
                                SelEnrTb(paiement.Fields("num_recette").Value, recette, IdErreurSelEnrTbMessageEtEnr0, "")
                                SelEnrTb(paiement.Fields("num_patient").Value, tbPatient, IdErreurSelEnrTbMessageEtEnr0, "")
                                tabcaisse(0, k) = ""
                                nb = nb + 1
                                totcaisse = totcaisse + paiement.Fields("montant").Value
                                texte = texte & sp & ChaineCadreGauche(recette.Fields("date").Value, 12, " ", 0, 0) & ChaineCadreGauche(decode_fisc(tbPatient.Fields("nom").Value) & "  " & decode_fisc(tbPatient.Fields("prenom").Value), 34, ".", 0, 0)
                                texte = texte & ChaineCadreGauche(tbPatient.Fields("num_ss").Value, 25, " ", 0, 0)
                                texte = texte & PrixCadreDroite(paiement.Fields("montant").Value, 10, 0, 0, CDate(paiement.Fields("date_depot").Value), Nothing) & CrLf
                                AjoutRtfSansK(TexteRTF, texte, Imprimante.FontName, Imprimante.FontSize, False, Nothing, Nothing, Nothing, Nothing)
                            End If
                        End If
                    Next
                Next
                ' The per-fund footer gives the count and the total, right-aligned under the
                ' amount column.
                texte = Space(77) & "---------" & CrLf
                texte = texte & "               " & ChaineCadreGauche(CStr(nb) & " tiers payant pour un total de :", 56, " ", 0, 0) & PrixCadreDroite(totcaisse, 15, 0, 0, CDate(tdate(1).Text), Nothing) & CrLf
                AjoutRtfSansK(TexteRTF, texte, Imprimante.FontName, Imprimante.FontSize, False, Nothing, Nothing, Nothing, Nothing)
            End If
        Next k0

        debut_rtf(TexteRTF)
        System.Windows.Forms.Cursor.Current = OldCursor
        fin_bouton_click()
    End Sub

    ' Vérification des impayés : chaque consultation de la période des médecins choisis passe par
    ' le contrôle de sa facture (CtrlConsultImpaye), qui répare le lien et dit ce qu'il a trouvé.
    Private Sub _bouton_9_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _bouton_9.Click
        Dim OldCursor As Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        debut_bouton_click()

        Dim texte As String = entete()
        Dim serr As String = ""
        Dim nb, nbErreur As Integer
        Dim j As Integer
        Dim qd As DAO.QueryDef
        Dim rs As DAO.Recordset
        texte = texte & "Vérification des impayés du " & VB6.Format(tdate(0).Text, "dd/mm/yyyy") & " au " & VB6.Format(tdate(1).Text, "dd/mm/yy") & CrLf & CrLf
        AjoutRtfSansK(TexteRTF, texte, Imprimante.FontName, Imprimante.FontSize, True, Nothing, Nothing, Nothing, Nothing)

        For j = 0 To lmedecin.Items.Count - 1
            If lmedecin.GetSelected(j) Then
                ' The period includes both end dates; consultations are read in date order, then
                ' by number.
                qd = db_consult.CreateQueryDef("", "PARAMETERS pMedecin Long, pDebut DateTime, pFin DateTime; SELECT num FROM consult_data WHERE num_medecin = pMedecin AND [date] >= pDebut AND [date] <= pFin ORDER BY [date], num")
                qd.Parameters("pMedecin").Value = VB6.GetItemData(lmedecin, j)
                qd.Parameters("pDebut").Value = CDate(tdate(0).Text)
                qd.Parameters("pFin").Value = CDate(tdate(1).Text)
                rs = qd.OpenRecordset()
                Do While Not rs.EOF
                    nb = nb + 1
                    serr = ""
                    ' A consultation counts as an anomaly when CtrlConsultImpaye returns False or
                    ' leaves a message in serr. The message is written as it is, while nb counts
                    ' every consultation checked.
                    If Not CtrlConsultImpaye(rs.Fields("num").Value, db_pat, db_consult, tbPatient, serr) Or serr <> "" Then
                        nbErreur = nbErreur + 1
                        texte = serr
                        AjoutRtfSansK(TexteRTF, texte, Imprimante.FontName, Imprimante.FontSize, False, Nothing, Nothing, Nothing, Nothing)
                    End If
                    rs.MoveNext()
                Loop
                rs.Close()
            End If
        Next

        texte = CrLf & CStr(nb) & " consultation(s) vérifiée(s), "
        If nbErreur = 0 Then
            texte = texte & "aucune anomalie" & CrLf
        Else
            texte = texte & CStr(nbErreur) & " corrigée(s)" & CrLf
        End If
        AjoutRtfSansK(TexteRTF, texte, Imprimante.FontName, Imprimante.FontSize, True, Nothing, Nothing, Nothing, Nothing)

        debut_rtf(TexteRTF)
        System.Windows.Forms.Cursor.Current = OldCursor
        fin_bouton_click()
    End Sub

End Class
