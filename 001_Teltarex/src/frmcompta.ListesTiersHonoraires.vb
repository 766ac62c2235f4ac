' Builds three views of takings for the doctors selected in lmedecin: an on-screen list of
' unpointed third-party payments grouped by caisse, a printed report of pointed ones with
' per-caisse totals, and a day-by-day fees report with totals per payment type. Each handler shows
' a wait cursor, calls debut_bouton_click first and fin_bouton_click last, and restores the cursor
' before closing. The two third-party handlers share tabcaisse, filled by maj_liste_caisse: its
' second index runs over entries from 1, and rows 0 to 3 hold caisse name, doctor, payment number
' and pointed flag. The printed reports append text to TexteRTF through AjoutRtfSansK and pass it
' to debut_rtf at the end. Option Compare Text makes the caisse name comparisons case-insensitive.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices.ImprimanteUtil

Partial Friend Class frmcompta
    Inherits System.Windows.Forms.Form

    'Identifiant si on edite les paiements par tiers payants

    Private Sub _bouton_5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _bouton_5.Click
        Dim OldCursor As Cursor
        ' Saved so the previous cursor can be put back once the list is filled.
        OldCursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' initiliasation de la bd
        Call debut_bouton_click()

        Flg_tiers = True

        Liste.Visible = True

        Dim caisse As String
        Dim tous As Boolean
        Dim recurr As Boolean
        Dim tabcaisse(,) As String

        caisse = ""
        tous = False
        recurr = True

        tabcaisse = New String(0, 0) {}

        ' Only rows 0 and 1 exist after this ReDim, while the loops below read rows 2 and 3, so
        ' they depend on the shape maj_liste_caisse leaves in tabcaisse.
        ReDim tabcaisse(1, 0)

        ' Here the flags are tous False and recurr True; the pointed report calls it with the
        ' opposite values.
        maj_liste_caisse(caisse, tabcaisse, tous, recurr)

        Liste.Font = VB6.FontChangeName(Liste.Font, Imprimante.FontName)
        ' A zero or negative printer size leaves the list at its current size and only the font
        ' name changes.
        If Imprimante.FontSize > 0 Then Liste.Font = VB6.FontChangeSize(Liste.Font, Imprimante.FontSize)


        ' pour toutes les caisses
        Dim nb As Integer
        Dim ncaisse As String
        Dim k0 As Integer
        Dim k As Integer
        Dim j As Integer
        Dim totcaisse As Integer

        nb = 0
        ' Each entry can open a caisse group; entries already consumed by an earlier group have an
        ' empty name and are skipped by the test below.
        For k0 = 1 To UBound(tabcaisse, 2)
            nb = 0
            totcaisse = 0

            ncaisse = tabcaisse(0, k0)
            ' on s'occupe de cette caisse

            If ncaisse <> "" Then
                Liste.Items.Add("")
                Liste.Items.Add("   *** Caisse: " & ncaisse & " ***")

                ' Only entries from k0 onward are gathered into this group.
                For k = k0 To UBound(tabcaisse, 2)

                    For j = 0 To lmedecin.Items.Count - 1

                        If lmedecin.GetSelected(j) Then
                            Dim med As Integer
                            med = VB6.GetItemData(lmedecin, j)

                            ' Keeps only unpointed entries (row 3 false) of a selected doctor in
                            ' this caisse; for example an entry with row 1 "12" matches when the
                            ' doctor whose item data is 12 is selected.
                            If Val(tabcaisse(1, k)) = med And tabcaisse(0, k) = ncaisse And Not CBool(tabcaisse(3, k)) Then
                                'on compare avec la caisse qui a été voter


                                Call SelEnrTb(CInt(Val(tabcaisse(2, k))), paiement, IdErreurSelEnrTbMessageEtEnr0, "")
                                ' The payment found by the number in row 2 gives the receipt and
                                ' patient numbers, so these three loads must stay in this order.
                                Call SelEnrTb(paiement.Fields("num_recette").Value, recette, IdErreurSelEnrTbMessageEtEnr0, "")
                                Call SelEnrTb(paiement.Fields("num_patient").Value, tbPatient, IdErreurSelEnrTbMessageEtEnr0, "")

                                ' Blanking consumes the entry: the outer loop will not reopen it
                                ' as a group, and later selected doctors in the j loop no longer
                                ' match it, so a payment is listed at most once.
                                tabcaisse(0, k) = ""
                                nb = nb + 1

                                totcaisse = totcaisse + paiement.Fields("montant").Value

                                ' The payment number is kept as item data of the list line.
                                Liste.Items.Add(New VB6.ListBoxItem(item_tiers, paiement.Fields("num").Value))
                            End If
                        End If


                    Next

                Next

            End If

        Next


        ' Puts the filled list above the other controls of the form.
        Liste.BringToFront()
        System.Windows.Forms.Cursor.Current = OldCursor

        'fermeture de la BD
        Call fin_bouton_click()

    End Sub

    Private Sub _bouton_6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _bouton_6.Click
        Dim OldCursor As Cursor
        OldCursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        debut_bouton_click()
        Dim texte As String
        ' ajout de l'entete
        texte = entete()
        ' The title gives the period from tdate(0) to tdate(1).
        texte = texte & "Edition des tiers payants pointés du " & VB6.Format(tdate(0).Text, "dd/mm/yyyy") & " au " & VB6.Format(tdate(1).Text, "dd/mm/yy") & CrLf & CrLf
        Dim k As Integer
        Dim k0 As Integer
        Dim j As Integer
        Dim tous As Boolean
        Dim recurr As Boolean
        Dim tabcaisse(,) As String
        Dim ncaisse As String
        Dim nb As Integer
        Dim totcaisse As Integer


        nb = 0
        totcaisse = 0

        AjoutRtfSansK(TexteRTF, texte, Imprimante.FontName, Imprimante.FontSize, True, Nothing, Nothing, Nothing, Nothing)

        tous = True
        recurr = False


        tabcaisse = New String(0, 0) {}


        ReDim tabcaisse(1, 0)

        ' Same table as the on-screen list, filled with tous True and recurr False.
        maj_liste_caisse(texte, tabcaisse, tous, recurr)

        For k0 = 1 To UBound(tabcaisse, 2)
            nb = 0
            totcaisse = 0

            ncaisse = tabcaisse(0, k0)
            ' on s'occupe de cette caisse

            If ncaisse <> "" Then
                texte = CrLf & "Caisse : " & ncaisse & CrLf
                AjoutRtfSansK(TexteRTF, texte, Imprimante.FontName, Imprimante.FontSize, True, Nothing, Nothing, Nothing, Nothing)

                Dim debut As Boolean
                Dim sp As String
                ' debut stays true only while every listed payment shares the CalculIdUnite of the
                ' end date; otherwise the caisse gets no total line.
                debut = True
                sp = "     "

                For k = k0 To UBound(tabcaisse, 2)

                    For j = 0 To lmedecin.Items.Count - 1

                        If lmedecin.GetSelected(j) Then
                            Dim med As Integer
                            med = VB6.GetItemData(lmedecin, j)

                            ' Mirror of the on-screen test, but only pointed entries (row 3 true)
                            ' are printed.
                            If Val(tabcaisse(1, k)) = med And tabcaisse(0, k) = ncaisse And CBool(tabcaisse(3, k)) Then
                                'on compare avec la caisse qui a été voter


                                Call SelEnrTb(CInt(Val(tabcaisse(2, k))), paiement, IdErreurSelEnrTbMessageEtEnr0, "")
                                Call SelEnrTb(paiement.Fields("num_recette").Value, recette, IdErreurSelEnrTbMessageEtEnr0, "")
                                Call SelEnrTb(paiement.Fields("num_patient").Value, tbPatient, IdErreurSelEnrTbMessageEtEnr0, "")

                                ' Blanked as in the list handler, so each payment appears in one
                                ' group only.
                                tabcaisse(0, k) = ""
                                nb = nb + 1

                                totcaisse = totcaisse + paiement.Fields("montant").Value

                                ' Row layout: 5-space indent, date padded to 12, name and first
                                ' name padded to 34 with dots, social security number padded to
                                ' 25, then the amount right-aligned in 10.
                                texte = texte & sp & ChaineCadreGauche(recette.Fields("date").Value, 12, " ", 0, 0) & ChaineCadreGauche(decode_fisc(tbPatient.Fields("nom").Value) & "  " & decode_fisc(tbPatient.Fields("prenom").Value), 34, ".", 0, 0)

                                texte = texte & ChaineCadreGauche(tbPatient.Fields("num_ss").Value, 25, " ", 0, 0)

                                texte = texte & PrixCadreDroite(paiement.Fields("montant").Value, 10, 0, 0, CDate(paiement.Fields("date_depot").Value), Nothing) & CrLf

                                AjoutRtfSansK(TexteRTF, texte, Imprimante.FontName, Imprimante.FontSize, False, Nothing, Nothing, Nothing, Nothing)

                                ' A deposit date whose CalculIdUnite differs from that of the end
                                ' date cancels the caisse total, which is formatted against
                                ' tdate(1).
                                If CalculIdUnite(paiement.Fields("date_depot").Value) <> CalculIdUnite(tdate(1)) Then debut = False

                            End If
                        End If


                    Next

                Next

                If debut Then

                    ' With the widths above, 5 + 12 + 34 + 25 = 76, so the dashes at positions 78
                    ' to 86 sit under the last nine characters of the amount column, and 15 + 56 +
                    ' 15 = 86 ends the total on the same character.
                    texte = Space(77) & "---------" & CrLf
                    texte = texte & "               " & ChaineCadreGauche(CStr(nb) & " tiers payant pour un total de :", 56, " ", 0, 0) & PrixCadreDroite(totcaisse, 15, 0, 0, CDate(tdate(1).Text), Nothing) & CrLf

                    AjoutRtfSansK(TexteRTF, texte, Imprimante.FontName, Imprimante.FontSize, False, Nothing, Nothing, Nothing, Nothing)

                End If
            End If
        Next k0
        ' The RTF is handed on only after every caisse has been appended.
        debut_rtf(TexteRTF)
        System.Windows.Forms.Cursor.Current = OldCursor
        fin_bouton_click()

    End Sub

    Private Sub _bouton_7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _bouton_7.Click
        Dim OldCursor As Cursor
        OldCursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim texte As String

        Dim dadara As Integer
        Dim rscase As Object
        Dim sp As String

        debut_bouton_click()
        ' ajout de l'entete
        texte = entete()
        texte = texte & "Honoraires perçus du  " & VB6.Format(tdate(0).Text, "dd/mm/yy") & " au " & VB6.Format(tdate(1).Text, "dd/mm/yy") & CrLf & CrLf
        sp = "     "
        texte = texte & sp & "        Espèces    Chèques      C. B.   1/3 Sécu.   1/3 Mut.       Total"
        AjoutRtfSansK(TexteRTF, texte, Imprimante.FontName, Imprimante.FontSize, True, Nothing, Nothing, Nothing, Nothing)
        texte = " " & CrLf

        AjoutRtfSansK(TexteRTF, texte, Imprimante.FontName, Imprimante.FontSize, False, Nothing, Nothing, Nothing, Nothing)

        ' Declared once before the day loop and passed to each honoraire call, so what is added
        ' carries across all days and doctors; the totals below read only tab.
        Dim tab(9) As Integer
        Dim nb(9) As Integer
        Dim acquitement(9, 53) As Integer
        Dim k As Integer
        Dim nbjours As Short
        Dim dadaract As String
        Dim total_general As Integer

        nbjours = 0


        ' Walks the period one day at a time via OLE date numbers, both ends included; the 1st to
        ' the 3rd of a month gives three passes.
        For dadara = CInt(CDate(tdate(0).Text).ToOADate()) To CInt(CDate(tdate(1).Text).ToOADate())

            rscase = VB6.Format(dadara, "dd/mm/yy")


            ' Reset each day so a line left by honoraire is printed for that day only.
            dadaract = ""

            ' On teste d'abord si on a le droit de regarder un médecin déterminé
            For k = 0 To lmedecin.Items.Count - 1

                If lmedecin.GetSelected(k) Then
                    ' honoraire fills texte for this doctor and day, which is appended right
                    ' after.
                    honoraire(dadaract, texte, nbjours, nb, tab, acquitement, CDate(rscase), VB6.GetItemData(lmedecin, k))

                    AjoutRtfSansK(TexteRTF, texte, Imprimante.FontName, Imprimante.FontSize, False, Nothing, Nothing, Nothing, Nothing)
                End If
            Next

            ' Written once per day, after all selected doctors, and only when honoraire left
            ' something in it.
            If dadaract <> "" Then
                AjoutRtfSansK(TexteRTF, CrLf & dadaract & CrLf, Nothing, Nothing, False, Nothing, Nothing, Nothing, Nothing)
            End If

        Next

        texte = texte & sp & "      ---------  ---------  ---------  ---------  ---------    ---------" & CrLf
        AjoutRtfSansK(TexteRTF, texte, Imprimante.FontName, Imprimante.FontSize, False, Nothing, Nothing, Nothing, Nothing)
        texte = texte & " Total   "

        Dim iPrecedent As Integer, PrixPrecedent As Short
        Dim ch As String

        ' Maps the six printed columns to tab indices 1, 3, 4, 8, 9 and 6, in the header's order;
        ' for example iPrecedent 4 reads tab(8), the 1/3 Sécu. column.
        For iPrecedent = 1 To 6

            PrixPrecedent = iPrecedent

            If iPrecedent = 2 Then PrixPrecedent = 3
            If iPrecedent = 3 Then PrixPrecedent = 4
            If iPrecedent = 4 Then PrixPrecedent = 8
            If iPrecedent = 5 Then PrixPrecedent = 9

            If iPrecedent <= 6 Then
                If iPrecedent < 6 Then
                    ch = PrixCadreDroite(tab(PrixPrecedent), 13, 0, 0, CDate(tdate(1).Text), Nothing)
                Else
                    ' The Total column is two characters wider than the five others.
                    ch = PrixCadreDroite(tab(PrixPrecedent), 15, 0, 0, CDate(tdate(1).Text), Nothing)
                End If

                ' The last two characters of each formatted amount are cut before it is appended.
                texte = texte & Strings.Left(ch, Len(ch) - 2)
            End If
        Next

        texte = texte & CrLf

        AjoutRtfSansK(TexteRTF, texte, Imprimante.FontName, Imprimante.FontSize, True, Nothing, Nothing, Nothing, Nothing)

        texte = texte & CrLf & " Total Espèces                         : " & PrixCadreDroite(tab(1), 12, 0, 0, CDate(tdate(1).Text), Nothing)
        ' Cheques and cards are reported together, as are the two third-party columns on the next
        ' line.
        texte = texte & CrLf & " Total Chèques + CB                    : " & PrixCadreDroite(tab(3) + tab(4), 12, 0, 0, CDate(tdate(1).Text), Nothing)
        texte = texte & CrLf & " Total Tiers Payants pointés           : " & PrixCadreDroite(tab(8) + tab(9), 12, 0, 0, CDate(tdate(1).Text), Nothing)

        texte = texte & CrLf & "                                        ------------"

        ' The general total is the sum of the five payment columns; tab(6) is not used here.
        total_general = tab(1) + tab(3) + tab(4) + tab(8) + tab(9)

        texte = texte & CrLf & " TOTAL GENERAL                         : " & PrixCadreDroite(total_general, 12, 0, 0, CDate(tdate(1).Text), Nothing)

        ' The day count is shown only when positive, singular for one day and plural otherwise.
        If nbjours > 0 Then
            texte = texte & "      en " & CStr(nbjours)
            If nbjours = 1 Then
                texte = texte & " jour "
            Else
                texte = texte & " jours "
            End If
        End If


        texte = texte & CrLf

        AjoutRtfSansK(TexteRTF, texte, Imprimante.FontName, Imprimante.FontSize, False, Nothing, Nothing, Nothing, Nothing)

        ' Starts the RTF output once the totals have been appended.
        debut_rtf(TexteRTF)
        System.Windows.Forms.Cursor.Current = OldCursor
        'fermeture de la BD
        fin_bouton_click()


    End Sub
End Class
