Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmSauvegarde
    Inherits System.Windows.Forms.Form
    'lancement du backup basé sur le logiciel en service
    Sub backupxp501(ByVal overrideBackupFilePath As String)
        Dim vlenght As Integer
        Dim vdir As String
        Dim vnameres As String, vlen As Integer
        Dim vparamres2 As String

        'parametre nom sauvgarde source
        vdir = Space(255)
        vlenght = GetPrivateProfileString("general", "backupxp501", My.Application.Info.DirectoryPath & "\transcam.bks", vdir, 255, Filenameini)
        vname = Trim(Microsoft.VisualBasic.Left(vdir, vlenght))
        ' The selection file is built when absent or when an override path is given; otherwise an
        ' existing one is reused even after the settings change.
        If Dir(vname) = "" Or overrideBackupFilePath.Length > 0 Then
            'creation backup de transcam.bks vers transcam.bal ou transcam.bch
            If Dir(vname) <> "" Then Kill(vname)
            FileOpen(1, vname, OpenMode.Binary, OpenAccess.Write)
            If GetPrivateProfileint("options", "compressionbackup", 0, Filenameini) = 1 Then
                Dim vcursor As Integer
                For vcursor = 0 To 99
                    ' Only index 0 is taken from the override path; indexes 1 to 99 come from
                    ' compressionbackupfile1 to compressionbackupfile99, since "##" formats 0 as
                    ' an empty string.
                    If overrideBackupFilePath.Length = 0 Or vcursor > 0 Then
                        vdir = Space(255)
                        vlenght = GetPrivateProfileString("Options", "compressionbackupfile" & VB6.Format((vcursor), "##"), "", vdir, 255, Filenameini)
                        If vlenght = 0 Then
                            If vcursor = 0 Then
                                vnameres = "c:\savtc.cab"
                            Else
                                GoTo vcursor99
                            End If
                        Else
                            vnameres = Microsoft.VisualBasic.Left(vdir, vlenght)
                        End If
                    Else
                        vnameres = overrideBackupFilePath
                    End If
                    printunicode(vnameres)
                Next

vcursor99:
                printunicode("")
            Else
                vdir = Space(255)
                vlenght = GetPrivateProfileString("general", "balpath", "c:\transcam\bal", vdir, 255, Filenameini)
                vnameres = Microsoft.VisualBasic.Left(vdir, vlenght)

                printunicode(vnameres)
                ' "c:\transcam\bal" gives "c:\transcamBD\"; a value shorter than 4 characters
                ' makes Left throw.
                printunicode(Microsoft.VisualBasic.Left(vnameres, Len(vnameres) - 4) & "BD\")
                printunicode("")

            End If
            FileClose(1)


        End If


        If GetPrivateProfileint("options", "compressionbackup", 0, Filenameini) = 1 Then
            compression()
        End If
        'parametre nom sauvegarde destination
        vdir = Space(255)
        vlenght = GetPrivateProfileString("general", "parxp501", "c:\savtc.bkf", vdir, 255, Filenameini)
        vparamres2 = Microsoft.VisualBasic.Left(vdir, vlenght)
        If GetPrivateProfileint("options", "logbackup", 0, Filenameini) = 1 Then
            MsgBox("Démarrage backupxp501 : sélection : " & vname & " fichier résultat : " & vparamres2)
        End If

        Dim vparamres As String
        ' "c:\sav" becomes "/F c:\sav.bkf"; a value already starting with "/F " is kept as is.
        If Microsoft.VisualBasic.Left(vparamres2, 3) = "/F " Then
            vparamres = Trim(vparamres2)
        Else
            If Microsoft.VisualBasic.Right(Trim(vparamres2), 3) = "bkf" Then
                vparamres = "/F " & Trim(vparamres2)
            Else
                vparamres = "/F " & Trim(vparamres2) & ".bkf"
            End If
        End If
        vbackup = "ntbackup.exe"
        ' This is written to [backupxp], not to the [options] strbackup read at startup, so the
        ' next run does not replay it.
        vlenght = WritePrivateProfileString("backupxp", "strbackup", "ntbackup backup @" & vname & " " & vparamres, Filenameini)
        ' A failing Shell is ignored and no backup runs.
        On Error Resume Next
        'lancement logiciel backup
        vlen = Shell("ntbackup backup ""@" & vname & """ " & If(Microsoft.VisualBasic.Left(vparamres2, 3) = "/F ", vparamres, "/F """ & Mid(vparamres, 4) & """"), AppWinStyle.NormalFocus)
    End Sub
    'lancement du backup basé sur le logiciel en service
    Sub backup95()
        Dim vlenght As Integer
        Dim vnameres As String
        Dim vdir As Object, vdir2 As String
        vdir = "path"
        vdir2 = Space(255)
        ' The size of 50 limits the value to 49 characters.
        vlenght = GetPrivateProfileString(CStr(vdir), "backup", "c:\transcam\transcam.set", vdir2, 50, Filenameini)
        vnameres = Trim(vdir2)
        ' The last character after Trim is the null written after the value, which is why it is
        ' dropped.
        vname = Microsoft.VisualBasic.Left(vnameres, Len(vnameres) - 1)
        vbackup = ""
        If GetPrivateProfileint("options", "logbackup", 0, Filenameini) = 1 Then
            MsgBox("Démarrage backup95 : sélection : " & vname)
        End If
    End Sub
    Private Sub Command1_Click()

    End Sub

    Private Sub frmSauvegarde_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim buffer As String
        'chargement du fichier ini
        Dim vparam As String = ""
        If My.Application.CommandLineArgs.Count > 0 Then
            Filenameini = My.Application.CommandLineArgs.Item(0)
        Else
            Filenameini = "tcsoin.ini"
        End If

        'NB Les arguments suivants sont passés en paramètre à pridavik uniquement dans le cas
        'où un message d'erreur lors de l'initialisation d'un backup programmé est dans les logs de transcam.
        'Dans le cas où un message d'erreur lors de l'initialisation d'un backup programmé est dans les logs de transcam,
        'il suffit de cliquer sur le lien du message d'erreur pour lancer un backup programmé (dont le chemin de sauvegarde a été
        'remplacé par le chemin du fichier de sauvegarde ayant échoué).
        If My.Application.CommandLineArgs.Count > 1 Then
            vparam = My.Application.CommandLineArgs.Item(1)
        End If

        ' A path passed as the second argument is used as given, without the drive check.
        If vparam.Length = 0 Then
            Dim continue_execution As Boolean = False
            Dim useCompressedFormat As Boolean = False
            Dim custom_path As Boolean = False
            Dim save_path As String = ProblemeSauvegardeForm.get_Current_Backup_File()
            If save_path.Length > 0 Then
                ' A value such as "/F d:\sav.bkf" keeps what follows its first space, d:\sav.bkf,
                ' and marks the compressed format.
                If save_path(0) = "/" Then

                    Dim resultArray() As String = save_path.Split(" ")
                    If resultArray.Length > 1 Then
                        useCompressedFormat = True
                        save_path = save_path.Substring(save_path.IndexOf(" "c) + 1).Trim()
                    End If
                End If
                ' A UNC root never equals a drive name such as "C:\", so such a path always opens
                ' the dialog.
                Dim pathRoot As String = RacineChemin(save_path)
                For Each drive As LecteurWindows In LecteursMachine()
                    Dim d As String = drive.Name
                    If drive.Name.ToUpper = pathRoot.ToUpper Then
                        continue_execution = True
                        Exit For
                    End If
                Next
            End If
            ' The dialog appears only when a path is configured and its drive is absent.
            If Not continue_execution And (save_path.Length > 0) Then
                ProblemeSauvegardeForm.useCompressedFormat = useCompressedFormat
                ProblemeSauvegardeForm.save_path = save_path
                ProblemeSauvegardeForm.ShowDialog()

                custom_path = ProblemeSauvegardeForm.custom_path
                continue_execution = ProblemeSauvegardeForm.form_validated
                ' Closing without validating ends the program before any backup starts.
                If Not continue_execution Then
                    End
                End If
                If (custom_path) Then
                    vparam = ProblemeSauvegardeForm.save_path
                End If
            End If
        End If

        ' Strip one surrounding quote or apostrophe, e.g. "c:\tc\tcsoin.ini" in quotes becomes
        ' c:\tc\tcsoin.ini. This must stay before the first profile read below.
        If Microsoft.VisualBasic.Left(Filenameini, 1) = """" Or Microsoft.VisualBasic.Left(Filenameini, 1) = "'" Then Filenameini = Microsoft.VisualBasic.Right(Filenameini, Len(Filenameini) - 1)
        If Microsoft.VisualBasic.Right(Filenameini, 1) = """" Or Microsoft.VisualBasic.Right(Filenameini, 1) = "'" Then Filenameini = Microsoft.VisualBasic.Left(Filenameini, Len(Filenameini) - 1)


        ' Without "= 1", any nonzero logbackup shows this box.
        If GetPrivateProfileint("options", "logbackup", 0, Filenameini) Then
            MsgBox("Démarrage pridavik version : " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision & " parametres : " & Filenameini)
        End If
        buffer = Space(255)
        Dim vibackup As Object
        vibackup = GetPrivateProfileString("options", "strbackup", "", buffer, 255, Filenameini)
        'si un programme de backup est défini dans le fichier ini alors il est lancé et le reste du programme ignoré
        If vibackup > 0 Then
            If GetPrivateProfileint("options", "logbackup", 0, Filenameini) = 1 Then
                MsgBox("Strbackup rencontré : lancement de " & Microsoft.VisualBasic.Left(buffer, vibackup))
            End If
            ' Shell returns without waiting, so End below leaves the launched program running.
            vibackup = Shell(Microsoft.VisualBasic.Left(buffer, vibackup), AppWinStyle.NormalFocus)

            'système de backup selon l'OS
        Else
            If GetPrivateProfileint("options", "logbackup", 0, Filenameini) = 1 Then
                MsgBox("Recherche version de l'OS : " & "plateforme " & My.Computer.Info.OSPlatform & " osversion : " & My.Computer.Info.OSVersion)
            End If
            ' And binds tighter than Or, and neither short-circuits, so UtiliserRobocopy() is
            ' always called and robocopy is chosen on any Win32NT system with noncomprbcpy=1 when
            ' it returns True. Val keeps only the first period, so "6.1.7601.65536" gives 6.1 and
            ' "5.1.2600.0" gives 5.1 for the tests below.
            If (My.Computer.Info.OSPlatform = "Win32NT" And Val(My.Computer.Info.OSVersion) >= 6 And GetPrivateProfileint("options", "noncomprbcpy", 0, Filenameini) = 1 Or My.Computer.Info.OSPlatform = "Win32NT" And GetPrivateProfileint("options", "noncomprbcpy", 0, Filenameini) = 1) And UtiliserRobocopy() Then
                '-----------------------
                '  Robocopy
                '-----------------------

                backuprobocopy(vparam)

            ElseIf My.Computer.Info.OSPlatform = "Win32NT" And Val(My.Computer.Info.OSVersion) >= 6 Or My.Computer.Info.OSPlatform = "Win32NT" And GetPrivateProfileint("options", "compressionzip", 0, Filenameini) = 1 Then

                '-----------------------
                '  Vista (zip)
                '-----------------------
                backupzip(vparam)

            ElseIf (My.Computer.Info.OSPlatform = "Win32NT" And (Val(My.Computer.Info.OSVersion) = 5 Or Val(My.Computer.Info.OSVersion) = 5.1 Or Val(My.Computer.Info.OSVersion) = 5.2)) Then
                '-----------------------------
                '  XP ou 2000 ou 2003 (ntbackup)
                '-----------------------------
                backupxp501(vparam)

            Else

                MsgBox("Système d'exploitation non pris en charge contactez le service technique")

            End If
        End If
        End
    End Sub

End Class
