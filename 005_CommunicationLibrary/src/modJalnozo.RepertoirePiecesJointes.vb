' Collects incoming HPRIM files and their attachments, hands each one to
' TraitementFichierParExtension or TraitementPieceJointeHPRIM, and then deletes, files or moves it
' depending on the result. ReceptionWanadooSante fetches files through the FISIMAIL_HPRIM_WANADOO
' calls and then scans the temporary folder. AnalyseRepertoire does the same scan on the
' configured reception folder. Attachments are paired with a companion ".id" INI file that holds
' message and file metadata. Every file list is a 1-based array grown one slot at a time with
' ReDim Preserve, so index 0 is never used.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices.declare32
Imports Teleservices.Vitale_declaration
Imports Teleservices.UpgradeSupport
Imports CommunicationLibrary.Outils
Imports CommunicationLibrary.FISImail

Partial Public Module modJalnozo
#Region "Variables publiques, constantes, types et API Windows"


#End Region
    Public Sub ReceptionWanadooSante()
        Dim fic As String
        Dim listetraite() As String
        Dim listedest() As String
        Dim dossierentree As String
        Dim fs As VB6.FixedLengthString
        fs = New VB6.FixedLengthString(255)
        Dim nb_fichiers As Integer
        Dim retour As Integer

        Log("Démarrage de la réception HPRIM-Net (Wanadoo Santé)")
        ' The timestamp is taken when reception starts, so it is recorded even if the sub exits
        ' early on a bad configuration.
        dernierereception = Now


        nb_fichiers = 0
        Dim nb_fictraites As Integer
        nb_fictraites = 0

        ' GetPrivateProfileString returns the number of characters copied into the 255-character
        ' buffer, so 0 means the key is missing or empty.
        retour = GetPrivateProfileString("HPRIM_Wanadoo", "TempDir", "", fs.Value, 255, "FISImail.ini") ' dossier de réception
        If retour = 0 Then
            MsgBox("Mauvais dossier de réception : vérifiez votre configuration", MsgBoxStyle.Critical, "Module de communication IxraNix")
            Exit Sub
        End If

        ' Keeps only the copied characters and drops the padding of the fixed-length buffer.
        dossierentree = Left$(fs.Value, retour)

        ' The network session runs only when the baltest option is 0. Otherwise only files already
        ' in the folder are processed.
        If GetPrivateProfileint("options", "baltest", 0, Filenameini) = 0 Then
            ' HPRIM-NET (Wanadoo Santé)   Nouveauté septembre 2009
            retour = FISIMAIL_HPRIM_WANADOOinit()
            If retour = 0 Then

                ' Logout is called only after a successful login, while close is called whenever
                ' init succeeded.
                retour = FISIMAIL_HPRIM_WANADOOlogin()
                If retour = 0 Then
                    retour = FISIMAIL_HPRIM_WANADOOrecevoir()
                    retour = FISIMAIL_HPRIM_WANADOOlogout()
                End If
                retour = FISIMAIL_HPRIM_WANADOOclose()

            End If
            ' Fin de la nouveauté
        End If

        ' Dir returns bare file names, so the folder is prepended when each name is stored.
        fic = Dir(dossierentree & "DALNERIA_HPRIM_" & "*.*")

        Do While Len(fic) <> 0
            nb_fichiers = nb_fichiers + 1
            ReDim Preserve listedest(nb_fichiers)
            listedest(nb_fichiers) = dossierentree & fic

            fic = Dir()
        Loop

        Dim i As Short

        Dim ret As Integer

        ' A file is queued for deletion only when TraitementFichierParExtension returns non-zero.
        ' Files it returns 0 for stay in the folder.
        For i = 1 To nb_fichiers
            ret = TraitementFichierParExtension(listedest(i))
            If ret <> 0 Then
                nb_fictraites = nb_fictraites + 1
                ReDim Preserve listetraite(nb_fictraites)
                listetraite(nb_fictraites) = listedest(i)
            End If
        Next

        ' Deletion runs as a separate pass, after every file has been handled.
        For i = 1 To nb_fictraites
            Kill(listetraite(i))
        Next

        Log("Fin de la réception HPRIM-Net")

    End Sub

    Public Sub AnalyseRepertoire()
        Dim rep As String
        Dim fichier As String
        Dim ret As Integer
        Dim i As Integer

        dernieranalyserep = Now
        ' The counters and the module-level arrays they size are reset on each run.
        nb_fichiers_a_traiter = 0
        nb_fichiers_a_supprimer = 0

        rep = LireParametreJalnozo("general", "rep") ' rep est le chemin du dossier de réception des fichiers HPRIM

        ' Only a one-character value counts as undefined here. An empty string passes this check
        ' and is caught by the directory test below.
        If Len(Trim(rep)) = 1 Then 'dossier de rép non défini
            Log("Analyse du dossier impossible : dossier non défini")
            Exit Sub
        End If

        ' With the Directory attribute, Dir returns an empty string when the folder does not
        ' exist.
        If Dir(rep, FileAttribute.Directory) = "" Then
            Log("Analyse du dossier " & rep & " impossible : dossier non trouvé")
            Exit Sub
        End If

        Log("Démarrage de l'analyse du dossier " & rep)

        ' The trailing backslash lets file names be appended directly to build paths.
        If Right(rep, 1) <> "\" Then
            rep = rep & "\"
        End If

        fichier = Dir(rep & "*.*")
        Do While Len(fichier) <> 0
            nb_fichiers_a_traiter = nb_fichiers_a_traiter + 1
            ReDim Preserve fichiers_a_traiter(nb_fichiers_a_traiter)
            fichiers_a_traiter(nb_fichiers_a_traiter) = rep & fichier
            fichier = Dir()
        Loop

        Dim fichoriginemodif As String

        If nb_fichiers_a_traiter > 0 Then
            i = 1
            Do

                fichoriginemodif = fichiers_a_traiter(i)
                ' A non-zero result means the file was handled. It is recorded in
                ' fichiers_a_supprimer and deleted at once, and a failed delete only shows a
                ' message box.
                ret = TraitementFichierParExtension(fichoriginemodif)
                If ret <> 0 Then
                    nb_fichiers_a_supprimer = nb_fichiers_a_supprimer + 1
                    ReDim Preserve fichiers_a_supprimer(nb_fichiers_a_supprimer)
                    fichiers_a_supprimer(nb_fichiers_a_supprimer) = fichiers_a_traiter(i)
                    Try
                        Kill(fichiers_a_traiter(i))
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try

                Else
                    ' The hprimrejets folder under the application directory is created on first
                    ' use.
                    If Dir(My.Application.Info.DirectoryPath & "\hprimrejets", FileAttribute.Directory) = "" Then
                        MkDir(My.Application.Info.DirectoryPath & "\hprimrejets")
                    End If
                    ' Dir with a full path returns just the file name, which becomes the suffix of
                    ' the new name after a 14-digit day-month-year-hour-minute-second stamp.
                    If Dir(fichoriginemodif, FileAttribute.Normal) <> "" Then
                        Log("     Fichier " & fichoriginemodif & " renommé en " + My.Application.Info.DirectoryPath & "\hprimrejets\" & VB6.Format(Now, "ddmmyyyyhhnnss") & Dir(fichoriginemodif, FileAttribute.Normal))
                        Rename(fichoriginemodif, My.Application.Info.DirectoryPath & "\hprimrejets\" & VB6.Format(Now, "ddmmyyyyhhnnss") & Dir(fichoriginemodif, FileAttribute.Normal))
                    End If
                End If
                i = i + 1
            Loop Until i > nb_fichiers_a_traiter
        End If

        Log("Fin de l'analyse du dossier")

    End Sub

    ''' <summary>
    ''' Writes a fixed default header line, then copies the source file after it. Both files use the
    ''' fixed file numbers 69 and 70, which must not already be open.
    ''' </summary>
    Public Sub AjouterEnteteHPRIMparDefaut(ByVal fic_origine As Object, ByVal fic_destination As Object)

        Try
            FileOpen(69, fic_origine, OpenMode.Binary)
            FileOpen(70, fic_destination, OpenMode.Output)
            Print(70, "LABOFISI                                CABFISI                                 DALNERIA                                    0000                                                                                                                                    ")
            Dim ligne As String
            Do Until EOF(69)
                ' Reads in chunks of at most 10 characters. The Min with the bytes left keeps the
                ' last read inside the file; a 25-byte file is read as 10, 10 and 5.
                ligne = InputString(69, CInt(Math.Min(10L, LOF(69) - Seek(69) + 1)))
                Print(70, ligne)
            Loop
        Finally
            FileClose(70)
            FileClose(69)
        End Try
    End Sub

    ''' <summary>
    ''' Handles an attachment that has no HPRIM report. Its metadata comes from the INI file named
    ''' fic &amp; ".id".
    ''' </summary>
    Public Sub TraitementPieceJointeHorsHPRIM(ByVal fic) ' @fic : pièce jointe, sans métadonnées

        On Error GoTo err

        ' Comparing the last three characters in upper case skips the metadata file itself,
        ' whatever its case.
        If UCase(Right$(fic, 3)) = ".ID" Then
            Exit Sub 'on est dans un .id : ne surtout pas traiter
        End If

        Log("     Traitement du fichier : " & fic)

        Dim lmetadata As VB6.FixedLengthString
        lmetadata = New VB6.FixedLengthString(255)

        Dim fichidentite As String
        fichidentite = fic & ".id"
        Dim lg As Integer

        Dim sujet As String
        Dim emetteur As String
        Dim dest As String
        Dim desc_type As String
        Dim desc_description As String

        ' Missing keys give a length of 0 and therefore an empty string, so absent metadata just
        ' leaves the matching column unset.
        lg = GetPrivateProfileString("Message", "sujet", "", lmetadata.Value, 255, fichidentite)
        sujet = Left$(lmetadata.Value, lg)
        lg = GetPrivateProfileString("Message", "from", "", lmetadata.Value, 255, fichidentite)
        emetteur = Left$(lmetadata.Value, lg)
        lg = GetPrivateProfileString("Message", "to", "", lmetadata.Value, 255, fichidentite)
        dest = Left$(lmetadata.Value, lg)
        lg = GetPrivateProfileString("Fichier", "type", "", lmetadata.Value, 255, fichidentite)
        desc_type = Left$(lmetadata.Value, lg)
        lg = GetPrivateProfileString("Fichier", "description", "", lmetadata.Value, 255, fichidentite)
        desc_description = Left$(lmetadata.Value, lg)

        Dim db As DAO.Database
        Dim rs As DAO.Recordset
        Dim ficmodif As String

        db = DAODBEngine_definst.OpenDatabase(cheminbase)
        rs = db.OpenRecordset("select * from historique")
        rs.AddNew()
        rs.Fields("date").Value = Today
        rs.Fields("heure").Value = TimeOfDay
        rs.Fields("Statut").Value = "Patient non spécifié"
        ' The row is saved with patient 0 and the status "Patient non spécifié", meaning no
        ' patient is linked.
        rs.Fields("etat").Value = 2
        rs.Fields("dansfm").Value = False
        rs.Fields("patient").Value = 0
        rs.Fields("Type").Value = "Fichier IxraNix"
        If Len(sujet) > 0 Then
            ' Each text column is cut to 100 characters.
            rs.Fields("sujetmessage").Value = Left(sujet, 100)
        End If
        If Len(desc_type) > 0 Then
            rs.Fields("contenttype").Value = Left(desc_type, 100)
        End If
        If Len(desc_description) > 0 Then
            rs.Fields("contentdescription").Value = Left(desc_description, 100)
        End If
        If Len(emetteur) > 0 Then
            rs.Fields("emetteur").Value = Left(emetteur, 100)
        End If
        If Len(dest) > 0 Then
            rs.Fields("ldest").Value = Left(dest, 100)
        End If


        ' The copy is named from the numero of the new record, read before Update, padded to six
        ' digits. For example, numero 42 and a file ending "pdf" give repertoiretemp &
        ' "FH000042.pdf". Only the last three characters of the name are kept as the extension.
        ficmodif = repertoiretemp & "FH" & VB6.Format(rs.Fields("numero").Value, "000000") & "." & Right$(fic, 3)
        FileCopy(fic, ficmodif)
        ' The original and its .id file are deleted before the record is saved, so an error in
        ' Update leaves only the copy in repertoiretemp.
        Kill(fic)
        If Dir(fichidentite, FileAttribute.Normal) <> "" Then
            Kill(fichidentite)

        End If
        rs.Fields("fichier").Value = ficmodif
        rs.Update()
        rs.Close()
        rs = Nothing
        db.Close()
        db = Nothing

        Log("          Type de fichier : Fichier IxraNix")
        Log("          Fichier : " & ficmodif)
        Log("          Résultat : Patient non spécifié")

        Exit Sub
' On any error the result is logged and whichever of the recordset and database were opened are
' closed.
err:    Log("          Résultat : ERREUR " & Err.Number & "(" & ErrorToString() & ")")
        If Not rs Is Nothing Then rs.Close()
        If Not db Is Nothing Then db.Close()

    End Sub

    ''' <summary>
    ''' Finds every attachment belonging to the HPRIM file fic_hprim, reads each one's .id metadata,
    ''' and passes it to TraitementPieceJointeHPRIM with the given databases, patient and
    ''' integration flag.
    ''' </summary>
    Public Sub TraitementToutesPiecesJointesHPRIM(ByVal fic_hprim As Object, ByVal dbixranix As DAO.Database, ByVal dbkermed As DAO.Database, ByVal integrerdansfm As Boolean, ByVal identpatient As Integer)
        ' Retrouver tous les .id d'un fichier HPRIM donné
        ' Fichier Hprim + .id -> pjointe
        ' Traiter ces pièces jointes
        ' Remettre le fichier .id en place (sinon, on ne saura pas le traiter)

        If Len(fic_hprim) = 0 Then
            Exit Sub
        End If

        Dim fichiers() As String
        Dim nb_fic As Integer
        Dim fic_cherche As String
        Dim pointeur As Integer
        Dim rep_hprim As String
        Dim fic As String
        Dim lg As Integer
        Dim retour As Boolean
        Dim nb_fic_rejete As Integer
        Dim fic_rejete() As String
        Dim i As Short
        Dim metadata As VB6.FixedLengthString
        metadata = New VB6.FixedLengthString(255)

        Dim sujet As String
        Dim emetteur As String
        Dim dest As String
        Dim desc_type As String
        Dim desc_description As String
        Dim retour_message As String

        ' Builds the wildcard for the attachments. For "C:\r\DALNERIA_HPRIM_X12345.hpr" the last
        ' 10 characters are dropped and the first 5 of the last 9 are added back, giving
        ' "C:\r\DALNERIA_HPRIM_12345_*.*".
        fic_cherche = Left(fic_hprim, Len(fic_hprim) - 10) & Left(Right(fic_hprim, 9), 5) & "_*.*"

        ' The folder is everything before "DALNERIA_HPRIM_". A name without that marker is
        ' ignored.
        pointeur = InStr(CStr(fic_hprim), "DALNERIA_HPRIM_")

        If pointeur = 0 Then
            Exit Sub
        Else
            rep_hprim = Left(fic_hprim, pointeur - 1)
        End If

        Log("     Analyse des pièces jointes")

        fic = Dir(fic_cherche)

        Do While Len(fic) <> 0
            ' The test is case-sensitive, so only lower-case ".id" files are left out of the list.
            If Right(fic, 3) <> ".id" Then
                nb_fic = nb_fic + 1
                ReDim Preserve fichiers(nb_fic)
                fichiers(nb_fic) = rep_hprim & fic
            End If
            fic = Dir()
        Loop

        For i = 1 To nb_fic
            Log("          Pièce jointe : " & fichiers(i))

            lg = GetPrivateProfileString("Message", "sujet", "", metadata.Value, 255, fichiers(i) & ".id")
            sujet = Left$(metadata.Value, lg)
            lg = GetPrivateProfileString("Message", "from", "", metadata.Value, 255, fichiers(i) & ".id")
            emetteur = Left$(metadata.Value, lg)
            lg = GetPrivateProfileString("Message", "to", "", metadata.Value, 255, fichiers(i) & ".id")
            dest = Left$(metadata.Value, lg)
            lg = GetPrivateProfileString("Fichier", "type", "", metadata.Value, 255, fichiers(i) & ".id")
            desc_type = Left$(metadata.Value, lg)
            lg = GetPrivateProfileString("Fichier", "description", "", metadata.Value, 255, fichiers(i) & ".id")
            desc_description = Left$(metadata.Value, lg)

            ' Each call gets a fresh read of the .id metadata. retour_message is passed in but not
            ' read afterwards.
            retour = TraitementPieceJointeHPRIM(fichiers(i), dbixranix, dbkermed, integrerdansfm, identpatient, sujet, emetteur, dest, desc_type, desc_description, True, retour_message, 0, 0, False)

            ' On True, both the attachment and its .id file are queued, so each accepted file adds
            ' two entries to the deletion list.
            If retour = True Then 'fichier rejeté
                nb_fic_rejete = nb_fic_rejete + 1
                ReDim Preserve fic_rejete(nb_fic_rejete)
                fic_rejete(nb_fic_rejete) = fichiers(i)
                nb_fic_rejete = nb_fic_rejete + 1
                ReDim Preserve fic_rejete(nb_fic_rejete)
                fic_rejete(nb_fic_rejete) = fichiers(i) & ".id"
            End If
        Next

        For i = 1 To nb_fic_rejete
            Kill(fic_rejete(i))
        Next

        Log("     Fin de l'analyse des pièces jointes")

    End Sub
End Module
