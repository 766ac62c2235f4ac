' Shows and edits the administrative details of one image record. Load reads the current row of
' b_image into the controls, including the doctor, consultation and header fields. OK writes the
' controls back to the image_data row whose num was read at load, sets tampon(0) to "ok" and
' closes, while Cancel clears tampon(0) and closes without writing. Each date box copies its text
' into Tag on Enter and is checked by date_lostfocus on Leave, and the J key fills in sDateJour.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices.StringUtil

Partial Friend Class frmimage_adm
		Inherits System.Windows.Forms.Form
	'*************************************************************************************
	'*  'Ecran Administratif des images
	'*  Commentaires :       'Modif dessin 26/09/2011
	'*************************************************************************************
	'*************************************************
	' Déclaration des variables
	'*************************************************
	'UPGRADE_NOTE: (2041) Les instructions de déclaration par défaut peuvent être incorrectes. Cliquez ici pour plus d'informations. 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
	Dim n_image As Integer
	Public KEcran As Double
	Public KEcranHorizontal As Double
	
	''' <summary>
	''' Builds the field list with SqlInit and SqlAjout, then updates only the row whose num equals
	''' n_image.
	''' </summary>
	Private Sub maj_enr()
		
		
		SqlInit()
		SqlAjout("date", CDate(tdate.Text), False)
		SqlAjout("num_medecin", VB6.GetItemData(cmedecin, cmedecin.SelectedIndex), False)
		'UPGRADE_WARNING: Couldn't resolve default property of object Cconsult.Text. Cliquez ici pour plus d'informations.
		If Cconsult.Text <> "" Then
			SqlAjout("num_consult", VB6.GetItemData(Cconsult, Cconsult.SelectedIndex), False)
		Else
			SqlAjout("num_consult", 0, False)
		End If
		' The header packs several values into one text, each wrapped by sep0, with an empty slot
		' between prescripteur and radio, and Load reads it back in the same order.
		SqlAjout("entete", sep0 & prescripteur.Text & sep0 & sep0 & radio.Text & sep0 & date_prescrit.Text & sep0, False)
		' An empty sampling date is stored as 1/1/1900, so the column always receives a date.
		If date_preleve.Text <> "" Then
			SqlAjout("date_preleve", CDate(date_preleve.Text), False)
		Else
			SqlAjout("date_preleve", CDate("1/1/1900"), False)
		End If
		SqlUpdate(db_pat, "image_data", "where num = " & n_image, 0, False)
		
	End Sub
	
	Private Sub annule_frm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule_frm.Click
		
		tampon(0) = ""
		Me.Close()
		
	End Sub
	
	
	Private Sub cmedecin_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmedecin.TextChanged
		
		' A doctor change rebuilds the consultation list for the patient, passing 1 instead of the
		' stored num_consult that Load passes.
		init_cconsult(Cconsult, patient.NumPatient, VB6.GetItemData(cmedecin, cmedecin.SelectedIndex), 1)
		
	End Sub
	
	Private Sub date_preleve_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_preleve.Enter
		
		date_preleve.Tag = date_preleve.Text
		
	End Sub
	
	Private Sub date_preleve_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles date_preleve.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		If KeyCode = Keys.J Then date_preleve.Text = sDateJour
		
	End Sub
	
	Private Sub date_preleve_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_preleve.Leave
		
		' The birth-date check runs only when date_lostfocus returns True and the box is not
		' empty.
		If date_lostfocus(date_preleve, False, True, Nothing) Then
			'UPGRADE_WARNING: Couldn't resolve default property of object date_preleve.Text. Cliquez ici pour plus d'informations.
			If date_preleve.Text <> "" Then
				' Comparing with the patient's birth date only shows a warning, and the date is
				' kept even when it comes before the birth.
				If CDate(date_preleve.Text) < CDate(complete_date_nais(CStr(tbPatient.Fields("date_nais").Value))) Then
					MsgBox("Erreur dans la date de prélévement ! " & CrLf & "La date de naissance du Patient est postérieure à la date de prélévement", MsgBoxStyle.Exclamation)
				End If
			End If
		End If
	End Sub
	
	Private Sub date_prescrit_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_prescrit.Enter
		
		date_prescrit.Tag = date_prescrit.Text
		
	End Sub
	
	Private Sub date_prescrit_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles date_prescrit.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		If KeyCode = Keys.J Then
			date_prescrit.Text = sDateJour
		End If
		
	End Sub

    Private Sub date_prescrit_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_prescrit.Leave

        date_lostfocus(date_prescrit, Nothing, True, Nothing)

    End Sub

    Public Sub frmimage_adm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

        ' DebutFormActivate and FinFormActivate run as a pair each time the form gains focus.
        DebutFormActivate(Me)
        FinFormActivate(Me, False)

    End Sub

    Public Sub frmimage_adm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load

        DebutFormLoad(Me, False)

        ' n_image must be read here, because maj_enr later uses it to find the row to update.
        n_image = b_image.Fields("num").Value

        boite_load(prescripteur, "bio_b_prescripteur")
        boite_load(radio, "image_b_radio")
        tdate.Text = b_image.Fields("date").Value
        InitCMedecin(cmedecin, b_image.Fields("num_medecin").Value, False)

        ' Passing the stored num_consult lets the list start on the consultation saved with the
        ' image.
        init_cconsult(Cconsult, patient.NumPatient, b_image.Fields("num_medecin").Value, b_image.Fields("num_consult").Value)

        'entete
        Dim ll_depart As String
        ll_depart = b_image.Fields("entete").Value
        ' The four reads follow the order in which maj_enr writes the header fields.
        prescripteur.Text = Extr(ll_depart, 0)   'prescripteur "
        radio.Text = Extr(ll_depart, 0)   'radio executant "
        ' Radio is read a second time so the read order stays in step with the empty slot that
        ' maj_enr writes, and only this second value remains in radio.
        radio.Text = Extr(ll_depart, 0)   'radio executant "
        date_prescrit.Text = Extr(ll_depart, 0)   'date prescrit "

        'ecran date_preleve
        date_preleve.Text = VB6.Format(b_image.Fields("date_preleve").Value, "dd/mm/yy")
        ' The archive box shows the record number as formatted by Reduc.
        archive.Text = Reduc(b_image.Fields("num"), 0)

    End Sub

    Public Sub frmimage_adm_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        FinFormUnload(Me)

    End Sub

    Private Sub radio_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles radio.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Keystrokes in the radio box go to the shared boite_keydown handler, the same list helper
        ' that boite_load filled at load.
        boite_keydown(KeyCode, Shift, radio)

    End Sub

    Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click

        maj_enr()
        ' tampon(0) tells the caller whether the record was saved: "ok" here, and an empty string
        ' after Cancel.
        tampon(0) = "ok"
        Me.Close()

    End Sub

    Private Sub tdate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tdate.Enter

        ' Like the other date boxes, Tag keeps the text as it was on entry.
        tdate.Tag = tdate.Text

    End Sub

    Private Sub tdate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tdate.Leave

        date_lostfocus(tdate, False, True, Nothing)

    End Sub

    Public Sub frmimage_adm_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate

        ' FinFormDeactivate is the counterpart of the activation helpers when the form loses
        ' focus.
        FinFormDeactivate(Me, "")

    End Sub
End Class
