Option Strict Off
Option Explicit On

Imports Teleservices.structures_publiques_generales

Namespace ZenveLio
''' <summary>
''' Editor of one reference table of the tariff base, chosen by typpar before the window is
''' created (the table numbers of the buttons of the SESAM-Vitale settings screen). Each row of the
''' grid is a row of the table: changed rows are rewritten, new rows added, and "Supprimer la
''' ligne" removes the selected rows, when "Enregistrer" is pressed.
''' </summary>
Partial Public Class frmpartab
	Inherits System.Windows.Forms.Form

	''' <summary>Table edited; frmparexclusitu sets it before Load, otherwise typpar chooses it.</summary>
	Protected tableEditee As String = ""
	Private rs As DAO.Recordset
	Private lignesModifiees As New List(Of System.Windows.Forms.DataGridViewRow)
	Private positionsSupprimees As New List(Of Integer)
	Private enchargement As Boolean

	Private Sub frmpartab_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		If tableEditee = "" Then tableEditee = tableDeTyppar(typpar)
		If tableEditee = "" Then
			MsgBox("Table de référence inconnue (" & typpar & ").", MsgBoxStyle.Exclamation)
			Me.Close()
			Exit Sub
		End If
		Label1.Text = "Table " & UCase(tableEditee)
		charger()
	End Sub

	''' <summary>
	''' Names of the local tables behind the table numbers the buttons give (T1 codes, T4 natures
	''' of insurance, T6 prior agreements, T3 qualities of the beneficiary, T12 associations, T17,
	''' A0T2/T2Bis, T15.3, T14 and T14.1, T5Bis).
	''' </summary>
	Public Shared Function tableDeTyppar(ByVal t As Short) As String
		Select Case t
			Case 6 : Return "prestations"
			Case 7 : Return "prestadiv"
			Case 9 : Return "entente"
			Case 10 : Return "prestaqual"
			Case 17 : Return "prestaass"
			Case 20 : Return "t17bis"
			Case 21 : Return "a0t2"
			Case 22 : Return "t153"
			Case 24, 28 : Return "t14"
			Case 27 : Return "t05bis"
			Case Else : Return ""
		End Select
	End Function

	''' <summary>
	''' Reads the whole table: one grid column a field, the row's position in rs in its Tag.
	''' </summary>
	Private Sub charger()
		enchargement = True
		If rs IsNot Nothing Then rs.Close()
		lignesModifiees.Clear()
		positionsSupprimees.Clear()
		Grid1.Rows.Clear()
		Grid1.Columns.Clear()
		rs = bdd.OpenRecordset("select * from " & tableEditee, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
		For i As Integer = 0 To rs.Fields.Count - 1
			Grid1.Columns.Add(rs.Fields(i).Name, rs.Fields(i).Name)
		Next
		Dim position As Integer = 0
		Do While Not rs.EOF
			Dim valeurs(rs.Fields.Count - 1) As Object
			For i As Integer = 0 To rs.Fields.Count - 1
				valeurs(i) = If(IsDBNull(rs.Fields(i).Value), "", rs.Fields(i).Value)
			Next
			Grid1.Rows(Grid1.Rows.Add(valeurs)).Tag = position
			position += 1
			rs.MoveNext()
		Loop
		Grid1.AutoResizeColumns()
		enchargement = False
	End Sub

	Private Sub Grid1_CellValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellValueChanged
		If enchargement Or eventArgs.RowIndex < 0 Then Exit Sub
		Dim ligne As System.Windows.Forms.DataGridViewRow = Grid1.Rows(eventArgs.RowIndex)
		If Not lignesModifiees.Contains(ligne) Then lignesModifiees.Add(ligne)
	End Sub

	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		Dim lignes As New List(Of System.Windows.Forms.DataGridViewRow)
		For Each c As System.Windows.Forms.DataGridViewCell In Grid1.SelectedCells
			If Not c.OwningRow.IsNewRow AndAlso Not lignes.Contains(c.OwningRow) Then lignes.Add(c.OwningRow)
		Next
		If lignes.Count = 0 Then Exit Sub
		If MsgBox("Supprimer " & lignes.Count & " ligne(s) de la table " & UCase(tableEditee) & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
		For Each l As System.Windows.Forms.DataGridViewRow In lignes
			If l.Tag IsNot Nothing Then positionsSupprimees.Add(CInt(l.Tag))
			lignesModifiees.Remove(l)
			Grid1.Rows.Remove(l)
		Next
	End Sub

	''' <summary>
	''' Text of a cell in the type of its field: empty is Null, Yes/No accepts O, Oui, Vrai, True, 1
	''' and -1, numbers take a comma or a point.
	''' </summary>
	Private Function valeurChamp(ByVal f As DAO.Field, ByVal v As Object) As Object
		Dim s As String = If(v Is Nothing OrElse IsDBNull(v), "", CStr(v)).Trim
		If s = "" Then Return System.DBNull.Value
		Select Case f.Type
			Case DAO.DataTypeEnum.dbBoolean
				Return Array.IndexOf(New String() {"O", "OUI", "VRAI", "TRUE", "1", "-1"}, UCase(s)) >= 0
			Case DAO.DataTypeEnum.dbByte, DAO.DataTypeEnum.dbInteger, DAO.DataTypeEnum.dbLong, DAO.DataTypeEnum.dbCurrency, DAO.DataTypeEnum.dbSingle, DAO.DataTypeEnum.dbDouble, DAO.DataTypeEnum.dbDecimal
				Return Val(Replace(s, ",", "."))
			Case DAO.DataTypeEnum.dbDate
				Return CDate(s)
			Case Else
				Return s
		End Select
	End Function

	Private Sub ecrireLigne(ByVal l As System.Windows.Forms.DataGridViewRow)
		For i As Integer = 0 To rs.Fields.Count - 1
			' An AutoNumber field is the table's own.
			If (rs.Fields(i).Attributes And DAO.FieldAttributeEnum.dbAutoIncrField) <> 0 Then Continue For
			rs.Fields(i).Value = valeurChamp(rs.Fields(i), l.Cells(i).Value)
		Next
		rs.Update()
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Try
			For Each l As System.Windows.Forms.DataGridViewRow In lignesModifiees
				If l.IsNewRow Then Continue For
				If l.Tag Is Nothing Then
					rs.AddNew()
				Else
					rs.AbsolutePosition = CInt(l.Tag)
					rs.Edit()
				End If
				ecrireLigne(l)
			Next
			For Each p As Integer In positionsSupprimees
				rs.AbsolutePosition = p
				rs.Delete()
			Next
			' The reference tables now differ from the national ones (as frmparspecia marks it).
			EcrireParametre(bdd, "FORCAGET", 1)
		Catch ex As Exception
			MsgBox("Enregistrement interrompu : " & ex.Message, MsgBoxStyle.Exclamation)
		End Try
		charger()
	End Sub

	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Me.Close()
	End Sub

	Private Sub frmpartab_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		If rs IsNot Nothing Then rs.Close()
		rs = Nothing
	End Sub
End Class

''' <summary>
''' Table the next frmpartab edits (see frmpartab.tableDeTyppar), set by the SESAM-Vitale
''' settings screen before it creates the window.
''' </summary>
Public Module partab
	Public typpar As Short
End Module
End Namespace
