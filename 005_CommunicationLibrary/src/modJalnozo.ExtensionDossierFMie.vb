Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices
Partial Public Module modJalnozo
	
    ''' <summary>
    ''' Returns True only when a handler reports success, and only then is the companion .id file
    ''' deleted; every skip, failure or unknown type returns False and leaves the .id in place.
    ''' </summary>
    Public Function TraitementFichierParExtension(ByRef fichier As Object) As Boolean

        Dim typetmp As String
        Dim LenRet As Integer
        Dim BufStr As New VB6.FixedLengthString(255)
        Dim extensionIgnoree As String

        'si fichier < 3 lettres
        If VB.Len(fichier) < 3 Then

            TraitementFichierParExtension = False

            'si pas autre chose que des fichiers .id
        ElseIf UCase(VB.Right(fichier, 3)) = ".ID" Then

            TraitementFichierParExtension = False

            'si extension dans liste des extension ignorées
        Else
            ' lecture de l'extension
            LenRet = GetPrivateProfileString("options", "IgnorerExtension", "XML,TMP", BufStr.Value, 255, Filenameini)
            extensionIgnoree = UCase(VB.Left(BufStr.Value, LenRet))
            ' Substring test on the last three characters: "rapport.xml" gives "XML", found in
            ' "XML,TMP", so the file is skipped.
            If InStr(extensionIgnoree, UCase(VB.Right(fichier, 3))) > 0 Then

                TraitementFichierParExtension = False

            Else

                ' Returns before the .id file is read, so nothing about a busy file is stored in
                ' the shared id_ variables.
                If EnCoursUtilisation(fichier) Then

                    Log("          Fichier ignoré (en cours d'utilisation)")
                    TraitementFichierParExtension = False
                    Exit Function

                End If

                'nouveau format de fichier
                typetmp = fichier
                ' Formats other than A_IGNORER and HEALTHONE fall through to the extension-based
                ' handling below.
                Select Case AutresFormats.OF_AnalyserFichier(typetmp)

                    Case AutresFormats.OF_FORMAT.A_IGNORER
                        'fichier brouillé
                        Log("     Fichier IGNORE : " & fichier)
                        Log("         >>> Ce fichier doit être supprimé manuellement <<<")
                        Log("         >>> Consulter la section 'Convertisseurs' des paramètres pour plus de détails <<<")
                        TraitementFichierParExtension = False
                        Exit Function

                    Case AutresFormats.OF_FORMAT.HEALTHONE
                        Log("     Traitement du fichier : " & fichier)
                        Log("         Type de fichier : HEALTH One")
                        If AutresFormats.OF_TraiterFichierHealthOne(typetmp) Then
                            Log("         Résultat : conversion OK")
                            TraitementFichierParExtension = True
                            Exit Function
                        Else
                            Log("         Résultat : ERREUR (le fichier va être ignoré)")
                            TraitementFichierParExtension = False
                            Exit Function
                        End If

                End Select

                'type de fichier
                LenRet = GetPrivateProfileString("Message", "sujet", "", BufStr.Value, 255, fichier & ".id")
                id_sujet = VB.Left(BufStr.Value, LenRet)
                LenRet = GetPrivateProfileString("Fichier", "type", "", BufStr.Value, 255, fichier & ".id")
                id_ct = VB.Left(BufStr.Value, LenRet)
                LenRet = GetPrivateProfileString("Fichier", "description", "", BufStr.Value, 255, fichier & ".id")
                id_cd = VB.Left(BufStr.Value, LenRet)
                Select Case UCase(VB.Right(fichier, 3))

                    Case "HPM"
                        'fichiers HPM Medecin décrypté
                        Log("     Traitement du fichier : " & fichier)
                        Log("          Type de fichier : HPRIM Médecin non brouillé")
                        ' Every HPRIM branch stages its input as resutext.dat in the temp folder
                        ' and sets filnam to that name before the shared handler runs, so the
                        ' staged file is replaced for each new file.
                        FileCopy(fichier, repertoiretemp & "resutext.dat")
                        filnam = "resutext.dat"
                        TraitementFichierParExtension = TraitementFichierHPRIMDecrypte(fichier)
                        Log("     Fin de traitement du fichier")

                    Case "HPR"
                        'fichiers HPR Sante décrypté
                        Log("     Traitement du fichier : " & fichier)
                        Log("          Type de fichier : HPRIM Santé non brouillé")
                        'On detecte le contenu de l'entete directement
                        AjouterEnteteHPRIMparDefaut(fichier, repertoiretemp & "resutext.dat")
                        filnam = "resutext.dat"
                        TraitementFichierParExtension = TraitementFichierHPRIMDecrypte(fichier)
                        Log("     Fin de traitement du fichier")

                    Case "TXT"
                        'fichiers TXT
                        Log("     Traitement du fichier : " & fichier)
                        Log("          Type de fichier : Texte")
                        AjouterEnteteHPRIMparDefaut(fichier, repertoiretemp & "resutext.dat")
                        filnam = "resutext.dat"
                        Log("Essai hprim")
                        TraitementFichierParExtension = TraitementFichierHPRIMDecrypte(fichier)
                        ' A text file that fails HPRIM handling is still stored as an attachment,
                        ' but the result stays False, so its .id file is kept.
                        If TraitementFichierParExtension = False Then
                            Log("Type de Ficher inconnu, enregistrement hors HPRIM")
                            TraitementPieceJointeHorsHPRIM(fichier)
                        End If
                        Log("     Fin de traitement du fichier")

                    Case "HPS"
                        'fichiers HPS Sante brouillé
                        Log("     Traitement du fichier : " & fichier)
                        Log("          Type de fichier : HPRIM Santé non brouillé")
                        'On detecte le contenu de l'entete directement
                        AjouterEnteteHPRIMparDefaut(fichier, repertoiretemp & "resutext.dat")
                        filnam = "resutext.dat"
                        TraitementFichierParExtension = TraitementFichierHPRIMDecrypte(fichier)
                        Log("     Fin de traitement du fichier")

                    Case "HPB"
                        'fichiers HPB Medecin brouillé
                        Log("     Traitement du fichier : " & fichier)
                        Log("          Type de fichier : HPRIM Médecin brouillé")
                        FileCopy(fichier, repertoiretemp & "resutext.dat")
                        filnam = "resutext.dat"
                        ' Reads the first field of the staged copy into the shared entete, which
                        ' TraitementEnteteFichierHPRIM checks before trtficin processes the file.
                        FileOpen(1, repertoiretemp & filnam, OpenMode.Input)
                        If EOF(1) = True Then
                            FileClose(1)
                            ' Leaving here keeps the default False result for an empty file.
                            Exit Function
                        End If
                        Input(1, entete)
                        FileClose(1)
                        If TraitementEnteteFichierHPRIM() = False Then
                            TraitementFichierParExtension = False
                            Exit Function
                        End If
                        trtficin()
                        TraitementFichierParExtension = True
                        Log("     Fin de traitement du fichier")

                    Case "CAB" ' Dossiers XML
                        typetmp = fichier
                        ' TraitementDossierFMie ends by returning False and removes the .id file
                        ' itself, so the deletion below is not reached for CAB files.
                        TraitementFichierParExtension = TraitementDossierFMie(typetmp)

                    ' Listed here as well because IgnorerExtension can be changed so that it no
                    ' longer covers them.
                    Case "TMP", "XML"
                        'fichiers temporaire et sauvegarde de backuap
                        TraitementFichierParExtension = False

                    Case "SYS", "EXE", "BAT", "CMD", "MDB", "DLL", "CHM", "HLP", "OCA", "OCX", "BKS", "TML"
                        'fichiers perso et exê
                        TraitementFichierParExtension = False

                    ' The attachment handler's outcome is not used, so the result stays False and
                    ' the .id file stays.
                    Case Else
                        ' fichier à ajouter aux pièces jointes
                        TraitementPieceJointeHorsHPRIM(fichier)

                End Select

                If TraitementFichierParExtension Then
                    'suppression des fichiers .id
                    If Dir(fichier & ".id") <> "" Then
                        Kill(fichier & ".id")
                    End If
                End If

            End If
        End If

    End Function

	''' <summary>
	''' Reads characters from file 1 one by one from position depla, advancing depla, until CR or
	''' LF; e.g. "AB\r\nC" read from A gives "AB", with depla left on C because the second half of a
	''' CRLF or LFCR pair is skipped too. At end of file the text read so far is returned as it is,
	''' without dropping its last character.
	''' </summary>
	Public Function getligne() As String


		Dim car As New VB6.FixedLengthString(1)
		Dim car2 As New VB6.FixedLengthString(1)
		Dim item As String
		item = ""
		car.Value = ""
		Do Until car.Value = vbLf Or car.Value = vbCr
			FileGet(1, car.Value, depla)
			depla = depla + 1
			item = item & car.Value
			If EOF(1) = True Then
				getligne = item
				Exit Function
			End If
		Loop 
        car2 = New VB6.FixedLengthString(1)
		FileGet(1, car2.Value, depla)
		' And binds tighter than Or, so this checks for either CRLF or LFCR around the terminator
		' just read.
		If car2.Value = vbLf And car.Value = vbCr Or car2.Value = vbCr And car.Value = vbLf Then depla = depla + 1
		' item still ends with its terminator, which is dropped here; a bare terminator gives an
		' empty line.
		If Len(item) > 1 Then
			getligne = Left(item, Len(item) - 1)
		Else
			getligne = ""
		End If
	End Function
	
	''' <summary>
	''' Reads p.value late bound (Option Strict Off) and returns "" for DBNull, otherwise the value
	''' converted to String.
	''' </summary>
	Public Function NullDonneVide(ByRef p As Object) As String
		If IsDBNull(p.value) Then
			NullDonneVide = ""
		Else
			NullDonneVide = p.value
		End If
    End Function

    ''' <summary>
    ''' Reloads the parameters and resets the transfer counters and flags, then opens the port only
    ''' when general/activerkermit is set. If the parameter check or port opening raises an error,
    ''' the user may open the settings dialog, and Resume reprise restarts from get_param so new
    ''' settings are read; declining closes the application.
    ''' </summary>
    Public Sub InitKERMIT()


        Dim resultat As Short
reprise:
        Call get_param()
        medpass = "jalnozo"
        hprim = True
        trouveOK = False
        controlfic = False
        typchk = 1
        pasnoseq = True
        longin = 9999
        etcomm = 9999
        noseq = 0
        prevseq = 63
        linein = ""
        modem = False
        On Error GoTo erreurDepartCOM
        If LireParametreJalnozo("general", "activerkermit") Then
            Call open_comm()
        End If


        Exit Sub
erreurDepartCOM:
        resultat = MsgBox("Erreur sur le port de communication." & vbCrLf & "Voulez-vous Modifier le paramétrage ?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, "Module de communication IxraNix")
        If resultat = vbYes Then
            Outils.Communication_librairie.showParam()
            Resume reprise
        Else
            Outils.Communication_librairie.fermerApplication()
        End If

    End Sub

    ''' <summary>
    ''' Returns False on every path that completes and propagates any exception. The licence check
    ''' decides the status text, etat (0 or 3) and dansfm, and whether the dossier is synchronised;
    ''' the CAB and its .id file are moved or removed in either case.
    ''' </summary>
    Public Function TraitementDossierFMie(ByRef fic As String) As Boolean

        ' contrôle que ce n'est pas un fichier de donnée (.id)
        If UCase(VB.Right(fic, 3)) = ".ID" Then
            Exit Function
        End If

        Dim rs As DAO.Recordset
        Dim db As DAO.Database
        Dim fichier As String
        Dim expediteur, datemsg, ldest, typeContenu, descriptionContenu As String
        Dim fichierjoint As String
        Dim resultatstr As String
        Dim resultatetat As Short
        Dim ActionLicence As Boolean


        If LicenceSynchro() Then
            ActionLicence = True
            resultatstr = "OK (Synchronisé)"
            resultatetat = 0
        Else
            ActionLicence = False
            resultatstr = "Pas de licence d'utilisation"
            resultatetat = 3
        End If

        Log("     Traitement du fichier : " & fic)
        Dim BufStr As New VB6.FixedLengthString(255), LenRet As Integer
        fichierjoint = fic & ".id"
        LenRet = GetPrivateProfileString("Message", "sujet", "", BufStr.Value, 255, fichierjoint)
        ' datemsg holds the message subject, not a date, and is stored as sujetmessage.
        datemsg = VB.Left(BufStr.Value, LenRet)
        LenRet = GetPrivateProfileString("Message", "from", "", BufStr.Value, 255, fichierjoint)
        expediteur = VB.Left(BufStr.Value, LenRet)
        LenRet = GetPrivateProfileString("Message", "to", "", BufStr.Value, 255, fichierjoint)
        ldest = VB.Left(BufStr.Value, LenRet)
        LenRet = GetPrivateProfileString("Fichier", "type", "", BufStr.Value, 255, fichierjoint)
        typeContenu = VB.Left(BufStr.Value, LenRet)
        LenRet = GetPrivateProfileString("Fichier", "description", "", BufStr.Value, 255, fichierjoint)
        descriptionContenu = VB.Left(BufStr.Value, LenRet)

        ' ajouter dans la BD
        db = UpgradeSupport.DAODBEngine_definst.OpenDatabase(cheminbase)
        Try
        rs = db.OpenRecordset("select * from historique")
        rs.AddNew()
        rs.Fields("date").Value = VB.Today
        rs.Fields("heure").Value = VB.TimeOfDay
        rs.Fields("Statut").Value = resultatstr
        rs.Fields("etat").Value = resultatetat
        If ActionLicence Then
            rs.Fields("dansfm").Value = True
        Else
            rs.Fields("dansfm").Value = False
        End If
        rs.Fields("patient").Value = 0
        rs.Fields("Type").Value = "Dossiers IxraNix"
        ' Text columns are cut to 100 characters; empty values leave the column untouched, except
        ' content type and description, which get fixed defaults.
        If Len(datemsg) > 0 Then rs.Fields("sujetmessage").Value = Left(datemsg, 100)
        If Len(typeContenu) > 0 Then
            rs.Fields("contenttype").Value = Left(typeContenu, 100)
        Else
            rs.Fields("contenttype").Value = "application/dossier-ixranix"
        End If
        If Len(descriptionContenu) > 0 Then
            rs.Fields("contentdescription").Value = Left(descriptionContenu, 100)
        Else
            rs.Fields("contentdescription").Value = "IXRANIX/7.7/CAB"
        End If
        If Len(expediteur) > 0 Then rs.Fields("emetteur").Value = Left(expediteur, 100)
        If Len(ldest) > 0 Then
            rs.Fields("ldest").Value = Left(ldest, 100)
        End If
        ' numero is read after AddNew and before Update; with number 42 and "x.cab" the copy
        ' becomes repertoiretemp & "FH000042.cab", keeping the original extension case.
        fichier = repertoiretemp & "FH" & VB6.Format(rs.Fields.Item("numero").Value, "000000") & "." & Right(fic, 3)

        ' The original is deleted right after copying, so it leaves the watched folder even
        ' without a licence.
        FileCopy(fic, fichier)
        Kill(fic)
        If Dir(fichierjoint) <> "" Then
            Kill(fichierjoint)
        End If

        If ActionLicence Then
            ' traitement du dossier IxraNix
            Call SynchronisationDossierFMie(fichier)
        End If

        ' The row is saved only after synchronisation so it holds the new path; an exception
        ' before Update leaves it unsaved when the recordset is closed.
        rs.Fields("fichier").Value = fichier
        rs.Update()

        Log("          Type de fichier : Dossiers IxraNix")
        Log("          Fichier : " & fichier)
        Log("          Résultat : " & resultatstr)
        Finally
            If Not rs Is Nothing Then rs.Close()
            db.Close()
        End Try

        TraitementDossierFMie = False

    End Function

    ''' <summary>
    ''' Unpacks the CAB into a fresh TempDossiersXML folder under the application folder, opens the
    ''' data database, resolves the relation ini, imports the first XML found while logging to
    ''' "&lt;name&gt;_IMPORT.log" beside the CAB, and then deletes the work folder.
    ''' </summary>
    Public Sub SynchronisationDossierFMie(ByRef fic As String)

        Dim nomric As String
        Dim chemin As String = ""
        Dim nomfic As String = ""
        Dim extension As String = ""
        Dim res_Renamed As String
        Dim imp(100) As ModSynPat.T_objets
        Dim iniimp(100) As ModSynPat.T_iniImp
        Dim inicat(100) As ModSynPat.T_iniCat
        Dim LenRet As Integer
        Dim BufStr As New VB6.FixedLengthString(255)
        Cursor.Current = Cursors.WaitCursor
        otlb.DecomposerChemin(fic, chemin, nomfic, extension)

        ' créer un répertoire de travail
        ' repertoire de la DMP
        Dim cheminDMP As String
        cheminDMP = My.Application.Info.DirectoryPath
        ' Both checks keep a trailing backslash so the folder and the "*.xml" pattern below join
        ' correctly.
        If VB.Right(cheminDMP, 1) <> "\" Then
            cheminDMP = cheminDMP & "\"
        End If
        cheminDMP = cheminDMP & "TempDossiersXML"
        If VB.Right(cheminDMP, 1) <> "\" Then
            cheminDMP = cheminDMP & "\"
        End If
        ' Clearing and recreating the folder keeps files from an earlier dossier out of this
        ' import.
        otlb.SuppressionDossier(cheminDMP)
        If Dir(cheminDMP, FileAttribute.Directory) = "" Then
            MkDir(cheminDMP)
        End If

        ' décompactage dans le dossier
        Call KillOldFiles(fic, True, False, False)
        CabExtraire(fic, cheminDMP)

        ' lecture du fichier ixranix.ini
        ' PathMdb : lecture path
        LenRet = GetPrivateProfileString("path", "mdb", "c:\ixranix\bd\ixranix.mdb", BufStr.Value, 255, ixranixini)

        ' connexion BDSQL Serveur ou Access
        Dim db_DONNEE As DAO.Database
        ' A non-zero UseSQL in Filenameini switches to the connect string, up to 2048 characters,
        ' instead of the mdb path.
        If GetPrivateProfileint("path", "UseSQL", 0, Filenameini) <> 0 Then
            Dim BufSql As New VB6.FixedLengthString(2048)
            LenRet = GetPrivateProfileString("path", "connectmdb", "", BufSql.Value, 2048, Filenameini)
            db_DONNEE = openDatabaseMdbOuSql(VB.Left(BufSql.Value, LenRet), False, False)
        Else
            db_DONNEE = UpgradeSupport.DAODBEngine_definst.OpenDatabase(VB.Left(BufStr.Value, LenRet))
        End If


        ' fichier *.ric : récupère le fichier de relation
        LenRet = GetPrivateProfileString("ImportExport", "fichierini", "", BufStr.Value, 255, ixranixini)
        ' An empty fichierini key falls back to FMie.ini in the application folder.
        If LenRet = 0 Then
            nomric = My.Application.Info.DirectoryPath & "\FMie.ini"
        Else
            nomric = VB.Left(BufStr.Value, LenRet)
        End If

        ' le fichier de log
        Try
        ' chemin and nomfic still come from the CAB path here; nomfic is reused below for the XML
        ' name.
        FileOpen(17, chemin & nomfic & "_IMPORT.log", OpenMode.Append)

        Dim NumFou As Short
        ' The open log file number is passed to the import so it can write to the same log.
        NumFou = 17

        ' Dir returns only the first match, so at most one XML is imported; without one, nothing
        ' is imported but the log is still opened and closed.
        nomfic = Dir(cheminDMP & "*.xml")
        If Len(nomfic) > 0 Then
            ' import
            res_Renamed = cheminDMP & nomfic
            Call ModSynPat.ImporterPatient(db_DONNEE, db_DONNEE, res_Renamed, iniimp, inicat, nomric, ixranixini, NumFou, False)
        End If
        Finally
            FileClose(17)
            If Not db_DONNEE Is Nothing Then db_DONNEE.Close()
        End Try

        ' nettoie le dossier de travail
        Call otlb.SuppressionDossier(cheminDMP)

        ' The work folder is removed and the cursor reset only when the Try block completes
        ' without an exception.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

End Module
