' The form works in two stages that share the same fields. The timer tick sets the conventions
' flag from Tag and has the library parse the file into listeConventions or listeRegroupements.
' The OK button then turns the ticked items back into file line numbers and hands them to
' interface_entree_reglement. Both stages rely on the ListView items being added in the same order
' as the list they come from, so an item's Index is also its position in that list. Only the
' convention branch checks mutuelles4, to decide between adding a row and updating one.
Option Strict Off
Option Explicit On

Imports Teleservices.structures_publiques_cps
Imports Teleservices.structures_publiques_generales

Namespace ZenveLio
''' <summary>
''' Import of a GIE file of complementary insurers: conventions into mutuelles4 (Tag "1") or
''' groupings into mutregroup (Tag "2"). The caller sets Tag, fichier (empty: the file is asked
''' for) and enables Timer1 before ShowDialog; the first tick reads the file and lists its lines,
''' all ticked. resultat_frmimptab gets the number of lines imported (0 when nothing was).
''' </summary>
Partial Public Class frmimptab
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Shown in Label1 after a successful read. An empty name after a failed read gets no error
	''' box, so the form closes silently.
	''' </summary>
	Public fichier As String = ""
	''' <summary>
	''' Set on each tick, and True only when Tag is "1"; any other Tag, or none, takes the grouping
	''' branch.
	''' </summary>
	Private conventions As Boolean
	Private listeConventions As New List(Of structures_publiques_sts.frecord)
	Private listeRegroupements As New List(Of structures_publiques_sts.frecordc)

	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		' Disabled first so the import runs once for each showing, even when reading the file
		' outlasts the interval.
		Timer1.Enabled = False
		' Reset before anything can fail, so every early close leaves 0 for the caller.
		resultat_frmimptab = 0
		conventions = CStr(Me.Tag) = "1"
		Dim lu As Boolean
		If conventions Then
			Me.Text = "Importation de la table des conventions"
			lu = Interface_entree_librairie.importtablecomplementairesGIE(OpenFileDialog1, bdd, fichier, listeConventions)
		Else
			Me.Text = "Importation de la table des regroupements"
			lu = Interface_entree_librairie.importtableregroupementGIE(OpenFileDialog1, bdd, fichier, listeRegroupements)
		End If
		If Not lu Then
			If fichier <> "" Then MsgBox("Le fichier " & fichier & " n'a pas pu être lu.", MsgBoxStyle.Exclamation)
			Me.Close()
			Exit Sub
		End If
		Label1.Text = fichier
		remplirListe()
		' With no line read, import stays unavailable and only closing is left.
		Command1.Enabled = ListView1.Items.Count > 0
	End Sub

	Private Sub remplirListe()
		ListView1.Items.Clear()
		' The two layouts have different headers, so the columns are rebuilt on every fill.
		ListView1.Columns.Clear()
		If conventions Then
			For Each c As String In New String() {"Contrat", "Signataire", "Organisme", "Type conv.", "Critère sec.", "Routage", "Hôte", "Domaine"}
				ListView1.Columns.Add(c, 90)
			Next
			For Each r As structures_publiques_sts.frecord In listeConventions
				ListView1.Items.Add(New System.Windows.Forms.ListViewItem(New String() {r.wnumcontrat, r.wlibellesignataire, r.wlibelleorganisme, r.wtypeconvention, r.wcriteresecondaire, r.wroutage, r.whote, r.wdomaine}))
			Next
		Else
			For Each c As String In New String() {"Critère sec.", "Type conv.", "AMC", "Libellé OC", "Libellé type", "Org. signataire", "Libellé OS", "Action"}
				ListView1.Columns.Add(c, 90)
			Next
			For Each r As structures_publiques_sts.frecordc In listeRegroupements
				ListView1.Items.Add(New System.Windows.Forms.ListViewItem(New String() {r.wcritsec, r.wtypconv, r.wAMC, r.wlibelleOC, r.wLibelletyp, r.worgsignataire, r.wlibelleOS, r.waction}))
			Next
		End If
		' Every line starts ticked, so pressing import at once takes the whole file.
		For Each it As System.Windows.Forms.ListViewItem In ListView1.Items
			it.Checked = True
		Next
	End Sub

	''' <summary>
	''' Number (numero) of the mutuelles4 row that already holds this convention for the current
	''' specialty, or "" when it is new.
	''' </summary>
	Private Function mutuelleExistante(ByVal r As structures_publiques_sts.frecord) As String
		Dim specialite As Integer = 0
		' Without a current situation (situec 0 or below) the lookup uses specialty 0.
		If situec > 0 Then specialite = CInt(Val(situcps(situec).Fields(CPS_CODE_SPECIALITE)))
		Dim qd As DAO.QueryDef = bdd.CreateQueryDef("", "PARAMETERS pContrat Text(255), pSpecialite Long; SELECT numero, criteresecondaire FROM mutuelles4 WHERE numcontrat = pContrat AND specialite = pSpecialite")
		qd.Parameters("pContrat").Value = r.wnumcontrat
		qd.Parameters("pSpecialite").Value = specialite
		Dim rs As DAO.Recordset = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenSnapshot)
		mutuelleExistante = ""
		' The secondary criterion is compared in code after trimming both sides, with Null read as
		' empty through videsinull. The first row met with an equal criterion wins, and its numero
		' is returned.
		Do While Not rs.EOF
			If Trim(Teleservices.fonctionsCommunes.videsinull(rs.Fields("criteresecondaire"))) = Trim(r.wcriteresecondaire) Then
				mutuelleExistante = CStr(rs.Fields("numero").Value)
				Exit Do
			End If
			rs.MoveNext()
		Loop
		rs.Close()
	End Function

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Dim choix As New List(Of structures_publiques_sts.ligneSelectionnesCSV)
		For Each it As System.Windows.Forms.ListViewItem In ListView1.CheckedItems
			Dim l As New structures_publiques_sts.ligneSelectionnesCSV
			' The lines of the file are numbered from 1 in wrecord and wrecordc.
			l.index = it.Index + 1
			If conventions Then
				l.numMutuelle = mutuelleExistante(listeConventions(it.Index))
				' ajout is True exactly when no existing row was found; for groupings it is left
				' unset.
				l.ajout = l.numMutuelle = ""
			End If
			choix.Add(l)
		Next
		' With nothing ticked the form stays open and resultat_frmimptab stays 0.
		If choix.Count = 0 Then Exit Sub
		Cursor = System.Windows.Forms.Cursors.WaitCursor
		If conventions Then
			interface_entree_reglement.traiteMAJconventionsGIE(choix)
		Else
			interface_entree_reglement.traitemajregroupementsGIE(choix)
		End If
		Cursor = System.Windows.Forms.Cursors.Default
		' This is the number of ticked lines handed over, not a count of rows the update reports
		' as written.
		resultat_frmimptab = choix.Count
		MsgBox(choix.Count & " ligne(s) importée(s).", MsgBoxStyle.Information)
		Me.Close()
	End Sub

	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Me.Close()
	End Sub

	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		' Acts as a toggle: if any line is unticked, all are ticked; only when every line is
		' already ticked are they all unticked. On an empty list nothing changes.
		Dim cocher As Boolean = ListView1.CheckedItems.Count < ListView1.Items.Count
		For Each it As System.Windows.Forms.ListViewItem In ListView1.Items
			it.Checked = cocher
		Next
	End Sub
End Class
End Namespace
