Option Strict Off
Option Explicit On

Namespace ZenveLio
''' <summary>
''' Saved CCAM entries whose acts changed with the CCAM update (verifierSaisiesEnregistrees fills
''' listeSaisiesModifiees: entry number, then its acts as one line). The entries ticked are
''' removed with supprimerSaisieCCAM.
''' </summary>
Partial Public Class majSaisies
	Inherits System.Windows.Forms.Form

	Public dateOldCCAM As Date
	Public valeurAnciennePAV As String = ""
	Public listeSaisiesModifiees As Dictionary(Of Integer, String)
	Private numeros As New List(Of Integer)

	Private Sub majSaisies_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		List1.Items.Clear()
		numeros.Clear()
		If listeSaisiesModifiees Is Nothing Then Exit Sub
		For Each s As KeyValuePair(Of Integer, String) In listeSaisiesModifiees
			List1.Items.Add(s.Value)
			numeros.Add(s.Key)
		Next
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		If List1.CheckedIndices.Count = 0 Then Exit Sub
		If MsgBox("Supprimer les " & List1.CheckedIndices.Count & " saisie(s) cochée(s) ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
		For i As Integer = List1.Items.Count - 1 To 0 Step -1
			If List1.GetItemChecked(i) Then
				interface_entree_CCAM.supprimerSaisieCCAM(numeros(i))
				listeSaisiesModifiees.Remove(numeros(i))
				numeros.RemoveAt(i)
				List1.Items.RemoveAt(i)
			End If
		Next
	End Sub
End Class
End Namespace
