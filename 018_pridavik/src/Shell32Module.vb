Module Shell32Module

    Public Sub CreerZIP(sFichierZip As Object, sFichierOuDossier As Object, ByRef bAttendreFinCompression As Boolean)
        'FCT02
        Dim oShell As Object
        Dim oFolder As Object

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Ouvrir un fichier pour l'écriture
        FileOpen(1, sFichierZip, OpenMode.Output)
        ' Enregistrer seulement l'en-tête
        PrintLine(1, Chr(80) & Chr(75) & Chr(5) & Chr(6) & New String(Chr(0), 18))
        ' Fermer le fichier
        FileClose(1)

        oShell = CreateObject("Shell.Application")
        oFolder = oShell.Namespace(sFichierZip)
        ' Appel de la fonction
        oFolder.CopyHere(sFichierOuDossier)

        If bAttendreFinCompression = True Then
            ' This waits with no time limit until the archive lists at least one item.
            Do Until oFolder.items.Count >= 1
                Application.DoEvents()
            Loop
        End If
    End Sub

    Public Sub CreerZIPVide(sFichierZip)
        ' Ouvrir un fichier pour l'écriture
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' File number 1 must not already be open. Output mode empties the file first, because the
        ' Binary open below keeps any older, longer content.
        FileOpen(1, sFichierZip, OpenMode.Output)

        ' Fermer le fichier
        FileClose(1)
        FileOpen(1, sFichierZip, OpenMode.Binary, OpenAccess.Write)
        Dim s As New Compatibility.VB6.FixedLengthString(22)
        ' 4 signature bytes plus 18 zeros make the 22 bytes of an empty archive, the same length
        ' as the fixed string.
        s.Value = Chr(80) & Chr(75) & Chr(5) & Chr(6) & New String(Chr(0), 18)
        ' Enregistrer seulement l'en-tête
        FilePut(1, s.Value, 1)
        ' Fermer le fichier
        FileClose(1)
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Public Function AjouterauZIP(ByVal sFichierZip As String, sFichierOuDossier As Object, ByRef nbfic As Integer, ByRef bAttendreFinCompression As Boolean) As Boolean
        'FCT03

        '------------------------------------------------------Objets------------------------------------------------------
        Dim oShellApp As Object = Nothing
        Dim oFolderApp As Object = Nothing
        Dim oZipItem As Object = Nothing        'UPG: L'erreur 438 peut se produire durant l'exécution avec les propriétés ou méthodes de Object dans le cas où le programme n'a pas été compilé.

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Créer un nouvel objet Shell.Application
        oShellApp = CreateObject("Shell.Application")
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Ouvrir le fichier ZIP
        oFolderApp = oShellApp.Namespace(sFichierZip)

        If oFolderApp Is Nothing Then
            AjouterauZIP = False
            Return AjouterauZIP
        End If

        Dim att1 As Integer
        Dim attendctrlcopie As Integer
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' This value is a number of DoEvents passes, not milliseconds. It defaults to 5000 when
        ' the key is missing, and zero or less skips the wait.
        attendctrlcopie = GetPrivateProfileint("options", "delaiattente", 5000, Filenameini)
        'attente
        For att1 = 1 To attendctrlcopie

            System.Windows.Forms.Application.DoEvents()

        Next
        ' att1 is reset here so that it counts only the polls made while no copy is running. After
        ' 101 such polls the function returns False.
        att1 = 0
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' The value 4112 is 16, which answers yes to every prompt, combined with 4096, which works
        ' only in the local directory.
        oFolderApp.CopyHere(sFichierOuDossier, 16 Or 4096)
        ' The caller passes the number of items already in the archive. For example, with 2 items
        ' already there, nbfic becomes 3 and the loop below waits for 3.
        nbfic = nbfic + 1

        'attente si les fichiers sont longs à déplacer dans le fichier .Zip
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        attend(GetPrivateProfileint("options", "delaiattentelong", 6000, Filenameini))
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If bAttendreFinCompression = True Then
            'tant que la copie precedente est en cours
            Do While copieencours()
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
            Loop

            Do Until oFolderApp.items.Count >= nbfic
                If copieencours() = False Then
                    att1 = att1 + 1
                    If att1 > 100 Then GoTo erreurtraitement
                End If
                System.Windows.Forms.Application.DoEvents()
            Loop
        End If


        oFolderApp = Nothing
        oShellApp = Nothing
        System.Windows.Forms.Cursor.Current = Cursors.Default
        AjouterauZIP = True
        Exit Function
erreurtraitement:
        AjouterauZIP = False
        On Error Resume Next
        oFolderApp = Nothing
        oShellApp = Nothing
    End Function

    Public Sub CopierFichier(sOrigine, sDestination)
        'FCT04
        Dim oShell As Object
        Dim oDestination As Object

        oShell = CreateObject("Shell.Application")
        oDestination = oShell.Namespace(sDestination)
        oDestination.CopyHere(sOrigine)
    End Sub

End Module
