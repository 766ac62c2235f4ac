' Installs or upgrades the agenda's Access database and records paths in INI files. The
' formbaseagenda dialog can change the target path held in frmbacurdb. If no file exists at that
' path, one is copied from Ref. If a file already exists, it is backed up to the temp folder,
' recompacted into place and compared with the reference copy. Finally, an active Palm link flag
' is cleared and the user is warned.
Option Compare Text

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module FMagenda
    Public frmbacurdb As String
    Public majbase As Boolean

    Public Sub InstallFMagenda()

        Dim retval As Integer
        Dim dest As String
        Dim depot As String
        Dim cleini As String
        Dim sectionini As String
        Dim valeurini As String

        ' Each folder is created only when Dir finds nothing, so running the install again leaves
        ' existing folders alone.
        If Dir(argDestinationDirWithAntislash, FileAttribute.Directory) = "" Then MkDir(argDestinationDirWithAntislash)
        If Dir(argDestinationDirWithAntislash & "Bd\", FileAttribute.Directory) = "" Then MkDir(argDestinationDirWithAntislash & "Bd\")
        If Dir(argDestinationDirWithAntislash & "Ref\", FileAttribute.Directory) = "" Then MkDir(argDestinationDirWithAntislash & "Ref\")

        majbase = True
        dest = argDestinationDirWithAntislash & "Bd\FMagenda.mdb"
        depot = argDestinationDirWithAntislash & "Ref\FMagenda.mdb"

        ' frmbacurdb carries the default path into the modal dialog and is read back after the
        ' dialog closes.
        frmbacurdb = dest
        formbaseagenda.ShowDialog()
        dest = frmbacurdb

        If Dir(dest, FileAttribute.Normal) = "" Then
            FileCopy(depot, dest)

            sectionini = "prati_PRAT1"
            cleini = "base"
            valeurini = dest
            retval = WritePrivateProfileString(sectionini, cleini, valeurini, "FMagenda.ini")
        Else
            ' majbase is set True before the dialog. An existing database is backed up and
            ' upgraded only when it is still True here.
            If majbase = True Then

                Dim fs As Long, fsav As String

                fs = 1
                While fs <= 10000
                    Application.DoEvents()
                    fs = fs + 1
                End While

                fsav = VB6.Format(Now, "yyyymmddHhNnSs")
                FileCopy(dest, GetWindowsTempDir() & "fmagendasav" & fsav & ".mdb")

                ' CompactDatabase needs a destination that does not exist, so the live file is
                ' deleted only after its timestamped backup has been copied.
                Kill(dest)
                DAODBEngine_definst.CompactDatabase(GetWindowsTempDir() & "fmagendasav" & fsav & ".mdb", dest, , DAO.DatabaseTypeEnum.dbVersion40)

                compare_bd(depot, dest, majmdb, majmdb.Text2, majmdb.Gauge1, majmdb.Text1, False)

            End If
        End If

        cleini = "repinstall"
        sectionini = "Interface"
        valeurini = argDestinationDir
        retval = WritePrivateProfileString(sectionini, cleini, valeurini, "FMagenda.ini")

        sectionini = "importation"
        cleini = "lienactive"
        If GetPrivateProfileInt(sectionini, cleini, 0, "fmagenda2palm.ini") <> 0 Then
            MsgBox("Le lien entre l'agenda et Palm Desktop a été désactivé pour procéder à la mise à jour." & vbCrLf &
                   "Vous devez le réactiver manuellement à partir de la fenêtre d'options de l'agenda IxraNix.", MsgBoxStyle.Information, "Installation DALNERIA")
            sectionini = "importation"
            cleini = "lienactive"
            valeurini = "0"
            retval = WritePrivateProfileString(sectionini, cleini, valeurini, "fmagenda2palm.ini")
        End If

        MsgBox("L'installation de l'agenda IxraNix s'est terminée correctement.", MsgBoxStyle.Information, "Installation DALNERIA")

    End Sub

End Module
