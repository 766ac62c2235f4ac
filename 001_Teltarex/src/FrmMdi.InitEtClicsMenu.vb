' Sets up the main MDI window's toolbar, status bar and dynamic menus, and handles its menu
' clicks. init_menu runs once per load: it rewrites the defoutil labels, sizes the toolbar and
' status panels from KEcran and the screen scale, and fills the software and documentation menus
' from the ini file and a server folder. Most click handlers either pass a numeric screen code to
' appel_frm_menu or call a method on ActiveMdiChild by late binding, which Option Strict Off
' allows. menu_fichier_Click recomputes which File items are enabled from the active child's
' controls, and the File actions call it again after they run.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class FrmMdi
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Builds the menus, toolbar and status bar. Codes used later, such as 204, 304 and 307, are
	''' the same codes computed from the defoutil indexes here.
	''' </summary>
	Public Sub init_menu()
        '---------------------------

        Dim str, Str1 As String
        Dim icount, jcount, ikey As Short
        Dim i As Integer
        Dim i3, i4, tpolice As Short
        Dim hauteur As Short
        Dim LargeurApl As Short
        Dim nwidth As Integer

        menu_formation.Visible = True
        menu_aide.Visible = True

        ' The screen scale divides the toolbar size, so a larger system scale gives smaller
        ' values. For example, KEcran = 1 and a scale of 1.25 give tpolice = 900 / 1.25 = 720.
        Dim pourcentage As Double = getScreenScale(Screen.PrimaryScreen, Me.Handle)

        tpolice = 900 * KEcran / pourcentage
        hauteur = 10 * KEcran
        LargeurApl = 21 * KEcran

        i4 = -20 * KEcran
        i3 = 200 * KEcran

        AjouteJournal("ToolStripButton1.height init menu = " & ToolStripButton1.Height & " scale = " & pourcentage, True)

        ' couleur_menu is an OLE color, which FromOle reads as 0x00BBGGRR. &H800000 is therefore
        ' dark blue and &HC0C0C0 is grey.
        If FlgVersionAuxiliaire Then
            couleur_menu = &H800000
        Else
            couleur_menu = &HC0C0C0
        End If

        outils.BackColor = ColorTranslator.FromOle(couleur_menu)
        message_fpatient.BackColor = ColorTranslator.FromOle(couleur_menu)

        ' Walks the first two dimensions of defoutil and rewrites slot 2 of the third dimension. i
        ' is the screen code of each entry: icount = 2 and jcount = 4 give 100*2 + 4 + 100 = 304.
        For icount = 0 To UBound(defoutil, 1)
            For jcount = 0 To UBound(defoutil, 2)
                Str1 = defoutil(icount, jcount, 2)
                defoutil(icount, jcount, 2) = Mid(Str1, 7)
                ' Each entry is rewritten in place: the first six characters are dropped and one
                ' character taken from position VersionTeltarex + 2 is put in front. For example,
                ' with VersionTeltarex = 1 and an entry of 12 characters, character 3 is kept and
                ' followed by characters 7 to 12. An empty entry stays empty. A second call to
                ' init_menu would strip six more characters, so it must run only once per load.
                If Len(Str1) > 0 Then defoutil(icount, jcount, 2) = Mid(Str1, VersionTeltarex + 2, 1) & defoutil(icount, jcount, 2)
                '11/08/05 : ajout info bis / ter devant Adm / Admter et prescri_v3
                i = 100 * icount + jcount + 100
                ' When VersionTeltarex is 0, the first character of codes 204, 304, 208 and 308 is
                ' replaced by "0" when bpref(26) is set. Code 307 gets "1" when bpref(14) is set.
                If VersionTeltarex = 0 And (i = 204 Or i = 304 Or i = 208 Or i = 308) And bpref(26) Then defoutil(icount, jcount, 2) = "0" & Mid(defoutil(icount, jcount, 2), 2)
                If VersionTeltarex = 0 And bpref(14) And i = 307 Then defoutil(icount, jcount, 2) = "1" & Mid(defoutil(icount, jcount, 2), 2)
            Next jcount
        Next icount

        ' The height and the square image size both come from tpolice converted by
        ' _TwipsToPixelsX. The strip is then hidden, and MdiHeight at the end counts on that.
        outils.Height = Teleservices.ImprimanteUtil._TwipsToPixelsX(tpolice)
        outils.ImageScalingSize = New Size(Teleservices.ImprimanteUtil._TwipsToPixelsX(tpolice), Teleservices.ImprimanteUtil._TwipsToPixelsX(tpolice))
        outils.Visible = False
        ikey = 0
        ' Runs for keys 0 to 15. The Items.Count guard lets the strip have fewer items without
        ' error. Each height is divided by the scale: a 36-pixel item at scale 1.5 becomes 24.
        Do While ikey <= 15
            If ikey = 4 Then i4 = i4 + i3
            If ikey = 8 Then i4 = i4 + i3
            If ikey = 13 Then i4 = i4 + i3
            If ikey = 15 Then i4 = i4 + i3
            If ikey < outils.Items.Count Then
                outils.Items(ikey).Height = outils.Items(ikey).Height / pourcentage '  le changement de résolution ecran semble mal prise en compte.... (cf. flux optique).
                outils.Items(ikey).Width = Teleservices.ImprimanteUtil._TwipsToPixelsY(tpolice) + 5 * KEcran
            End If
            ' The first toolbar buttons are hidden, and they are disabled while flginstal is set.
            Select Case ikey
                Case 0 'nouveau patient
                    ToolStripButton1.Visible = False
                    ToolStripButton1.Enabled = Not flginstal
                Case 1 'ouvrir patient
                    ToolStripButton2.Visible = False
                    ToolStripButton2.Enabled = Not flginstal
                Case 2 'effacer patient
                    ToolStripButton3.Visible = False
                    ToolStripButton3.Enabled = Not flginstal
                Case 3 'enregistrer patient
                    ToolStripButton4.Visible = False
                    ToolStripButton4.Enabled = Not flginstal
                Case 4 'enregistrer patient
                    ToolStripButton4.Visible = False
                    ToolStripButton4.Enabled = Not flginstal
            End Select
            ikey = ikey + 1
        Loop


        ' The status panels are placed from right to left. nwidth starts at the form width minus
        ' statut.Left minus 10, and each panel takes its width off it. For example, with a width
        ' of 1000, Left 0, Theure 80 and Tdate 100: nwidth is 990, Theure.Left is 910 and
        ' Tdate.Left is 810. comm then fills what remains, starting at x = 2.
        Dim nstatut = statut
        With nstatut
            .Visible = False
            .Height = LargeurApl + 1.5 * KEcran
            nwidth = .ClientRectangle.Width
            nwidth = Me.Width - statut.Left - 10
            .Width = nwidth
        End With


        Dim nTheure = Theure
        With nTheure
            .Font = New Drawing.Font(Parametres.Ecran.NamePolice, hauteur, Drawing.FontStyle.Regular)
            .Height = LargeurApl
            ' Each panel's current width is multiplied by KEcran, so every call rescales it again.
            .Width = .Width * KEcran
            .Top = 0
            nwidth = nwidth - .Width
            .Left = nwidth
        End With


        Dim nTDate = Tdate
        With nTDate
            .Font = New Drawing.Font(Parametres.Ecran.NamePolice, hauteur, Drawing.FontStyle.Regular)
            .Text = "1"
            .Height = LargeurApl
            .Width = .Width * KEcran
            .Top = 0
            nwidth = nwidth - .Width
            .Left = nwidth
        End With


        Dim nTNomMedecin = TNomMedecin
        With nTNomMedecin
            .Font = New Drawing.Font(Parametres.Ecran.NamePolice, hauteur, Drawing.FontStyle.Regular)
            .Height = LargeurApl
            .Width = .Width * KEcran
            .Top = 0
            nwidth = nwidth - .Width
            .Left = nwidth
        End With


        Dim nTNomMode = TNomMode
        With nTNomMode
            .Font = New Drawing.Font(Parametres.Ecran.NamePolice, hauteur, Drawing.FontStyle.Regular)
            .Height = LargeurApl
            .Width = .Width * KEcran
            .Top = 0
            nwidth = nwidth - .Width
            .Left = nwidth
        End With


        Dim ncomm = comm
        With ncomm
            .Font = New Drawing.Font(Parametres.Ecran.NamePolice, hauteur, Drawing.FontStyle.Regular)
            .Height = LargeurApl
            .Top = 2
            .Left = 2
            .Width = nwidth - .Left
        End With

        ' Refreshes the status contents before the bar is shown.
        MajStatut()

        statut.Visible = True

        menu_logiciels.Visible = False

        ' The names come from the "logiciel" section, keys "nom_logiciel n°1" to "n°9", and go
        ' into drop-down items 0 to 8, so at least nine items must exist. When VersionTeltarex is
        ' 4, none are shown.
        For icount = 1 To 9
            str = "logiciel"

            Str1 = "nom_logiciel n°" & VB6.Format(icount, "")
            Str1 = LecIniString(str, Str1, Nothing, Nothing)
            If Str1 <> "" And VersionTeltarex <> 4 Then
                menu_logiciels.DropDownItems.Item(icount - 1).Text = Str1
                menu_logiciels.DropDownItems.Item(icount - 1).Visible = True
                menu_logiciels.Visible = True
            End If
        Next icount

        ' When the first name reduces to an empty string through Reduc, the first item is hidden
        ' even though the menu stays visible.
        If menu_logiciels.Visible _
            And Reduc(menu_logiciels.DropDownItems.Item(0).Text, 0) = "" Then
            menu_logiciels.DropDownItems.Item(0).Visible = False
        End If
        ' Item 0 of the documentation menu is always hidden. PDFs go into items 1 and up because
        ' icount is incremented before use. When icount reaches the item count, a new item is
        ' added. For example, with three items, the third PDF gives icount = 3 and item 3 is
        ' created. The menu becomes visible only if at least one PDF is found.
        menu_formation.Visible = False
        icount = 0
        menu_formation.DropDownItems.Item(0).Visible = False
        Dim fichier As String
        Try
            ' The path is built by concatenation, so RepertoireServeur must end with a backslash.
            If Directory.Exists(RepertoireServeur & "documentation\") Then
                For Each fichier In Directory.EnumerateFiles(RepertoireServeur & "documentation\", "*.pdf")
                    icount = icount + 1
                    If icount >= menu_formation.DropDownItems.Count Then
                        menu_formation.DropDownItems.Add(New ToolStripMenuItem(Path.GetFileNameWithoutExtension(fichier)))
                    End If
                    With menu_formation.DropDownItems.Item(icount)
                        .Text = Path.GetFileNameWithoutExtension(fichier)
                        ' Tag holds the bare file name returned by Dir.
                        .Tag = Dir(fichier)
                        .Visible = True
                        .Enabled = True
                    End With
                    menu_formation.Visible = True
                Next
            End If
        Catch excep As Exception
            ' Any error while listing the folder is shown, and End then stops the whole
            ' application.
            MessageBox.Show(excep.Message & vbCrLf & excep.StackTrace)
            End
        End Try
        ' Under Option Strict Off, the ini string is converted implicitly to the Boolean for
        ' Checked.
        Menu_prescription_listeperso.Checked = LecIniString("menu", "menu_prescription_listeperso", Nothing, Nothing)


        ' MdiHeight is the space between the toolbar bottom and the status bar top, with hidden
        ' bars added back. For example, statut.Top 700, outils.Top 25 and height 40 give 635. The
        ' toolbar was hidden above, so MdiHeight becomes 675.
        With Parametres.Ecran
            .MdiHeight = statut.Top - outils.Top - outils.Height
            If Not outils.Visible Then .MdiHeight = .MdiHeight + outils.Height
            If Not statut.Visible Then .MdiHeight = .MdiHeight + statut.Height
            .MdiWidth = Me.Width
        End With

    End Sub


	''' <summary>
	''' The action is forwarded by name to the active child through AppelFenetreActive. On Error
	''' Resume Next ignores a failure when there is no child or no such method.
	''' </summary>
	Public Sub menu_edition_ajouter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_ajouter.Click
		'*******ajout medicament, texte etc... ************
		On Error Resume Next
		AppelFenetreActive("ajoute_Click", eventSender, eventArgs)
	End Sub

	Public Sub menu_edition_alerte_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_alerte.Click
		'*****dossier alerte
		On Error Resume Next
		' This is a late-bound call. When there is no active child or it has no alerte_Click, the
		' error is ignored.
		Dim fenetre As Object = ActiveMdiChild
		fenetre.alerte_Click()
	End Sub

	Public Sub menu_edition_annuler_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_annuler.Click
		'*****annulation oper precedente
		On Error Resume Next
		AppelFenetreActive("annule_Click", eventSender, eventArgs)
	End Sub

	Public Sub menu_medical_antecedent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_medical_antecedent.Click
		' Acts only while the medical menu is visible, then opens screen code 201.
		If menu_medical.Visible = False Then Exit Sub
		appel_frm_menu(201, False)
	End Sub

	Public Sub menu_aide_apropos_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_aide_apropos.Click
        AffichageFrm(frmApropos, Nothing, False)
	End Sub

	''' <summary>
	''' Closes the access menu, then forwards to button 9 of frmmenu.
	''' </summary>
	Public Sub menu_acces_base_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_acces_base.Click
		menu_acces.Visible = False
        frmmenu.bouton_Click(9, False)
	End Sub

	Public Sub menu_medical_blocnote_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_medical_blocnote.Click
		appel_frm_menu(202, False)
	End Sub

	Public Sub menu_outil_boite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_boite.Click
		' Uses the same code 307 as menu_document_documentaire. Its label may carry the "1" prefix
		' set in init_menu.
		appel_frm_menu(307, False)
	End Sub

	''' <summary>
	''' Late-bound export on the active child; errors are ignored.
	''' </summary>
	Public Sub menu_export_ciel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_export_ciel.Click
		On Error Resume Next
		Dim fenetre As Object = ActiveMdiChild
		fenetre.export_ciel()
	End Sub

	''' <summary>
	''' Copy, cut and paste go to whichever control has focus, as simulated keystrokes. SendWait
	''' returns after the keys are processed.
	''' </summary>
	Public Sub menu_edition_coller_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_coller.Click
		SendKeys.SendWait("^V")
	End Sub

	Public Sub menu_edition_coller_special_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_coller_special.Click
		EDITRTF.EditPasteProc(False)
	End Sub

	''' <summary>
	''' NumMenu = 2 selects code 204, and any other value selects 304. These are the codes whose
	''' labels init_menu can prefix with "0".
	''' </summary>
	Public Sub menu_medical_consult_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_medical_consult.Click
		If menu_medical.Visible = False Then Exit Sub
		If NumMenu = 2 Then
			appel_frm_menu(204, False)
		Else
			appel_frm_menu(304, False)
		End If
	End Sub

	''' <summary>
	''' Copies the address and phone fields from patient NumPatientPrecedent onto the current
	''' patient row. The form is saved first, then the copy is read into rstempo. SqlInit and
	''' SqlAjout collect the seven columns, and SqlUpdate writes them to patient_data for
	''' tbPatient!num. maj_ecran then reloads the screen from the record.
	''' </summary>
	Public Sub menu_administratif_copiefiche_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_administratif_CopieFiche.Click

		Dim rstempo As DAO.Recordset = Nothing

		'copie les infos du patient précédent sur le medecin en cours
        frmfpatient.maj_enr()
        OuvertureTableClone(rstempo, Teltarex.tbPatient)
        SelEnrTb(NumPatientPrecedent, rstempo, 0, "")
        SqlInit()
        SqlAjout("adr1", rstempo.Fields("adr1").Value, False)
        SqlAjout("adr_rue", rstempo.Fields("adr_rue").Value, False)
        SqlAjout("adr2", rstempo.Fields("adr2").Value, False)
        SqlAjout("cp", rstempo.Fields("cp").Value, False)
        SqlAjout("ville", rstempo.Fields("ville").Value, False)
        SqlAjout("tel_pers", rstempo.Fields("tel_pers").Value, False)

        SqlAjout("tel_buro", rstempo.Fields("tel_buro").Value, False)
        ' The clone is closed once its values are queued, before the update runs.
        rstempo.Close()
        SqlUpdate(Teltarex.db_pat, "patient_data", "where num = " & Teltarex.tbPatient!num, 0, False)

        frmfpatient.maj_ecran()
	End Sub

	Public Sub menu_edition_copier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_copier.Click
		SendKeys.SendWait("^C")
	End Sub

	Public Sub menu_acces_correspondant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_acces_correspondant.Click
		menu_acces.Visible = False
        frmmenu.bouton_Click(10, False)
	End Sub

	Public Sub menu_edition_couper_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_couper.Click
		SendKeys.SendWait("^X")
	End Sub

	Public Sub menu_document_courrier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_document_courrier.Click
		If menu_document.Visible = False Then Exit Sub
		appel_frm_menu(207, False)
	End Sub

	Public Sub menu_outil_sesam_cps_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_sesam_cps.Click
		' Fills the shared tampon slots (key, text, title) before opening frmTexte.
		tampon(0) = "cps"
		tampon(1) = TexteCps(Medecin)
		tampon(2) = "Informations Carte CPS"
        AffichageFrm(frmTexte, Nothing, False)
	End Sub

	Public Sub menu_outil_creation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_creation.Click
		' Acts only when the tool menu is visible and this item is enabled.
		If menu_outil.Visible = False Then Exit Sub

		If menu_outil_creation.Enabled = False Then Exit Sub
		appel_frm_menu(104, False)
	End Sub
	Public Sub menu_prescription_bio_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_prescription_bio.Click
		If menu_prescription.Visible = False Then Exit Sub
		appel_frm_menu(301, False)
	End Sub
	Public Sub menu_prescription_image_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_prescription_image.Click
		If menu_prescription.Visible = False Then Exit Sub
		appel_frm_menu(302, False)
	End Sub

	Public Sub menu_prescription_ordo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_prescription_ordo.Click
		If menu_prescription.Visible = False Then Exit Sub
		appel_frm_menu(300, False)
	End Sub

	Public Sub menu_document_documentaire_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_document_documentaire.Click
		If menu_document.Visible = False Then Exit Sub
		appel_frm_menu(307, False)
	End Sub

	Public Sub menu_edition_barre_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_barre.Click
        EDITRTF.Strike.Checked = Not EDITRTF.Strike.Checked
	End Sub

	''' <summary>
	''' Skips when there is no child, or when the child is one of the two named forms. Under Option
	''' Compare Text the name test ignores case. Any exception from config_impri is swallowed.
	''' </summary>
	Public Sub menu_fichier_config_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_fichier_config.Click

		If ActiveMdiChild Is Nothing Then Exit Sub
		If ActiveMdiChild.Name = "frmdefmedecin" Or ActiveMdiChild.Name = "frmparametre" Then Exit Sub
		Try
			Dim fenetre As Object = ActiveMdiChild
			fenetre.config_impri()
		Catch ex As Exception
		End Try

	End Sub

	''' <summary>
	''' Closes every MDI child except frmmenu, then resets the cursor.
	''' </summary>
	Public Sub menu_aide_fermerfenetre_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_aide_fermerfenetre.Click

		Dim fichier As System.Windows.Forms.Form
		For	Each fichier In Me.MdiChildren
			If fichier.Name = "frmmenu" Then
			Else
				fichier.Close()
			End If
		Next

		Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub

	Public Sub menu_outil_sesam_b2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_sesam_b2.Click
	End Sub

	''' <summary>
	''' Needs an active child that has this method, because there is no error trap. The File menu is
	''' then re-evaluated, since the action may change what is available.
	''' </summary>
	Public Sub menu_fichier_enregistrer_sous_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_fichier_enregistrer_sous.Click
		Dim fenetre As Object = ActiveMdiChild
        fenetre.menu_fichier_enregistrer_sous()
		menu_fichier_Click(menu_fichier, eventArgs)
	End Sub

	Public Sub menu_fichier_importer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_fichier_importer.Click
		Dim fenetre As Object = ActiveMdiChild
        fenetre.menu_fichier_importer()
		menu_fichier_Click(menu_fichier, eventArgs)
	End Sub

	Public Sub menu_edition_effacer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_effacer.Click
		On Error Resume Next
		AppelFenetreActive("efface_Click", eventSender, eventArgs)
	End Sub

	''' <summary>
	''' Late-bound save on the active child; errors are ignored.
	''' </summary>
	Public Sub menu_edition_enregistrer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_enregistrer.Click
		On Error Resume Next
		Dim fenetre As Object = ActiveMdiChild
		fenetre.enregistre_Click()
	End Sub

	''' <summary>
	''' Disables every File item first, then re-enables items from the active form's state. Only the
	''' direct children of a container named "tout" are scanned. Flags record whether a print
	''' button, a "retour" button or BAdministration exists.
	''' </summary>
	Public Sub menu_fichier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_fichier.Click

		Dim bimpr As Boolean
		Dim bdeb As Boolean
		Dim bcharge As Boolean
		Dim fichier As System.Windows.Forms.Control
		Dim controle As System.Windows.Forms.Control
		Dim chform As Object

		menu_fichier_nouveau.Enabled = False
		menu_fichier_ouvrir.Enabled = False
		menu_fichier_importer.Enabled = False
		menu_fichier_enregistrer.Enabled = False
		menu_fichier_enregistrer_sous.Enabled = False
		menu_fichier_envoyer.Enabled = False
		menu_fichier_imprimer.Enabled = False
		menu_fichier_apercu.Enabled = False
		menu_fichier_retour.Enabled = False
		' While flg_double is set, quitting is disabled.
		If flg_double Then
			menu_fichier_quitter.Enabled = False
		Else
			menu_fichier_quitter.Enabled = True
        End If
        menu_fichier_config.Enabled = True
        menu_fichier_zoom.Enabled = True

		' From here on, late-bound reads such as chform.imprime.Enabled depend on On Error Resume
		' Next when a member is missing.
		On Error Resume Next

		' Falls back to the application's active form. With no form at all, only quit, config and
		' zoom remain as set above.
		chform = ActiveMdiChild
		If chform Is Nothing Then
			chform = System.Windows.Forms.Form.ActiveForm
			If chform Is Nothing Then Exit Sub
		End If

		For Each fichier In chform.controls
			If fichier.Name = "tout" Then
				For Each controle In fichier.Controls
					If controle.Name = "imprime" Or controle.Name = "imprimer" Or controle.Name = "Imprime" Or controle.Name = "Imprimer" Then
						bimpr = True
					End If
					If controle.Name = "retour" Then
						bdeb = True
					End If
					If controle.Name = "BAdministration" Then
						bcharge = True
					End If
				Next
			End If
		Next

		If bimpr Then
			menu_fichier_imprimer.Enabled = chform.imprime.Enabled
		End If
		' Sending is available exactly when printing is.
		menu_fichier_envoyer.Enabled = menu_fichier_imprimer.Enabled

		If bdeb Then
			menu_fichier_retour.Enabled = chform.retour.Enabled
		End If

		If NumImprimanteParDefaut = -1 Then menu_fichier_config.Enabled = False
        If NumImprimanteParDefaut = -1 Then menu_fichier_imprimer.Enabled = False

        ' Under Option Compare Text these name cases match without regard to case.
        Select Case chform.Name
            Case "frmedit", "EDITRTF"

                ' New, open and save are offered only when the editor's f_edit is "fichier".
                ' Import, save-as and preview are offered in every edit mode.
                If chform.f_edit = "fichier" Then
                    menu_fichier_nouveau.Enabled = True
                    menu_fichier_ouvrir.Enabled = True
                    menu_fichier_enregistrer.Enabled = chform.enregistre.Enabled
                End If

                menu_fichier_importer.Enabled = True
                menu_fichier_enregistrer_sous.Enabled = True
                menu_fichier_apercu.Enabled = True
            Case "frmdessin"

                ' A drawing can be saved in place only once it has a name.
                If chform.f_dessin_nom = "" Then
                    menu_fichier_enregistrer.Enabled = False
                Else
                    menu_fichier_enregistrer.Enabled = True
                End If
                menu_fichier_importer.Enabled = True
                menu_fichier_enregistrer_sous.Enabled = True

        End Select

		' Repeated after the Select because the editor case turns the preview back on. When
		' NumImprimanteParDefaut is -1, the printer items and zoom end disabled.
		If NumImprimanteParDefaut = -1 Then
			menu_fichier_config.Enabled = False
			menu_fichier_apercu.Enabled = False
			menu_fichier_imprimer.Enabled = False
            menu_fichier_zoom.Enabled = False
		End If
        maj_menu_zoom()
		' When VersionTeltarex is 4, configuration is always disabled.
		If VersionTeltarex = 4 Then menu_fichier_config.Enabled = False

	End Sub

	''' <summary>
	''' Runs the child's own method, then re-evaluates the File menu.
	''' </summary>
	Public Sub menu_fichier_nouveau_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_fichier_nouveau.Click
		Dim fenetre As Object = ActiveMdiChild
        fenetre.menu_fichier_nouveau()
		menu_fichier_Click(menu_fichier, eventArgs)
	End Sub

	Public Sub menu_fichier_ouvrir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_fichier_ouvrir.Click
		Dim fenetre As Object = ActiveMdiChild
        fenetre.menu_fichier_ouvrir()
		menu_fichier_Click(menu_fichier, eventArgs)
	End Sub

	''' <summary>
	''' Reads the FSE number of the current consultation. For a number above 0, it exports its
	''' invoice blocks and then starts a process on the trace file. For example, 42 gives
	''' GetTCLogDir() &amp; "TC_FACT_42.txt". Zero or a negative number does nothing, and any
	''' exception is swallowed.
	''' </summary>
	Public Sub menu_outil_sesam_fse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_sesam_fse.Click

		Try
			Dim FSE As Integer = consult!num_fse

			If FSE > 0 Then
				ZenveLio.interface_entree_Transmission.ExporterBlocsFacture(FSE)

				Dim p As New Process
				p.StartInfo.FileName = ZenveLio.interface_entree_generale_librairie.GetTCLogDir() & "TC_FACT_" & FSE & ".txt"
				p.StartInfo.Arguments = ""
				p.EnableRaisingEvents = False
				If p.Start() Then
				End If
			End If
		Catch ex As Exception
		End Try

	End Sub
End Class
