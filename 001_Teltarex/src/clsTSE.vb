Imports Teleservices.BaseUtil

Friend Class clsTSE
    Private list_fichier() As String

    Private Sub Class_Initialize_Renamed()
        ''   Gestion des erreurs
        On Error GoTo err_Renamed

        Dim i As Short
        Dim Repertoire As String
        Dim fichier_Renamed As String
        Dim repFichier As String
        Dim typeFichier As Object

        fichier_Renamed = RepertoireWindows & "\teltarex.ini"
        ''   Test si le fichier teltarex.ini existe
        repFichier = ""
        typeFichier = Nothing
        ' The SSV files are checked only when teltarex.ini is missing; with the ini present
        ' nothing is copied. The copy below reads NomCompletAppIni before it is repointed to the
        ' Windows folder.
        If Not TestPresenceFichier(fichier_Renamed, repFichier, typeFichier) Then
            ''   Le fichier teltarex.ini n'existe pas
            ''   Il faut l'installer
            ''   ===================================
            CopieFichier(NomCompletAppIni, RepertoireWindows & "\teltarex.ini", True)

            ' Only the drive letter is kept: a Windows folder of D:\WINNT gives a source folder of
            ' D:\WINDOWS\.
            Repertoire = Left(RepertoireWindows, 1) & ":\WINDOWS\"

            ''   Init liste des fichiers à installer
            ''   ===================================
            init_ssv_file()

            ''   Copie des fichiers de SSV teltarex dans le répertoire windows
            ''   ==========================================================
            For i = 0 To UBound(list_fichier) - 1
                repFichier = RepertoireWindows & "\" & list_fichier(i)
                fichier_Renamed = ""
                typeFichier = Nothing
                ' Files already in the Windows folder are left as they are; only missing ones are
                ' copied.
                If Not TestPresenceFichier(repFichier, fichier_Renamed, typeFichier) Then
                    fichier_Renamed = Repertoire & list_fichier(i)
                    repFichier = RepertoireWindows & "\" & list_fichier(i)
                    CopieFichier(fichier_Renamed, repFichier, True)
                End If
            Next i
            ''   Fin
            ''   ====

        End If

        ''   Affecte Le fichier .INI Windows
        ''   ===============================
        NomCompletAppIni = RepertoireWindows & "\teltarex.ini"

        BasCommun.NomCompletAppIniOld = RepertoireWindows & "\Copy de teltarex.ini"

        ''   Fin normale
        ''   ===========
        Exit Sub

' On any failure, including a failed copy, NomCompletAppIni is repointed to the Windows folder only
' when teltarex.ini is present there; otherwise it keeps its previous value.
err_Renamed:
        MsgBox(CStr(Err.Number) & " : " & Err.Description, MsgBoxStyle.Critical, "Initialisation TSE")
        If System.IO.File.Exists(RepertoireWindows & "\teltarex.ini") Then
            NomCompletAppIni = RepertoireWindows & "\teltarex.ini"
            BasCommun.NomCompletAppIniOld = RepertoireWindows & "\Copy de teltarex.ini"
        End If
        Exit Sub

    End Sub


    ''   Nom     : init_ssv_file
    ''   Objet   : initialise le tableau de nom de fichiers ssv Teltarex
    ''   Synopt  : init_ssv_file ()
    Private Sub init_ssv_file()
        ' ReDim to 26 gives 27 slots, 0 to 26; slot 26 stays Nothing and the copy loop stops at
        ' 25.
        ReDim list_fichier(26)
        list_fichier(0) = "atlw32.dll"
        list_fichier(1) = "cpgesw32.exe"
        list_fichier(2) = "cpsw32.dll"
        list_fichier(3) = "cptabw32.dll"
        list_fichier(4) = "DICO-FR.GIP"
        list_fichier(5) = "galclw32.dll"
        list_fichier(6) = "galinw32.dll"
        list_fichier(7) = "galss.ini"
        list_fichier(8) = "galssw32.dll"
        list_fichier(9) = "galsvw32.exe"
        list_fichier(10) = "GALSVWNT.EXE"
        list_fichier(11) = "pssinw32.dll"
        list_fichier(12) = "sesam.ini"
        list_fichier(13) = "sgdw32.dll"
        list_fichier(14) = "sjsw32.dll"
        list_fichier(15) = "smcw32.dll"
        list_fichier(16) = "smsw32.dll"
        list_fichier(17) = "srtw32.dll"
        list_fichier(18) = "sscasw32.dll"
        list_fichier(19) = "SSVw32.dll"
        list_fichier(20) = "sts4w32.dll"
        list_fichier(21) = "sts8w32.dll"
        list_fichier(22) = "stsmw32.dll"
        list_fichier(23) = "stsrw32.dll"
        list_fichier(24) = "stsuw32.dll"
        list_fichier(25) = "stsw32.dll"
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
End Class
