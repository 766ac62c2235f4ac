Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices

''' <summary>
''' Defaults for missing keys are always written to cheminMainIni, whatever IniFile was read.
''' </summary>
Public Module ModuleIni
	
	'Variables pour stocker le chemin vers les fichiers ini
	Public cheminMainIni As String
	Public cheminResults As String
	Public Function GetIni(ByRef section As String, ByRef key As String, ByRef IniFile As String) As Object
		'Cette méthode de recuperer une information se trouvant dans une section donnée dans un fichier Ini
		
		'Cette méthode renvoie la valeur concernée
		Dim TmpString As String = New String(Chr(0), 255)
		Dim TmpLen As Short
		Dim Tmp As Object = Nothing
		
		' The buffer holds 255 characters, so longer values come back cut short. A zero count
		' means the key is missing or its value is empty.
		TmpLen = CShort(declare32.GetPrivateProfileString(section, key, "", TmpString, Len(TmpString), IniFile))
		
		' Only these four keys get a default. Any other missing or empty key returns Nothing.
		If TmpLen = 0 Then
			Select Case key
				Case "insert_base_hprim"
					Call AddToINI("Options", "insert_base_hprim", "0", cheminMainIni)
					Tmp = "0"
				Case "chemin"
					Call AddToINI("HPRIM", "chemin", "", cheminMainIni)
					Tmp = ""
				Case "chemin_dest_HPRIM"
					Call AddToINI("Options", "chemin_dest_HPRIM", "", cheminMainIni)
					Tmp = ""
				Case "Chemin_base_teltarex"
					Tmp = ""
			End Select
		Else
			Tmp = Left(TmpString, InStr(TmpString, Chr(0), CompareMethod.Text) - 1)
		End If
		GetIni = Tmp
	End Function
	
	Public Function AddToINI(ByRef section As String, ByRef key As String, ByRef Value As String, ByRef IniFile As String) As Boolean
		'Cette methode d'ajouter dans le fichier Ini une valeur Value dans une section donnée section et la clé key
		
		Dim ret As Short
		
		ret = CShort(Outils.WritePrivateProfileString(section, key, Value, IniFile))
		' A zero return means the write failed. The user is warned and False is returned.
		If ret = 0 Then
			MsgBox("Kernel32.Dll Failed", MsgBoxStyle.Exclamation)
			AddToINI = False
		Else
			AddToINI = True
		End If
	End Function
End Module
