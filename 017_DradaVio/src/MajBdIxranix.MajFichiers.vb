' Brings an installation's files up to date after a version change by copying them from the "ref"
' subfolder of vardest into the program folder and into the folders held in varpathcdb,
' varpathcertif and varpathmod. Each routine runs a series of "If version < threshold" blocks that
' do not exclude one another, so an older install passes through every later block as well.
' lancemaj_des_fichiers handles executables, reports, the print definition in the Windows folder,
' libraries and tables; lancemaj_des_fichiers_modeles handles document models. Both routines post
' a status message on fcMain first and read the module-level values vardest and version.
Option Compare Text

Partial Module MajBdIxranix


    ''' <summary>
    ''' Copies the program and support files, and can also write to a second drive named in the
    ''' setup ini file. Missing source files are skipped without error. Any copy that does run
    ''' overwrites the destination, except Objsai.mdb.
    ''' </summary>
    Public Sub lancemaj_des_fichiers()

        ' The form is refreshed and the message pump run before and after the label changes, so
        ' the status text is painted before the copies below block the UI thread.
        fcMain.Refresh()
        Application.DoEvents()
        fcMain.Label1.Text = "copie des nouveaux fichiers..."
        Application.DoEvents()
        fcMain.Refresh()

        ' Runs whatever the version is. Dir returns the file name only when the file is found in
        ' ref.
        If Dir(vardest & "ref\ixranix.exe") <> "" Then
            FileCopy(vardest & "ref\ixranix.exe", vardest & "ixranix.exe")
        End If
        ' -------------------------------------------------------------------------------
        If version < 720000 Then
            ' MakePath is called for cro and flash before files are copied into them. The courrier
            ' and bd folders are not created here, so they must already exist for those copies.
            MakePath(vardest & "cro")
            MakePath(vardest & "flash")
            ' Each FileExists guard on the ref source makes a file that is absent from ref a
            ' silent no-op. FileCopy replaces a destination that already exists.
            If FileExists(vardest & "ref\ixranix.set") Then FileCopy(vardest & "ref\ixranix.set", vardest & "ixranix.set")
            If FileExists(vardest & "ref\dessin.exe") Then FileCopy(vardest & "ref\dessin.exe", vardest & "dessin.exe")
            If FileExists(vardest & "ref\bd\dosimp.rpt") Then FileCopy(vardest & "ref\bd\dosimp.rpt", vardest & "bd\dosimp.rpt")

            If FileExists(vardest & "ref\cro\ma000001.rtf") Then FileCopy(vardest & "ref\cro\ma000001.rtf", vardest & "cro\ma000001.rtf")

            If FileExists(vardest & "ref\courrier\na000001.rtf") Then FileCopy(vardest & "ref\courrier\na000001.rtf", vardest & "courrier\na000001.rtf")

            If FileExists(vardest & "ref\flash\fa000001.rtf") Then FileCopy(vardest & "ref\flash\fa000001.rtf", vardest & "flash\fa000001.rtf")
            If FileExists(vardest & "ref\flash\fa000002.rtf") Then FileCopy(vardest & "ref\flash\fa000002.rtf", vardest & "flash\fa000002.rtf")
            If FileExists(vardest & "ref\flash\fa000003.rtf") Then FileCopy(vardest & "ref\flash\fa000003.rtf", vardest & "flash\fa000003.rtf")
            If FileExists(vardest & "ref\flash\fa000004.rtf") Then FileCopy(vardest & "ref\flash\fa000004.rtf", vardest & "flash\fa000004.rtf")
            If FileExists(vardest & "ref\flash\fa000005.rtf") Then FileCopy(vardest & "ref\flash\fa000005.rtf", vardest & "flash\fa000005.rtf")
            If FileExists(vardest & "ref\flash\fa000006.rtf") Then FileCopy(vardest & "ref\flash\fa000006.rtf", vardest & "flash\fa000006.rtf")
            If FileExists(vardest & "ref\flash\fa000007.rtf") Then FileCopy(vardest & "ref\flash\fa000007.rtf", vardest & "flash\fa000007.rtf")
        End If

        If version < 730000 Then
            If FileExists(vardest & "ref\alerte.exe") Then FileCopy(vardest & "ref\alerte.exe", vardest & "alerte.exe")
            If FileExists(vardest & "ref\dessin.exe") Then FileCopy(vardest & "ref\dessin.exe", vardest & "dessin.exe")
            If FileExists(vardest & "ref\fisipad.exe") Then FileCopy(vardest & "ref\fisipad.exe", vardest & "fisipad.exe")
            If FileExists(vardest & "ref\visdata.exe") Then FileCopy(vardest & "ref\visdata.exe", vardest & "visdata.exe")

            If FileExists(vardest & "ref\modele\adliste.rtf") Then FileCopy(vardest & "ref\modele\adliste.rtf", vardest & "modele\adliste.rtf")
            If FileExists(vardest & "ref\modele\modliste.rtf") Then FileCopy(vardest & "ref\modele\modliste.rtf", vardest & "modele\modliste.rtf")

            If FileExists(vardest & "ref\rmo.hlp") Then FileCopy(vardest & "ref\rmo.hlp", vardest & "rmo.hlp")

            If FileExists(vardest & "ref\bd\acte.rpt") Then FileCopy(vardest & "ref\bd\acte.rpt", vardest & "bd\acte.rpt")
            If FileExists(vardest & "ref\bd\actesn.rpt") Then FileCopy(vardest & "ref\bd\actesn.rpt", vardest & "bd\actesn.rpt")

            If FileExists(vardest & "ref\alerte.exe") Then FileCopy(vardest & "ref\alerte.exe", vardest & "alerte.exe")
            If FileExists(vardest & "ref\dessin.exe") Then FileCopy(vardest & "ref\dessin.exe", vardest & "dessin.exe")
            If FileExists(vardest & "ref\fisipad.exe") Then FileCopy(vardest & "ref\fisipad.exe", vardest & "fisipad.exe")

            If FileExists(vardest & "ref\bd\acte.rpt") Then FileCopy(vardest & "ref\bd\acte.rpt", vardest & "bd\acte.rpt")
            If FileExists(vardest & "ref\bd\actesn.rpt") Then FileCopy(vardest & "ref\bd\actesn.rpt", vardest & "bd\actesn.rpt")
        End If


        If version < 740000 Then
            If FileExists(vardest & "ref\alerte.exe") Then FileCopy(vardest & "ref\alerte.exe", vardest & "alerte.exe")
            If FileExists(vardest & "ref\dessin.exe") Then FileCopy(vardest & "ref\dessin.exe", vardest & "dessin.exe")
            If FileExists(vardest & "ref\fisipad.exe") Then FileCopy(vardest & "ref\fisipad.exe", vardest & "fisipad.exe")

            ' From this threshold on, the two reports go to varpathcdb instead of vardest\bd. An
            ' install below 730000 therefore receives them in both places.
            If FileExists(vardest & "ref\bd\acte.rpt") Then FileCopy(vardest & "ref\bd\acte.rpt", varpathcdb & "acte.rpt")
            If FileExists(vardest & "ref\bd\actesn.rpt") Then FileCopy(vardest & "ref\bd\actesn.rpt", varpathcdb & "actesn.rpt")

            If FileExists(vardest & "ref\objinfo.exe") Then FileCopy(vardest & "ref\objinfo.exe", vardest & "objinfo.exe")
            If FileExists(vardest & "ref\FISIeco.exe") Then FileCopy(vardest & "ref\FISIeco.exe", vardest & "FISIeco.exe")

            If FileExists(vardest & "ref\icones.exe") Then FileCopy(vardest & "ref\icones.exe", vardest & "icones.exe")
            If FileExists(vardest & "ref\certif.ico") Then FileCopy(vardest & "ref\certif.ico", vardest & "certif.ico")
            If FileExists(vardest & "ref\Cro.ico") Then FileCopy(vardest & "ref\Cro.ico", vardest & "Cro.ico")
            If FileExists(vardest & "ref\Corres.ico") Then FileCopy(vardest & "ref\Corres.ico", vardest & "Corres.ico")
            If FileExists(vardest & "ref\Courrier.ico") Then FileCopy(vardest & "ref\Courrier.ico", vardest & "Courrier.ico")
        End If

        If version < 760000 Then
            ' Only acts when the new print definition is present in ref. The target is the Windows
            ' folder, not vardest.
            If FileExists(vardest & "ref\fisisoi2.ini") Then
                Dim reponse
                ' Defaults to Yes, so when no fisisoi2.ini exists yet in the Windows folder, the
                ' copy below runs without asking.
                reponse = MsgBoxResult.Yes
                Dim repw As String
                repw = GetWindowsDir()
                ' Adds a trailing backslash if it is missing, so the file names can be appended
                ' directly.
                If Right(repw, 1) <> "\" Then
                    repw = repw & "\"
                End If
                If FileExists(repw & "fisisoi2.ini") Then
                    ' The user is only asked when a definition already exists. No leaves the
                    ' current file untouched. Yes first saves it as fisisoi2.old, replacing any
                    ' earlier backup, and then overwrites it.
                    reponse = MsgBox("Définition de l'impression des nouvelles feuilles de soins déjà présente." & vbLf & vbCr & vbLf & vbCr & "Voulez-vous faire la mise à jour avec la version présente sur ce CDROM ?", MsgBoxStyle.YesNo, "Définition d'impression des FSE  - (" & LCase(repw) & "fisisoi2.ini)")
                    If reponse = MsgBoxResult.Yes Then
                        FileCopy(repw & "fisisoi2.ini", repw & "fisisoi2.old")
                    End If
                End If
                If reponse = MsgBoxResult.Yes Then
                    FileCopy(vardest & "ref\fisisoi2.ini", repw & "fisisoi2.ini")
                End If
            End If
        End If
        ' This threshold copies nothing, but it still bounds the version ranges handled by the
        ' blocks before it.
        If version < 770000 Then
            'rien de particulier
        End If

        If version < 7120000 Then
            If FileExists(vardest & "ref\Fcerfa.exe") Then FileCopy(vardest & "ref\Fcerfa.exe", vardest & "Fcerfa.exe")
            ' Certificate forms and their PDFs go to varpathcertif rather than under vardest.
            If FileExists(vardest & "ref\certif\S3108_01.fce") Then FileCopy(vardest & "ref\certif\S3108_01.fce", varpathcertif & "S3108_01.fce")
            If FileExists(vardest & "ref\certif\S6905_01.fce") Then FileCopy(vardest & "ref\certif\S6905_01.fce", varpathcertif & "S6905_01.fce")
            If FileExists(vardest & "ref\certif\S649_01.fce") Then FileCopy(vardest & "ref\certif\S649_01.fce", varpathcertif & "S649_01.fce")
            If FileExists(vardest & "ref\certif\S6911_01.fce") Then FileCopy(vardest & "ref\certif\S6911_01.fce", varpathcertif & "S6911_01.fce")
            If FileExists(vardest & "ref\certif\S3108_01.pdf") Then FileCopy(vardest & "ref\certif\S3108_01.pdf", varpathcertif & "S3108_01.pdf")
            If FileExists(vardest & "ref\certif\S6905_01.pdf") Then FileCopy(vardest & "ref\certif\S6905_01.pdf", varpathcertif & "S6905_01.pdf")
            If FileExists(vardest & "ref\certif\S649_01.pdf") Then FileCopy(vardest & "ref\certif\S649_01.pdf", varpathcertif & "S649_01.pdf")
            If FileExists(vardest & "ref\certif\S6911_01.pdf") Then FileCopy(vardest & "ref\certif\S6911_01.pdf", varpathcertif & "S6911_01.pdf")
            If FileExists(vardest & "ref\FisiEd.exe") Then FileCopy(vardest & "ref\FisiEd.exe", vardest & "FisiEd.exe")
            If FileExists(vardest & "ref\objinfo.exe") Then FileCopy(vardest & "ref\objinfo.exe", vardest & "objinfo.exe")
        End If
        If version < 9030000 Then
            ' The tables folder is created before repfilescopy fills it from ref\tables.
            MakePath(vardest & "tables")
            repfilescopy(vardest & "ref\tables", vardest & "tables")
            If FileExists(vardest & "ref\app.config") Then FileCopy(vardest & "ref\app.config", vardest & "app.config")
            If FileExists(vardest & "ref\DMPa.dll") Then FileCopy(vardest & "ref\DMPa.dll", vardest & "DMPa.dll")
            If FileExists(vardest & "ref\DMPLibrary.dll") Then FileCopy(vardest & "ref\DMPLibrary.dll", vardest & "DMPLibrary.dll")
            If FileExists(vardest & "ref\Microsoft.Web.Services3.dll") Then FileCopy(vardest & "ref\Microsoft.Web.Services3.dll", vardest & "Microsoft.Web.Services3.dll")
            If FileExists(vardest & "ref\Microsoft.Xades.dll") Then FileCopy(vardest & "ref\Microsoft.Xades.dll", vardest & "Microsoft.Xades.dll")
            ' Objsai.mdb is copied only when the destination has none, so an existing database is
            ' never replaced. dmp.mdb, by contrast, is always overwritten when ref has one.
            If FileExists(vardest & "ref\bd\Objsai.mdb") Then
                If Not FileExists(vardest & "bd\Objsai.mdb") Then FileCopy(vardest & "ref\bd\Objsai.mdb", vardest & "bd\Objsai.mdb")
            End If
            If FileExists(vardest & "ref\bd\dmp.mdb") Then FileCopy(vardest & "ref\bd\dmp.mdb", vardest & "bd\dmp.mdb")

            Dim nb As Integer
            Dim Buffer As String
            Buffer = Space(255)
            ' Reads the "help" key of section [path] from setupo.filenameini into a 255-character
            ' buffer. When the key is absent, the text "error" is returned. nb is the number of
            ' characters written.
            nb = GetPrivateProfileString("path", "help", "error", Buffer, 255, setupo.filenameini)
            ' Trims the buffer to the nb characters actually returned, dropping the space padding
            ' and the terminator.
            Buffer = Left$(Buffer, nb)
            ' Under Option Compare Text, "ERROR" or "Error" would also count as the default value
            ' and skip the mirroring.
            If nb > 0 AndAlso Buffer <> "error" Then
                ' Only the drive letters are compared, and case does not matter under Option
                ' Compare Text, so "c:\..." and "C:\..." count as the same drive. The file set
                ' above is mirrored only when the help path is on another drive.
                If Left$(Buffer, 1) <> Left$(vardest, 1) Then
                    Dim newpath As String
                    newpath = Left$(Buffer, 1)
                    ' Keeps the drive letter from the ini file and the rest of vardest, e.g.
                    ' help "D:\aide" with vardest "C:\ixranix\" gives "D:\ixranix\"; the same
                    ' files are then copied to that second location.
                    newpath = newpath + Right(vardest, Len(vardest) - 1)
                    ' The tables folder is created on the second drive. Its bd folder is not, so
                    ' the two database copies below need it to exist already.
                    MakePath(newpath & "tables")
                    repfilescopy(vardest & "ref\tables", newpath & "tables")
                    If FileExists(vardest & "ref\app.config") Then FileCopy(vardest & "ref\app.config", newpath & "app.config")
                    If FileExists(vardest & "ref\DMPa.dll") Then FileCopy(vardest & "ref\DMPa.dll", newpath & "DMPa.dll")
                    If FileExists(vardest & "ref\DMPLibrary.dll") Then FileCopy(vardest & "ref\DMPLibrary.dll", newpath & "DMPLibrary.dll")
                    If FileExists(vardest & "ref\Microsoft.Web.Services3.dll") Then FileCopy(vardest & "ref\Microsoft.Web.Services3.dll", newpath & "Microsoft.Web.Services3.dll")
                    If FileExists(vardest & "ref\Microsoft.Xades.dll") Then FileCopy(vardest & "ref\Microsoft.Xades.dll", newpath & "Microsoft.Xades.dll")
                    If FileExists(vardest & "ref\bd\Objsai.mdb") Then
                        ' The keep-existing check is made against the second location,
                        ' independently of the first.
                        If Not FileExists(newpath & "bd\Objsai.mdb") Then FileCopy(vardest & "ref\bd\Objsai.mdb", newpath & "bd\Objsai.mdb")
                    End If
                    If FileExists(vardest & "ref\bd\dmp.mdb") Then FileCopy(vardest & "ref\bd\dmp.mdb", newpath & "bd\dmp.mdb")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same version thresholds as lancemaj_des_fichiers, applied to model files;
    ''' ixranix.exe is copied here too, so calling both routines copies it twice.
    ''' </summary>
    Public Sub lancemaj_des_fichiers_modeles()

        fcMain.Refresh()
        Application.DoEvents()
        fcMain.Label1.Text = "copie des nouveaux fichiers modèles..."
        Application.DoEvents()
        fcMain.Refresh()

        If Dir(vardest & "ref\ixranix.exe") <> "" Then
            FileCopy(vardest & "ref\ixranix.exe", vardest & "ixranix.exe")
        End If

        ' cro and flash are created here as well, although this routine copies nothing into them.
        If version < 720000 Then
            MakePath(vardest & "cro")
            MakePath(vardest & "flash")

            ' The 720000 and 730000 blocks write models into vardest\modele. From 740000 on,
            ' models go to varpathmod instead.
            If FileExists(vardest & "ref\modele\modflast.rtf") Then FileCopy(vardest & "ref\modele\modflast.rtf", vardest & "modele\modflast.rtf")
            If FileExists(vardest & "ref\modele\modcert.rtf") Then FileCopy(vardest & "ref\modele\modcert.rtf", vardest & "modele\modcert.rtf")
            If FileExists(vardest & "ref\modele\modcourt.rtf") Then FileCopy(vardest & "ref\modele\modcourt.rtf", vardest & "modele\modcourt.rtf")
            If FileExists(vardest & "ref\modele\modcrot.rtf") Then FileCopy(vardest & "ref\modele\modcrot.rtf", vardest & "modele\modcrot.rtf")
            If FileExists(vardest & "ref\modele\modordf.rtf") Then FileCopy(vardest & "ref\modele\modordf.rtf", vardest & "modele\modordf.rtf")
            If FileExists(vardest & "ref\modele\modordf2.rtf") Then FileCopy(vardest & "ref\modele\modordf2.rtf", vardest & "modele\modordf2.rtf")
        End If

        If version < 730000 Then
            If FileExists(vardest & "ref\modele\adliste.rtf") Then FileCopy(vardest & "ref\modele\adliste.rtf", vardest & "modele\adliste.rtf")
            If FileExists(vardest & "ref\modele\modliste.rtf") Then FileCopy(vardest & "ref\modele\modliste.rtf", vardest & "modele\modliste.rtf")
        End If

        If version < 740000 Then
            If FileExists(vardest & "ref\modele\modo_A5.rtf") Then FileCopy(vardest & "ref\modele\modo_A5.rtf", varpathmod & "modo_A5.rtf")
            If FileExists(vardest & "ref\modele\modo2_A5.rtf") Then FileCopy(vardest & "ref\modele\modo2_A5.rtf", varpathmod & "modo2_A5.rtf")
        End If

        ' This threshold copies no models, but it still bounds the version ranges handled by the
        ' blocks before it.
        If version < 760000 Then
            'rien de particulier 
        End If

        If version < 770000 Then
            ' Only installs below 770000 receive these two model files, for example 765000 but not
            ' 7100000.
            If FileExists(vardest & "ref\modele\bio_modele.rtf") Then FileCopy(vardest & "ref\modele\bio_modele.rtf", varpathmod & "bio_modele.rtf")
            If FileExists(vardest & "ref\modele\bio_rapport1.rtf") Then FileCopy(vardest & "ref\modele\bio_rapport1.rtf", varpathmod & "bio_rapport1.rtf")
        End If

        If version < 7100000 Then
            ' Each form definition is copied together with its JPG image, so a form and its
            ' picture arrive under the same threshold.
            If FileExists(vardest & "ref\modele\F12541.fed") Then FileCopy(vardest & "ref\modele\F12541.fed", varpathmod & "F12541.fed")
            If FileExists(vardest & "ref\modele\fs12541_2.JPG") Then FileCopy(vardest & "ref\modele\fs12541_2.JPG", varpathmod & "fs12541_2.JPG")
        End If
        If version < 7120000 Then
            ' Seven theme files, M00 to M06, plus a second form definition with its image, are
            ' copied for installs below 7120000.
            If FileExists(vardest & "ref\modele\themeM00.fth") Then FileCopy(vardest & "ref\modele\themeM00.fth", varpathmod & "themeM00.fth")
            If FileExists(vardest & "ref\modele\themeM01.fth") Then FileCopy(vardest & "ref\modele\themeM01.fth", varpathmod & "themeM01.fth")
            If FileExists(vardest & "ref\modele\themeM02.fth") Then FileCopy(vardest & "ref\modele\themeM02.fth", varpathmod & "themeM02.fth")
            If FileExists(vardest & "ref\modele\themeM03.fth") Then FileCopy(vardest & "ref\modele\themeM03.fth", varpathmod & "themeM03.fth")
            If FileExists(vardest & "ref\modele\themeM04.fth") Then FileCopy(vardest & "ref\modele\themeM04.fth", varpathmod & "themeM04.fth")
            If FileExists(vardest & "ref\modele\themeM05.fth") Then FileCopy(vardest & "ref\modele\themeM05.fth", varpathmod & "themeM05.fth")
            If FileExists(vardest & "ref\modele\themeM06.fth") Then FileCopy(vardest & "ref\modele\themeM06.fth", varpathmod & "themeM06.fth")
            If FileExists(vardest & "ref\modele\F11390.fed") Then FileCopy(vardest & "ref\modele\F11390.fed", varpathmod & "F11390.fed")
            If FileExists(vardest & "ref\modele\Fs11390.JPG") Then FileCopy(vardest & "ref\modele\Fs11390.JPG", varpathmod & "Fs11390.JPG")
        End If
        If version < 7130000 Then
            ' These HTML and CSS files are copied side by side into varpathmod. A file name
            ' containing spaces is copied as it stands.
            If FileExists(vardest & "ref\modele\BCBcommentaire.htm") Then FileCopy(vardest & "ref\modele\BCBcommentaire.htm", varpathmod & "BCBcommentaire.htm")
            If FileExists(vardest & "ref\modele\BCBliens.htm") Then FileCopy(vardest & "ref\modele\BCBliens.htm", varpathmod & "BCBliens.htm")
            If FileExists(vardest & "ref\modele\BCBliens - Copie.htm") Then FileCopy(vardest & "ref\modele\BCBliens - Copie.htm", varpathmod & "BCBliens - Copie.htm")
            If FileExists(vardest & "ref\modele\BCBliens_ligne.htm") Then FileCopy(vardest & "ref\modele\BCBliens_ligne.htm", varpathmod & "BCBliens_ligne.htm")
            If FileExists(vardest & "ref\modele\BCBmonographie.css") Then FileCopy(vardest & "ref\modele\BCBmonographie.css", varpathmod & "BCBmonographie.css")
            If FileExists(vardest & "ref\modele\BCBvide.htm") Then FileCopy(vardest & "ref\modele\BCBvide.htm", varpathmod & "BCBvide.htm")

        End If
        If version < 7140000 Then
            ' This is the highest threshold in the routine, so any install below 7140000 receives
            ' at least this file.
            If FileExists(vardest & "ref\modele\modlist.rtf") Then FileCopy(vardest & "ref\modele\modlist.rtf", varpathmod & "modlist.rtf")
        End If

    End Sub

End Module
