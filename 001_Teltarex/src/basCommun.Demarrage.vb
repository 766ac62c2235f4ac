' Starts the Teltarex family of programs and holds the helpers they share. MainCommun runs once at
' launch. It checks which program is running, works out the launch directory, and shows a progress
' form while it does the rest: restoring or reading the ini, making sure Teltarex.mda exists and
' opening the work session, computing version numbers, reading the disk serial and the default
' printer, refreshing the drug base on client machines, and moving staged files out of Nouveau.
' Option Compare Text makes every = comparison, Select Case and text InStr in this module
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DAO
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports CTRLTeltarex
Imports Teleservices.PriseEnChargeAmbulance
Imports Teleservices.PriseEnChargeHospitalisation
Imports Teleservices.PriseEnChargeLPP
Imports Teleservices.PriseEnChargeLunettes
Imports Teleservices.PriseEnChargeDentaire
Imports System.Threading.Thread
Imports System.IO
Imports System.Windows.Forms.MessageBoxIcon
Imports Teleservices.AuthentFSE
Imports Teleservices.classeBdtKali
Imports Teleservices.Apicrypt
Imports Org.BouncyCastle.Asn1.X509
Imports Org.BouncyCastle.X509
Imports Org.BouncyCastle.Asn1.Cms
Imports Teleservices.AutoUpdateFSE
Imports Teleservices.Tiers_Payant.TiersPayantFSE
Imports System.Security.Cryptography.X509Certificates
Imports Teleservices.PreconizationNumError
Imports Teleservices
Imports vidal = Teleservices.API_VIDAL
Imports SyV = Selnevia.v9_SyV

Partial Module BasCommun

    ''' <summary>
    ''' These four names and the three other program names make up the seven executables that
    ''' MainCommun accepts without stopping in the debugger.
    ''' </summary>
    Public Const NomExeParametre As String = "Paramétrage"
    Public Const NomExeSauve As String = "Sauve Recup"
    Public Const NomExeReparation As String = "Réparation Base"
    Public Const NomExeMaj As String = "Maj Pgm"

    ''' <summary>
    ''' Revision part of the assembly version. It is kept apart and never folded into
    ''' Version_soft_complet.
    ''' </summary>
    Public Sous_Sous_Version_soft As Integer
    ''' <summary>
    ''' Set to the launch executable's file date in dd/MM/yy form. It stays "1/1/1900" when that
    ''' date cannot be read.
    ''' </summary>
    Public sDateSoft As String

    Public FlgAdrCnda As Boolean

    ''' <summary>
    ''' FermerBasesTeltarex passes this database's name to FermerBases, or an empty name while it is
    ''' Nothing.
    ''' </summary>
    Public db_medecin As DAO.Database

    Public recette As DAO.Recordset

    ''' <summary>
    ''' Set to NomExeTeltarex in MainCommun. It is the base name of both the .ini in the launch
    ''' directory and the .mda under altybase\.
    ''' </summary>
    Public NomIni As String

    ''' <summary>
    ''' Only when this is set, and the program is not the update program, does MainCommun compare
    ''' and refresh the drug base.
    ''' </summary>
    Public FlgMachineClient As Boolean
    Public RepertoireAltybaseLoocal As String
    Public RepertoireServeur As String
    Public RepertoireAltybaseServeur As String
    Public RepertoireBaseDoc As String
    Public RepertoireBaseCour As String
    Public RepertoireEtalon As String
    Public RepertoireSesamLocal As String
    Public NomCompletAppIniOld As String

    ''' <summary>
    ''' Holds the decimal text of the launch drive's volume serial, with any spaces stripped, or
    ''' "??????" when it cannot be read.
    ''' </summary>
    Public NumSerieDisqueDur As String

    Public NomCompletBaseMed As String

    'déclaration des variables globales
    Public patient As TypePatient


    ' - OLD ....
    Public TbNumMedecin() As Integer

    Sub MainCommun()

        'Charge les bases Teltarex, init les var, etc
        'pour que les programmes arrivent à se connecter à TeltarexMDA

        Dim Err1 As Boolean
        Dim NomCtl As String
        Dim Coupe As String = ""
        Dim Pointe As Integer
        Dim NumLecteur, NumSerie As Short
        Dim NomVolume As New VB6.FixedLengthString(256)

        Dim FentetesTeltarex() As System.Type

        Dim Msg As String
        Dim RetourMsgBox As MsgBoxResult

        Dim NumImp As Integer
        Dim NumDisque As Integer
        Dim videfrm As frmvide1
        Dim RepSoc As String

        Dim objWMIService As String
        Dim objDisk As System.Management.ManagementObject

        Dim SerialNumber As String

        Dim DateMdb As Date ' 1/1/1900
        Dim DateErf As Date ' 1/1/1900

        Dim DateBaseMed As Date
        Dim TbNomFichier() As String

        ' Lets pending window messages run before the wait cursor is shown for the long startup.
        Application.DoEvents()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'Etape 1 Fermer les fentres

        FermeWork()

        ' Only when a Teltarex.mda name is already set is the work session reopened here. On the
        ' first call the name is still empty, and the session is opened later, once the file has
        ' been located.
        If NomCompletTeltarexMda <> "" Then

            InitWorkTeltarex()

        End If

        'Etape 2 Controler que c'est Teltarex qui est lanc.

        NomIni = NomExeTeltarex

        ' Name of the running assembly without extension. It is compared below,
        ' case-insensitively, against the seven known program names.
        NomExe = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)

        If Not (NomExe = NomExeTeltarex Or NomExe = NomExeCompta Or NomExe = NomExeComptaDotnet Or NomExe = NomExeParametre Or NomExe = NomExeSauve Or NomExe = NomExeReparation Or NomExe = NomExeMaj) Then

            ' Stops in the debugger for an unknown program name. Startup is not aborted.
            Debugger.Break()

        End If

        'initialisation des constantes
        InitConst()

        ' These flags are reset first so that the development-path test just below can switch them
        ' back on.
        FlgAccesDirectFrm = False
        FlgDev = False
        FlgControleDecomp = False
        FlgJournal = False
        Parametres.Ecran.FlgForceQuartTiersPourTest = False

        Dim RepLoo As String = My.Application.Info.DirectoryPath
        ' A launch path containing \dev or \bin switches to development mode. The base directory
        ' is then forced to c:\teltarex and the journal is turned on.
        If VB.InStr(My.Application.Info.DirectoryPath, "\dev", CompareMethod.Text) > 0 Or VB.InStr(My.Application.Info.DirectoryPath, "\bin", CompareMethod.Text) > 0 Then
            FlgAdrCnda = True


            'Cas de developpement
            RepLoo = "c:\teltarex"
            ' The journal follows the development flag, so entries are written only in development
            ' mode unless something else enables it.
            FlgDev = True
            FlgJournal = FlgDev
            FlgControleDecomp = False


        End If


        AjouteJournal("Apres chemin", True)


        'init raccourci flgDemo
        flg_demo = True
        flg_sherpa = False

        'Etape 5 Ouvrir la base Teltarex Mdp.mda

        db_exclusif = False

        ' The launch directory is kept both with and without a trailing backslash, and the local
        ' altybase\ folder is derived from it.
        RepertoireLoocal = BasFichier.AjouteSlashRepertoire(RepLoo)
        RepertoireLoocalSansSlash = BasFichier.SupprimeSlashRepertoire(RepLoo)
        RepertoireAltybaseLoocal = RepertoireLoocal & "altybase\"
        ePrescription.basePath = RepertoireAltybaseLoocal

        NomCompletAppExe = RepertoireLoocal & NomExe & ".exe"

        'Passage sur le directory du repertoire de lancement
        ChDir(RepertoireLoocal)

        AjouteJournal("", False)
        AjouteJournal("Démarrage Teltarex", True)

        ' The progress form stays open until the end of MainCommun. MajTMessage writes each step
        ' into its TMessage control.
        videfrm = New frmvide1()
        With videfrm

            .Show()
            Application.DoEvents()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            'Affichage du message
            .LMessage.Visible = True
            .LMessage.Refresh()

            MajTMessage(.TMessage, "Démarrage d'Teltarex ")
            MajTMessage(.TMessage, "Démarrage d'Teltarex - Controle de Teltarex.ini")

            ' Si l'ini n'est pas présent, on le recopie depuis AltySauve
            NomCompletAppIni = RepertoireLoocal & NomIni & ".ini"
            NomCompletAppIniOld = RepertoireLoocal & "AltySauve\" & NomIni & ".ini"
            ' A missing ini is restored from the AltySauve copy, which this routine refreshes
            ' further down after a successful read, so the backup always trails the last good
            ' start.
            If Teleservices.BaseUtil.TestPresenceFichier(NomCompletAppIni) = False Then

                If Teleservices.BaseUtil.TestPresenceFichier(NomCompletAppIniOld) Then
                    CopieFichier(NomCompletAppIniOld, NomCompletAppIni)
                End If

                'On ne peut pas continuer s'il n'y pas le ini
                If Teleservices.BaseUtil.TestPresenceFichier(NomCompletAppIni) = False Then
                    Msg = "Le fichier " & NomCompletAppIni & " est introuvable" & CrLf
                    Msg = Msg & "Teltarex ne peut pas démarrer normalement" & CrLf
                    Msg = Msg & "Utilisez le logiciel Paramétrage d'Teltarex pour créer un nouveau fichier"
                    ' Startup does not stop after this message, and lec_teltarex_ini is still
                    ' called.
                    MsgDefaut(Msg, , "Recherche d'Teltarex.ini")
                End If

            End If

            MajTMessage(.TMessage, "Démarrage d'Teltarex - lecture de Teltarex.ini")
            lec_teltarex_ini() 'Lire les paramètres dans le fichiers .ini

            MajTMessage(.TMessage, "Démarrage d'Teltarex - test Vidal")

            Try

                ' A failing Vidal test is only written to the journal, and startup continues.
                vidal.testVidal()

            Catch ex As Exception
                AjouteJournal("Erreur d'initialisation du VIDAL")
            End Try


            ' Re-applied so that relative paths resolve against the launch directory, whatever the
            ' ini read and the Vidal test left as current directory.
            ChDir(RepertoireLoocal)

            MajTMessage(.TMessage, "Démarrage d'Teltarex - Controle de Teltarex.mda")
            ' The local Teltarex.mda lives in altybase\ under the launch directory.
            NomCompletTeltarexMda = RepertoireAltybaseLoocal & NomIni & ".mda"
            If Teleservices.BaseUtil.TestPresenceFichier(NomCompletTeltarexMda) = False Then

                ' A missing local Teltarex.mda is copied from the server altybase directory when
                ' one exists there.
                If Teleservices.BaseUtil.TestPresenceFichier(RepertoireAltybaseServeur & NomIni & ".mda") Then

                    CopieFichier(RepertoireAltybaseServeur & NomIni & ".mda", NomCompletTeltarexMda)

                End If

            End If

            Call TestVerrouFichier(NomCompletTeltarexMda)


            ' Checked again after the copy attempt, so the message appears only when neither a
            ' local nor a server copy was found.
            If Teleservices.BaseUtil.TestPresenceFichier(NomCompletTeltarexMda) = False Then
                Msg = "Le fichier " & NomCompletTeltarexMda & " est introuvable" & CrLf
                Msg = Msg & "Teltarex ne peut pas démarrer normalement" & CrLf
                MsgDefaut(Msg, , "Recherche d'Teltarex.mda")
            End If

            AjouteJournal("Démarrage d'Teltarex - InitWorkTeltarex")
            ' The work session is opened here with the now-known mda path. Re-entries into
            ' MainCommun reopen it at the top instead.
            InitWorkTeltarex()
            Application.DoEvents()

            '- Lecture de la version du logiciel

            MajTMessage(.TMessage, "Démarrage d'Teltarex - Controle de la Version du logiciel")
            Application.DoEvents()

            ' Minor versions below 100 are scaled by 100, and 0 is treated as 1. For 3.5 this
            ' gives Sous_Version 500 and a complete value of 30500, for 3.0 it gives 100 and
            ' 30100, and for 3.150 it gives 150 and 30150.
            Version_soft = My.Application.Info.Version.Major

            Sous_Version_soft = My.Application.Info.Version.Minor
            If Sous_Version_soft = 0 Then Sous_Version_soft = 1
            If Sous_Version_soft < 100 Then Sous_Version_soft = Sous_Version_soft * 100

            Sous_Sous_Version_soft = My.Application.Info.Version.Revision
            Version_soft_complet = Version_soft * 10000 + Sous_Version_soft
            sDateSoft = "1/1/1900"

            If FlgAccesDirectFrm Then sDateSoft = VB.Format(Now(), "dd/MM/yy")
            ' If the executable's date cannot be read, sDateSoft keeps its earlier value.
            Try

                sDateSoft = VB.Format(FileDateTime(NomCompletAppExe), "dd/MM/yy")

            Catch ex As Exception

            End Try

            AjouteJournal("Démarrage d'Teltarex - sDateSoft")

            Try
                NumSerieDisqueDur = "??????"

                ' When RepLoo has no backslash, Pointe is 0, no WMI query is made, and the serial
                ' stays "??????".
                Pointe = VB.InStr(RepLoo, "\")

                If Pointe > 0 Then
                    ' The drive is the part of RepLoo before the first backslash, so "c:\teltarex"
                    ' queries deviceid 'c:'.
                    objWMIService = "win32_logicaldisk.deviceid='" & VB.Left(RepLoo, Pointe - 1) & "'"
                    objDisk = New Management.ManagementObject(objWMIService)
                    objDisk.Get()

                    ' VolumeSerialNumber comes back as hex text. Base-16 conversion turns
                    ' "1A2B3C4D" into 439041101, and a value of 80000000 or more comes out
                    ' negative because the conversion keeps the sign bit.
                    SerialNumber = objDisk("VolumeSerialNumber").ToString()
                    NumDisque = Convert.ToInt32(SerialNumber, 16)

                    AjouteJournal("Apres getVolumeInfo " & NumDisque)

                End If

                ' The integer is stored as its decimal text through implicit conversion under
                ' Option Strict Off.
                If Pointe > 0 Then NumSerieDisqueDur = NumDisque

                ' Removes every space from the serial text, one at a time, until InStr finds none.
                Do
                    Pointe = VB.InStr(NumSerieDisqueDur, " ", CompareMethod.Text)
                    If Pointe = 0 Then Exit Do
                    NumSerieDisqueDur = VB.Mid(NumSerieDisqueDur, 1, Pointe - 1) & VB.Mid(NumSerieDisqueDur, Pointe + 1)
                Loop


            Catch ex As Exception
                ' Any failure in the WMI query or the conversion is only logged. NumSerieDisqueDur
                ' then keeps "??????" or whatever was set before the failure.
                AjouteJournal("Démarrage d'Teltarex - Erreur GetVolumeInformation : " & vbCrLf & ex.Message)
            End Try

            MajTMessage(.TMessage, "Teltarex controle les imprimantes . . .")
            Application.DoEvents()

            'Initialisation de la variable d'imprimante pour Handicap
            NumImprimanteParDefaut = -1

            ' The ini key defaults to 1, so printers are scanned unless the options section
            ' explicitly sets activerImprimantes to 0.
            If GetPrivateProfileInt("options", "activerImprimantes", 1, tcecini) = 1 Then

                AjouteJournal("Démarrage d'Teltarex - fin controle des imprimantes 111")
                Try
                    ' Msg is reused as the loop variable. NumLecteur starts at 0 and counts
                    ' printers in enumeration order, so the stored value is the zero-based
                    ' position of the default printer. It stays -1 if no printer matches.
                    For Each Msg In Printing.PrinterSettings.InstalledPrinters
                        ' Matches only a printer whose name equals the default device name,
                        ' compared case-insensitively, and that is not "rendering subsystem".
                        If Not (Msg <> Printer.DeviceName Or Msg = "rendering subsystem") Then
                            NumImprimanteParDefaut = NumLecteur
                            Exit For
                        End If
                        NumLecteur = NumLecteur + 1
                    Next

                Catch ex As Exception

                End Try

                AjouteJournal("Démarrage d'Teltarex - fin controle des imprimantes")

            Else
                MajTMessage(.TMessage, "Imprimantes desactivees. . .")
            End If

            Application.DoEvents()

            MajTMessage(.TMessage, "Démarrage d'Teltarex - Sauvegarde fichier ini")
            Application.DoEvents()

            ' Saves the ini just read into AltySauve, which is the copy used for restoration at
            ' the next start.
            Call CopieFichier(NomCompletAppIni, NomCompletAppIniOld)

            MajTMessage(.TMessage, "Démarrage d'Teltarex - CopieFichier")

            If FlgMachineClient And NomExe <> NomExeMaj Then

                MajTMessage(.TMessage, "Démarrage d'Teltarex - Controle de la base médicaments")

                If Teleservices.BaseUtil.TestPresenceFichier(RepertoireAltybaseServeur & "basesemp.mdb") Then

                    ' NomCompletBaseMed points at the server copy only for the first
                    ' getDateVersion call and is then restored, so the local path is what remains
                    ' set afterwards.
                    Dim NomCompletBaseMedOld As String = NomCompletBaseMed
                    NomCompletBaseMed = RepertoireAltybaseServeur & "basesemp.mdb"

                    DateBaseMed = vidal.interface_vidal.getDateVersion()
                    NomCompletBaseMed = NomCompletBaseMedOld
                    ' When there is no local drug base, DateErf stays 1/1/1900. That differs from
                    ' any server date and forces a copy.
                    DateErf = CDate("1/1/1900")
                    If Teleservices.BaseUtil.TestPresenceFichier(NomCompletBaseMed) Then
                        DateErf = vidal.interface_vidal.getDateVersion()
                    End If

                    ' Any difference in either direction replaces the local drug base with the
                    ' server one.
                    If DateBaseMed <> DateErf Then

                        MajTMessage(.TMessage, "Démarrage d'Teltarex - Transfert d'une nouvelle base médicaments")

                        Call EffaceFichier(NomCompletBaseMed)
                        Call CopieFichier(RepertoireAltybaseServeur & "basesemp.mdb", NomCompletBaseMed, False) '06/06/2014

                    End If

                End If

            End If

            AjouteJournal("Démarrage d'Teltarex - TestPresenceRepertoire")
            If BasFichier.TestPresenceRepertoire(RepertoireNouveau) Then

                MajTMessage(.TMessage, "Démarrage d'Teltarex - Controle les fichiers dans Nouveau")

                ' The update program waits with Tempo(1000) before handling the staged files.
                If NomExe = NomExeMaj Then

                    Call Tempo(1000)

                End If

                Call ListeFichiers(RepertoireNouveau, TbNomFichier, True)

                ' NumLecteur is reused as the array index here. Empty entries in the list are
                ' skipped.
                For NumLecteur = 0 To UBound(TbNomFichier)

                    If TbNomFichier(NumLecteur) <> "" Then

                        ' Keeps the path relative to Nouveau. For example, Nouveau\aide\x.pdf is
                        ' copied to aide\x.pdf under the launch directory.
                        NomCtl = RepertoireLoocal & VB.Mid(TbNomFichier(NumLecteur), VB.Len(RepertoireNouveau) + 1)

                        ' The running executable and any .dll file, whatever the letter case, are
                        ' left in Nouveau. Every other file is copied and then deleted from
                        ' Nouveau.
                        If Not (NomCtl = NomCompletAppExe Or System.IO.Path.GetExtension(VB.Mid(TbNomFichier(NumLecteur), VB.Len(RepertoireNouveau) + 1)) = ".dll") Then

                            CopieFichier(TbNomFichier(NumLecteur), NomCtl)
                            EffaceFichier(TbNomFichier(NumLecteur))

                        End If

                    End If

                Next

            End If

            MajTMessage(.TMessage, "")

            AjouteJournal("Démarrage d'Teltarex - message vide")

            .LMessage.Visible = False

        End With

        AjouteJournal("Démarrage d'Teltarex - ReDim TbNumMedecin")
        ' Resets the list to a single element at index 0.
        ReDim TbNumMedecin(0)

        AjouteJournal("Démarrage d'Teltarex - MsgBox")
        If NomExe = NomExeMaj Then

            ' After the update program has moved files, the user is told to relaunch.
            MsgBox(" Teltarex vient de faire une mise à jour de fichiers" & CrLf & CrLf & " Vous devez relancer votre programme", , "Mise à jour de fichiers")

        End If

        AjouteJournal("Démarrage d'Teltarex - videFrm.Close()")
        videfrm.Close()
        videfrm = Nothing

        AjouteJournal("Démarrage d'Teltarex - fin Maincommun")


    End Sub

    '-----------------------------------------------------------
    'Nom de la fonction : Calcul_Classe_Var
    '
    'But de la fonction : Retourne la classe d'un document selon
    '                  son numero
    '
    'Date de creation	: 11/08/1995
    '-----------------------------------------------------------
    Function calcul_classe_var(ByRef num As Integer) As Short
        ' Pads the number to at least three digits with "#000" and returns its first digit. So 512
        ' gives 5, 45 gives "045" and then 0, 1234 gives 1, and -12 gives "-012", whose "-"
        ' evaluates to 0.
        calcul_classe_var = Val(VB.Mid(VB.Compatibility.VB6.Format(num, "#000"), 1, 1))
    End Function

    Public Sub FermerBasesTeltarex()

        ' With no open medical database, FermerBases receives an empty name.
        If IsNothing(db_medecin) Then
            FermerBases("")
        Else
            FermerBases(db_medecin.Name)
        End If

    End Sub

    Public Sub NettoyageRepertoires()

        Dim TbNomFichier() As String
        Dim i As Short
        Dim SourisEnCours As System.Windows.Forms.Cursor

        ' The caller's cursor is saved so it can be put back at the end of the cleanup.
        SourisEnCours = Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor


        EffaceFichiers(RepertoireLoocal & "*.bat")
        EffaceFichiers(RepertoireLoocal & "*.zip")
        EffaceFichiers(RepertoireLoocal & "*.lzh")
        EffaceFichiers(RepertoireLoocal & "*.tmp")
        EffaceFichiers(RepertoireLoocal & "*.bmp")
        ' The active Teltarex.mda sits under altybase\, not in the launch directory that this
        ' pattern targets.
        EffaceFichiers(RepertoireLoocal & "*.mda")
        EffaceFichiers(RepertoireLoocal & "unins*.*")
        EffaceFichiers(RepertoireLoocal & "*.pif")
        EffaceFichiers(RepertoireLoocal & "*.swf")
        EffaceFichiers(RepertoireLoocal & "lha.exe")
        EffaceFichiers(RepertoireLoocal & "copie*.*")
        EffaceFichiers(RepertoireLoocal & "setup*.*")
        EffaceFichiers(RepertoireLoocal & "copy*.*")
        EffaceFichiers(RepertoireLoocal & "kill*.*")
        EffaceFichiers(RepertoireLoocal & "*.isu")
        EffaceFichiers(RepertoireLoocal & "IsStub32.exe")
        EffaceFichiers(RepertoireLoocal & "IsUn32Ex.exe")
        EffaceFichiers(RepertoireLoocal & "mdac_typ.exe")
        EffaceFichiers(RepertoireLoocal & "maj.exe")
        EffaceFichiers(RepertoireLoocal & "_DEISREG.ISR")
        EffaceFichiers(RepertoireLoocal & "_ISREG32.DLL")
        EffaceFichiers(RepertoireLoocal & "BdCorrectif.mdb")
        EffaceFichiers(RepertoireLoocal & "correction.exe")
        EffaceFichiers(RepertoireLoocal & "TestConnexion.exe")
        EffaceFichiers(RepertoireLoocal & "param.ini") '11/05/2006

        ' Every file in the launch directory is listed. Each entry that does not contain "-
        ' copie", in any case, is blanked, and the remaining list is passed to
        ' EffaceListeFichiers.
        ListeFichiers(RepertoireLoocal & "*.*", TbNomFichier, False)

        For i = 0 To UBound(TbNomFichier)

            If VB.InStr(TbNomFichier(i), "- copie", CompareMethod.Text) = 0 Then TbNomFichier(i) = ""

        Next

        EffaceListeFichiers(TbNomFichier)

        ' The whole document\ subdirectory of the launch directory is removed.
        EffaceRepertoire(RepertoireLoocal & "document\") 'Cas particulier ancien repertoire

        EffaceFichiers(RepertoireAltybaseLoocal & "*.zip")
        EffaceFichiers(RepertoireAltybaseLoocal & "*.tmp")
        EffaceFichiers(RepertoireAltybaseLoocal & "*.old")

        ' Removes these named databases from the server altybase directory, on every machine that
        ' runs the cleanup.
        EffaceFichiers(RepertoireAltybaseServeur & "basemedi.mdb")
        EffaceFichiers(RepertoireAltybaseServeur & "basemedi_abs.mdb")
        EffaceFichiers(RepertoireAltybaseServeur & "basered.mdb")
        EffaceFichiers(RepertoireAltybaseServeur & "baseposo.mdb")
        EffaceFichiers(RepertoireAltybaseServeur & "CorBaseSemp.mdb")
        EffaceFichiers(RepertoireAltybaseServeur & "basedef.mdb")
        EffaceFichiers(RepertoireAltybaseServeur & "BdCorrectif.mdb")
        EffaceFichiers(RepertoireAltybaseServeur & "verrou.mdb")

        ' The shared data directories are cleaned of .zip and .tmp files only when the launch
        ' directory is the server directory.
        If RepertoireLoocal = RepertoireServeur Then

            EffaceFichiers(RepertoireBaseDoc & "*.zip")
            EffaceFichiers(RepertoireBaseCour & "*.zip")
            EffaceFichiers(RepertoireEtalon & "*.zip")
            EffaceFichiers(RepertoireSesamLocal & "*.zip")

            EffaceFichiers(RepertoireBaseDoc & "*.tmp")
            EffaceFichiers(RepertoireBaseCour & "*.tmp")
            EffaceFichiers(RepertoireEtalon & "*.tmp")
            EffaceFichiers(RepertoireSesamLocal & "*.tmp")

        Else

        End If

        System.Windows.Forms.Cursor.Current = SourisEnCours


    End Sub

    ''' <summary>
    ''' Builds a French label for a record in messages, from the table's name and, for some tables,
    ''' a field value, followed by " n° " and the record's num. For example, docu_data with classe
    ''' 13 and num 42 gives "la prescription de biologie n° 42". tb is late-bound, and its name is
    ''' matched case-insensitively.
    ''' </summary>
    Public Function s_nom_table(ByRef tb As Object) As String

        'tb de type DAO.Recordset

        Dim nom_table As String

        Select Case tb.name
            Case "patient_data"
                s_nom_table = "le patient"
            Case "consult_data"
                s_nom_table = "la consultation"
            Case "rec_data"
                s_nom_table = "la recette"
            Case "impaye_data"
                ' In impaye_data, type_origine 1 means an invoice and 2 means a remainder. Any
                ' other value falls to "le trop percu".
                If tb("type_origine") = 1 Then
                    s_nom_table = "la facture"
                ElseIf tb("type_origine") = 2 Then
                    s_nom_table = "le reliquat"
                Else
                    s_nom_table = "le trop percu"
                End If
            Case "docu_data"
                Select Case tb("classe")
                    Case 12
                        s_nom_table = "la prescription de médicaments"
                    Case 13
                        s_nom_table = "la prescription de biologie"
                    Case 14
                        s_nom_table = "la prescription de paramédical"
                    Case 16
                        s_nom_table = "la prescription d'imagerie"
                    Case 11
                        s_nom_table = "le courrier envoyé"
                    Case 15
                        s_nom_table = "le courrier recu"
                    Case Else
                        ' An unlisted document classe is shown by its number.
                        s_nom_table = "Le document de la classe " & tb("classe").value
                End Select
            Case "dessin_data"
                s_nom_table = "le document"
            Case "bio_data"
                s_nom_table = "le resultat de biologie"
            Case "image_data"
                s_nom_table = "le resultat d'imagerie"
            Case "dossier_data"
                s_nom_table = "le protocole"
            ' dossier_data and feuillet_data both give the same label.
            Case "feuillet_data"
                s_nom_table = "le protocole"
            Case "var_data"
                s_nom_table = "la variable"
            Case Else
                ' Any other table is named by its own table name.
                s_nom_table = "l'enregistrement de " & tb.name
        End Select

        s_nom_table = s_nom_table & " n° " & tb("num").value

    End Function

End Module
