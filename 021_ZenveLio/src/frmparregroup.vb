Option Strict Off
Option Explicit On

Namespace ZenveLio
''' <summary>
''' CCAM grouping codes (table TB13-1 of the SESAM-Vitale library, valid today) as the CCAM acts
''' use them: code and label, read-only, from the settings screen of SESAM-Vitale.
''' </summary>
Partial Public Class frmparregroup

	Private Sub frmparregroup_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim liste As List(Of Interface_entree_librairie.infosRegroupement) = Interface_entree_librairie.getListeRegroupements()
		' Nothing means the library reported an error, which it has already shown.
		If liste Is Nothing Then Exit Sub
		For Each r As Interface_entree_librairie.infosRegroupement In liste
			ListView1.Items.Add(New System.Windows.Forms.ListViewItem(New String() {r.valeur, r.libelle}))
		Next
		Label1.Text = liste.Count & " code(s) de regroupement au " & Today.ToString("dd/MM/yyyy")
	End Sub

	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Me.Close()
	End Sub
End Class
End Namespace
