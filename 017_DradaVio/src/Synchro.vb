' Records the install directory in synchro.ini, adds a Programs menu shortcut to Synchro.exe, and
' on a Yes answer passes a Startup-folder link path to Copie.creerraccourcidansdossier.
Option Strict Off
Option Explicit On

Module Synchro

    Public Sub InstallSynchro()
        Dim ret As Integer

        ret = WritePrivateProfileString("Interface", "repinstall", argDestinationDir, "synchro.ini")
        ' The group is not "Démarrage", so the -1 flag is tried first; the returned Boolean is not
        ' checked.
        CreerRaccourciProgramme("Ixranix", "Module de synchronisation", argDestinationDirWithAntislash & "Synchro.exe", "")
        ' No is the default button, so pressing Enter skips the Startup link.
        If MsgBox("Voulez-vous que le module de synchronisation soit démarré automatiquement au démarrage de l'ordinateur ?", vbYesNo + vbDefaultButton2 + vbQuestion, "Installation du module de synchronisation") = MsgBoxResult.Yes Then
            Copie.creerraccourcidansdossier(Environment.GetFolderPath(Environment.SpecialFolder.StartMenu) & "\Programs\Startup\" & "synchro.lnk", argDestinationDirWithAntislash & "Synchro.exe")
        End If

        MsgBox("L'installation de la synchronisation IxraNix s'est terminée correctement.", MsgBoxStyle.Information, "Installation DALNERIA")

    End Sub

End Module
