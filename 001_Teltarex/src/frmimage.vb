' Displays and edits the current patient's imaging exam results. factivate opens the exam-type
' tables, clears the fields, chooses a record from tampon(0) and fills the cnom list through
' init_combo. It then calls maj_ecran, which loads the image_data row numbered n_data from b_image
' into the controls and hands over to maj_bouton to set the buttons. maj_enr writes the controls
' back, inserting a new row when n_data is 1 (the blank list entry) and updating the row
' otherwise, then reloads the screen. Text fields refuse typing while protection is set or the
' realisation date is empty. With no exam type chosen (n_variable <= 1), releasing a key in them
' calls message_image. The shared flag flg_maj_ecran is raised while maj_ecran fills controls, so
' maj_bouton does nothing during a refill.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices.BaseUtil
Imports Teleservices.StringUtil
Imports Teleservices.ImprimanteUtil

Friend Class frmimage
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Number of the displayed image_data row. The value 1 is the blank entry that init_combo puts
	''' at the top of cnom, and maj_enr treats it as "create a new row". factivate sets it to -2 and
	''' then -1 while it rebuilds the list. maj_ecran and maj_enr call sp_arret when it is 0 or
	''' below.
	''' </summary>
	Public n_data As Integer
	''' <summary>
	''' Form-level printer, reinitialised by config_impri. imprime_Click prints through its own
	''' local printer instead.
	''' </summary>
	Dim printer As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
	''' <summary>
	''' Set by factivate from tampon(0): 2 for "modif", 3 for "edit", 1 for "init", empty or any
	''' other value. Load sets it to 0.
	''' </summary>
	Public ModeForm As Short

	Private Const frm_efface As Boolean = True
	''' <summary>
	''' Value returned by FrmMdi.maj_frm in factivate; retour_Click passes it to appel_frm_menu.
	''' </summary>
	Dim NumFrmRetour As Short
	''' <summary>
	''' Last session number seen by factivate. When the global session differs and tampon(0) is
	''' empty, factivate forces "init", so the first display of a new session starts on the blank
	''' entry.
	''' </summary>
	Dim mem_session As Short
	''' <summary>
	''' Printer settings filled by InitImprimante in Load and exchanged with the shared
	''' ImprimanteConfig by config_impri.
	''' </summary>
	Dim Imprimante As TypeImprimante
	Public KEcran As Double
    Public KEcranHorizontal As Double

    Dim num_page As Short
	''' <summary>
	''' courbe_Click does nothing while this is 0. factivate and every cnom selection reset it to 0.
	''' </summary>
	Dim id_courbe As Integer
	''' <summary>
	''' prescripteur and date_prescrit are read from the entete field by maj_ecran and written back
	''' unchanged by maj_enr. titre_pense_bete is the "Le &lt;date&gt; (Docteur &lt;nom&gt;) : "
	''' header built by maj_ecran and placed in the text boxes' Tag.
	''' </summary>
	Dim prescripteur, titre_pense_bete, date_prescrit As String
	''' <summary>
	''' image_var is the exam-type table (image_base) and image_classe is its class table
	''' (image_clasthe01). Load opens both, and factivate opens them again.
	''' </summary>
	Dim image_var, image_classe As DAO.Recordset
	''' <summary>
	''' num of the chosen exam type. A value of 1 or below means no type is chosen, which disables
	''' saving and printing and blocks typing in the text sections.
	''' </summary>
	Dim n_variable As Integer

	Const longcombo_image As Short = 20


	''' <summary>
	''' Deletes image row n through a clone of the shared b_image table, so the form's own b_image
	''' position is not moved. If the row is not found, the result keeps its default False and
	''' nothing is deleted. Otherwise ctrl_eff_enr decides whether the row may be removed.
	''' </summary>
	Function eff_enr(ByRef n As Integer) As Boolean

		Dim b_image As DAO.Recordset = Nothing
		Call OuvertureTableClone(b_image, BasCommun.b_image)

		If SelEnrTb(n, b_image, 0, "") Then
			eff_enr = ctrl_eff_enr(n)
		End If

		If eff_enr Then
			Call DeleteEnr(b_image, n, Nothing)
		End If

		b_image.Close()
		b_image = Nothing


	End Function

	''' <summary>
	''' Refills combo c with exam types whose name sorts at or after s. Each item shows "name (class
	''' name)" and carries the type's num as item data. Cancelled types (annule True) are skipped.
	''' The "nom" index set here stays active on image_var after the call.
	''' </summary>
	Private Sub rimagenom(ByRef s As String, ByRef c As System.Windows.Forms.ComboBox)
		Dim i As Integer
		c.Items.Clear()

		IndexEnr(image_var, "nom")

		' "*" seeks from the empty string, i.e. the first name, and lists every type. Any other
		' text seeks the first name >= s. For example, "ECH" lists up to 20 names from there on,
		' and these may include names that do not start with "ECH"; cvariable_KeyUp checks the
		' prefix itself.
		If s = "*" Then
			SeekEnr(image_var, ">=", "")
		Else
			SeekEnr(image_var, ">=", s)
		End If

		If NoMatch(image_var) = False Then

			' The 20-item cap applies only to a real search text. With "*" the loop runs to the
			' end of the table.
			Do Until (c.Items.Count = 20 And s <> "*") Or image_var.EOF

				If image_var.Fields("annule").Value = False Then

					i = image_var.Fields("clasthe01").Value
					' Positions image_classe on the type's class row so its name can be appended
					' in brackets.
					Call SelEnrTb(i, image_classe, 0, "")
					c.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(image_var.Fields("nom").Value + " (" + image_classe.Fields("nom").Value + ")", image_var.Fields("num").Value))

				End If

				image_var.MoveNext()

			Loop
		End If
    End Sub

	''' <summary>
	''' Starts from ctrl_medecin's verdict on the row, then forces False for n &lt;= 1 and for the
	''' number held in the table property sep_demo. This means the blank entry (1) can never be
	''' deleted, even when the row lookup fails.
	''' </summary>
	Function ctrl_eff_enr(ByRef n As Integer) As Boolean

		Dim b_image As DAO.Recordset = Nothing
		Call OuvertureTableClone(b_image, BasCommun.b_image)


		If SelEnrTb(n, b_image, 0, "") Then
			ctrl_eff_enr = ctrl_medecin(b_image, n, True)
		End If


		If n <= 1 Or n = b_image.Properties("sep_demo").Value Then
			ctrl_eff_enr = False
		End If

		b_image.Close()
		b_image = Nothing


	End Function

    Public Sub administration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles administration.Click
        If administration.Enabled = False Then Exit Sub
        ' Runs enregistre_Click before opening the administration form, then reloads the current
        ' record with maj_ecran once that form returns.
        enregistre_Click()
        AffichageFrm(My.Forms.frmimage_adm, Nothing, False)
        maj_ecran()
    End Sub

    Public Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
        commun_ajoute_click(Me)
    End Sub

    Private Sub cnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cnom.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' KeyData \ &H10000 moves the modifier bits down: Shift (&H10000) gives 1, Control
        ' (&H20000) gives 2 and Alt (&H40000) gives 4.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        commun_cnom_keydown(Me, KeyCode)
    End Sub

	Private Sub compte_rendu_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)

		' The glossary action codes the text-box handlers pass are 1 KeyDown, 2 KeyUp, 3 DragDrop,
		' 4 MouseDown, 5 MouseUp, 6 Leave and 7 Enter.
		FrmGlossaire.GestionGlossaire(compte_rendu, KeyCode, Button, 3, Nothing, Nothing, frmglossaire.ebaseOrigine.User)

	End Sub

    Private Sub compte_rendu_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles compte_rendu.Enter
        ' During the action-7 call the Tag holds a number (1 for compte_rendu, 2 for conclusion
        ' and motif). Afterwards it is reset to the header text that the other actions see.
        compte_rendu.Tag = 1
        FrmGlossaire.GestionGlossaire(compte_rendu, 10, 2, 7, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        compte_rendu.Tag = titre_pense_bete
    End Sub

    Private Sub compte_rendu_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles compte_rendu.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        FrmGlossaire.GestionGlossaire(compte_rendu, KeyCode, Shift, 1, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        ' A KeyCode of 0 after the glossary call marks the key as handled, so the text box ignores
        ' it.
        If KeyCode = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub compte_rendu_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles compte_rendu.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Typing is discarded while the record is protected or has no realisation date. The
        ' character becomes Chr(0) and Handled is set.
        If protection.value Or date_preleve.Text = "" Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub compte_rendu_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles compte_rendu.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' When editing is blocked, or no exam type is chosen, message_image explains why instead
        ' of running glossary action 2.
        If protection.value Or date_preleve.Text = "" Or n_variable <= 1 Then
            message_image()
        Else
            FrmGlossaire.GestionGlossaire(compte_rendu, KeyCode, Button, 2, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        End If
    End Sub

    Private Sub compte_rendu_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles compte_rendu.Leave
        FrmGlossaire.GestionGlossaire(compte_rendu, KeyCode, Button, 6, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
    End Sub

    Private Sub compte_rendu_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles compte_rendu.MouseDown
        ' MouseButtons values divided by &H100000 give the VB6 codes: Left (&H100000) is 1, Right
        ' (&H200000) is 2 and Middle (&H400000) is 4.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = Control.ModifierKeys \ &H10000
        Dim x As Single = _PixelsToTwipsX(eventArgs.X)
        Dim y As Single = _PixelsToTwipsY(eventArgs.Y)
        ' On a right click with nothing selected, the Tag gets the header followed by the whole
        ' text. With a selection, it gets the header only. The single-line Else belongs to the
        ' inner If, so other buttons leave the Tag unchanged.
        If Button = 2 Then If compte_rendu.SelectionLength = 0 Then compte_rendu.Tag = titre_pense_bete & CrLf & compte_rendu.Text Else compte_rendu.Tag = titre_pense_bete
        FrmGlossaire.GestionGlossaire(compte_rendu, KeyCode, Button, 4, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
    End Sub

    Private Sub compte_rendu_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles compte_rendu.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = Control.ModifierKeys \ &H10000
        Dim x As Single = _PixelsToTwipsX(eventArgs.X)
        Dim y As Single = _PixelsToTwipsY(eventArgs.Y)
        FrmGlossaire.GestionGlossaire(compte_rendu, KeyCode, Button, 5, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
    End Sub

	Private Sub conclusion_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)

		FrmGlossaire.GestionGlossaire(conclusion, KeyCode, Button, 3, Nothing, Nothing, frmglossaire.ebaseOrigine.User)

	End Sub

    Private Sub conclusion_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles conclusion.Enter
        conclusion.Tag = 2
        FrmGlossaire.GestionGlossaire(conclusion, 10, 3, 7, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        conclusion.Tag = titre_pense_bete
    End Sub

    Private Sub conclusion_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles conclusion.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        FrmGlossaire.GestionGlossaire(conclusion, KeyCode, Shift, 1, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        If KeyCode = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub conclusion_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles conclusion.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If protection.value Or date_preleve.Text = "" Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub conclusion_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles conclusion.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If protection.value Or date_preleve.Text = "" Or n_variable <= 1 Then
            message_image()
        Else
            FrmGlossaire.GestionGlossaire(conclusion, KeyCode, Button, 2, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        End If
    End Sub

    Private Sub conclusion_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles conclusion.Leave
        FrmGlossaire.GestionGlossaire(conclusion, KeyCode, Button, 6, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
    End Sub

    Private Sub conclusion_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles conclusion.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = Control.ModifierKeys \ &H10000
        Dim x As Single = _PixelsToTwipsX(eventArgs.X)
        Dim y As Single = _PixelsToTwipsY(eventArgs.Y)
        If Button = 2 Then If conclusion.SelectionLength = 0 Then conclusion.Tag = titre_pense_bete & CrLf & conclusion.Text Else conclusion.Tag = titre_pense_bete
        FrmGlossaire.GestionGlossaire(conclusion, KeyCode, Button, 4, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
    End Sub

    Private Sub conclusion_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles conclusion.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = Control.ModifierKeys \ &H10000
        Dim x As Single = _PixelsToTwipsX(eventArgs.X)
        Dim y As Single = _PixelsToTwipsY(eventArgs.Y)
        FrmGlossaire.GestionGlossaire(conclusion, KeyCode, Button, 5, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
    End Sub

    Private Sub cvariable_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cvariable.SelectedIndexChanged
        ' n_variable follows the chosen item's num. A cleared selection (-1) leaves it unchanged.
        If cvariable.SelectedIndex > -1 Then n_variable = VB6.Support.GetItemData(cvariable, cvariable.SelectedIndex)
    End Sub
    Private Sub cvariable_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cvariable.Enter
        If protection.value Or date_preleve.Text = "" Then message_image()
    End Sub

    Private Sub cvariable_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cvariable.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Insert
                ' (Shift And 4) tests Alt, so Alt+Insert opens frmdefvar1. tampon(0)="image" and
                ' tampon(1) carry the extended number of the current type, or of 1 when none is
                ' selected. If the form returns "ok" in tampon(0), tampon(1) is used as the search
                ' text to refill the list and select its first item.
                If (Shift And 4) > 0 Then
                    tampon(0) = "image"
                    If cvariable.SelectedIndex > -1 Then
                        tampon(1) = calcul_num_var_ext(BasCommun.extension.Imagerie, VB6.Support.GetItemData(cvariable, cvariable.SelectedIndex))
                    Else
                        tampon(1) = calcul_num_var_ext(BasCommun.extension.Imagerie, 1)
                    End If
                    AffichageFrm(My.Forms.frmdefvar1, Nothing, False)

                    If tampon(0) = "ok" Then
                        Call rimagenom(CStr(tampon(1)), cvariable)
                        cvariable.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
                        If cvariable.Items.Count > 0 Then cvariable.SelectedIndex = 0
                    End If
                End If
                KeyCode = 0
            ' Delete clears the selection; Right and Return move focus on by sending a Tab.
            Case System.Windows.Forms.Keys.Delete
                cvariable.SelectedIndex = -1
                KeyCode = 0
            Case System.Windows.Forms.Keys.Right
                System.Windows.Forms.SendKeys.Send("{tab}")
                KeyCode = 0
            Case System.Windows.Forms.Keys.Return
                System.Windows.Forms.SendKeys.Send("{tab}")
                KeyCode = 0
        End Select

        maj_bouton()
    End Sub

    Private Sub cvariable_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cvariable.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim old_indice As Short
        Dim Searchvar As String

        ' Incremental search on the typed prefix. Keys.D0 is 48, so Back (8), Delete (46) and the
        ' arrows (37 to 40) are below it and do not trigger a search.
        If KeyCode = System.Windows.Forms.Keys.F5 Then Exit Sub 'VK_F5
        If KeyCode >= System.Windows.Forms.Keys.D0 Then
            old_indice = cvariable.SelectionStart
            Searchvar = Microsoft.VisualBasic.Left(cvariable.Text, old_indice)
            ' No type counts as chosen until a match is selected. Selecting index 0 sets
            ' n_variable again through SelectedIndexChanged.
            n_variable = 1
            If old_indice > 0 Then
                Call rimagenom(UCase(Searchvar), cvariable)
                If cvariable.Items.Count = 0 Then
                    cvariable.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
                    cvariable.Text = Searchvar
                Else
                    ' Example: caret at 3 after typing "ECH". rimagenom("ECH") fills the list, and
                    ' if the first name without accents matches "ECH*" (case-insensitive under
                    ' Option Compare Text), it is selected and shown in black. Otherwise the text
                    ' goes back to "ECH" in red and n_variable stays 1. The caret is returned to
                    ' position 3 either way.
                    If EffaceAccent(VB6.Support.GetItemString(cvariable, 0)) Like SqlCtrlLike(Searchvar, False) + "*" Then
                        cvariable.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
                        cvariable.SelectedIndex = 0
                    Else
                        cvariable.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
                        cvariable.Text = Searchvar
                    End If
                End If
                cvariable.SelectionStart = old_indice
            Else
                cvariable.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
            End If
        End If
        maj_bouton()
    End Sub

    Private Sub date_preleve_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles date_preleve.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If protection.value Then
            KeyAscii = 0
        Else
            ' Outside protection, commun_UI.date_keypress decides which characters the date box
            ' accepts.
            Call commun_UI.date_keypress(date_preleve, KeyAscii)
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Public Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click
        commun_efface_click(Me)
    End Sub

	Private Sub examen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles examen.Click
        ' Replays Alt+Insert on cvariable. Keys.Insert Or Keys.Alt gives Shift = &H40000 \ &H10000
        ' = 4, which passes the Alt test.
        cvariable_KeyDown(cvariable, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Insert Or System.Windows.Forms.Keys.Alt))
    End Sub
	
	Private Sub imprime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imprime.Click

		Dim printer As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
		Dim s As String

		' Prints through a local printer set up from Imprimante, and stops if setup fails. The
		' header takes the "date" field of the current b_image row and the patient's identity from
		' tbPatient. Then the three text sections follow, each under its own label with indent
		' argument 5.
		If InitPrinter(printer, Imprimante) = False Then Exit Sub

		s = "RESULTAT D'EXAMEN du " & b_image.Fields("date").Value & " imprimé le " & sDateJour & CrLf
		s = s & "Nom du patient: " + tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value + " Date de naissance: " + tbPatient.Fields("date_nais").Value + CrLf
		s = s & "Examen pratiqué: " & cvariable.Text & CrLf
		s = s & "Réalisé par: " & radio.Text & CrLf & CrLf
		Call ImprimeChainePrinterprinter(printer, s, Imprimante, 0, 0, 0, False)


		printer.Print("MOTIF: ")
		s = motif.Text & CrLf & CrLf
		Call ImprimeChainePrinterprinter(printer, s, Imprimante, 5, 0, 0, False)

		printer.Print("CONCLUSION: ")
		s = conclusion.Text & CrLf & CrLf
		Call ImprimeChainePrinterprinter(printer, s, Imprimante, 5, 0, 0, False)

		printer.Print("COMPTE-RENDU COMPLET: ")
		s = compte_rendu.Text & CrLf & CrLf
		Call ImprimeChainePrinterprinter(printer, s, Imprimante, 5, 0, 0, False)

		printer.EndDoc()

	End Sub

	Private Sub motif_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)

		FrmGlossaire.GestionGlossaire(motif, KeyCode, Button, 3, Nothing, Nothing, frmglossaire.ebaseOrigine.User)

	End Sub

    Private Sub motif_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles motif.Enter
        motif.Tag = 2
        FrmGlossaire.GestionGlossaire(motif, 10, 1, 7, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        motif.Tag = titre_pense_bete
    End Sub

    Private Sub motif_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles motif.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        FrmGlossaire.GestionGlossaire(motif, KeyCode, Shift, 1, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        If KeyCode = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub motif_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles motif.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If protection.value Or date_preleve.Text = "" Then KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub motif_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles motif.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If protection.value Or date_preleve.Text = "" Or n_variable <= 1 Then
            message_image()
            KeyCode = 0
        Else
            FrmGlossaire.GestionGlossaire(motif, KeyCode, Button, 2, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        End If
    End Sub

    Private Sub motif_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles motif.Leave
        FrmGlossaire.GestionGlossaire(motif, KeyCode, Button, 6, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
    End Sub

    Private Sub motif_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles motif.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = Control.ModifierKeys \ &H10000
        Dim x As Single = _PixelsToTwipsX(eventArgs.X)
        Dim y As Single = _PixelsToTwipsY(eventArgs.Y)

        If Button = 2 Then If motif.SelectionLength = 0 Then motif.Tag = titre_pense_bete & CrLf & motif.Text Else motif.Tag = titre_pense_bete
        FrmGlossaire.GestionGlossaire(motif, KeyCode, Button, 4, Nothing, Nothing, frmglossaire.ebaseOrigine.User)

    End Sub

    Private Sub motif_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles motif.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = Control.ModifierKeys \ &H10000
        Dim x As Single = _PixelsToTwipsX(eventArgs.X)
        Dim y As Single = _PixelsToTwipsY(eventArgs.Y)

        FrmGlossaire.GestionGlossaire(motif, KeyCode, Button, 5, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
    End Sub

    Private Sub radio_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles radio.Enter
        ' When editing is blocked or no type is chosen, focus is sent back to the record list
        ' after the message.
        If protection.value Or date_preleve.Text = "" Or n_variable <= 1 Then
            message_image()
            cnom.Focus()
        End If
    End Sub

    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        commun_aide_keydown(KeyCode)
    End Sub

	Public Function item_combo(ByRef c As System.Windows.Forms.ComboBox) As String
        ' An empty value and 01/01/1900 both mean no realisation date, because maj_enr stores
        ' 1/1/1900 when the date box is blank. Such rows show their prescription date instead.
        If Reduc(b_image.Fields("date_preleve"), 0) = "" Or b_image.Fields("date_preleve").Value = "01/01/1900" Then
            item_combo = "   (Prescrit : " & VB6.Format(b_image.Fields("date").Value, "dd/mm/yy") & ") " & Reduc(b_image.Fields("nom").Value, 0)
        Else
            item_combo = VB6.Format(b_image.Fields("date_preleve").Value, "dd/mm/yy") & " " & Reduc(b_image.Fields("nom").Value, 0)
        End If
        ' In debug mode the row number is appended to the label.
        If flg_debug Then item_combo = item_combo & b_image.Fields("num").Value
	End Function

	Private Sub maj_bouton()

		' Ignored while maj_ecran is filling the controls; maj_ecran calls it itself at the end.
		If flg_maj_ecran Then Exit Sub
        CommunMajBoutonsFrm(Me)
        If date_preleve.Text = "" Then
            enregistre.Enabled = False
        End If
        imprime.Enabled = enregistre.Enabled

        ' date_preleve follows the protection state only when protection is not a
        ' protectionbouton.
        If TypeOf protection Is protectionbouton Then

        Else
            date_preleve.ReadOnly = CBool(protection.value)
        End If

        If n_variable <= 1 Then enregistre.Enabled = False
        ' Saving needs a realisation date and an exam type. Print always ends up matching Save, so
        ' printing needs the same conditions.
        imprime.Enabled = enregistre.Enabled

	End Sub
	
    Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        maj_ecran()
    End Sub

    Private Sub annule_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles annule.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = Control.ModifierKeys \ &H10000
        ' Shift is a Short and the comparison gives -1 or 0, so any held modifier (e.g. Ctrl gives
        ' 2 And -1 = 2) with a date present re-enables saving.
        If Shift And date_preleve.Text <> "" Then enregistre.Enabled = True
    End Sub

    Private Sub bouton_doc_debut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_debut.Click
        ' init_combo leaves cnom as the blank entry at index 0, then undated rows, then dated rows
        ' newest first. The last index is therefore the oldest dated result. "debut" jumps there,
        ' "fin" jumps to the blank entry, "precedent" moves to a higher (older) index and
        ' "suivant" moves to a lower one.
        cnom.SelectedIndex = cnom.Items.Count - 1
        cnom_SelectionChangeCommitted(cnom, New System.EventArgs())
    End Sub

    Private Sub bouton_doc_fin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_fin.Click
        cnom.SelectedIndex = 0
        cnom_SelectionChangeCommitted(cnom, New System.EventArgs())
    End Sub

    Private Sub bouton_doc_precedent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_precedent.Click
        If cnom.SelectedIndex < cnom.Items.Count - 1 Then
            cnom.SelectedIndex = cnom.SelectedIndex + 1
            cnom_SelectionChangeCommitted(cnom, New System.EventArgs())
        End If
    End Sub

    Private Sub bouton_doc_suivant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_suivant.Click
        If cnom.SelectedIndex > 0 Then
            cnom.SelectedIndex = cnom.SelectedIndex - 1
            cnom_SelectionChangeCommitted(cnom, New System.EventArgs())
        End If
    End Sub
	
	Private Sub courbe_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles courbe.Click
		If id_courbe = 0 Then
			Exit Sub
		End If
		' Passes the extended number of id_courbe in tampon(0) to the curve form.
		tampon(0) = calcul_num_var_ext(BasCommun.extension.Imagerie, id_courbe)
        AffichageFrm(My.Forms.frmcourbe1, Nothing, False)
	End Sub

    Private Sub date_preleve_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_preleve.Enter
        ' Keeps the date as it was on entry in the Tag.
        date_preleve.Tag = date_preleve.Text
    End Sub

    Private Sub date_preleve_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles date_preleve.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If protection.value Then message_image()
        ' Pressing J fills in today's date (sDateJour) before the common key-up handling.
        If KeyCode = System.Windows.Forms.Keys.J Then date_preleve.Text = sDateJour
        Call date_keyup(date_preleve)
    End Sub

	Private Sub date_preleve_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_preleve.Leave

		If date_lostfocus(date_preleve, Nothing, True, Nothing) Then
			If date_preleve.Text <> "" Then
				' A realisation date before the patient's birth date (completed by
				' complete_date_nais) only triggers a warning, not a rejection. maj_bouton then
				' runs whatever the outcome, so Save reacts to the date being filled or cleared.
				If CDate(date_preleve.Text) < CDate(complete_date_nais(tbPatient.Fields("date_nais").Value)) Then
					MsgBox("Erreur dans la date de réalisation ! " & CrLf & "La date de naissance du Patient est postérieure à la date de réalisation", MsgBoxStyle.Exclamation)
				End If
			End If
		End If

		maj_bouton()
	End Sub

	Private Sub message_image()

		' Checks in priority order: protection first, then a missing realisation date, then a
		' missing exam type. Each case sends focus to the control that resolves it.
		If protection.value Then
			message_frm(Nothing)
            annule.Focus()
		ElseIf date_preleve.Text = "" Then
			sp_beep()
			MsgBox("Saisir la date de réalisation", MsgBoxStyle.Exclamation)
			date_preleve.Focus()
			Exit Sub
		Else
			MsgBox("Vous devez indiquer le type d'examen effectué", MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1)
			sp_beep()
			cvariable.Focus()
		End If

	End Sub
	
	Public Sub config_impri()

		' The settings travel to frmconfig through the shared ImprimanteConfig and are read back
		' afterwards. The form-level printer is then reinitialised with them.
		ImprimanteConfig = Imprimante
        AffichageFrm(My.Forms.frmconfig, Nothing, False)
        Imprimante = ImprimanteConfig
		InitPrinter(printer, Imprimante)
    End Sub
	Sub factivate()
        Try

            Call OuvertureTable(db_com, image_var, "image_base")
            Call OuvertureTable(db_com, image_classe, "image_clasthe01")

            compte_rendu.Text = ""
            cvariable.Text = ""
            date_preleve.Text = ""
            radio.Text = ""
            motif.Text = ""
            conclusion.Text = ""

            Me.Top = 0
            Me.Left = 0

            ' The form fills its parent's client area from the top-left corner.
            Me.Width = Me.Parent.ClientRectangle.Width
            Me.Height = Me.Parent.ClientRectangle.Height

            Call DebutFormActivate(Me)

            ' n keeps the record shown before, so an empty tampon(0) reselects it. "init" switches
            ' to the blank entry (1), and "modif" or "edit" take the number from tampon(1).
            Dim n = n_data
            n_data = -2

            If mem_session <> session Then
                mem_session = session
                If tampon(0) = "" Then tampon(0) = "init"
            End If

            Call init_combo()

            n_data = -1

            Select Case tampon(0)
                Case "" : ModeForm = 1
                Case "init" : n = 1 : num_page = 0 : ModeForm = 1
                Case "modif" : n = tampon(1) : num_page = 0 : ModeForm = 2
                Case "edit" : n = tampon(1) : num_page = 0 : ModeForm = 3
                Case Else : ModeForm = 1
            End Select

            NumFrmRetour = FrmMdi.maj_frm(Me, -1, FrmMdi.menu_document_image.Enabled, True)

            n_data = -1

            ' SelItemNew gives the list index for record n, or -1. With -1, n_data becomes 0,
            ' which maj_ecran rejects through sp_arret.
            Dim index As Integer = SelItemNew(n, cnom)

            If index > -1 Then
                n_data = VB6.Support.GetItemData(cnom, index)
            Else
                n_data = 0
            End If

            id_courbe = 0
            Call FinFormActivate(Me)
            Me.BringToFront()
            cnom.Focus()
            Call maj_ecran()
        Catch ex As Exception
            ' Any exception is logged through AjouteJournal and not rethrown.
            Call AjouteJournal(ex.Message & vbNewLine & ex.StackTrace, True)
        End Try
	End Sub
    Public Sub frmimage_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        Call FinFormDeactivate(Me, FrmMdi.menu_document_image.Enabled)
    End Sub
    Private Sub Form_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)
        If Not FlgPensebeteActif Then My.Forms.frmpensebete.maj_pensebete(-5)
    End Sub

    Private Sub frmimage_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        gestion_clavier(KeyCode, Me)
    End Sub
    Public Sub frmimage_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load

        ' The lookup tables and the radio box contents ("image_b_radio") are loaded once here.
        ' mem_session = 0 makes the first factivate treat any nonzero session as a new one.
        Call DebutFormLoad(Me, False)
        Call InitImprimante(Imprimante, Name)
        Call OuvertureTable(db_com, image_var, "image_base")
        Call OuvertureTable(db_com, image_classe, "image_clasthe01")
        Call boite_load(radio, "image_b_radio")

        mem_session = 0
        ModeForm = 0
        n_data = 0

    End Sub

    ''' <summary>
    ''' Two passes over the patient's rows in the "num_patient-date_preleve" index, each inserting
    ''' at position 0, which reverses the order. Example: results dated A before B plus one undated
    ''' U. Pass 1 gives [B, A], pass 2 gives [U, B, A], and the blank item makes [" ", U, B, A].
    ''' </summary>
    Private Sub init_combo()

        cnom.Items.Clear()
        IndexEnr(b_image, "num_patient-date_preleve")
        SeekEnr(b_image, ">=", patient.NumPatient, "", Nothing, Nothing, Nothing)
        Do Until b_image.EOF Or b_image.NoMatch
            If b_image.Fields("num_patient").Value <> patient.NumPatient Then Exit Do
            ' When bpref(30) is set, rows whose num_medecin maps through CalculNumMedecinTitulaire
            ' to a different titular doctor are left out.
            If bpref(30) And CalculNumMedecinTitulaire(b_image.Fields("num_medecin").Value) <> Medecin.NumMedecinTitulaire Then GoTo suivant_1
            If Reduc(b_image.Fields("date_preleve"), 0) <> "" Then
                cnom.Items.Insert(0, New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(item_combo(cnom), b_image.Fields("num").Value))
            End If
suivant_1:
            b_image.MoveNext()
        Loop

        ' The first pass leaves the recordset past the patient's rows, so the second pass seeks
        ' again.
        IndexEnr(b_image, "num_patient-date_preleve")
        SeekEnr(b_image, ">=", patient.NumPatient, "", Nothing, Nothing, Nothing)
        Do Until b_image.EOF Or b_image.NoMatch
            If b_image.Fields("num_patient").Value <> patient.NumPatient Then Exit Do
            If bpref(30) And CalculNumMedecinTitulaire(b_image.Fields("num_medecin").Value) <> Medecin.NumMedecinTitulaire Then GoTo suivant
            If Reduc(b_image.Fields("date_preleve"), 0) = "" Then
                cnom.Items.Insert(0, New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(item_combo(cnom), b_image.Fields("num").Value))
            End If
suivant:
            b_image.MoveNext()
        Loop
        ' Blank entry with item data 1: choosing it displays record 1, and maj_enr then inserts a
        ' new row.
        cnom.Items.Insert(0, New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(" ", 1))
    End Sub


	Public Sub maj_ecran()

		Dim s As String

		If n_data <= 0 Then Call sp_arret(1, "maj_ecran")

		flg_maj_ecran = True

		Call SelEnrTb(n_data, b_image, 0, "")

		' An unknown record number is reported and the form is left as it was, with the refill
		' flag lowered.
		If b_image.EOF Then
			MessageBox.Show("Enregistrement " & n_data & " introuvable")
			flg_maj_ecran = False
			Exit Sub
		End If

		' composition holds the exam type's num as text (maj_enr writes CStr of it), so Val turns
		' it back into a number.
		n_variable = Val(b_image.Fields("composition").Value)
		Call SelEnrTb(n_variable, image_var, 0, "")


		cvariable.Items.Clear()
		cvariable.Text = image_var.Fields("nom").Value
		date_preleve.Text = VB6.Format(b_image.Fields("date_preleve").Value, "dd/mm/yyyy")
        ' The 1/1/1900 placeholder written by maj_enr for a blank date is shown as empty.
        If date_preleve.Text = "01/01/1900" Then date_preleve.Text = ""
        motif.Text = Reduc(b_image.Fields("motif").Value, 0)
		conclusion.Text = Reduc(b_image.Fields("conclusion").Value, 0)
		compte_rendu.Text = Reduc(b_image.Fields("compte_rendu").Value, 0)
		s = b_image.Fields("entete").Value
		' maj_enr writes entete as four sep0-delimited slots: prescripteur, an empty slot, radio
		' and date_prescrit. The four Extr calls read them in that order, so the first radio.Text
		' assignment takes the empty slot and the second takes the radio value.
		prescripteur = Extr(s, 0)
		radio.Text = Extr(s, 0)
		radio.Text = Extr(s, 0)
        date_prescrit = Extr(s, 0)

        Call commun_maj_protection(b_image, Me)

        ' A row not linked to any consultation (num_consult 0) is shown unprotected whenever the
        ' protection control is enabled.
        If (b_image.Fields("num_consult").Value = 0) And protection.Enabled Then protection.value = 0

        titre_pense_bete = ""

        ' Only real rows get the dated header naming the doctor of num_medecin; the blank entry
        ' keeps an empty one.
        If n_data > 1 Then
            Call SelEnrTb(b_image.Fields("num_medecin").Value, tbMedecin, 0, "")
            titre_pense_bete = "Le " & b_image.Fields("date").Value & " (Docteur " + tbMedecin.Fields("nom").Value + ") : "
        End If


        flg_maj_ecran = False
        Call maj_bouton()

    End Sub

	Public Sub maj_enr()

        Dim curwin As Windows.Forms.Cursor
		Dim b_sql_tempo As DAO.Recordset = Nothing
		Dim n_consult As Integer
        Dim stemp As String

        If n_data <= 0 Then sp_arret(1, "maj_enr")

        curwin = Windows.Forms.Cursor.Current
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

		' rimagenom leaves image_var indexed on "nom", so the "num" index is restored before
		' seeking the type by number.
		Call IndexEnr(image_var, "num")
		Call SelEnrTb(n_variable, image_var, 0)
		Call OuvertureTable(db_com, b_sql_tempo, "image_clasthe01")
		Call SelEnrTb(image_var.Fields("clasthe01").Value, b_sql_tempo, 0)

        SqlInit()

        ' A new row gets the patient, the current doctor, today's date and num_document 0, and is
        ' attached to the current consultation. An existing row keeps its stored consultation.
        If n_data = 1 Then
            Call SqlAjout("num_patient", patient.NumPatient)
            Call SqlAjout("num_medecin", CShort(Medecin.NumMedecin))
            Call SqlAjout("date", CDate(sDateJour))
            Call SqlAjout("num_document", 0)
            n_consult = num_consult
        Else
            Call SelEnrTb(n_data, b_image, 0)
            n_consult = b_image.Fields("num_consult").Value
        End If

        ' A stored consultation of 0 falls back to the current num_consult.
        If n_consult = 0 Then n_consult = num_consult
        ' When bpref(17) is set, the consultation is 1 and an earlier consultation exists
        ' (num_derniere_consult > 1), the user is asked whether to attach the result to that last
        ' consultation instead.
        If bpref(17) And n_consult = 1 And num_derniere_consult > 1 Then
            If MsgBox("Confirmez vous l'enregistrement de ce résultat dans la dernière consultation ?", MsgBoxStyle.ApplicationModal + MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "Enregistrement d'un document") = MsgBoxResult.Yes Then
                n_consult = num_derniere_consult
            End If
        End If

		Call SqlAjout("num_consult", n_consult)
		' The stored name is the exam type in upper case followed by its class name in brackets,
		' and it is what item_combo shows in the list.
		Call SqlAjout("nom", VB.UCase(image_var.Fields("nom").Value) & " (" + b_sql_tempo.Fields("nom").Value + ")")
		b_sql_tempo.Close()
		b_sql_tempo = Nothing

		If date_preleve.Text <> "" Then
			Call SqlAjout("date_preleve", CDate(date_preleve.Text))
		Else
			' A blank realisation date is stored as 1/1/1900, which maj_ecran and item_combo read
			' back as "no date".
			Call SqlAjout("date_preleve", CDate("1/1/1900"))
		End If

		Call SqlAjout("saisie", True)
		Call SqlAjout("motif", motif.Text)
		Call SqlAjout("conclusion", conclusion.Text)
		Call SqlAjout("compte_rendu", compte_rendu.Text)
		Call SqlAjout("entete", sep0 & prescripteur & sep0 & sep0 & radio.Text & sep0 & date_prescrit & sep0)
		Call SqlAjout("composition", CStr(image_var.Fields("num").Value))

		If n_data = 1 Then
			' SqlInsert returns the new row's number, so from here on the form shows and updates
			' that row instead of the blank entry.
			n_data = SqlInsert(db_pat, "image_data", 0)
		Else
			stemp = "where num = " & n_data
			Call SqlUpdate(db_pat, "image_data", stemp, 0)
		End If

		' Re-reads the saved row and refreshes the screen before the wait cursor is replaced with
		' the previous one.
		Call SelEnrTb(n_data, b_image, 0, "")
        maj_ecran()
        Windows.Forms.Cursor.Current = curwin

    End Sub

    Public Sub Protection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles protection.Click
        maj_bouton()
    End Sub

    Private Sub radio_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles radio.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call boite_keydown(KeyCode, Shift, radio)
    End Sub

    Private Sub t_aide_LostFocus()

        t_aide.Visible = False

    End Sub

	Public Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        appel_frm_menu(NumFrmRetour, False)
    End Sub
	
	Public Sub enregistre_Click()
    End Sub

    Public Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
        commun_enregistre_click(Me, Nothing, Nothing)
    End Sub

    Public Sub frmimage_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FinFormUnload(Me)
    End Sub

    Public Sub cnom_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cnom.SelectionChangeCommitted
        ' Selecting another result clears id_courbe, runs the common list handling and then
        ' displays the selected record.
        id_courbe = 0
        commun_cnom_click(Me)
        maj_ecran()
    End Sub
End Class
