' Builds a listing of billed acts between the dates in tdate(0) and tdate(1) and appends it to the
' TexteRTF control. In prescriber mode it walks every calendar day in that range and every
' selected doctor in lmedecin, lets consult_journaliere produce each day's text and act count, and
' ends with a summary line of acts, days and total coefficient. Otherwise it queries seance_data
' for the one selected doctor and lists patient names and acts, grouped under a heading per
' session date. debut_bouton_click runs first and fin_bouton_click last, and any error is logged
' through AjouteJournal instead of being raised.
Option Compare Text

#Region "Imports"

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports CTRLTeltarex.RichTextBoxPrintCtrl
Imports DAO
Imports CTRLTeltarex.CMDIChild
Imports CTRLTeltarex



#End Region

Partial Friend Class frmcompta
    Inherits System.Windows.Forms.Form

#Region "Déclarations"

#End Region


#Region "Cotations par patients"

    Private Sub _bouton_3_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _bouton_3.Click

        Dim oldCursor As System.Windows.Forms.Cursor
        oldCursor = System.Windows.Forms.Cursor.Current
        ' The previous cursor is kept so it can be put back after the Try block, including when an
        ' error has been caught and logged.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        debut_bouton_click()

        Dim strTexte As String = entete()

        strTexte = strTexte & "Edition des actes du " & VB6.Format(tdate(0).Text, "dd/mm/yy") & " au " & VB6.Format(tdate(1).Text, "dd/mm/yy") & CrLf & CrLf

        Dim total As Integer
        total = 0

        Dim coef_total As Integer
        coef_total = 0

        Try
            Dim journal As String
            Dim nbactes As Short
            Dim text_nbactes As String

            With TexteRTF
                Call Teltarex.RTF.AjoutRtfSansK(TexteRTF, _
                strTexte, Imprimante.FontName, Imprimante.FontSize, False)
            End With

            ' Five-space indent placed before each patient line in the listing.
            journal = "     "

            If FlgVersionPrescripteur Then

                Dim nb_j As Short

                nb_j = 0
                nbactes = 0

                ' ToOADate gives the date as a day serial, so the loop visits each day from start
                ' to end inclusive; a range of three days gives three passes.
                For Ind_j As Integer = CInt(CDate(tdate(0).Text).ToOADate) To CInt(CDate(tdate(1).Text).ToOADate)

                    Dim jours As Object

                    jours = VB6.Format(Ind_j, "dd/mm/yy")

                    ' pour tous les médecins sélectionnés
                    For Ind_med As Integer = 0 To lmedecin.Items.Count - 1


                        ' Reset for every doctor, so doctors that are not selected add zero to
                        ' coef_total.
                        Dim coef_ope As Integer
                        coef_ope = 0

                        If lmedecin.GetSelected(Ind_med) = True Then

                            Dim num_med As Integer
                            num_med = Compatibility.VB6.GetItemData(lmedecin, Ind_med)

                            consult_journaliere(strTexte, nbactes, num_med, jours, journal, _
                            impaye, nb_j, coef_ope)

                            ' strTexte and nbactes are read straight after consult_journaliere,
                            ' which is where this doctor's text for the day and their act count
                            ' come from.
                            With TexteRTF
                                Call Teltarex.RTF.AjoutRtfSansK(TexteRTF, _
                                strTexte)
                            End With

                            total = total + nbactes
                        End If

                        coef_total = coef_total + coef_ope
                    Next
                Next

                strTexte = ""

                text_nbactes = CStr(total) & " actes facturés "

                ' With total 12 and nb_j 1 the line reads "12 actes facturés en 1 jour pour : ".
                ' When nb_j is 0 the day part is left out.
                If nb_j > 0 Then

                    text_nbactes = text_nbactes & "en " & CStr(nb_j)
                    If nb_j = 1 Then
                        text_nbactes = text_nbactes & " jour "
                    Else
                        text_nbactes = text_nbactes & " jours "
                    End If

                End If

                text_nbactes = text_nbactes & "pour : "

                ' The label is padded to 45 characters and coef_total is right-aligned in 17,
                ' priced at the end date of the range.
                strTexte = strTexte & ChaineCadreGauche(text_nbactes, 45) & PrixCadreDroite(coef_total, 17, 0, 0, CDate(tdate(1).Text)) & CrLf

                With TexteRTF
                    Call Teltarex.RTF.AjoutRtfSansK(TexteRTF, _
                    strTexte, Imprimante.FontName, Imprimante.FontSize, False)
                End With
            Else


                ' version cip
                Dim tb As Recordset
                ' Set to Nothing first so the Finally block below only closes the table if it was
                ' opened.
                tb = Nothing

                Teleservices.BaseUtil.OuvertureTable(db_pat, tb, "serie_data")
                Try

                ' This branch uses only SelectedIndex, so only one doctor is listed even when
                ' several are selected.
                If lmedecin.SelectedIndex > -1 Then
                    Dim req As String
                    ' Keeps sessions inside the inclusive date range, with a non-empty pointage,
                    ' for the chosen doctor's number.
                    req = "where date_seance >= #" & SqlCtrlDate(tdate(0).Text) & "# and date_seance <= #" & SqlCtrlDate(tdate(1).Text) & "# and pointage <> '' and num_medecin = " & CStr(Compatibility.VB6.GetItemData(lmedecin, lmedecin.SelectedIndex))

                    Dim tb1 As Recordset
                    tb1 = SqlSelect(db_pat, "seance_data", req, "order by date_seance")
                    Try
                    If tb1.RecordCount > 0 Then

                        SelEnrTb(0, tbMedecin)

                        total = 0
                        Dim str As String
                        str = ""
                        Dim date_seance As String
                        date_seance = ""

                        While Not tb1.EOF

                            ' Because rows are ordered by date_seance, each distinct date gets
                            ' exactly one heading, written before its first row.
                            If date_seance <> tb1("date_seance").Value Then
                                str = str & CrLf _
                                & "Actes du " & VB6.Format(tb1("date_seance").Value, "dddd d mmmm yyyy") _
                                & "    ( " + tbMedecin("nom").Value + " )" _
                                & CrLf _
                                & CrLf
                                date_seance = tb1("date_seance").Value
                            End If


                            ' Each row looks up its patient for the name and its series record for
                            ' the act code.
                            SelEnrTb(tb1("num_patient").Value, tbPatient)
                            SelEnrTb(tb1("num_serie").Value, tb)

                            str = str _
                            & journal _
                            & ChaineCadreGauche(decode_fisc(tbPatient("nom").Value) + "  " + decode_fisc(tbPatient("prenom").Value), 35, ".") _
                            & ChaineCadreGauche((Reduc(tb("acte").Value, 0)), 9) & CrLf
                            ' Here the total counts session rows, not coefficients.
                            total = total + 1

                            tb1.MoveNext()
                        End While

                        With TexteRTF
                            Call Teltarex.RTF.AjoutRtfSansK(TexteRTF, _
                            str, Nothing, Nothing, False)
                        End With

                        str = CrLf & CrLf & CStr(total) & " actes facturés "

                        With TexteRTF
                            Call Teltarex.RTF.AjoutRtfSansK(TexteRTF, _
                            str, Nothing, Nothing, False)
                        End With


                    End If
                    Finally
                        tb1.Close()
                    End Try
                End If
                Finally
                    If tb IsNot Nothing Then tb.Close()
                End Try
            End If


            With TexteRTF
                ' Runs after all text has been appended, in both modes.
                Call Teltarex.RTF.debut_rtf(TexteRTF)
            End With

        Catch ex As Exception
            ' erreur
            Dim msg As String
            ' The stack trace is added so the journal entry shows where the failure happened.
            msg = "Erreur frmcompta bouton3" & vbCrLf _
            & ex.Message & vbCrLf _
            & ex.StackTrace

            AjouteJournal(msg, True)
        End Try

        System.Windows.Forms.Cursor.Current = oldCursor
        fin_bouton_click()
    End Sub


#End Region

End Class
