Option Strict Off
Option Explicit On

Namespace ZenveLio
''' <summary>
''' Choice among the conventions the AMC directory returned (AnnuaireAMCService): OK puts the
''' 1-based line chosen in windicechoixcomp and its organism code in wcontchoixcomp; Cancel leaves
''' them as the caller set them.
''' </summary>
Partial Public Class choixconvention
	Inherits System.Windows.Forms.Form

	Public windicechoixcomp As Integer
	Public wcontchoixcomp As String = ""
	Private codes As New List(Of String)

	''' <summary>
	''' One line a result in lv (the list of f); filtre, when not empty, keeps only the results
	''' whose labels contain it. Returns the number of lines.
	''' </summary>
	Public Function remplirlistecompDeResultats(ByVal resultats() As fr.annuaireamc.ws.Resultat, ByVal f As System.Windows.Forms.Form, ByVal lv As System.Windows.Forms.ListView, ByVal filtre As String) As Integer
		lv.Items.Clear()
		codes.Clear()
		If resultats IsNot Nothing Then
			For Each r As fr.annuaireamc.ws.Resultat In resultats
				If filtre <> "" AndAlso InStr(r.libelle_reseau & " " & r.libelle_csr, filtre, CompareMethod.Text) = 0 Then Continue For
				Dim it As New System.Windows.Forms.ListViewItem(r.libelle_reseau)
				it.SubItems.Add(r.libelle_csr)
				it.SubItems.Add(r.code_type_convention)
				lv.Items.Add(it)
				codes.Add(r.code_csr)
			Next
		End If
		If lv.Items.Count > 0 Then lv.Items(0).Selected = True
		Return lv.Items.Count
	End Function

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		If lv1.SelectedIndices.Count = 0 Then Exit Sub
		windicechoixcomp = lv1.SelectedIndices(0) + 1
		wcontchoixcomp = codes(lv1.SelectedIndices(0))
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub lv1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lv1.DoubleClick
		Command1_Click(Command1, New System.EventArgs())
	End Sub
End Class
End Namespace
