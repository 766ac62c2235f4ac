' Loads a care series and its sessions into this form, saves edits back to the series and session
' tables, and sets which controls are usable. maj_ecran reads the selected series from serie_data
' and lists its sessions from seance_data. It then refreshes the counters through maj_compteurs
' and the control states through maj_bouton. maj_enr checks the required fields, inserts or
' updates serie_data, reloads the series combo, may create a pending consultation, then saves
' every grid row and the agenda appointments. Both directions use the same markers for empty
' fields: a date of 01/01/1900 and a session count of -1.
Option Compare Text
Option Explicit On

Imports DAO
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports DMPLibrary
Imports Teleservices
Imports Teltarex.BasSysteme
Imports Teltarex.basseances

Partial Friend Class frmSeance
    Inherits System.Windows.Forms.Form
#Disable Warning BC42105 ' Function does not return a value on all code paths


    ''' <summary>
    ''' Only loads data when the selected combo entry carries a positive series number. With no
    ''' selection it switches to creation mode through init_ecran. On success it ends by calling
    ''' maj_bouton. On error the handler restores the grid, preview, cursor and flag, but does not
    ''' call maj_bouton.
    ''' </summary>
    Public Sub maj_ecran()
        'met à jour l'affichage d'une série de soins
        On Error GoTo erreur

        ' Stays True for the whole refill and is reset on both the normal path and the error path.
        flg_maj_ecran = True
        Dim lNumSerie As Integer = 0
        ' No series is active while loading; the real number is set only after a successful load,
        ' so an error leaves it at 0.
        num_serie_active = 0
        Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Me.Cursor = Windows.Forms.Cursors.WaitCursor

        Dim sDbPointage, sDbSuivi, sDbNomPrestation, sDbActe As String
        Dim sDbSerieActe As String
        Dim rs As DAO.Recordset

        If cserie.SelectedIndex > -1 Then
            ' An entry whose item data is 0 or less has no stored series, so nothing is read, yet
            ' its value is still copied to num_serie_active below.
            If GetItemData(cserie, cserie.SelectedIndex) > 0 Then
                'recherche des caractéristiques de la série
                rs = SqlSelect(db_pat, "serie_data", "where num = " & GetItemData(cserie, cserie.SelectedIndex), "", "", "", "", 0, False)
                If rs.RecordCount > 0 Then
                    lNumSerie = rs.Fields("num").Value
                    bascombo.sel_combo(cMedecin, rs.Fields("nom_med").Value)
                    cMedecin.Text = rs.Fields("nom_med").Value
                    ' The handler runs before the identifier and phone boxes are filled, so any
                    ' value it writes there is replaced by the stored ones.
                    cMedecin_SelectedIndexChanged(cMedecin, New System.EventArgs)
                    tNumIdMed.Text = rs.Fields("id_med").Value
                    tTelMed.Text = rs.Fields("tel_med").Value

                    'si la date de prescription existe déjà et quel est modifiée, on relit la carte vitale
                    If tDateP.Text <> "" Then
                        ' The shown text is compared with the stored date in the same dd/mm/yyyy
                        ' form; any difference clears FlgReLectureCV.
                        If tDateP.Text <> Format(rs.Fields("date_prescription").Value, "dd/mm/yyyy") Then
                            FlgReLectureCV = False
                        End If
                    End If
                    tDateP.Text = Format(rs.Fields("date_prescription").Value, "dd/mm/yyyy")

                    ' 01/01/1900 is the empty-date marker written by maj_enr, so it is shown as a
                    ' blank box.
                    If rs.Fields("date_deb").Value <> CDate("01/01/1900") Then
                        tDateDeb.Text = Format(rs.Fields("date_deb").Value, "dd/mm/yyyy")
                    Else
                        tDateDeb.Text = ""
                    End If

                    If rs.Fields("date_fin").Value <> CDate("01/01/1900") Then
                        tDateFin.Text = Format(rs.Fields("date_fin").Value, "dd/mm/yyyy")
                    Else
                        tDateFin.Text = ""
                    End If

                    ' -1 is the "no count" marker written by maj_enr when the session count box
                    ' was left blank.
                    If rs.Fields("nb_seance").Value > -1 Then
                        tNbSeance.Text = rs.Fields("nb_seance").Value
                    Else
                        tNbSeance.Text = ""
                    End If

                    ' Kept as the fallback act for every session whose own acte field is empty.
                    sDbSerieActe = rs.Fields("acte").Value
                    maj_nomenclature(cnomenclature, sDbSerieActe, rs.Fields("montant_acte").Value)
                    TtexteActe.Text = rs.Fields("texte_acte").Value

                    sDescriptionSerie = TtexteActe.Text

                    'affiche les séances
                    lSeances.Redraw = False
                    ' Grid redraw is off and the preview hidden while rows are added; both are
                    ' turned back on after the loop and also in the error handler.
                    lPreview.Visible = False
                    init_lseances(lSeances, False, False, True, lPreview)

                    rs.Close()
                    ' With the mask checked, sessions with pointage 'P' are left out. Both queries
                    ' sort by date then hour, so the grid rows follow the order of the sessions in
                    ' time.
                    If CheckMaskSeance.Checked Then
                        rs = SqlSelect(db_pat, "seance_data", "where num_serie = " & lNumSerie & " and pointage <> 'P'", "order by date_seance, heure_seance", "", "", "", 0, False)
                    Else
                        rs = SqlSelect(db_pat, "seance_data", "where num_serie = " & lNumSerie, "order by date_seance, heure_seance", "", "", "", 0, False)
                    End If
                    If rs.RecordCount > 0 Then
                        Do Until rs.EOF
                            sDbPointage = rs.Fields("pointage").Value
                            sDbSuivi = FormatSuivi((rs.Fields("suivi").Value))

                            sDbNomPrestation = DecodeNomPrestation((rs.Fields("num_complement").Value))

                            If Not rs.Fields("acte").Value = "" Then
                                sDbActe = rs.Fields("acte").Value
                            Else
                                'on prend l'acte de la série
                                sDbActe = sDbSerieActe
                            End If

                            ' Each record becomes one grid and preview row, with the formatted
                            ' follow-up text and the decoded service name.
                            Call Ajoute_Modifie_seance(True, lSeances, False, False, True, rs.Fields("num").Value, sDbPointage, rs.Fields("date_seance").Value, rs.Fields("compheure").Value, rs.Fields("heure_seance").Value, rs.Fields("duree").Value, sDbActe, item_exec(rs.Fields("num_exec").Value, False), lPreview, "", "", 0, "", sDbSuivi, "", "", sDbNomPrestation)

                            rs.MoveNext()
                        Loop
                    End If

                    ' Counts are taken from the database over the whole series, so sessions hidden
                    ' by the mask still count. For example, 5 sessions with 2 marked 'P' show 3
                    ' rows but 5 planned.
                    Call maj_compteurs(lNumSerie)

                    'réaffiche
                    lSeances.Redraw = True
                    lPreview.Visible = True

                End If
                ' Closes the session recordset, or the series recordset when no series record was
                ' found.
                rs.Close()

            End If

            num_serie_active = Val(GetItemData(cserie, cserie.SelectedIndex))
        Else 'on est en mode création de série
            init_ecran(True)
        End If

        Cursor.Current = Windows.Forms.Cursors.Default
        Me.Cursor = Windows.Forms.Cursors.Default
        flg_maj_ecran = False
        maj_bouton()
        Exit Sub

erreur:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "maj_ecran")
        FermeRecordset(rs)
        lSeances.Redraw = True
        lPreview.Visible = True
        Cursor.Current = Windows.Forms.Cursors.Default
        Me.Cursor = Windows.Forms.Cursors.Default
        flg_maj_ecran = False
    End Sub

    ''' <summary>
    ''' Does nothing when rs is Nothing, for example after an error raised before the first query.
    ''' Resume Next also ignores a recordset that is already closed.
    ''' </summary>
    Private Sub FermeRecordset(ByVal rs As DAO.Recordset)
        On Error Resume Next
        If rs IsNot Nothing Then rs.Close()
    End Sub

    ''' <summary>
    ''' Runs three COUNT queries on the series' sessions. For example, pointages '', 'X', 'P' and
    ''' 'T' give 4 planned, 2 pointed ('X' and 'P') and 1 TLA. maj_bouton reads these boxes to
    ''' decide what stays editable. lNumSerie is only read here.
    ''' </summary>
    Public Sub maj_compteurs(ByRef lNumSerie As Integer)
        'calcule le nombre de séances pointées et le nombre de séances planifiées

        Dim rs As DAO.Recordset

        rs = SqlSelect(db_pat, "seance_data", "where num_serie = " & lNumSerie, "", "COUNT(num)", "", "", 0, False)
        tNbPlanif.Text = rs.Fields(0).Value
        rs.Close()

        rs = SqlSelect(db_pat, "seance_data", "where num_serie = " & lNumSerie & " and pointage <> '' And pointage <> 'T'", "", "COUNT(num)", "", "", 0, False)
        tNbPointe.Text = rs.Fields(0).Value
        rs.Close()

        rs = SqlSelect(db_pat, "seance_data", "where num_serie = " & lNumSerie & " and pointage = 'T'", "", "COUNT(num)", "", "", 0, False)
        tNbTLA.Text = rs.Fields(0).Value
        rs.Close()

    End Sub

    ''' <summary>
    ''' Line feeds are dropped and carriage returns become spaces, so a CRLF pair turns into one
    ''' space. The text is then cut to 65 characters. A 70-character note gives its first 65
    ''' characters plus "..."; a note of exactly 65 characters gets no ellipsis.
    ''' </summary>
    Private Function FormatSuivi(ByRef sDbSuivi As String) As Object
        'renvoi le texte du suivi formaté
        On Error Resume Next
        Dim iTailleSuivi As Short
        Dim sTexte As String

        iTailleSuivi = 65

        sTexte = sDbSuivi
        sTexte = Replace(sTexte, vbLf, "")
        sTexte = Replace(sTexte, vbCr, " ")

        FormatSuivi = Microsoft.VisualBasic.Left(sTexte, iTailleSuivi)
        If Len(sTexte) > iTailleSuivi Then
            FormatSuivi = FormatSuivi & "..."
        End If

    End Function

    ''' <summary>
    ''' Returns True after a save, and also when the save button is disabled (nothing to save). It
    ''' returns False when no series is selected, with no message in that case, and False after any
    ''' failed check, where a message is shown.
    ''' </summary>
    Public Function maj_enr() As Boolean
        'Enregistre la série
        Dim i, j As Short
        Dim k As Integer
        Dim sTexte As String
        Dim sMontantActe As String


        sTexte = ""
        sMontantActe = ""
        Dim rs As Recordset = Nothing
        maj_enr = False

        'vérification des champs obligatoires
        If cserie.SelectedIndex > -1 And cserie.Text <> "" Then
            If enregistre.Enabled Then
                ' One row means only the fixed first row exists, i.e. the series has no sessions
                ' yet.
                If lSeances.Rows > 1 Then
                    If tDateP.Text <> "" Then
                        If cnomenclature.Text <> "" And cnomenclature.SelectedIndex > -1 Then
                            ' A chosen act whose item data is 0 or less has no usable number, so
                            ' the user is asked to save the nomenclature again.
                            If Val(GetItemData(cnomenclature, cnomenclature.SelectedIndex)) > 0 Then

                                Cursor.Current = Windows.Forms.Cursors.WaitCursor

                                ' The opened table is positioned on the existing record for an
                                ' update, and on the saved record again after the write.
                                OuvertureTable(db_pat, rs, "serie_data", 0, False, "")

                                If GetItemData(cserie, cserie.SelectedIndex) > 0 Then
                                    'modification d'une série
                                    i = GetItemData(cserie, cserie.SelectedIndex)
                                    Call SelEnrTb(i, rs, IdErreurSelEnrTbMessageEtEnr0, "")
                                    FlgAjoutSerie = False
                                Else
                                    'Création d'une nouvelle série
                                    FlgAjoutSerie = True
                                End If

                                With prescripteur
                                    .date_prescription = tDateP.Text
                                    ' The last character of tNumIdMed is the key and the rest is
                                    ' the number, e.g. "123456789" gives "12345678" and key "9";
                                    ' an empty field gives an empty number and key.
                                    .num_identification_prescripteur = Microsoft.VisualBasic.Left(tNumIdMed.Text, Math.Max(Len(tNumIdMed.Text) - 1, 0))
                                    .cle_identification_prescripteur = Microsoft.VisualBasic.Right(tNumIdMed.Text, 1)
                                End With

                                ' Fills sTexte with the act name and sMontantActe with its amount
                                ' for the chosen nomenclature number; both are stored in the
                                ' series and the name is also used to build the series title.
                                Call renvoi_nom_montant_acte(Val(GetItemData(cnomenclature, cnomenclature.SelectedIndex)), sTexte, sMontantActe)

                                ' Starts a new field list; each SqlAjout adds one field, and the
                                ' list is consumed by SqlInsert or SqlUpdate below.
                                Call SqlInit()
                                Call SqlAjout("num_medecin", CShort(Medecin.NumMedecin), False)
                                Call SqlAjout("num_patient", patient.NumPatient, False)
                                ' The title joins sDebNomSerie, the prescription date, " (" and
                                ' the act name.
                                Call SqlAjout("nom", sDebNomSerie & tDateP.Text & " (" & sTexte, False)
                                Call SqlAjout("nom_med", cMedecin.Text, False)
                                Call SqlAjout("id_med", tNumIdMed.Text, False)
                                Call SqlAjout("tel_med", tTelMed.Text, False)
                                Call SqlAjout("date_prescription", CDate(tDateP.Text), False)
                                If tDateDeb.Text <> "" Then
                                    Call SqlAjout("date_deb", CDate(tDateDeb.Text), False)
                                Else
                                    ' Blank start and end dates are stored as 01/01/1900, which
                                    ' maj_ecran turns back into empty boxes.
                                    Call SqlAjout("date_deb", CDate("01/01/1900"), False)
                                End If
                                If tDateFin.Text <> "" Then
                                    Call SqlAjout("date_fin", CDate(tDateFin.Text), False)
                                Else
                                    Call SqlAjout("date_fin", CDate("01/01/1900"), False)
                                End If
                                If tNbSeance.Text <> "" Then
                                    Call SqlAjout("nb_seance", tNbSeance.Text, False)
                                Else
                                    ' A blank session count is stored as -1, which maj_ecran shows
                                    ' again as an empty box.
                                    Call SqlAjout("nb_seance", -1, False)
                                End If
                                Call SqlAjout("acte", sTexte, False)
                                Call SqlAjout("montant_acte", sMontantActe, False)
                                Call SqlAjout("texte_acte", TtexteActe.Text, False)


                                If FlgAjoutSerie Then
                                    ' For a new series, i receives the number returned by the
                                    ' insert and is used from here on.
                                    i = SqlInsert(db_pat, "serie_data", 0)
                                Else
                                    Call SqlUpdate(db_pat, "serie_data", "where num = " & i, 0, False)
                                End If

                                Call SelEnrTb(i, rs, IdErreurSelEnrTbMessageEtEnr0, "")
                                ' Set while the series combo is rebuilt and the saved series
                                ' reselected. k keeps the series number because i is reused as the
                                ' row counter further down.
                                flg_maj_ecran = True
                                k = i
                                Call ini_combo_serie(cserie, patient.NumPatient, CheckAfficheCloture.Checked)
                                Call SelItem(k, cserie, -1)
                                flg_maj_ecran = False
                                rs.Close()

                                ' A pending consultation is created for every new series. For an
                                ' existing one, it is created only when the series is not closed
                                ' and its num_consult is 100 or less or has no consult_data
                                ' record.
                                Dim first_time As Boolean = True

                                If Not FlgAjoutSerie Then
                                    rs = SqlSelect(db_pat, "serie_data", "where num = " & CStr(i), "", "", "", "", 0, False)
                                    If rs.RecordCount > 0 Then
                                        j = rs("num_consult").Value
                                        If rs("cloture").Value = True Then
                                            first_time = False
                                        End If
                                        rs.Close()
                                        rs = SqlSelect(db_consult, "consult_data", "where num = " & CStr(j), "", "", "", "", 0, False)
                                        ' Both conditions are checked; a found consultation with
                                        ' number 50, for example, still leaves first_time True.
                                        If rs.RecordCount > 0 And j > 100 Then
                                            first_time = False
                                        End If
                                    End If
                                    ' Closes the consult_data recordset, or the serie_data one
                                    ' when no series record was found.
                                    rs.Close()
                                End If

                                If first_time Then
                                    Call CreationConsultEnAttente(i)
                                End If

                                ' Every grid row is saved under series k, including rows without a
                                ' session number. Rows that already have a session number first
                                ' get their pointage refreshed from chaine_pointage.
                                For i = 1 To lSeances.Rows - 1
                                    If Val(lSeances.TextMatrix(i, iColNumSeance)) > 0 Then
                                        lSeances.TextMatrix(i, iColPointage) = chaine_pointage(Val(lSeances.TextMatrix(i, iColNumSeance)))
                                    End If
                                    Call frm_enr_seance(lSeances, i, k)

                                Next
                                ' Agenda appointments are built only after all the session rows
                                ' are saved.
                                Call Creation_RDV_Agenda(k)
                                maj_enr = True

                                Cursor.Current = Windows.Forms.Cursors.Default
                            Else
                                MsgBox("Veuillez réenregistrer votre nomenclature !", vbExclamation)
                            End If
                        Else
                            MsgBox("Vous n'avez pas choisi l'acte à prescrire !", vbExclamation)
                            If cnomenclature.Enabled Then cnomenclature.Focus()

                        End If
                    Else
                        MsgBox("La date de prescription est obligatoire !", vbExclamation)
                        tDateP.Focus()
                    End If
                Else
                    MsgBox("Vous n'avez renseigné aucune séance pour cette série !", vbExclamation)
                End If
            Else
                ' With saving disabled there is nothing to write, and True lets the caller go on.
                maj_enr = True
            End If
        End If

    End Function

    ''' <summary>
    ''' Deletes the series' linked consultation when num_consult is positive, then all of its
    ''' sessions; the serie_data row itself is not deleted here.
    ''' </summary>
    Private Sub EffaceSeances(ByRef lNumSerie As Integer)
        'efface la série

        Dim rs As DAO.Recordset
        rs = SqlSelect(db_pat, "serie_data", "where num = " & lNumSerie, "", "", "", "", 0, False)
        If rs.RecordCount > 0 Then
            If rs.Fields("num_consult").Value > 0 Then
                Call SqlDelete(db_consult, "consult_data", "where num = " & rs.Fields("num_consult").Value, 0)
            End If
        End If
        rs.Close()

        Call SqlDelete(db_pat, "seance_data", "where num_serie = " & lNumSerie, 0)

    End Sub
    ''' <summary>
    ''' Dentists get a different label for the prescription date field.
    ''' </summary>
    Public Function Label_date_prescription() As String
        If MedecinDentiste() Then
            Label_date_prescription = "Date de début des soins ou date de proposition de prothèse dentaire:"
        Else
            Label_date_prescription = "Date du 1er acte :"
        End If
    End Function
    ''' <summary>
    ''' flg_maj_bouton blocks nested calls while the controls are being set. It is cleared only at
    ''' the end, so the order of the assignments below matters where later lines override earlier
    ''' ones.
    ''' </summary>
    Private Sub maj_bouton()
        'met à jour l'affichage en fonction du mode (consultation/ajout/modification)
        Dim flg_affiche_modif_seance As Boolean

        If flg_maj_bouton = True Then Exit Sub

        Call maj_flg_mode(False, False, True)
        flg_maj_bouton = True

        'contenu de la série
        FrPrescription.Enabled = False
        If cserie.SelectedIndex > -1 Then
            If flg_mode_ajout Or flg_mode_modif Then
                FrPrescription.Enabled = True
            End If
        End If

        ' The prescription fields are editable only while no session is pointed or TLA. For
        ' example, tNbPointe "2" locks them. This relies on maj_compteurs having filled those
        ' boxes.
        cMedecin.Enabled = (Val(tNbPointe.Text) = 0 And Val(tNbTLA.Text) = 0)
        tNumIdMed.Enabled = cMedecin.Enabled
        tTelMed.Enabled = cMedecin.Enabled
        tDateP.Enabled = cMedecin.Enabled
        tDateDeb.Enabled = cMedecin.Enabled
        tDateFin.Enabled = cMedecin.Enabled
        tNbSeance.Enabled = cMedecin.Enabled
        cnomenclature.Enabled = cMedecin.Enabled
        TmntActe.Enabled = cnomenclature.Enabled

        'Boutons
        ajoute.Enabled = Not flg_mode_ajout
        efface.Enabled = False
        BRbmt.Enabled = False

        ' Only a stored series can be reimbursed, and it can be deleted only while none of its
        ' sessions is pointed or TLA.
        If cserie.SelectedIndex > -1 Then
            If Val(GetItemData(cserie, cserie.SelectedIndex)) > 0 Then
                If Val(tNbPointe.Text) = 0 And Val(tNbTLA.Text) = 0 Then
                    efface.Enabled = True
                End If
                BRbmt.Enabled = True
            End If
        End If

        'bouton enreg uniquement actif en modif ou ajout dun ss
        enregistre.Enabled = ((flg_mode_ajout Or flg_mode_modif) And cnomenclature.SelectedIndex > -1)

        ' Compare mode 1 makes the search ignore case, so any spelling of "clôturée" in the series
        ' name turns off saving, whatever was decided above.
        If InStr(1, cserie.Text, "clôturée", 1) > 0 Then
            enregistre.Enabled = False
        End If

        Onglet.TabPages.Item(0).Enabled = (flg_mode_ajout Or flg_mode_modif)
        FrPlannif.Enabled = Onglet.TabPages.Item(0).Enabled


        'affichage de l'onglet pointage en fonction du nombre de seance pointe
        Onglet.TabPages.Item(1).Enabled = True
        ' In consultation mode an empty grid disables the pointage tab and shows tab 0; otherwise
        ' tab 1 is shown.
        If flg_mode_consult Then
            If lSeances.Rows = 1 Then
                Onglet.TabPages.Item(1).Enabled = False
                Onglet.SelectedIndex = 0
            Else
                Onglet.SelectedIndex = 1
            End If
        End If

        ' The day boxes and the public holiday option follow Filtre(2); when it is off, the
        ' holiday box is also unchecked below.
        _Jour_0.Checked = Filtre(2).Checked
        _Jour_1.Checked = Filtre(2).Checked
        _Jour_2.Checked = Filtre(2).Checked
        _Jour_3.Checked = Filtre(2).Checked
        _Jour_4.Checked = Filtre(2).Checked
        _Jour_5.Checked = Filtre(2).Checked
        _Jour_6.Checked = Filtre(2).Checked
        _Jour_7.Checked = Filtre(2).Checked
        Ferie.Enabled = Filtre(2).Checked

        If Filtre(2).Checked = False Then
            _Jour_0.Checked = False
            _Jour_1.Checked = False
            _Jour_2.Checked = False
            _Jour_3.Checked = False
            _Jour_4.Checked = False
            _Jour_5.Checked = False
            _Jour_6.Checked = False
            _Jour_7.Checked = False
            Ferie.Checked = False
        End If

        ' The fixed date goes back to today whenever Filtre(1) is off, so it starts from today
        ' when that filter is turned on again.
        If Filtre(1).Checked = False Then
            DateFixe._Value = CDate(BasSysteme.sDateJour)
        End If
        FrJours.Visible = Filtre(2).Checked
        DateFixe.Visible = Filtre(1).Checked
        BAjoutSeance.Enabled = (Filtre(1).Checked Or Filtre(2).Checked)
        BModifSeance.Enabled = (lPreview.SelectedIndex > -1 And (flg_mode_modif Or flg_mode_ajout) And Filtre(1).Checked)
        DateFixe.Enabled = Filtre(1).Checked

        ' The default label is switched to the unpoint label when exactly one grid row is selected
        ' and its pointage is "X".
        BPointe.Text = sPointeSeance

        flg_affiche_modif_seance = (lSeances.RowSel > 0 And (flg_mode_modif Or flg_mode_ajout))

        ' On tab 1 deleting depends on the grid selection; on other tabs it depends on the preview
        ' list selection.
        If Onglet.SelectedIndex = 1 Then
            BEffaceSeance.Enabled = flg_affiche_modif_seance
        Else
            BEffaceSeance.Enabled = (lPreview.SelectedIndex > -1 And (flg_mode_modif Or flg_mode_ajout))
        End If

        BPointe.Enabled = flg_affiche_modif_seance
        BSuivi.Enabled = (lSeances.RowSel > 0 And (flg_mode_modif Or flg_mode_ajout))
        BCompActe.Enabled = BSuivi.Enabled

        ' RowSel equal to Row means a single-row selection.
        If lSeances.RowSel > 0 And lSeances.RowSel - lSeances.Row = 0 Then
            If lSeances.TextMatrix(lSeances.Row, iColPointage) = "X" Then
                BPointe.Text = sDepointeSeance
            End If
        End If

        ' CheckState 1 is Checked.
        cAvant.Enabled = (CheckPlageH.CheckState = 1)
        PlageH.Enabled = (CheckPlageH.CheckState = 1)
        HoraireImp.Enabled = (CheckImpH.CheckState = 1)

        If mode_fse_patient > 0 Then
            BFacture.Text = "FSE / DRE"
        Else
            BFacture.Text = "Facture"
        End If

        ' An unpaid amount above zero shows the button in red; otherwise it takes the
        ' reimbursement button's colour.
        If tbPatient.Fields("impaye").Value > 0 Then
            BImpaye.ForeColor = System.Drawing.Color.Red
        Else
            BImpaye.ForeColor = BRbmt.ForeColor
        End If

        If VersionTeltarex = 4 Then
            BImpaye.Enabled = False
        End If

        ' Singular or plural labels are picked from the pointed and planned counts.
        LabSEff.Text = GestionPluriel(sLibelleSeanceEffectuee, Val(tNbPointe.Text))
        LabSEff.Refresh()
        LabSPlanif.Text = GestionPluriel(sLibelleSeancePlanifiee, Val(tNbPlanif.Text))
        LabSPlanif.Refresh()


        Call maj_lab_infos()

        ' Set last, so the prescriber version disables the reimbursement button even when a stored
        ' series enabled it above.
        If FlgVersionPrescripteur Then
            BNomen.Enabled = False
            BRbmt.Enabled = False
        End If

        flg_maj_bouton = False

    End Sub

End Class
