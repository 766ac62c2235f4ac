' Exports the receipts of a date range to an accounting transfer file, either as tab-separated
' CIEL entries or as fixed-width AG2035 lines, and marks the exported payments and receipts as
' posted. The caller chooses the format by putting "ciel" or "ag2035" in tampon(0) before loading
' the form, and reads it back afterwards: "ok" after the OK button, an empty string after cancel.
' The steps run in order: loading proposes a file name, the list button fills the texte box and
' counts payment lines in nb_recette, and the transfer button stays disabled while that count is
' zero. Changing the dates or the filter resets the count, so a new listing is needed before each
' transfer. Both the listing and the transfer rebuild the receipt selection through
' recherche_liste_num, which fills the shared num array, and Option Compare Text makes every
' string comparison here case-insensitive, including the tests on tampon(0).
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices.BaseUtil
Imports Teleservices.StringUtil
Imports ZenveLio
Imports ZenveLio.Strfse

''' <summary>
''' The OK and cancel buttons only hide the form rather than close it, so the caller can still read
''' tampon(0) once the dialog returns.
''' </summary>
Friend Class frmtrf_cpt
    Inherits System.Windows.Forms.Form
    Public n_data As Integer
    Public ModeForm As Short
    Const frm_efface As Boolean = True
    Dim NumFrmRetour As Short
    Dim mem_session As Short

    Public KEcran As Double ' coefficient multiplicateur pour ecran autre que 800*600
    Public KEcranHorizontal As Double ' coefficient multiplicateur pour ecran autre que 800*600

    ''' <summary>
    ''' Number of payment lines written by the last listing. Zero means no listing since the last
    ''' change of dates or filter, and that keeps the transfer button disabled.
    ''' </summary>
    Dim nb_recette As Short
    ''' <summary>
    ''' Receipt numbers chosen by recherche_liste_num. Slot 0 is never filled and entries start at
    ''' index 1, so loops run from 1 to UBound.
    ''' </summary>
    Dim num() As Integer

    ''' <summary>
    ''' Writes a date as a four-digit year, a two-digit month and a two-digit day with no
    ''' separators. Both export formats use this eight-character field.
    ''' </summary>
    Public Function code_date_ciel(ByVal d As Date) As String
        'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        code_date_ciel = VB6.Format(VB.DateAndTime.Year(d), "0000") & VB6.Format(VB.DateAndTime.Month(d), "00") & VB6.Format(VB.DateAndTime.Day(d), "00")
    End Function

    ''' <summary>
    ''' Turns an amount in cents, given as a string of digits, into text with a decimal point before
    ''' the last two digits. Short input is left-padded to three characters first: empty gives 0.00,
    ''' 5 gives 0.05 and 12345 gives 123.45. Callers pass Integer amounts, which Option Strict Off
    ''' converts to their string form.
    ''' </summary>
    Public Function code_decimal(ByRef s1 As String) As String
        ' input  montant avec 2 décimales et sans le "."
        Dim s As String
        Select Case VB.Len(s1)
            Case 0
                s = "000"
            Case 1
                s = "00" & s1
            Case 2
                s = "0" & s1
            Case Else
                s = s1
        End Select
        ' ajout de la virgule
        s = VB.Left(s, VB.Len(s) - 2) & "." & VB.Right(s, 2)
        code_decimal = s
    End Function

    ''' <summary>
    ''' Enables the transfer button only when a file name is set and a listing has counted at least
    ''' one payment line. In CIEL mode the journal, third-party and analytic codes must also all be
    ''' filled. Every input that affects these conditions calls this from its change handler.
    ''' </summary>
    Public Sub maj_boutons_frm()

        transfere.Enabled = True
        If nom_fichier.Text = "" Then transfere.Enabled = False
        If tampon(0) = "ciel" Then
            If code_compta.Text = "" Then transfere.Enabled = False
            If code_tiers.Text = "" Then transfere.Enabled = False
            If code_analytique.Text = "" Then transfere.Enabled = False
        End If
        If nb_recette = 0 Then transfere.Enabled = False

    End Sub

    ' codage au standard  AG2035
    Public Function coeff_ag2035(ByRef n As Integer) As String
        ' Formats a coefficient given in tenths as the whole part, a point and one digit,
        ' right-aligned in six characters. For 15, Int(1.5) gives 1 and 15-10 gives 5, so the
        ' result is "   1.5"; 10 gives "   1.0".
        coeff_ag2035 = VB.Right(Space(8) & Int(n / 10) & "." & n - Int(n / 10) * 10, 6)
    End Function
    Public Function montant_ag2035(ByRef n As Integer) As String
        ' Formats an amount in cents as an optional minus sign, whole units, a point and two cents
        ' digits, right-aligned in nine characters. 12345 gives "   123.45", -505 gives "
        ' -5.05" and 0 gives "     0.00". A result longer than nine characters, such as
        ' 1000000.00, loses its leftmost characters.
        montant_ag2035 = VB.Right(Space(12) & IIf(n < 0, "-", "") & VB6.Format(Int(System.Math.Abs(n) / 100), "0") & "." & VB6.Format(System.Math.Abs(n) - Int(System.Math.Abs(n) / 100) * 100, "00"), 9)
    End Function

    ''' <summary>
    ''' Rebuilds num with the receipts dated from tdate(0) to tdate(1) inclusive that pass the
    ''' numbering rule, the posted-state filter and the payment check. Receipts come out grouped by
    ''' doctor in ascending doctor number, and in num_medecin-date-num index order within each
    ''' doctor. liste_Click relies on this grouping to print each doctor heading once.
    ''' </summary>
    Private Sub recherche_liste_num()

        ' recherche de la liste des numéro de recettes 
        ' uniquement les médecins generique

        Dim num_pat As Integer
        Dim i_med As Integer
        Dim flg_recette As Boolean
        ' Empties the list but keeps the unused slot 0, so UBound(num) always equals the number of
        ' receipts found.
        ReDim num(0)
        ' paiement is walked by receipt number below. recette is walked by doctor, date and
        ' number, so a seek lands on a doctor's first receipt on or after a given date.
        IndexEnr(paiement, "num_recette")
        IndexEnr(recette, "num_medecin-date-num")
        ' Covers the hundred doctor numbers starting at Medecin.NumMedecin; numbers with no record
        ' (silently on record 0, which is cancelled) or with annule True are skipped.
        For num_pat = Medecin.NumMedecin To Medecin.NumMedecin + 99
            i_med = num_pat
            If SelEnrTb(num_pat, tbMedecin, IdErreurSelEnrTbEnr0) And tbMedecin.Fields("annule").Value = False Then

                ' Starts at this doctor's first receipt on or after tdate(0), with 0 as the lowest
                ' receipt number.
                SeekEnr(recette, ">=", num_pat, tdate(0).Text, 0)
                Do While Not recette.EOF And Not recette.NoMatch
                    ' The walk ends at the end of the table, at the first receipt of another
                    ' doctor, or at a date outside the range. Because the index orders by date
                    ' within a doctor, a date past tdate(1) means no later receipt of that doctor
                    ' can match.
                    If recette.Fields("num_medecin").Value <> num_pat Or recette.Fields("date").Value < CDate(tdate(0).Text) Or recette.Fields("date").Value > CDate(tdate(1).Text) Then Exit Do
                    ' And binds tighter than Or. In demo mode, receipts numbered above 1 pass
                    ' unless they equal the table's sep_demo value; otherwise only receipts
                    ' numbered above sep_demo pass.
                    If flg_demo And recette.Fields("num").Value > 1 And recette.Fields("num").Value <> recette.Properties("sep_demo").Value Or Not flg_demo And recette.Fields("num").Value > recette.Properties("sep_demo").Value Then
                        ' choix(2) takes every receipt, choix(1) takes only those already marked
                        ' compta, and choix(0) takes only those not yet marked. And binds tighter
                        ' than Or here as well.
                        If choix(2).Checked Or choix(1).Checked And recette.Fields("compta").Value Or choix(0).Checked And recette.Fields("compta").Value = False Then
                            ' A receipt is kept unless one of its payments of mode 2 or 5 is still
                            ' unpaid (paye False). The first such payment ends the scan.
                            SeekEnr(paiement, "=", recette.Fields("num").Value)
                            flg_recette = True
                            Do While Not paiement.EOF And Not paiement.NoMatch
                                If paiement.Fields("num_recette").Value <> recette.Fields("num").Value Then Exit Do
                                If (paiement.Fields("mode").Value = 5 Or paiement.Fields("mode").Value = 2) And paiement.Fields("paye").Value = False Then flg_recette = False : Exit Do
                                paiement.MoveNext()
                            Loop
                            If flg_recette Then
                                ' Grows the array by one slot per kept receipt and preserves the
                                ' earlier entries.
                                ReDim Preserve num(UBound(num) + 1)
                                num(UBound(num)) = recette.Fields("num").Value
                            End If
                        End If
                    End If
                    recette.MoveNext()
                Loop
            End If
        Next num_pat

    End Sub


    Private Sub annule_frm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule_frm.Click
        ' An empty tampon(0) tells the caller the dialog was cancelled.
        tampon(0) = ""

        Me.Hide()
    End Sub

    ''' <summary>
    ''' Fills both date boxes with a preset range. The week and month presets work from the date
    ''' already in tdate(0), while the year preset uses today's year. Every branch ends by clearing
    ''' the listing count.
    ''' </summary>
    Private Sub auto_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles auto_Renamed.Click
        Dim Index As Short = auto_Renamed.GetIndex(eventSender)
        Dim Val1 As Short

        Select Case Index

            Case 0 ' aujourd'hui
                tdate(0).Text = sDateJour
                tdate(1).Text = tdate(0).Text
            Case 1 ' semaine
                ' Weekday counts from Sunday as 1, so after this shift Monday is 1 and Sunday
                ' becomes 7. Going back Val1-1 days reaches the Monday: a Thursday has Weekday 5
                ' and Val1 4, so the start moves back three days. The end is that Monday plus six
                ' days.
                Val1 = VB.Weekday(CDate(tdate(0).Text)) - 1
                If Val1 = 0 Then Val1 = 7
                'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                tdate(0).Text = VB6.Format(System.DateTime.FromOADate(CDate(tdate(0).Text).ToOADate() - Val1 + 1), "dd/mm/yyyy")
                'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                tdate(1).Text = VB6.Format(System.DateTime.FromOADate(CDate(tdate(0).Text).ToOADate() + 6), "dd/mm/yyyy")
            Case 2 ' mois
                ' The start moves back to the first of the month. The end is one month after that
                ' first day, minus one day, which gives the right last day for months of any
                ' length.
                Val1 = VB.DateAndTime.Day(CDate(tdate(0).Text))
                'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                tdate(0).Text = VB6.Format(System.DateTime.FromOADate(CDate(tdate(0).Text).ToOADate() - Val1 + 1), "dd/mm/yyyy")
                'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                tdate(1).Text = VB6.Format(System.DateTime.FromOADate(DateAdd(Microsoft.VisualBasic.DateInterval.Month, 1, CDate(tdate(0).Text)).ToOADate() - 1), "dd/mm/yyyy")
            Case 3 ' annee
                ' Takes the year of today, not the year of the date shown in tdate(0).
                Val1 = VB.DateAndTime.Year(CDate(sDateJour))
                'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                tdate(0).Text = "01/01/" & VB6.Format(Val1, "#")
                'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                tdate(1).Text = "31/12/" & VB6.Format(Val1, "#")
            ' Index 4 changes no date but still resets the count below. Any other index is
            ' reported through gestion_arret.
            Case 4
            Case Else
                gestion_arret(Form.ActiveForm.Name, "auto_click", Index)
        End Select
        nb_recette = 0
        maj_boutons_frm()
    End Sub

    ''' <summary>
    ''' Any change of the posted-state filter invalidates the current listing.
    ''' </summary>
    Private Sub choix_Click(ByRef Index As Short, ByRef Value As Short)
        nb_recette = 0
        maj_boutons_frm()

    End Sub

    ''' <summary>
    ''' Each code box rechecks the transfer button as the user types into it.
    ''' </summary>
    Private Sub code_analytique_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles code_analytique.TextChanged

        maj_boutons_frm()

    End Sub

    Private Sub code_tiers_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles code_tiers.TextChanged

        maj_boutons_frm()

    End Sub

    Public Sub frmtrf_cpt_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        DebutFormActivate(Me)
        FinFormActivate(Me)

    End Sub
    ''' <summary>
    ''' Sets both dates to today, then sets up the form for the format in tampon(0): the title,
    ''' whether the CIEL code panel is shown, and a proposed output file name in
    ''' RepertoireAltybaseServeur. An unknown format stops through sp_arret and hides the form.
    ''' </summary>
    Public Sub frmtrf_cpt_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim i As Short
        Dim l_fich As Integer
        Dim s_fich As String
        DebutFormLoad(Me)
        tdate(0).Text = sDateJour
        tdate(1).Text = sDateJour

        Select Case tampon(0)
            Case "ciel"
                Me.Text = "Transfert vers la comptabilité CIEL"
                SSciel.Visible = True
                ' Tries ciel.000, ciel.001 and so on, and stops at the first name that is missing
                ' or empty, so an existing non-empty export is never proposed for overwriting. i
                ' starts at its default of 0.
                Do
                    l_fich = 0
                    s_fich = "ciel." & VB6.Format(i, "000")
                    ' An error while reading the length counts as length 0, which ends the search
                    ' on that name.
                    On Error Resume Next
                    If System.IO.File.Exists(RepertoireAltybaseServeur & s_fich) Then
                        l_fich = FileLen(RepertoireAltybaseServeur & s_fich)
                    Else
                        l_fich = 0
                    End If
                    On Error GoTo 0
                    If l_fich = 0 Then Exit Do
                    i = i + 1
                Loop
                nom_fichier.Text = s_fich

                ' Reloads the three CIEL codes that ok_Click saved in the ciel section of the
                ' settings file.
                code_compta.Text = LecIniString("ciel", "Code_compta")
                code_tiers.Text = LecIniString("ciel", "code_tiers")
                code_analytique.Text = LecIniString("ciel", "code_analytique")

            Case "ag2035"
                Me.Text = "Transfert vers la comptabilité AG2035"
                SSciel.Visible = False
                ' Same search from TELTAREX00.AG upward; past 99 the number gets three digits.
                Do
                    l_fich = 0
                    s_fich = "TELTAREX" & VB6.Format(i, "00") & ".AG"
                    On Error Resume Next
                    If System.IO.File.Exists(RepertoireAltybaseServeur & s_fich) Then
                        l_fich = FileLen(RepertoireAltybaseServeur & s_fich)
                    Else
                        l_fich = 0
                    End If
                    On Error GoTo 0
                    If l_fich = 0 Then Exit Do
                    i = i + 1
                Loop
                nom_fichier.Text = s_fich

            Case Else
                ' Reports the unknown format name before hiding the form.
                sp_arret(id_arreTMessage, "erreur nom de la compatabilite")
                Me.Hide()
        End Select


    End Sub
    Private Sub frmtrf_cpt_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize


    End Sub

    Public Sub frmtrf_cpt_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        FinFormUnload(Me)

    End Sub

    ''' <summary>
    ''' Lists the selected receipts in the texte box, one line per payment, and counts those lines
    ''' in nb_recette to enable the transfer. A receipt with no payment rows gives no line and adds
    ''' nothing to the count. The count is not cleared here, so it only grows until a date or filter
    ''' change resets it.
    ''' </summary>
    Private Sub liste_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles liste.Click
        Dim old_cursor As System.Windows.Forms.Cursor
        Dim ligne, ligne_patient As String
        Dim i, i_med As Integer

        old_cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        init_rtf(Me, texte, Parametres.Ecran.NamePolice, 8)
        ligne = "Liste des recettes " & CrLf & CrLf
        ajout_rtf(texte, ligne)

        recherche_liste_num()
        IndexEnr(paiement, "num_recette")
        ' With no receipt found UBound is 0, and the loop body never runs.
        For i = 1 To UBound(num)

            SelEnrTb(num(i), recette)
            SelEnrTb(recette.Fields("num_medecin").Value, tbMedecin)
            ' i_med starts at 0 and changes each time the receipt's doctor changes. Because num is
            ' grouped by doctor, each heading appears once.
            If i_med <> tbMedecin.Fields("num").Value Then
                ligne = "   ***   MEDECIN : " + tbMedecin.Fields("nom").Value + "  " + tbMedecin.Fields("prenom").Value + "   ***" + CrLf + CrLf
                ' The heading is inserted at the caret, then the caret is moved to RTF_MAXCHARS so
                ' the following lines are added after it.
                texte.SelectedText = ligne
                texte.SelectionLength = 0
                texte.SelectionStart = RTF_MAXCHARS
                ligne = ""
                i_med = tbMedecin.Fields("num").Value
            End If
            SelEnrTb(recette.Fields("num_patient").Value, tbPatient)
            ' Amounts are stored in cents and divided by 100 for display. This receipt part is
            ' repeated at the start of every payment line.
            ligne_patient = CStr(recette.Fields("date").Value) & " - " + tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value + " - " + PrixCadre(recette.Fields("montant").Value / 100, , , recette.Fields("date").Value)
            SeekEnr(paiement, "=", recette.Fields("num").Value)

            Do While Not paiement.EOF And Not paiement.NoMatch
                If paiement.Fields("num_recette").Value <> recette.Fields("num").Value Then Exit Do
                ligne = ligne_patient & "   " & rec_mod(paiement.Fields("mode").Value) & " de " & PrixCadre(paiement.Fields("montant").Value / 100, , , recette.Fields("date").Value) & CrLf
                ' Counts payment lines, not receipts.
                nb_recette = nb_recette + 1

                ajout_rtf(texte, ligne)
                paiement.MoveNext()
            Loop
        Next i

        maj_boutons_frm()

        System.Windows.Forms.Cursor.Current = old_cursor
    End Sub

    Private Sub nom_fichier_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles nom_fichier.TextChanged

        maj_boutons_frm()

    End Sub

    ''' <summary>
    ''' In CIEL mode, saves the three codes so the next load proposes them again. Setting tampon(0)
    ''' to "ok" tells the caller the dialog was confirmed.
    ''' </summary>
    Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
        Dim can_write As Short

        If tampon(0) = "ciel" Then
            can_write = EcritureFichierIni(code_compta.Text, "ciel", "Code_compta")
            can_write = EcritureFichierIni(code_tiers.Text, "ciel", "code_tiers")
            can_write = EcritureFichierIni(code_analytique.Text, "ciel", "code_analytique")
        End If
        tampon(0) = "ok"
        Me.Hide()
    End Sub

    Private Sub Code_compta_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles code_compta.TextChanged

        maj_boutons_frm()

    End Sub

    ''' <summary>
    ''' Any date change invalidates the listing.
    ''' </summary>
    Private Sub Tdate_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tdate.TextChanged
        Dim Index As Short = tdate.GetIndex(eventSender)


        nb_recette = 0
        maj_boutons_frm()

    End Sub

    Private Sub tdate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tdate.Enter
        Dim Index As Short = tdate.GetIndex(eventSender)

        ' Keeps the value on entry so that tdate_Leave can restore it if the edited date is
        ' rejected.
        tdate(Index).Tag = tdate(Index).Text

    End Sub

    Private Sub tdate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tdate.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = tdate.GetIndex(eventSender)


        ' date_keypress may change or cancel the key. A result of 0 marks the key as handled, so
        ' it is not typed.
        date_keypress(tdate(Index), KeyAscii)


        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub tdate_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tdate.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short = tdate.GetIndex(eventSender)

        date_keyup(tdate(Index))


    End Sub

    Private Sub tdate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tdate.Leave
        Dim Index As Short = tdate.GetIndex(eventSender)


        ' When date_cntl returns 0, the box gets back its value from entry and keeps the focus, so
        ' the user cannot leave it with a rejected date.
        If date_cntl(tdate(Index)) = 0 Then
            tdate(Index).Text = tdate(Index).Tag
            tdate(Index).Focus()
        End If


    End Sub

    ''' <summary>
    ''' Recreates the output file from scratch. For each selected receipt it writes the payment
    ''' entries and, when the payments do not add up to the receipt amount, one difference entry; in
    ''' AG2035 mode the receipt's act lines come first. Payments and then the receipt are marked
    ''' compta = True as they are written. The selection is rebuilt with the current filters rather
    ''' than taken from the displayed listing.
    ''' </summary>
    Private Sub transfere_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles transfere.Click
        Dim can_write As Short
        Dim l_fich As Short
        Dim i, j As Integer
        Dim i_acte As Short
        Dim ligne, champ_numero, champ_nom_patient, champ_presta, champ_date As String
        Dim montant, k As Integer
        Dim mode As Short
        Dim sL As String
        ' Despite their names, s6 holds 36 characters and s36 holds 8. Both are fixed-length, so
        ' shorter values are padded with spaces and longer ones are cut.
        Dim s6 As New VB6.FixedLengthString(36)
        Dim s36 As New VB6.FixedLengthString(8)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Uses the specialty of whichever doctor record is current before the loop starts.
        interface_entree_vitale.initialiserListeSaisieActes(VB6.Format(tbMedecin.Fields("num_specialite").Value, "00"))

        recherche_liste_num()
        ' RAZ du fichier avant de le cree
        EffaceFichier(RepertoireAltybaseServeur & nom_fichier.Text)
        ' The old file has already been erased. Every write below uses this free file number.
        can_write = FreeFile()
        FileOpen(can_write, RepertoireAltybaseServeur & nom_fichier.Text, OpenMode.Output)

        ' Each table is walked by its link to the receipt (or, for consult, to the unpaid item) in
        ' the loops below.
        IndexEnr(impaye, "num_recette")
        IndexEnr(consult, "num_impaye")
        IndexEnr(paiement, "num_recette")

        For j = 1 To UBound(num)

            Try
                ' Each receipt runs inside its own Try. An exception shows a message with the
                ' position j and moves on to the next receipt. That receipt stays unmarked, but
                ' any payments already marked stay marked, and the file stays open for the rest.
                SelEnrTb(num(j), recette)
                SelEnrTb(recette.Fields("num_medecin").Value, tbMedecin)
                SelEnrTb(recette.Fields("num_patient").Value, tbPatient)
                ' i holds the doctor number. Its last two characters go into the cotation field of
                ' every line for this receipt, so doctor 123 gives 9023 on act lines and 7023 on
                ' payment lines.
                i = tbMedecin.Fields("num").Value

                'partie pour le standard de codage AG2035
                ' les actes de la facture
                If tampon(0) = "ag2035" Then
                    ' Walks the unpaid-item rows of this receipt. Only rows with type_origine 1
                    ' are linked to a consult record and can produce act lines.
                    SeekEnr(impaye, "=", recette.Fields("num").Value)
                    Do While Not impaye.EOF And Not impaye.NoMatch
                        If impaye.Fields("num_recette").Value <> recette.Fields("num").Value Then Exit Do
                        Select Case impaye.Fields("type_origine").Value
                            Case 1
                                If SelEnrTb(impaye.Fields("num_origine").Value, consult) Then
                                    Dim aDetNomen As String
                                    aDetNomen = consult.Fields("detail_nomenclature").Value
                                    ' A non-empty detail_nomenclature is first decomposed by
                                    ' DecompNomenFse. The loop then reads the act slots in
                                    ' fse_prestation and facfse.prest.
                                    If aDetNomen.Length > 0 Then
                                        DecompNomenFse(aDetNomen)
                                        ' boucle sur les lignes d'actes 
                                        For i_acte = 0 To 99
                                            If fse_prestation(i_acte).num_prestation > 0 Then

                                                ' code date de la prestation
                                                ligne = ""
                                                ' Act line fields, in order: date (8), the fixed
                                                ' codes 90 and 9, paid amount (9), 000, patient name
                                                ' (36), receipt number (8), A, act code (8), a zero
                                                ' amount (9), 90 plus the doctor digits, GRAP padded
                                                ' to 8, coefficient (6), reserved blanks, an empty
                                                ' dispense date mask, the billing type and a final
                                                ' blank.
                                                ligne = ligne & code_date_ciel(recette.Fields("date").Value)
                                                ' code deviseur parf pour les honoraires
                                                ligne = ligne & "90"
                                                ' zone permanente
                                                ligne = ligne & "9"

                                                ' montantpaye is converted with Val, so a value that
                                                ' is not numeric gives 0.
                                                ligne = ligne & montant_ag2035(Val(facfse.prest(i_acte).montantpaye))

                                                ' partie complémentaire au passage CAM V2
                                                ligne = ligne & "000"

                                                s6.Value = tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value
                                                ligne = ligne & VB.Left(s6.Value & Space(36), 36)
                                                ' Str puts a leading space before a positive number.
                                                ' Right-aligning in 8 characters keeps the field
                                                ' width fixed.
                                                ligne = ligne & VB.Right(Space(8) & Str(recette.Fields("num").Value), 8)

                                                ' Detail de l'acte 
                                                ligne = ligne & "A"
                                                ' The act code is padded, then cut to exactly 8
                                                ' characters.
                                                s6.Value = facfse.prest(i_acte).presta_Renamed & Space(8)
                                                ligne = ligne & VB.Left(s6.Value, 8)

                                                ' deux premiers champs zero - montant honoraire - montant forfait
                                                ligne = ligne & montant_ag2035(0)

                                                ' cotation de l'acte ** anesthesie
                                                ' les 2 dernieres positions du num medecin
                                                ligne = ligne & "90" & VB.Right(CStr(i), 2)

                                                ' zone permanente theo pour montant CAM 100% 
                                                ligne = ligne & "GRAP    "
                                                ' coefficient de l'acte
                                                s6.Value = facfse.prest(i_acte).coefficient
                                                ' insertion d'un coef 1 si le coef de l'acte n'a pas été renseigné
                                                If Val(s6.Value) = 0 Then s6.Value = "100"
                                                ' The coefficient text is divided by 10 before
                                                ' coeff_ag2035, so 250 gives 25 and prints 2.5. A
                                                ' missing or zero coefficient becomes 100 and prints
                                                ' 1.0. Val stops at the padding spaces of s6.
                                                ligne = ligne & coeff_ag2035(Int(Val(s6.Value) / 10))

                                                ' deux zones reservees 
                                                ligne = ligne & " "
                                                ligne = ligne & "        "
                                                ' code complement
                                                ligne = ligne & " "
                                                ' code remplacant
                                                ligne = ligne & " "
                                                ' condition de la dispense  date dispense et num dossier
                                                ligne = ligne & "  /  /  "
                                                ' type de facturation
                                                If CalculIdPhase(recette.Fields("date").Value) = 2 Then
                                                    ' A CalculIdPhase of 2 writes billing type 2; any
                                                    ' other phase writes 1.
                                                    ligne = ligne & "2"
                                                Else
                                                    ligne = ligne & "1"
                                                End If
                                                ligne = ligne & " " ' zone reserve
                                                PrintLine(can_write, ligne)

                                            End If
                                            If ctrl_dernier_acte(i_acte) Then Exit For
                                        Next i_acte
                                    Else
                                        ' traitement pour les rappels et les consultations 
                                        ' acte general 
                                        ' passage en mode VITAL
                                        ' on traite également rappels et consultations en mode VITAL
                                        If consult.Fields("num_fse").Value > 0 Then
                                            ' A consult without nomenclature detail is passed to
                                            ' savfse2035 only when it has an FSE number; otherwise
                                            ' it gives no act line.
                                            interface_entree_reglement.savfse2035(consult.Fields("num_fse").Value, 2, "99", "999", "9999")
                                        End If
                                    End If
                                End If
                        End Select
                        impaye.MoveNext()
                    Loop
                End If

                ' routine de sauvegarde du paiement pour tous les standards
                k = 0
                ' k adds up the payment amounts in cents so they can be compared with the receipt
                ' amount after the loop.
                SeekEnr(paiement, "=", recette.Fields("num").Value)
                Do While Not paiement.EOF And Not paiement.NoMatch
                    If paiement.Fields("num_recette").Value <> recette.Fields("num").Value Then Exit Do
                    montant = paiement.Fields("montant").Value
                    mode = paiement.Fields("mode").Value
                    sL = paiement.Fields("s").Value
                    ' The name on the payment line is taken from a field of the payment's s string
                    ' chosen by mode: field 3 for mode 2, field 4 for mode 5, and field 0 for
                    ' modes 3 and 4. Other modes use the patient's full name.
                    If mode = 2 Then champ_nom_patient = Extr(sL, 3) Else If mode = 5 Then champ_nom_patient = Extr(sL, 4) Else If mode = 3 Or mode = 4 Then champ_nom_patient = Extr(sL, 0) Else champ_nom_patient = tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value
                    ' A name equal to the bare surname is widened to surname plus first name.
                    ' Option Compare Text makes this test case-insensitive.
                    If (champ_nom_patient = tbPatient.Fields("nom").Value) Then champ_nom_patient = tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value

                    Select Case tampon(0)
                        Case "ciel"
                            ' Mode 6 gives no CIEL entry, but its amount still counts in k and the
                            ' payment is still marked.
                            If mode = 6 Then Exit Select
                            ' A CIEL entry is made of tab-separated fields written with Print,
                            ' which adds no line end. The final Chr(13) alone closes the record.
                            Print(can_write, CStr(recette.Fields("num").Value) & vbTab) ' 1 = numero d'ecriture
                            Print(can_write, "R" & vbTab) ' 2 = type piece ,G=OD,R=règlement,F=facture
                            Print(can_write, code_date_ciel(recette.Fields("date").Value) & vbTab) ' 3  jour/mois/annee
                            Print(can_write, code_compta.Text & vbTab) ' 4 code journal = compta     
                            ligne = tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value
                            Print(can_write, Mid(ligne, 1, 32) & vbTab) ' 5  libell_
                            Print(can_write, vbTab) ' 6  libell_
                            Print(can_write, code_decimal(0) & vbTab) ' 7  libell_
                            ' Amounts go through code_decimal, so 2500 cents become 25.00 and the
                            ' fixed 10000 becomes 100.00.
                            Print(can_write, code_decimal(montant) & vbTab) ' 8  libell_
                            Print(can_write, code_decimal(0) & vbTab) ' 9  libell_
                            Print(can_write, code_decimal(montant) & vbTab) ' 10  libell_
                            Print(can_write, code_decimal(10000) & vbTab) ' 11  libell_
                            Print(can_write, code_decimal(0) & vbTab) ' 18  libell_
                            ' The mode picks the pair of payment type codes. An unknown mode stops
                            ' through sp_arret.
                            Select Case mode
                                Case 1 'Especes
                                    Print(can_write, "CAI" & vbTab) '11 TYP DE REG CAI
                                    Print(can_write, "LIQ" & vbTab) ' 13 TYPE LIQUIDE
                                Case 2, 5
                                    Print(can_write, "TPY" & vbTab) '11 TYP DE REG CAI
                                    Print(can_write, "VIR" & vbTab) ' 13 TYPE LIQUIDE
                                Case 3 'cheque
                                    Print(can_write, "BAN" & vbTab) '11 TYP DE REG CAI
                                    Print(can_write, "CHQ" & vbTab) ' 13 TYPE LIQUIDE
                                Case 4 'carte bleue
                                    Print(can_write, "CBL" & vbTab) ' 11 type de reglement
                                    Print(can_write, "CB" & vbTab) ' 13
                                Case Else
                                    sp_arret(id_arret, "erreur mode de paiement")
                            End Select
                            ligne = ligne & montant_ag2035(montant)
                            Print(can_write, CStr(recette.Fields("num").Value) & vbTab)       ' 15 num de bordereau

                            Print(can_write, code_tiers.Text & vbTab)     ' 16 libelle compte tiers
                            Print(can_write, code_analytique.Text & vbTab)             ' 17 integration analytique
                            Print(can_write, "F" & vbTab)               ' 18 controle analytique
                            Print(can_write, "F")                       ' 19 controle analytique
                            Print(can_write, Chr(13))
                        Case "ag2035"
                            ligne = ""
                            ' AG2035 payment line fields, in order: date (8), 01, a one-digit mode
                            ' code, amount (9), a 3-character field, name (36), receipt number
                            ' (8), A, REG padded to 8, a zero amount (9), 70 plus the doctor
                            ' digits, champ_presta padded to 8, coefficient 1.0, a blank, s36
                            ' padded to 8, two blanks, champ_numero (8), the billing type and a
                            ' final blank.
                            ligne = ligne & code_date_ciel(recette.Fields("date").Value)
                            ' code deviseur cheques et especes
                            ligne = ligne & "01"

                            ' Mode codes are 0 for cash, 1 for modes 2 and 5, 6 for cheque, 7 for
                            ' card and 9 for the difference. Only a cheque fills s36 from field 1
                            ' of the s string and champ_numero with the deposit date; the other
                            ' modes leave a blank and an empty date mask.
                            Select Case mode
                                Case 1 'Especes
                                    ligne = ligne & "0"
                                    s36.Value = ""
                                    champ_presta = ""
                                    champ_date = "100"
                                    champ_numero = "  /  /  "
                                Case 2, 5
                                    ligne = ligne & "1"
                                    s36.Value = ""
                                    champ_presta = ""
                                    champ_date = "100"
                                    champ_numero = "  /  /  "

                                Case 3 ' cheque
                                    ligne = ligne & "6"
                                    sL = paiement.Fields("s").Value
                                    s36.Value = Extr(sL, 1)
                                    champ_presta = ""
                                    champ_date = "100"
                                    champ_numero = VB6.Format(paiement.Fields("date_depot").Value, "dd/mm/yy")
                                Case 4 ' carte bancaire
                                    ligne = ligne & "7"
                                    s36.Value = ""
                                    champ_presta = ""
                                    champ_date = "100"
                                    champ_numero = "  /  /  "

                                ' Mode 6 is set only by the difference entry below. It writes DIF
                                ' and 000 where the other modes write blanks and 100.
                                Case 6
                                    ligne = ligne & "9"
                                    s36.Value = ""
                                    champ_presta = "DIF"
                                    champ_date = "000"
                                    champ_numero = "  /  /  "

                                Case Else
                                    sp_arret(id_arret, "erreur mode de paiement")
                            End Select
                            '' montant
                            ligne = ligne & montant_ag2035(montant)
                            ligne = ligne & champ_date

                            ' Pads, then cuts, the name to exactly 36 characters.
                            ligne = ligne & VB.Left(champ_nom_patient & Space(36), 36)

                            ligne = ligne & VB.Right(Space(8) & Str(recette.Fields("num").Value), 8)

                            ' detail du code reglement
                            ' numero d'acte
                            ligne = ligne & "A"
                            ' codification de l'acte
                            ligne = ligne & "REG     "
                            ' deux premiers champs zero - montant honoraire - montant forfait
                            ligne = ligne & montant_ag2035(0)

                            ' les 2 dernieres positions du num medecin
                            ligne = ligne & "70" & VB.Right(CStr(i), 2)
                            ' critere d'imputation CAM ZEROS
                            ligne = ligne & VB.Left(champ_presta & Space(8), 8)

                            ' coefficient de l'acte REG
                            ligne = ligne & "   1.0"

                            ligne = ligne & " "
                            ' Padding and cutting keeps this field at 8 characters even when s36
                            ' is empty.
                            ligne = ligne & VB.Left(s36.Value & Space(8), 8)

                            ligne = ligne & " "
                            ' remplaç*
                            ligne = ligne & " "

                            ' condition de la dispense  date dispense et num dossier
                            ligne = ligne & champ_numero

                            ' type de facturation
                            '      1 = vitale 
                            '      2 = non vitale
                            If CalculIdPhase(recette.Fields("date").Value) = 2 Then
                                ligne = ligne & "2"
                            Else
                                ligne = ligne & "1"
                            End If
                            ligne = ligne & " "
                            PrintLine(can_write, ligne)
                        Case Else
                            ' pas de gestion standard
                    End Select
                    ' Marks the payment as posted in every format, including mode 6 in CIEL mode
                    ' where no entry was written.
                    k = k + montant
                    EditEnr(paiement)
                    paiement.Fields("compta").Value = True
                    UpdateEnr(paiement)
                    paiement.MoveNext()
                Loop

                ' ecriture comptable du differentiel payé par le patient
                If k <> recette.Fields("montant").Value Then
                    ' The gap between the receipt amount and the sum of its payments gets one mode
                    ' 6 entry. A receipt of 5000 cents with payments of 3000 gives an entry of
                    ' 2000. The gap is negative when the payments exceed the receipt.
                    montant = recette.Fields("montant").Value - k
                    mode = 6
                    champ_nom_patient = tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value

                    Select Case tampon(0)
                        Case "ciel"
                            ' With mode fixed at 6 the CIEL branch exits at once, so the
                            ' difference entry is written only in AG2035 mode.
                            If mode = 6 Then Exit Select
                            Print(can_write, CStr(recette.Fields("num").Value) & vbTab) ' 1 = numero d'ecriture
                            Print(can_write, "R" & vbTab) ' 2 = type piece ,G=OD,R=règlement,F=facture
                            Print(can_write, code_date_ciel(recette.Fields("date").Value) & vbTab) ' 3  jour/mois/annee
                            Print(can_write, code_compta.Text & vbTab) ' 4 code journal = compta 
                            ligne = tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value
                            Print(can_write, Mid(ligne, 1, 32) & vbTab) ' 5  libell_
                            Print(can_write, vbTab) ' 6  libell_
                            Print(can_write, code_decimal(0) & vbTab) ' 7  libell_
                            Print(can_write, code_decimal(montant) & vbTab) ' 8  libell_
                            Print(can_write, code_decimal(0) & vbTab) ' 9  libell_
                            Print(can_write, code_decimal(montant) & vbTab) ' 10  libell_
                            Print(can_write, code_decimal(10000) & vbTab) ' 11  date d'echeance
                            Print(can_write, code_decimal(0) & vbTab) ' 18  libell_
                            Select Case mode
                                Case 1 'Especes
                                    Print(can_write, "CAI" & vbTab) '11 TYP DE REG CAI
                                    Print(can_write, "LIQ" & vbTab) ' 13 TYPE LIQUIDE
                                Case 2, 5
                                    Print(can_write, "TPY" & vbTab) '11 TYP DE REG CAI
                                    Print(can_write, "VIR" & vbTab) ' 13 TYPE LIQUIDE
                                Case 3 'cheque
                                    Print(can_write, "BAN" & vbTab) '11 TYP DE REG CAI
                                    Print(can_write, "CHQ" & vbTab) ' 13 TYPE LIQUIDE
                                Case 4 'carte bleue
                                    Print(can_write, "CBL" & vbTab) ' 11 type de reglement
                                    Print(can_write, "CB" & vbTab) ' 13
                                Case Else
                                    sp_arret(id_arret, "erreur mode de paiement")
                            End Select
                            ligne = ligne & montant_ag2035(montant)
                            Print(can_write, CStr(recette.Fields("num").Value) & vbTab)       ' 15 num de bordereau


                            Print(can_write, code_tiers.Text & vbTab)     ' 16 libelle compte tiers
                            Print(can_write, code_analytique.Text & vbTab)             ' 17 integration analytique
                            Print(can_write, "F" & vbTab)               ' 18 controle analytique
                            Print(can_write, "F")                       ' 19 controle analytique
                            Print(can_write, Chr(13))
                        Case "ag2035"
                            ligne = ""
                            ligne = ligne & code_date_ciel(recette.Fields("date").Value)
                            ' code deviseur cheques et especes
                            ligne = ligne & "01"

                            Select Case mode
                                Case 1 'Especes
                                    ligne = ligne & "0"
                                    s36.Value = ""
                                    champ_presta = ""
                                    champ_date = "100"
                                    champ_numero = "  /  /  "
                                Case 2, 5
                                    ligne = ligne & "1"
                                    s36.Value = ""
                                    champ_presta = ""
                                    champ_date = "100"
                                    champ_numero = "  /  /  "

                                Case 3 ' cheque
                                    ligne = ligne & "6"
                                    sL = paiement.Fields("s").Value
                                    s36.Value = Extr(sL, 1)
                                    champ_presta = ""
                                    champ_date = "100"
                                    champ_numero = VB6.Format(paiement.Fields("date_depot").Value, "dd/mm/yy")
                                Case 4 ' carte bancaire
                                    ligne = ligne & "7"
                                    s36.Value = ""
                                    champ_presta = ""
                                    champ_date = "100"
                                    champ_numero = "  /  /  "

                                Case 6
                                    ligne = ligne & "9"
                                    s36.Value = ""
                                    champ_presta = "DIF"
                                    champ_date = "000"
                                    champ_numero = "  /  /  "

                                Case Else
                                    sp_arret(id_arret, "erreur mode de paiement")
                            End Select
                            '' montant
                            ligne = ligne & montant_ag2035(montant)
                            ligne = ligne & champ_date


                            ligne = ligne & VB.Left(champ_nom_patient & Space(36), 36)
                            ligne = ligne & VB.Right(Space(8) & Str(recette.Fields("num").Value), 8)

                            ' detail du code reglement
                            ' numero d'acte
                            ligne = ligne & "A"
                            ' codification de l'acte
                            ligne = ligne & "REG     "
                            ' deux premiers champs zero - montant honoraire - montant forfait
                            ligne = ligne & montant_ag2035(0)

                            ' les 2 dernieres positions du num medecin
                            ligne = ligne & "70" & VB.Right(CStr(i), 2)
                            ' critere d'imputation CAM ZEROS
                            ligne = ligne & VB.Left(champ_presta & Space(8), 8)

                            ' coefficient de l'acte REG
                            ligne = ligne & "   1.0"

                            ligne = ligne & " "
                            ligne = ligne & VB.Left(s36.Value & Space(8), 8)

                            ligne = ligne & " "
                            ' remplaç*
                            ligne = ligne & " "

                            ' condition de la dispense  date dispense et num dossier
                            ligne = ligne & champ_numero

                            ' type de facturation
                            '      1 = vitale 
                            '      2 = non vitale
                            If CalculIdPhase(recette.Fields("date").Value) = 2 Then
                                ligne = ligne & "2"
                            Else
                                ligne = ligne & "1"
                            End If
                            ligne = ligne & " "
                            PrintLine(can_write, ligne)
                        Case Else
                            ' pas de gestion standard
                    End Select
                    k = k + montant
                End If

                ' The receipt is marked posted only after all its entries. A receipt that failed
                ' inside the Try keeps compta False, so a later choix(0) listing still selects it.
                EditEnr(recette)
                recette.Fields("compta").Value = True
                UpdateEnr(recette)

            Catch ex As Exception
                ' Shows the error with its stack trace and the loop position, then the loop goes
                ' on with the next receipt.
                MsgBox(ex.Message & vbNewLine & ex.StackTrace & vbNewLine & "j=" & j)
            End Try
        Next j

        ' fermeture des fichiers 
        FileClose(can_write)

        ' Clears the listing area after the transfer. nb_recette is left unchanged, so the button
        ' keeps its state until a date or filter change.
        init_rtf(Me, texte)
        maj_boutons_frm()
        ' Sets the default cursor rather than the one active before the transfer.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    'UPGRADE_WARNING: Event frmtrf_cpt.Deactivate may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Public Sub frmtrf_cpt_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate

        FinFormDeactivate(Me)

    End Sub

End Class
