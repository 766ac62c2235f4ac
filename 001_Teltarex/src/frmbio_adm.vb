' Edits one laboratory result record held in the shared bio recordset. Load copies its date,
' doctor, consultation, header fields, sampling date and comment into the controls, and ok_Click
' writes them back to the bio_data table through maj_enr. The record key is kept in n_bio between
' those two steps. The header is one text column split into five fields by sep0, which Load reads
' in the same order maj_enr writes it. Changing the doctor rebuilds the consultation list, and the
' date boxes check their text when focus leaves them.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices.StringUtil
Partial Friend Class frmbio_adm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Key of the edited bio_data row, read in Load and used in the WHERE clause of maj_enr.
    ''' </summary>
    Private n_bio As Integer
    Public KEcran As Double
    Public KEcranHorizontal As Double

    ''' <summary>
    ''' Builds the column list with SqlAjout between SqlInit and SqlUpdate, then updates only the
    ''' row whose num equals n_bio. With On Error GoTo 0, a text that CDate cannot read raises its
    ''' error up to ok_Click, so the form stays open.
    ''' </summary>
    Private Sub maj_enr()
        'maj de l'enregistrement

        On Error GoTo 0

        SqlInit()
        SqlAjout("date", CDate(tdate.Text), False)

        ' Doctor and consultation are written only when an item is selected; otherwise those
        ' columns are left out of the update.
        If cmedecin.SelectedIndex > -1 Then
            SqlAjout("num_medecin", CType(VB6.GetItemData(cmedecin, cmedecin.SelectedIndex), Short), False)
        End If

        If Cconsult.SelectedIndex > -1 Then
            SqlAjout("num_consult", VB6.GetItemData(Cconsult, Cconsult.SelectedIndex), False)
        End If

        ' The value starts and ends with sep0, so five fields give six separators; Load reads them
        ' back with prescripteur first and date_prescrit last.
        SqlAjout("entete", sep0 & prescripteur.Text & sep0 & ref_labo.Text & sep0 & labo.Text & sep0 & via.Text & sep0 & date_prescrit.Text & sep0, False)

        If date_preleve.Text <> "" Then
            SqlAjout("date_preleve", CDate(date_preleve.Text), False)
        Else
            ' An empty sampling date is stored as 1/1/1900. Load shows it again through the
            ' "dd/mm/yyyy" format, so the field then reads 01/01/1900, not empty.
            SqlAjout("date_preleve", CDate("1/1/1900"), False)
        End If
        SqlAjout("bio_com", bio_com.Text, False)
        SqlUpdate(db_pat, "bio_data", "where num = " & n_bio)
    End Sub

    Private Sub annule_frm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule_frm.Click
        ' Clears the first slot of tampon and closes without writing anything.
        tampon(0) = ""
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills Cconsult with the current patient's consultations, newest first, then selects n.
    ''' </summary>
    Private Sub maj_cconsult(ByRef n As Integer, ByRef nummedecin_admin As Integer)
        Dim rs As DAO.Recordset = Nothing

        Cconsult.Items.Clear()
        ' A disabled list has already been emptied above, so it is left empty.
        If Cconsult.Enabled = False Then Exit Sub

        OuvertureTableClone(rs, consult)
        rs.Index = "num_patient-date-num"
        ' The index orders rows by patient, date and num, so seeking from 1/1/1900 lands on this
        ' patient's earliest consultation; if nothing matches, NoMatch ends the loop at once.
        rs.Seek(">=", patient.NumPatient, "1/1/1900", 1)

skip:   'un pb dans une version de VB3 on a rustine
        Dim ok As Boolean
        Dim libel As String
        Do Until rs.EOF Or rs.NoMatch
            ' Rows come in index order, so the first row of another patient ends the walk.
            If rs.Fields("num_patient").Value <> patient.NumPatient Then
                Exit Do
            Else
                ' When nummedecin_admin is its own titular doctor, consultations by any doctor
                ' whose titular is that doctor are kept; e.g. with CalculNumMedecinTitulaire(5) =
                ' 5, admin 5 keeps a consultation by doctor 7 if CalculNumMedecinTitulaire(7) = 5.
                ' Otherwise only consultations by nummedecin_admin itself are kept.
                ok = False
                'selon critere de selection du medecin
                If nummedecin_admin = CalculNumMedecinTitulaire(nummedecin_admin) Then
                    'remonter aux exercice conjoint inutile
                    If CalculNumMedecinTitulaire(rs.Fields("num_medecin").Value) = nummedecin_admin Then ok = True
                Else
                    'si different du titulaire, il ne peut y avoir que des consults exercice conjoint
                    If rs.Fields("num_medecin").Value = nummedecin_admin Then ok = True
                End If
                If ok Then
                    'on peut charger
                    SelEnrTb(rs.Fields("num_medecin").Value, tbMedecin)
                    'on charge le num row de la consult
                    'on peut charger
                    libel = VB6.Format(rs.Fields("date").Value, "dd/mm/yy") & " - " & tbMedecin.Fields("Initiale").Value & " - " & Reduc(rs.Fields("nom").Value, 0)
                    If flg_debug Then
                        libel = libel & rs.Fields("num").Value
                    End If
                    ' Inserting at index 0 while dates ascend leaves the latest date at the top;
                    ' the later "En attente" entry, with item data 1, then goes above all of them.
                    Cconsult.Items.Insert(0, New VB6.ListBoxItem(libel, rs.Fields("num").Value))
                End If
                rs.MoveNext()
            End If
        Loop

        'on charge une consult "en attente" si serveur a planter ou pb operation ........
        Cconsult.Items.Insert(0, New VB6.ListBoxItem("En attente", 1))

        'faut charger le medecin selectionne
        SelItem(n, Cconsult, -1)
    End Sub

    Private Sub cMedecin_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmedecin.SelectedIndexChanged
        ' Rebuilds the consultation list for the newly chosen doctor, passing 1 as the value to
        ' select.
        init_cconsult(Cconsult, patient.NumPatient, VB6.GetItemData(cmedecin, cmedecin.SelectedIndex), 1)
    End Sub

    Private Sub date_preleve_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_preleve.Enter
        date_preleve.Tag = date_preleve.Text
    End Sub

    Private Sub date_preleve_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles date_preleve.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Modifier bits sit from bit 16 upward in KeyData, so Shift+J (&H1004A) divided by &H10000
        ' gives 1.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' KeyUp fires after the typed J is already in the box, so setting the whole Text replaces
        ' that letter along with any earlier text.
        If KeyCode = Keys.J Then 'TOUCHE J = DATE JOUR
            date_preleve.Text = sDateJour
        End If
    End Sub

    Private Sub date_preleve_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_preleve.Leave
        ' The birth-date check runs only when date_lostfocus returns True and the box is not
        ' empty; it only warns and keeps the entered date.
        If date_lostfocus(date_preleve, False, True, Nothing) Then
            If date_preleve.Text <> "" Then
                If CDate(date_preleve.Text) < CDate(complete_date_nais(tbPatient.Fields("date_nais").Value)) Then
                    MsgBox("Erreur dans la date de prélévement ! " & CrLf & "La date de naissance du Patient est postérieure à la date de prélévement", MsgBoxStyle.Exclamation)
                End If
            End If
        End If
    End Sub

    Private Sub date_prescrit_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_prescrit.Enter
        date_prescrit.Tag = date_preleve.Text
    End Sub

    Private Sub date_prescrit_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles date_prescrit.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        If KeyCode = Keys.J Then 'TOUCHE J = DATE JOUR
            date_prescrit.Text = sDateJour
        End If
    End Sub

    Private Sub date_prescrit_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_prescrit.Leave
        Call date_lostfocus(date_prescrit, Nothing, True, Nothing)
    End Sub

    Public Sub frmbio_adm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

        ' DebutFormActivate and FinFormActivate run as a pair on every activation.
        Call DebutFormActivate(Me)

        Call FinFormActivate(Me, False)
    End Sub

    Public Sub frmbio_adm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        Dim libel As String

        Call DebutFormLoad(Me, False)

        ' n_bio is read before the controls are filled, so a later save targets this same record.
        n_bio = bio.Fields("num").Value
        boite_load(prescripteur, "bio_b_prescripteur")
        boite_load(labo, "bio_b_labo")
        boite_load(via, "bio_b_via")

        tdate.Text = bio.Fields("date").Value
        InitCMedecin(cmedecin, bio.Fields("num_medecin").Value, False)
        ' The stored doctor feeds both lists, and the stored consultation is passed as the value
        ' to select.
        init_cconsult(Cconsult, patient.NumPatient, bio.Fields("num_medecin").Value, bio.Fields("num_consult").Value)

        libel = bio.Fields("entete").Value
        ' The five Extr calls take the header fields in the order maj_enr writes them:
        ' prescripteur, ref_labo, labo, via, date_prescrit.
        prescripteur.Text = Extr(libel, 0)
        ref_labo.Text = Extr(libel, 0)
        labo.Text = Extr(libel, 0)
        via.Text = Extr(libel, 0)
        date_prescrit.Text = Extr(libel, 0)

        ' The year has four digits here, so CDate reads back the same date on save.
        date_preleve.Text = VB6.Format(bio.Fields("date_preleve").Value, "dd/mm/yyyy")
        bio_com.Text = Reduc(bio.Fields("bio_com").Value, 0)
        ' archive shows the record key, the same value kept in n_bio.
        archive.Text = Reduc(bio.Fields("num").Value, 0)

    End Sub

    Public Sub frmbio_adm_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Pairs with the DebutFormLoad call made in Load.
        Call FinFormUnload(Me)
    End Sub

    Private Sub labo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles labo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Shift is passed along so boite_keydown receives the modifier state together with the
        ' key.
        boite_keydown(KeyCode, Shift, labo)
    End Sub

    Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click

        ' maj_enr runs before Close; if it raises an error, Close is not reached and the edits
        ' stay on screen.
        maj_enr()

        Me.Close()
    End Sub

    Private Sub prescripteur_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles prescripteur.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        boite_keydown(KeyCode, Shift, prescripteur)
    End Sub

    Private Sub tdate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tdate.Enter
        tdate.Tag = tdate.Text
    End Sub

    Private Sub tdate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tdate.Leave
        ' Unlike date_preleve, no comparison with the birth date follows here.
        Call date_lostfocus(tdate, False, True, Nothing)
    End Sub

    Private Sub via_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles via.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        boite_keydown(KeyCode, Shift, via)
    End Sub
    Public Sub frmbio_adm_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate

        ' Counterpart of the activation calls, run each time the form is deactivated.
        Call FinFormDeactivate(Me, "")
    End Sub

End Class
