' Fills the list and combo controls of the frmdefssv form from DAO tables, enables or locks
' buttons and fields for the page selected in ssv, and saves or deletes records for that page. The
' list builders read the regime, caisse-centre, speciality and prestation tables and give each
' entry the record number as ItemData. Entry 0 of the regime and caisse combos means "new", and
' maj_boutons relies on that. maj_enr writes the speciality record first, keeps the number
' UpdateEnr returns in n_specialite, and then uses that number to bring the liaison table in line
' with the prestation list. Option Compare Text makes string comparisons case-insensitive, and
' Option Strict Off lets field values be compared with numbers without a cast.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices
Partial Friend Class frmdefssv
	Inherits System.Windows.Forms.Form
#Region "Déclarations des variables Windows Form Designer"
	Public WithEvents ChargerFichierOrga As System.Windows.Forms.Button
	Public WithEvents ChargerCorrespondances As System.Windows.Forms.Button
#End Region
	
	
	'Function effectue on click  de sur le bouton effacer
	Public Function eff_enr(ByRef n As Integer) As Boolean
		
        ' rs is opened only on page 2, so it can still be Nothing when the close at the end runs.
        Dim rs As DAO.Recordset = Nothing
        ' Only page 2 deletes anything; on every other page the function returns its default,
        ' False.
        Select Case ssv.SelectedIndex
            Case 2
                OuvertureTableClone(rs, Mutuelle)
                ' If SelEnrTb fails, eff_enr stays False and DeleteEnr is skipped.
                If SelEnrTb(n, rs, 0, "") Then
                    eff_enr = ctrl_eff_enr(n)
                End If
                If eff_enr Then
                    DeleteEnr(rs, n)
                End If
		End Select
		
		If rs IsNot Nothing Then
			rs.Close()
		End If
		rs = Nothing
	End Function
	
    'Function controle des enrgistrement Retourne vrai si tout est O.K.
    Public Function ctrl_eff_enr(ByRef n As Integer) As Boolean
        ' The check always allows the delete, so in eff_enr only SelEnrTb decides whether it
        ' happens.
        ctrl_eff_enr = True
    End Function
	
    'Sous programme d'init du contenu du combo Caisse
    Public Sub InitComboCaisse(ByVal num As Short)
		
        CCaisse.Items.Clear()
		
        ' ItemData 0 marks the "new" entry; maj_boutons treats any SelectedIndex above 0 as an
        ' existing caisse and relabels _BAjouter_1 "Modifier".
        CCaisse.Items.Add(New VB6.ListBoxItem("Nouvelle Caisse et Nouveau Centre", 0))
		
        IndexEnr(CaisseCentre, "Num_regime-num_caisse-num_centre")
        ' The index sorts by regime and then by caisse and centre, so the seek lands on the first
        ' row for num and the loop leaves at the first row of another regime; for num 3, only
        ' regime-3 rows are listed.
        SeekEnr(CaisseCentre, ">=", num, 0, 0)
        Do Until CaisseCentre.EOF Or CaisseCentre.NoMatch
            If (CaisseCentre.Fields("num_regime").Value <> num) Then Exit Do
            ' The text reads like "012   -   0034   -   libelle" for caisse 12 and centre 34;
            ' ItemData holds the row's num.
            CCaisse.Items.Add(New VB6.ListBoxItem(VB6.Format(CaisseCentre.Fields("num_caisse").Value, "000") & "   -   " & VB6.Format(CaisseCentre.Fields("num_centre").Value, "0000") & "   -   " + CaisseCentre.Fields("libelle").Value, CaisseCentre.Fields("num").Value))
            CaisseCentre.MoveNext()
        Loop 
        CCaisse.SelectedIndex = 0
		
	End Sub
	
	'Sous programme d'init de la liste des prestations
	Public Sub InitListePrestation()
		
		Dim rs As DAO.Recordset = Nothing
		Dim this As System.Windows.Forms.ListBox
		
		this = lprestation
		this.Items.Clear()
        OuvertureTable(db_com, rs, "ssv_prestation_base")
		IndexEnr(rs, "num")
        ' The seek starts at 1, so rows numbered 0 or below are never reached.
        SeekEnr(rs, ">=", 1)
		Do While Not (rs.EOF)
			If (rs.Fields("num").Value <> 300) Then
				' The prestations kept are those numbered below 100, from 211 to 299, or above
				' 300; for example 150 and 300 are left out and 250 is listed.
				If (rs.Fields("num").Value < 100) Or (rs.Fields("num").Value > 300) Or ((rs.Fields("num").Value > 210) And (rs.Fields("num").Value < 300)) Then
					this.Items.Add(New VB6.ListBoxItem(Trim(rs.Fields("nom").Value), rs.Fields("num").Value))
				End If
			End If
            rs.MoveNext()
        Loop
        rs.Close()
		rs = Nothing
		this = Nothing
		
	End Sub
	
	'Sous programme d'init du contenu du combo specialite
    Public Sub InitComboSpecialite()
		
		Dim rs As DAO.Recordset = Nothing
		Dim this As System.Windows.Forms.ComboBox
		
		this = cspecialite
		this.Items.Clear()
        OuvertureTable(db_com, rs, "ssv_specialite_base")
		' Because the index is on nom, the entries appear in alphabetical order, not in number
		' order.
		IndexEnr(rs, "nom")
		Do While Not (rs.EOF)
			' Records come in name order, so a record whose num exceeds 99 is skipped and the
			' loop goes on. Number 0 is never listed.
			If (rs.Fields("num").Value > 99) Then
				' Numbers above 99 are not listed.
				
			ElseIf (rs.Fields("num").Value > 0) Then 
				' For speciality 5 named "X", the entry reads "05 - X".
				this.Items.Add(New VB6.ListBoxItem(VB6.Format(rs.Fields("num").Value, "00") & " - " + rs.Fields("nom").Value, rs.Fields("num").Value))
			End If
            rs.MoveNext()
        Loop
        rs.Close()
		rs = Nothing
		this = Nothing
		
	End Sub
	
    'Sous programme d'init du contenu du combo regime
    Public Sub InitComboRegime()
		
		Dim rs As DAO.Recordset = Nothing
		Dim this As System.Windows.Forms.ComboBox
		
		this = Cregime
		this.Items.Clear()
        OuvertureTable(db_com, rs, "ssv_regime_base")
		IndexEnr(rs, "num")
		' Entry 0 is the "new regime" choice; maj_boutons unlocks the code, name and type fields
		' only while it is selected.
		this.Items.Add(New VB6.ListBoxItem("00  -  Nouveau Regime", 0))
		Do While Not (rs.EOF)
			' Regime 0 is skipped so it does not repeat the "new" entry.
			If (rs.Fields("num").Value > 0) Then
				this.Items.Add(New VB6.ListBoxItem(VB6.Format(rs.Fields("num").Value, "00") & "  -  " + rs.Fields("nom").Value + "  -  " + rs.Fields("type_destinataire").Value, rs.Fields("num").Value))
			End If
            rs.MoveNext()
        Loop
        rs.Close()
		rs = Nothing
		this = Nothing
		
	End Sub
	
    Public Sub maj_boutons()
        Dim codedest As String = ""
        Dim newcodeinfo As String = ""
        Dim codeinfo As String = ""
        Dim rs As DAO.Recordset = Nothing

        ' These are the defaults; each page case below overrides the buttons it uses.
        enregistre.Enabled = flg_sherpa
        efface.Enabled = False
        ajoute.Enabled = False

        Select Case ssv.SelectedIndex

            Case 0

                enregistre.Enabled = flg_sherpa
                efface.Enabled = flg_sherpa
                ajoute.Enabled = flg_sherpa

            Case 1

                ' Updating needs both a file selected in the list and Medecin.flg_cps set.
                maj_soft.Enabled = ((File.SelectedIndex > -1) And (Medecin.flg_cps = True))
                ' Checks only the lengths: 8 characters of date and 4 of time.
                BMajDateHeure.Enabled = (Len(TDateLecteur.Text) = 8) And (Len(THeureLecteur.Text) = 4)

            Case 2

                ajoute.Enabled = False
                efface.Enabled = False
                enregistre.Enabled = False

            Case 3

                _BSupprimer_0.Enabled = False
                ' Adding a regime needs a code above 0 with the "new regime" entry selected, as
                ' well as flg_sherpa.
                _BAjouter_0.Enabled = ((Val(TCodeRegime.Text) > 0) And (Cregime.SelectedIndex = 0)) And flg_sherpa
                efface.Enabled = flg_sherpa
                ajoute.Enabled = flg_sherpa

                SSCaisse.Visible = True
                TCodeRegime.Enabled = (Cregime.SelectedIndex = 0)
                TNomRegime.Enabled = (Cregime.SelectedIndex = 0)
                TTypeRegime.Enabled = (Cregime.SelectedIndex = 0)

                _BSupprimer_1.Enabled = (CCaisse.SelectedIndex > 0) And flg_sherpa
                If (CCaisse.SelectedIndex > 0) Then _BAjouter_1.Text = "Modifier" Else _BAjouter_1.Text = "Ajouter"
                ' Val gives 0 for non-numeric text, so "abc" as the caisse code keeps the button
                ' off; the centre, destinataire and code informatique texts also need at least 3
                ' characters.
                _BAjouter_1.Enabled = ((Val(TCodeCaisse.Text) > 0) And (Len(TCodeCentre.Text) > 2) And _
                                         (Val(TCodeRegime.Text) > 0) And _
                                         (Val(TCodeDestinataire.Text) > 0) And (Len(TCodeDestinataire.Text) > 2) And _
                                         (Len(TCodeinformatique.Text) > 2)) And flg_sherpa

                ' Val("7") falls in the list and locks both fields; Val("3") goes to Case Else and
                ' unlocks them.
                Select Case Val(TCodeRegime.Text)

                    ' codedest and codeinfo hold the current values, so for these regimes both
                    ' fields are locked and keep their content.
                    Case 1, 2, 4, 5, 6, 7, 8, 9, 10, 12, 14, 15, 16, 90, 91, 92, 93, 94, 95, 96

                        codedest = TCodeDestinataire.Text
                        codeinfo = TCodeinformatique.Text
                        TCodeDestinataire.Enabled = False
                        TCodeinformatique.Enabled = False
                        TCodeDestinataire.Text = codedest
                        TCodeinformatique.Text = codeinfo

                    Case Else

                        TCodeDestinataire.Enabled = True
                        TCodeinformatique.Enabled = True
                End Select

            Case 4

                ' The TLA delete button is shown or hidden, not just disabled.
                BSupprTLA.Visible = flg_sherpa
                ajoute.Enabled = flg_sherpa

        End Select

    End Sub
	
    Public Sub maj_config()

        maj_boutons()

    End Sub

	
    ''' <summary>
    ''' Builds the text from the current Mutuelle row, never from c: "nom - libelle", a "&lt;=&gt;"
    ''' marker when num is below the recordset's sep_demo property, and the number itself when
    ''' flg_debug is set.
    ''' </summary>
    Public Function item_combo(ByRef c As System.Windows.Forms.ComboBox) As String

        Dim res As String
        res = Mutuelle.Fields("nom").Value + " - " + Mutuelle.Fields("libelle").Value
        If Mutuelle.Fields("num").Value < Mutuelle.Properties("sep_demo").Value Then res = res & "    <=> "
        If (flg_debug) Then res = res & Mutuelle.Fields("num").Value
        item_combo = res

    End Function
	
    Public Sub maj_enr()

        Dim i As Short
        Dim old_cursor As System.Windows.Forms.Cursor

        ' The cursor is saved here and put back at the end of the method.
        old_cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Select Case ssv.SelectedIndex

            Case 0  ' specialite

                ' A negative number is passed to sp_arret together with the page index as context.
                If (n_specialite < 0) Then sp_arret(1, "maj_enr : " & ssv.SelectedIndex)
                ' 0 means a new speciality, so a record is added instead of edited.
                If (n_specialite = 0) Then
                    AddNewEnr(specialite)
                Else
                    SelEnrTb(n_specialite, specialite)
                    EditEnr(specialite, n_specialite)
                End If
                specialite.Fields("nom").Value = nom_specialite.Text
                specialite.Fields("nuit_av").Value = centimes(nuit_av.Text)
                specialite.Fields("nuit_ap").Value = centimes(nuit_ap.Text)
                specialite.Fields("dimanche_av").Value = centimes(dimanche_av.Text)
                specialite.Fields("dimanche_ap").Value = centimes(dimanche_ap.Text)
                specialite.Fields("date_ssv").Value = date_ssv_pr.Text
                ' UpdateEnr's result replaces n_specialite, so a newly added speciality has its
                ' number before the liaison rows are written.
                n_specialite = UpdateEnr(specialite)

                IndexEnr(liaison, "num_specialite-num_prestation")
                ' For each prestation, the (speciality, prestation) link is looked up. A selected
                ' prestation with no link gets one, and an unselected one that has a link loses
                ' it. So selecting prestation 250 for speciality 4 adds the row (4, 250).
                For i = 0 To lprestation.Items.Count - 1
                    SeekEnr(liaison, "=", n_specialite, VB6.GetItemData(lprestation, i))
                    If (lprestation.GetSelected(i) = True) Then
                        If NoMatch(liaison) Then
                            AddNewEnr(liaison)
                            liaison.Fields("num_specialite").Value = n_specialite
                            liaison.Fields("num_prestation").Value = VB6.GetItemData(lprestation, i)
                            UpdateEnr(liaison)
                        End If
                    Else
                        If Not NoMatch(liaison) Then DeleteEnr(liaison)
                    End If
                Next i

            ' Nothing is saved for page 2 here.
            Case 2  ' mutuelle


        End Select

        System.Windows.Forms.Cursor.Current = old_cursor

    End Sub
	
	' Derniere mise a jour : 30/07/01
	'-----------------------------------------------------------------------------------
	' Execute un ajout ou creation d'un enregistrement
	'-----------------------------------------------------------------------------------
	Private Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
		
		Select Case ssv.SelectedIndex
			
			Case 0  ' specialite
				
				' An index of -1 clears the speciality selection.
				cspecialite.SelectedIndex = -1
				
				
			Case 2  ' mutuelle
				' After the shared add routine, the buttons are updated for the new state.
				commun_ajoute_click(Me)
				maj_boutons()
				
			Case 4
				
				'TLA
				If MsgBox("Vérifiez que le TLA est bien connecté et sous tension," & vbCrLf & "et appuyez sur OK pour commencer la détection.", MsgBoxStyle.Information + MsgBoxStyle.OKCancel, "TransCAM - Détection d'un TLA") = MsgBoxResult.Ok Then
					
					Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
					' The TLA list is reloaded only when TLA_CreerNouveau returns 0.
					If (ZenveLio.Interface_entree_cps.TLA_CreerNouveau = 0) Then
						maj_liste_tla()
					End If
					Me.Cursor = declare32.vbnormal
					
				End If
				
				
		End Select
		End Sub
	
	' Derniere mise a jour : 30/07/01
	'-----------------------------------------------------------------------------------
	' Efface les modifications de la fiche courante
	'-----------------------------------------------------------------------------------
    Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click

        Select Case ssv.SelectedIndex

            Case 0  ' specialite

                ' The selection handler is called directly, so the form takes the same path as
                ' when the entry is chosen again.
                Cspecialite_SelectedIndexChanged(cspecialite, New System.EventArgs())

            Case 2  ' mutuelle


        End Select

    End Sub
	
	
	Private Sub BAaddConv_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAaddConv.Click
		
		Dim f As New ZenveLio.frmimptab
		
		' Tag, fichier and the timer are set before the modal ShowDialog, and the dialog is
		' disposed once it closes.
		f.Tag = "1"
		f.fichier = ""
		f.Timer1.Enabled = True
		f.ShowDialog()
		f.Dispose()
		f = Nothing
		
		
	End Sub
End Class
