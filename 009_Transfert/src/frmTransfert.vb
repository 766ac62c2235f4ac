' Moves stored file paths in a DAO database from one drive letter to another. On load the form
' fills in a default INI path. Command1 reads the database file name from that INI file, opens the
' database and walks three tables, rewriting one path column in each. Each path is rewritten only
' when the file exists at its new location; otherwise its new path is reported. The bdd and rs
' fields are shared across the walk, and the Finally block closes them.
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmTransfert
	Inherits System.Windows.Forms.Form
	
	Private bdd As DAO.Database
	Private nombdd As String
	Private rs As DAO.Recordset
	Dim x As Integer
	Dim varwind As New VB6.FixedLengthString(255)
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		
		' Text2 holds the current drive letter, matched against each path's first character; Text3
		' is the new prefix that replaces it.
		If Text2.Text = "" Then
			MsgBox("Entrez une unité valide")
			Exit Sub
		End If
		If Text3.Text = "" Then
			MsgBox("Entrez une unité valide")
			Exit Sub
		End If
		
		
		Dim myvar As String
		myvar = Space(255)
		'et là tu peux lire le fichier dans lequel se trouve le base de données
		Me.x = GetPrivateProfileString("general", "basefactu", "", myvar, 250, Text1.Text)
		' la ça prend tous les bogus pour ne récupérer que le nom de la base
		
		Me.nombdd = Trim(myvar)
		
		'création de l'objet bdd
		Me.bdd = UpgradeSupport.DAODBEngine_definst.OpenDatabase(nombdd, False, False)
		' The Try starts only after OpenDatabase succeeds, so the Finally block can always close
		' bdd.
		Try
		'changer ici le nom de la table que tu veux interroger...
		Me.rs = bdd.OpenRecordset("select * from reception_arl", DAO.RecordsetTypeEnum.dbOpenDynaset)
		
		'la à chaque récup de donnée
		While rs.EOF = False
			' A Null path becomes "" here, so its row never matches. The match ignores case:
			' "d:\lots\a.txt" matches Text2 "D".
			If UCase(Strings.Left(videsinull(rs.Fields("rec_chemin_fichier")), 1)) = UCase(Text2.Text) Then
				' With "D:\lots\a.txt" and Text3 "E", Right(…, Len-1) keeps ":\lots\a.txt" and
				' gives "E:\lots\a.txt". Dir returns "" when no file exists there.
				If Dir(Text3.Text & Strings.Right(rs.Fields("rec_chemin_fichier").Value, Len(rs.Fields("rec_chemin_fichier").Value) - 1)) <> "" Then
					
					' Edit and Update together write the new path into the current row.
					rs.Edit()
					rs.Fields("rec_chemin_fichier").Value = Text3.Text & Strings.Right(rs.Fields("rec_chemin_fichier").Value, Len(rs.Fields("rec_chemin_fichier").Value) - 1)
					rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
				Else
					
					MsgBox("Fichier " & Text3.Text & Strings.Right(rs.Fields("rec_chemin_fichier").Value, Len(rs.Fields("rec_chemin_fichier").Value) - 1) & " non trouvé")
				End If
				
			End If
			rs.MoveNext()
			
		End While
		
		' Each table's recordset is closed before the next one is opened into the same field.
		rs.Close() : rs = Nothing
		rs = bdd.OpenRecordset("select * from envoi_lot", DAO.RecordsetTypeEnum.dbOpenDynaset)
		
		'la à chaque récup de donnée
		While rs.EOF = False
			
			' The same rewrite rule is applied to env_bal in envoi_lot.
			If UCase(Strings.Left(videsinull(rs.Fields("env_bal")), 1)) = UCase(Text2.Text) Then
				
				
				If Dir(Text3.Text & Strings.Right(rs.Fields("env_bal").Value, Len(rs.Fields("env_bal").Value) - 1)) <> "" Then
					rs.Edit()
					rs.Fields("env_bal").Value = Text3.Text & Strings.Right(rs.Fields("env_bal").Value, Len(rs.Fields("env_bal").Value) - 1)
					rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
				Else
					MsgBox("Fichier " & Text3.Text & Strings.Right(rs.Fields("env_bal").Value, Len(rs.Fields("env_bal").Value) - 1) & " non trouvé")
				End If
			End If
			rs.MoveNext()
			
		End While
		
		rs.Close() : rs = Nothing
		rs = bdd.OpenRecordset("select * from erreurs_rsp", DAO.RecordsetTypeEnum.dbOpenDynaset)
		'la à chaque récup de donnée
		While rs.EOF = False
			
			' The same rule is applied a third time, to erreurs_rsp.
			If UCase(Strings.Left(videsinull(rs.Fields("ersp_chemin_fichier")), 1)) = UCase(Text2.Text) Then
				
				If Dir(Text3.Text & Strings.Right(rs.Fields("ersp_chemin_fichier").Value, Len(rs.Fields("ersp_chemin_fichier").Value) - 1)) <> "" Then
					rs.Edit()
					
					rs.Fields("ersp_chemin_fichier").Value = Text3.Text & Strings.Right(rs.Fields("ersp_chemin_fichier").Value, Len(rs.Fields("ersp_chemin_fichier").Value) - 1)
					rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
				Else
					MsgBox("Fichier " & Text3.Text & Strings.Right(rs.Fields("ersp_chemin_fichier").Value, Len(rs.Fields("ersp_chemin_fichier").Value) - 1) & " non trouvé")
				End If
				
			End If
			rs.MoveNext()
		End While

		MsgBox("Transfert terminé")
		Finally
			' The Finally block also runs after an error in any loop, while rs may still be open.
			If Not rs Is Nothing Then rs.Close()
			rs = Nothing
			bdd.Close()
			bdd = Nothing
		End Try
		
	End Sub
	Private Sub frmTransfert_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Text1.Text = "c:\windows\tcsoin.ini"
	End Sub
	
	'Function videsinull
	
	Function videsinull(ByVal entree) As String
		Dim sss As String
		If IsDBNull(entree.value) = False Then
			sss = entree.value
		Else : sss = ""
		End If
		videsinull = sss
	End Function
End Class
