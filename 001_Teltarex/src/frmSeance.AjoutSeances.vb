' Generates and validates the treatment sessions of a prescription series on the form. add_seance
' walks the days from the start to the end date and keeps those whose weekday box is ticked, or
' the single fixed date. It then filters holidays, enforces the prescribed session count and the
' prescription date through CtrlDateSeance, and hands each kept day to Ajoute_Modifie_seance.
' maj_lab_infos shows the first missing mandatory item and gates the save and invoice buttons,
' while CtrlEtatSeance blocks edits of sessions already validated, invoiced or paid. The remaining
' handlers load and save a display preference, route the weekday checkboxes to one handler and
' reformat the doctor's phone number.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class frmSeance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' flgaddjour and FlgAddListSeance are outputs: flgaddjour ends False when the fixed date is
    ''' out of range, and otherwise reflects the last day that passed the weekday filter.
    ''' FlgAddListSeance is set False only when the prescribed count is exceeded. With bCtrlNbSeance
    ''' True, days are counted but nothing is added.
    ''' </summary>
    Private Sub add_seance(ByVal tdatedeb As TextBox, ByVal tdatefin As TextBox, ByVal flgajout As Boolean, ByRef flgaddjour As Boolean, ByRef FlgAddListSeance As Boolean, ByVal bCtrlNbSeance As Boolean, ByRef lnumlignemodif As Integer)
        Dim dt1, dt2, d As Date
        Dim i, idx, nbseanceGeneree As Integer
        Dim [lib] As String = ""
        Dim sInfo As String = ""
        ' An empty start or end date widens the range to the day-first literals 01/01/1900 and
        ' 31/12/2099, so without an end date the loop is mostly bounded by the session count or
        ' the prescription-date check.
        If tdatedeb.Text <> "" Then
            dt1 = CDate(tdatedeb.Text)
        Else
            dt1 = CDate("01/01/1900")
        End If
        If tdatefin.Text <> "" Then
            dt2 = CDate(tdatefin.Text)
        Else
            dt2 = CDate("31/12/2099")
        End If
        flgaddjour = True
        ' In fixed-date mode the single DateFixe day must lie inside the range; it then becomes
        ' the start, and the loop stops after that one day.
        If Filtre(1).Checked Then
            If DateFixe._Value < dt1 Or DateFixe._Value > dt2 Then
                If tdatefin.Text <> "" Then
                    MsgBox("Vous avez essayé de planifier une séance le " & DateFixe._Value & " alors la série doit débuter le " & dt1 & " et se finir le " & dt2, MsgBoxStyle.Exclamation)
                Else
                    MsgBox("Vous avez essayé de planifier une séance le " & DateFixe._Value & " alors la série doit débuter le " & dt1, MsgBoxStyle.Exclamation)
                End If
                flgaddjour = False
            Else
                dt1 = DateFixe._Value
            End If
        End If
        If flgaddjour Then
            ' DateDiff counts whole days and the loop runs from 0 to idx inclusive: dates six days
            ' apart give idx 6 and seven iterations, both ends included.
            idx = DateDiff(DateInterval.Day, dt1, dt2)
            Dim etat As String
            For i = 0 To idx
                d = DateAdd(DateInterval.Day, i, dt1)
                Dim flgajourseance As Boolean = False
                ' With Monday as first day, Weekday returns 1 for Monday up to 7 for Sunday, so
                ' _Jour_1 to _Jour_7 map Monday to Sunday.
                Select Case Weekday(d, FirstDayOfWeek.Monday)
                    Case 0
                        flgajourseance = _Jour_0.Checked
                    Case 1
                        flgajourseance = _Jour_1.Checked
                    Case 2
                        flgajourseance = _Jour_2.Checked
                    Case 3
                        flgajourseance = _Jour_3.Checked
                    Case 4
                        flgajourseance = _Jour_4.Checked
                    Case 5
                        flgajourseance = _Jour_5.Checked
                    Case 6
                        flgajourseance = _Jour_6.Checked
                    Case 7
                        flgajourseance = _Jour_7.Checked
                End Select
                If flgajourseance Or Filtre(1).Checked Then
                    flgaddjour = True
                    ' Outside fixed-date mode a public holiday is kept only when Ferie is ticked;
                    ' a fixed date is kept even on a holiday.
                    If BasCommun.ctrl_jour_ferie(CStr(d)) And Not Filtre(1).Checked Then
                        flgaddjour = Ferie.Checked
                    End If
                    If flgaddjour Then
                        nbseanceGeneree = nbseanceGeneree + 1
                        ' Because the check after adding stops the loop once the count equals the
                        ' limit, this message only appears for a limit below 1: tNbSeance "0"
                        ' makes the first kept day 1 > 0.
                        If tNbSeance.Text <> "" Then
                            If nbseanceGeneree > Val(tNbSeance.Text) Then
                                MsgBox("Vous avez atteint le nombre de séances indiqué dans la prescription !", MsgBoxStyle.Exclamation)
                                flgaddjour = False
                                FlgAddListSeance = False
                                Exit For
                            End If
                        End If
                        If Not bCtrlNbSeance Then

                            ' A day before the prescription date ends the whole generation after
                            ' CtrlDateSeance has shown its message; no later day is tried.
                            If Not CtrlDateSeance(CStr(d), tDateP.Text) Then
                                Exit For
                            End If
                            ' In add mode with CheckComp ticked, a holiday or a day for which
                            ' ClongJour yields "dimanche" is created with state "F", the code
                            ' CtrlEtatSeance treats as invoiced.
                            If (BasCommun.ctrl_jour_ferie(CStr(d)) Or ClongJour(Weekday(CDate(CStr(d)), FirstDayOfWeek.Sunday)) = "dimanche") And flgajout And CheckComp.CheckState = CheckState.Checked Then
                                etat = "F"
                            Else
                                etat = ""
                            End If
                            Ajoute_Modifie_seance(flgajout, lSeances, False, False, True, [lib], "", CStr(d), (cAvant.Text), sInfo, (cDuree.Text), (cnomenclature.Text), "", lPreview, "", "", lnumlignemodif, "", "", "", "", etat)
                        End If
                        ' With tNbSeance "10", adding the tenth day makes the count 10 ≥ 10 and
                        ' the loop ends.
                        If tNbSeance.Text <> "" Then
                            If nbseanceGeneree >= Val(tNbSeance.Text) Then
                                Exit For
                            End If
                        End If
                    End If
                End If
                If Filtre(1).Checked Then Exit For
            Next
        End If
    End Sub
    Private Sub maj_lab_infos()
        ' A failing statement is skipped instead of raising, so the label and buttons are still
        ' updated.
        On Error Resume Next
        LabInfo.Text = ""
        ' Checks run in priority order and only the first missing item is shown; with no series
        ' chosen no message is set.
        If cserie.Text = "" Then
        ElseIf cMedecin.Text = "" Then
            LabInfo.Text = "Le nom du médecin prescripteur est obligatoire"
        ElseIf tNumIdMed.Text = "" Or ColorTranslator.ToOle(tNumIdMed.ForeColor) = 255 Then
            LabInfo.Text = "Le numéro de facturation du médecin prescripteur est obligatoire"
        ElseIf tDateP.Text = "" Then
            LabInfo.Text = "La date de prescription est obligatoire"
        ElseIf cnomenclature.Text = "" Then
            LabInfo.Text = "L'acte est obligatoire"
        ElseIf lPreview.Items.Count = 0 Then
            LabInfo.Text = "Aucune séance n'a été planifiée"
        End If
        LabInfo.Visible = (LabInfo.Text <> "")
        ' This can only turn the save button off, never on; the invoice button then follows it.
        enregistre.Enabled = Not LabInfo.Visible And enregistre.Enabled
        BFacture.Enabled = enregistre.Enabled
    End Sub
    ''' <summary>
    ''' Returns False and warns when the session date is earlier than the prescription date; equal
    ''' dates pass.
    ''' </summary>
    Private Function CtrlDateSeance(ByRef sDateSeance As String, ByRef sDatePrescription As String) As Boolean

        CtrlDateSeance = True
        If CDate(sDateSeance) < CDate(sDatePrescription) Then
            MsgBox("La date de séance ne peut être inférieure à la date de prescription !", MsgBoxStyle.Exclamation)
            CtrlDateSeance = False
        End If
    End Function


    ''' <summary>
    ''' In add mode any state passes. When modifying, only an empty state passes; "X", "F" and "P"
    ''' warn and return False, and any other value returns False without a message.
    ''' </summary>
    Private Function CtrlEtatSeance(ByRef sEtatSeance As String, ByRef bFlgAjout As Boolean) As Boolean
        CtrlEtatSeance = False
        If (Not bFlgAjout) Then
            ' Modifie Je modifie le contrôle pour ne plus jamais pouvoir modifier l'état de la séance
            ' car avec ces deux opérations 
            ' modification de l’état de la séance facturée
            ' modification de la séance facturée
            ' On risque de créer un décalage avec un 'vrais' numéro de facture déjà délivré aux médecins.
            Select Case sEtatSeance
                Case ""
                    CtrlEtatSeance = True
                Case "X" 'Validée
                    MsgBox("La séance est déjà pointée." & BasChaine.CrLf & " Veuillez d'abord dépointer cette séance !'", MsgBoxStyle.Exclamation)
                Case "F" 'Facturée
                    MsgBox("La séance est déjà facturée." & BasChaine.CrLf & " Veuillez d'abord supprimer la facture correspondante !'", MsgBoxStyle.Exclamation)
                Case "P" 'Payée
                    MsgBox("La séance est déjà payée." & BasChaine.CrLf & " Veuillez d'abord supprimer le règlement correspondant !'", MsgBoxStyle.Exclamation)
            End Select
        Else
            CtrlEtatSeance = True
        End If
    End Function


    Private Sub maj_montant_total()
        Dim lmnt As Integer
        lmnt = 0
        ' The amount is held in hundredths and divided by 100 before PrixCadre formats it.
        TmntActe.Text = BasChaine.PrixCadre(lmnt / 100)
    End Sub
    Private Sub Chargepreferences()
        ' EnrPreferences writes the same mask_seance key of the serie section, so the checkbox
        ' keeps its value between uses of the form.
        CheckMaskSeance.Checked = BasSysteme.LecIniBool("serie", "mask_seance")
    End Sub

    Private Sub EnrPreferences()
        BasSysteme.EcritureFichierIni((CheckMaskSeance.Checked), "serie", "mask_seance")
    End Sub


    Public Sub frmSeance_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        bascommun_frm.FinFormUnload(Me)
    End Sub

    ''' <summary>
    ''' Each weekday checkbox handler forwards to the shared Jour_ClickEvent.
    ''' </summary>
    Private Sub _Jour_0_Click(sender As Object, e As EventArgs) Handles _Jour_0.Click
        Jour_ClickEvent(sender, e)
    End Sub

    Private Sub _Jour_1_Click(sender As Object, e As EventArgs) Handles _Jour_1.Click
        Jour_ClickEvent(sender, e)
    End Sub

    Private Sub _Jour_2_Click(sender As Object, e As EventArgs) Handles _Jour_2.Click
        Jour_ClickEvent(sender, e)
    End Sub

    Private Sub _Jour_3_Click(sender As Object, e As EventArgs) Handles _Jour_3.Click
        Jour_ClickEvent(sender, e)
    End Sub

    Private Sub _Jour_4_Click(sender As Object, e As EventArgs) Handles _Jour_4.Click
        Jour_ClickEvent(sender, e)
    End Sub

    Private Sub _Jour_5_Click(sender As Object, e As EventArgs) Handles _Jour_5.Click
        Jour_ClickEvent(sender, e)
    End Sub

    Private Sub _Jour_6_Click(sender As Object, e As EventArgs) Handles _Jour_6.Click
        Jour_ClickEvent(sender, e)
    End Sub

    Private Sub _Jour_7_Click(sender As Object, e As EventArgs) Handles _Jour_7.Click
        Jour_ClickEvent(sender, e)
    End Sub

    Private Sub tTelMed_Leave(sender As Object, e As EventArgs) Handles tTelMed.Leave
        ' The phone number is reformatted with formatel when focus leaves the field.
        tTelMed.Text = (Teleservices.StringUtil.formatel(tTelMed.Text))
    End Sub

End Class
