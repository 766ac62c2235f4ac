' Builds diagnostic and configuration reports as lists of text lines, one list per public
' function. getInfos reads profile settings with GetPrivateProfileInt and GetPrivateProfileString,
' application and DLL versions, mailbox paths and database rows. It also makes a read call to the
' FISISV_* layer (LireConfiguration, SRT_LireVersion, STS_LireVersion, TLA_IdentifierTLA), then
' fetches result structures with FISISV_RecupStruct, checking the returned structure code before
' decoding the buffer with SSVBuffer2Bloc. getInfosSrt repeats only the SRT part, and
' getInfosLecteur walks the reader structures in index order and passes the reader date and
' manufacturer back through ByRef arguments. Option Compare Text makes every "=" string comparison
' in this module case-insensitive.
Option Compare Text

Imports DAO
Imports System.Windows.Forms
Imports ZenveLio.modVersion
Imports Teleservices.structures_publiques_generales
Imports Teleservices.structures_publiques_cps
Imports Teleservices.declare32
Imports ZenveLio.Transmit
Imports ZenveLio.Declarat
Imports Teleservices.Fisisv32

Namespace ZenveLio
Module mInfos
	''' <summary>
	''' Maps a card-type code to a label: "2" gives the CPS label, "1" the Vitale label, and any
	''' other value, including an empty string, is returned unchanged.
	''' </summary>
	Public Function getTypeDeCarteLecteur(ByVal typeIn As String) As String
		If typeIn = "2" Then getTypeDeCarteLecteur = "Carte CPS" Else If typeIn = "1" Then getTypeDeCarteLecteur = "Carte Vitale" Else getTypeDeCarteLecteur = typeIn
	End Function

	''' <summary>
	''' Each line carries a bracketed prefix naming its group, and an empty string separates groups.
	''' Sections depend on settings, so the number of lines varies from one run to the next.
	''' </summary>
	Public Function getInfos() As List(Of String)
		Dim python As Short
		Dim Ok As Integer

		' The FISISV_RecupStruct calls write into this string, so it is pre-filled to the same
		' 32000 length that is passed as the buffer size.
		Dim BufInfo As String = Space(32000)
		Dim Bloc As Teleservices.Structures_publiques_services.SSVBloc

		Dim Version, verFisisv32 As String
		' Shared by every profile-string read below. Each read returns the copied length in L and
		' only Left(ChaineResultat, L) is used, because characters left over from an earlier,
		' longer value stay in the buffer.
		Dim ChaineResultat As String = Space(255)

		Dim ChaineTemp As String
		Dim ChaineLue As String
		Dim modeDev As String
		Dim RSStestCentre As Integer

		Dim L As Integer

		Dim i As Integer

		Dim rstFacture As Recordset

        Dim infos As List(Of String) = New List(Of String)
        ' The function result points at the same list from the start, so the list is also the
        ' result before the final Return is reached.
        getInfos = infos

        Dim DireSESAM As String

        '*************************************
        If (GetPrivateProfileint("general", "encoursagrement", 0, tcecini) = 0) Then
            modeDev = ""
        Else
            modeDev = " [Mode développement - Ctrl+F12=Mode utilisateur]"
        End If
        If G_modedemonstration = True Then
            infos.Add("[STR] TransCAM version " + My.Application.Info.Version.Major.ToString("00") + "." + My.Application.Info.Version.Minor.ToString("00") + "." + My.Application.Info.Version.Build.ToString("00") + "." + My.Application.Info.Version.Revision.ToString("00") + " (Démonstration)" + modeDev)
        Else
            infos.Add("[STR] TransCAM version " + My.Application.Info.Version.Major.ToString("00") + "." + My.Application.Info.Version.Minor.ToString("00") + "." + My.Application.Info.Version.Build.ToString("00") + "." + My.Application.Info.Version.Revision.ToString("00") + modeDev)
        End If

        infos.Add("[STR] Cahier des charges SESAM-Vitale : " + " - CdC 1.40.14")

        If Len("1.40.14.10") > 0 Then infos.Add("[STR] Socle Technique de Référence : " + "1.40.14.10")

		infos.Add("[STR] Type d'O.S. : 7 (Windows 32/64 bits)")

        '*************************************
        infos.Add("")
        infos.Add("[SYS] Dossier Windows : " + Teleservices.declare32.GetWindowsDir())
		infos.Add("[SYS] Dossier Système : " + Teleservices.declare32.GetWindowsSystemDir())

		infos.Add("[SYS] Dossier Temporaire : " + interface_entree_generale_librairie.GetWindowsTempDir())

		infos.Add("[SYS] Fichier galss.ini : " + "c:\windows\galss.ini")

		' Rebuilt from the running assembly's folder and name so that its build date can be read
		' from disk just below.
		Version = My.Application.Info.DirectoryPath + "\" + My.Application.Info.AssemblyName + ".EXE"
        infos.Add("[SYS] Application : " + Version)

        'UPGRADE_WARNING: La comparaison entre Dir et Chaîne a été mise à niveau vers Not et a une gestion de valeur étendue. Cliquez ici pour plus d'informations.
        If Dir(Version) <> "" Then
            If IsDate(FileDateTime(Version)) Then
                infos.Add("[SYS] Date de génération : " + CStr(FileDateTime(Version)))
            End If
        End If

        '*************************************
		Ok = GetPrivateProfileint("general", "paslect", 0, tcecini)
		If Ok <> 0 Then
			infos.Add("[SYS] Mode ""sans lecteur SESAM-Vitale""")
		End If
		'Numéro de version des DLL
		Ok = FISISV_VersionNumber()
		' The version integer is cut by character position. For example, "32326" is shown as "3.26
		' (32 bits)": the third character, then the fourth and fifth, with the first two as the
		' bit count.
		verFisisv32 = Trim(Str(Ok))
		infos.Add("[SYS] Bibliothèque interne d'accès SESAM-Vitale : version " + Mid(verFisisv32, 3, 1) + "." + Mid(verFisisv32, 4, 2) + " (" + Left(verFisisv32, 2) + " bits)")
		Ok = fisuti32DLL.fisuti32_VersionNumber()
		' Here the first character and the last two are used, so "314" is shown as "3.14".
		verFisisv32 = Trim(Str(Ok))
		infos.Add("[SYS] Bibliothèque d'outils FISUTI32 version " + Left(verFisisv32, 1) + "." + Right(verFisisv32, 2) + " (32 bits)")
		'Protocole utilisé
		Ok = GetPrivateProfileint("ParamEnv", "protocole", 2, tcecini)
		RSStestCentre = GetPrivateProfileint("RSS", "centretest", 999, tcecini)
		Select Case Ok
			Case 0 : ChaineTemp = "Xmodem"
			Case 1 : ChaineTemp = "Réseau Santé Social"
			Case 2 : ChaineTemp = "Internet"
			Case 3 : ChaineTemp = "Wanadoo santé"
			Case 4 : ChaineTemp = "Xmodem"
			Case Else : ChaineTemp = "Liberalis"
		End Select
		' RSStest is not a local variable, so this read also updates state outside the function. A
		' nonzero value adds the test-centre number, which defaults to 999 when centretest is
		' missing.
		RSStest = GetPrivateProfileint("RSS", "test", 0, tcecini)
		If RSStest = 0 Then
			infos.Add("[SYS] Télétransmission par : " + ChaineTemp)
		Else
			infos.Add("[SYS] Télétransmission par : " + ChaineTemp + " (MODE TEST centre " + CStr(RSStestCentre) + ")")
		End If

		If icompression = 0 Then
            infos.Add("[SYS] Compression des flux : Désactivée")
        Else
            infos.Add("[SYS] Compression des flux : Activée")
        End If

        If modecentredesante = True Then
            infos.Add("[SYS] Mode Centre de Santé : Activé")
        Else
            infos.Add("[SYS] Mode Centre de Santé : Désactivé")
        End If

        infos.Add("")

		' Runs only when encoursagrement equals 1. It lists the raw integer value of each setting,
		' with 0 standing for both a missing key and an explicit 0.
		If (GetPrivateProfileint("general", "encoursagrement", 0, tcecini)) = 1 Then
			infos.Add("[DBG] tcsoin.ini/general/encoursagrement : " + CStr(GetPrivateProfileint("general", "encoursagrement", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/general/codepinlecteur : " + CStr(GetPrivateProfileint("general", "codepinlecteur", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/general/TestCNDA : " + CStr(GetPrivateProfileint("general", "TestCNDA", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/general/simulTLA : " + CStr(GetPrivateProfileint("general", "simulTLA", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/general/toutTLA : " + CStr(GetPrivateProfileint("general", "toutTLA", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/general/cartevirtuelle : " + CStr(GetPrivateProfileint("general", "cartevirtuelle", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/general/afficheconventionunique : " + CStr(GetPrivateProfileint("general", "afficheconventionunique", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/general/Afficheerreurparcours : " + CStr(GetPrivateProfileint("general", "Afficheerreurparcours", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/general/gestionparcours : " + CStr(GetPrivateProfileint("general", "gestionparcours", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/options/LogErreurSV : " + CStr(GetPrivateProfileint("options", "LogErreurSV", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/options/cartevirtuelle : " + CStr(GetPrivateProfileint("options", "cartevirtuelle", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/RSS/test : " + CStr(GetPrivateProfileint("RSS", "test", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/RSS/centretest : " + CStr(GetPrivateProfileint("RSS", "centretest", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/FORCAGE_DEBUG/typeflux : " + CStr(GetPrivateProfileint("FORCAGE_DEBUG", "typeflux", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/FORCAGE_DEBUG/forcage_type : " + CStr(GetPrivateProfileint("FORCAGE_DEBUG", "forcage_type", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/FORCAGE_DEBUG/destinataire : " + CStr(GetPrivateProfileint("FORCAGE_DEBUG", "destinataire", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/FORCAGE_DEBUG/typeTLA : " + CStr(GetPrivateProfileint("FORCAGE_DEBUG", "typeTLA", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/FORCAGE_DEBUG/agrementradio : " + CStr(GetPrivateProfileint("FORCAGE_DEBUG", "agrementradio", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/FORCAGE_DEBUG/STSMotifAppel : " + CStr(GetPrivateProfileint("FORCAGE_DEBUG", "STSMotifAppel", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/FORCAGE_DEBUG/STSNoPresta : " + CStr(GetPrivateProfileint("FORCAGE_DEBUG", "STSNoPresta", 0, tcecini)))
			infos.Add("[DBG] tcsoin.ini/FORCAGE_DEBUG/entete_fichier : " + CStr(GetPrivateProfileint("FORCAGE_DEBUG", "entete_fichier", 0, tcecini)))
			infos.Add("[DBG] fisisv32.ini/Options/DumpAll : " + CStr(GetPrivateProfileint("Options", "DumpAll", 0, fisisv32ini)))
			infos.Add("[DBG] fisisv32.ini/Options/DumpLast : " + CStr(GetPrivateProfileint("Options", "DumpLast", 0, fisisv32ini)))
		End If

		infos.Add("")

		' Informations contenue dans le fichier INI
        L = GetPrivateProfileString("general", "transcamini", "", ChaineResultat, 255, tcecini)
        ChaineLue = Left(ChaineResultat, L)

        infos.Add("[INI] Fichier de paramétrage général : " + ChaineLue)

        '' lecture du fichier ini
        ' où est le répertoire de windows
        L = GetWindowsDirectory(ChaineResultat, 255)
		ChaineLue = Left(ChaineResultat, L)

		Dim TcsoIni, CheminFisisv32Ini As String
		TcsoIni = ""
		' Because of Option Compare Text, this matches a bare tcsoin.ini name in any letter case,
		' and UCase has no effect on the result. A name that matches is prefixed with the Windows
		' folder; anything else, such as a full path, is shown as it is.
		If UCase(tcecini) = "TCSOIN.ini" Then
			TcsoIni = ChaineLue + "\" + tcecini
		Else
			TcsoIni = tcecini
		End If
		CheminFisisv32Ini = ""
		If UCase(fisisv32ini) = "FISISV32.ini" Then
			CheminFisisv32Ini = ChaineLue + "\" + fisisv32ini
		Else
			CheminFisisv32Ini = fisisv32ini
		End If
		infos.Add("[INI] Fichier de paramétrage local : " + TcsoIni)
		infos.Add("[INI] Fichier de paramétrage FISISV32 : " + CheminFisisv32Ini)


		L = GetPrivateProfileString("general", "basefactu", "", ChaineResultat, 255, tcecini)
		ChaineLue = Left(ChaineResultat, L)
		infos.Add("")
		infos.Add("[BD] Base facturation : " + ChaineLue)

		L = GetPrivateProfileString("general", "basepatient", "", ChaineResultat, 255, tcecini)
		ChaineLue = Left(ChaineResultat, L)
		infos.Add("[BD] Base patients : " + ChaineLue)

		L = GetPrivateProfileString("general", "baseenvoi", "", ChaineResultat, 255, tcecini)
		ChaineLue = Left(ChaineResultat, L)
        infos.Add("[BD] Base d'envoi : " + ChaineLue)

        ' The CCAM base is first looked up in FISIccam.ini. Only when that returns no characters
        ' is tcecini read, with a default pointing to bd\CCAM.mdb under the application folder.
        L = GetPrivateProfileString("general", "baseccam", "", ChaineResultat, 255, "FISIccam.ini")
        If L = 0 Then
            L = GetPrivateProfileString("general", "baseccam", My.Application.Info.DirectoryPath + "\bd\CCAM.mdb", ChaineResultat, 255, tcecini)
        End If
        ChaineLue = Left(ChaineResultat, L)
        infos.Add("[BD] Base CCAM : " + ChaineLue)

        L = GetPrivateProfileString("general", "basedetail", "", ChaineResultat, 255, tcecini)
        ChaineLue = Left(ChaineResultat, L)
        infos.Add("[BD] Base détail : " + ChaineLue)


		'Etat des CPS insérées
		If situcps(situec).Fields IsNot Nothing Then
            Dim iD As String
			iD = TransRecupererIdentFacturation()
			infos.Add("")
			infos.Add("[BAL] Identification de facturation : " + iD)
			infos.Add("[BAL] Boites aux lettres : " + TransRecupererCheminBAL(iD, eBAL.racine_))
			infos.Add("[BAL] Boite aux lettres praticien : " + TransRecupererCheminBAL(iD, eBAL.racine_medecin))
            infos.Add("[BAL] Boite aux lettres d'entrée : " + TransRecupererCheminBAL(iD, eBAL.in_))
            infos.Add("[BAL] Boite aux lettres de sortie : " + TransRecupererCheminBAL(iD, eBAL.out_))
            infos.Add("[BAL] Boite aux lettres des erreurs : " + TransRecupererCheminBAL(iD, eBAL.err_))
            infos.Add("[BAL] Boite aux lettres des conventions : " + TransRecupererCheminBAL(iD, eBAL.conv_))
            infos.Add("[BAL] Boite aux lettres (divers) : " + TransRecupererCheminBAL(iD, eBAL.div_))
        End If

        ' Lets pending window messages run before the reader calls below, which can block while
        ' waiting for the device.
        System.Windows.Forms.Application.DoEvents()
        ' Zero means the configuration was read. The following FISISV_RecupStruct calls then fetch
        ' its parts by index, and each return value is a structure code that must match before the
        ' buffer is decoded.
        Ok = FISISV_LireConfiguration()
        If Ok = 0 Then
            BufInfo = Space(32000)
			Ok = FISISV_RecupStruct(0, BufInfo, 32000)
			If Ok = 60 Then
                Bloc = SSVBuffer2Bloc(BufInfo)
                infos.Add("")
                ' Each version field is split into its first two and last two characters. For
                ' example, "1040" is shown as "10.40".
                infos.Add("[SSV] Version SSV : " + Left(Bloc.Fields(0), 2) + "." + Right(Bloc.Fields(0), 2))
                infos.Add("[SSV] Version GALSS : " + Left(Bloc.Fields(1), 2) + "." + Right(Bloc.Fields(1), 2))
                infos.Add("[SSV] Version PSS : " + Left(Bloc.Fields(2), 2) + "." + Right(Bloc.Fields(2), 2))
			End If
			Ok = FISISV_RecupStruct(1, BufInfo, 32000)
			' Index 1 can hold either a reader description (code 61) or a reader-name and
			' card-type pair (code 67), so both codes are tested on the same result.
			If Ok = 61 Then
                Bloc = SSVBuffer2Bloc(BufInfo)
                infos.Add("[SSV] Constructeur Lecteur : " + Bloc.Fields(0))
                infos.Add("[SSV] Type Lecteur : " + Bloc.Fields(1))
                infos.Add("[SSV] No Série Lecteur : " + Bloc.Fields(2))
                infos.Add("[SSV] OS Lecteur : " + Bloc.Fields(3))
                infos.Add("[SSV] Nbre Logiciels Lecteur : " + Bloc.Fields(4))
                infos.Add("[SSV] Nom Logiciel Lecteur : " + Bloc.Fields(5))
                infos.Add("[SSV] No Version Logiciel Lecteur : " + Bloc.Fields(6))
                infos.Add("[SSV] Date et Heure Lecteur : " + Bloc.Fields(7))
                infos.Add("[SSV] Checksum Logiciel Lecteur : " + Bloc.Fields(8))
			End If
			If Ok = 67 Then
                Bloc = SSVBuffer2Bloc(BufInfo)
                infos.Add("Nom du Lecteur: " + Bloc.Fields(0))
                infos.Add("Type de Carte : " + getTypeDeCarteLecteur(Bloc.Fields(1)))
			End If

			Ok = FISISV_RecupStruct(2, BufInfo, 32000)
			If Ok = 62 Then
                Bloc = SSVBuffer2Bloc(BufInfo)
                infos.Add("[SSV] Version Bibliothèque SSV : " + Bloc.Fields(0))
                infos.Add("[SSV] Libellé fichier tables SSV : " + Bloc.Fields(1))
                infos.Add("[SSV] Version fichier tables SSV : " + Bloc.Fields(2))
                infos.Add("[SSV] Nbre fichiers tables : " + Bloc.Fields(3))
                infos.Add("[SSV] Code régime des orga.dest.: " + Bloc.Fields(4))
                infos.Add("[SSV] Numéro de version RUF: " + Bloc.Fields(5))
			End If
			Ok = FISISV_RecupStruct(3, BufInfo, 32000)
			If Ok = 63 Then
                Bloc = SSVBuffer2Bloc(BufInfo)
                infos.Add("[SSV] Version Bibliothèque GALSS : " + Bloc.Fields(0))
                infos.Add("[SSV] Version Serveur GALSS : " + Bloc.Fields(1))
                infos.Add("[SSV] Version Client GALSS : " + Bloc.Fields(2))
                infos.Add("[SSV] Version Bibliothèque gestion GALSS.INI : " + Bloc.Fields(3))
			End If

			'Recup des autres composants
			infos.Add("")
			' Walks indexes 2 to 99 and keeps only code-64 component entries. Indexes that return
			' other codes, such as 2 and 3 already shown above, are skipped. A negative code ends
			' the walk early.
			For i = 2 To 99
				Ok = FISISV_RecupStruct(i, BufInfo, 32000)
				If Ok < 0 Then Exit For
				If Ok = 64 Then
                    Bloc = SSVBuffer2Bloc(BufInfo)
                    infos.Add("[SSV] " + Bloc.Fields(1) + " : " + Bloc.Fields(2))
				End If
			Next
		Else
            ' Reached when FISISV_LireConfiguration returns nonzero; no structure is fetched in
            ' that case.
            infos.Add("[SSV] " + "(Pas de réponse du lecteur)")
        End If


		'************************************************
		If situcps(situec).Fields IsNot Nothing Then
            'Indique si le SRT est dans le repertoire de Sesam
            If situcps(situec).Fields(12) = "1" Or (situcps(situec).Fields(12) = "2" Or situcps(situec).Fields(12) = "3") And optioncoordination = "O" Then
                L = GetPrivateProfileString("options", "sesamini", "sesam.ini", ChaineResultat, 255, fisisv32ini)
            Else
                L = GetPrivateProfileString("options", "sesamini2", "sesam.ini", ChaineResultat, 255, fisisv32ini)
            End If
        Else
            ' Without card fields, the "sesamini" key is used.
            L = GetPrivateProfileString("options", "sesamini", "sesam.ini", ChaineResultat, 255, fisisv32ini)
        End If
        infos.Add("")
        infos.Add("[SRT] Sesam.ini : " + Left(ChaineResultat, L))
        ' The sesam.ini name just read is used as the file in which the SRT folder is looked up.
        infos.Add("[SRT] Chemin SRT : " + getjcprivateprofilestring("SRT", "Repertoiretable", "", 255, Left(ChaineResultat, L)))

        '' lit le chemin de SESAM-Vitale
        L = GetPrivateProfileString("options", "repdll", "c:\windows", ChaineResultat, 255, fisisv32ini)
        DireSESAM = Mid(ChaineResultat, 1, L)

		Ok = FISISV_SRT_LireVersion()
		If Ok = 0 Then
            Ok = FISISV_RecupStruct(0, BufInfo, 32000)
            ' Code 3600 marks the SRT version structure. Field 6 is listed first even though
            ' fields 0 to 5 follow in order.
            If Ok = 3600 Then
                Bloc = SSVBuffer2Bloc(BufInfo)
                infos.Add("")
                infos.Add("[SRT] Version partie logicielle : " + Bloc.Fields(6))
                infos.Add("[SRT] Version Référentiel : " + Bloc.Fields(0))
                infos.Add("[SRT] Version base CCAM : " + Bloc.Fields(1))
                infos.Add("[SRT] Date Modif Référentiel : " + Bloc.Fields(2))
                infos.Add("[SRT] Variante Référentiel : " + Bloc.Fields(3))
                infos.Add("[SRT] Commentaire Référentiel : " + Bloc.Fields(4))
                infos.Add("[SRT] Révision Référentiel : " + Bloc.Fields(5))
                'Version de SRTW32.DLL
                infos.Add("[SRT] Version SRTW32.DLL : " + VersionToString(VersionInfo(DireSESAM + "\srtw32.dll")))
            End If
        End If

		Ok = FISISV_STS_LireVersion()
		If Ok = 0 Then
			python = 0
			' Fetches indexes 0, 1, 2 and so on, listing only code-3780 entries. Any other
			' positive code is skipped, and the loop stops at the first code of 0 or less.
			Do
				Ok = FISISV_RecupStruct(python, BufInfo, 32000)
				If Ok = 3780 Then
                    Bloc = SSVBuffer2Bloc(BufInfo)
                    infos.Add("")
                    infos.Add("[STS] Identification module : " + Bloc.Fields(0))
                    infos.Add("[STS] Variante : " + Bloc.Fields(3))
                    infos.Add("[STS]     Version module : " + Bloc.Fields(1))
                    infos.Add("[STS]     Version Fichier Tables : " + Bloc.Fields(2))
                    infos.Add("[STS]     Commentaire : " + Bloc.Fields(4))
				End If
				python = python + 1
			Loop Until Ok <= 0
		End If

		' The TLA section appears only in TLA mode. A nonzero result from the identify call adds a
		' no-answer line instead of the details.
		If modeTLA Then
            infos.Add("")
            Ok = FISISV_TLA_IdentifierTLA(G_resVitale, "SV140700")
            If Ok = 0 Then
                Ok = FISISV_RecupStruct(0, BufInfo, 32000)
                If Ok = 65 Then
                    Bloc = SSVBuffer2Bloc(BufInfo)
                    infos.Add("[TLA] Identification : " + Bloc.Fields(0))
                    infos.Add("[TLA] Version Logiciel : " + Bloc.Fields(1))
                    infos.Add("[TLA] Numéro de Série : " + Bloc.Fields(2))
                    infos.Add("[TLA] Type fonctionnel : " + Bloc.Fields(3))
                    infos.Add("[TLA] Entête No FSE : " + Bloc.Fields(4))
                    infos.Add("[TLA] Nbre Identifications de Facturation: " + Bloc.Fields(5))
                End If
            Else
                infos.Add("[TLA] (Pas de réponse du lecteur)")
            End If

        End If
		'********************************
		infos.Add("")
		' Both DLL versions are read from the folder named by the windir environment variable.
		infos.Add("[CPS] Version SSCASW32.DLL : " + VersionToString(VersionInfo(Environ("windir") + "\sscasw32.dll")))
		infos.Add("[CPS] Version CPTABW32.DLL : " + VersionToString(VersionInfo(Environ("windir") + "\cptabw32.dll")))

		' Version de la table ORGADEST
		infos.Add("")
        infos.Add("[ORGADEST] Version de la table : " + getVersionOrgadest())

        infos.Add("")
		' Each AMC table version is read by name from the parameter store in bdd, with an empty
		' string as the default.
		infos.Add("[AMC] Table des conventions : " + interface_entree_generale_librairie.LireParametre(bdd, "VER_CONVENTIONS", ""))
		infos.Add("[AMC] Table des correspondances : " + interface_entree_generale_librairie.LireParametre(bdd, "VER_CORRESPONDANCE", ""))
		infos.Add("[AMC] Table des regroupements : " + interface_entree_generale_librairie.LireParametre(bdd, "VER_REGROUPEMENTS", ""))

		' Infos presentes dans "options.mdb"

		infos.Add("")
		' A DAO snapshot of every parameter whose name starts with FORCAGE (the * is the Jet
		' wildcard), sorted by name. Each row becomes a "nom=valeur" line.
		rstFacture = bdd.OpenRecordset("select * from parametres where nom like 'FORCAGE*' order by nom", RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
		' BOF and EOF are both true only for an empty recordset, which is closed without adding
		' any line.
		If rstFacture.EOF And rstFacture.BOF Then
			rstFacture.Close()
		Else
			While Not rstFacture.EOF
                ' Str puts a leading space before a non-negative number, and Trim removes it, so a
                ' value of 5 is shown as "=5".
                infos.Add(rstFacture.Fields("nom").Value & "=" & Trim(Str(rstFacture.Fields("valeur").Value)))
                rstFacture.MoveNext()
			End While
			rstFacture.Close()
		End If

		Return infos
	End Function

	''' <summary>
	''' Produces the same SRT lines as the matching part of getInfos. Unlike getInfos, it reads
	''' situcps(situec).Fields(12) without first checking that Fields is set, so callers need that
	''' record filled before calling.
	''' </summary>
	Public Function getInfosSrt() As List(Of String)
		Dim infos As List(Of String) = New List(Of String)
		Dim BufInfo As String
		Dim Bloc As Teleservices.Structures_publiques_services.SSVBloc
		Dim ChaineResultat As String = Space(255)
		Dim Ok As Integer

		Dim DireSESAM As String
		Dim L As Integer

		BufInfo = Space(32000)

		' The same precedence applies as in getInfos: field 12 equal to "1" alone selects
		' "sesamini", while "2" or "3" also need optioncoordination "O".
		If situcps(situec).Fields(12) = "1" Or (situcps(situec).Fields(12) = "2" Or situcps(situec).Fields(12) = "3") And optioncoordination = "O" Then
			L = Teleservices.declare32.GetPrivateProfileString("options", "sesamini", "sesam.ini", ChaineResultat, 255, fisisv32ini)
		Else
			L = Teleservices.declare32.GetPrivateProfileString("options", "sesamini2", "sesam.ini", ChaineResultat, 255, fisisv32ini)
		End If
        infos.Add("")
		infos.Add("[SRT] Sesam.ini : " + Left(ChaineResultat, L))
		infos.Add("[SRT] Chemin SRT : " + getjcprivateprofilestring("SRT", "Repertoiretable", "", 255, Left(ChaineResultat, L)))

		'' lit le chemin de SESAM-Vitale
		L = Teleservices.declare32.GetPrivateProfileString("options", "repdll", "c:\windows", ChaineResultat, 255, Teleservices.structures_publiques_generales.fisisv32ini)
		DireSESAM = Mid(ChaineResultat, 1, L)

		Ok = Teleservices.Fisisv32.FISISV_SRT_LireVersion()
		If Ok = 0 Then
			Ok = Teleservices.Fisisv32.FISISV_RecupStruct(0, BufInfo, 32000)
			If Ok = 3600 Then
                Bloc = InterfaceSSV.SSVBuffer2Bloc(BufInfo)
                infos.Add("")
                infos.Add("[SRT] Version partie logicielle : " + Bloc.Fields(6))
                infos.Add("[SRT] Version Référentiel : " + Bloc.Fields(0))
                infos.Add("[SRT] Version base CCAM : " + Bloc.Fields(1))
                infos.Add("[SRT] Date Modif Référentiel : " + Bloc.Fields(2))
                infos.Add("[SRT] Variante Référentiel : " + Bloc.Fields(3))
                infos.Add("[SRT] Commentaire Référentiel : " + Bloc.Fields(4))
                infos.Add("[SRT] Révision Référentiel : " + Bloc.Fields(5))
                'Version de SRTW32.DLL
                infos.Add("[SRT] Version SRTW32.DLL : " + modVersion.VersionToString(VersionInfo(DireSESAM + "\srtw32.dll")))
			End If
        End If
        Return infos
	End Function

    ''' <summary>
    ''' Rearranges a packed timestamp by character position. An input laid out as "AAAABBCCDDEE"
    ''' comes out as "CC/BB/AAAA DD:EE". Mid returns an empty string past the end, so shorter input
    ''' still yields the separators.
    ''' </summary>
    Public Function SpecDate(ByRef p As String) As String
        Return Mid$(p, 7, 2) + "/" + Mid$(p, 5, 2) + "/" + Mid$(p, 1, 4) + " " + Mid$(p, 9, 2) + ":" + Mid$(p, 11, 2)
    End Function

	''' <summary>
	''' Returns reader lines and also fills two ByRef arguments: strDateHeure receives the raw date
	''' buffer when the date read succeeds, and constructeur receives field 0 of the code-61
	''' structure. Both keep their incoming values when those steps do not run.
	''' </summary>
	Public Function getInfosLecteur(ByVal VerDLL As Integer, ByRef strDateHeure As String, ByRef constructeur As String) As List(Of String)

        Dim Bloc As Teleservices.Structures_publiques_services.SSVBloc
        Dim Ok As Integer
        Dim NbLogic, Segment, Composant As Short

        Dim BufStr As String = Space(32000)
        Dim AyantDroit As String = Space(255)

        Dim infos As List(Of String) = New List(Of String)
        getInfosLecteur = infos

        'Info Lecteur
        Ok = FISISV_LireConfiguration()
        If Ok = 0 Then
            'Info Lecteur si version >= 3.2.26
            If VerDLL >= 32270 Then
                Ok = FISISV_LireDateLecteur(G_resVitale, AyantDroit, 255)
                If Ok = 0 Then
                    infos.Add("Date et heure : " + SpecDate(Trim(AyantDroit)))
                    strDateHeure = AyantDroit
                Else
                    infos.Add("Date et heure : pas de réponse du lecteur")
                End If
                infos.Add("**********")
            End If

            'Info Lecteur versions SSV
            BufStr = New String(CChar(" "), 32000)
            Ok = FISISV_RecupStruct(0, BufStr, 32000)

            If Ok = 60 Then
                Bloc = SSVBuffer2Bloc(BufStr)
                infos.Add("Numéro de version des SSV : " + Bloc.Fields(0))
                infos.Add("Numéro de version du GALSS : " + Bloc.Fields(1))
                infos.Add("Numéro de version du PSS   : " + Bloc.Fields(2))
                infos.Add("**********")
            End If

            ' Index 0 held code 60, so reading starts at index 1 and moves forward while the code
            ' is 61 or 67. When the loop ends, Segment points at the first index with another
            ' code, and that index is fetched again below in the hope of a code-62 structure.
            Segment = 0
            Do
                Segment = Segment + 1
                'Info Lecteur
                Ok = FISISV_RecupStruct(Segment, BufStr, 32000)

                If Ok = 61 Then
                    Bloc = SSVBuffer2Bloc(BufStr)
                    constructeur = Bloc.Fields(0)
                    infos.Add("Constructeur : " + Bloc.Fields(0))
                    infos.Add("Type de lecteur : " + Bloc.Fields(1))
                    infos.Add("Numéro de série : " + Bloc.Fields(2))
                    infos.Add("OS lecteur : " + Bloc.Fields(3))
                    infos.Add("Nombre de logiciels : " + Bloc.Fields(4))
                    ' In a code-61 structure the software count is in field 4, followed by four
                    ' fields per software starting at field 5. The first software uses fields 5 to
                    ' 8, the second 9 to 12, and so on. A count of 0 skips the loop.
                    NbLogic = CShort(Trim(Bloc.Fields(4)))

                    Composant = 5
                    For i As Short = 1 To NbLogic
                        infos.Add("Logiciel numéro " + CStr(i) + " : ")

                        infos.Add("     Nom du logiciel : " + Bloc.Fields(CInt(Composant)))

                        infos.Add("     Numéro de version du logiciel : " + Bloc.Fields(CInt(Composant) + 1))

                        infos.Add("     Date de création du logiciel : " + SpecDate(Trim(Bloc.Fields(CInt(Composant) + 2))))
                        infos.Add("     Checksum du logiciel : " + Bloc.Fields(CInt(Composant) + 3))
                        Composant = Composant + 4
                    Next i

                    infos.Add("**********")
                End If
                If Ok = 67 Then
                    Bloc = SSVBuffer2Bloc(BufStr)
                    infos.Add("Nom du Lecteur: " + Bloc.Fields(0))
                    infos.Add("Type de Carte : " + getTypeDeCarteLecteur(Bloc.Fields(1)))
                End If
            Loop While Ok = 61 Or Ok = 67

            'Info Lecteur donnees SSV
            Ok = FISISV_RecupStruct(Segment, BufStr, 32000)

            If Ok = 62 Then
                Bloc = SSVBuffer2Bloc(BufStr)
                infos.Add("N° de version DLL SSV : " + Bloc.Fields(0))
                infos.Add("Libellé du ficher des tables : " + Bloc.Fields(1))
                infos.Add("N° de version des tables : " + Bloc.Fields(2))
                infos.Add("Nombre de fichiers de tables : " + Bloc.Fields(3))

                ' In a code-62 structure the table count is in field 3, followed by pairs starting
                ' at field 4. The first table uses fields 4 and 5, the second 6 and 7.
                NbLogic = CShort(Trim(Bloc.Fields(3)))

                Composant = 4
                For i As Short = 1 To NbLogic
                    infos.Add("Table numéro " + CStr(i) + " : ")

                    infos.Add("     Code régime : " + Bloc.Fields(CInt(Composant)))

                    infos.Add("     Version de fichier org. dest. : " + Bloc.Fields(CInt(Composant) + 1))


                    Composant = Composant + 2
                Next i
                infos.Add("**********")
            End If
            ' Code 63 is expected at the index right after the code-62 one. For example, with
            ' codes 61, 62, 63 at indexes 1, 2, 3, this reads index 3.
            Segment = Segment + 1
            Ok = FISISV_RecupStruct(Segment, BufStr, 32000)

            If Ok = 63 Then
                Bloc = SSVBuffer2Bloc(BufStr)
                infos.Add("N° de version du GALSS : " + Bloc.Fields(0))
                infos.Add("N° de version du GALSS serveur : " + Bloc.Fields(1))
                infos.Add("N° de version du GALSS client : " + Bloc.Fields(2))
                infos.Add("N° de version du GALSS information : " + Bloc.Fields(3))
                infos.Add("**********")
            End If

            ' Component entries follow from the next index onward. The loop stops at the first
            ' code other than 64.
            Do
                Segment = Segment + 1
                Ok = FISISV_RecupStruct(Segment, BufStr, 32000)

                If Ok = 64 Then
                    Bloc = SSVBuffer2Bloc(BufStr)
                    infos.Add("Identifiant du composant : " + Bloc.Fields(0))
                    infos.Add("Libellé : " + Bloc.Fields(1))
                    infos.Add("N° de version : " + Bloc.Fields(2))
                    infos.Add("**********")
                End If
            Loop While Ok = 64
        Else
            ' When FISISV_LireConfiguration fails, fixed no-answer lines are listed in place of
            ' every reader field, and the ByRef arguments are left unchanged.
            infos.Add("Date et heure : pas de réponse du lecteur")
            infos.Add("Numéro de version des SSV   : pas de réponse du lecteur")
            infos.Add("Numéro de version du GALSS : pas de réponse du lecteur")
            infos.Add("Numéro de version du PSS   : pas de réponse du lecteur")
            infos.Add("Constructeur : pas de réponse du lecteur")
            infos.Add("Type de lecteur : pas de réponse du lecteur")
            infos.Add("Numéro de série : pas de réponse du lecteur")
            infos.Add("Système d'exploitation : pas de réponse du lecteur")
            infos.Add("Nombre de logiciels : pas de réponse du lecteur")
            infos.Add("**********")
        End If

    End Function

End Module
End Namespace
