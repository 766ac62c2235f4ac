Option Strict Off
Option Explicit On

Partial Friend Class frmSauvegarde

    'robocopy est disponible sur ce poste
    Function UtiliserRobocopy() As Boolean
        UtiliserRobocopy = cheminrobocopy() <> ""
    End Function

    'sauvegarde sans compression : robocopy copie chaque élément de la liste [options] backuplist
    'dans le dossier de sauvegarde [options] backupfile
    Sub backuprobocopy(ByVal overrideBackupFilePath As String)
        Dim vdestination As String
        Dim vliste As String
        Dim vrapport As String = ""
        Dim verreur As Boolean = False

        If overrideBackupFilePath.Length > 0 Then
            vdestination = overrideBackupFilePath
        Else
            vdestination = lireoption("backupfile", 255)
        End If
        vliste = lireoption("backuplist", 4096)
        If GetPrivateProfileint("options", "logbackup", 0, Filenameini) = 1 Then
            MsgBox("Démarrage backuprobocopy : sélection : " & vliste & " destination : " & vdestination)
        End If
        If vdestination = "" Then
            finsauvegarde("Aucun dossier de sauvegarde n'est défini (backupfile).")
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        For Each vsource As String In elementsliste(vliste)
            Dim vsep As Integer = dernierseparateur(vsource)
            Dim varguments As String
            If IO.Directory.Exists(vsource) Then
                'un dossier : copié avec ses sous-dossiers sous son nom dans la destination
                varguments = """" & vsource & """ """ & vdestination & "\" & Mid(vsource, vsep + 1) & """ /E"
            ElseIf IO.File.Exists(vsource) Then
                'un fichier : copié depuis son dossier
                varguments = """" & Microsoft.VisualBasic.Left(vsource, vsep - 1) & """ """ & vdestination & """ """ & Mid(vsource, vsep + 1) & """"
            Else
                vrapport = vrapport & "Introuvable : " & vsource & vbCrLf
                Continue For
            End If
            Dim p As New Process()
            p.StartInfo.FileName = cheminrobocopy()
            p.StartInfo.Arguments = varguments
            p.StartInfo.UseShellExecute = False
            p.StartInfo.CreateNoWindow = True
            p.Start()
            p.WaitForExit()
            'robocopy : 8 et plus signalent des fichiers non copiés
            If p.ExitCode >= 8 Then
                verreur = True
                vrapport = vrapport & "Erreur de copie : " & vsource & vbCrLf
            End If
        Next
        System.Windows.Forms.Cursor.Current = Cursors.Default

        If verreur Then
            finsauvegarde("ATTENTION : erreur pendant la sauvegarde vers " & vdestination & vbCrLf & vrapport)
        Else
            finsauvegarde("Sauvegarde terminée dans " & vdestination & vbCrLf & vrapport)
        End If
    End Sub

    'sauvegarde compressée : les éléments de [options] compressionbackuplist dans le fichier zip
    '[options] compressionbackupfile, par le shell de Windows
    Sub backupzip(ByVal overrideBackupFilePath As String)
        Dim vfichierzip As String
        Dim vliste As String

        If overrideBackupFilePath.Length > 0 Then
            vfichierzip = overrideBackupFilePath
        Else
            vfichierzip = lireoption("compressionbackupfile", 255)
        End If
        vliste = lireoption("compressionbackuplist", 4096)
        If GetPrivateProfileint("options", "logbackup", 0, Filenameini) = 1 Then
            MsgBox("Démarrage backupzip : sélection : " & vliste & " fichier résultat : " & vfichierzip)
        End If
        If vfichierzip = "" Then
            finsauvegarde("Aucun fichier de sauvegarde n'est défini (compressionbackupfile).")
            Exit Sub
        End If

        finsauvegarde(creerarchive(vfichierzip, elementsliste(vliste)))
    End Sub

    'compression des fichiers [options] compressionbackupfile1 à 99 dans le fichier compressionbackupfile
    Sub compression()
        Dim vliste As New List(Of String)
        Dim vcursor As Integer
        Dim v As String
        For vcursor = 1 To 99
            v = lireoption("compressionbackupfile" & vcursor, 255)
            If v = "" Then Exit For
            vliste.Add(v)
        Next
        v = lireoption("compressionbackupfile", 255)
        If v = "" Then v = "c:\savtc.cab"
        creerarchive(v, vliste)
    End Sub

    'crée le fichier zip avec les fichiers et dossiers donnés ; rend le compte rendu à afficher
    Private Function creerarchive(ByVal vfichierzip As String, ByVal vliste As List(Of String)) As String
        Dim nbfic As Integer = 0
        Dim vrapport As String = ""
        Dim verreur As Boolean = False

        If dernierseparateur(vfichierzip) > 3 Then
            IO.Directory.CreateDirectory(Microsoft.VisualBasic.Left(vfichierzip, dernierseparateur(vfichierzip) - 1))
        End If
        CreerZIPVide(vfichierzip)
        fichierzipencours = vfichierzip
        For Each vsource As String In vliste
            If Not IO.Directory.Exists(vsource) And Not IO.File.Exists(vsource) Then
                vrapport = vrapport & "Introuvable : " & vsource & vbCrLf
                Continue For
            End If
            If Not AjouterauZIP(vfichierzip, vsource, nbfic, True) Then
                verreur = True
                vrapport = vrapport & "Erreur de compression : " & vsource & vbCrLf
            End If
        Next
        fichierzipencours = ""
        System.Windows.Forms.Cursor.Current = Cursors.Default

        If verreur Then
            Return "ATTENTION : erreur pendant la sauvegarde dans " & vfichierzip & vbCrLf & vrapport
        End If
        Return "Sauvegarde terminée dans " & vfichierzip & vbCrLf & vrapport
    End Function

    'fin de la sauvegarde : le compte rendu reste affiché 10 secondes
    Private Sub finsauvegarde(ByVal vmessage As String)
        Dim f As New frmEnd()
        f.lblText.Text = vmessage
        f.ShowDialog()
    End Sub

    'une ligne en Unicode dans le fichier de sélection ouvert en 1 (ntbackup lit ce format)
    Sub printunicode(ByVal vligne As String)
        If LOF(1) = 0 Then
            FilePut(1, New Byte() {&HFF, &HFE})
        End If
        FilePut(1, System.Text.Encoding.Unicode.GetBytes(vligne & vbCrLf))
    End Sub

End Class
