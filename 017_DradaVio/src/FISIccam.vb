' Installs or refreshes the CCAM Access database used by FISIccam. The database path comes from
' the baseccam key of FISIccam.ini, or defaults to bd\ccam.mdb under the install folder. If that
' file is missing, the CCAMrf.mdb template is copied in. If it exists, it is backed up to the
' Windows temp folder, compacted back into place and handed to maj_mdb.compare_bd with the
' template. Afterwards the executable path is recorded in the ini file and a completion message is
' shown.
Option Compare Text

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module FISIccam

    Sub InstallFISIccam()

        'MAJ bd avec ou sans FISIcare
        Dim repbd As String
        Dim i As Integer
        Dim listind As String
        Dim bdccam As String

        ' The template also serves as the reference database that compare_bd checks an existing
        ' base against.
        Dim modelebd As String = argDestinationDirWithAntislash & "ref\CCAMrf.mdb" 'chemin d'acces modele bd

        'repertoire bd
        bdccam = argDestinationDirWithAntislash & "bd\ccam.mdb" 'chemin d'acces bd sans FISIcare

        ' Dir with the Directory attribute returns an empty string when the folder does not exist,
        ' so bd\ is created only when absent. This also gives the FileCopy calls below a target
        ' folder for the default path.
        If Dir(argDestinationDirWithAntislash & "bd\", FileAttribute.Directory) = "" Then MkDir(argDestinationDirWithAntislash & "bd\")
        ' The buffer is filled with 1000 spaces to match the size passed to the API, so a longer
        ' baseccam value is cut short.
        listind = New String(" "c, 1000)
        ' i is the count of characters copied. With an empty default, 0 means the key is missing
        ' or empty, and that sends control to the default bd\ccam.mdb path.
        i = GetPrivateProfileString("general", "baseccam", "", listind, 1000, "FISIccam.ini")

        repbd = ""

        If i = 0 Then
            If Dir(bdccam) <> "" Then

                ' The counter i is reused here. This is harmless in this branch, because i is not
                ' read again.
                For i = 1 To 10000
                    System.Windows.Forms.Application.DoEvents()
                Next i

                ' The timestamp comes from the current time, so each run's backup file in the temp
                ' folder gets its own name, such as ccamsav followed by the stamp and .mdb.
                repbd = VB6.Format(Now, "yyyymmddHhNnSs")
                FileCopy(bdccam, maj_mdb.GetWindowsTempDir & "ccamsav" & repbd & ".mdb")
                ' The original is deleted before compacting because CompactDatabase needs a
                ' destination that does not yet exist. The temp copy is the only surviving copy
                ' between these two lines.
                Kill(bdccam)
                ' The backup is compacted back to the original path in Jet 4.0 format, so the live
                ' base is always a freshly compacted copy.
                DAODBEngine_definst.CompactDatabase(maj_mdb.GetWindowsTempDir & "ccamsav" & repbd & ".mdb", bdccam, , DAO.DatabaseTypeEnum.dbVersion40)
                ' The template and the rebuilt base are passed to compare_bd, together with the
                ' majmdb form's text boxes and gauge.
                maj_mdb.compare_bd(modelebd, bdccam, majmdb, majmdb.Text2, majmdb.Gauge1, majmdb.Text1, False)
            Else
                FileCopy(modelebd, bdccam)
            End If
        Else
            ' Only the first i characters are the value; the rest of the buffer is padding. This
            ' line must run before the loop below, which overwrites i.
            bdccam = Microsoft.VisualBasic.Left(listind, i)

            If Dir(bdccam) = "" Then
                FileCopy(modelebd, bdccam)
            Else
                For i = 1 To 10000
                    System.Windows.Forms.Application.DoEvents()
                Next i

                repbd = VB6.Format(Now, "yyyymmddHhNnSs")
                FileCopy(bdccam, maj_mdb.GetWindowsTempDir & "ccamsav" & repbd & ".mdb")
                Kill(bdccam)
                DAODBEngine_definst.CompactDatabase(maj_mdb.GetWindowsTempDir & "ccamsav" & repbd & ".mdb", bdccam, , DAO.DatabaseTypeEnum.dbVersion40)
                maj_mdb.compare_bd(modelebd, bdccam, majmdb, majmdb.Text2, majmdb.Gauge1, majmdb.Text1, False)
            End If
        End If

        'FISIccam.ini
        Dim res As Int32

        ' The installed executable's path is stored under general/execcam in the same FISIccam.ini
        ' that baseccam was read from.
        res = WritePrivateProfileString("general", "execcam", argDestinationDirWithAntislash & "FISIccam.exe", "FISIccam.ini")
        MsgBox("L'installation de FISIccam s'est terminée correctement." & vbCrLf & vbCrLf & "Vous pouvez démarrer FISIccam par Menu démarrer / Programmes / TransCAM / Référentiel CCAM", MsgBoxStyle.Information, "Installation DALNERIA")

    End Sub

End Module
