' Prints payment receipts and the list of unpaid items, and handles input events on the receipt
' form. imprime_Click prints a header with the doctor's details. It then walks the impaye rows
' tied to the current receipt (n_data), calling LigneQuittance for each to build a line from
' patient and consultation data. It ends with the total and one line per payment mode held in
' Tmontant. Checkbox handlers call check_click and maj_ecran only while flg_maj_check is False.
' Most other handlers pass control on to maj_bouton, the shared keyboard routines or message_frm
' when protection is set.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices
Partial Friend Class frmrecette
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one receipt line for the impaye row currently selected. It uses separate recordsets
    ''' opened for consult, impaye and tbPatient, and only reads impaye's current num. If no
    ''' consultation matches, it returns only CrLf. Otherwise it returns the text line, CrLf and
    ''' three spaces.
    ''' </summary>
    Private Function LigneQuittance() As String
        Dim r_impaye, r_pat, r_cs As DAO.Recordset
        Dim Ch, Ch1 As String
        Ch = ""
        Ch1 = ""
        r_cs = Nothing
        r_impaye = Nothing
        r_pat = Nothing
        OuvertureTableClone(r_cs, consult)
        OuvertureTableClone(r_impaye, impaye)
        ' Order matters: r_impaye must be positioned first, because its num_patient and
        ' num_origine select the patient and the consultation.
        SelEnrTb(impaye.Fields("num").Value, r_impaye, IdErreurSelEnrTbMessageEtEnr0, "")
        OuvertureTableClone(r_pat, tbPatient)
        SelEnrTb(r_impaye.Fields("num_patient").Value, r_pat, IdErreurSelEnrTbMessageEtEnr0, "")
        ' Consultations are searched by their num_impaye index, using the unpaid row's num_origine
        ' as the key.
        IndexEnr(r_cs, "num_impaye")
        SelEnrTb(r_impaye.Fields("num_origine").Value, r_cs, IdErreurSelEnrTbEnr0, "")
        If Not NoMatch(r_cs) And r_cs.Fields("num").Value > 0 Then
            Ch = impaye.Fields("date").Value & " "

            ' Padding with 30 spaces and then cutting to 30 characters fixes the column width. An
            ' 11-character name gets 19 trailing spaces, and a longer name is truncated.
            Ch = Ch & VB.Left(r_pat.Fields("nom").Value + " " + r_pat.Fields("prenom").Value + Space(30), 30)
            Ch = Ch & " " & VB.Left(r_cs.Fields("nomenclature").Value + Space(30), 30)
            ' The amount is right-aligned in 8 characters, and the row's date is passed along to
            ' PrixCadreDroite.
            Ch = Ch & " " & PrixCadreDroite(r_impaye.Fields("montant").Value, 8, , , r_impaye.Fields("date").Value)
            Ch1 = "   "


        End If
        LigneQuittance = Ch & CrLf & Ch1
        ' The recordsets opened here are closed before returning, whether or not a line was built.
        r_pat.Close()
        r_cs.Close()
        r_impaye.Close()
        r_pat = Nothing
        r_cs = Nothing
        r_impaye = Nothing

    End Function

    ''' <summary>
    ''' Scans the item data of limpaye for n. It returns -1 when n is absent, because the loop
    ''' finished with i equal to Count, and 0 when n is present. On an empty list the loop never
    ''' runs, so the result is -1.
    ''' </summary>
    Private Function pas_double(ByRef n As Integer) As Short
        Dim i As Short
        For i = 0 To limpaye.Items.Count - 1
            If VB6.GetItemData(limpaye, i) = n Then Exit For
        Next
        If i >= limpaye.Items.Count Then
            pas_double = -1
        Else
            pas_double = 0
        End If
    End Function

    Private Sub BEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BEdit.Click
        On Error GoTo 0

        bascommun_frm.AffichageFrm(frmedition)

    End Sub

    ''' <summary>
    ''' Prints the doctor's name in bold 10pt, then each limpaye entry's text exactly as displayed,
    ''' in 8pt.
    ''' </summary>
    Private Sub bimprimer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BImprimer.Click

        Dim frm As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
        If InitPrinter(frm, Imprimante) Then
            frm.FontSize = 10
            frm.FontBold = True
            frm.Print("Docteur " & Medecin.nom & " " & Medecin.prenom)
            frm.Print()
            frm.FontBold = False
            frm.FontSize = 8
            Dim i As Short
            For i = 0 To limpaye.Items.Count - 1
                frm.Print(VB6.GetItemString(limpaye, i))
            Next
            frm.EndDoc()
        End If

    End Sub

    ''' <summary>
    ''' Both typing and picking a list entry refresh the buttons through maj_bouton.
    ''' </summary>
    Private Sub caisse_amc_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles caisse_amc.TextChanged
        maj_bouton()

    End Sub

    Private Sub caisse_amc_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles caisse_amc.SelectedIndexChanged
        maj_bouton()
    End Sub
    Private Sub caisse_amc_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles caisse_amc.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' The modifier flags sit in the high word of KeyData. Dividing by &H10000 gives Shift=1,
        ' Ctrl=2, Alt=4, the values the older Shift argument used.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        boite_keydown(KeyCode, Shift, caisse_amc)

    End Sub

    ''' <summary>
    ''' When protection is on, entering the field only shows message_frm; the field itself stays
    ''' editable.
    ''' </summary>
    Private Sub caisse_amo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles caisse_amo.Enter
        If protection.value Then
            message_frm()
        End If

    End Sub
    Private Sub caisse_amo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles caisse_amo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        boite_keydown(KeyCode, Shift, caisse_amo)

    End Sub

    Private Sub cnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cnom.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        commun_cnom_keydown(Me, KeyCode)

    End Sub

    Private Sub date_depot_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles date_depot.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' date_keypress receives the key code, and the code is written back into KeyChar
        ' afterwards.
        date_keypress(date_depot, KeyAscii)

        eventArgs.KeyChar = Chr(KeyAscii)
        ' A code of 0 marks the key as handled, so the character never reaches the text box.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub date_depot_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles date_depot.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        date_keyup(date_depot)

    End Sub
    Public Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click

        ' A lone unpaid entry is deleted directly only when n_data is 1, Tmontant(0).montant is
        ' zero or negative, and an entry other than the first one is selected. Its linked receipt
        ' is removed first when num_recette is positive. All other cases go to
        ' commun_efface_click.
        If n_data = 1 And Tmontant(0).montant <= 0 And limpaye.SelectedIndex > 0 Then
            Try
                If impaye.Fields("num_recette").Value > 0 Then
                    efface_recette(impaye.Fields("num_recette").Value)
                End If
                DeleteEnr(impaye, impaye.Fields("num").Value)
                limpaye.Items.RemoveAt(limpaye.SelectedIndex)
            Catch ex As Exception
                ' Any failure during the deletion leaves the handler before the screen refresh
                ' below.
                Exit Sub
            End Try
        Else
            commun_efface_click(Me)
        End If
        ' With the first patient entry selected, the form is reset to data slot 1 and redrawn.
        If cnom.SelectedIndex = 0 Then
            n_data = 1
            maj_ecran()
        End If

    End Sub

    Private Sub impaye_HS_Click()
        ' The flag skips this handler while checkboxes are being set in code, so check_click does
        ' not run again from those updates.
        If Not flg_maj_check Then
            check_click("hors_serie")
            maj_ecran()
        End If

    End Sub
    Private Sub impaye_serie_Click()
        If Not flg_maj_check Then
            check_click("serie")
            maj_ecran()
        End If

    End Sub
    Private Sub imprime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imprime.Click
        Dim i As Short
        Dim r_ssv As DAO.Recordset
        Dim ch1 As String
        Dim frm As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
        r_ssv = Nothing
        If InitPrinter(frm, Imprimante) Then
            frm.FontSize = 14
            frm.FontBold = True
            frm.Print("Quittance pour le règlement du " & recette.Fields("date").Value & " (imprimée le " & sDateJour & ")" & CrLf)
            frm.FontSize = 10
            frm.FontBold = False
            ' Eighty dashes draw a rule across the page; the same rule recurs below to split the
            ' sections.
            For i = 1 To 80
                frm.Write("-")
            Next
            frm.Print()
            frm.Print("Docteur " & Medecin.nom & " " & Medecin.prenom)
            ' The doctor's specialty name is looked up by code_specialite and printed only when a
            ' row with a positive num was found.
            OuvertureTable(db_com, r_ssv, "ssv_specialite_base")
            SelEnrTb(Val(Medecin.code_specialite), r_ssv, IdErreurSelEnrTbMessageEtEnr0, "")
            If r_ssv.Fields("num").Value > 0 Then
                frm.Print(r_ssv.Fields("nom").Value)
            End If
            r_ssv.Close()
            r_ssv = Nothing
            ' Errors are ignored while the identification number is cut as 2 characters, 1
            ' character, the rest and then the key. For example, "123456789" with key K prints "12
            ' 3 456789 K".
            On Error Resume Next
            frm.Print(Mid(Medecin.num_identification_ps, 1, 2) & " " & Mid(Medecin.num_identification_ps, 3, 1) & " " & Mid(Medecin.num_identification_ps, 4) & " " & Medecin.cle_num_identification_ps)
            On Error GoTo 0
            frm.Print(CrLf & Medecin.adr)
            For i = 1 To 80
                frm.Write("-")
            Next
            frm.Print()
            frm.Print()

            ' Unpaid rows are read in num_recette index order, starting from the first one equal
            ' to n_data. The loop stops at the first different value, and when n_data is 1 or less
            ' it does not run.
            IndexEnr(impaye, "num_recette")
            SeekEnr(impaye, "=", n_data)
            ch1 = ""
            Do While Not (impaye.EOF Or n_data <= 1 Or impaye.NoMatch)
                If impaye.Fields("num_recette").Value <> n_data Then Exit Do
                If ch1 = "" Then
                    ch1 = LigneQuittance()
                Else
                    ' Each new line is put in front of the earlier ones, so rows A, B, C print as
                    ' C, B, A.
                    ch1 = LigneQuittance() & CrLf & ch1
                End If
                impaye.MoveNext()
            Loop
            frm.Print(ch1)
            frm.Print()
            ' Space(51) pushes the total under the amount column of the lines above it.
            frm.Print("Total à régler: " & Space(51) & PrixCadreDroite(recette.Fields("montant").Value, 12, , , recette.Fields("date").Value) & CrLf)

            frm.Print()
            For i = 1 To 80
                frm.Write("-")
            Next
            frm.Print()
            frm.Print()
            ' Positions tbPatient on the receipt's patient, whose name is printed as the payer for
            ' every mode except 3.
            SelEnrTb(recette.Fields("num_patient").Value, tbPatient, IdErreurSelEnrTbMessageEtEnr0, "")
            ' Slots 1 to UBound hold the payments, and a slot with mode 0 prints nothing. Mode 3
            ' names the payer from payeur.Text. Modes 1 and 6 take their label from the
            ' option-button captions, and modes 4, 2 and 5 use fixed labels.
            For i = 1 To UBound(Tmontant)
                If Tmontant(i).mode > 0 Then
                    If Tmontant(i).mode = 3 Then
                        frm.Print("Payé en " & ChaineCadreGauche(_mode_3.Text, 11) & " par " & ChaineCadreGauche(payeur.Text, 45) & PrixCadreDroite(Tmontant(i).montant, 10, , , recette.Fields("date").Value))
                    Else
                        Select Case Tmontant(i).mode
                            Case 1
                                frm.Print("Payé en " & ChaineCadreGauche(_mode_1.Text, 11) & " par " & ChaineCadreGauche(tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value, 45) & PrixCadreDroite(Tmontant(i).montant, 10, , , recette.Fields("date").Value))
                            Case 4 'carte bancaire
                                frm.Print("Payé en Carte bancaire par " & ChaineCadreGauche(tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value, 45) & PrixCadreDroite(Tmontant(i).montant, 10, , , recette.Fields("date").Value))
                            Case 2, 5 'TP
                                frm.Print("Payé en Tiers-Payant par " & ChaineCadreGauche(tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value, 45) & PrixCadreDroite(Tmontant(i).montant, 10, , , recette.Fields("date").Value))
                            Case 6
                                frm.Print("Payé en " & ChaineCadreGauche(_mode_6.Text, 11) & " par " & ChaineCadreGauche(tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value, 45) & PrixCadreDroite(Tmontant(i).montant, 10, , , recette.Fields("date").Value))
                        End Select
                    End If
                End If
            Next i
            ' Slot 0 holds the remainder, and any non-zero value enters this branch. Its mode is
            ' also set to 6 here as a side effect of printing.
            If Tmontant(0).montant Then
                Tmontant(0).mode = 6
                If flg_autre_recette Then
                    frm.Print(ChaineCadreGauche("Autre recette", 19) & Space(50) & PrixCadreDroite(Math.Abs(Tmontant(0).montant), 10, , , recette.Fields("date").Value))
                Else
                    ' Outside "other receipt" mode, only a negative remainder prints, as
                    ' overpayment with the sign flipped: -15 prints as 15.
                    If Tmontant(0).montant > 0 Then
                    Else
                        frm.Print(ChaineCadreGauche("Trop perçu", 19) & Space(50) & PrixCadreDroite(-Tmontant(0).montant, 10, , , recette.Fields("date").Value))
                    End If

                End If
            End If
            frm.Print()
            For i = 1 To 80
                frm.Write("-")
            Next
            frm.Print()
            frm.Print()
            frm.EndDoc()
        End If

    End Sub
    Private Sub lpaye_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lpaye.SelectedIndexChanged
        ' The paid list gives up its own highlight and hands the event to the unpaid-list handler.
        If lpaye.SelectedIndex > -1 Then
            lpaye.SetSelected(lpaye.SelectedIndex, False)
        End If
        limpaye_SelectedIndexChanged(eventSender, eventArgs)

    End Sub
    Private Sub mode_serie_Click(ByRef Value As Short)
        ' Any value other than -1 checks the sixth mode option.
        _mode_6.Checked = Value <> -1
        maj_bouton()
    End Sub
    Private Sub montant_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles montant.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        prix_keydown(montant, KeyCode)

    End Sub

    Private Sub num_cheque_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles num_cheque.Enter
        If protection.value Then
            message_frm()
        End If

    End Sub
    Private Sub paiement_annee_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles paiement_annee.CheckStateChanged
        If Not flg_maj_check Then
            check_click("annee")
            maj_ecran()
        End If

    End Sub
    Private Sub Paiement_cabinet_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Paiement_cabinet.CheckStateChanged
        If Not flg_maj_check Then
            check_click("cabinet")
            maj_ecran()
        End If

    End Sub

    Private Sub paye_ClickEvent(ByVal sender As Object, ByVal e As EventArgs)
        ' The control index is the last character of the sender's name, so "_paye_5" gives 5. Only
        ' indexes 2 and 5 show or hide label _l_3; other indexes leave it as it is.
        Select Case CShort(Mid(sender.name, Len(sender.name), 1))
            Case 5
                If sender.checked Then
                    _l_3.Visible = True
                Else
                    _l_3.Visible = False
                End If
            Case 2
                If sender.checked Then
                    _l_3.Visible = True
                Else
                    _l_3.Visible = False
                End If
        End Select
        ' Unchecking a payment puts the deposit date back to the receipt's date.
        If sender.checked = False Then
            date_depot.Text = recette.Fields("date").Value
        End If
        ' The deposit date field is visible only while label _l_3 is.
        date_depot.Visible = _l_3.Visible
        maj_bouton()

    End Sub
    Private Sub paye_MouseDownEvent(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim Index As Short = Mid(sender.name, Len(sender.name), 1)
        ' Under protection, the checkbox is set back to the stored paid flag on mouse down. The
        ' mouse-up handler then copies the restored state, so Tmontant(pt).paye does not change.
        If protection.value Then
            message_frm()
            sender.checked = Tmontant(pt).paye
        End If

    End Sub
    Private Sub paye_MouseUpEvent(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim Index As Short = Mid(sender.name, Len(sender.name), 1)
        ' The paid flag is kept in the current slot pt, not in the slot named by the control.
        Tmontant(pt).paye = sender.checked

    End Sub
    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        commun_aide_keydown(KeyCode)

    End Sub
    Public Sub administration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles administration.Click
        If Not administration.Enabled Then
            Exit Sub
        End If
        ' The admin form gets the receipt's date and doctor, with Detail 6 and Numconsult 123, and
        ' empty action and comment.
        With frmadmin
            .action = ""
            .Sdate = recette.Fields("date").Value
            .NumMedecin = recette.Fields("num_medecin").Value
            .commentaire = ""
            .Detail = 6
            .Numconsult = 123
            bascommun_frm.AffichageFrm(frmadmin)
            ' Once AffichageFrm returns "ok" outside edit mode, the edited date is written to
            ' rec_data for row n_data. The combo and the screen are then rebuilt.
            If .retour = "ok" And ModeForm <> IdModeFormEdit Then
                SqlInit()
                SqlAjout("date", CDate(.Sdate))
                SqlUpdate(db_pat, "rec_data", "where num =" & n_data)
                maj_combo()
                maj_ecran()
            End If

        End With

    End Sub

End Class
