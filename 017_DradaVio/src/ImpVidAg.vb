' Installs this program's links to outside programs by asking the user for files, writing ini
' settings and editing the Windows registry. InstallVidal and InstallImport both start the same
' way. They settle which settings ini file to use, read a base folder from its [path] help entry
' into MajBdIxranix.vardest, show boxImport, and then act on the choice found in typevidal or
' typeimport. InstallImport hands the 'pk' and 'ppp' choices to lienpagekeeper and lienpaperport.
' Those routines locate a program file, save its path, and write registry values through
' UpdateKey, UpdateKeyBinary and GetKeyValue. The module fields carry state between these steps,
' so destPathimpt and vardest must be set before either link routine runs.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility

Module ImpVidAg
	Public gstrprovi As String
	''' <summary>
	''' Read by InstallImport once boxImport closes: 'exit' stops, 'ppp' and 'pk' choose a link
	''' routine, and any other value writes the generic import paths.
	''' </summary>
	Public typeimport As String
	''' <summary>
	''' Read by InstallVidal once boxImport closes: 'exit' stops, the three known values choose the
	''' registry lookup, fallback path and saved settings, and anything else leads straight to the
	''' file prompt.
	''' </summary>
	Public typevidal As String
	''' <summary>
	''' Shared by lienpagekeeper and lienpaperport to hold the full path of the located program file
	''' or ini file.
	''' </summary>
	Private varfile As String
	Private nondoc As String
	''' <summary>
	''' Set by InstallImport before its dispatch, because lienpaperport writes this folder into the
	''' registry.
	''' </summary>
	Private destPathimpt As String
	Private gstrWinDir As String
	Private msg As String
	Private dgdef As String
	Private Response As String
	Private vardestget As String
	Private x As Integer
	Private l_valeur As String
	Private l_boolean As Boolean

	Public Sub InstallVidal()
		Dim varversion As String
		Dim vardestexe As String
		Dim varpath As String
		varversion = ""
		vardestexe = ""
		On Error GoTo done

		setupo.filenameini = gstrWinDir & "fisim32.ini"
		msg = "Utilisez vous le fichier standard de paramètre de Ixranix ?" & vbCrLf & setupo.filenameini
		dgdef = MsgBoxStyle.YesNo Or MsgBoxStyle.Information ' Button constants
		Response = MsgBox(msg, dgdef, "Lien Vidal")
		' Answering No reopens the file dialog until isdir returns a non-empty result; Cancel
		' jumps to done.
		If Response = vbNo Then
			Do
				fcMain.CmDialog1Open.Title = "Recherche fichier 'fisim32.ini'"
				fcMain.CmDialog1Open.Filter = "fisim32.ini|*.ini"
				fcMain.CmDialog1Open.FileName = ""
				If fcMain.CmDialog1Open.ShowDialog() <> DialogResult.OK Then GoTo done
				setupo.filenameini = fcMain.CmDialog1Open.FileName
			Loop While IxraNix.isdir(setupo.filenameini) = ""
		End If

		vardestget = Space(50)
		' Reads the help entry of section path into the 50-character buffer; the text 'error'
		' comes back when the entry is missing.
		x = fcDeclar.GetPrivateProfileString("path", "help", "error", vardestget, 50, setupo.filenameini)

		' Trims the buffer, drops one final character and then 12 more to get the base folder, so
		' a 30-character trimmed value keeps its first 17.
		MajBdIxranix.vardest = Trim(vardestget)
		MajBdIxranix.vardest = Left(MajBdIxranix.vardest, Len(MajBdIxranix.vardest) - 1)
		MajBdIxranix.vardest = Left(MajBdIxranix.vardest, Len(MajBdIxranix.vardest) - 12)

		boxImport.ShowDialog()

		' Each known type builds a candidate path, first from a registry value and then from a
		' fixed path when isdir reports the first one missing.
		Select Case typevidal
			Case "DICO" ' DICO Vidal version 1.7 CD-ROM
				fcMain.CmDialog1Open.Filter = "vidalcd.exe|vidal.exe|*.exe"
				' On failure GetKeyValue returns vbNullString, so the candidate becomes just
				' "\vidalCD.exe" and isdir decides whether it is usable.
				l_valeur = GetKeyValue(-2147483646, "Software\OVP\VidalCD", "DBPath")
				varpath = l_valeur
				vardestexe = varpath & "\vidalCD.exe"
				vardestexe = IxraNix.isdir(vardestexe)
				If vardestexe = "" Then
					vardestexe = "c:\program files\vidalcd\vidalCD.exe"
				End If
			Case "MDVIDAL" ' MédiaVidal version 3.0.1 ou Vidal 2005 (non testé)
				fcMain.CmDialog1Open.Filter = "vidal.exe|vidalcd.exe|*.exe"
				vardestexe = "c:\mdvidal\vidal.exe"
			Case "THESAURUS" ' Thésaurus Vidal version 3.X
				fcMain.CmDialog1Open.Filter = "vidal.exe|vidalcd.exe|*.exe"
				l_valeur = GetKeyValue(-2147483646, "Software\OVP\TVS", "DBPath")
				varpath = l_valeur
				vardestexe = varpath & "\TVS.exe"
				vardestexe = IxraNix.isdir(vardestexe)
				If vardestexe = "" Then
					vardestexe = "c:\program files\thesaurus\vidal.exe"
				End If
			Case "exit"
				Exit Sub
			Case Else
				vardestexe = ""
		End Select

		' Checking again covers the fixed fallback paths and the empty path from Case Else, which
		' has no lookup of its own.
		vardestexe = IxraNix.isdir(vardestexe)

		' Repeats the warning and the file dialog until the chosen file passes isdir; Cancel jumps
		' to done.
		If vardestexe = "" Then
			Do
				MsgBox("Impossible de trouver le fichier:" & vbCrLf & vbCrLf & "'" & varversion & "'" & vbCrLf & vbCrLf & "Le chemin n'est pas valide." & vbCrLf & "Indiquer un chemin valide pour ce fichier.", MsgBoxStyle.Exclamation, "Attention")
				fcMain.CmDialog1Open.Title = "Recherche fichier 'DRIVE:\" & Mid(varversion, 4) & "'"
				fcMain.CmDialog1Open.FileName = "*.exe"
				If fcMain.CmDialog1Open.ShowDialog() <> DialogResult.OK Then GoTo done
				vardestexe = fcMain.CmDialog1Open.FileName
			Loop While IxraNix.isdir(vardestexe) = ""
		End If

		' Saves the title, executable path and a numeric typevidal code (3, 2 or 4). An unknown
		' type matches no case here but still gets the common settings below.
		Select Case typevidal
			Case "DICO" ' DICO Vidal version 1.7 CD-ROM
				IxraNix.saveini("Dictionnaire VIDAL CD-ROM", "titlebar", "vidal")
				IxraNix.saveini(vardestexe, "pathexe", "vidal")
				IxraNix.saveini(vardestexe, "vidalpathexe", "toolbar")
				IxraNix.saveini("Dictionnaire VIDAL CD-ROM", "vidalname", "toolbar")
				IxraNix.saveini("3", "typevidal", "vidal")
			Case "MDVIDAL" ' MédiaVidal version 3.0.1 ou Vidal 2005 (non testé)
				IxraNix.saveini("MEDIAVIDAL", "titlebar", "vidal")
				IxraNix.saveini(vardestexe, "pathexe", "vidal")
				IxraNix.saveini(vardestexe, "vidalpathexe", "toolbar")
				IxraNix.saveini("MEDIAVIDAL", "vidalname", "toolbar")
				IxraNix.saveini("2", "typevidal", "vidal")
			Case "THESAURUS" ' Thésaurus Vidal version 3.X
				IxraNix.saveini("Thésaurus Vidal Semp", "titlebar", "vidal")
				IxraNix.saveini(vardestexe, "pathexe", "vidal")
				' Cutting 9 characters removes a trailing "vidal.exe", so "C:\T\vidal.exe" gives
				' "C:\T\TVS.exe" for the toolbar entry.
				IxraNix.saveini(Left(vardestexe, Len(vardestexe) - 9) & "TVS.exe", "vidalpathexe", "toolbar")
				IxraNix.saveini("Thésaurus Vidal Semp", "vidalname", "toolbar")
				IxraNix.saveini("4", "typevidal", "vidal")
		End Select

		IxraNix.saveini(MajBdIxranix.vardest & "\bd\mdvidal.mdb", "mdbv", "vidal")
		IxraNix.saveini("2", "seuil", "vidal")
		IxraNix.saveini("yes", "ctllib", "vidal")
		IxraNix.saveini("2", "ctlinter", "vidal")

		' The library is copied only when it exists under vardest, to the path left after cutting
		' the last 9 characters of the executable path.
		If MajBdIxranix.FileExists(MajBdIxranix.vardest & "\Mvcdql32.dll") Then FileCopy(MajBdIxranix.vardest & "\Mvcdql32.dll", Left(vardestexe, Len(vardestexe) - 9) & "Mvcdql32.dll")

		MsgBox("L'installation du Lien Vidal s'est terminée correctement.", MsgBoxStyle.OkOnly, "DALNERIA - CDROM d'installation")
		Exit Sub
done:
		' Error 32755 leaves silently; any other number is shown to the user and the install
		' stops.
		Select Case Err.Number
			Case 32755 ' annulation
				Exit Sub
			Case Else
				MsgBox("Une erreur : '" & Err.Number & "' est intervenue. Echec de l'installation", MsgBoxStyle.OkOnly, "DALNERIA - CDROM d'installation Lien VIDAL")
				Exit Sub
		End Select
	End Sub

	Public Function UpdateKeyBinary(ByRef KeyRoot As Integer, ByRef KeyName As String, ByRef SubKeyName As String, ByRef SubKeyValue As String, ByRef dbword As Short) As Boolean
		Dim lphKey As Integer
		Dim lpdwDisposition As Integer
		Dim SA As fcDeclar.SECURITY_ATTRIBUTES
		Dim lReturn As Integer
		Dim index As Integer
		Dim s As Object

		SA.nLength = 50
		SA.lpSecurityDescriptor = 0
		SA.bInheritHandle = True

		' Opens the key or creates it; any non-zero return skips the write and closes the handle.
		lReturn = fcDeclar.RegCreateKeyEx(KeyRoot, KeyName, 0, "1", 0, 131135, SA, lphKey, lpdwDisposition)

		If lReturn <> 0 Then
			GoTo ErrorHandler
		End If
		' Each pair of hex digits becomes one character: "0006" gives the character codes 0 and 6,
		' and the byte count passed is Len/2 = 2. An empty value sends a single null with a count
		' of 0.
		If SubKeyValue = "" Then
			s = vbNullChar
		Else
			s = ""
			For index = 1 To Len(SubKeyValue) Step 2
				s = s & Chr(CInt("&h" & Mid(SubKeyValue, index, 2)))
			Next index
		End If
		' A dbword of 4 writes the value with type 4; any other dbword, such as the 3 passed by
		' lienpagekeeper, writes it with type 3.
		If dbword = 4 Then

			If SubKeyValue = "" Then
				s = vbNullChar
			Else
				s = ""
				For index = 1 To Len(SubKeyValue) Step 2
					s = s & Chr(CInt("&h" & Mid(SubKeyValue, index, 2)))
				Next index
			End If

			lReturn = fcDeclar.RegSetValueEx(lphKey, SubKeyName, 0, 4, s, Len(SubKeyValue) / 2)
		Else
			lReturn = fcDeclar.RegSetValueEx(lphKey, SubKeyName, 0, 3, s, Len(SubKeyValue) / 2)
		End If
		If lReturn <> 0 Then
			GoTo ErrorHandler
		End If
		' Returns True only when both registry calls return 0; on any failure the handler closes
		' the key and returns False.
		lReturn = fcDeclar.RegCloseKey(lphKey)
		UpdateKeyBinary = True
		Exit Function

ErrorHandler:
		UpdateKeyBinary = False
		lReturn = fcDeclar.RegCloseKey(lphKey)
	End Function

	Public Function GetKeyValue(ByRef KeyRoot As Integer, ByRef KeyName As String, ByRef SubKeyRef As String) As String
		Dim i As Integer
		Dim lReturn As Integer
		Dim lphKey As Integer
		Dim sKeyVal As String
		Dim v As Integer
		Dim dbword As Integer
		Dim Tmp As String
		Dim index As Integer

		sKeyVal = ""

		' RegCreateKey opens the key or creates it when it is missing, so an absent key fails at
		' the query rather than here.
		lReturn = fcDeclar.RegCreateKey(KeyRoot, KeyName, lphKey)
		If lReturn <> 0 Then
			GoTo GetKeyError
		End If

		' i goes in as the buffer size of 1024 and comes back as the number of bytes actually
		' stored.
		Tmp = New String(vbNullChar, 1024) ' Allocate string space
		i = Len(Tmp)

		lReturn = fcDeclar.RegQueryValueEx(lphKey, SubKeyRef, 0, v, Tmp, i)
		If lReturn <> 0 Then
			GoTo GetKeyError
		End If

		' Type 3 and type 4 data may hold nulls, so only the other types are cut at the first null.
		If Not (v = 3 Or v = 4) Then
			' Text types are cut just before the first null, which drops the terminator and the
			' unused buffer.
			Tmp = Left(Tmp, InStr(Tmp, Chr(0), CompareMethod.Text) - 1)
		End If

		Select Case v
			Case 1, 2
				sKeyVal = Tmp
			Case 4
				' Reads the i returned bytes from last to first so the most significant byte
				' leads: stored bytes 06 00 00 00 give "00000006", which is then prefixed with
				' "&h".
				dbword = i
				For index = dbword To 1 Step -1
					sKeyVal = sKeyVal & Right("0" & Hex(Asc(Mid(Tmp, index, 1))), 2)
				Next index
				sKeyVal = "&h" & sKeyVal
				sKeyVal = VB6.Format(sKeyVal, "")
			Case 3
				' Keeps the bytes in stored order, two hex digits each: bytes 01 00 give "0100",
				' the same text form that UpdateKeyBinary accepts.
				dbword = i
				For index = 1 To dbword
					sKeyVal = sKeyVal & Right("0" & Hex(Asc(Mid(Tmp, index, 1))), 2)
				Next index
		End Select

		GetKeyValue = sKeyVal

		lReturn = fcDeclar.RegCloseKey(lphKey)
		Exit Function

GetKeyError: ' Cleanup after an error has occured.

		' On any failure callers get vbNullString, which concatenates as empty text.
		GetKeyValue = vbNullString ' Set the return value to a null string.
		lReturn = fcDeclar.RegCloseKey(lphKey) ' Close the key.

	End Function

	Public Function UpdateKey(ByRef KeyRoot As Integer, ByRef KeyName As String, ByRef SubKeyName As String, ByRef SubKeyValue As String) As Boolean

		Dim lphKey As Integer
		Dim lpdwDisposition As Integer
		Dim SA As fcDeclar.SECURITY_ATTRIBUTES
		Dim lReturn As Integer

		SA.nLength = 50
		SA.lpSecurityDescriptor = 0
		SA.bInheritHandle = True

		lReturn = fcDeclar.RegCreateKeyEx(KeyRoot, KeyName, 0, "1", 0, 131135, SA, lphKey, lpdwDisposition)

		If lReturn <> 0 Then
			GoTo ErrorHandler
		End If

		' An empty value is replaced with one space; because the parameter is ByRef, the caller's
		' variable also becomes " ".
		If SubKeyValue = "" Then
			SubKeyValue = " "
		End If

		' Writes the text as type 1, with its character count as the length.
		lReturn = fcDeclar.RegSetValueEx(lphKey, SubKeyName, 0, 1, SubKeyValue, Len(SubKeyValue))
		If lReturn <> 0 Then
			GoTo ErrorHandler
		End If

		lReturn = fcDeclar.RegCloseKey(lphKey)

		UpdateKey = True
		Exit Function

ErrorHandler:
		UpdateKey = False
		lReturn = fcDeclar.RegCloseKey(lphKey)
	End Function


	Public Sub InstallImport()
		On Error GoTo done
		Dim version As String
		version = ""

		' Unlike InstallVidal, the default ini path comes from Copie.Getpathini.
		setupo.filenameini = Copie.Getpathini("fisim32.ini", gstrWinDir)
		msg = "Utilisez vous le fichier standard de paramètre de Ixranix ?" & vbCrLf & setupo.filenameini
		dgdef = MsgBoxStyle.YesNo Or MsgBoxStyle.Information ' Button constants
		Response = MsgBox(msg, dgdef, "Module Import")
		If Response = vbNo Then
			Do
				fcMain.CmDialog1Open.Title = "Recherche fichier 'fisim32.ini'"
				fcMain.CmDialog1Open.Filter = "fisim32.ini|*.ini"
				fcMain.CmDialog1Open.FileName = ""
				' Cancel here leaves directly instead of passing through done.
				If fcMain.CmDialog1Open.ShowDialog() <> DialogResult.OK Then Exit Sub
				setupo.filenameini = fcMain.CmDialog1Open.FileName
			Loop While IxraNix.isdir(setupo.filenameini) = ""
		End If


		vardestget = Space(50)
		x = fcDeclar.GetPrivateProfileString("path", "help", "error", vardestget, 50, setupo.filenameini)
		MajBdIxranix.vardest = Trim(vardestget)
		MajBdIxranix.vardest = Left(MajBdIxranix.vardest, Len(MajBdIxranix.vardest) - 1)
		MajBdIxranix.vardest = Left(MajBdIxranix.vardest, Len(MajBdIxranix.vardest) - 12)

		' The import folder goes under the folder returned by findbureau when that folder exists,
		' otherwise under vardest, so vardest "C:\APP" gives "C:\APP\Import-Ixranix".
		destPathimpt = fcOutils.findbureau(fcMain.Handle.ToInt32)
		If System.IO.Directory.Exists(destPathimpt) Then
			destPathimpt = destPathimpt & "\Import-Ixranix"
		Else
			destPathimpt = MajBdIxranix.vardest & "\Import-Ixranix"
		End If

		boxImport.ShowDialog()

		Select Case typeimport
			Case "exit"
				Exit Sub
			Case "ppp"
				' lien PaperPort
				lienpaperport()
			Case "pk"
				' Lien PageKeeper (livré avec Olivetti Cp-300 et Cp-130)
				lienpagekeeper()
			Case Else
				IxraNix.saveini(destPathimpt, "repimp", "path")
				IxraNix.saveini(MajBdIxranix.vardest & "\import.exe", "execute", "path")
		End Select

		' Runs after every branch except 'exit', including when a link routine returned early on
		' Cancel, so the folder exists afterwards.
		If Not System.IO.Directory.Exists(destPathimpt) Then
			MkDir(destPathimpt)
		End If

		Exit Sub
done:
		Select Case Err.Number
			Case 32755 ' annulation
				Exit Sub
			Case Else
				MsgBox("Une erreur : '" & Err.Number & "' est intervenue. Echec de l'installation", MsgBoxStyle.OkOnly, "DALNERIA - CDROM d'installation Module Import")
				Exit Sub
		End Select
	End Sub

	''' <summary>
	''' Relies on MajBdIxranix.vardest being set by InstallImport. The registry values are written
	''' before the bitmaps are copied.
	''' </summary>
	Public Sub lienpagekeeper()

		Dim varface As String
		Dim varmask As String
		Dim sf As Object

		sf = True

		' localisation du répertoire de PageKeeper
		varfile = IxraNix.isdir("C:\Program Files\Caere\PageKeeper30\System\PageKeep.exe")
		If varfile = "" Then
			varfile = IxraNix.isdir("C:\Program Files\Caere\PageKeeper30\System\PageKeep.exe")
		End If
		' Cancel leaves the routine, and nothing is written to the registry.
		If varfile = "" Then
			Do
				MsgBox("Impossible de trouver le fichier:" & vbCrLf & "PageKeep.exe" & vbCrLf & "Le chemin n'est pas valide." & vbCrLf & "Indiquer un chemin valide pour ce fichier.", MsgBoxStyle.Exclamation, "Attention")
				fcMain.CmDialog1Open.Title = "Recherche fichier 'DRIVE:\Program Files\Caere\PageKeeper30\System\PageKeep.exe'"
				fcMain.CmDialog1Open.Filter = "PageKeep.exe|*.exe"
				fcMain.CmDialog1Open.FileName = ""
				If fcMain.CmDialog1Open.ShowDialog() <> DialogResult.OK Then Exit Sub
				varfile = fcMain.CmDialog1Open.FileName
				' Cancel leaves; an empty name repeats the prompt. Only a name that isdir
				' accepts ends the loop.
				If varfile = "" Then
				ElseIf IxraNix.isdir(varfile) = "" Then
				Else
					Exit Do
				End If
			Loop
		End If
		' ammène le répertoire jusqu'au programme
		IxraNix.saveini(varfile, "scanexe", "exe")

		'PAGEKEEPER LITE 3.0

		l_valeur = "000000000100000002000000030000000400000005000000"
		' UpdateKeyBinary reads hex text and writes Len/2 bytes, so each 48-digit value in this
		' routine becomes 24 bytes written with type 3.
		l_boolean = UpdateKeyBinary(-2147483647, "SoftWare\Caere Corp\PageKeepLite30\PKbigBar", "BitmapIds", l_valeur, 3)
		l_valeur = "07e10000e60000000ce10000e7000000ea000000eb000000"
		l_boolean = UpdateKeyBinary(-2147483647, "SoftWare\Caere Corp\PageKeepLite30\PKbigBar", "BtnCommands", l_valeur, 3)

		' determine le nom de l'image
		l_valeur = GetKeyValue(-2147483647, "Software\Caere Corp\PageKeepLite30\PKBigBar", "BtnFaces")
		' The text read for BtnFaces is later appended to the program folder as the target file
		' name of the face bitmap.
		varface = l_valeur
		l_valeur = "NULL;NULL;NULL;NULL;JPEG_(*.JPG);ANSI_standard_(*.TXT)"
		l_boolean = UpdateKey(-2147483647, "Software\Caere Corp\PageKeepLite30\PKBigBar", "BtnFormats", l_valeur)

		l_valeur = "imprimante;destinataire fax;destinataire e-mail;Fenêtre PageKeeper;Image vers IxraNix;Texte vers IxraNix"
		l_boolean = UpdateKey(-2147483647, "Software\Caere Corp\PageKeepLite30\PKBigBar", "BtnHoverNoun", l_valeur)

		' determine le nom du mask
		l_valeur = GetKeyValue(-2147483647, "Software\Caere Corp\PageKeepLite30\PKBigBar", "BtnMasks")
		' Likewise, the BtnMasks text becomes the target file name of the mask bitmap.
		varmask = l_valeur

		l_valeur = "000000000100000002000000030000000400000005000000"
		l_boolean = UpdateKeyBinary(-2147483647, "SoftWare\Caere Corp\PageKeepLite30\PKbigBar", "BtnOrder", l_valeur, 3)

		l_valeur = "NULL;NULL;NULL;.\PKVIEW.EXE;C:\IXRANIX\IMPIMG.EXE;C:\IXRANIX\IMPTEXT.EXE"
		l_boolean = UpdateKey(-2147483647, "Software\Caere Corp\PageKeepLite30\PKBigBar", "BtnPrograms", l_valeur)

		l_valeur = "110100001101000011010000110000000000000000000000"
		l_boolean = UpdateKeyBinary(-2147483647, "SoftWare\Caere Corp\PageKeepLite30\PKbigBar", "BtnProps", l_valeur, 3)

		' determine le texte du bouton
		l_valeur = "Imprimer;Envoyer un fax;Envoyer un e-mail;Fenêtre PageKeeper;Image vers IxraNix;Texte vers IxraNix"
		l_boolean = UpdateKey(-2147483647, "Software\Caere Corp\PageKeepLite30\PKBigBar", "BtnText", l_valeur)

		l_valeur = "00000006"
		' With dbword 4, these 8 hex digits become 4 bytes in the given order, written with type
		' 4.
		l_boolean = UpdateKeyBinary(-2147483647, "SoftWare\Caere Corp\PageKeepLite30\PKbigBar", "NumButtons", l_valeur, 4)

		l_valeur = "00000001"
		l_boolean = UpdateKeyBinary(-2147483647, "SoftWare\Caere Corp\PageKeepLite30\PKbigBar", "Reset", l_valeur, 4)


		' Cutting 12 characters removes the 12-character executable name and leaves the folder
		' with its trailing backslash.
		varfile = Left(varfile, Len(varfile) - 12)

		' Each bitmap is copied only when Dir finds the source file under vardest.
		If Dir(MajBdIxranix.vardest & "ref\data\face.bmp", FileAttribute.Normal) <> "" Then
			FileCopy(MajBdIxranix.vardest & "ref\data\face.bmp", varfile & varface)
		End If

		If Dir(MajBdIxranix.vardest & "ref\data\mask.bmp", FileAttribute.Normal) <> "" Then
			FileCopy(MajBdIxranix.vardest & "ref\data\mask.bmp", varfile & varmask)
		End If

	End Sub

	''' <summary>
	''' Raises the first byte of the last 8 hex digits by one and appends the result padded right to
	''' 8 digits: "0000000001000000" gives "000000000100000002000000". "FF" becomes "100", so the
	''' appended block is "10000000".
	''' </summary>
	Public Function ajouthexa(ByRef v_hexa As String) As String
		Dim pgk_dword As String
		pgk_dword = Right(v_hexa, 8)
		Dim pgk_dword1 As String
		Dim index As Short
		pgk_dword1 = Left(pgk_dword, 2)
		pgk_dword1 = Val("&H" & pgk_dword1)
		pgk_dword1 = Hex(Val(pgk_dword1) + 1)
		If Len(pgk_dword1) = 1 Then pgk_dword1 = "0" & pgk_dword1
		For index = 0 To 7
			If Len(pgk_dword1) < 8 Then pgk_dword1 = pgk_dword1 & "0"
		Next index
		ajouthexa = v_hexa & pgk_dword1
	End Function

	''' <summary>
	''' Adds one to the value of the text and left-pads the hex result to 8 digits, so "00000006"
	''' gives "00000007".
	''' </summary>
	Public Function ajouthdbword(ByRef v_dbword As String) As String
		Dim dbw_dbword1 As String
		Dim index As Short
		dbw_dbword1 = Hex(Val(v_dbword) + 1)
		For index = 0 To 7
			If Len(dbw_dbword1) < 8 Then dbw_dbword1 = "0" & dbw_dbword1
		Next index
		ajouthdbword = dbw_dbword1
	End Function

	''' <summary>
	''' Relies on destPathimpt and MajBdIxranix.vardest being set by InstallImport. The program path
	''' comes from cutting the 16 characters "DATA\MAXOPTS.INI", so C:\PAPRPORT\DATA\MAXOPTS.INI
	''' gives C:\PAPRPORT\Paprport.EXE.
	''' </summary>
	Public Sub lienpaperport()
		Dim varscanexe As String
		' localisation du répertoire de PaperPort
		varfile = IxraNix.isdir("C:\PAPRPORT\DATA\MAXOPTS.INI")
		If varfile = "" Then
			varfile = IxraNix.isdir("C:\PAPRPORT\DATA\MAXOPTS.INI")
		End If
		If varfile = "" Then
			Do
				MsgBox("Impossible de trouver le fichier:" & vbCrLf & "MAXOPTS.INI" & vbCrLf & "Le chemin n'est pas valide." & vbCrLf & "Indiquer un chemin valide pour ce fichier.", MsgBoxStyle.Exclamation, "Attention")
				fcMain.CmDialog1Open.Title = "Recherche fichier 'DRIVE:\PAPRPORT\DATA\MAXOPTS.INI'"
				fcMain.CmDialog1Open.Filter = "MAXOPTS.INI|*.ini"
				fcMain.CmDialog1Open.FileName = ""
				If fcMain.CmDialog1Open.ShowDialog() <> DialogResult.OK Then Exit Sub
				varfile = fcMain.CmDialog1Open.FileName
				If varfile = "" Then
				ElseIf IxraNix.isdir(varfile) = "" Then
				Else
					Exit Do
				End If
			Loop
		End If

		' ammène le répertoire jusqu'au programme
		varscanexe = Left(varfile, Len(varfile) - 16) & "Paprport.EXE"
		' capte les informations
		IxraNix.saveini(varscanexe, "scanexe", "exe")
		' The current ini path is kept in nomdoc, and setupo.filenameini is switched to the
		' located file for the three IniTextLink saves below.
		IxraNix.nomdoc = setupo.filenameini
		setupo.filenameini = varfile
		'inserere destPathimpt dans le reg Win32
		l_boolean = UpdateKey(-2147483647, "Software\Visioneer\PaperPort\Directories", "UserExportImportDir", destPathimpt)

		IxraNix.saveini("Rich Text Format (RTF),DOC", "DocumentFormat", "IniTextLink")
		' The command line joins vardest, "imptext.exe " and the earlier ini path as its argument.
		IxraNix.saveini(MajBdIxranix.vardest & "imptext.exe " & IxraNix.nomdoc, "WordProcessor", "IniTextLink")
		IxraNix.saveini("1", "DisplayIcon", "IniTextLink")
		' The comparison ignores case. When the earlier file was c:\windows\fisim32.ini,
		' setupo.filenameini stays on the located file after this routine returns.
		If UCase(IxraNix.nomdoc) <> UCase("c:\windows\fisim32.ini") Then
			setupo.filenameini = IxraNix.nomdoc

			IxraNix.saveini(varfile, "pppini", "importppp")
			' These importppp saves run only after setupo.filenameini has been restored to the
			' earlier ini path.
			IxraNix.saveini(MajBdIxranix.vardest & "imptext.exe ", "WordProcessor", "importppp")

		End If
	End Sub
End Module
