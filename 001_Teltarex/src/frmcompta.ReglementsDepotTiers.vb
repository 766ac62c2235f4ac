' Builds two printable reports in the TexteRTF rich-text box for the doctors selected in lmedecin,
' over the dates in tdate(0) and tdate(1). The first button walks each day of the range and each
' selected doctor and lets recette_journaliere fill the shared MontantJour array. It then prints a
' totals row and a breakdown by payment mode. The second button prints one deposit slip per caisse
' from the entries returned by maj_liste_caisse, each slip headed by the titular doctor's stored
' RTF text. Both handlers run between debut_bouton_click and fin_bouton_click under a wait cursor,
' and end with RTF.debut_rtf.
Option Compare Text

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmcompta
    Inherits System.Windows.Forms.Form

    Private Sub _bouton_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _bouton_1.Click

        ' The previous cursor is saved so it can be restored just before fin_bouton_click.
        Dim OldCurs As System.Windows.Forms.Cursor : OldCurs = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Call debut_bouton_click()

        Dim sSql As String
        Dim MontantJour() As Integer
        Dim jr As Short
        Dim i As Integer
        Dim date1, date2 As Integer
        Dim codjrate As Object
        Dim med As Integer
        Dim flgmed As Boolean
        Dim TTot() As Integer
        Dim Total As Integer
        Dim TotJr As Integer
        Dim pasimp As String
        Dim jourdeb As Integer
        Dim jour As Short
        Dim mcol As String

        sSql = entete()
        sSql = sSql & "Modes de règlement des actes effectués entre le  " & VB6.Format(tdate(0).Text, "dd/mm/yy") & " et le " & VB6.Format(tdate(1).Text, "dd/mm/yy") & CrLf & CrLf
        RTF.AjoutRtfSansK(TexteRTF, sSql, Imprimante.FontName, Imprimante.FontSize, True)
        pasimp = "     "
        sSql = sSql & pasimp & "        Espèces    Chèques      C. B.   1/3 Sécu.   1/3 Mut.   Impayés        Total"
        RTF.AjoutRtfSansK(TexteRTF, sSql, Imprimante.FontName, Imprimante.FontSize, True)
        sSql = " " & CrLf
        RTF.AjoutRtfSansK(TexteRTF, sSql, Imprimante.FontName, Imprimante.FontSize, False)

        ' MontantJour holds slots 0 to 9 and is allocated once before the loops, so whatever
        ' recette_journaliere stores there carries across every day and doctor into the totals
        ' below; by the printed labels, slot 1 is Espèces, 2 Mut., 3 Chèques, 4 C.B., 5 Sécu., 6
        ' Impayés, 7 Total, 8 Sécu. pointés and 9 Mut. pointés.
        ReDim MontantJour(9)
        jr = 0
        TotJr = 0
        ' The dates become OLE Automation day numbers so the loop can step one day at a time; a
        ' range from 01/03 to 03/03 gives three passes, each reformatted to dd/mm/yy for
        ' recette_journaliere.
        date1 = CDate(tdate(0).Text).ToOADate
        date2 = CDate(tdate(1).Text).ToOADate
        For jourdeb = date1 To date2
            codjrate = VB6.Format(jourdeb, "dd/mm/yy")
            For med = 0 To lmedecin.Items.Count - 1
                flgmed = lmedecin.GetSelected(med)
                If flgmed = True Then
                    ' Unlike MontantJour, TTot is reallocated for each doctor and day, so it
                    ' starts at zero for every call.
                    ReDim TTot(9)
                    Me.recette_journaliere(sSql, TTot, MontantJour, jour, jr, VB6.GetItemData(lmedecin, med), codjrate, impaye)
                    RTF.AjoutRtfSansK(TexteRTF, sSql, Imprimante.FontName, Imprimante.FontSize, False)
                End If
            Next med
        Next

        sSql = sSql & pasimp & "      ---------  ---------  ---------  ---------  ---------  ---------    ---------" & CrLf
        RTF.AjoutRtfSansK(TexteRTF, sSql, Imprimante.FontName, Imprimante.FontSize, False)

        sSql = sSql & " Total   "
        ' Columns follow the header order, so i is mapped to a slot: 1→1, 2→3, 3→4, 4→5, 5→2, 6→6,
        ' 7→7; the Total column is formatted 15 wide, the others 13.
        For i = 1 To 7
            jour = i
            If i = 2 Then jour = 3
            If i = 3 Then jour = 4
            If i = 4 Then jour = 5
            If i = 5 Then jour = 2
            If jour < 7 Then
                mcol = PrixCadreDroite(MontantJour(jour), 13, 0, 0, CDate(tdate(1).Text))
            Else
                mcol = PrixCadreDroite(MontantJour(jour), 15, 0, 0, CDate(tdate(1).Text))
            End If
            ' The last two characters of each formatted amount are dropped before it is appended.
            sSql = sSql & Strings.Left(mcol, Len(mcol) - 2)
        Next
        sSql = sSql & CrLf
        RTF.AjoutRtfSansK(TexteRTF, sSql, Imprimante.FontName, Imprimante.FontSize, True)

        sSql = sSql & CrLf & " Total Espèces + Chèques + CB          : " & PrixCadreDroite(MontantJour(1) + MontantJour(3) + MontantJour(4), 12, 0, 0, CDate(tdate(1).Text))
        sSql = sSql & CrLf & " Total Tiers Payants Sécu. pointés     : " & PrixCadreDroite(MontantJour(8), 12, 0, 0, CDate(tdate(1).Text))
        sSql = sSql & CrLf & " Total Tiers Payants Mut. pointés      : " & PrixCadreDroite(MontantJour(9), 12, 0, 0, CDate(tdate(1).Text))
        ' Amounts not pointed are derived by subtraction: with 500 in Sécu. and 300 pointed, 200
        ' is shown.
        sSql = sSql & CrLf & " Total Tiers Payants Sécu. non pointés : " & PrixCadreDroite(MontantJour(5) - MontantJour(8), 12, 0, 0, CDate(tdate(1).Text))
        sSql = sSql & CrLf & " Total Tiers Payants Mut. non pointés  : " & PrixCadreDroite(MontantJour(2) - MontantJour(9), 12, 0, 0, CDate(tdate(1).Text))
        sSql = sSql & CrLf & " Total Impayé                          : " & PrixCadreDroite(MontantJour(6), 12, 0, 0, CDate(tdate(1).Text))
        sSql = sSql & CrLf & "                                        ------------"
        ' The grand total adds slots 1 to 6 only; slots 8 and 9 are parts of slots 5 and 2, and
        ' slot 7 is left out.
        Total = MontantJour(1) + MontantJour(2) + MontantJour(3) + MontantJour(4) + MontantJour(5) + MontantJour(6)
        sSql = sSql & CrLf & " TOTAL GENERAL                         : " & PrixCadreDroite(Total, 12, 0, 0, CDate(tdate(1).Text))
        ' jr is the value left by the recette_journaliere calls; the day count appears only above
        ' zero, in the singular for exactly one.
        If jr > 0 Then
            sSql = sSql & "      en " & jr
            If jr = 1 Then
                sSql = sSql & " jour "
            Else
                sSql = sSql & " jours "
            End If
        End If

        sSql = sSql & CrLf
        sSql = sSql & CrLf
        sSql = sSql & CrLf & " Pour mémoire :"
        sSql = sSql & CrLf & " Total Tiers Payants pointés           : " & PrixCadreDroite(MontantJour(8) + MontantJour(9), 12, 0, 0, CDate(tdate(1).Text))
        sSql = sSql & CrLf & " Total Tiers Payants non pointés       : " & PrixCadreDroite(MontantJour(5) - MontantJour(8) + MontantJour(2) - MontantJour(9), 12, 0, 0, CDate(tdate(1).Text))
        sSql = sSql & CrLf & CrLf
        sSql = sSql & "Les sommes des Tiers Payants Sécu ou Mutuelles pointées correspondent aux Tiers Payants Sécu ou Mutuelles créés dans la période sélectionnée et pointés au jour d'édition" & CrLf
        RTF.AjoutRtfSansK(TexteRTF, sSql, Imprimante.FontName, Imprimante.FontSize, False)

        RTF.debut_rtf(TexteRTF)

        System.Windows.Forms.Cursor.Current = OldCurs
        Call fin_bouton_click()
        Exit Sub

    End Sub

    Private Sub _bouton_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _bouton_2.Click

        Dim OldCurs As System.Windows.Forms.Cursor : OldCurs = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Call debut_bouton_click()

        Dim sSql As String
        Dim sSql1 As String = ""
        Dim i As Integer
        Dim Montant As Integer
        Dim m, med As Integer
        Dim flgmed As Boolean
        Dim Med1(0, 0) As String
        Dim aff As Boolean = False

        ' maj_liste_caisse fills Med1; the code below reads rows 0 to 3 of each column (caisse
        ' name, doctor number matched against lmedecin item data, paiement key, exclusion flag)
        ' and starts at column 1, so column 0 is never read.
        ReDim Med1(1, 0)
        Call maj_liste_caisse(sSql1, Med1, aff, True)

        ' The titular doctor's tiers_payant field holds RTF text loaded as the slip header; up to
        ' 3000 characters from the caret are kept in sSql so they can be inserted again before
        ' later slips.
        SelEnrTb(Medecin.NumMedecinTitulaire, tbMedecin)
        Dim div As String = tbMedecin.Fields("tiers_payant").Value
        Call lec_texteRTF(div, TexteRTF)
        TexteRTF.SelectionLength = 3000
        sSql = TexteRTF.SelectedText
        TexteRTF.SelectionLength = 0

        i = 0

        ' Each column whose caisse is still non-empty and unflagged starts a new slip; columns
        ' already printed under an earlier slip had their caisse cleared and are skipped.
        For m = 1 To UBound(Med1, 2)
            i = 0
            Montant = 0
            TexteRTF.SelectionLength = 0
            Dim Caisse As String = Med1(0, m)
            If Caisse <> "" And Med1(3, m) = False Then
                ' For columns past the first, the saved header text is inserted at the caret so
                ' the new slip opens with it as well.
                If m > 1 Then
                    TexteRTF.SelectedText = sSql
                    TexteRTF.SelectionLength = 0
                End If

                sSql1 = CrLf & "Caisse : " & Caisse & CrLf & CrLf
                RTF.AjoutRtfSansK(TexteRTF, sSql1, Imprimante.FontName, Imprimante.FontSize, True)
                ' Flagged columns from here on lose their caisse name, so they can match neither
                ' this slip nor a later one.
                For k As Integer = m To UBound(Med1, 2)
                    If Med1(3, k) Then
                        Med1(0, k) = ""
                    End If
                Next
                Dim p As String = "     "
                Dim libtot As String

                For k As Integer = m To UBound(Med1, 2)
                    For med = 0 To lmedecin.Items.Count - 1
                        flgmed = lmedecin.GetSelected(med)
                        If flgmed = True Then
                            ' A column is printed only if its doctor is selected in lmedecin, its
                            ' caisse equals the current slip's and its flag is not set.
                            If (Val(Med1(1, k)) = VB6.GetItemData(lmedecin, med)) And (Med1(0, k) = Caisse) And (Med1(3, k) = False) Then
                                SelEnrTb(Val(Med1(2, k)), paiement)
                                SelEnrTb(paiement.Fields("num_recette").Value, recette)
                                SelEnrTb(paiement.Fields("num_patient").Value, tbPatient)
                                ' Clearing the caisse marks the column as used, so another list
                                ' item with the same doctor number cannot print it twice and the
                                ' outer loop will not start a slip for it; columns A, B, A give
                                ' one slip for A with columns 1 and 3, then one for B.
                                Med1(0, k) = ""
                                i = i + 1
                                Montant += paiement.Fields("montant").Value
                                ' Each row has the date padded to 12, then name and first name
                                ' through decode_fisc padded to 34 with dots, then the social
                                ' security number padded to 25, then the amount right-aligned in
                                ' 10.
                                sSql1 += p & ChaineCadreGauche(recette.Fields("date").Value, 12) & ChaineCadreGauche(decode_fisc(tbPatient.Fields("nom").Value) & "  " & decode_fisc(tbPatient.Fields("prenom").Value), 34, ".") & ChaineCadreGauche(tbPatient.Fields("num_ss").Value, 25, " ")
                                sSql1 += PrixCadreDroite(paiement.Fields("montant").Value, 10, 0, 0, CDate(tdate(1).Text)) & CrLf
                                RTF.AjoutRtfSansK(TexteRTF, sSql1, Imprimante.FontName, Imprimante.FontSize, False)
                            End If

                        End If

                    Next med
                Next k
                ' The singular label is used for zero or one deposit, the plural from two upward.
                If i > 1 Then
                    libtot = i & " dépots pour un total de : "
                Else
                    libtot = i & " dépot pour un total de : "
                End If

                sSql1 += CrLf & p & ChaineCadreGauche(libtot, 66) & PrixCadreDroite(Montant, 15, 0, 0, CDate(tdate(1).Text)) & CrLf
                sSql1 = sSql1 & CrLf & CrLf
                RTF.AjoutRtfSansK(TexteRTF, sSql1, Imprimante.FontName, Imprimante.FontSize, False)
                ' The slip closes with today's date from sDateJour, blank lines for the
                ' depositor's signature and a rule of 86 dashes.
                sSql1 = sSql1 & "                        Date: " & sDateJour & CrLf
                sSql1 = sSql1 & "                    signature du remettant" & CrLf & CrLf & CrLf & CrLf & CrLf & CrLf & CrLf & CrLf
                RTF.AjoutRtfSansK(TexteRTF, sSql1, Imprimante.FontName, Imprimante.FontSize, False)
                For l As Integer = 1 To 86
                    sSql1 = sSql1 & "-"
                Next l
                sSql1 = sSql1 & CrLf
                RTF.AjoutRtfSansK(TexteRTF, sSql1, Imprimante.FontName, Imprimante.FontSize, False)

            End If
        Next

        RTF.debut_rtf(TexteRTF)

        System.Windows.Forms.Cursor.Current = OldCurs
        Call fin_bouton_click()
        Exit Sub

    End Sub

End Class
