Option Compare Text
Option Strict Off
Option Explicit On

''' <summary>
''' Main window of the installer. Its Load reads the command line into fcDeclar:
'''   DradaVio.exe -download | -verif                      (arguments in FISImaj.ini [arguments]:
'''                                                         logiciel, cheminlogiciel, fichierini;
'''                                                         -verif runs the script in test mode)
'''   DradaVio.exe logiciel destination [origine] [quick]  (setup's lancedradavio)
''' The origin (%ORIGINE) is the program's folder unless given. Once shown, it runs the update
''' script origine\logiciel.txt when there is one, then the installation the logiciel names.
''' </summary>
Friend Class fcMain

    Private Sub fcMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim args As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Application.CommandLineArgs
        Dim i As Integer

        pOrigineDir = My.Application.Info.DirectoryPath
        If args.Count > 0 AndAlso (args(0) = "-download" Or args(0) = "-verif") Then
            argLogiciel = ReadIniFile("FISImaj.ini", "arguments", "logiciel")
            argDestinationDir = ReadIniFile("FISImaj.ini", "arguments", "cheminlogiciel")
            tcIni = ReadIniFile("FISImaj.ini", "arguments", "fichierini")
            bModeTest = (args(0) = "-verif")
        Else
            If args.Count > 0 Then argLogiciel = args(0)
            If args.Count > 1 Then argDestinationDir = args(1)
            For i = 2 To args.Count - 1
                If args(i) = "quick" Then quick = True Else pOrigineDir = args(i)
            Next
        End If
        If Strings.Right(argDestinationDir, 1) = "\" Then argDestinationDir = Strings.Left(argDestinationDir, Len(argDestinationDir) - 1)
        If Strings.Right(pOrigineDir, 1) = "\" Then pOrigineDir = Strings.Left(pOrigineDir, Len(pOrigineDir) - 1)
        argDestinationDirWithAntislash = argDestinationDir & "\"
        lLogFile = argDestinationDirWithAntislash & "DradaVio.log"
        VBLogFile = argDestinationDirWithAntislash & "ST6UNST.LOG"
        Me.Text = "Installation " & argLogiciel
    End Sub

    Private Sub fcMain_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Shown
        Dim script As String = pOrigineDir & "\" & argLogiciel & ".txt"
        Dim objet() As String
        Static lance As Boolean

        ' Shown comes back each time a module shows this window again after hiding it.
        If lance Then Exit Sub
        lance = True
        Me.Refresh()
        ' IxraNix's first dialogs clear an old installation, its ref\ folder included, before the
        ' script copies the media there.
        If UCase(argLogiciel) = "IXRANIX" Then PreInstallIxraNix()
        If Len(argLogiciel) > 0 And Dir(script) <> "" Then
            Log("Mise à jour " & argLogiciel & " par " & script)
            gNbFichiers = CompterLignes(script)
            traiter_fichier(script)
        End If
        Select Case UCase(argLogiciel)
            Case "IXRANIX"
                InstallIxraNix()
            Case "TRANSCAM", "TELTAREX"
                InstallTransCAM()
                ' Données de référence : ref\sesam32rf.mdb vers la base de facturation de tcsoin.ini
                Dim basefactu As String = ReadIniFile(setupo.filenameini, "general", "basefactu")
                If Dir(argDestinationDirWithAntislash & "ref\sesam32rf.mdb") <> "" And basefactu <> "" Then
                    If Dir(basefactu) <> "" Then majref_bd(argDestinationDirWithAntislash & "ref\sesam32rf.mdb", basefactu)
                End If
            Case "FMAGENDA" : InstallFMagenda()
            Case "FISICCAM" : InstallFISIccam()
            Case "SYNCHRO" : InstallSynchro()
            Case "VIDAL" : InstallVidal()
            Case "IMPORT" : InstallImport()
            Case "HPRIM"
                fhprim_bd = argDestinationDirWithAntislash & "Bd\kermed.mdb"
                Installhprim()
            Case "AUDIOMETRIE", "IMPEDANCEMETRIE", "VIDEO2", "CARDIO", "VEONYS", "LOFFMED", "MATHSTD", "CAPECHO", "LGDT", _
                 "VESTIBULOMETRIE", "SAISIE", "GROSSESSE", "VACCINS", "PREVENTION", "INTEGRATION", "ANESTHESIE", "ALLERGOLOGIE", "MHTML", "PHOTO", "OPHTALMO"
                ' Définition de l'objet écrite par le setup : type*nom court*nom complet*exe lecture*
                ' exe création*mode de gestion*extension*titre fenêtre*titre de l'assistant
                objet = Split(ReadIniFile("fisetup2.ini", "setupixranix", "objet") & "********", "*")
                Installobjets(objet(0), objet(1), objet(2), objet(3), objet(4), objet(5), objet(6), objet(7), objet(8))
        End Select
        Log("Fin de DradaVio " & argLogiciel)
        Me.Close()
    End Sub
End Class
