Option Compare Text
Option Strict Off
Option Explicit On
Module StartupMenu
	
	' variables et constantes statiques
	Public Const gsSTARTMENUKEY As String = "$(Start Menu)"
	Public Const gsPROGMENUKEY As String = "$(Programs)"
	Public Const gsPARENT As String = "Parent"
	
	'===========================================================================================
	' Déclarations des fonctions d'API Windows ou Kernel
	'===========================================================================================
	
	
	Public Declare Function OSfCreateShellLink Lib "vb6stkit.dll" Alias "fCreateShellLink" _
	    (ByVal lpstrFolderName As String, _
	     ByVal lpstrLinkName As String, _
	     ByVal lpstrLinkPath As String, _
	     ByVal lpstrLinkArguments As String, _
	     ByVal fPrivate As Integer, _
	     ByVal sParent As String) As Integer
	
	
	Public Declare Function OSfRemoveShellLink Lib "vb6stkit.dll" Alias "fRemoveShellLink" (ByVal lpstrFolderName As String, ByVal lpstrLinkName As String, ByVal fPrivate As Integer, ByVal sParent As String) As Integer
	
	
	'===========================================================================================
	' Programmes de création des raccourcis dans le menu 'Démarrer/Programme'
	'===========================================================================================
	
	Function CreerRaccourciProgramme(ByRef nomgroupe As String, ByRef nomprogramme As String, ByRef cheminprogramme As String, ByRef argumentsprogramme As String) As Boolean
		
		Dim iRet As Integer
		Dim lpstrGroupe As String
		
		' Any runtime error in the calls below, including a failed DLL load, is passed over
		' and the function then returns False.
		On Error Resume Next
		' With Option Compare Text this match ignores case; the startup group is resolved through
		' finddemarrage and created with fPrivate 0 only.
		If nomgroupe = "Démarrage" Then
			lpstrGroupe = finddemarrage
			iRet = OSfCreateShellLink(lpstrGroupe, nomprogramme, cheminprogramme, argumentsprogramme, 0, gsPROGMENUKEY)
		Else
			' The -1 flag is tried first; the 0 flag is tried only when that call returns zero,
			' and the second result is kept.
			iRet = OSfCreateShellLink(nomgroupe, nomprogramme, cheminprogramme, argumentsprogramme, -1, gsPROGMENUKEY)
			If iRet = 0 Then
				iRet = OSfCreateShellLink(nomgroupe, nomprogramme, cheminprogramme, argumentsprogramme, 0, gsPROGMENUKEY)
			End If
		End If
		CreerRaccourciProgramme = (iRet <> 0)
	End Function
	
End Module
