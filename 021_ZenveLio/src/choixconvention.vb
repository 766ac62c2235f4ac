Option Strict Off
Option Explicit On

Imports Teleservices.fonctionsCommunes

Namespace ZenveLio
''' <summary>
''' Choice among conventions, those the AMC directory returned (AnnuaireAMCService) or rows of
''' mutuelles4 (the host's afficheChoixConventionOC_*): OK puts the 1-based place of the one chosen
''' in windicechoixcomp and its code in wcontchoixcomp; Cancel sets windicechoixcomp back to 0.
''' </summary>
Partial Public Class choixconvention
	Inherits System.Windows.Forms.Form

	Public windicechoixcomp As Integer
	Public wcontchoixcomp As String = ""
	''' <summary>For each line of the list: its 1-based place in the source, and its code.</summary>
	Private positions As New List(Of Integer)
	Private codes As New List(Of String)

	Private Sub ajouterLigne(ByVal lv As System.Windows.Forms.ListView, ByVal position As Integer, ByVal code As String, ByVal ParamArray colonnes() As String)
		lv.Items.Add(New System.Windows.Forms.ListViewItem(colonnes))
		positions.Add(position)
		codes.Add(code)
	End Sub

	''' <summary>
	''' The first line is chosen until the user picks another, so a single convention can be used
	''' without showing the window.
	''' </summary>
	Private Function finRemplissage(ByVal lv As System.Windows.Forms.ListView) As Integer
		If lv.Items.Count > 0 Then
			lv.Items(0).Selected = True
			windicechoixcomp = positions(0)
			wcontchoixcomp = codes(0)
		End If
		Return lv.Items.Count
	End Function

	''' <summary>
	''' One line a result of the AMC directory in lv (the list of f); filtre, when not empty, keeps
	''' only the results whose labels contain it. Returns the number of lines.
	''' </summary>
	Public Function remplirlistecompDeResultats(ByVal resultats() As fr.annuaireamc.ws.Resultat, ByVal f As System.Windows.Forms.Form, ByVal lv As System.Windows.Forms.ListView, ByVal filtre As String) As Integer
		lv.Items.Clear()
		positions.Clear()
		codes.Clear()
		If resultats IsNot Nothing Then
			For i As Integer = 0 To resultats.Length - 1
				Dim r As fr.annuaireamc.ws.Resultat = resultats(i)
				If filtre <> "" AndAlso InStr(r.libelle_reseau & " " & r.libelle_csr, filtre, CompareMethod.Text) = 0 Then Continue For
				ajouterLigne(lv, i + 1, r.code_csr, r.libelle_reseau, r.libelle_csr, r.code_type_convention)
			Next
		End If
		Return finRemplissage(lv)
	End Function

	''' <summary>
	''' One line a convention of rscor (rows of mutuelles4) in lv; regime_caisse_centre, when not
	''' empty, keeps the conventions whose secondary criterion is empty or is that
	''' regime/fund/centre. Returns the number of lines; the chosen place is the row's place in rscor.
	''' </summary>
	Public Function remplirlistecomp(ByVal rscor As DAO.Recordset, ByVal f As System.Windows.Forms.Form, ByVal lv As System.Windows.Forms.ListView, ByVal regime_caisse_centre As String) As Integer
		lv.Items.Clear()
		positions.Clear()
		codes.Clear()
		If rscor Is Nothing Then Return 0
		If Not (rscor.EOF And rscor.BOF) Then rscor.MoveFirst()
		Dim position As Integer = 0
		Do While Not rscor.EOF
			position += 1
			Dim critere As String = Trim(videsinull(rscor.Fields("criteresecondaire")))
			If regime_caisse_centre = "" OrElse critere = "" OrElse critere = Trim(regime_caisse_centre) Then
				ajouterLigne(lv, position, videsinull(rscor.Fields("numcontrat")), videsinull(rscor.Fields("libellesignataire")), videsinull(rscor.Fields("libelleorganisme")), videsinull(rscor.Fields("typeconvention")))
			End If
			rscor.MoveNext()
		Loop
		Return finRemplissage(lv)
	End Function

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		If lv1.SelectedIndices.Count = 0 Then Exit Sub
		windicechoixcomp = positions(lv1.SelectedIndices(0))
		wcontchoixcomp = codes(lv1.SelectedIndices(0))
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	''' <summary>Closing the shown window other than by OK chooses nothing.</summary>
	Private Sub choixconvention_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		If Me.Visible AndAlso Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then
			windicechoixcomp = 0
			wcontchoixcomp = ""
		End If
	End Sub

	Private Sub lv1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lv1.DoubleClick
		Command1_Click(Command1, New System.EventArgs())
	End Sub
End Class
End Namespace
