' Keeps the exchange with Ag2035 in order. It records an import link in Ag2035's FoxPro parameter
' table, removes one FSE's lines from the Ag2035 exchange file, and checks before writing whether
' that file still holds an export. The exchange file path is kept in varag2035c. Whichever of the
' delete or the check runs first fills it from varag2035b. The delete writes the lines it keeps to
' tempag.ag in the application folder, then copies that file back over the exchange file.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices.structures_publiques_generales
Imports Teleservices.fonctionsCommunes
Imports Teleservices.UpgradeSupport
Imports ADODB
Namespace ZenveLio
Partial Public Module mag2035
	
	Public reportmontant2035 As Boolean
	
	
	'Variables de lecture
	
	Public varag2035c As String 'nom du fichier d'échange Ag2035
	Public varag2035n As String 'nom du fichier de données
	
	'variables publiques nécessaires pour calculer les quantités
	Public qteact2035 As Short 'quantité actes facturés
	Public qtepai2035 As Short 'Quantité actes payés
	
	'variables publiques actes facturés et réglés par patient
	Public ag_comptee2035 As String
	Public ag_tiers2035 As String
	Public ag_mut2035 As String 'patient pris en charge MG
	Public ag_prf2035 As String 'patient pris en charge plancher ou forfait Ramed
	Public ag_optccam2035 As Short 'option resultat CCAM si codage ccam
	
	Public traiterretours As Boolean
	
	
	''' <summary>
	''' Stores nomfichierlien under the code nomimport in the agfpar table. A row whose code
	''' matches, ignoring case, is updated only if its libelle differs and the user agrees. With no
	''' match, a new row is added with mswin 2 and delirien 1. A path ending in MDB is only checked
	''' for existence, and nothing is written.
	''' </summary>
	Public Sub majlienag2035(ByRef lienbanque As Object, ByRef nomimport As Object, ByRef nomfichierlien As Object)
		
		Dim nomimporttable As String
		Dim dbs As DAO.Database
		Dim rep As Integer
		
		If lienbanque = "" Then Exit Sub
		
		If Microsoft.VisualBasic.Right(UCase(lienbanque), 3) = "MDB" Then
			
			If Dir(lienbanque) = "" Then
				MsgBox("Impossible de trouver le fichier  " & lienbanque & vbCrLf & "Vérifiez s'il n'a pas été supprimé ou déplacé." & vbCrLf & "Les banques émettrices ne correspondront pas à celles de votre comptabilité. ", MsgBoxStyle.Critical, "Attention")
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			End If
			
			Exit Sub
			
		Else
			
			If Dir(lienbanque) = "" Then
				MsgBox("Impossible de trouver le fichier  " & lienbanque & "  vérifiez s'il n'a pas été supprimé ou déplacé." & Chr(10) & Chr(13) & "Les banques émettrices ne correspondront pas à celles de votre comptabilité. ", MsgBoxStyle.Critical, "Attention")
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
				Exit Sub
			End If
			
			On Error GoTo err_majlien
			
			' DAO opens the path, minus its last ten characters, as a FoxPro 2.0 database, and
			' agfpar is read from there.
			dbs = DAODBEngine_definst.OpenDatabase(Microsoft.VisualBasic.Left(lienbanque, Len(lienbanque) - 10), False, False, "FoxPro 2.0;")
			tb2035 = dbs.OpenRecordset("agfpar", DAO.RecordsetTypeEnum.dbOpenTable, dbOptions)
			
			
			
			' An empty table goes straight to adding the new row.
			If (tb2035.BOF And tb2035.EOF) Then GoTo nouveau
			
			tb2035.MoveFirst()
			
			Do While Not tb2035.EOF
				
				If UCase(videsinull(tb2035.Fields("code"))) = UCase(nomimport) Then
					
					If videsinull(tb2035.Fields("libelle")) <> Trim(nomfichierlien) Then
						rep = MsgBox("Voulez-vous remplacer le lien " & videsinull(tb2035.Fields("libelle")) & " par " & Trim(nomfichierlien), MsgBoxStyle.YesNo)
						
						If rep = MsgBoxResult.Yes Then
							tb2035.Edit()
							tb2035.Fields("libelle").Value = Trim(nomfichierlien)
							tb2035.Update()
						End If
						
					End If
					' The search stops at the first matching code, whether or not it was changed,
					' so no second row is added for that code.
					tb2035.Close()
					dbs.Close()
					Exit Sub
				Else
					tb2035.MoveNext()
				End If
				
			Loop 
nouveau: 
			tb2035.AddNew()
			tb2035.Fields("code").Value = nomimport
			tb2035.Fields("libelle").Value = Trim(nomfichierlien)
			tb2035.Fields("mswin").Value = 2
			tb2035.Fields("delirien").Value = 1
			tb2035.Update()
			tb2035.Close()
			tb2035 = Nothing
			dbs.Close()
			dbs = Nothing
			
			MsgBox("Pour terminer le paramétrage du lien, lancer une réindexation des tables dans Ag2035")
			
			Exit Sub
			
		End If
		
		Exit Sub
		
err_majlien: 
		Select Case Err.Number
			Case 3051 ' Le fichier est ouvert par un atre utilisateur
				MsgBox("Une session d'AG2035 est ouverte !" & vbCrLf & "Fermer cette session pour paramétrer le lien.", MsgBoxStyle.Critical, "Attention")
			Case 3027
				MsgBox("Le lien Ag2035 est en place dans TransCAM" & vbCrLf & "Vous devez paramétrer le lien dans Ag2035 en ajoutant le fichier de recettes que vous venez d'indiquer " & vbCrLf & "comme fichier dans le menu tables/fichiers d'import/export dans Ag2035", MsgBoxStyle.Critical, "Attention")
			Case Else
				MsgBox(" Erreur n° " & CStr(Err.Number) & ". Impossible de paramétrer le lien avec Ag2035. Vérifiez votre configuration.", MsgBoxStyle.Critical, "Attention")
		End Select
		
		' Errors during cleanup are ignored, because dbs or tb2035 may not be open when the error
		' struck.
		On Error Resume Next
		If tb2035 IsNot Nothing Then tb2035.Close()
		dbs.Close()
		Exit Sub
		
	End Sub
	
	''' <summary>
	''' Returns txt up to, but not including, the first character equal to lt, trimmed. Option
	''' Compare Text makes the comparison ignore case. For example, jusqua(" ab;cd", ";") gives
	''' "ab". With no match the whole trimmed text comes back, and an empty txt gives an empty
	''' string.
	''' </summary>
	Public Function jusqua(ByRef txt As String, ByRef lt As String) As String
		
		Dim s As String
		Dim i As Short
		If txt = "" Then jusqua = ""
		
		s = ""
		For i = 1 To Len(txt)
			If Mid(txt, i, 1) <> lt Then
				s = s & Mid(txt, i, 1)
			Else
				Exit For
			End If
		Next 
		jusqua = Trim(s)
		
	End Function
	
	''' <summary>
	''' Rewrites the exchange file without the lines that quote this FSE number. It reads the file
	''' byte by byte, splits it on line feeds and drops carriage returns. Kept lines go to
	''' tempag.ag, which is then copied over the exchange file. Nothing changes when varag2035b is
	''' empty or the file is missing or empty.
	''' </summary>
	Public Function delfseag2035(ByVal fse As Integer)
		
		Dim dbss As DAO.Database
		Dim debut As Date
		Dim ModifierFS As Boolean ' indique si une hmodification de la fse a été réalisée
		Dim tempo As Short
		Dim ligne As String
		Dim caractere As String
		Dim fsetxt As String
		Dim Actxt As String
		Dim texte As String = ""
		caractere = Space(1)
		Dim dir_tempag As String = My.Application.Info.DirectoryPath & "\tempag.ag"
		Dim fseid As String
		Dim longueur As Integer
		
		interface_entree_generale_librairie.Log("Suppression fse ag2035 : " & Trim(Str(fse)) & " pour dossier : " & varag2035b & " ou " & varag2035c)
		
		If varag2035b = "" Then Exit Function
		
		' With no path set, the path is varag2035b minus its last ten characters, followed by
		' ag2035.ag. A path ending in a backslash is taken as a folder and gets that file name. A
		' path ending in a slash is kept as it is.
		If varag2035c = "" Then
			varag2035c = Microsoft.VisualBasic.Left(varag2035b, Len(varag2035b) - 10) & "ag2035.ag"
		Else
			If Microsoft.VisualBasic.Right(varag2035c, 1) = "\" Then
				varag2035c = varag2035c & "ag2035.ag"
				'lien ag2035 -> transact
			ElseIf Microsoft.VisualBasic.Right(varag2035c, 1) = "/" Then 
				'lien transact -> ag2035
			End If
		End If
		
		interface_entree_generale_librairie.Log("Suppression fse ag2035 : " & Trim(Str(fse)) & " pour dossier déterminé : " & varag2035c)
		If varag2035c = "" Then Exit Function
		If Dir(varag2035c) = "" Then Exit Function
		
		'ouverture du fichier d'import export Ag2035
		interface_entree_generale_librairie.Log("Suppression fse ag2035 : " & Trim(Str(fse)) & " pour dossier trouvé : " & varag2035c)
		FileOpen(3, varag2035c, OpenMode.Binary)
		longueur = CInt(LOF(3))
		If longueur = 0 Then
			FileClose(3)
			interface_entree_generale_librairie.Log("Suppression fse ag2035 : longueur nulle : sortie")
			Exit Function
		End If
		
		
		Try
		' Any old tempag.ag is deleted first, because Append mode would otherwise add to its
		' earlier contents. If deleting or opening fails, the exchange file is closed before the
		' error is passed on.
		If Dir(dir_tempag) <> "" Then
			interface_entree_generale_librairie.Log("Suppression fse ag2035 : kill de tempag : " & dir_tempag)
			Kill(dir_tempag)
		End If
		
		'ouvrir le fichier tempag
		FileOpen(2, dir_tempag, OpenMode.Append)
		Catch
			FileClose(3)
			Throw
		End Try
		interface_entree_generale_librairie.Log("Suppression fse ag2035 : open de tempag : " & dir_tempag & " OK")
		
		While Not EOF(3)
			
			FileGet(3, caractere)
			' A line feed ends a line. Because carriage returns are skipped and PrintLine writes
			' its own line end, each kept line gets PrintLine's line ending.
			If Asc(caractere) = 10 Then
				' Numbers above 100000 are searched with the prefix F, smaller ones with FSE, as the
				' whole quoted field, so that 12 does not match FSE123. The Text comparison ignores case.
				If fse > 100000 Then
					If InStr(1, texte, Chr(34) & "F" & Trim(Str(fse)) & Chr(34), CompareMethod.Text) = 0 Then
						PrintLine(2, texte)
					Else
					End If
				Else
					If InStr(1, texte, Chr(34) & "FSE" & Trim(Str(fse)) & Chr(34), CompareMethod.Text) = 0 Then
						PrintLine(2, texte)
					Else
					End If
				End If
				texte = ""
			ElseIf Asc(caractere) = 13 Then 
			Else
				texte = texte & caractere
			End If
			
		End While 
		' The text after the last line feed is kept as it is, without a line end.
		If texte <> "" Then
			If InStr(1, texte, Chr(34) & IIf(fse > 100000, "F", "FSE") & Trim(Str(fse)) & Chr(34), CompareMethod.Text) = 0 Then
				Print(2, texte)
			End If
		End If
		
		interface_entree_generale_librairie.Log("Suppression fse ag2035 : fin traitement de tempag : " & dir_tempag & " OK")
		FileClose(2)
		FileClose(3)
		interface_entree_generale_librairie.Log("Suppression fse ag2035 : copie de : " & dir_tempag & " vers " & varag2035c)
		' The filtered copy replaces the exchange file only after both files are closed. tempag.ag
		' stays in the application folder.
		FileCopy(dir_tempag, varag2035c)
		
		interface_entree_generale_librairie.Log("Fin Suppression fse ag2035 : " & Trim(Str(fse)))
		Exit Function
		
	End Function
	
	''' <summary>
	''' Returns False only when the exchange file ends with byte value 26, which the message treats
	''' as an export result, and the user refuses to delete it. Otherwise it returns True, including
	''' after the deletion and when the file is missing or empty.
	''' </summary>
	Public Function verifierAg2035Ag() As Boolean
		
		Dim caractere As Byte
		Dim Rep As Integer
		Dim titre As String = ""
		Dim msg As String
		Dim tempo As Integer
		
		' Uses the same path resolution as delfseag2035. The result stays in varag2035c for later
		' calls.
		If varag2035c = "" Then
			varag2035c = Microsoft.VisualBasic.Left(varag2035b, Len(varag2035b) - 10) & "ag2035.ag"
		Else
			If Microsoft.VisualBasic.Right(varag2035c, 1) = "\" Then
				varag2035c = varag2035c & "ag2035.ag"
				'lien Transact vers AG2035
			ElseIf Microsoft.VisualBasic.Right(varag2035c, 1) = "/" Then 
				'lien Ag2035 vers Transact
			End If
		End If
		
		If Dir(varag2035c) <> "" And varag2035c <> "" Then
			
			' With a record length of 1, FileGet's position counts bytes, so reading at position
			' LOF fetches the last byte.
			FileOpen(1, varag2035c, OpenMode.Binary, , , 1)
			tempo = CInt(LOF(1))
			
			If tempo > 0 Then
				FileGet(1, caractere, tempo)
				FileClose(1)
				If caractere = 26 Then
					
					titre = "Attention"
					msg = "Le fichier d'échange Ag2035 contient le resultat d'un export." & Chr(10) & Chr(13)
					msg = msg & "Voulez vous l'effacer pour enregistrer ?"
					Rep = MsgBox(msg, MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, titre)
					If Rep = MsgBoxResult.Yes Then
						Kill(varag2035c)
					Else
						Return False
					End If
				End If
			Else
				FileClose(1)
			End If
			
		End If
		
		Return True
		
	End Function
End Module
End Namespace
