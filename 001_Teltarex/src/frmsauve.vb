Option Compare Text
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO.Compression
Friend Class frmsauve
	Inherits System.Windows.Forms.Form
	Public n_data As Integer
	Public ModeForm As Short
	Const frm_efface As Boolean = True 'on active la demande d'effacement du FRM
	Dim NumFrmRetour As Short
	Dim mem_session As Short
	''' <summary>
	''' Set at the start of sauve_Click and restaure_Click, whatever the outcome, and read only by
	''' retour_Click to decide between restarting and going back to the menu.
	''' </summary>
	Dim FlgRestaure As Boolean
	Public KEcran As Double
	Public KEcranHorizontal As Double
	Dim n_recette As Integer
	Dim n_paiement As Integer
	''' <summary>
	''' Index of the checked save option: it selects the ssauve button, the suffix of the
	''' "nom_logiciel_sauvegarde N" key used by the save workers, and the value stored as
	''' "num_sauvegarde".
	''' </summary>
	Dim n_sauvegarde As Short
	''' <summary>
	''' Index of the checked restore option, used the same way for srestore, the restore workers and
	''' "num_restauration".
	''' </summary>
	Dim n_restore As Short
	Private Const sRepSansCompression As String = "TeltarexSauve"
	
	''' <summary>
	''' Derives the enabled state of sauve, restaure and annule from the option buttons, and shows
	''' the format, zip or uncompressed, that the next save or restore will use.
	''' </summary>
	Private Sub maj_boutons_frm()
		
		Dim ok As Short
		Dim i As Short
		
		' While maj_ecran holds flg_maj_ecran, this returns without touching the buttons;
		' maj_ecran calls it once the flag is cleared.
		If flg_maj_ecran Then Exit Sub
		
		' accessibilite des boutons
		ok = 0
		' ok becomes -1 (True) as soon as one button is both visible and checked. A checked but
		' hidden button does not count, so sauve stays disabled when the stored choice points to
		' an option that Load hid.
		For i = 0 To ssauve.Count - 1
			If ssauve(i).Visible And ssauve(i).Checked Then ok = -1
		Next i
		If ok Then sauve.Enabled = True Else sauve.Enabled = False


        ' accessibilite des boutons
        ok = 0
        ' Same rule for the restore group: restaure is enabled only when a visible srestore button
        ' is checked.
        For i = 0 To ssauve.Count - 1
            If srestore(i).Visible And srestore(i).Checked Then ok = -1
        Next i
        If ok Then restaure.Enabled = True Else restaure.Enabled = False
		

        ' bpref(59) is the same switch that sauve_Click and restaure_Click read to choose
        ' SauveSansCompression/RestaureSansCompression over SauveZip/RestaureZip, so these
        ' captions always match the method that will run.
        If bpref(59) Then
            SSFrame1.Text = "Sauvegarde des données au format NON COMPRESSEES"
            SSFrame2.Text = "Restauration des données au format NON COMPRESSEES"
        Else
            SSFrame1.Text = "Sauvegarde des données au Format .ZIP"
            SSFrame2.Text = "Restauration des données au Format .ZIP"
        End If

        retour.Enabled = True
		
		' annule follows sauve: with no usable save option there is nothing to cancel.
		annule.Enabled = sauve.Enabled
		
	End Sub
	''' <summary>
	''' Reloads the selected indices from the ini and checks the matching buttons, then refreshes
	''' the button states. The flag set first makes maj_boutons_frm skip its work until the end.
	''' </summary>
	Sub maj_ecran()
		flg_maj_ecran = True
		' The stored values index the ssauve/srestore control arrays directly, so they must lie
		' between 0 and Count - 1; a larger value makes the indexing below throw.
		n_sauvegarde = LecIniVal("sauvegarde", "num_sauvegarde", Nothing, Nothing)
		n_restore = LecIniVal("sauvegarde", "num_restauration", Nothing, Nothing)
		' A button is checked only when enabled. Example: if num_sauvegarde names a "disquette"
		' option that Load disabled, nothing is checked and maj_boutons_frm leaves sauve disabled.
		If ssauve(n_sauvegarde).Enabled Then ssauve(n_sauvegarde).Checked = True
		If srestore(n_restore).Enabled Then srestore(n_restore).Checked = True
        flg_maj_ecran = False
        maj_boutons_frm()
    End Sub
	''' <summary>
	''' Writes the two current indices back to the "sauvegarde" section; called from retour,
	''' enregistre and each option-button click.
	''' </summary>
	Public Sub maj_enr()
		
		EcritureFichierIni(n_sauvegarde, "sauvegarde", "num_sauvegarde", Nothing)
		
		EcritureFichierIni(n_restore, "sauvegarde", "num_restauration", Nothing)
	
    End Sub

	''' <summary>
	''' Mirrors the filtered content of RepertoireLoocal into a "&lt;machine&gt;_teltarex\" folder
	''' under the destination of the selected save option, copying only files that differ and
	''' deleting files that no longer have a local source. Returns True only after the copy and
	''' cleanup pass; the three sizes are filled for the caller's message, and LibelleErreur
	''' receives the error text.
	''' </summary>
	Function SauveSansCompression(Optional ByRef TailleSauvegarde As Decimal = 0, Optional ByRef TailleLibre As Decimal = 0, Optional ByRef TailleTotal As Decimal = 0, Optional ByRef LibelleErreur As String = "", Optional ByRef FlgMessageErreur As Boolean = True) As Boolean

        Dim Chemin As String
        Dim i As Integer
        Dim k As Integer
        Dim NomFicOri As String
        Dim TabSource() As String
        Dim TabCible() As String
        Dim NomRep As String = ""
        Dim Disque As String
        Dim Flg As Boolean
        Dim TailleDisqueTotale As Decimal
        Dim TailleDisqueLibre As Decimal

        ' Stays False on every exit path except the one that reaches the end of the copy and
        ' delete passes.
        SauveSansCompression = False

        ' Focus moves to retour, which stays enabled, before the three action buttons are disabled
        ' for the length of the work.
        Retour.Focus()
        sauve.Enabled = False
        annule.Enabled = False

        restaure.Enabled = False

        'restauration distance
        Chemin = LecIniString("sauvegarde", "nom_logiciel_sauvegarde " & n_sauvegarde, Nothing, Nothing)
        ' The ini value may hold a launcher command. Example: "X:\tools\sauve.pif E:\backup\" has
        ' "sauve.pif" at position 10, so Mid from 20 skips the nine letters and one separator and
        ' leaves "E:\backup\".
        If Len(Chemin) > 0 Then
            NomRep = MajCheminAvec(Chemin)
            i = InStr(NomRep, "sauve.pif", CompareMethod.Text)
            If i > 0 Then
                NomRep = Mid(NomRep, i + 10)
            End If
        End If

        NomRep = AjouteSlashRepertoire(NomRep)

        ' An empty or one-character destination, such as a lone separator, is rejected as an
        ' unusable path.
        If Len(NomRep) <= 1 Then GoTo ErreurSauve

        'determination du nom du sous-repertoire source de l'teltarex à sauvegarder
        Dim CheminDechiffre As String
        Dim serr As String = ""
        ' The first existing subfolder ending in "_teltarex\" is used, whatever machine name it
        ' carries. Only when none exists does the path fall back to a new folder named after this
        ' machine.
        CheminDechiffre = getCheminSauvegardeRestaurationTeltarex(NomRep, serr)
        If serr.Length = 0 Then
            NomRep = CheminDechiffre
        Else
            ' Example of the fallback: destination "E:\save\" on machine PC1 gives
            ' "E:\save\PC1_teltarex\", created just below.
            NomRep = NomRep & NomMachine & "_teltarex\"
        End If

        ' The drive sizes gathered here serve only the confirmation prompt; the final sizes are
        ' read again after the copy.
        Disque = ExtraitDisque(NomRep)
        ' controle de disponibilite du disque
        TestPresenceDisque(Disque, TailleDisqueTotale, TailleDisqueLibre)

        ' controle de la presence de NomRep
        If Not System.IO.Directory.Exists(NomRep) Then
            ' A failed creation shows its own message and jumps past ErreurSauve, so the generic
            ' "Sauvegarde Impossible" text is not shown in that case.
            Try
                System.IO.Directory.CreateDirectory(NomRep)
            Catch e As Exception
                MsgBox("Erreur dans la creation du repertoire de sauvegarde : " & e.Message)
                SauveSansCompression = False
                GoTo SuiteSauve
            End Try
        End If

        'Controle du support de sauvegarde
        If Not TestPresenceRepertoire(NomRep, "", False, Nothing) Then
            GoTo ErreurSauve
        End If
        ' Chemin is reused as the text of the confirmation prompt, which shows the destination and
        ' the free and total drive space read earlier.
        Chemin = "ATTENTION : " _
                        & "Avant de poursuivre la procédure de sauvegarde," & CrLf _
                        & "vous devez vérifier que votre support de sauvegarde présente suffisament de place libre" _
                        & CrLf & CrLf _
                        & "   - Support de sauvegarde : " _
                        & NomRep _
                        & CrLf & CrLf _
                        & "   - Taille du Support: " _
                        & AffichageEnMo(TailleDisqueLibre, 0) & " libres sur " & AffichageEnMo(TailleDisqueTotale, 0) & " au total" _
                        & CrLf & CrLf
        Chemin = Chemin _
                        & "   - Sauvegarde NON COMPRESSEE" _
                        & CrLf & CrLf
        Chemin = Chemin _
                        & "Confirmez vous la sauvegarde ?"
        ' Any answer other than Yes leaves the result False; sauve_Click then shows its generic
        ' save error, since it cannot tell a cancel from a failure.
        If MsgBox(Chemin, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Controle du support pour la sauvegarde") <> MsgBoxResult.Yes Then
            GoTo SuiteSauve
        End If

        ' The wait cursor and progress label stay on until SuiteSauve resets them.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        lmessage.Visible = True
        TMessage.Font = VB6.FontChangeBold(TMessage.Font, False)

        'suppression dans la liste des fichiers existants dans le repertoire
        'des fichiers inexistants sur les postes mais existants sur le serveur
        'c'est le cas notamment des fichiers changés de place

        TMessage.Text = "Recherche des fichiers à sauvegarder dans " & RepertoireLoocal & ". . . . "
        TMessage.Refresh()

        'constitue la liste des fichiers existants
        ListeFichiers(RepertoireLoocal, TabSource, True)

        'supprime dans cette liste ceux qui existent aussi sur le serveur mais qui ne doivent pas être sauvegardés sur le poste
        For i = 0 To UBound(TabSource)
            ' Excluded entries are blanked instead of removed, so indices stay stable and the copy
            ' loop skips them. Each test reads the value left by the previous one, and a blanked
            ' entry matches none of the later tests.
            If InStr(TabSource(i), "basesemp", CompareMethod.Text) > 0 Then
                TabSource(i) = ""
            End If
            ' Anything under the local backup folder RepertoireAltySauve is excluded, except its
            ' "Postes Client\" subfolder.
            If InStr(TabSource(i), RepertoireAltySauve, CompareMethod.Text) > 0 Then
                If InStr(TabSource(i), RepertoireAltySauve & "Postes Client\", CompareMethod.Text) = 0 Then
                    TabSource(i) = ""
                End If
            End If
            If Len(TabSource(i)) > 3 Then
                ' Under Option Compare Text this test is case-insensitive, so ".OLD" is excluded
                ' as well as ".old".
                If VB.Right(TabSource(i), 4) = ".old" Then
                    TabSource(i) = ""
                End If
            End If
            If Len(TabSource(i)) > 3 Then
                If VB.Right(TabSource(i), 4) = ".ldb" Then
                    TabSource(i) = ""
                End If
            End If
            If Len(TabSource(i)) > 3 Then
                If VB.Right(TabSource(i), 4) = ".tmp" Then
                    TabSource(i) = ""
                End If
            End If

            If Len(TabSource(i)) > 3 Then
                If VB.Right(TabSource(i), 4) = ".mda" Then
                    TabSource(i) = ""
                End If
            End If

            ' The documentation folder and the medecin entries under RepertoireAltybaseLoocal are
            ' never mirrored.
            If InStr(TabSource(i), RepertoireLoocal & "documentation\", CompareMethod.Text) > 0 Then
                TabSource(i) = "" ' on ne sauvegarde pas les documents projet
            End If

            If InStr(TabSource(i), RepertoireAltybaseLoocal & "medecin", CompareMethod.Text) > 0 Then
                ' on ne sauvegarde pas les documents médecin
                TabSource(i) = ""
            End If

        Next

        TMessage.Text = "Recherche des fichiers déja sauvegardés . . . . "
        TMessage.Refresh()

        'constitue la liste des fichiers dans le repertoire cible
        ListeFichiers(NomRep, TabCible, True)

        ' TabCible now lists every file already in the mirror; the loop below blanks each entry
        ' that still has a local source.
        TMessage.Text = "Recherche des fichiers à sauvegarder . . . . "
        TMessage.Refresh()

        ' Runs over every TabSource entry, blanked ones included, and only acts on non-empty ones.
        For i = 0 To UBound(TabSource)
            ' Target path: the source path with RepertoireLoocal replaced by NomRep. Example:
            ' "D:\app\" (7 characters) and "D:\app\data\a.mdb" give
            ' "E:\save\PC1_teltarex\data\a.mdb".
            If TabSource(i) <> "" Then 'on ne sauvegarde pas d'éventuels fichiers dont le nom a été forcé vide comme certains fichiers log
                'determine l'emplacement de recuperation
                NomFicOri = NomRep & Mid(TabSource(i), Len(RepertoireLoocal) + 1)
                ' si le fichier existe deja et est identique dans le repertoire de sauvegarde,
                Flg = CompareFichiers(TabSource(i), NomFicOri, 3, serr, False)
                ' on ne copie pas le fichier
                If Not Flg Then
                    ' Reached only when CompareFichiers did not report the two files identical;
                    ' the copy passes True as its last argument, as every CopieFichier call in
                    ' this file does.
                    TMessage.Text = "Sauvegarde du fichier: " & TabSource(i)
                    TMessage.Refresh()
                    'on copie le fichier
                    CopieFichier(TabSource(i), NomFicOri, True)
                End If
                'on reduit la liste des fichiers a effacer
                For k = 0 To UBound(TabCible)
                    ' The match is an exact path comparison. Files whose local source was blanked
                    ' by the filter keep their entry, so a mirror copy of a now-excluded file,
                    ' such as a .tmp, is deleted below.
                    If TabCible(k) = NomFicOri Then
                        TabCible(k) = ""
                        Exit For
                    End If
                Next
                TMessage.Text = ""
                TMessage.Refresh()
            End If
            ' Lets the form repaint between files. The action buttons are disabled, so this cannot
            ' start a second save or restore.
            System.Windows.Forms.Application.DoEvents()
        Next

        TMessage.Text = "Recherche des fichiers à effacer dans " & NomRep & ". . . . "
        TMessage.Refresh()

        'on efface les fichiers qui sont restés dans la liste des fichiers a effacer
        For i = 0 To UBound(TabCible)
            ' Every entry still set at this point is a mirror file with no kept local source.
            If TabCible(i) <> "" Then
                TMessage.Text = "Effacement du fichier: " & TabCible(i)
                TMessage.Refresh()
                EffaceFichier(TabCible(i))
                TMessage.Text = ""
                TMessage.Refresh()
            End If
        Next

        ' taille de la sauvegarde

        TailleSauvegarde = TailleRepertoire(NomRep)

        ' taille disponible
        TestPresenceDisque(ExtraitDisque(NomRep), TailleTotal, TailleLibre)

        ' Reached only after both passes; the sizes were read just before.
        SauveSansCompression = True

        GoTo SuiteSauve
' Reached only by GoTo from the destination checks; the success and cancel paths jump over it to
' SuiteSauve.
ErreurSauve:
        'Erreur sauvegarde
        LibelleErreur = _
        "Sauvegarde Impossible" _
        & CrLf _
        & CrLf _
        & "Vérifier la destination de la sauvegarde" _
        & CrLf _
        & "   - Destination : " _
        & NomRep _
        & CrLf
       
        LibelleErreur = "SauveSansCompression" & CrLf & CrLf & LibelleErreur


        ' The message box is shown only when the caller leaves FlgMessageErreur True;
        ' LibelleErreur is filled either way.
        If FlgMessageErreur Then MsgStop(LibelleErreur, "SauveSansCompression", True)
' Common exit for success, cancel and error: the buttons are re-enabled regardless of which option
' buttons are checked.
SuiteSauve:
        sauve.Enabled = True
        annule.Enabled = True

        restaure.Enabled = True

        lmessage.Visible = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Function
	''' <summary>
	''' Restores the selection last written to the ini; clicks since then have only changed the
	''' in-memory indices.
	''' </summary>
	Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
		maj_ecran()
		
	End Sub
	
	''' <summary>
	''' Lets other code trigger the save of the selection without event arguments, by passing the
	''' enregistre control as sender.
	''' </summary>
	Public Sub enregistre_Click()
		enregistre_Click1(enregistre, New System.EventArgs())
	End Sub
	
	Public Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
		maj_enr()
		
	End Sub
	
	''' <summary>
	''' Runs a restore in the format chosen by bpref(59), stamps the version table on success, and
	''' closes all resources again at the end.
	''' </summary>
	Private Sub restaure_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles restaure.Click


        Dim bd As DAO.Database
        Dim rs As DAO.Recordset
        Dim ok As Boolean
        Dim TailleRestauration As Decimal
        Dim TailleLibre As Decimal
        Dim TailleTotal As Decimal

        ' Set before anything runs, so leaving through retour asks for a restart even if the
        ' restore is cancelled or fails.
        FlgRestaure = True

        ' toutfermer
        ToutFermer()

        'NettoyageRépertoires Nettoyage
        NettoyageRepertoires()

        ' The restore worker fills the three sizes shown in the success message.
        If bpref(59) Then
            ok = RestaureSansCompression(TailleRestauration, TailleLibre, TailleTotal)
        Else
            ok = RestaureZip(TailleRestauration, TailleLibre, TailleTotal)
        End If
        ' The version stamp is skipped under the "Sauve Recup" executable and on client machines,
        ' matching the test in retour_Click.
        If ok And NomExe <> "Sauve Recup" And Not FlgMachineClient Then
            'on ecrit la version de la base courante que si ce n'est pas un poste client
            Teleservices.BaseUtil.OuvertureBase(bd, NomCompletBaseLoc, False, False, False, "")
            ' The last record of the "version" table, reached with MoveLast, is the row whose date
            ' is updated.
            rs = sqlselect(bd, "version", "", "", "", "", "", 0, False)
            rs.MoveLast()
            sqlinit()
            sqlajout("date", CDate(sDateJourHeure), False)
            ' The update targets that record by its num value, setting the date prepared by
            ' sqlinit/sqlajout to sDateJourHeure.
            sqlupdate(bd, "version", "where num = " & rs.Fields("num").Value, 0, False)
            rs.Close()
            rs = Nothing
        End If
        If ok Then
            MsgBox("Restauration terminée avec succès !" & CrLf & CrLf _
                   & "   - Taille des Fichiers de la Restauration: " _
                   & AffichageEnMo(TailleRestauration, 0) & CrLf & CrLf _
                   & "   - Taille du Support: " _
                   & AffichageEnMo(TailleLibre, 0) & " libres sur " _
                   & AffichageEnMo(TailleTotal, 0), MsgBoxStyle.OkOnly, "Sauvegarde d'teltarex")
        Else
            Beep()
            MsgStop("ATTENTION : Erreur pendant la restauration " & CrLf & CrLf & "Vérifiez votre restauration", "Restauration", True)
        End If
        ' Everything is closed again after the stamp, since the database was opened above.
        ToutFermer()
    End Sub
	
	''' <summary>
	''' Runs a save in the format chosen by bpref(59) after closing all open resources, then reports
	''' the sizes or a generic error.
	''' </summary>
	Private Sub sauve_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles sauve.Click


        Dim ok As Boolean
        Dim TailleSauvegarde As Decimal
        Dim TailleLibre As Decimal
        Dim TailleTotal As Decimal

        ' Set before the save runs, so retour asks for a restart even after a cancelled save.
        FlgRestaure = True

        'stopper l'activité de transCAM avant de fermer les !BD de bascommun
        ZenveLio.interface_entree_generale_librairie.fermerBasesTransCAM()

        'toutfermer
        ToutFermer()
        ' The ordering matters: the external bases are stopped first, then everything is closed
        ' and the work state reinitialised before files are copied.
        InitWorkTeltarex()

        'NettoyageRépertoires Nettoyage
        NettoyageRepertoires()

        ' Both workers return False for a cancelled confirmation as well as for an error, and both
        ' lead to the error message below.
        If bpref(59) Then
            ok = SauveSansCompression(TailleSauvegarde, TailleLibre, TailleTotal)
        Else
            ok = SauveZip(TailleSauvegarde, TailleLibre, TailleTotal)
        End If

        If ok Then
            MsgBox("Sauvegarde terminée avec succès !" & CrLf & CrLf _
                   & "   - Taille des Fichiers de la Sauvegarde: " _
                   & AffichageEnMo(TailleSauvegarde, 0) & CrLf & CrLf _
                   & "   - Taille du Support: " _
                   & AffichageEnMo(TailleLibre, 0) & " libres sur " _
                   & AffichageEnMo(TailleTotal, 0), MsgBoxStyle.OkOnly, "Sauvegarde d'teltarex")
        Else
            Beep()
            MsgStop("ATTENTION : Erreur pendant la sauvegarde " & CrLf & CrLf & "Vérifiez votre sauvegarde", "Sauvegarde", True)
        End If

    End Sub

    'écriture dans le fichier ini du chemin vers l'emplacement de sauvegarde 
    'd'un fichier zip unique contenant l'intégralité d'un dossier teltarex
    Public Sub sauveOptionsSauvegarde(ByVal nomSauvegarde As String, ByVal nomsFichiers As String)
        ' Sets up the external utility for an uncompressed copy: compression and decompression are
        ' turned off, backupfile/backuplist receive the destination and file list, and
        ' noncomprbcpy is set to 1. With the Win32 profile API, a bare file name like
        ' "teltarex.ini" resolves to the Windows directory, not to RepertoireLoocal.
        Dim ret As Integer
        'compressionzip=0 pas de compression
        'compressionzip=1 compression
        ret = WritePrivateProfileString("options", "compressionzip", "0", "teltarex.ini")
        ' The same list is written to both Compressionbackuplist and backuplist.
        ret = WritePrivateProfileString("options", "Compressionbackuplist", nomsFichiers, "teltarex.ini")
        'decompressionzip=0 pas de decompression
        'decompressionzip=1 decompression zip
        ret = WritePrivateProfileString("options", "decompressionzip", "0", "teltarex.ini")

        'écriture dans le fichier ini du chemin vers l'emplacement de sauvegarde
        ret = WritePrivateProfileString("options", "compressionbackup", "0", "teltarex.ini")
        ret = WritePrivateProfileString("options", "backupfile", nomSauvegarde, "teltarex.ini")
        ret = WritePrivateProfileString("options", "backuplist", nomsFichiers, "teltarex.ini")

        'backupzfile=C:\teltarex.zip
        'backupzlist=c:\teltarex\;c:\transcam\bases\
        ret = WritePrivateProfileString("options", "noncomprbcpy", "1", "teltarex.ini")
    End Sub

    'écriture dans le fichier ini du chemin vers l'emplacement de restauration
    'd'un dossier teltarex depuis le fichier zip unique contenant l'intégralité 
    Public Sub sauveOptionsRestaurationDeCompressZip(ByVal nomZip As String, ByVal nomsFichiers As String)
        ' Configures the external utility for a zip restore: decompressionzip=1, compressionzip=0,
        ' the zip path in both parxp501 and Compressionbackupfile, and the uncompressed
        ' backupfile/backuplist entries cleared.
        Dim ret As Integer
        ' An empty zip name falls back to the fixed path below.
        If nomZip = "" Then
            nomZip = "C:\Teltarex.zip"
        Else
        End If
        ' The default list is comma-separated: the teltarex.ini file, data folders and three ini
        ' files from the Windows directory.
        If nomsFichiers = "" Then
            ' The three Windows-directory entries are built with "/" after GetWindowsDir(), unlike
            ' the other entries in the list.
            nomsFichiers = "c:\teltarex\teltarex.ini,c:\teltarex\altybase,C:\transCAM\bal,C:\transcam\bd," + GetWindowsDir() + "/galss.ini," + GetWindowsDir() + "/fisisv32.ini," + GetWindowsDir() + "/tcsoin.ini"
        Else
        End If
        ret = WritePrivateProfileString("general", "parxp501", nomZip, "teltarex.ini")

        'compressionzip=0 pas de compression
        'compressionzip=1 compression
        ret = WritePrivateProfileString("options", "compressionzip", "0", "teltarex.ini")
        'decompressionzip=0 pas de decompression
        'decompressionzip=1 decompression zip
        ret = WritePrivateProfileString("options", "decompressionzip", "1", "teltarex.ini")

        'écriture dans le fichier ini du chemin vers l'emplacement de sauvegarde
        ret = WritePrivateProfileString("options", "compressionbackup", "0", "teltarex.ini")
        ret = WritePrivateProfileString("options", "Compressionbackupfile", nomZip, "teltarex.ini")
        ret = WritePrivateProfileString("options", "Compressionbackuplist", nomsFichiers, "teltarex.ini")

        'backupzfile=C:\teltarex.zip
        'backupzlist=c:\teltarex\;c:\transcam\bases\
        ret = WritePrivateProfileString("options", "noncomprbcpy", "0", "teltarex.ini")

        'ajout recup
        ret = WritePrivateProfileString("options", "noncompnbversion", "0", "teltarex.ini")
        ret = WritePrivateProfileString("options", "backupfile", "", "teltarex.ini")
        ret = WritePrivateProfileString("options", "backuplist", "", "teltarex.ini")
    End Sub

    ' ecriture de la config sauvegarde d'teltarex AVEC compression zip
    Public Sub sauveOptionsSauvegardeCompressZip(ByVal nomZip As String, ByVal nomsFichiers As String)

        ' Differs from the restore variant only in the two flags: compressionzip=1 and
        ' decompressionzip=0. The default zip name and file list are the same.
        Dim ret As Integer
        If nomZip = "" Then
            nomZip = "C:\Teltarex.zip"
        Else
        End If
        If nomsFichiers = "" Then
            nomsFichiers = "c:\teltarex\teltarex.ini,c:\teltarex\altybase,C:\transCAM\bal,C:\transcam\bd," + GetWindowsDir() + "/galss.ini," + GetWindowsDir() + "/fisisv32.ini," + GetWindowsDir() + "/tcsoin.ini"
        Else
        End If
        ret = WritePrivateProfileString("general", "parxp501", nomZip, "teltarex.ini")

        'compressionzip=0 pas de compression
        'compressionzip=1 compression
        ret = WritePrivateProfileString("options", "compressionzip", "1", "teltarex.ini")
        'decompressionzip=0 pas de decompression
        'decompressionzip=1 decompression zip
        ret = WritePrivateProfileString("options", "decompressionzip", "0", "teltarex.ini")

        'écriture dans le fichier ini du chemin vers l'emplacement de sauvegarde
        ret = WritePrivateProfileString("options", "compressionbackup", "0", "teltarex.ini")
        ret = WritePrivateProfileString("options", "Compressionbackupfile", nomZip, "teltarex.ini")
        ret = WritePrivateProfileString("options", "Compressionbackuplist", nomsFichiers, "teltarex.ini")

        'backupzfile=C:\teltarex.zip
        'backupzlist=c:\teltarex\;c:\transcam\bases\
        ret = WritePrivateProfileString("options", "noncomprbcpy", "0", "teltarex.ini")

        'ajout recup
        ret = WritePrivateProfileString("options", "noncompnbversion", "0", "teltarex.ini")
        ret = WritePrivateProfileString("options", "backupfile", "", "teltarex.ini")
        ret = WritePrivateProfileString("options", "backuplist", "", "teltarex.ini")
    End Sub
    ''' <summary>
    ''' Starts the external backup utility with "teltarex.ini" as its only argument, the file the
    ''' sauveOptions* methods write to. It does not wait for the utility to finish.
    ''' </summary>
    Public Function sauvegarde_fisi() As Boolean
        Dim NomFicFisi As String

        ' The executable is looked for next to the running application first, then at the fixed
        ' path below.
        NomFicFisi = IO.Path.Combine(My.Application.Info.DirectoryPath, "pridavik.exe")
        If Dir(NomFicFisi) = "" Then
            ' erreur de chemin FISI
            If Dir("c:\teltarex\pridavik.exe") <> "" Then
                NomFicFisi = "c:\teltarex\pridavik.exe"
            End If
        End If

        ' The beep and the journal entry happen before the executable check, so a request is
        ' logged even when the utility cannot be found.
        Beep()
        AjouteJournal("Teltarex : demande de sauvegarde", True)
        ' NomFicFisi always holds one of the two candidate paths; the Dir test below decides
        ' between starting it and reporting a wrong path.
        If NomFicFisi <> "" Then
            If Dir(NomFicFisi) <> "" Then
                Dim myProcess As New Process()

                myProcess.StartInfo.FileName = NomFicFisi
                myProcess.StartInfo.Arguments = "teltarex.ini"
                myProcess.EnableRaisingEvents = False
                Try
                    ' True is returned only when Start reports that a new process was launched.
                    ' The utility reads its settings from teltarex.ini.
                    If myProcess.Start Then
                        Return True
                    Else
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Else
                MsgBox("Chemin de l'utilitaire de sauvegarde incorrect ! : " & NomFicFisi & vbCrLf & "Vérifier les paramètres sur l'écran de configuration.", MsgBoxStyle.Critical, "Attention")
            End If
        End If
        Return False

    End Function

    ''' <summary>
    ''' Forwards the key code of the help box to the shared help handler.
    ''' </summary>
    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        commun_aide_keydown(KeyCode)
    End Sub
    Public Sub frmsauve_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        ' The form closes as soon as it loses activation, unless it is already being disposed or
        ' closed with the others (fermeForms: FinPgm; Mono raises this event as the form closes,
        ' before its Dispose). Exceptions from Close are ignored.
        If Not Disposing And Not Fisisv32.fermeForms Then
            ' InitTablesEtMedecin(False) runs before Close, so it happens on every deactivation
            ' that closes the form.
            InitTablesEtMedecin(False)
            Try
                Close()
            Catch ex As Exception

            End Try

        End If
    End Sub
	
	''' <summary>
	''' Passes each key to the shared keyboard handler together with this form.
	''' </summary>
	Private Sub frmsauve_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		gestion_clavier(KeyCode, Me)
	End Sub
	
	
	
	''' <summary>
	''' Builds both option groups from numbered ini entries, then makes sure the "alt\" folder under
	''' RepertoireBaseDoc exists.
	''' </summary>
	Public Sub frmsauve_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


        Dim nom As String
        Dim rub As String
        Dim i As Short


        DebutFormLoad(Me, False)


        ' Every save button takes the height and font size of button 0, so the group lines up
        ' whatever the designer sizes were.
        For i = 0 To ssauve.Count - 1
            With ssauve(i)
                .Height = ssauve(0).Height
                .Font = VB6.FontChangeSize(.Font, ssauve(0).Font.SizeInPoints)
                rub = "sauvegarde"
                nom = "nom_sauvegarde " & i
                nom = LecIniString(rub, nom, Nothing, Nothing)
                ' Empty entries, "0" and names containing "graveur" hide the button. Example:
                ' "nom_sauvegarde 3" = "0" hides ssauve(3).
                If nom <> "" And nom <> "0" And InStr(nom, "graveur", CompareMethod.Text) = 0 Then
                    .Text = nom
                    .Visible = True
                    ' A name containing "disquette" is shown but disabled unless flg_demo is set.
                    ' Example: "Disquette A:" with flg_demo False leaves the button visible and
                    ' greyed.
                    .Enabled = Not (InStr(nom, "disquette", CompareMethod.Text) > 0 And Not flg_demo)
                Else
                    .Visible = False
                End If
            End With
        Next


        ' Same rules for the restore group, read from "nom_restauration N"; sizes are taken from
        ' ssauve(0) so both groups look alike.
        For i = 0 To srestore.Count - 1
            With srestore(i)
                .Height = ssauve(0).Height
                .Font = VB6.FontChangeSize(.Font, ssauve(0).Font.SizeInPoints)
                rub = "sauvegarde"
                nom = "nom_restauration " & i
                nom = LecIniString(rub, nom, Nothing, Nothing)
                If nom <> "" And nom <> "0" And InStr(nom, "graveur", CompareMethod.Text) = 0 Then
                    .Text = nom
                    .Visible = True
                    .Enabled = Not (InStr(nom, "disquette", CompareMethod.Text) > 0 And Not flg_demo)
                Else
                    .Visible = False
                End If
            End With
        Next

        ' rub now holds a folder path, the "alt\" subfolder of RepertoireBaseDoc.
        rub = RepertoireBaseDoc & "alt\"

        CreeRepertoire(rub)

    End Sub


    ''' <summary>
    ''' maj_enr runs before n_restore takes Index, so the ini receives the choice that was current
    ''' before this click. The new index reaches the ini on the next maj_enr call, for example from
    ''' retour or enregistre.
    ''' </summary>
    Private Sub srestore_Click(ByRef Index As Short, ByRef Value As Short)

        maj_enr()
        maj_boutons_frm()
        n_restore = Index

    End Sub

	''' <summary>
	''' Same order as srestore_Click: the previous n_sauvegarde is written first, then the clicked
	''' index becomes current.
	''' </summary>
	Private Sub ssauve_Click(ByRef Index As Short, ByRef Value As Short)
		
		maj_enr()
        maj_boutons_frm()
        n_sauvegarde = Index
		
	End Sub
	
	
	''' <summary>
	''' Hides the help box when it loses focus.
	''' </summary>
	Private Sub t_aide_LostFocus()
		t_aide.Visible = False
	End Sub
	
	''' <summary>
	''' Saves the selection, then either restarts (after any save or restore, or always under "Sauve
	''' Recup") or reinitialises the application and opens menu screen 98.
	''' </summary>
	Public Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
		maj_enr()

        If NomExe <> "Sauve Recup" Then
            ' FlgRestaure is set as soon as sauve or restaure is clicked, so even a cancelled
            ' operation ends in FinPgm here.
            If FlgRestaure Then
                MsgBox("Vous avez sauvegardé ou restauré des fichiers" & CrLf & "Vous devez relancer Teltarex", MsgBoxStyle.Exclamation, "Restauration des bases")
                FinPgm()
            Else
                init_generale_teltarex(Nothing)
                appel_frm_menu(98, False)
            End If
        Else
            FinPgm()
        End If

	End Sub
	
	' -------------------------
	'sauvegarde manuelle teltarex
	
	Private Function SauveZip(Optional ByRef TailleSauvegarde As Decimal = 0, Optional ByRef TailleLibre As Decimal = 0, Optional ByRef TailleTotal As Object = Nothing, Optional ByRef LibelleErreur As String = "", Optional ByRef FlgMessageErreur As Boolean = True) As Boolean


        ' Keeps one zip per machine in RepertoireAltySauve and updates it incrementally: a work
        ' copy "<machine>_teltarex.tmp" is opened in Update mode when the previous zip is small
        ' enough, otherwise a fresh archive is created. Changed files are added, entries without a
        ' local source are removed, and the result is renamed over the zip, copied to the server
        ' share on client machines and then to the destination if there is room.
        Dim Chemin As String
        Dim i As Integer
        Dim j As Integer
        Dim Libelle As String = ""
        Dim TabSource() As String
        Dim TabSourceDate() As DateTime
        Dim TabCible() As String
        Dim NomRep As String = ""
        Dim Disque As String
        Dim Flg As Boolean
        Dim TailleDisqueTotale As Decimal
        Dim TailleDisqueLibre As Decimal
        ' Opened in one of three branches below and disposed before the rename; the Dispose writes
        ' the archive to disk.
        Dim zipTrFile As ZipArchive

        ' Stays False on cancel, on every error and in the out-of-memory branch.
        SauveZip = False

        Retour.Focus()
        sauve.Enabled = False
        annule.Enabled = False

        restaure.Enabled = False

        ' Same destination lookup as SauveSansCompression, but the archive is later copied
        ' straight into NomRep, with no machine subfolder.
        Chemin = LecIniString("sauvegarde", "nom_logiciel_sauvegarde " & n_sauvegarde, Nothing, Nothing)
        If Len(Chemin) > 0 Then
            NomRep = MajCheminAvec(Chemin)
            i = InStr(NomRep, "sauve.pif", CompareMethod.Text)
            If i > 0 Then
                NomRep = Mid(NomRep, i + 10)
            End If
        End If

        NomRep = AjouteSlashRepertoire(NomRep)

        If Len(NomRep) <= 1 Then GoTo ErreurSauve

        Disque = ExtraitDisque(NomRep)
        ' controle de disponibilite du disque
        If Not TestPresenceDisque(Disque, TailleDisqueTotale, TailleDisqueLibre) Then
            GoTo ErreurSauve
        End If
        ' The destination folder is created before TestPresenceRepertoire checks it, so a missing
        ' folder is not by itself an error.
        CreeRepertoire(NomRep)

        'Controle du support de sauvegarde
        If Not TestPresenceRepertoire(NomRep, "", False, Nothing) Then
            GoTo ErreurSauve
        End If
        Chemin = "ATTENTION : " _
                        & "Avant de poursuivre la procédure de sauvegarde," & CrLf _
                        & "vous devez vérifier que votre support de sauvegarde présente suffisament de place libre" _
                        & CrLf & CrLf _
                        & "   - Support de sauvegarde : " _
                        & NomRep _
                        & CrLf & CrLf _
                        & "   - Taille du Support: " _
                        & AffichageEnMo(TailleDisqueLibre, 0) & " libres sur " & AffichageEnMo(TailleDisqueTotale, 0) & " au total" _
                        & CrLf & CrLf
        Chemin = Chemin _
                        & "   - Sauvegarde au FORMAT ZIP" _
                        & CrLf & CrLf
        Chemin = Chemin _
                        & "Confirmez vous la sauvegarde ?"

        ' A refusal leaves the result False and skips the error message; sauve_Click still reports
        ' a failed save.
        If MsgBox(Chemin, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Controle du support pour la sauvegarde") <> MsgBoxResult.Yes Then
            GoTo SuiteSauve
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        lmessage.Visible = True
        TMessage.Font = VB6.FontChangeBold(TMessage.Font, False)

        TMessage.Text = "Archivage ancien fichier : " & RepertoireAltySauve & NomMachine & "_teltarex.zip"
        TMessage.Refresh()

        Dim FichierZipTravail As String
        ' The work file sits next to the real zip, so that zip is left untouched until the rename
        ' after the archive is complete.
        FichierZipTravail = RepertoireAltySauve & NomMachine & "_teltarex.tmp"
        ' A leftover work file from an earlier run must be removed: ZipFile.Open in Create mode
        ' throws if the file already exists.
        EffaceFichier(FichierZipTravail)

        Dim bigFile As Boolean

        ' bigFile chooses between updating a copy of the previous archive and starting a new one.
        bigFile = False
        Try
            If Teleservices.BaseUtil.TestPresenceFichier(RepertoireAltySauve & NomMachine & "_teltarex.zip", "", Nothing) Then
                Dim lng As Long
                Try
                    ' The estimate is 2.1 times the current zip size. Example: 600,000,000 bytes
                    ' gives 1,260,000,000, under the limit, so a byte array of that size is
                    ' allocated as a test; 1,100,000,000 bytes gives 2,310,000,000 and sets
                    ' bigFile directly.
                    lng = New System.IO.FileInfo(RepertoireAltySauve & NomMachine & "_teltarex.zip").Length * 2.1
                    If lng > 2100000000 Then
                        bigFile = True
                    Else
                        ' If this allocation throws, the Catch below sets bigFile, so an archive
                        ' that cannot be held in memory is rebuilt instead of updated.
                        Dim ab(lng) As Byte

                    End If
                Catch ex As Exception
                    bigFile = True
                End Try

                Dim ab2(1) As Byte
                ' A collection is requested before the archive is opened, after the test
                ' allocation.
                System.GC.Collect()

                ' Both the large-file branch and the no-previous-zip branch start with a
                ' one-element empty TabCible and TabSourceDate, so no local file finds a match and
                ' every kept file is added.
                If bigFile Then
                    ' first backup rather crash machine with 2gb zipfile
                    Dim zipFileTr As String
                    zipFileTr = ExtraitRepertoire(FichierZipTravail)
                    CreeRepertoire(zipFileTr)

                    zipTrFile = System.IO.Compression.ZipFile.Open(FichierZipTravail, ZipArchiveMode.Create)
                    ReDim TabCible(0)
                    ReDim TabSourceDate(0)
                Else
                    ' The previous zip is copied to the work file and updated there; a failure
                    ' before the rename leaves the real zip as it was.
                    CopieFichier(RepertoireAltySauve & NomMachine & "_teltarex.zip", FichierZipTravail, True)
                    zipTrFile = System.IO.Compression.ZipFile.Open(FichierZipTravail, ZipArchiveMode.Update)
                    ' liste des fichiers de la sauvegarde precedente
                    zzzListeFichiersDansZipZip(zipTrFile, TabCible, RepertoireLoocal)
                    ' TabCible and TabSourceDate are read with the same index j below, so the two
                    ' listings of the archive must be in the same order.
                    zzzListeDatesDansZipZip(zipTrFile, TabSourceDate)
                End If
            Else
                Dim zipFileTr As String
                zipFileTr = ExtraitRepertoire(FichierZipTravail)
                CreeRepertoire(zipFileTr)
                ' No previous zip: a new archive is created after making sure its folder exists.
                zipTrFile = System.IO.Compression.ZipFile.Open(FichierZipTravail, ZipArchiveMode.Create)
                ReDim TabCible(0)
                ReDim TabSourceDate(0)
            End If

            'suppression dans la liste des fichiers existants dans le repertoire
            'des fichiers inexistants sur les postes mais existants sur le serveur
            'c'est le cas notamment des fichiers changés de place

            TMessage.Text = "Recherche des fichiers à sauvegarder dans " & RepertoireLoocal
            TMessage.Refresh()
            'constitue la liste des fichiers existants
            ListeFichiers(RepertoireLoocal, TabSource, True)
            'supprime dans cette liste ceux qui existent aussi sur le serveur mais qui ne doivent pas être sauvegardés sur le poste
            For i = 0 To UBound(TabSource)
                ' Same exclusion rules as SauveSansCompression, with .log files also excluded
                ' here.
                If InStr(TabSource(i), "basesemp", CompareMethod.Text) > 0 Then
                    TabSource(i) = ""
                End If
                If InStr(TabSource(i), RepertoireAltySauve, CompareMethod.Text) > 0 Then
                    If InStr(TabSource(i), RepertoireAltySauve & "Postes Client\", CompareMethod.Text) = 0 Then
                        TabSource(i) = ""
                    End If
                End If
                If Len(TabSource(i)) > 3 Then
                    If VB.Right(TabSource(i), 4) = ".old" Then
                        TabSource(i) = ""
                    End If
                End If
                If Len(TabSource(i)) > 3 Then
                    If VB.Right(TabSource(i), 4) = ".ldb" Then
                        TabSource(i) = ""
                    End If
                End If
                If Len(TabSource(i)) > 3 Then
                    If VB.Right(TabSource(i), 4) = ".tmp" Then
                        TabSource(i) = ""
                    End If
                End If
                If Len(TabSource(i)) > 3 Then
                    If VB.Right(TabSource(i), 4) = ".mda" Then
                        TabSource(i) = ""
                    End If
                End If
                If Len(TabSource(i)) > 3 Then
                    ' ".log" is excluded only in the zip save; the uncompressed mirror still
                    ' copies log files.
                    If VB.Right(TabSource(i), 4) = ".log" Then
                        TabSource(i) = "" ' on peut avoir des plantages ? voir log
                    End If
                End If
                If InStr(TabSource(i), RepertoireLoocal & "documentation\", CompareMethod.Text) > 0 Then
                    TabSource(i) = "" ' on ne sauvegarde pas les documents projet
                End If

                If InStr(TabSource(i), RepertoireAltybaseLoocal & "medecin", CompareMethod.Text) > 0 Then
                    ' on ne sauvegarde pas les documents médecin
                    TabSource(i) = ""
                End If

            Next


            ' pour chaque fichier initial, recherche la presence et la date du fichier dans la sauvegarde precedente

            TMessage.Text = "Recherche des fichiers dans la sauvegarde précédente"
            TMessage.Refresh()

            ' The .ini files of RepertoireLoocal are added before the date comparison, without
            ' checking whether they changed.
            TMessage.Text = "Sauvegarde des fichiers .ini"
            TMessage.Refresh()

            ' force la sauvegarde des .ini  ( + config utilisateur )
            AjouteFichiersDansZipZip(RepertoireLoocal & "*.ini", zipTrFile, False, RepertoireLoocal)


            TMessage.Text = "Création de la sauvegarde"
            TMessage.Refresh()


            ' j finds the position of the source path among the archive's entries; after an
            ' unmatched search, j equals UBound(TabCible) + 1.
            For i = 0 To UBound(TabSource)
                TMessage.Text = ""
                TMessage.Refresh()
                If TabSource(i) <> "" Then

                    ' A file is added unless its archived date matches; new files always go in.
                    Flg = True ' sauvegarder

                    ' The loop counters are Integer, so a list longer than 32,767 entries does not
                    ' overflow.
                    For j = 0 To UBound(TabCible)
                        ' Exact path comparison, case-insensitive under Option Compare Text.
                        If TabCible(j) = TabSource(i) Then
                            Exit For
                        End If
                    Next j
                    ' Only a matched entry has a date to compare against, and only a matched entry
                    ' is removed from the delete list.
                    If j <= UBound(TabCible) Then
                        ' OLE dates count days, so 0.0001 is about 8.64 seconds. Example: an
                        ' archived 10:00:00 against a file written at 10:00:05 UTC is treated as
                        ' unchanged; 10:00:10 is added again.
                        If Math.Abs(TabSourceDate(j).ToOADate - New System.IO.FileInfo(TabSource(i)).LastWriteTimeUtc.ToOADate) < 0.0001 Then
                            Flg = False
                        End If
                        ' The entry is blanked whether or not the file is re-added, since it still
                        ' has a local source.
                        TabCible(j) = ""
                    End If
                    'on ne copie que les nouveaux fichiers ou modifiés
                    If Flg Then
                        TMessage.Text = "Sauvegarde du fichier: " & TabSource(i)
                        TMessage.Refresh()
                        'on copie le fichier
                        zzzAjouteFichierDansZipZip(TabSource(i), zipTrFile, RepertoireLoocal)
                    End If

                End If
                ' Keeps the form repainting between files; the action buttons stay disabled.
                System.Windows.Forms.Application.DoEvents()

            Next

            TMessage.Text = "Efface fichiers en trop dans " & FichierZipTravail
            TMessage.Refresh()

            'on efface les fichiers qui sont restés dans la liste des fichiers a effacer
            For i = 0 To UBound(TabCible)
                ' Entries left here are archived files whose local source is gone or now excluded
                ' by the filter, such as .log files kept in an older archive.
                If TabCible(i) <> "" Then
                    zzzEffaceFichierDansZipZip(TabCible(i), zipTrFile, RepertoireLoocal)
                End If
            Next
            System.GC.Collect()
            ' Disposing writes the archive to the work file; this must happen before the rename
            ' below.
            zipTrFile.Dispose()

        Catch e As OutOfMemoryException
            ' When the previous zip was used, it is moved aside to ".zip.old", so the next run
            ' finds no previous zip and builds a fresh archive in Create mode. The result stays
            ' False.
            If Not bigFile Then
                If System.IO.File.Exists(RepertoireAltySauve & NomMachine & "_teltarex.zip.old") Then
                    EffaceFichier(RepertoireAltySauve & NomMachine & "_teltarex.zip.old")
                End If

                ' File.Move throws when the target exists, hence the deletion of any older
                ' ".zip.old" just before.
                System.IO.File.Move(RepertoireAltySauve & NomMachine & "_teltarex.zip", RepertoireAltySauve & NomMachine & "_teltarex.zip.old")

                GoTo SuiteSauve

            Else
                ' With a fresh archive there is nothing smaller to fall back on, so the exception
                ' text becomes the error message.
                If zipTrFile IsNot Nothing Then zipTrFile.Dispose()
                Libelle = e.Message
                GoTo ErreurSauve2
            End If
        End Try


        ' Other exceptions from the Try block are not caught here and leave the method before this
        ' rename.
        RenommeFichier(FichierZipTravail, RepertoireAltySauve & NomMachine & "_teltarex.zip")

        ' From here FichierZipTravail names the finished archive, the same file the next run
        ' starts from.
        FichierZipTravail = RepertoireAltySauve & NomMachine & "_teltarex.zip"
        Dim nomFicCRZip As String
        Dim nomCR As String
        ' Backslashes are turned into "/" before GetFileNameWithoutExtension, which treats "/" as
        ' a separator on every platform. Example: "D:\data\cr.mdb" on machine PC1 gives the name
        ' "PC1_cr.zip" in RepertoireAltySauve.
        nomCR = System.IO.Path.GetFileNameWithoutExtension(Replace(NomCompletBaseMed, "\", "/"))
        nomFicCRZip = RepertoireAltySauve & NomMachine & "_" & nomCR & ".zip"

        ' Client machines also copy their archive to the server's "altysauve\Postes Client\"
        ' folder, the one subfolder the source filter keeps under RepertoireAltySauve.
        If FlgMachineClient Then
            ' ajout copie
            TMessage.Text = "Transfert de la sauvegarde vers " & RepertoireServeur & "altysauve\Postes Client\" & NomMachine & "_teltarex.zip"
            TMessage.Refresh()
            ' This copy happens before the space check, so it is made even when the destination
            ' copy later fails.
            CopieFichier(FichierZipTravail, RepertoireServeur & "altysauve\Postes Client\" & NomMachine & "_teltarex.zip", True)
        End If
        TMessage.Text = "Transfert de la sauvegarde vers " & NomRep
        TMessage.Refresh()
        CreeRepertoire(NomRep)
        ' TailleLibre is returned to the caller; on success it is read again after the copy.
        TailleLibre = TailleLibreDisque(NomRep)


        Dim Flg2 As Boolean
        ' TailleSauvegarde reports the size of the finished archive.
        TailleSauvegarde = TailleFichier(FichierZipTravail)
        Dim TailleAEconomiser As Decimal
        ' Only the growth over the copy already at the destination must fit, since the new copy
        ' replaces it.
        TailleAEconomiser = TailleFichier(FichierZipTravail) _
        - TailleFichier(NomRep & NomMachine & "_teltarex.zip")
        Flg2 = Not CompareFichiers(nomFicCRZip, NomRep & System.IO.Path.GetFileName(Replace(nomFicCRZip, "\", "/")), 3, "", False) And 0
        If Flg2 Then
            'le fichier sur le serveur diffère par sa taille ou la date de
            'la sauvegarde precedente
            TailleSauvegarde = TailleSauvegarde + TailleFichier(nomFicCRZip)
            TailleAEconomiser = TailleAEconomiser + TailleFichier(nomFicCRZip) - TailleFichier(NomRep & System.IO.Path.GetFileName(Replace(nomFicCRZip, "\", "/")))
        End If

        ' The message is built ahead of the check and used at ErreurSauve2 only when the space is
        ' insufficient.
        Libelle = "La place libre sur le support de destination de la sauvegarde est trop faible" _
                        & CrLf _
                        & "   - Support pour sauvegarde = " _
                        & AffichageEnMo(TailleLibre, 0) _
                        & CrLf _
                        & "   - Fichier à sauvegarder = " _
                        & AffichageEnMo(TailleSauvegarde, 0)
        ' A 10% margin is required. Example: a new 800 MB archive over a 700 MB destination copy
        ' needs at least 110 MB free.
        If TailleLibre >= (TailleAEconomiser * 1.1) Then
            ' copie du fichier
            CopieFichier(FichierZipTravail, NomRep & System.IO.Path.GetFileName(Replace(FichierZipTravail, "\", "/")), True)
            If Flg2 Then
                'fichier de compte rendu present ou different de la derniere sauvegarde
                CopieFichier(nomFicCRZip, NomRep & System.IO.Path.GetFileName(Replace(nomFicCRZip, "\", "/")), True)
            End If
            ' taille disponible
            TestPresenceDisque(ExtraitDisque(NomRep), TailleTotal, TailleLibre)
            TMessage.Text = "Sauvegarde terminée: "
            TMessage.Refresh()
        Else
            GoTo ErreurSauve2
        End If


        ' Reached only after the archive was copied to the destination.
        SauveZip = True

        GoTo SuiteSauve
' Destination problems build a generic text here, then fall through to ErreurSauve2.
ErreurSauve:
        'Erreur sauvegarde
        Libelle = _
        "Sauvegarde Impossible" _
        & CrLf _
        & CrLf _
        & "Vérifier la destination de la sauvegarde" _
        & CrLf _
        & "   - Destination : " _
        & NomRep _
        & CrLf

' Entered directly when Libelle already holds a specific message: lack of space or an
' out-of-memory error on a fresh archive.
ErreurSauve2:
        LibelleErreur = "SauveZip" & CrLf & CrLf & Libelle

        If FlgMessageErreur Then
            MsgDefaut(LibelleErreur, "", "SauveZip", True, True, True, False)
        End If

' Common exit: buttons, progress label and cursor are reset on every path.
SuiteSauve:
        sauve.Enabled = True

        annule.Enabled = True

        restaure.Enabled = True

        lmessage.Visible = False

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Function
	
	' --------------------------------
	'restauration manuelle teltarex
	
	Private Function RestaureZip(Optional ByRef TailleRestauration As Object = Nothing, Optional ByRef TailleLibre As Object = Nothing, Optional ByRef TailleTotal As Object = Nothing, Optional ByRef LibelleErreur As String = "", Optional ByRef FlgMessageErreur As Boolean = True) As Boolean


        ' Restores from the first "*_teltarex.zip" found in the destination of the selected
        ' restore option: the archive is copied over this machine's own zip in
        ' RepertoireAltySauve, teltarex.ini is extracted and version-checked first, then each
        ' entry is extracted under RepertoireLoocal, with locked files redirected to
        ' RepertoireNouveau.
        Dim Chemin As String
        Dim i As Integer
        Dim Fichier As String
        Dim NomFicCopie As String
        Dim NomRep As String = ""
        Dim Disque As String
        Dim Flg As Boolean
        Dim VersionSave As Integer

        Dim NomFichierCourant As String
        Dim Serr As String = ""
        ' Stays False on cancel and on every error; only the end of the extraction loop sets True.
        RestaureZip = False

        Retour.Focus()
        sauve.Enabled = False
        annule.Enabled = False

        restaure.Enabled = False
        Dim Confirm As Boolean
        ' With ConfirmResto checked, every database under RepertoireAltybaseLoocal is confirmed
        ' one by one below.
        Confirm = ConfirmResto.CheckState <> 0
        'restauration distance
        Chemin = LecIniString("sauvegarde", "nom_logiciel_sauvegarde " & n_restore, Nothing, Nothing)
        ' The key is "nom_logiciel_sauvegarde" indexed by the restore choice, with the same
        ' launcher stripping as the save side.
        If Len(Chemin) > 0 Then
            NomRep = MajCheminAvec(Chemin)
            i = InStr(NomRep, "sauve.pif", CompareMethod.Text)
            If i > 0 Then
                NomRep = Mid(NomRep, i + 10)
            End If
        End If

        NomRep = AjouteSlashRepertoire(NomRep)

        ' A destination of at most one character is rejected.
        If Len(NomRep) <= 1 Then GoTo ErreurRestaure

        Disque = ExtraitDisque(NomRep)
        ' controle de disponibilite du disque
        If Not TestPresenceDisque(Disque, Nothing, Nothing) Then
            GoTo ErreurRestaure
        End If
        ' controle de la presence de NomRep
        If Not TestPresenceRepertoire(NomRep, "", False, Nothing) Then
            GoTo ErreurRestaure
        End If

        ' Recup du fichier pour restauration
        Dim Liste() As String
        ' The False argument is passed where the save workers pass True.
        ListeFichiers(NomRep, Liste, False)
        Dim lliste As Short
        For lliste = 0 To UBound(Liste)
            ' The first file in the listing whose name ends in "_teltarex.zip" is taken, whatever
            ' machine name comes before it. The length test requires at least one character before
            ' the suffix.
            If Len(Liste(lliste)) > Len("_teltarex.zip") Then
                If VB.Right(Liste(lliste), Len("_teltarex.zip")) = "_teltarex.zip" Then
                    Exit For
                End If
            End If
        Next
        ' The search ended without a match, so lliste is one past the last index.
        If lliste > UBound(Liste) Then
            Serr = "Impossible de trouver le fichier pour la restauration "
            GoTo SuiteRestaure
        End If
        ' The chosen file can come from another machine; the name check after the confirmation
        ' warns about that.
        NomFichierCourant = Liste(lliste)
        TailleRestauration = TailleFichier(NomFichierCourant)

        If Serr <> "" Then GoTo SuiteRestaure

        ' Confirmation restauration
        Chemin = "ATTENTION : " _
                      & "Avant de poursuivre la procédure de restauration," & CrLf _
                      & "vous devez vérifier que les données à restaurer sont les plus récentes." _
                      & CrLf & CrLf
        Chemin = Chemin & "   - Fichier de restauration : " _
                       & NomFichierCourant _
                       & CrLf & CrLf
        Chemin = Chemin & "   - Date du fichier : " _
                       & VB6.Format(LectureDateFichier(NomFichierCourant), "dd/mm/yyyy hh:mm:ss") _
                       & CrLf & CrLf
        Chemin = Chemin & "   - Taille du fichier: " _
                       & AffichageEnMo(TailleRestauration, 0) _
                       & CrLf & CrLf
        Chemin = Chemin _
                       & "   - Restauration FORMAT ZIP" _
                       & CrLf & CrLf
        Chemin = Chemin & "Confirmez vous la Restauration ?"
        ' The prompt shows the archive path, its date and its size so the user can judge whether
        ' it is the most recent.
        Beep()
        If MsgBox(Chemin, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Controle du support pour la Restauration") <> MsgBoxResult.Yes Then
            GoTo FinRestaure
        End If


        'contrôle si le fichier de restauration provient d'teltarex (nom standard)
        If InStr(NomFichierCourant, NomMachine & "_teltarex", CompareMethod.Text) = 0 Then

            ' The machine name is the part of the file name before "_teltarex". Example:
            ' "PC2_teltarex.zip" restored on PC1 shows "PC2" in the warning.
            Chemin = System.IO.Path.GetFileName(Replace(NomFichierCourant, "\", "/"))
            Dim se As Integer
            se = InStr(Chemin, "_teltarex", CompareMethod.Text)
            If se > 0 Then
                Chemin = VB.Left(Chemin, se - 1)
            End If
            Beep()
            If MsgBox("Attention: La sauvegarde provient de la machine " & Chemin & CrLf & CrLf & "Confirmez vous La restauration ?", MsgBoxStyle.YesNo, "Controle du support pour la Restauration") <> MsgBoxResult.Yes Then
                GoTo FinRestaure
            End If
        End If


        ' restauration du fichier zip
        ' si différent ( nouveau support )
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        lmessage.Visible = True
        TMessage.Font = VB6.FontChangeBold(TMessage.Font, False)
        TMessage.Text = "Copie du fichier " & NomMachine & "_teltarex.zip en cours . . . . ."
        TMessage.Refresh()
        ' The archive is first copied over this machine's own zip in RepertoireAltySauve, so the
        ' next SauveZip starts from the restored content.
        CopieFichier(NomFichierCourant, RepertoireAltySauve & NomMachine & "_teltarex.zip", True)

        ' From here on, the local copy is the file that is opened and extracted.
        NomFichierCourant = RepertoireAltySauve & NomMachine & "_teltarex.zip"

        ' restauration du fichier teltarex.ini
        TMessage.Text = "Restauration du fichier teltarex.ini en cours"
        TMessage.Refresh()
        ' Opened read-only; FinRestaure disposes it on every path that reaches that label.
        Dim zzipFile As ZipArchive = System.IO.Compression.ZipFile.Open(NomFichierCourant, ZipArchiveMode.Read)
        ' decompressing  teltarex.ini file
        If Not ExtraitFichierDansZipZip(RepertoireLoocal & "teltarex.ini", zzipFile, RepertoireLoocal, Serr, False) Then
            GoTo SuiteRestaure
        End If
        ' check version compatibility ( ie not overwrite updated installation with a previous sauvegarde )
        ' lecture du fichier ini vers les variables
        VersionSave = LecIniVal("Options", "version", Nothing, RepertoireLoocal & "teltarex.ini")

        ' A saved version higher than the installed one triggers a prompt. Example: installed 100,
        ' saved 101 asks; a No leaves teltarex.ini already extracted.
        If Version_soft_complet < VersionSave Then
            If MsgBox("ATTENTION, Teltarex a détecté que la version que vous essayez de restaurer est plus récente que celle installée sur votre poste (version installée : " & Version_soft_complet & " - version de la sauvegarde : " & VersionSave & ")" & CrLf & CrLf & "Voulez-vous continuer la restauration ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                GoTo FinRestaure
            End If
        End If
        ' reload .ini files ( for hop, fisi, etc)
        lec_teltarex_ini()


        'ajout recup
        TMessage.Text = "Restauration en cours . . . . . Tous les fichiers d'teltarex"
        TMessage.Refresh()

        Dim zListeFichierZip() As String
        Dim lFichDest As Integer
        Dim lFichSource As Integer
        Dim Copie As Boolean
        Dim RestaureBaseDocu As Boolean
        zzzListeFichiersDansZipZip(zzipFile, zListeFichierZip, RepertoireLoocal)

        ' basedocu.mdb is swapped to the front of the list so that its yes/no decision is made
        ' before any basedoc\ or basecour\ entry is reached.
        For lFichSource = 0 To UBound(zListeFichierZip)
            If zListeFichierZip(lFichSource) = RepertoireAltybaseLoocal & "basedocu.mdb" Then
                RestaureBaseDocu = Copie
                ' No swap is needed when it is already first.
                If lFichSource <> 0 Then
                    Inversion(zListeFichierZip(0), zListeFichierZip(lFichSource))
                End If
                Exit For
            End If
        Next

        ' Each entry is a full local path under RepertoireLoocal, as produced by the listing of
        ' the archive.
        For lFichDest = 0 To UBound(zListeFichierZip)
            ' .ldb and .mda are matched anywhere in the path, not only as the extension, and empty
            ' entries are skipped.
            Copie = InStr(zListeFichierZip(lFichDest), ".ldb", CompareMethod.Text) = 0 And InStr(zListeFichierZip(lFichDest), ".mda", CompareMethod.Text) = 0 And zListeFichierZip(lFichDest) <> ""

            'On ne restaure pas les bases de documentation (sauf basedocu)
            If Copie And InStr(zListeFichierZip(lFichDest), RepertoireAltybaseLoocal & "basedoc\", CompareMethod.Text) > 0 Then
                ' Documentation and course bases follow the decision taken for basedocu.mdb.
                Copie = RestaureBaseDocu
            End If

            'On ne restaure pas les bases de cours
            If Copie And InStr(zListeFichierZip(lFichDest), RepertoireAltybaseLoocal & "basecour\", CompareMethod.Text) > 0 Then
                Copie = RestaureBaseDocu
            End If


            'On demande confirmation pour les autres bases

            If Copie And Confirm And InStr(zListeFichierZip(lFichDest), ".mdb", CompareMethod.Text) > 0 And InStr(zListeFichierZip(lFichDest), RepertoireAltybaseLoocal, CompareMethod.Text) > 0 Then
                ' basedocu.mdb itself matches this test, so declining it also skips every basedoc\
                ' and basecour\ entry after it.
                If MsgBox("Confirmez vous la restauration de la base ? :" & CrLf & CrLf & "   " & zListeFichierZip(lFichDest), MsgBoxStyle.YesNo, "Restauration d'une base") <> MsgBoxResult.Yes Then
                    Copie = False
                End If
            End If

            ' Recorded after the confirmation, so the answer for basedocu.mdb drives the later
            ' documentation entries.
            If zListeFichierZip(lFichDest) = RepertoireAltybaseLoocal & "basedocu.mdb" Then
                RestaureBaseDocu = Copie
            End If
            If Copie Then
                TMessage.Text = "Restauration en cours . . . . . " & zListeFichierZip(lFichDest)
                TMessage.Refresh()

                ' le fichier local est verrouillé, on le remplace par un .new
                Flg = False
                ' Only an existing local file can be locked; a missing one is extracted directly.
                If Teleservices.BaseUtil.TestPresenceFichier(zListeFichierZip(lFichDest), "", Nothing) Then
                    If TestVerrouFichier(zListeFichierZip(lFichDest)) Then
                        Flg = True
                    End If
                End If

                ' On an extraction failure, Serr holds the reason and the restore stops with an
                ' error.
                If Not Flg Then
                    If Not ExtraitFichierDansZipZip(zListeFichierZip(lFichDest), zzipFile, RepertoireLoocal, Serr, False) Then
                        GoTo SuiteRestaure
                    End If
                Else
                    'On ne trace pas l'erreur pour les fichiers de log
                    If System.IO.Path.GetExtension(zListeFichierZip(lFichDest)) <> ".exe" And System.IO.Path.GetExtension(zListeFichierZip(lFichDest)) <> ".dll" And System.IO.Path.GetExtension(zListeFichierZip(lFichDest)) <> ".log" Then
                        ' .exe, .dll and .log files are redirected silently; any other locked file
                        ' shows this warning.
                        MsgBox("Le fichier " & zListeFichierZip(lFichDest) & " est verrouillé." & CrLf & CrLf & "Vous devrez redémarrer votre ordinateur" & CrLf & "et relancer Teltarex pour terminer la sauvegarde.")
                    End If

                    ' Locked .log files are skipped entirely; other locked files go to the mirror
                    ' folder below.
                    If System.IO.Path.GetExtension(zListeFichierZip(lFichDest)) <> ".log" Then
                        ' Same relative path under RepertoireNouveau. Example: with
                        ' RepertoireLoocal "D:\app\" (7 characters), "D:\app\bin\x.dll" becomes
                        ' RepertoireNouveau & "bin\x.dll".
                        NomFicCopie = RepertoireNouveau & Mid(zListeFichierZip(lFichDest), Len(RepertoireLoocal) + 1)
                        If Not ExtraitFichierDansZipZip(NomFicCopie, zzipFile, RepertoireNouveau, Serr, False) Then
                            GoTo SuiteRestaure
                        End If
                    End If
                End If

            End If
        Next lFichDest
        ' Disposed here on success; FinRestaure disposes it again on every path.
        zzipFile.Dispose()

        ' The disk sizes are taken from the drive holding the restore source, for the success
        ' message.
        Fichier = ExtraitDisque(NomRep)
        TestPresenceDisque(Fichier, TailleTotal, TailleLibre)

        RestaureZip = True

        GoTo FinRestaure

' Destination checks jump here; the text falls through to SuiteRestaure.
ErreurRestaure:

        Serr = _
        "Restauration Impossible" _
        & CrLf _
        & CrLf _
        & "Vérifier la destination de la Restauration" _
        & CrLf _
        & "   - Destination : " _
        & NomRep _
        & CrLf

' Also entered directly when Serr holds a specific reason: no archive found or an extraction
' failure.
SuiteRestaure:

        LibelleErreur = "RestaureZip" & CrLf & CrLf & Serr

        If FlgMessageErreur Then
            MsgStop(LibelleErreur, "RestaureZip", True)
        End If
' Cancel and success jump here, skipping the error message.
FinRestaure:
        ' zzipFile is still Nothing when the user cancels before the archive is opened.
        If zzipFile IsNot Nothing Then zzipFile.Dispose()

        sauve.Enabled = True
        annule.Enabled = True
        restaure.Enabled = True
        lmessage.Visible = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default


    End Function
    ''' <summary>
    ''' This returns the first subfolder of chemin whose name ends in "_teltarex\". It creates
    ''' chemin if it is missing, and on no match sets serr and returns "".
    ''' </summary>
    Private Function getCheminSauvegardeRestaurationTeltarex(ByVal chemin As String, ByRef serr As String) As String
        ' Short index; after the loop, a value past UBound(Liste) means no folder matched.
        Dim i As Short

        serr = ""

        ' Checks the presence of the folder; the result is not used, the next test decides whether
        ' to create it.
        zzzTestPresenceRepertoire(chemin, "", Nothing)

        ' A folder created here has no subfolders, so the search below fails: the save falls back
        ' to a machine folder and the restore reports an error.
        If Not System.IO.Directory.Exists(chemin) Then
            System.IO.Directory.CreateDirectory(chemin)
        End If
        ' verif si le nomRep contient le répertoire de restauration
        Dim Liste() As String
        ' The first matching entry in listing order is returned, with its trailing separator.
        zzzListeSousRepertoires(chemin, Liste, False, False)
        For i = 0 To UBound(Liste)
            If Len(Liste(i)) > Len("_teltarex\") Then
                If VB.Right(Liste(i), Len("_teltarex\")) = "_teltarex\" Then
                    Exit For
                End If
            End If
        Next
        ' The ending test is case-insensitive under Option Compare Text.
        If i > UBound(Liste) Then
            serr = "Impossible de trouver le fichier pour la restauration "
            Return ""
        Else
            Return Liste(i)
        End If

    End Function

    ''' <summary>
    ''' This restores from a *_teltarex\ mirror folder by copying each file over RepertoireLoocal,
    ''' with the same version check as RestaureZip.
    ''' </summary>
    Private Function RestaureSansCompression(Optional ByRef TailleRestauration As Object = Nothing, Optional ByRef TailleLibre As Object = Nothing, Optional ByRef TailleTotal As Object = Nothing, Optional ByRef LibelleErreur As String = "", Optional ByRef FlgMessageErreur As Boolean = True) As Boolean

        ' Restores from the mirror folder by copying its files over RepertoireLoocal. teltarex.ini
        ' is copied first and version-checked; local files absent from the mirror are left in
        ' place.
        Dim Chemin As String
        Dim i As Integer
        Dim j As Integer
        Dim Fichier As String
        Dim NomFicCopie As String
        Dim TabSource() As String
        Dim TabCible() As String
        Dim NomRep As String = ""
        Dim Disque As String
        Dim VersionSave As Integer
        Dim Copie As Boolean
        Dim RestaureBaseDocu As Boolean

        Dim Serr As String = ""
        RestaureSansCompression = False

        Retour.Focus()


        sauve.Enabled = False
        annule.Enabled = False

        restaure.Enabled = False
        Dim Confirm As Boolean
        ' With ConfirmResto checked, each file outside basedoc\ and basecour\ is confirmed
        ' separately.
        Confirm = ConfirmResto.CheckState <> 0
        'restauration distance

        Chemin = LecIniString("Sauvegarde", "nom_logiciel_restauration " & n_restore, Nothing, Nothing)
        ' This path comes from the "nom_logiciel_restauration N" key, not from the save key that
        ' RestaureZip reads.
        If Len(Chemin) > 0 Then
            ' RepertoireLoocal is prefixed only for the launcher search. Example: "recup.pif
            ' F:\save\" with "D:\app\" finds "recup.pif" at position 8, and Mid from 18 leaves
            ' "F:\save\".
            NomRep = RepertoireLoocal & Chemin
            i = InStr(NomRep, "recup.pif", CompareMethod.Text)
            If i > 0 Then
                NomRep = Mid(NomRep, i + 10)
            Else
                ' Without the launcher name, the ini value itself is the path, without the prefix.
                NomRep = Chemin
            End If
        End If

        NomRep = AjouteSlashRepertoire(NomRep)

        ' Each check in this method shows its own message box before the generic error.
        If Not Len(NomRep) > 1 Then
            MsgBox("Erreur AjouteSlashRepertoire(chemin) chemin vide")
            GoTo ErreurRestaure
        End If

        Disque = ExtraitDisque(NomRep)
        ' controle de disponibilite du disque
        If Not TestPresenceDisque(Disque, Nothing, Nothing) Then
            MsgBox("Erreur TestPresenceDisque(ExtraitDisque(chemin)) = False")
            GoTo ErreurRestaure
        End If

        ' controle de la presence de NomRep
        If Not TestPresenceRepertoire(NomRep, "", False, Nothing) Then
            MsgBox("Erreur TestPresenceRepertoire(chemin) = False")
            GoTo ErreurRestaure
        End If

        ' Recup du chemin pour restauration
        NomRep = getCheminSauvegardeRestaurationTeltarex(NomRep, Serr)
        ' NomRep is now the matching subfolder, whatever machine name it carries; no machine
        ' warning is shown in this format.
        If Serr.Length > 0 Then
            MsgBox("Erreur getCheminSauvegardeRestaurationTeltarex(chemin, serr)")
            GoTo ErreurRestaure
        End If

        ' demande pour de la place

        If Not TestPresenceRepertoire(NomRep, "", False, TailleRestauration) Then
            MsgBox("Erreur TestPresenceRepertoire(chemin,  ,  , TailleRestauration) = False")
            GoTo ErreurRestaure
        End If

        ' TailleRestauration, shown in the prompt, is filled by the TestPresenceRepertoire call
        ' just above.
        Chemin = "ATTENTION : " _
                        & "Avant de poursuivre la procédure de restauration," & CrLf _
                        & "vous devez vérifier que les données à restaurer sont les plus récentes." _
                        & CrLf & CrLf
        Chemin = Chemin & "   - Repertoire de restauration : " _
                       & NomRep _
                       & CrLf & CrLf
        ' The date shown is the creation time of the mirror folder, not of the files in it.
        Chemin = Chemin & "   - Date du repertoire : " _
                       & System.IO.Directory.GetCreationTime(NomRep).ToLongDateString _
                       & CrLf & CrLf
        Chemin = Chemin & "   - Taille du repertoire: " _
                       & AffichageEnMo(TailleRestauration, 0) _
                       & CrLf & CrLf
        Chemin = Chemin _
                       & "   - Restauration NON COMPRESSEE" _
                       & CrLf & CrLf
        Chemin = Chemin _
                        & "Confirmez vous la Restauration ?"
        ' A refusal jumps to FinRestaure with the result False and no error message.
        If MsgBox(Chemin, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Controle du support pour la Restauration") <> MsgBoxResult.Yes Then
            GoTo FinRestaure
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        lmessage.Visible = True
        TMessage.Font = VB6.FontChangeBold(TMessage.Font, False)

        ' restauration du fichier teltarex.ini
        TMessage.Text = "Restauration du fichier teltarex.ini . . . . "
        TMessage.Refresh()

        ' The ini is copied before the version check, so declining the prompt below still leaves
        ' the restored teltarex.ini in place.
        CopieFichier(NomRep & "teltarex.ini", RepertoireLoocal & "teltarex.ini", True)


        ' check version compatibility ( ie not overwrite updated installation with a previous sauvegarde )
        ' lecture du fichier ini vers les variables
        VersionSave = LecIniVal("Options", "version", Nothing, RepertoireLoocal & "teltarex.ini")

        ' Same version rule as RestaureZip: a saved version higher than the installed one asks
        ' before continuing.
        If Version_soft_complet < VersionSave Then
            If MsgBox("ATTENTION, Teltarex a détecté que la version que vous essayez de restaurer est plus récente que celle installée sur votre poste (version installée : " & Version_soft_complet & " - version de la Restauration : " & VersionSave & ")" & CrLf & CrLf & "Voulez-vous continuer la restauration ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                GoTo FinRestaure
            End If
        End If

        ' reload .ini files ( for hop, fisi, etc)
        lec_teltarex_ini()
        ' TabCible lists the local files; matched entries are blanked as their source is restored.
        TMessage.Text = "Recherche des fichiers existants dans " & RepertoireLoocal & ". . . . "
        TMessage.Refresh()
        'constitue la liste des fichiers existants
        ListeFichiers(RepertoireLoocal, TabCible, False)
        TMessage.Text = "Recherche des fichiers à restaurer dans " & RepertoireLoocal & ". . . . "
        TMessage.Refresh()
        'constitue la liste des fichiers à restaurer
        ListeFichiers(NomRep, TabSource, True)
        TMessage.Text = "Recherche des fichiers à restaurer . . . . "
        TMessage.Refresh()
        ' TabSource holds the mirror files; blank entries are skipped by the Copie test.
        For i = 0 To UBound(TabSource)
            'determine l'emplacement de destination du fichier
            NomFicCopie = RepertoireLoocal & Mid(TabSource(i), Len(NomRep) + 1)

            ' .ldb and .mda anywhere in the path, and empty entries, are never copied.
            Copie = InStr(TabSource(i), ".ldb", CompareMethod.Text) = 0 And InStr(TabSource(i), ".mda", CompareMethod.Text) = 0 And TabSource(i) <> ""

            ' Without Confirm, documentation and course files are copied like any other file. With
            ' Confirm, they follow RestaureBaseDocu, which starts False and is set only when
            ' basedocu.mdb itself is reached, so they are copied only if basedocu.mdb came earlier
            ' in TabSource and was restored.
            If Confirm And Copie Then
                If InStr(TabSource(i), RepertoireAltybaseLoocal & "basedoc\", CompareMethod.Text) > 0 Then
                    Copie = RestaureBaseDocu
                ElseIf InStr(TabSource(i), RepertoireAltybaseLoocal & "basecour\", CompareMethod.Text) > 0 Then
                    Copie = RestaureBaseDocu
                Else
                    If MsgBox("Confirmez vous la restauration du fichier ? :" & CrLf & CrLf & "   " & TabSource(i), MsgBoxStyle.YesNo, "Restauration d'un fichier") <> MsgBoxResult.Yes Then
                        Copie = False
                    End If
                End If

            End If

            'on ne restaure pas les fichiers .exe, .dll et .log vérouillés
            If IO.File.Exists(NomFicCopie) Then
                ' Only locked .exe, .dll and .log files are skipped; other locked files are still
                ' copied.
                If TestVerrouFichier(NomFicCopie) And (IO.Path.GetExtension(TabSource(i)) = ".exe" Or IO.Path.GetExtension(TabSource(i)) = ".dll" Or IO.Path.GetExtension(TabSource(i)) = ".log") Then
                    Copie = False
                End If
            End If

            If Copie Then

                TMessage.Text = "Restauration en cours . . . . . " & NomFicCopie
                TMessage.Refresh()
                ' Files are overwritten in place; there is no redirection to RepertoireNouveau in
                ' this format.
                CopieFichier(TabSource(i), NomFicCopie, True)

                ' The blanking compares the mirror path with local paths.
                For j = 0 To UBound(TabCible)
                    If TabCible(j) = TabSource(i) Then
                        TabCible(j) = ""
                        Exit For
                    End If
                Next
                TMessage.Text = ""
                TMessage.Refresh()

            End If

            ' Recorded after the confirmation and lock tests, so a declined or locked basedocu.mdb
            ' keeps later documentation files out.
            If TabSource(i) = RepertoireAltybaseLoocal & "basedocu.mdb" Then
                RestaureBaseDocu = Copie
            End If

            System.Windows.Forms.Application.DoEvents()

        Next

        TMessage.Text = "Recherche des fichiers à effacer dans " & RepertoireLoocal & ". . . . "
        TMessage.Refresh()
        For i = 0 To UBound(TabCible)
        Next

        Fichier = ExtraitDisque(NomRep)
        TestPresenceDisque(Fichier, TailleTotal, TailleLibre)


        ' Reached after every mirror file has been processed; declined or skipped files do not
        ' change the result.
        RestaureSansCompression = True

        GoTo FinRestaure

' Every check failure jumps here; Serr is appended when the subfolder search supplied a reason.
ErreurRestaure:

        LibelleErreur = "Restauration Impossible" _
        & CrLf _
        & CrLf _
        & "Vérifier la destination de la Restauration" _
        & CrLf _
        & "   - Destination : " _
        & NomRep _
        & CrLf _
        & Serr

        LibelleErreur = "RestaureSansCompression" & CrLf & CrLf & LibelleErreur

        If FlgMessageErreur Then
            MsgStop(LibelleErreur, "RestaureSansCompression", True)
        End If

' Common exit for success, cancel and error.
FinRestaure:

        sauve.Enabled = True
        annule.Enabled = True
        restaure.Enabled = True
        lmessage.Visible = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Function
    ''' <summary>
    ''' Returns True unless copying NomFic to "teltarex.exe" in RepertoireLoocal raises an error
    ''' trapped by On Error.
    ''' </summary>
    Private Function VerifExtractFile(ByRef NomFic As String) As Boolean

        VerifExtractFile = True
        On Error GoTo ErreurExtract

        CopieFichier(NomFic, RepertoireLoocal & "\teltarex.exe", True)

        Exit Function

ErreurExtract:

        VerifExtractFile = False


    End Function
	
	''' <summary>
	''' Hands the closing form to the shared unload routine.
	''' </summary>
	Public Sub frmsauve_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		FinFormUnload(Me)
		
	End Sub
	
	
	''' <summary>
	''' Each numbered button has its own handler with a fixed index. sender.checked is late-bound:
	''' True becomes -1 as a Short, and writing it back turns any non-zero value into True.
	''' </summary>
	Private Sub _ssauve_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ssauve_0.Click
        Dim Index As Short = 0
        Dim Value As Short = sender.checked
        ssauve_Click(Index, Value)
        sender.checked = Value
    End Sub
	Private Sub _ssauve_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ssauve_1.Click
        Dim Index As Short = 1
        Dim Value As Short = sender.checked
        ssauve_Click(Index, Value)
        sender.checked = Value
    End Sub
	Private Sub _ssauve_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ssauve_2.Click
        Dim Index As Short = 2
        Dim Value As Short = sender.checked
        ssauve_Click(Index, Value)
        sender.checked = Value
    End Sub
	Private Sub _ssauve_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ssauve_3.Click
        Dim Index As Short = 3
        Dim Value As Short = sender.checked
        ssauve_Click(Index, Value)
        sender.checked = Value
    End Sub
	Private Sub _ssauve_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ssauve_4.Click
        Dim Index As Short = 4
        Dim Value As Short = sender.checked
        ssauve_Click(Index, Value)
        sender.checked = Value
    End Sub
	Private Sub _ssauve_5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ssauve_5.Click
        Dim Index As Short = 5
        Dim Value As Short = sender.checked
        ssauve_Click(Index, Value)
        sender.checked = Value
    End Sub
	Private Sub _ssauve_6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ssauve_6.Click
        Dim Index As Short = 6
        Dim Value As Short = sender.checked
        ssauve_Click(Index, Value)
        sender.checked = Value
    End Sub
	''' <summary>
	''' Restore-group handlers follow the same pattern, forwarding to srestore_Click.
	''' </summary>
	Private Sub _srestore_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _srestore_0.Click
        Dim Index As Short = 0
        Dim Value As Short = sender.checked
        srestore_Click(Index, Value)
        sender.checked = Value
    End Sub
	Private Sub _srestore_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _srestore_1.Click
        Dim Index As Short = 1
        Dim Value As Short = sender.checked
        srestore_Click(Index, Value)
        sender.checked = Value
    End Sub
	Private Sub _srestore_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _srestore_2.Click
        Dim Index As Short = 2
        Dim Value As Short = sender.checked
        srestore_Click(Index, Value)
        sender.checked = Value
    End Sub
	Private Sub _srestore_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _srestore_3.Click
        Dim Index As Short = 3
        Dim Value As Short = sender.checked
        srestore_Click(Index, Value)
        sender.checked = Value
    End Sub
	Private Sub _srestore_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _srestore_4.Click
        Dim Index As Short = 4
        Dim Value As Short = sender.checked
        srestore_Click(Index, Value)
        sender.checked = Value
    End Sub
	Private Sub _srestore_5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _srestore_5.Click
        Dim Index As Short = 5
        Dim Value As Short = sender.checked
        srestore_Click(Index, Value)
        sender.checked = Value
    End Sub
	Private Sub _srestore_6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _srestore_6.Click
        Dim Index As Short = 6
        Dim Value As Short = sender.checked
        srestore_Click(Index, Value)
        sender.checked = Value
    End Sub
	''' <summary>
	''' Activation sequence: the two shared activation routines run first, then maj_ecran checks the
	''' stored options and refreshes the buttons.
	''' </summary>
	Public Sub factivate()
		
		' début activate
		DebutFormActivate(Me)
		
		
		' debut régule
		FinFormActivate(Me, False)
		
		maj_ecran()


	End Sub
    ''' <summary>
    ''' Each key that reaches ProcessCmdKey is raised as a KeyDown on the form, which
    ''' frmsauve_KeyDown passes to gestion_clavier.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keydata As System.Windows.Forms.Keys) As Boolean

        OnKeyDown(New KeyEventArgs(keydata))

        ' Returning True marks the key as handled, so the default command-key processing of
        ' Windows Forms does not run for it.
        Return True ' indique que le message est traité ici seulement (pas de traitement layout)

    End Function

End Class
