' Handles the maintenance side of the settings form: it rebuilds the ssv_regime_caisse_centre
' table from the iFieldData grid, gathers the database files chosen for sending, zips the
' customisation folder, lets the user pick paths and loads mail connection settings from the INI
' file. Several handlers talk to frmrepertoire through the shared tampon array: they put a mode in
' tampon(0) and a starting value in tampon(1), call AffichageFrm, and take tampon(1) only when
' tampon(0) comes back as "ok". Option Compare Text makes every string comparison here
' case-insensitive, including the tests against "Version de la table", "Démo" and calcul_code_ftp.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices.Structures_publiques_services
Imports Teleservices.structures_publiques_generales
Partial Friend Class Frmparametre
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Replaces the organism rows of ssv_regime_caisse_centre with the rows held in iFieldData,
	''' then adds one version row with num_regime 100. Any runtime error jumps to erreur, which
	''' restores the cursor and shows Err.Number and Err.Description.
	''' </summary>
	Private Sub bmajOrg_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bmajOrg.Click
		Dim num_ligne, largeur_ligne, nb_lignes As Short
		Dim libelle, version_table As String
		Dim num_centre, num_regime, num_caisse As String
		Dim num_organisme, num_informatique As String
		Dim open_bd As Boolean
		Dim file As New clsCSVFile

		On Error GoTo erreur

		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

		file.FileName = RepertoireImport & "orgdest.csv"

		nb_lignes = 0

		' open_bd records that this handler opened db_com, so only then is it closed at the end or
		' on error; a connection opened elsewhere stays open.
		If Teleservices.BaseUtil.IsNothing_Renamed(db_com) Then
			Call Teleservices.BaseUtil.OuvertureBase(db_com, NomCompletBaseCom, False, False, False, "")
			open_bd = True
		End If

		' Removes every row whose num is not 0 before inserting, so running the update twice does
		' not duplicate organisms.
		Call basSQL.SqlDelete(db_com, "ssv_regime_caisse_centre", "where num <> 0", 0)

		' Rows are indexed by the second subscript and columns by the first; the loop starts at 2,
		' so row indices 0 and 1 are never read, and column 5 is never read either.
		largeur_ligne = UBound(iFieldData, 2)
		For num_ligne = 2 To largeur_ligne
			num_regime = iFieldData(1, num_ligne)
			num_caisse = iFieldData(2, num_ligne)
			num_centre = iFieldData(3, num_ligne)
			libelle = iFieldData(4, num_ligne)
			num_organisme = iFieldData(6, num_ligne)
			num_informatique = iFieldData(7, num_ligne)
			' The version row is not inserted. Its first two columns make the version, e.g. "3"
			' and "12" give "3.12"; if several such rows exist, the last one wins.
			If libelle <> "Version de la table" Then
				Call SqlInit()
				' Val turns text into a number, giving 0 for empty or non-numeric text and reading
				' only the leading digits, e.g. "12a" gives 12.
				Call SqlAjout("num_regime", Val(num_regime), False)
				Call SqlAjout("num_caisse", Val(num_caisse), False)
				Call SqlAjout("num_centre", Val(num_centre), False)
				Call SqlAjout("libelle", libelle, False)
				Call SqlAjout("num_organisme", Val(num_organisme), False)
				Call SqlAjout("num_informatique", Val(num_informatique), False)
				Call SqlInsert(db_com, "ssv_regime_caisse_centre", 0)
				' nb_lignes is a Short and counts only the inserted organisms. A count above 32767
				' raises an overflow that is handled at erreur.
				nb_lignes = nb_lignes + 1
			Else
				version_table = iFieldData(1, num_ligne) & "." & iFieldData(2, num_ligne)
			End If
		Next num_ligne

		' With no version row in the data, "?.??" is stored, so the marker row is always written.
		If version_table = "" Then version_table = "?.??"
		Call SqlInit()
		' The marker row is told apart from organisms by num_regime 100, with the version text in
		' libelle.
		Call SqlAjout("num_regime", 100, False)
		Call SqlAjout("libelle", version_table, False)
		Call SqlInsert(db_com, "ssv_regime_caisse_centre", 0)

		If open_bd Then
			db_com.Close()
			db_com = Nothing
		End If
		System.Windows.Forms.Cursor.Current = Cursors.Arrow
		' The count shown leaves out the version marker row.
		MsgBox("Mise à jour des organismes terminée ! (" & nb_lignes & " organismes dans cette table )")

		Exit Sub

erreur:
		MsgBox(Err.Number & " : " & Err.Description)
		System.Windows.Forms.Cursor.Current = Cursors.Arrow
		' db_com may already be Nothing if the error came from opening it, hence the second test.
		If open_bd And Not db_com Is Nothing Then
			db_com.Close()
			db_com = Nothing
		End If
	End Sub

	''' <summary>
	''' After confirmation, deletes the control INI file and writes it back holding one line with a
	''' single space. This drops every saved per-screen font size.
	''' </summary>
	Private Sub BRazPolice_Click()

		If MsgBox("Confirmez vous la suppression des modifcations des tailles de caractères dans tous les écrans et le retour à la valeur d'origine ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
			EffaceFichier(NomCompletControleIni)
			FileOpen(1, NomCompletControleIni, OpenMode.Output)
			PrintLine(1, " ")
			FileClose(1)
		End If
	End Sub

	Private Sub BServerUpdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BServerUpdate.Click

	End Sub

	''' <summary>
	''' Collects the paths of the checked databases, the last backup zip and an optional extra file
	''' into liste_file. Because add_file grows the array before each assignment, index 0 stays
	''' empty: with two boxes checked, indices 1 and 2 are filled. CheckState &lt;&gt; Unchecked
	''' also counts the indeterminate state as checked.
	''' </summary>
	Private Sub btn_envoyer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_envoyer.Click
		Dim liste_file() As String
		Dim en_cours As Boolean

		lab_msg.Text = "Envoi du fichier au service Hotline . . . "
		MsgUpload.Visible = True
		Me.Cursor = Cursors.WaitCursor

		btn_envoyer.Enabled = False

		ReDim liste_file(0)

		If base_com.CheckState <> CheckState.Unchecked Then
			Call add_file(liste_file)
			liste_file(UBound(liste_file)) = NomCompletBaseCom
		End If

		If base_pat.CheckState <> CheckState.Unchecked Then
			Call add_file(liste_file)
			liste_file(UBound(liste_file)) = NomCompletBasePat
		End If

		If base_docu.CheckState <> CheckState.Unchecked Then
			Call add_file(liste_file)
			liste_file(UBound(liste_file)) = NomCompletBaseDocu
		End If

		If base_consult.CheckState <> CheckState.Unchecked Then
			Call add_file(liste_file)
			liste_file(UBound(liste_file)) = NomCompletBaseConsult
		End If

		If base_loc.CheckState <> CheckState.Unchecked Then
			Call add_file(liste_file)
			liste_file(UBound(liste_file)) = NomCompletBaseLoc
		End If

		If base_var.CheckState <> CheckState.Unchecked Then
			Call add_file(liste_file)
			liste_file(UBound(liste_file)) = NomCompletBaseVar
		End If

        If base_stock.CheckState <> CheckState.Unchecked Then
            Call add_file(liste_file)
            liste_file(UBound(liste_file)) = NomCompletBaseStock
        End If

		If last_sauve.CheckState <> CheckState.Unchecked Then
			Call add_file(liste_file)
			liste_file(UBound(liste_file)) = RepertoireLoocal & "teltarex.zip"
		End If

		' The extra file is added only when a name was typed and TestPresenceFichier finds it.
		If file_name.Text <> "" Then
			If Teleservices.BaseUtil.TestPresenceFichier((file_name.Text), "", Nothing) Then
				Call add_file(liste_file)
				liste_file(UBound(liste_file)) = file_name.Text
			End If
		End If
		en_cours = False

		' Re-enables the button and restores the cursor and message panel that were set at the
		' start.
		btn_envoyer.Enabled = True
		Me.Cursor = Cursors.Default
		MsgUpload.Visible = False
		MsgBox("Fin de l'envoi des fichiers à ZENLAVIA !")
	End Sub

	''' <summary>
	''' Grows the array by one while keeping its contents; the caller then fills the new last slot
	''' through UBound.
	''' </summary>
	Sub add_file(ByRef list_file() As String) ' Ajoute un fichier à la liste de fichier à envoyer
		ReDim Preserve list_file(UBound(list_file) + 1)
	End Sub
	''' <summary>
	''' If client.exe is missing from RepertoireLoocal, switches sstab1 to page 5, repaints, then
	''' moves to page 7, and does not run anything. Otherwise it runs client.exe through
	''' ExecFichier.
	''' </summary>
	Private Sub btn_proc_distance_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_proc_distance.Click
		Cursor.Current = Cursors.WaitCursor
		Dim exist As Boolean = True
		If Teleservices.BaseUtil.TestPresenceFichier(RepertoireLoocal & "client.exe", "", Nothing) = False Then
			exist = False
			sstab1.SelectedIndex = 5
			Refresh()
			sstab1.SelectedIndex = 7
		End If
		Cursor.Current = Cursors.Default
		If exist = True Then
			ExecFichier(RepertoireLoocal & "client.exe", True, "")
		End If
	End Sub


	''' <summary>
	''' Shows the retrieval message, resets ProgBar and calls DoEvents so the form repaints, then
	''' hides the message again.
	''' </summary>
	Private Sub btn_recuperer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_recuperer.Click

		On Error GoTo bug1

		lab_msg.Text = "Récupération du fichier du service Hotline . . . "
		MsgUpload.Visible = True
		Me.Cursor = Cursors.WaitCursor

		ProgBar.Value = 0
		Application.DoEvents()

		Me.Cursor = Cursors.Default
		MsgUpload.Visible = False
		Exit Sub

bug1:
		Cursor.Current = Cursors.Default
		lmessage.Visible = False
		MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "btn_recuperer_Click")
	End Sub

	''' <summary>
	''' Opens frmrepertoire in "fichier" mode, starting from the current file_name, and keeps the
	''' choice only when tampon(0) returns "ok".
	''' </summary>
	Private Sub btn_select_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_select.Click

		tampon(0) = "fichier"
		tampon(1) = file_name.Text
		AffichageFrm(frmrepertoire, Nothing, False)
		If tampon(0) = "ok" Then
			file_name.Text = tampon(1)
		End If
	End Sub
	''' <summary>
	''' When creation_personnalisation succeeds, packs basedef.mdb and fichier.ini from the folder
	''' RepertoireLoocal &amp; disk_perso into disk_perso.zip under RepertoireLoocal.
	''' </summary>
	Private Sub BtnEnvoiPerso_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnEnvoiPerso.Click
		Dim fichier As String
		Dim zip_file As System.IO.Compression.ZipArchive

		On Error GoTo gestion_erreur
		Cursor.Current = Cursors.WaitCursor

        TMessage.Text = "Création de la personnalisation . . ."
        TMessage.Refresh()
        lmessage.Visible = True
        lmessage.Refresh()

        System.Windows.Forms.Application.DoEvents()

        If creation_personnalisation() Then
            TMessage.Text = "Préparation de l'envoi du fichier de personnalisation . . ."
            TMessage.Refresh()
            Dim zipread As String ' répertoire de la personnalisation à zipper
            zipread = RepertoireLoocal & disk_perso

            fichier = RepertoireLoocal & "disk_perso.zip"
            ' ZipArchiveMode.Create fails when the file already exists, so any earlier archive is
            ' deleted first.
            EffaceFichier(fichier)

            Dim repertoire As String
            repertoire = ExtraitRepertoire(fichier)
            ' Makes sure the zip's directory exists before ZipFile.Open creates the file in it.
            CreeRepertoire(repertoire)
            zip_file = System.IO.Compression.ZipFile.Open(fichier, System.IO.Compression.ZipArchiveMode.Create)
            repertoire = zipread + "\basedef.mdb"
            BasZip.AjouteFichierDansZipZip(repertoire, zip_file, zipread + "\")

            repertoire = zipread + "\fichier.ini"

            BasZip.AjouteFichierDansZipZip(repertoire, zip_file, zipread + "\")
            ' Disposing the archive writes its central directory and releases the file; until then
            ' the zip is incomplete.
            zip_file.Dispose()

            TMessage.Text = "Connexion au serveur ZENLAVIA . . ."
            TMessage.Refresh()
        End If

        lmessage.Visible = False
		Cursor.Current = Cursors.Default
		Exit Sub

gestion_erreur:
        ' zip_file is Nothing when the error happened before ZipFile.Open, so it is disposed only
        ' if it was created.
        If zip_file IsNot Nothing Then zip_file.Dispose()
        lmessage.Visible = False
        Cursor.Current = Cursors.Default
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "BtnEnvoiPerso_Click")
	End Sub
	''' <summary>
	''' Uses the stored serial number unless it is "Démo", in which case the user is asked for one.
	''' An empty answer, which includes pressing Cancel in InputBox, skips the rest.
	''' </summary>
	Private Sub BtnRecupPerso_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnRecupPerso.Click
		Dim valeur As String

		On Error GoTo gestion_erreur

		If num_serie = "Démo" Then
			valeur = InputBox("Veuillez saisir le numéro de série fourni par ZENLAVIA :", "Numéro de série")
		Else
			valeur = num_serie
		End If

		If valeur <> "" Then
			Cursor.Current = Cursors.WaitCursor

            TMessage.Text = "Connexion au serveur d'ZENLAVIA . . ."
            TMessage.Refresh()
            lmessage.Visible = True
            lmessage.Refresh()

            System.Windows.Forms.Application.DoEvents()

            lmessage.Visible = False
			Cursor.Current = Cursors.Default
		End If
		Exit Sub

gestion_erreur:
		lmessage.Visible = False
		Cursor.Current = Cursors.Default
		MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "BtnRecupPerso_Click")
	End Sub

	Private Sub BWebKermUpdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BWebKermUpdate.Click

	End Sub

	Private Sub BWebUpdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BWebUpdate.Click

	End Sub

	''' <summary>
	''' Index 13 warns when synchronisation checks are switched off, unless flg_maj_ecran is set.
	''' Index 61 flips cc(2) between disabled with grey background &amp;H808080 and enabled with
	''' white &amp;HFFFFFF.
	''' </summary>
	Private Sub c_Click(ByRef Index As Short, ByRef Value As Short)

		If Index = 13 Then
			If c(13).CheckState = CheckState.Checked And flg_maj_ecran = False Then MsgBox("Attention désactivation des contrôles de synchronisation", MsgBoxStyle.Exclamation)
		End If

		If Index = 61 Then
			If cc(2).Enabled Then
				cc(2).Enabled = False
				cc(2).BackColor = System.Drawing.ColorTranslator.FromOle(&H808080)
			Else
				cc(2).Enabled = True
				cc(2).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
			End If
		End If

	End Sub

	Private Sub cc_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cc.Leave
		Dim Index As Short = cc.GetIndex(eventSender)

	End Sub

	''' <summary>
	''' A local network setting hides the connection frame and shows "Réseau Local". Otherwise the
	''' frame is shown and the connection list is refilled through maj_list_connexion.
	''' </summary>
	Private Sub MajLan()

		If CInternetLAN.Checked = True Then
			FrConnexion.Visible = False
			TConnexion.Text = "Réseau Local"
		Else
			FrConnexion.Visible = True
			Call maj_list_connexion(ListConnexion, TConnexion)
		End If

	End Sub

	''' <summary>
	''' Saves the LAN flag and then the connection name before MajLan updates the label. Example:
	''' checking LAN while TConnexion holds "X" saves "X", and only then is "Réseau Local"
	''' displayed. Unchecking clears "Réseau Local" so that label is never saved as a connection
	''' name.
	''' </summary>
	Private Sub CInternetLAN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CInternetLAN.CheckStateChanged
		EcritureFichierIni(CInternetLAN.Checked, "ssv", "LAN", Nothing)
		If CInternetLAN.Checked = False And TConnexion.Text = "Réseau Local" Then TConnexion.Text = ""
		EcritureFichierIni(TConnexion.Text, "ssv", "connexion", Nothing)

		Call MajLan()

	End Sub

	''' <summary>
	''' Each keystroke re-checks the code, and the send, remote-help and retrieve buttons are
	''' enabled only while code_ftp matches calcul_code_ftp.
	''' </summary>
	Private Sub code_ftp_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles code_ftp.TextChanged

		btn_envoyer.Enabled = code_ftp.Text = calcul_code_ftp

		btn_proc_distance.Enabled = btn_envoyer.Enabled
		btn_recuperer.Enabled = btn_proc_distance.Enabled

	End Sub

	''' <summary>
	''' The index is read from the text after the last underscore in the sender's name, e.g. "x_7"
	''' gives Mid("x_7", 3, 1) = "7". The name is late-bound, which Option Strict Off allows; a name
	''' without a numeric suffix makes CShort raise an error. An index outside 1 to 10 changes
	''' nothing.
	''' </summary>
	Private Sub fichier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Short = CShort(Mid(eventSender.name, InStrRev(eventSender.name, "_") + 1, Len(eventSender.name) - InStrRev(eventSender.name, "_")))
		tampon(0) = "fichier"
		AffichageFrm(frmrepertoire, Nothing, False)
		If tampon(0) = "ok" Then
			Select Case Index
				Case 1
					_chemin_logiciel_1.Text = tampon(1)

				Case 2
					_chemin_logiciel_2.Text = tampon(1)

				Case 3
					_chemin_logiciel_3.Text = tampon(1)
				Case 4
					_chemin_logiciel_4.Text = tampon(1)
				Case 5
					_chemin_logiciel_5.Text = tampon(1)
				Case 6
					_chemin_logiciel_6.Text = tampon(1)
				Case 7
					_chemin_logiciel_7.Text = tampon(1)
				Case 8
					_chemin_logiciel_8.Text = tampon(1)
				Case 9
					_chemin_logiciel_9.Text = tampon(1)
				Case 10
					_chemin_logiciel_10.Text = tampon(1)
			End Select
		End If

	End Sub
	Public Sub Frmparametre_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

	End Sub
	''' <summary>
	''' Unlocks the path boxes and browse buttons 0, 1, 5, 6 and 7 only, then hides the button so
	''' the unlock is done once per display.
	''' </summary>
	Private Sub modif_chemin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles modif_chemin.Click
		' Permet de modifier les différents chemins d'accès aux bases (si automatisme)
		t_base(0).Enabled = True
		t_base(1).Enabled = True
		t_base(5).Enabled = True
		t_base(6).Enabled = True
		t_base(7).Enabled = True

		parcourir(0).Enabled = True
		parcourir(1).Enabled = True
		parcourir(5).Enabled = True
		parcourir(6).Enabled = True
		parcourir(7).Enabled = True
		modif_chemin.Visible = False

	End Sub
	Private Sub num_com_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles num_com.Leave
		' Val gives 0 for non-numeric text, so such input is also reset to 1; assigning the number
		' to Text relies on Option Strict Off.
		If Val(num_com.Text) < 1 Then
			num_com.Text = 1
		End If
	End Sub

	''' <summary>
	''' Reads the SMTP/POP settings of the current practitioner from the section "0" followed by
	''' identifiantFacturationPs in fisisv32ini. Any exception is swallowed, leaving the remaining
	''' fields as they were, and MajLan runs in every case.
	''' </summary>
	Private Sub loadParametresConnection()
		'chargement uniquement si phase initiale
		'les paramètres de connexion pop et smtp
		Dim nomsection As String
		Dim defaultstring As String = ""
		Dim taille As Integer

		' The buffer length matches the 255 passed to GetPrivateProfileString, which copies no
		' more characters than that.
		Dim buffer As Compatibility.VB6.FixedLengthString = New Compatibility.VB6.FixedLengthString(255)


		F_compteI.Visible = True
		Try
			With Teleservices.Structures_publiques_services.teleservices_librairie.getInfosPraticienCourant
				'recupération des informations
				nomsection = defaultstring + "0" + .identifiantFacturationPs
				Dim nomsection2 As String = defaultstring + "0" + .identifiantFacturationPs
				Dim nomsection3 As String = "msg_" + .identifiantFacturationPs

				' GetPrivateProfileString returns the number of characters copied, so Left keeps
				' just the value and drops the buffer's padding.
				taille = Teleservices.declare32.GetPrivateProfileString(nomsection, "SmtpServer", "", buffer.Value, 255, fisisv32ini)
				TServerSmtp.Text = Microsoft.VisualBasic.Left(buffer.Value, taille)

				taille = Teleservices.declare32.GetPrivateProfileString(nomsection, "Pop3Server", "", buffer.Value, 255, fisisv32ini)
				TServerPOP.Text = Microsoft.VisualBasic.Left(buffer.Value, taille)

				taille = Teleservices.declare32.GetPrivateProfileString(nomsection, "Pop3Login", "", buffer.Value, 255, fisisv32ini)
				TUser.Text = Microsoft.VisualBasic.Left(buffer.Value, taille)

				taille = Teleservices.declare32.GetPrivateProfileString(nomsection, "Pop3Password", "", buffer.Value, 255, fisisv32ini)
				TMDP.Text = Microsoft.VisualBasic.Left(buffer.Value, taille)

				taille = Teleservices.declare32.GetPrivateProfileString(nomsection, "MailAddr", "", buffer.Value, 255, fisisv32ini)
				TEMail.Text = Microsoft.VisualBasic.Left(buffer.Value, taille)


				' Missing keys fall back to ports 25 and 110; for the SSL flags below, any
				' non-zero value checks the box.
				TSmtpPort.Text = CStr(Teleservices.declare32.GetPrivateProfileint(nomsection, "smtpport", 25, fisisv32ini))
				TPopPort.Text = CStr(Teleservices.declare32.GetPrivateProfileint(nomsection, "Pop3ServerPort", 110, fisisv32ini))

				CheckSmtpSsl.Checked = Teleservices.declare32.GetPrivateProfileint(nomsection, "enableSMTPSSL", 0, fisisv32ini) <> 0
				If CheckSmtpSsl.Checked Then
				End If

				CheckPopSsl.Checked = Teleservices.declare32.GetPrivateProfileint(nomsection, "PopUseSSL", 0, fisisv32ini) <> 0
				If CheckPopSsl.Checked Then
				End If

			End With

		Catch ex As Exception

		End Try
		MajLan()
	End Sub

	''' <summary>
	''' Buttons 0 and 1 pick a directory and the others pick a file. The current path is passed
	''' through MajCheminAvec as the starting point, and the result is written back only when
	''' tampon(0) returns "ok".
	''' </summary>
	Private Sub Parcourir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles parcourir.Click
		Dim Index As Short = parcourir.GetIndex(eventSender)

		' Pour chacune des parcourir[]
		' lance frmrepertoire (sélection du répertoire)
		' avec test.text comme répertoire
		' place le rep sélectionné dans test.text

		If Index < 2 Then tampon(0) = "repertoire" Else tampon(0) = "fichier"
		tampon(1) = MajCheminAvec(t_base(Index).Text)

		AffichageFrm(frmrepertoire, Nothing, False)

		If tampon(0) = "ok" Then t_base(Index).Text = tampon(1)

	End Sub

	Private Sub ssv_delai_lot_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ssv_delai_lot.Leave

		' Values below 2, including non-numeric text, are raised to 2.
		If Val(ssv_delai_lot.Text) < 2 Then
			ssv_delai_lot.Text = 2
		End If
	End Sub

	Private Sub ssv_nb_essai_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ssv_nb_essai.Leave

		' Values below 1, including non-numeric text, are raised to 1.
		If Val(ssv_nb_essai.Text) < 1 Then
			ssv_nb_essai.Text = 1
		End If
	End Sub

	''' <summary>
	''' Hands the key code to the shared help handler commun_aide_keydown.
	''' </summary>
	Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

		commun_aide_keydown(KeyCode)

	End Sub

	Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)


	End Sub

	''' <summary>
	''' Box 3 accepts only '1' (49), '2' (50) and backspace (8), and passes them on with length 1.
	''' Boxes 0 to 2 go through ctrl_texte_keypress with length 3. Other indices are not filtered.
	''' </summary>
	Private Sub cc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cc.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short = cc.GetIndex(eventSender)

		If Index = 3 Then
            If KeyAscii <> 49 And KeyAscii <> 50 And KeyAscii <> 8 Then KeyAscii = 0 Else ctrl_texte_keypress(cc(Index), KeyAscii, 1, "N", 0, 0)
        ElseIf Index >= 0 And Index <= 2 Then
            ctrl_texte_keypress(cc(Index), KeyAscii, 3, "N", 0, 0)
		End If

        eventArgs.KeyChar = Chr(KeyAscii)
        ' A KeyAscii of 0, set here or by ctrl_texte_keypress, marks the key as handled so the
        ' character is dropped; e.g. typing '3' in box 3.
        If KeyAscii = 0 Then eventArgs.Handled = True

    End Sub

End Class
