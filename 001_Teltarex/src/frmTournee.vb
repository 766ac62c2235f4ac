' Windows form that groups unpointed sessions from seance_data into rounds stored in tournee_data.
' The lSeance1 grid lists unpointed sessions in the DateDeb–DateFin range. The user copies
' selected rows into lSeance2, which is the session grid of the round chosen in cTournee, and can
' also attach patients through lPatTournee. Every change ends in maj_enr. It writes the round's
' sessions, patients and TLA patients back as ¤-delimited number strings, and saves each session's
' pointage and executant. Choosing a round rebuilds both lists from those strings. maj_ecran
' reloads lSeance1, and maj_bouton enables buttons according to the grid last clicked.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports ZenveLio

Friend Class frmTournee
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public values other forms may set; they are not read in this form.
    ''' </summary>
    Public n_data As Integer
    Public ModeForm As Short

    Const frm_efface As Boolean = True
    ''' <summary>
    ''' Menu index returned by FrmMdi.maj_frm at load; retour_Click passes it back to appel_frm_menu
    ''' to return to the calling screen.
    ''' </summary>
    Dim NumFrmRetour As Short
    Dim mem_session As Short
    Public KEcran As Double
    Public KEcranHorizontal As Double

    Dim NumClasseDoc As Short
    Dim nomFichier As String
    ''' <summary>
    ''' When True, maj_ecran returns at once. tnom_KeyDown sets it while moving the lnom selection
    ''' so that lnom_SelectedIndexChanged does not reload the whole session grid on each arrow key.
    ''' </summary>
    Dim bloc_maj_ecran As Boolean

    ''' <summary>
    ''' Record which session grid was clicked last. maj_bouton and BDelSeancePat_Click use them to
    ''' decide whether a selection in lSeance1 or lSeance2 is the one to act on, since both grids
    ''' keep a RowSel after losing focus.
    ''' </summary>
    Dim FlgFocuslseance1 As Boolean
    Dim FlgFocuslSeance2 As Boolean

    ''' <summary>
    ''' Printer settings filled by InitImprimante in frmTournee_Load and passed to ImprimeTournee by
    ''' BImprime_Click.
    ''' </summary>
    Private Imprimante As Teleservices.ImprimanteUtil.TypeImprimante

    ''' <summary>
    ''' Captions swapped on BPointeSeance by maj_bouton, depending on whether the current lSeance2
    ''' row is already pointed.
    ''' </summary>
    Const sPointeSeance As String = "Pointer séance"
    Const sDepointeSeance As String = "Dépointer séance"

    Private Sub BRecherche_Click()
        maj_ecran()
    End Sub

    Private Sub BTest_Click()

    End Sub

    ''' <summary>
    ''' Row 0 is the header, so the loop starts at 1. Each row is selected alone and pushed through
    ''' BAddSeance_Click, so every session gets the same checks and its own warning message if
    ''' refused.
    ''' </summary>
    Private Sub BAddAllSeance_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAddAllSeance.Click

        Dim i As Short

        For i = 1 To lSeance1.Rows - 1
            lSeance1.Row = i
            lSeance1.RowSel = i
            BAddSeance_Click(BAddSeance, New System.EventArgs())
        Next i

    End Sub

    ''' <summary>
    ''' Adds the patient selected in lnom to the round's patient list. If no round is selected, it
    ''' first offers to create one and stops if the user declines. The list item keeps the patient
    ''' number as ItemData, which EnrLPatient later saves in comp_pat.
    ''' </summary>
    Private Sub BAddPat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAddPat.Click

        If lnom.SelectedIndex > -1 Then
            If cTournee.SelectedIndex = -1 Then
                If Not frm_ajoute_tournee(True) Then Exit Sub
            End If
            lPatTournee.Items.Add(New VB6.ListBoxItem(VB6.GetItemString(lnom, lnom.SelectedIndex), VB6.GetItemData(lnom, lnom.SelectedIndex)))
            maj_enr()
        Else
            MsgBox("Veuillez sélectionner un Patient !", MsgBoxStyle.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Copies the selected lSeance1 rows, Row through RowSel, into the current round. A session is
    ''' accepted only if it exists, is still unpointed (pointage empty) and no earlier session of
    ''' its series is unpointed. The column indexes iColNumSeance, iColDate and iColPatient are read
    ''' after init_num_col_seance has run.
    ''' </summary>
    Private Sub BAddSeance_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAddSeance.Click

        Dim i As Short
        Dim res As Boolean

        Dim lNumSeance As Integer
        ' One-element array whose slot 0 is unused. AjouteSeanceTournee scans it from index 1, so
        ' the loop does nothing and new rows start with an empty TLA column.
        Dim lNumPatTLA(0) As Integer

        If lSeance1.RowSel > 0 Then

            init_num_col_seance(False, True)

            For i = lSeance1.Row To lSeance1.RowSel

                lNumSeance = Val(lSeance1.TextMatrix(i, iColNumSeance))

                If lNumSeance > 0 Then

                    Dim rSeance As DAO.Recordset = SqlSelect(db_pat, "seance_data", "where num = " & lNumSeance, "", "", "", "", 0, False)

                    If rSeance.RecordCount > 0 Then

                        If rSeance.Fields("pointage").Value = "" Then

                            res = controle_seance_pointee(rSeance.Fields("num_serie").Value, rSeance.Fields("date_seance").Value)

                            If res Then

                                ' A round is created on demand the first time a session is added.
                                ' If the user declines, Exit For abandons the rest of the
                                ' selection, but the grid is still saved below.
                                If cTournee.SelectedIndex = -1 Then
                                    If Not frm_ajoute_tournee(True) Then Exit For
                                End If

                                ' ItemData of cTournee holds the round number. A value of 0 or
                                ' less means there is no saved round to attach the session to.
                                If Val(VB6.GetItemData(cTournee, cTournee.SelectedIndex)) > 0 Then
                                    AjouteSeanceTournee(lNumSeance, lNumPatTLA)
                                Else
                                    MsgBox("Veuillez créer votre tournée !", MsgBoxStyle.Exclamation)
                                End If

                            Else

                                MsgBox("Impossible d'ajouter cette séance à votre tournée." & CrLf & CrLf & _
                                    "Des anciennes séances de cette série n'ont pas été pointées." & CrLf & CrLf & _
                                    "Veuillez effacer les séances non effectuées, ou les pointer si celles-ci ont été réalisées.", MsgBoxStyle.Exclamation)

                            End If

                        Else

                            MsgBox("Impossible d'ajouter la séance du " & lSeance1.TextMatrix(i, iColDate) & " pour le Patient " & lSeance1.TextMatrix(i, iColPatient) & CrLf & _
                                    "Cette séance a déjà été executée !", MsgBoxStyle.Exclamation)

                        End If

                        rSeance.Close()

                    End If

                End If

            Next i

            ' Runs again after the loop, and maj_enr then saves lSeance2, including the rows just
            ' appended, to the round and its sessions.
            init_num_col_seance(False, True)

            maj_enr()

        Else
            MsgBox("Veuillez sélectionner au moins une séance !", MsgBoxStyle.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Reads one session and appends a row for it to lSeance2. The row holds the pointage string,
    ''' date, time qualifier, time, act and series names, patient name, unpaid amount, rank in the
    ''' series and the TLA mark. lNumPatTLA is a 1-based list of patient numbers. If the session's
    ''' patient is in it, the TLA column is set to "X", which is how the marks saved in comp_pat_tla
    ''' are shown again.
    ''' </summary>
    Private Sub AjouteSeanceTournee(ByRef lNumSeance As Integer, ByRef lNumPatTLA() As Integer)

        Dim rSeance As DAO.Recordset = SqlSelect(db_pat, "seance_data", "where num = " & lNumSeance, "", "", "", "", 0, False)
        Dim sChainePoint, sNomPat, sNomActe, sNomSerie, sCtrlNom, sTarifPerso, sNbseance, sNbimpaye, sNomExec As String
        Dim sHeure As String
        Dim i As Short

        If rSeance.RecordCount > 0 Then

            sChainePoint = chaine_pointage(lNumSeance)

            With rSeance
                sNomPat = RecupNomPat(rSeance.Fields("num_patient").Value)
            End With

            With rSeance
                sNomSerie = RecupFieldSerie(rSeance.Fields("num_serie").Value, "nom")
            End With

            With rSeance
                sNomActe = RecupFieldSerie(rSeance.Fields("num_serie").Value, "acte")
            End With

            ' NumPatientSaisie is set before calcul_impaye_perso is called for the same patient,
            ' and the row's unpaid figure is computed for that patient.
            NumPatientSaisie = rSeance.Fields("num_patient").Value
            With rSeance
                sNbimpaye = calcul_impaye_perso(rSeance.Fields("num_patient").Value)
            End With
            sNbimpaye = PrixCadreDroite(sNbimpaye, 10, 0, 0, Nothing, Nothing)
            ' Produces "rank/total" within the series; for example, the third of five sessions by
            ' date gives "3/5".
            sNbseance = chaine_NbSeance(lNumSeance, rSeance.Fields("num_serie").Value)

            sNomExec = ""
            For i = 1 To UBound(lNumPatTLA)
                If lNumPatTLA(i) = rSeance.Fields("num_patient").Value Then
                    sNomExec = "X"
                    Exit For
                End If
            Next i

            ' The stored time qualifier is shortened for the grid: "avant" becomes "av", "après"
            ' becomes "ap", and anything else is left blank.
            If rSeance.Fields("compheure").Value = "avant" Then
                sHeure = "av"
            ElseIf rSeance.Fields("compheure").Value = "après" Then
                sHeure = "ap"
            Else
                sHeure = ""
            End If

            Ajoute_Modifie_seance(True, lSeance2, False, True, False, lNumSeance, sChainePoint, rSeance.Fields("date_seance").Value, sHeure, rSeance.Fields("heure_seance").Value, "", sNomActe, item_exec(rSeance.Fields("num_exec").Value, False), Nothing, sNomSerie, sNomPat, 0, sNbimpaye, "", sNbseance, sNomExec, "")

        End If

        ' Closed outside the If, so the recordset is closed even when the session number was not
        ' found.
        rSeance.Close()
        rSeance = Nothing

    End Sub

    ''' <summary>
    ''' Prints the selected round only when its ItemData holds a positive round number; otherwise
    ''' the click does nothing.
    ''' </summary>
    Private Sub BImprime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BImprime.Click

        Dim lNumTournee As Integer
        Dim sNotePrevol As String

        If cTournee.SelectedIndex > -1 Then
            If Val(VB6.GetItemData(cTournee, cTournee.SelectedIndex)) > 0 Then

                lNumTournee = Val(VB6.GetItemData(cTournee, cTournee.SelectedIndex))

                ImprimeTournee(lNumTournee, Imprimante)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Creates a patient through successive input boxes. The name prompt is pre-filled with the
    ''' search text in tnom. Cancelling or leaving the name or first name empty stops before
    ''' anything is written, while phone and address lines may be empty.
    ''' </summary>
    Private Sub BNewPat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BNewPat.Click

        Dim InitFeuille(5) As String
        Dim CreerPatient As Boolean

        InitFeuille(0) = InputBox("Veuillez saisir le NOM du Patient à créer :", "Nom du nouveau patient", tnom.Text)
        If InitFeuille(0) <> "" Then
            InitFeuille(1) = InputBox("Veuillez saisir le PRENOM du Patient à créer :", "Prénom du nouveau patient")
            If InitFeuille(1) <> "" Then
                InitFeuille(2) = InputBox("Veuillez saisir le n° de Téléphone du Patient à créer :", "Téléphone du nouveau patient")
                InitFeuille(3) = InputBox("Veuillez saisir la 1ERE LIGNE D'ADRESSE du Patient à créer :" & CrLf & " (ex:12 avenue des Tilleuls)", "Adresse 1 du nouveau patient")
                InitFeuille(4) = InputBox("Veuillez saisir la 2EME LIGNE D'ADRESSE du Patient à créer :" & CrLf & " (ex:69000 LYON)", "Adresse 2 du nouveau patient")

                ' InitPatient creates the patient record and returns its number. The SqlUpdate
                ' that follows fills the typed fields into that same record.
                NumPatientSaisie = InitPatient(0, Medecin.NumMedecin, False)

                SqlInit()

                SqlAjout("nom", InitFeuille(0), False)
                SqlAjout("prenom", InitFeuille(1), False)
                SqlAjout("date_nais", "01/01/????", False)
                SqlAjout("tel_pers", InitFeuille(2), False)
                ' Both address lines are stored in one adr_rue field, joined by a line break.
                SqlAjout("adr_rue", InitFeuille(3) & CrLf & InitFeuille(4), False)
                SqlAjout("annule", False, False)

                SqlUpdate(db_pat, "patient_data", "where num = " & NumPatientSaisie, 0, False)

                MsgBox("Le Patient " & InitFeuille(0) & " " & InitFeuille(1) & " a été créé avec succès !")
                init_ecran()
                tnom.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Points each lSeance2 row with a positive session number in turn. BPointeSeance_Click reloads
    ''' lSeance2 from the database after each pointing, so each pass works on the freshly rebuilt
    ''' grid.
    ''' </summary>
    Private Sub BPointeAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BPointeAll.Click

        Dim i As Short

        For i = 1 To lSeance2.Rows - 1
            If Val(lSeance2.TextMatrix(i, 0)) > 0 Then
                lSeance2.Row = i
                lSeance2.RowSel = i
                BPointeSeance_Click(BPointeSeance, New System.EventArgs())
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Toggles the "X" in column 9, the TLA mark, on every selected row. EnrLseance, reached
    ''' through maj_enr, turns the marked rows into the comp_pat_tla patient list of the round.
    ''' </summary>
    Private Sub BTLA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTLA.Click

        Dim i As Short

        If lSeance2.RowSel > 0 Then

            For i = lSeance2.Row To lSeance2.RowSel
                If lSeance2.TextMatrix(i, 9) = "" Then
                    lSeance2.TextMatrix(i, 9) = "X"
                Else
                    lSeance2.TextMatrix(i, 9) = ""
                End If
            Next i
            maj_enr()
        Else
            MsgBox("Veuillez sélectionner une séance ! ", MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Sub BAjoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAjoute.Click

        frm_ajoute_tournee(False)

    End Sub

    ''' <summary>
    ''' Loading runs in two phases. frm_prepare_fse_pdt must succeed first, and only then does the
    ''' user confirm the load done by frm_charge_tla. After loading, both grids are reloaded because
    ''' the preparation may have changed session pointage.
    ''' </summary>
    Private Sub BChargeTLA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BChargeTLA.Click

        Dim lNumTournee As Integer

        If cTournee.SelectedIndex > -1 Then

            lNumTournee = Val(VB6.GetItemData(cTournee, cTournee.SelectedIndex))
            If frm_prepare_fse_pdt(lNumTournee) Then

                If MsgBox("Confirmez-vous le chargement des factures dans le TLA ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    lNumTournee = Val(VB6.GetItemData(cTournee, cTournee.SelectedIndex))
                    frm_charge_tla(lNumTournee)

                    maj_ecran()
                    cTournee_SelectedIndexChanged(cTournee, New System.EventArgs())

                End If

            End If

        Else
            MsgBox("Veuillez sélectionner la tournée !", MsgBoxStyle.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Removes either the selected lSeance2 rows or, when that grid is not the active one, the
    ''' selected patient. The round and its sessions are saved afterwards through maj_enr.
    ''' </summary>
    Private Sub BDelSeancePat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BDelSeancePat.Click

        Dim i, ii, j, k As Short

        If cTournee.SelectedIndex > -1 Then

            If lSeance2.RowSel > 0 And FlgFocuslSeance2 Then

                For i = lSeance2.Row To lSeance2.RowSel
                    If lSeance2.TextMatrix(i, 9) = "X" Then
                        BTLA_Click(BTLA, New System.EventArgs())
                    End If
                    For ii = 0 To lSeance2.Cols - 1
                        lSeance2.TextMatrix(i, ii) = ""
                    Next ii
                Next i

                ' k is the number of removed rows, and i now points just past the selection. Later
                ' rows are copied up by k before the grid shrinks. For example, with Rows = 6 and
                ' rows 2–3 removed, k = 2, rows 4–5 move to 2–3 and Rows becomes 4.
                k = lSeance2.RowSel - lSeance2.Row + 1
                For ii = i To lSeance2.Rows - 1
                    For j = 0 To lSeance2.Cols - 1
                        lSeance2.TextMatrix(ii - k, j) = lSeance2.TextMatrix(ii, j)
                    Next j
                Next ii
                lSeance2.Rows = lSeance2.Rows - k

                maj_enr()
                maj_ecran()

            ElseIf lPatTournee.SelectedIndex > -1 Then

                If Val(VB6.GetItemData(lPatTournee, lPatTournee.SelectedIndex)) > 0 Then
                    lPatTournee.Items.RemoveAt(lPatTournee.SelectedIndex)
                    maj_enr()
                    maj_ecran()
                End If

            Else
                MsgBox("Veuillez sélectionner au moins une séance ou un Patient !", MsgBoxStyle.Exclamation)
            End If

        Else
            MsgBox("Veuillez sélectionner une tournée !", MsgBoxStyle.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Points or unpoints the session on the current lSeance2 row through frm_pointage_seance.
    ''' Sessions dated after today (sDateJour) are left untouched. The round grids are then rebuilt
    ''' from the database.
    ''' </summary>
    Private Sub BPointeSeance_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BPointeSeance.Click

        If Val(lSeance2.TextMatrix(lSeance2.Row, 0)) > 0 Then

            Dim rSeance As DAO.Recordset = SqlSelect(db_pat, "seance_data", "where num = " & CInt(Val(lSeance2.TextMatrix(lSeance2.Row, 0))), "", "", "", "", 0, False)
            If rSeance.RecordCount > 0 Then
                If rSeance.Fields("date_seance").Value <= CDate(sDateJour) Then
                    frm_pointage_seance(Me, lSeance2, rSeance.Fields("num_serie").Value)
                    cTournee_SelectedIndexChanged(cTournee, New System.EventArgs())
                End If
            End If
            rSeance.Close()

        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation, deletes the selected round and reloads the screen. delete_tournee
    ''' ignores round numbers of 100 or less.
    ''' </summary>
    Private Sub BSupprime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BSupprime.Click

        If cTournee.SelectedIndex > -1 Then
            If MsgBox("Confirmez-vous la suppression de la tournée : " & cTournee.Text & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation) = MsgBoxResult.Yes Then
                delete_tournee(VB6.GetItemData(cTournee, cTournee.SelectedIndex))
                init_ecran()
            End If
        Else
            MsgBox("Veuillez sélectionner une tournée à supprimer !", MsgBoxStyle.Exclamation)
        End If

    End Sub

    Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click

        init_ecran()

    End Sub

    ''' <summary>
    ''' Each change of selected round rebuilds lSeance2 and lPatTournee from the round's stored
    ''' strings. rempli_list_tournee triggers this as well when it selects the first round.
    ''' </summary>
    Private Sub cTournee_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cTournee.SelectedIndexChanged

        AfficheSeanceTournee(cTournee, lSeance2)
        AffichePatientTournee(cTournee, lPatTournee)

    End Sub

    Private Sub cTournee_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cTournee.KeyDown

        Dim KeyCode As Short = eventArgs.KeyCode
        ' KeyData carries the modifier keys in its upper bits, and dividing by &H10000 moves them
        ' down. The value is not used here.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' The Delete key clears the round selection, so the next added session or patient will
        ' prompt for a new round.
        If KeyCode = System.Windows.Forms.Keys.Delete Then
            cTournee.SelectedIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' The start date pushes the end date forward when needed so that DateDeb never exceeds
    ''' DateFin. The unpointed-session grid is then reloaded for the new range.
    ''' </summary>
    Private Sub DateDeb_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DateDeb.Change

        If DateFin._Value < DateDeb._Value Then DateFin._Value = DateDeb._Value

        maj_ecran()

    End Sub

    ''' <summary>
    ''' Mirror of DateDeb_Change: moving the end date before the start date drags the start date
    ''' back.
    ''' </summary>
    Private Sub DateFin_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DateFin.Change

        If DateDeb._Value > DateFin._Value Then DateDeb._Value = DateFin._Value

        maj_ecran()

    End Sub

    ''' <summary>
    ''' Each activation resets the refresh guards and rebuilds the whole screen, so the lists
    ''' reflect changes made in other forms.
    ''' </summary>
    Public Sub frmTournee_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        DebutFormActivate(Me)
        flg_maj_ecran = False
        bloc_maj_ecran = False
        init_ecran()
        FinFormActivate(Me, False)

    End Sub

    Public Sub frmTournee_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate

        FinFormDeactivate(Me, CStr(FrmMdi.menu_document_bio.Enabled))

    End Sub

    Private Sub frmTournee_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        gestion_clavier(KeyCode, Me)

    End Sub

    ''' <summary>
    ''' The printer is initialised before On Error Resume Next. Errors in the remaining setup steps
    ''' are silently skipped.
    ''' </summary>
    Public Sub frmTournee_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        DebutFormLoad(Me, False)
        InitImprimante(Imprimante, Name)

        On Error Resume Next

        flg_maj_ecran = False

        NumFrmRetour = FrmMdi.maj_frm(Me, -1, FrmMdi.menu_vide.Name, True)
        init_cExecutant(cExecutant)

        'évitement du délai d'accès à l'ouverture d'un menu de gestion
        frmconsult.Show()
        frmconsult.Hide()

    End Sub

    ''' <summary>
    ''' Returns the screen to its starting state. The search fields are cleared, both dates are set
    ''' to today, both session grids are emptied, and rounds are reloaded with the newest one
    ''' selected. The unpointed sessions for today are then shown.
    ''' </summary>
    Private Sub init_ecran()

        tnom.Text = ""
        lnom.Items.Clear()
        DateDeb._Value = sDateJour
        DateFin._Value = sDateJour

        lPatTLA.Items.Clear()
        init_lseances(lSeance1, True, False, False, Nothing)
        init_lseances(lSeance2, False, True, False, Nothing)
        lPatTournee.Items.Clear()

        rempli_list_tournee(cTournee)
        maj_ecran()

    End Sub

    ''' <summary>
    ''' Reloads lSeance1. flg_maj_ecran stays True during the reload so that maj_bouton calls from
    ''' grid events return early. maj_bouton then runs once at the end with the final state.
    ''' </summary>
    Sub maj_ecran()

        If bloc_maj_ecran Then Exit Sub

        Dim i As Short

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        flg_maj_ecran = True

        AfficheAllSeances(lSeance1)

        init_num_col_seance(False, True)

        flg_maj_ecran = False
        maj_bouton()
        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Sets every button from the current selections and the focus flags. The delete button's
    ''' caption and the pointing button's caption both depend on which list is active.
    ''' </summary>
    Private Sub maj_bouton()

        'si flg_maj_ecran alors exit


        If flg_maj_ecran Then Exit Sub

        CommunMajBoutonsFrm(Me)
        'Si c'est possible d'ajouter une séance
        BAddSeance.Enabled = lSeance1.RowSel > 0 And FlgFocuslseance1

        BDelSeancePat.Enabled = False
        BDelSeancePat.Text = "Effacer"
        If cTournee.SelectedIndex > -1 Then
            If lSeance2.RowSel > 0 And FlgFocuslSeance2 Then
                BDelSeancePat.Enabled = True
                BDelSeancePat.Text = "Effacer séance"
            ElseIf lPatTournee.SelectedIndex > -1 Then
                BDelSeancePat.Enabled = True
                BDelSeancePat.Text = "Effacer patient"
            End If
        End If

        ' TLA marking and pointing are offered only when a round is selected and a session row in
        ' lSeance2 was the last thing clicked.
        BTLA.Enabled = BDelSeancePat.Enabled And FlgFocuslSeance2

        BPointeSeance.Enabled = BTLA.Enabled
        BPointeSeance.Text = sPointeSeance
        If BPointeSeance.Enabled Then
            ' If the current row is already pointed ("X" in the pointage column), the same button
            ' offers to unpoint it.
            If lSeance2.TextMatrix(lSeance2.Row, iColPointage) = "X" Then
                BPointeSeance.Text = sDepointeSeance
            End If
        End If

        ' TLA loading needs the doctor flag, the TLA option and TLA mode all set, unless flg_demo
        ' is on.
        BChargeTLA.Enabled = (Medecin.flg_cps And option_tla And modeTLA) Or flg_demo

        BAddPat.Enabled = lnom.SelectedIndex > -1
        BAddAllSeance.Enabled = lSeance1.Rows > 1
        BPointeAll.Enabled = lSeance2.Rows > 1
        BNewPat.Enabled = cTournee.SelectedIndex > -1

    End Sub

    Private Sub lSeances_Click()

        maj_bouton()

    End Sub

    ''' <summary>
    ''' Selecting a patient reloads the session grid (unless bloc_maj_ecran is set) and returns
    ''' focus to the list so arrow keys keep working there.
    ''' </summary>
    Private Sub lnom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lnom.SelectedIndexChanged

        maj_ecran()
        lnom.Focus()

    End Sub

    Private Sub lPatTLA_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lPatTLA.SelectedIndexChanged

        maj_bouton()

    End Sub

    ''' <summary>
    ''' Selecting a round patient makes the patient list the target of BDelSeancePat instead of
    ''' lSeance2.
    ''' </summary>
    Private Sub lPatTournee_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lPatTournee.SelectedIndexChanged

        FlgFocuslSeance2 = False
        maj_bouton()

    End Sub

    Private Sub lSeance1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lSeance1.Leave

        FlgFocuslseance1 = False

    End Sub

    ''' <summary>
    ''' Clicking lSeance2 clears the patient selection and marks lSeance2 as the active grid.
    ''' Delete, TLA and pointing then act on its rows.
    ''' </summary>
    Private Sub lSeance2_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lSeance2.ClickEvent

        lPatTournee.SelectedIndex = -1
        FlgFocuslseance1 = False
        FlgFocuslSeance2 = True
        maj_bouton()

    End Sub

    Private Sub lSeance1_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lSeance1.ClickEvent

        flg_maj_ecran = False
        FlgFocuslseance1 = True
        FlgFocuslSeance2 = False
        maj_bouton()

    End Sub

    ''' <summary>
    ''' Shows the text of the hovered cell as a tooltip, because grid columns may be too narrow to
    ''' show it in full. Errors from the mouse position, for example outside the cells, are ignored.
    ''' </summary>
    Private Sub lSeance2_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_MouseMoveEvent) Handles lSeance2.MouseMoveEvent

        'Affiche les différents champs des lignes de rendez-vous en les superposant à la liste.
        On Error Resume Next

        If lSeance2.TextMatrix(lSeance2.MouseRow, lSeance2.MouseCol) <> "" Then
            ToolTip1.SetToolTip(lSeance2, lSeance2.TextMatrix(lSeance2.MouseRow, lSeance2.MouseCol))
        Else
            ToolTip1.SetToolTip(lSeance2, "")
        End If

    End Sub

    Public Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click

        appel_frm_menu(NumFrmRetour, False)

    End Sub

    ''' <summary>
    ''' Re-entry guard for Tnom_TextChanged: writing tnom.Text from inside the handler raises
    ''' TextChanged again.
    ''' </summary>
    Dim cr As Boolean

    ''' <summary>
    ''' Incremental patient search. The typed text is normalised by Reduc and written back with the
    ''' caret at the end. The patient table is then read on its nom-prenom index from the first key
    ''' not below that text. Reading stops at the first name, accents removed, that no longer starts
    ''' with the text.
    ''' </summary>
    Private Sub Tnom_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tnom.TextChanged

        Dim i, j As Short
        Dim jj As Short
        Dim ww, w As String
        Dim jm As Short
        ' Fixed-length strings pad or cut the name to 25 characters and the first name to 15. Each
        ' list line then shows aligned columns of name, first name and birth date.
        Dim nom As New VB6.FixedLengthString(25)
        Dim naissance As New VB6.FixedLengthString(20)
        Dim prenom As New VB6.FixedLengthString(15)

        If cr Then Exit Sub

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        lnom.Items.Clear()

        w = Reduc(tnom.Text, 1)

        cr = True
        tnom.Text = w
        tnom.SelectionStart = Len(tnom.Text)
        cr = False

        jm = 0
        'nombre max de patients affichés
        j = 150

        If w <> "" Then
            Teleservices.BaseUtil.IndexEnr(tbPatient, "nom-prenom")
            Teleservices.BaseUtil.SeekEnr(tbPatient, ">=", w, "", Nothing, Nothing, Nothing)
            If Not NoMatch(tbPatient) Then
                Do While Not tbPatient.EOF And jm <= j
                    ww = EffaceAccent(tbPatient.Fields("nom").Value)
                    If ww Like SqlCtrlLike(w, False) & "*" Then
                        ' Patient numbers of 1 or less, and the number held in the table's
                        ' sep_demo property, are skipped.
                        If tbPatient.Fields("num").Value > 1 And tbPatient.Fields("num").Value <> tbPatient.Properties("sep_demo").Value Then
                            nom.Value = tbPatient.Fields("nom").Value
                            prenom.Value = tbPatient.Fields("prenom").Value
                            ww = (nom.Value & prenom.Value & Reduc(tbPatient.Fields("date_nais"), 0))
                            lnom.Items.Add(New VB6.ListBoxItem(ww, tbPatient.Fields("num").Value))
                            jm = jm + 1
                        End If
                    Else
                        Exit Do
                    End If

                    tbPatient.MoveNext()

                Loop
            End If
        End If

        'cas ou le choix est ramene à chaine vide
        If w = "" Then
            maj_ecran()
            tnom.Focus()
        End If

        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub tnom_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tnom.Enter

        maj_bouton()

    End Sub

    ''' <summary>
    ''' Up and Down keys in the search box move the lnom selection without leaving the text field.
    ''' Each move stays within the list bounds and does nothing when the list is empty or has one
    ''' item.
    ''' </summary>
    Private Sub tnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tnom.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000


        Select Case KeyCode

            Case System.Windows.Forms.Keys.Up

                If lnom.Items.Count > 0 Then
                    If lnom.Items.Count > 1 And lnom.SelectedIndex > 0 Then
                        ' bloc_maj_ecran stays set across the selection change so
                        ' lnom_SelectedIndexChanged skips the grid reload.
                        bloc_maj_ecran = True
                        lnom.SelectedIndex = lnom.SelectedIndex - 1
                        lnom.Focus()
                        bloc_maj_ecran = False
                    End If
                End If

            Case System.Windows.Forms.Keys.Down

                If lnom.Items.Count > 0 Then
                    If lnom.Items.Count > 1 And lnom.SelectedIndex < lnom.Items.Count - 1 Then
                        bloc_maj_ecran = True
                        lnom.SelectedIndex = lnom.SelectedIndex + 1
                        lnom.Focus()
                        bloc_maj_ecran = False
                    End If
                End If

        End Select

    End Sub

    Private Sub tnom_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tnom.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000


    End Sub

    ''' <summary>
    ''' Fills lSeance1 with every session numbered above 100 whose date lies in the DateDeb–DateFin
    ''' range and whose pointage is empty. Rows are ordered by date, then series, then patient.
    ''' Redraw is switched off during the fill and switched back on in both the normal and the error
    ''' path.
    ''' </summary>
    Private Sub AfficheAllSeances(ByRef ListSeances As AxMSFlexGridLib.AxMSFlexGrid)

        Dim lNumPat, lNumSerie As Integer
        Dim sChainePoint, sNomSerieT, sNomPatT, sNomPat, sNomActe, sTarifPerso, sCtrlNom As String
        Dim sNomSerie As String
        Dim rSeance As DAO.Recordset
        Dim rSerie As DAO.Recordset
        Dim rPatient As DAO.Recordset
        Dim sCtrseance As String

        Dim ssMsg1, m, sX1, sU1, sS1, sS2, sNbImpaye, sNomExec As String
        sS1 = "" : sS2 = ""
        m = "" : sU1 = "" : sX1 = ""
        sNomSerie = "" : sNomPat = "" : sNomActe = ""

        On Error GoTo Affiche_Seances_Error

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        lSeance1.Redraw = False
        lmessage.Visible = True

        init_lseances(lSeance1, True, False, False, Nothing)

        sX1 = "WHERE num > 100"
        sX1 = sX1 & " and date_seance >= #" + SqlCtrlDate(DateDeb._Value) + "#"
        sX1 = sX1 & " and date_seance <= #" + SqlCtrlDate(DateFin._Value) + "#"
        sS2 = "ORDER BY date_seance,num_serie,num_patient"
        sS1 = ""
        ' Empty pointage means the session has not been done yet, so only sessions still to
        ' perform are listed.
        sX1 = sX1 & " and pointage = ''"


        rSeance = SqlSelect(db_pat, "seance_data", sX1, sS2, sS1, m, sU1, 0, False)

        Do While Not rSeance.EOF

            If rSeance.Fields("num_patient").Value <> lNumPat Then
                sNomPatT = RecupNomPat(rSeance.Fields("num_patient").Value)
                sNomPat = sNomPatT
            End If

            If rSeance.Fields("num_serie").Value <> lNumSerie Then
                sNomSerieT = RecupFieldSerie(rSeance.Fields("num_serie").Value, "nom")
                sNomSerie = sNomSerieT
                sNomActe = RecupFieldSerie(rSeance.Fields("num_serie").Value, "acte")
            End If

            sChainePoint = chaine_pointage(rSeance.Fields("num").Value)

            ' As in AjouteSeanceTournee, NumPatientSaisie is set to the row's patient before
            ' calcul_impaye_perso runs.
            NumPatientSaisie = rSeance.Fields("num_patient").Value
            sNbImpaye = calcul_impaye_perso(rSeance.Fields("num_patient").Value)

            Ajoute_Modifie_seance(True, lSeance1, True, False, False, rSeance.Fields("num").Value, sChainePoint, rSeance.Fields("date_seance").Value, rSeance.Fields("compheure").Value, rSeance.Fields("heure_seance").Value, rSeance.Fields("duree").Value, sNomActe, item_exec(rSeance.Fields("num_exec").Value, False), Nothing, sNomSerie, sNomPat, 0, sNbImpaye, "", "", "", "")


            rSeance.MoveNext()

        Loop
        rSeance.Close()

        lmessage.Visible = False
        ' Redraw Programm
        lSeance1.Redraw = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Exit Sub

' On a database error the grid keeps whatever rows were added so far. Redraw and the cursor are
' restored before the message is shown.
Affiche_Seances_Error:

        lmessage.Visible = False
        ' Redraw Programm
        lSeance1.Redraw = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        MsgBox(Err.Number & " :" & Err.Description, MsgBoxStyle.Exclamation, "Affiche_Seances")

    End Sub

    'créer une tournee vide (avec les valeurs minimum remplies)
    Private Sub create_tournee_vide(ByRef sNomTournee As String)

        ' The new round gets only the current doctor and its name. Its session and patient strings
        ' are written later by maj_enr.
        SqlInit()
        SqlAjout("num_medecin", CShort(Medecin.NumMedecin), False)
        SqlAjout("nom", sNomTournee, False)
        SqlInsert(db_pat, "tournee_data", 0)

    End Sub

    'remplir list_tournees à partir de la table tournee_data
    Private Sub rempli_list_tournee(ByRef cTournee As System.Windows.Forms.ComboBox)

        Dim rTournee As DAO.Recordset

        cTournee.Items.Clear()

        ' Only rounds numbered above 100 are listed, newest number first. Selecting index 0 at the
        ' end raises SelectedIndexChanged, which loads that round's sessions and patients.
        rTournee = SqlSelect(db_pat, "tournee_data", "where num > 100", "order by num DESC", "", "", "", 0, False)
        If rTournee.RecordCount > 0 Then
            Do While Not rTournee.EOF
                cTournee.Items.Add(New VB6.ListBoxItem(rTournee.Fields("nom").Value, rTournee.Fields("num").Value))
                rTournee.MoveNext()
            Loop
        End If
        rTournee.Close()

        If cTournee.Items.Count > 0 Then cTournee.SelectedIndex = 0

    End Sub

    'supprime la tournee dont le numerom est passe en parametre
    Private Sub delete_tournee(ByRef lNumTournee As Integer)

        ' Round numbers of 100 or less are never deleted.
        If lNumTournee > 100 Then SqlDelete(db_pat, "tournee_data", "where num = " & lNumTournee, 0)

    End Sub

    'sauvegarde le listseance de la tournee dont le num est passe en parametre
    Private Sub EnrLseance(ByRef lNumTournee As Integer, ByRef lseance As AxMSFlexGridLib.AxMSFlexGrid)

        Dim i As Short
        Dim sLseance, sLPatTLA As String
        Dim lNumSeance As Integer

        sLPatTLA = ""
        If lNumTournee > 0 Then

            sLseance = ""
            For i = 1 To lseance.Rows - 1
                lNumSeance = Val(lseance.TextMatrix(i, 0))
                If lNumSeance > 0 Then

                    Dim rSeance As DAO.Recordset = SqlSelect(db_pat, "seance_data", "where num = " & lNumSeance, "", "", "", "", 0, False)

                    If rSeance.RecordCount > 0 Then

                        SqlInit()
                        SqlAjout("pointage", lseance.TextMatrix(i, iColPointage), False)
                        SqlAjout("num_exec", renvoi_num_exec((lseance.TextMatrix(i, iColExecutant))), False)
                        SqlUpdate(db_pat, "seance_data", "where num = " & lNumSeance, 0, False)

                        ' Numbers are prefixed with "¤" and a closing "¤" is added after the loop,
                        ' so sessions 105 and 230 are stored as "¤105¤230¤". An empty grid stores
                        ' an empty string.
                        sLseance = sLseance & "¤"
                        sLseance = sLseance & lseance.TextMatrix(i, 0)

                        If lseance.TextMatrix(i, 9) = "X" Then

                            ' Searching for "¤n¤" in the list plus a trailing "¤" keeps each
                            ' patient once. With the list "¤12", "¤12¤" is found and 12 is not
                            ' added again, while 1 is not matched inside 12.
                            If InStr(1, sLPatTLA & "¤", "¤" & rSeance.Fields("num_patient").Value & "¤") = 0 Then
                                sLPatTLA = sLPatTLA & "¤"
                                sLPatTLA = sLPatTLA & rSeance.Fields("num_patient").Value
                            End If

                        End If

                    End If
                    rSeance.Close()

                End If
            Next i
            If sLseance <> "" Then sLseance = sLseance & "¤"
            If sLPatTLA <> "" Then sLPatTLA = sLPatTLA & "¤"
            SqlInit()
            SqlAjout("comp_seance", sLseance, False)
            SqlAjout("comp_pat_tla", sLPatTLA, False)
            SqlUpdate(db_pat, "tournee_data", "where num = " & lNumTournee, 0, False)

        End If

    End Sub

    'remplir le list des seances en fonction de la tournee
    Private Sub AfficheSeanceTournee(ByRef cTournee As System.Windows.Forms.ComboBox, ByRef lSeance2 As AxMSFlexGridLib.AxMSFlexGrid)

        Dim i As Short
        Dim lNumTournee As Integer
        Dim lNumSeance(0) As Integer
        Dim lSeancePatTLA(0) As Integer

        init_lseances(lSeance2, False, True, False, Nothing)
        If cTournee.SelectedIndex > -1 And cTournee.Text <> "" Then
            lNumTournee = Val(VB6.GetItemData(cTournee, cTournee.SelectedIndex))
            If lNumTournee > 0 Then
                DecompLseance(lNumTournee, lNumSeance)
                DecompNumPat(lNumTournee, "comp_pat_tla", lSeancePatTLA)
                For i = 1 To UBound(lNumSeance)
                    AjouteSeanceTournee(lNumSeance(i), lSeancePatTLA)
                Next i
            End If
        End If

    End Sub

    'remplir le list des patients en fonction de la tournee
    Private Sub AffichePatientTournee(ByRef cTournee As System.Windows.Forms.ComboBox, ByRef lPatTournee As System.Windows.Forms.ListBox)

        Dim i, lNumTournee As Integer
        Dim lNumPat() As Integer
        Dim sChaine As String
        Dim nom As New VB6.FixedLengthString(25)
        Dim prenom As New VB6.FixedLengthString(15)

        On Error GoTo AffichePatientTournee_Error

        lPatTournee.Items.Clear()
        If cTournee.SelectedIndex > -1 And cTournee.Text <> "" Then
            lNumTournee = Val(VB6.GetItemData(cTournee, cTournee.SelectedIndex))
            If lNumTournee > 0 Then

                ReDim lNumPat(0)
                DecompNumPat(lNumTournee, "comp_pat", lNumPat)

                Dim rPatient As DAO.Recordset

                For i = 1 To UBound(lNumPat)
                    If lNumPat(i) > 0 Then

                        rPatient = SqlSelect(db_pat, "patient_data", "where num = " & lNumPat(i), "", "", "", "", 0, False)
                        If rPatient.RecordCount > 0 Then
                            nom.Value = rPatient.Fields("nom").Value
                            prenom.Value = rPatient.Fields("prenom").Value
                            sChaine = nom.Value & prenom.Value & Reduc(rPatient.Fields("date_nais"), 0)
                            lPatTournee.Items.Add(New VB6.ListBoxItem(sChaine, rPatient.Fields("num").Value))

                        End If
                        rPatient.Close()

                    End If

                Next i

            End If
        End If

        Exit Sub

AffichePatientTournee_Error:

        MsgBox(Err.Number & " :" & Err.Description, MsgBoxStyle.Exclamation, "AffichePatientTournee")

    End Sub

    'ajoute un patient dans la liste des pat pour virure tla
    Private Sub ajoute_patient_tla(ByRef lNumPat As Integer, ByRef lPatTLA As System.Windows.Forms.ListBox)

        Dim sNomPat As String

        sNomPat = RecupNomPat(lNumPat)
        lPatTLA.Items.Add(New VB6.ListBoxItem(sNomPat, lNumPat))

    End Sub

    'sauvegarde de la tournee à partir du list de seance 
    Sub maj_enr()

        If cTournee.SelectedIndex > -1 Then
            If Val(VB6.GetItemData(cTournee, cTournee.SelectedIndex)) > 0 Then
                EnrLseance(Val(VB6.GetItemData(cTournee, cTournee.SelectedIndex)), lSeance2)
                EnrLPatient(Val(VB6.GetItemData(cTournee, cTournee.SelectedIndex)), lPatTournee)
            End If
        End If

    End Sub

    'sauvegarde le list des pat de la tournee
    Private Sub EnrLPatient(ByRef lNumTournee As Integer, ByRef lPatTournee As System.Windows.Forms.ListBox)

        Dim i As Short
        Dim sLPatient As String = ""

        On Error GoTo EnrLPatient_Error

        For i = 0 To lPatTournee.Items.Count - 1

            If Val(VB6.GetItemData(lPatTournee, i)) > 0 Then
                sLPatient = sLPatient & "¤"
                sLPatient = sLPatient & VB6.GetItemData(lPatTournee, i)
            End If

        Next i
        If sLPatient <> "" Then sLPatient = sLPatient & "¤"
        SqlInit()
        SqlAjout("comp_pat", sLPatient, False)
        SqlUpdate(db_pat, "tournee_data", "where num = " & lNumTournee, 0, False)

        Exit Sub

EnrLPatient_Error:

        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "EnrLPatient")

    End Sub

    'lNumSeance contient toutes les sea de la tournee contenant un pat TLA
    Private Function frm_prepare_fse_pdt(ByRef lNumTournee As Integer) As Boolean

        Dim sime, zLSerie As Boolean
        Dim FlgTrouve, FlgReturn As Boolean
        Dim ii, i, iPtNumSeance, iPtNumSerie, j, iPtNumPat, iPtNumRempl, k As Short
        Dim rSerie, rSeance, rFacture As DAO.Recordset
        Dim sSerieImpayee As String
        ' Matrix with one row per TLA patient, indexed from 1 like lNumPatTournee, and one column
        ' per series number collected for that patient. ReDim Preserve may only grow the last
        ' dimension, so columns are added while the row count stays fixed.
        Dim lNumPat(,) As Integer
        Dim NumSeanceTournee() As Integer
        Dim lNumPatTournee() As Integer
        Dim lNumSerie As Integer
        Dim lNumSeancePdt() As Integer

        ReDim lNumPat(0, 0)

        On Error GoTo frm_prepare_fse_pdt_error

        If lNumTournee > 0 Then

            If Medecin.type_carte <> "02" Then

                TMessage.Text = "Teltarex prépare les factures Pdt pour le chargement dans le TLA  . . ."
                lmessage.Visible = True
                lmessage.Refresh()

                ' Modetournee stays True for the whole preparation and is set back to False at the
                ' end of the normal path.
                Modetournee = True

                frm_prepare_fse_pdt = True
                iPtNumRempl = 0
                ReDim lNumSeancePdt(iPtNumRempl)

                'parcours des seance des pat de la tournee si une seance mardy pdt sans suivi facture on cree la facture
                ReDim lNumPatTournee(0)
                ReDim lNumPatTournee(0)

                'lecture de la dernier.. ie plus susceptible
                DecompNumPat(lNumTournee, "comp_pat_tla", lNumPatTournee)
                ' iPtNumSerie tracks the widest row so far. Each time a patient needs one more
                ' column, the matrix is widened to that width for all rows.
                ReDim lNumPat(UBound(lNumPatTournee), 0)
                iPtNumSerie = 0
                For i = 1 To UBound(lNumPatTournee)
                    sime = False
                    If lNumPatTournee(i) > 0 Then
                        iPtNumPat = 0
                        Dim rSerieIMp As DAO.Recordset = SqlSelect(db_pat, "serie_data", "where num_patient = " & lNumPatTournee(i), "", "", "", "", 0, False)

                        If rSerieIMp.RecordCount > 0 Then
                            Do While Not rSerieIMp.EOF

                                'lecture des seance EAS et mardy
                                rSeance = SqlSelect(db_pat, "seance_data", "where num_patient = " & lNumPatTournee(i) & " and pointage = 'X' and num_serie = " & rSerieIMp.Fields("num").Value & " and num_medecin = " & Medecin.NumMedecin, "", "", "", "", 0, False)
                                If rSeance.RecordCount > 0 Then

                                    iPtNumPat = iPtNumPat + 1
                                    If iPtNumPat > iPtNumSerie Then iPtNumSerie = iPtNumPat
                                    ReDim Preserve lNumPat(UBound(lNumPat), iPtNumSerie)
                                    lNumPat(i, iPtNumPat) = rSerieIMp.Fields("num").Value

                                    ajoute_seance_fse_pdt(sime, lNumSeancePdt, iPtNumRempl, rSeance)

                                End If
                                rSeance.Close()

                                rSerieIMp.MoveNext()

                            Loop
                        End If
                        rSerieIMp.Close()

                    End If
                Next i

                'remplissage du tbl des seance de la tournee
                DecompLseance(lNumTournee, NumSeanceTournee)

                ' Second pass: unpointed sessions of the round that belong to a TLA patient. A new
                ' column opens after the first-pass columns when the series is not yet in that
                ' patient's row.
                For i = 1 To UBound(lNumPatTournee)
                    ' Finds the first empty column of the patient's row so new series are appended
                    ' after those from the first pass.
                    iPtNumPat = 0
                    Do While iPtNumPat < UBound(lNumPat, 2)
                        If lNumPat(i, iPtNumPat + 1) = 0 Then Exit Do
                        iPtNumPat = iPtNumPat + 1
                    Loop
                    lNumSerie = 0
                    For j = 1 To UBound(NumSeanceTournee)
                        If NumSeanceTournee(j) > 0 Then
                            ' Second pass: every unpointed session of the round that belongs to
                            ' this patient and the current doctor is collected. lNumSerie
                            ' remembers the last series seen, so the column scan runs only when
                            ' the series changes between consecutive sessions.
                            rSeance = SqlSelect(db_pat, "seance_data", "where num = " & NumSeanceTournee(j) & " and pointage = ''  and num_medecin = " & Medecin.NumMedecin, "", "", "", "", 0, False)
                            If rSeance.RecordCount > 0 Then
                                If lNumPatTournee(i) = rSeance.Fields("num_patient").Value Then
                                    If lNumSerie <> rSeance.Fields("num_serie").Value Then
                                        FlgTrouve = False
                                        For k = 1 To iPtNumPat
                                            If lNumPat(i, k) = rSeance.Fields("num_serie").Value Then FlgTrouve = True
                                        Next k
                                        If Not FlgTrouve Then
                                            iPtNumPat = iPtNumPat + 1
                                            If iPtNumPat > iPtNumSerie Then iPtNumSerie = iPtNumPat
                                            ReDim Preserve lNumPat(UBound(lNumPat), iPtNumSerie)
                                            lNumPat(i, iPtNumPat) = rSeance.Fields("num_serie").Value
                                        End If
                                    End If
                                    lNumSerie = rSeance.Fields("num_serie").Value
                                    ajoute_seance_fse_pdt(sime, lNumSeancePdt, iPtNumRempl, rSeance)
                                End If

                            End If
                            rSeance.Close()

                        End If
                    Next j
                Next i

                ' sime is set by ajoute_seance_fse_pdt as soon as any session was collected, so
                ' nothing changes in the database when no session was found.
                If sime Then

                    'on marque toute les sea concerné par un pointage temporaire
                    For i = 1 To UBound(lNumSeancePdt)
                        SqlInit()
                        SqlAjout("pointage", "T", False)
                        SqlUpdate(db_pat, "seance_data", "where num = " & lNumSeancePdt(i), 0, False)
                    Next i

                    'verification des seance sans facture
                    FlgTrouve = False
                    For i = 1 To UBound(lNumPatTournee)
                        For j = 1 To UBound(lNumPat, 2)
                            If Val(lNumPat(i, j)) > 0 Then
                                ' For each patient and series column, the first "T" session found
                                ' is passed to create_FSE_PDT. The first failure sets the result
                                ' to False and leaves both loops.
                                rSeance = SqlSelect(db_pat, "seance_data", "where num_serie = " & lNumPat(i, j) & " and pointage = 'T' and num_medecin = " & Medecin.NumMedecin, "", "", "", "", 0, False)
                                If rSeance.RecordCount > 0 Then
                                    FlgReturn = create_FSE_PDT(lNumPatTournee(i), rSeance.Fields("num").Value)
                                    If Not FlgReturn Then
                                        FlgTrouve = True
                                        frm_prepare_fse_pdt = False
                                        Exit For
                                    End If

                                End If
                                rSeance.Close()

                            End If

                        Next j
                        If FlgTrouve Then Exit For
                    Next i

                    ''reconstruction du pointage des seances
                    If FlgTrouve Then
                        For i = 1 To UBound(lNumSeancePdt)
                            sime = False
                            For ii = 1 To UBound(NumSeanceTournee)
                                If lNumSeancePdt(i) = NumSeanceTournee(ii) Then
                                    sime = True
                                    Exit For
                                End If
                            Next ii
                            SqlInit()
                            If sime Then
                                SqlAjout("pointage", "", False)
                            Else
                                SqlAjout("pointage", "X", False)
                            End If
                            SqlUpdate(db_pat, "seance_data", "where num = " & lNumSeancePdt(i), 0, False)
                        Next i
                    End If

                End If

                Modetournee = False
                lmessage.Visible = False
                lmessage.Refresh()

            Else
                Return True
            End If
        End If

Exit Function

' On an error the message label is hidden and the error is shown. The function returns whatever
' value it had already been given.
frm_prepare_fse_pdt_error:

        lmessage.Visible = False
        lmessage.Refresh()
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "frm_prepare_fse_pdt")

    End Function

    ''' <summary>
    ''' Appends the session numbers of rseance to lNumSeance after position iPtNumSeance. The array
    ''' is grown first by the recordset's RecordCount. The position is advanced so the next call
    ''' continues after the last entry. FlgTrouve is set to True on every call.
    ''' </summary>
    Public Sub ajoute_seance_fse_pdt(ByRef FlgTrouve As Boolean, ByRef lNumSeance() As Integer, ByRef iPtNumSeance As Short, ByVal rseance As DAO.Recordset)

        FlgTrouve = True
        ReDim Preserve lNumSeance(iPtNumSeance + rseance.RecordCount)
        Do While Not rseance.EOF

            iPtNumSeance = iPtNumSeance + 1
            lNumSeance(iPtNumSeance) = rseance.Fields("num").Value
            rseance.MoveNext()

        Loop

    End Sub

    'si ce pasage normal est impossible on passe sur une facture au forfait...cette Sub ne se sétend pas en details
    Private Function create_FSE_PDT(ByRef lNumPat As Integer, ByRef lNumSeance As Integer) As Boolean

        Exit Function

    End Function

    'ajoute un patient tla dans la tournee à partir d'une ou plusieurs lignes de seance pointees
    Private Sub frm_ajoute_patTLA(ByRef lSeance2 As AxMSFlexGridLib.AxMSFlexGrid)

        Dim i As Short
        Dim lNumPat As Integer
        Dim res As Boolean
        Dim rSeance As DAO.Recordset

        For i = lSeance2.Row To lSeance2.RowSel
            If Val(lSeance2.TextMatrix(i, 0)) > 0 Then

                rSeance = SqlSelect(db_pat, "seance_data", "where num = " & CInt(Val(lSeance2.TextMatrix(i, 0))), "", "", "", "", 0, False)

                If rSeance.RecordCount > 0 Then
                    With rSeance
                        lNumPat = lPatTLA.Items.Add(lSeance2.TextMatrix(i, 3))
                        VB6.SetItemData(lPatTLA, lNumPat, rSeance.Fields("num_patient").Value)
                    End With

                End If

                rSeance.Close()

            End If
        Next i

        'update du tbl de la tournee
        maj_enr()

    End Sub

    ''' <summary>
    ''' Asks to create a round for the selected executant over the current date range. On
    ''' confirmation it inserts the round and returns True. The name is "Tournée de
    ''' &lt;executant&gt; du &lt;date&gt;", or "(du &lt;start&gt; au &lt;end&gt;)" when the dates
    ''' differ. With no executant selected, or if the user answers No, it returns False and nothing
    ''' is created.
    ''' </summary>
    Private Function frm_ajoute_tournee(Optional ByRef bNotRefresh As Boolean = False) As Boolean

        Dim sChaine, sNomT As String
        Dim i, NumSerie As Short
        Dim FlgValid As Boolean = False

        If cExecutant.SelectedIndex > -1 Then

            'demande de confirmation de creation d'une tournee
            sChaine = "Confirmez-vous la création d'une tournée du " & DateDeb._Value
            If DateDeb._Value <> DateFin._Value Then sChaine = sChaine & " au " & DateFin._Value

            sChaine = sChaine & " pour " & item_exec(VB6.GetItemData(cExecutant, cExecutant.SelectedIndex), True)
            If MsgBox(sChaine, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                'ajout de la tournéée
                sNomT = "Tournée de " & cExecutant.Text
                If DateDeb._Value = DateFin._Value Then
                    sNomT = sNomT & " du " & DateDeb._Value
                Else
                    sNomT = sNomT & " (du " & DateDeb._Value & " au " & DateFin._Value & ")"
                End If

                If sNomT <> "" Then

                    create_tournee_vide(sNomT)

                    ' From the toolbar the screen is fully rebuilt and the new round is selected
                    ' by name. When called while adding a session or patient, only the round list
                    ' is refilled, which selects its first entry, the highest round number.
                    If Not bNotRefresh Then
                        init_ecran()
                        maj_ecran()
                        SelCombo(sNomT, cTournee, -1)
                    Else
                        rempli_list_tournee(cTournee)
                    End If

                    FlgValid = True

                End If

            End If

        Else
            MsgBox("Veuillez sélectionner un executant !", MsgBoxStyle.Exclamation)
        End If

        Return FlgValid

    End Function

    'charge les factures Pdt des pat tla de la tournée
    Private Sub frm_charge_tla(ByRef lNumTournee As Integer)

        Dim FlgTrouve As Boolean
        Dim i As Short
        Dim lNumPatTournee() As Integer
        Dim sNumIdent As String
        Dim rConsult As DAO.Recordset
        Dim rFacture As DAO.Recordset = Nothing
        Dim nbLigneTrait As Short

        On Error GoTo frm_charge_fse_pdt_error

        If lNumTournee > 0 Then

            TMessage.Text = "Teltarex charge les factures Pdt dans le TLA  . . ."
            lmessage.Visible = True
            lmessage.Refresh()

            ReDim lNumPatTournee(0)
            DecompNumPat(lNumTournee, "comp_pat_tla", lNumPatTournee)

            nbLigneTrait = 0
            Teleservices.BaseUtil.OuvertureTable(db_pat, rFacture, "facture_data", 0, False, "")

            'recherche si une seance pdt existe pour ce pat et met à jour la facture de cett seance
            FlgTrouve = False
            ' The identification written on the rows is the replacement's number and key when a
            ' replacement number is set, otherwise the doctor's own number and key.
            If Medecin.num_identification_ps_remplacant <> "" Then
                sNumIdent = Medecin.num_identification_ps_remplacant & Medecin.cle_num_identification_remplacant
            Else
                sNumIdent = Medecin.num_identification_ps & Medecin.cle_num_identification_ps
            End If

            For i = 1 To UBound(lNumPatTournee)

                rConsult = SqlSelect(db_consult, "consult_data", "where code_consult = 6 and num_patient = " & lNumPatTournee(i) & " and num_medecin = " & Medecin.NumMedecin, "", "", "", "", 0, False)
                If rConsult.RecordCount > 0 Then
                    With rConsult
                        Do While Not .EOF
                            SqlInit()
                            SqlAjout("num_id_facture", sNumIdent, False)
                            SqlUpdate(db_consult, "consult_data", "where num = " & .Fields("num").Value, 0, False)
                            .MoveNext()
                            nbLigneTrait = nbLigneTrait + 1
                        Loop
                    End With
                End If
                rConsult.Close()

                If FlgTrouve Then Exit For

            Next i
            rFacture.Close()

            lmessage.Visible = False

            If nbLigneTrait = 0 Then
                MsgBox("Opération impossible, aucune facture en attente de chargement dans le TLA n'a été trouvée !", MsgBoxStyle.Exclamation)
            Else

                If Teleservices.Vitale_declaration.lecteurunquarante = False Then
                    MsgBox("Attention, votre lecteur est en version 1.3X,certaines données de la FSE ne sont pas chiffrées.", MsgBoxStyle.Exclamation)
                End If

            End If

        End If

        Exit Sub

frm_charge_fse_pdt_error:

        lmessage.Visible = False
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "frm_charge_fse_pdt")

    End Sub


    'renvoi num/tot  du nb de seance
    Private Function chaine_NbSeance(ByRef lNumSeance As Integer, ByRef lNumSerie As Integer) As String

        Dim res As Boolean
        Dim iTotalSeance, iNumSeance As Short

        On Error GoTo chaine_NbSeance_Error

        If lNumSeance > 0 And lNumSerie Then

            Dim rSeance As DAO.Recordset = SqlSelect(db_pat, "seance_data", "where num_serie = " & lNumSerie, "order by date_seance", "", "", "", 0, False)

            iTotalSeance = rSeance.RecordCount
            If rSeance.RecordCount > 0 Then
                iNumSeance = 1
                Do While Not rSeance.EOF
                    If rSeance.Fields("num").Value = lNumSeance Then Exit Do Else iNumSeance = iNumSeance + 1
                    rSeance.MoveNext()
                Loop
            End If
            rSeance.Close()

        End If

        Return CStr(iNumSeance) & "/" & CStr(iTotalSeance)

chaine_NbSeance_Error:

        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "chaine_NbSeance")

    End Function

    ''' <summary>
    ''' Returns True only when the series has no unpointed session dated strictly before
    ''' date_seance. BAddSeance_Click uses it to refuse sessions while older ones are still open. A
    ''' database error shows a message and returns False.
    ''' </summary>
    Private Function controle_seance_pointee(ByRef num_serie As Integer, ByRef date_seance As Date) As Boolean

        On Error GoTo controle_seance_pointee_error

        'verfi si toutes les seances anterieur de la serie sont pointees
        Dim rSeance As DAO.Recordset = SqlSelect(db_pat, "seance_data", "where num_serie = " & num_serie & " and date_seance < #" & SqlCtrlDate(CStr(date_seance)) & "# and pointage = ''", "", "", "", "", 0, False)

        controle_seance_pointee = rSeance.RecordCount = 0
        rSeance.Close()

Exit Function

controle_seance_pointee_error:

        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "controle_seance_pointee")

    End Function

    ''' <summary>
    ''' Lets the common form handling release this form when it is closed.
    ''' </summary>
    Public Sub frmTournee_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        FinFormUnload(Me)

    End Sub
End Class
