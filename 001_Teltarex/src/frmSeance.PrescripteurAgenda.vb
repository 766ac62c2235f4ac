' Manages the prescription and session-planning part of the session form: resetting the screen,
' filtering keystrokes and checking values in the prescription fields, planning sessions, and
' turning a series' sessions into agenda appointments. frm_ajout_modif_seance checks the act, then
' the prescription date, then either the fixed-date path or the weekday path, before passing the
' work to add_seance and the refresh routines. Creation_RDV_Agenda writes one appointment per
' session that can be booked, stores new appointment numbers back on the session row, and then
' chains the appointments through Précédent and Suivant. Every database write first calls SqlInit,
' then adds column values with SqlAjout, then runs SqlInsert or SqlUpdate, so a second write must
' start again with SqlInit.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports ZenveLio
Imports Teleservices

Partial Friend Class frmSeance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets all three mode flags in one call. Any argument left out defaults to False, so passing a
    ''' single True turns that mode on and clears the other two.
    ''' </summary>
    Private Sub maj_flg_mode(Optional ByRef bModeConsult As Boolean = False, Optional ByRef bModeAjout As Boolean = False, Optional ByRef bModeModif As Boolean = False)
        flg_mode_consult = bModeConsult
        flg_mode_ajout = bModeAjout
        flg_mode_modif = bModeModif
    End Sub
    ''' <summary>
    ''' tampon(1) holds the current act's item data, or "0" when nothing is selected. After
    ''' frmnomenclature returns, the act is reselected from whatever value tampon(1) holds at that
    ''' point.
    ''' </summary>
    Private Sub BListActe_Click()
        tampon(1) = "0"
        If cnomenclature.SelectedIndex > -1 Then
            tampon(1) = VB6.GetItemData(cnomenclature, cnomenclature.SelectedIndex)
        End If
        AffichageFrm(frmnomenclature, Nothing, False)
        SelItem(Val(tampon(1)), cnomenclature, 0)

    End Sub
    ''' <summary>
    ''' When bVidePrescription is True, the prescription fields are also emptied and the act combo
    ''' is reset to the NumDefNomen default. The planning controls are reset on every call:
    ''' fixed-date mode on today's date, an empty session grid and preview, blank counters and no
    ''' hour options. maj_bouton then runs against this cleared state.
    ''' </summary>
    Private Sub init_ecran(ByRef bVidePrescription As Boolean)

        If bVidePrescription Then
            cMedecin.Text = ""
            tTelMed.Text = ""
            tDateP.Text = ""
            tDateDeb.Text = ""
            tDateFin.Text = ""
            tNbSeance.Text = ""
            SelItem(NumDefNomen(False, ""), cnomenclature, -1)
        End If
        ' When bpref(58) is True, the prescriber identifier is kept across resets, even when the
        ' rest of the prescription is cleared.
        If bpref(58) = False Then
            tNumIdMed.Text = ""
        End If


        ' Filtre(1) selects the single fixed-date path in frm_ajout_modif_seance. Filtre(2)
        ' selects the weekday-pattern path.
        Filtre(1).Checked = True
        Filtre(2).Checked = False
        DateFixe._Value = sDateJour
        init_lseances(lSeances, False, False, True, lPreview)
        tNbPlanif.Text = ""
        tNbPointe.Text = ""
        tNbTLA.Text = ""
        CheckImpH.CheckState = System.Windows.Forms.CheckState.Unchecked
        CheckPlageH.CheckState = System.Windows.Forms.CheckState.Unchecked
        cDuree.Text = ""
        CheckComp.CheckState = System.Windows.Forms.CheckState.Unchecked
        maj_bouton()

    End Sub
    ''' <summary>
    ''' Copies the text into Tag on entry, so the value from before editing stays on the control.
    ''' </summary>
    Private Sub tDateP_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tDateP.Enter
        tDateP.Tag = tDateP.Text
    End Sub
    ''' <summary>
    ''' date_keypress may change or zero KeyAscii. The possibly changed character is written back,
    ''' and a zero marks the key as handled so the box never receives it.
    ''' </summary>
    Private Sub tDateP_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tDateP.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        date_keypress(tDateP, KeyAscii)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub tDateP_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tDateP.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000


        ' date_keyup runs on every key release in the field. The key code and shift state computed
        ' above are not passed to it.
        date_keyup(tDateP)

    End Sub
    Private Sub tDateP_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tDateP.Leave
        ' A disabled field keeps its stored prescription date untouched when focus leaves.
        If tDateP.Enabled Then

            ' With Option Strict Off, eventSender is late-bound, so .text and .forecolor resolve
            ' at run time on the textbox that raised the event.
            If IsDate(eventSender.text) = False Then
                ' An invalid entry clears the stored prescription date, so later code sees no date
                ' rather than a stale one. The text turns red as a visible signal.
                Strfse.facfse.ident.datpres = ""
                eventSender.forecolor = System.Drawing.Color.Red
            Else
                Strfse.facfse.ident.datpres = eventSender.text
                eventSender.forecolor = System.Drawing.Color.Black
                With Strfse.facfse.ident
                    ' The complementary-insurance reference date follows the prescription date
                    ' only when the reference type is DateDePrestation. With any other type,
                    ' date_de_reference_AMC is left as it is.
                    If .dateDeReferencePartComplementaire = Strfse.identfse.typeDateReferenceComplementaire.DateDePrestation Then
                        structures_publiques_cartevitale.date_de_reference_AMC = .datpres
                    End If
                End With
            End If
            ' The information labels are refreshed whether the date was accepted or rejected.
            maj_lab_infos()
        End If

    End Sub
    Private Sub tNumIdMed_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tNumIdMed.TextChanged
        ' The identifier is checked again on every change, keystroke by keystroke and also for
        ' pasted or set text.
        CtrlNumIdPS(tNumIdMed)


    End Sub
    ''' <summary>
    ''' Outside demo mode, and once at least three characters are present, the third character must
    ''' be 0, 1, 4 or 5. For example, "121…" passes, while "123…" turns the text red. FromOle reads
    ''' &amp;HFF as blue-green-red order, which gives pure red. The routine only ever sets red. The
    ''' parameter has the same name as the form's field, so it acts on whichever box is passed in.
    ''' </summary>
    Private Sub CtrlNumPrescripteur(ByRef tNumIdMed As System.Windows.Forms.TextBox)
        Dim strTemp As String

        If Not (flg_demo) Then
            If Len(tNumIdMed.Text) < 3 Then
                Exit Sub
            End If
            strTemp = Mid(tNumIdMed.Text, 3, 1)

            If strTemp <> "0" And strTemp <> "1" And strTemp <> "4" And strTemp <> "5" Then
                tNumIdMed.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
            End If
        End If
    End Sub
    Private Sub tNumIdMed_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tNumIdMed.Leave
        maj_lab_infos()
    End Sub
    ''' <summary>
    ''' Same key filter pattern as tDateP: the helper gets the length limit and mode, and a zero
    ''' KeyAscii suppresses the character.
    ''' </summary>
    Private Sub tTelMed_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tTelMed.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(tTelMed, KeyAscii, 50, "A", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub tNumIdMed_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tNumIdMed.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        NumIdPS_KeyPress(tNumIdMed, KeyAscii)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The session count uses the same filter with a limit of 3 and mode "N".
    ''' </summary>
    Private Sub tNbSeance_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tNbSeance.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(tNbSeance, KeyAscii, 3, "N", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Uses Sunday-first numbering, the same as VB's Weekday: 1 gives "Dimanche" and 7 gives
    ''' "Samedi". Any other value, including a fraction such as 2.5, matches no case and returns "",
    ''' because the result is set to "" first. An error also leaves "" after the message.
    ''' </summary>
    Function ClongJour(ByRef Num_Jour As Single) As String
        On Error GoTo L0
        ClongJour = ""
        Select Case Num_Jour
            Case 1
                ClongJour = "Dimanche"
            Case 2
                ClongJour = "Lundi"
            Case 3
                ClongJour = "Mardi"
            Case 4
                ClongJour = "Mercredi"
            Case 5
                ClongJour = "Jeudi"
            Case 6
                ClongJour = "Vendredi"
            Case 7
                ClongJour = "Samedi"
            Case Else

        End Select
        Exit Function
L0:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Critical, "ClongJour")
    End Function
    ''' <summary>
    ''' Maps 1 to 12 to French month names, for example 3 gives "Mars". Out-of-range months return
    ''' the "" set at the start.
    ''' </summary>
    Function ClongMois(ByRef i_month As Short) As String
        On Error GoTo L0
        ClongMois = ""
        Select Case i_month
            Case 1
                ClongMois = "Janvier"
            Case 2
                ClongMois = "Février"
            Case 3
                ClongMois = "Mars"
            Case 4
                ClongMois = "Avril"
            Case 5
                ClongMois = "Mai"
            Case 6
                ClongMois = "Juin"
            Case 7
                ClongMois = "Juillet"
            Case 8
                ClongMois = "Août"
            Case 9
                ClongMois = "Septembre"
            Case 10
                ClongMois = "Octobre"
            Case 11
                ClongMois = "Novembre"
            Case 12
                ClongMois = "Décembre"
            Case Else

        End Select
        Exit Function
L0:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Critical, "ClongMois")

    End Function
    ''' <summary>
    ''' Pads each part with trailing spaces to a fixed width (10, 2, 10 and 4) and joins them,
    ''' giving a 26-character line whose columns line up in a fixed-pitch list. For example, "Mardi"
    ''' gets 5 spaces and a one-digit day gets 1 space. A part longer than its width makes the space
    ''' count negative, and the String constructor throws. This routine has no error handler, so
    ''' that exception goes to the caller.
    ''' </summary>
    Private Function FormatItemDate(ByRef sJour As String, ByRef sNumJour As String, ByRef sMois As String, ByRef sAnnee As String) As String
        Dim iLen(4) As Short
        Dim sComp(4) As String

        iLen(1) = 10
        sComp(1) = sJour & New String(" ", iLen(1) - Len(sJour))
        iLen(2) = 2
        sComp(2) = sNumJour & New String(" ", iLen(2) - Len(sNumJour))
        iLen(3) = 10
        sComp(3) = sMois & New String(" ", iLen(3) - Len(sMois))
        iLen(4) = 4
        sComp(4) = sAnnee & New String(" ", iLen(4) - Len(sAnnee))

        FormatItemDate = sComp(1) & sComp(2) & sComp(3) & sComp(4)

    End Function
    ''' <summary>
    ''' Runs only while the agenda is active. Each session of the series becomes one TableRDV row,
    ''' inserted or updated, and the booked rows are then linked in session order. A session is
    ''' skipped when the executant is not found in TableUsers, when compheure is set, or when the
    ''' hour or duration is empty.
    ''' </summary>
    Public Sub Creation_RDV_Agenda(ByRef lNumSerie As Integer)
        Dim ra_seance As DAO.Recordset
        Dim ra_tempo As DAO.Recordset
        Dim lInter() As Integer
        Dim iLInter As Short
        Dim lNumrdv As Integer
        Dim darHeureFin As Date
        On Error GoTo L1

        If FlgAgendaActif Then
            ra_seance = SqlSelect(db_pat, "seance_data", "where num_serie = " & lNumSerie)
            If ra_seance.RecordCount > 0 Then
                ' DAO reports an exact RecordCount only after the last record has been visited.
                ' MoveLast is therefore needed before sizing lInter, and MoveFirst restarts the
                ' walk.
                ra_seance.MoveLast()
                ' lInter is used from index 1. Index 0 is never filled.
                ReDim lInter(ra_seance.RecordCount)
                ra_seance.MoveFirst()
                iLInter = 1
                Do While Not ra_seance.EOF
                    lNumrdv = 0
                    ' SqlInit starts a fresh column list for every session, so values from the
                    ' previous session cannot leak into this one.
                    SqlInit()
                    SqlAjout("PreneurRDV", Medecin.nom & " " & Medecin.prenom)
                    ra_tempo = SqlSelect(db_agenda, "TableUsers", "where Utilisateur = '" & SqlStr(cExecutant) & "'", , , "Utilisateur")
                    If ra_tempo.RecordCount = 0 Then
                        ctrl_rdv()
                    Else
                        SqlAjout("Utilisateur", ra_tempo.Fields("[N°]"))
                        SqlAjout("DateRDV", CDate(ra_seance.Fields("date_seance").Value))
                        ' Only sessions with no compheure and with a set hour get an appointment.
                        ' A session with compheure set is skipped even when it has an hour.
                        If ra_seance.Fields("compheure").Value = "" Then
                            If ra_seance.Fields("heure_seance").Value <> "" Then
                                SqlAjout("HeureDebut", "#" & ra_seance.Fields("heure_seance").Value)
                            Else
                                ctrl_rdv()
                                GoTo seq_suivante
                            End If
                        Else
                            ctrl_rdv()
                            GoTo seq_suivante
                        End If

                        If ra_seance.Fields("heure_seance").Value = "" Or ra_seance.Fields("duree").Value = "" Then
                            ctrl_rdv()
                            GoTo seq_suivante
                        Else
                            ' The duration is read as the minutes part of "00:" & duree and added
                            ' to the start time. For example, heure_seance "09:00" with duree "30"
                            ' gives "00:30", so HeureFin is 09:30.
                            darHeureFin = DateTime.FromOADate(CDate(ra_seance.Fields("heure_seance").Value).ToOADate() + CDate("00:" & ra_seance.Fields("duree").Value).ToOADate)
                            SqlAjout("HeureFin", "#" & darHeureFin)
                            SqlAjout("Lieu", "2")
                            SqlAjout("AutreLieu", "")
                            SqlAjout("Objet", "")
                            SqlAjout("Commentaire", "")
                            SqlAjout("Contact", ra_seance.Fields("num_patient"))
                            SqlAjout("Matériel", "")
                            SqlAjout("AutresIntervenants", "'(aucun)'", False)
                            SqlAjout("Prix", "0")
                            SqlAjout("Coût", "0")
                            SqlAjout("NumFact", "")
                            SqlAjout("DateFact", CDate(ra_seance.Fields("date_seance").Value))
                            SqlAjout("SSTrait", "0")

                            ' Both links are written as 0 here and filled in after the loop. An
                            ' appointment that ends up alone therefore keeps no link from an
                            ' earlier run.
                            SqlAjout("Précédent", "0")
                            SqlAjout("Suivant", "0")
                            SqlAjout("CodeRDV", "1")
                            SqlAjout("Temp", "")

                            ' A session with num_rdv 0 has no appointment yet. The number returned
                            ' by the insert is written back to the session, and SqlInit must come
                            ' first because the insert has used up the column list.
                            If ra_seance.Fields("num_rdv").Value = 0 Then
                                lNumrdv = SqlInsert(db_agenda, "TableRDV")

                                SqlInit()
                                SqlAjout("num_rdv", lNumrdv)
                                SqlUpdate(db_pat, "seance_data", "where num = " & ra_seance.Fields("num").Value)
                            Else
                                ' Already booked: the same fields overwrite the existing
                                ' appointment found by its number.
                                lNumrdv = ra_seance.Fields("num_rdv").Value
                                SqlUpdate(db_agenda, "TableRDV", "where [N°] = " & lNumrdv)

                            End If


                        End If

                    End If

' lNumrdv is recorded only for sessions that were booked; skipped sessions are left out.
seq_suivante:
                    ' ra_tempo is closed on every pass, including passes that jumped here for a
                    ' skipped session.
                    ra_tempo.Close()
                    ra_seance.MoveNext()
                    If lNumrdv <> 0 Then
                        lInter(iLInter) = lNumrdv
                        iLInter = iLInter + 1
                    End If
                Loop
                ' Trims lInter to the booked entries. For example, with 4 sessions of which 3 were
                ' booked, iLInter ends at 4 and the upper bound becomes 3. With none booked, the
                ' upper bound becomes 0.
                ReDim Preserve lInter(iLInter - 1)
                ' Links are written only when at least two appointments exist. With A, B and C: A
                ' gets Suivant=B, B gets Précédent=A and Suivant=C, and C gets Précédent=B. The
                ' ends keep the 0 values written during the loop.
                If UBound(lInter) > 1 Then
                    For iLInter = 1 To UBound(lInter)
                        SqlInit()
                        If iLInter > 1 Then
                            SqlAjout("Précédent", lInter(iLInter - 1))
                        End If
                        If iLInter < UBound(lInter) Then
                            SqlAjout("Suivant", lInter(iLInter + 1))
                        End If
                        SqlUpdate(db_agenda, "TableRDV", "where [N°] = " & lInter(iLInter))
                    Next
                End If

            End If
            ra_seance.Close()
        End If
        Exit Sub

' Any error stops the whole run. Appointments already written stay in place, and the linking pass
' does not run.
L1:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "Creation_RDV_Agenda")
        If Not ra_seance Is Nothing Then ra_seance.Close()

    End Sub

    Public Sub ctrl_rdv()
    End Sub
    ''' <summary>
    ''' Detaches every session of the series by setting num_serie to 0. The rows remain, and the
    ''' next call below is what removes them.
    ''' </summary>
    Private Sub InitSeances(ByRef lNumSerie As Integer)
        SqlInit()
        SqlAjout("num_serie", 0, False)
        SqlUpdate(db_pat, "seance_data", "where num_serie = " & lNumSerie, 0, False)

    End Sub
    Private Sub EffaceSeanceSansSerie()
        ' Deletes detached sessions (num_serie 0), but only those whose num is above 100. Rows
        ' numbered 100 or below are kept. Calling InitSeances first makes a series' sessions fall
        ' under this delete.
        SqlDelete(db_pat, "seance_data", "where num_serie = 0 and num > 100", 0)

    End Sub
    ''' <summary>
    ''' For the current patient, finds session and series rows that point to a consultation that no
    ''' longer exists in consult_data, and resets their num_consult to 0. Sessions also have
    ''' pointage cleared. Series only lose the link.
    ''' </summary>
    Public Sub ctrl_serie_seance_consult()
        Dim rs_seance As DAO.Recordset
        Dim rs_serie As DAO.Recordset

        rs_seance = SqlSelect(db_pat, "seance_data", "where num_consult > 0 and num_patient = " & patient.NumPatient, "", "", "", "", 0, False)
        If rs_seance.RecordCount > 0 Then
            Do While Not rs_seance.EOF
                If SqlTestPresenceEnr(db_consult, "consult_data", CInt(rs_seance.Fields("num_consult").Value)) = False Then
                    SqlInit()
                    SqlAjout("num_consult", 0, False)
                    SqlAjout("pointage", "", False)
                    SqlUpdate(db_pat, "seance_data", "where num = " & rs_seance.Fields("num").Value, 0, False)
                End If

                rs_seance.MoveNext()
            Loop

        End If
        rs_seance.Close()

        rs_serie = SqlSelect(db_pat, "serie_data", "where num_consult > 0 and num_patient = " & patient.NumPatient, "", "", "", "", 0, False)
        If rs_serie.RecordCount > 0 Then
            Do While Not rs_serie.EOF
                If SqlTestPresenceEnr(db_consult, "consult_data", CInt(rs_serie.Fields("num_consult").Value)) = False Then
                    SqlInit()
                    SqlAjout("num_consult", 0, False)
                    SqlUpdate(db_pat, "serie_data", "where num = " & rs_serie.Fields("num").Value, 0, False)
                End If

                rs_serie.MoveNext()
            Loop

        End If
        rs_serie.Close()

    End Sub
    ''' <summary>
    ''' Copies one grid row into the planning controls. A date switches to fixed-date mode. Both
    ''' hour boxes are cleared first, so at most one ends up checked: with compheure set, the hour
    ''' goes to PlageH; with compheure empty, it goes to HoraireImp. A row with no hour leaves both
    ''' unchecked.
    ''' </summary>
    Private Sub affiche_plannif_seance(ByRef lNumRow As Integer)
        Dim sComboItemData As String
        If lSeances.get_TextMatrix(lNumRow, iColDate) <> "" Then
            Filtre(1).Checked = True
            DateFixe._Value = extract_date_seance(lSeances.get_TextMatrix(lNumRow, iColDate))
        End If

        sComboItemData = lSeances.get_TextMatrix(lNumRow, iColcompHeure)
        SelCombo(sComboItemData, cAvant)
        CheckPlageH.CheckState = System.Windows.Forms.CheckState.Unchecked
        CheckImpH.CheckState = System.Windows.Forms.CheckState.Unchecked

        If lSeances.get_TextMatrix(lNumRow, iColcompHeure) <> "" Then
            If lSeances.get_TextMatrix(lNumRow, iColHeure) <> "" Then
                CheckPlageH.CheckState = System.Windows.Forms.CheckState.Checked
                PlageH.Value = lSeances.get_TextMatrix(lNumRow, iColHeure)
            End If
        Else
            If lSeances.get_TextMatrix(lNumRow, iColHeure) <> "" Then
                CheckImpH.CheckState = System.Windows.Forms.CheckState.Checked
                HoraireImp.Value = lSeances.get_TextMatrix(lNumRow, iColHeure)
            End If

        End If
        cDuree.Text = lSeances.get_TextMatrix(lNumRow, iColDuree)

    End Sub
    ''' <summary>
    ''' Checks run in order: an act must be chosen, then a prescription date entered. After that,
    ''' Filtre(1) decides between the single fixed-date path and the weekday path. Each missing item
    ''' shows a message and stops without adding anything.
    ''' </summary>
    Private Sub frm_ajout_modif_seance(ByRef FlgAjout As Boolean)
        Dim bValidJour As Boolean
        Dim bFlgTout As Boolean
        Dim sNumSerie As String
        Dim iLPrev As Short
        Dim sPreHScHeure As String
        Dim lNumRow As Integer
        Dim bFlgFirst As Boolean

        If cnomenclature.Text <> "" Then
            If tDateP.Text <> "" Then
                sPreHScHeure = ""
                If CheckImpH.CheckState = System.Windows.Forms.CheckState.Checked Then
                    sPreHScHeure = HoraireImp.Value
                End If
                ' If both hour options are checked, PlageH wins because it is assigned last.
                If CheckPlageH.CheckState = System.Windows.Forms.CheckState.Checked Then
                    sPreHScHeure = PlageH.Value
                End If
                If FlgAjout = False Then
                    lNumRow = lSeances.Row
                End If
                If Filtre(1).Checked Then
                    If CtrlDateSeance(DateFixe._Value, tDateP.Text) Then
                        ' The preview list is offset by one from the grid, so preview index i
                        ' matches grid row i + 1. The same offset is used for the series number
                        ' below.
                        If CtrlEtatSeance(lSeances.get_TextMatrix(lPreview.SelectedIndex + 1, iColPointage), FlgAjout) Then
                            If FlgAjout Then
                                sNumSerie = "0"
                            Else
                                sNumSerie = lSeances.get_TextMatrix(lPreview.SelectedIndex + 1, iColNumSeance)
                            End If
                            iLPrev = Val(CStr(lSeances.Rows - 1))
                            bFlgTout = False
                            add_seance(tDateDeb, tDateFin, FlgAjout, bValidJour, bFlgFirst, bFlgTout, lNumRow)
                            maj_bouton()
                            ' bValidJour is not set on this path before add_seance runs. Saving
                            ' and refreshing therefore depend on its value after that call.
                            If FlgAjout And bValidJour Then
                                frm_enr_seance(lSeances, lPreview.Items.Count, num_serie_active)
                                If bValidJour Then
                                    maj_enr()
                                    maj_ecran()
                                End If
                            Else


                            End If
                        End If

                    End If
                Else
                    sNumSerie = "0"
                    bValidJour = False
                    ' Any one of the eight day boxes, _Jour_0 to _Jour_7, is enough to allow
                    ' planning.
                    If _Jour_0.Checked Then bValidJour = True
                    If _Jour_1.Checked Then bValidJour = True
                    If _Jour_2.Checked Then bValidJour = True
                    If _Jour_3.Checked Then bValidJour = True
                    If _Jour_4.Checked Then bValidJour = True
                    If _Jour_5.Checked Then bValidJour = True
                    If _Jour_6.Checked Then bValidJour = True
                    If _Jour_7.Checked Then bValidJour = True
                    If bValidJour Then
                        If tDateDeb.Text <> "" Then
                            bFlgFirst = True

                            ' A start date plus either an end date or a session count is required.
                            If tDateFin.Text <> "" Or tNbSeance.Text <> "" Then
                                iLPrev = Val(CStr(lSeances.Rows - 1))
                                bFlgTout = True
                                ' The first call runs with bFlgTout True. The second call, with
                                ' bFlgTout False, runs only if bFlgFirst is still True afterwards.
                                ' The active series and its counters are then reloaded from the
                                ' cserie selection.
                                add_seance(tDateDeb, tDateFin, FlgAjout, bValidJour, bFlgFirst, bFlgTout, lNumRow)
                                If bFlgFirst Then
                                    iLPrev = Val(CStr(lSeances.Rows - 1))
                                    bFlgTout = False
                                    add_seance(tDateDeb, tDateFin, FlgAjout, bValidJour, bFlgFirst, bFlgTout, lNumRow)
                                    maj_bouton()
                                    maj_enr()
                                    num_serie_active = Val(Str(VB6.GetItemData(cserie, cserie.SelectedIndex)))
                                    maj_compteurs(num_serie_active)
                                    maj_bouton()
                                End If
                            Else
                                MsgBox("Veuillez indiquer soit la date de fin des séances soit le nombre de séances à planifier !", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
                                tDateFin.Focus()
                            End If
                        Else
                            MsgBox("Veuillez renseigner la date de début des séances de soins !", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
                            tDateDeb.Focus()
                        End If
                    Else
                        MsgBox("Veuillez sélectionner au moins un jour de la semaine !", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
                    End If
                End If
            Else
                MsgBox("Veuillez d'abord renseigner la date de prescription !", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
                If tDateP.Enabled Then
                    tDateP.Focus()
                End If
            End If
        Else
            MsgBox("Veuillez choisir l'acte que vous voulez plannifier !", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
        End If

    End Sub
End Class
