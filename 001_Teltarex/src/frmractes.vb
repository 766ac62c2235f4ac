' Lets the user look up CCAM acts by code prefix and add the chosen ones as prestations to the
' invoice being entered. Typing in tacte restarts a 500 ms timer; when it fires, Recherche_Acte
' queries the reference list and the ActesCCAM table and fills Gridresults, reference acts first
' and then the table's acts, each row holding its position in a hidden column. Selecting rows
' copies those positions into actes_select. Confirming by button or double-click runs maj_enr,
' which rebuilds the same two lists to turn positions back into codes and appends one prestation
' per act to facfse. The form hides only when maj_enr returns True.
Option Compare Text
Imports DAO
Imports Microsoft.VisualBasic.Compatibility
Imports ZenveLio
Imports Teleservices
Friend Class frmractes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid columns: the row position (width 0 in init_grid, so hidden, and read back on
    ''' selection), the act code, and the label.
    ''' </summary>
    Const i_col_num As Short = 0
    Const i_col_code As Short = 1
    Const i_col_lib As Short = 2
    ''' <summary>
    ''' True while the association form is shown from CheckAssociation; factivate skips the screen
    ''' reset while it is set.
    ''' </summary>
    Private flg_protection As Boolean
    ''' <summary>
    ''' Selected grid positions as strings, used from index 1; index 0 is left empty, and an array
    ''' with upper bound 0 means nothing is selected.
    ''' </summary>
    Public actes_select() As String
    ''' <summary>
    ''' Declared WithEvents, so each new Timer that factivate assigns gets time_Tick attached
    ''' automatically.
    ''' </summary>
    Private WithEvents time As Timer
    Public KEcran As Double
    ' Coefficient par rapport à la résolution standard
    Public KEcranHorizontal As Double
    ' Coefficient par rapport à la résolution standard
    Private Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        ' Clears both search inputs, then maj_ecran empties the grid and the selection.
        LCriteres.Items.Clear()
        tacte.Text = ""
        maj_ecran()
    End Sub
    Private Sub b_addMC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_addMC.Click
        ' Keyword criteria are only collected here; Recherche_Acte itself searches on the text of
        ' tacte.
        If CMotcles.Text <> "" Then
            LCriteres.Items.Add(CMotcles.Text)
            Recherche_Acte()
        End If
    End Sub
    Private Sub b_effMC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_effMC.Click
        If LCriteres.Items.Count > 0 Then
            If LCriteres.SelectedIndex <> -1 Then
                ' Removes the highlighted criterion, or the last one when none is highlighted.
                LCriteres.Items.RemoveAt(LCriteres.SelectedIndex)
            Else
                LCriteres.Items.RemoveAt(LCriteres.Items.Count - 1)
            End If
            ' The grid is emptied only when no criterion remains; removing one of several does not
            ' rerun the search.
            If LCriteres.Items.Count > 0 Then
            Else
                init_grid()
            End If
        End If
    End Sub
    Private Sub choix_Click(ByRef Index As Short, ByRef Value As Short)
        If Index = 0 Then
            LCriteres.Items.Clear()
            _soptions_2.Visible = True
            _soptions_1.Visible = False
            tacte.Focus()
        Else
            _soptions_2.Visible = False
            _soptions_1.Visible = True
            CMotcles.Focus()
        End If
        System.Windows.Forms.Application.DoEvents()
        maj_ecran()
        Me.Refresh()
    End Sub
    Private Sub Gridresults_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Gridresults.ClickEvent
        Dim ligne As Short
        Dim i As Short
        i = 1
        If Gridresults.Row > -1 Then
            ' Sizing to 1 drops any earlier selection before the new range is copied in.
            ReDim actes_select(1)
            ' The selection runs from Row to RowSel, either way; the rows are taken from the top.
            ' Tdetailacte ends up showing the label of the lowest selected row.
            For ligne = System.Math.Min(Gridresults.Row, Gridresults.RowSel) To System.Math.Max(Gridresults.Row, Gridresults.RowSel)
                ReDim Preserve actes_select(i)
                ' Stores the hidden position, not the code, so maj_enr can tell from the number
                ' which of its two lists the act came from.
                actes_select(i) = Gridresults.TextMatrix(ligne, i_col_num)
                Tdetailacte.Text = Gridresults.TextMatrix(ligne, i_col_lib)
                i = i + 1
            Next
        End If
    End Sub
    Private Function maj_enr() As Boolean
        Dim retour As Boolean
        retour = False
        ' A nomenclature name is required; without one the function returns False and the form
        ' stays open.
        If TNomenName.Text = "" Then
            MsgBox("Vous devez indiquer un nom de nomenclature", MsgBoxStyle.Critical)
            TNomenName.Focus()
        Else
            Dim acte_valide As Boolean = False
            nom_nomenclature = TNomenName.Text
            Dim affic_prestation As Boolean
            Dim i As Short, j As Short
            ' Both lists are rebuilt with the same queries Recherche_Acte uses, so grid positions
            ' map back to the right codes only if tacte and the data are unchanged since the grid
            ' was filled.
            Dim listeActes As List(Of String) = interface_entree_CCAM.rechercheActeCCAM(Me.tacte.Text, False, 0)
            Dim listeActesHorsCabinet As List(Of String) = New List(Of String)
            ' Quotes are doubled before going into the SQL string, and the trailing * is the
            ' DAO/Jet LIKE wildcard, so this is a prefix match on the code.
            Dim rs As DAO.Recordset = bdd.OpenRecordset("select * from ActesCCAM where CodeActeCCAM LIKE '" & Replace(Me.tacte.Text, "'", "''") & "*'")
            While Not rs.EOF
                listeActesHorsCabinet.Add(rs.Fields("CodeActeCCAM").Value)
                rs.MoveNext()
            End While
            rs.Close()
            rs = Nothing
            Dim vide As Boolean = False
            If actes_select.Length = 1 Then
                If actes_select(0) = vbNullString Then
                    vide = True
                End If
            End If
            ' No selection: a typed code stands in for it; with nothing typed, the warning is
            ' shown and True is still returned, so the caller hides the form.
            If UBound(actes_select) = 0 Or vide Then
                If tacte.Text <> "" Then
                    ReDim actes_select(1)
                    ' Neither source knows the typed code, so the text itself is taken as the act
                    ' and flagged valid so the date check below is skipped.
                    If listeActes.Count = 0 And listeActesHorsCabinet.Count = 0 Then
                        If CCAMmod.CCAM_ActeExiste_HorsCabinet(tacte.Text) Then
                            rs = bdd.OpenRecordset("select * from ActesCCAM where CodeActeCCAM LIKE '" & Replace(Me.tacte.Text, "'", "''") & "*'")
                            While Not rs.EOF
                                listeActesHorsCabinet.Add(rs.Fields("CodeActeCCAM").Value)
                                rs.MoveNext()
                            End While
                            rs.Close()
                            rs = Nothing
                        End If
                        actes_select(1) = tacte.Text
                        acte_valide = True
                        Recherche_Acte()
                    Else
                        ' Position 0: the first act found, of listeActes or else of listeActesHorsCabinet.
                        actes_select(1) = "0"
                    End If
                Else
                    MsgBox("Aucun acte n'est sélectionné !", MsgBoxStyle.Exclamation)
                    retour = True
                End If
            End If
            ' One prestation per selected act, in selection order.
            For i = 1 To UBound(actes_select)
                If Val(actes_select(i)) >= 0 Then
                    affic_prestation = False
                    ' The position string is compared numerically with the count: with 3 reference
                    ' acts and 2 table acts, positions 0 to 2 are reference acts and 3 and 4 are
                    ' table acts.
                    If actes_select(i) >= listeActes.Count Then
                        affic_prestation = True
                    Else
                        ' Reference acts no longer valid on sDateJour are added only if the user
                        ' answers Yes; table acts skip this check.
                        If interface_entree_CCAM.CCAM_CodeValide(sDateJour, listeActes(actes_select(i))) = True Or acte_valide Then
                            affic_prestation = True
                        Else
                            If MsgBox("Attention, cet acte n'est plus valide à la date d'aujourd'hui!, Confirmez-vous votre choix ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                affic_prestation = True
                            End If
                        End If
                    End If
                    If affic_prestation Then
                        ' The new prestation goes in the slot after the current count from
                        ' nb_presta(3).
                        j = nb_presta(3)
                        j = j + 1
                        facfse.prest(j).num_prestation = 500
                        If actes_select(i) >= listeActes.Count Then
                            ' Table acts are indexed after the reference acts: position 4 with 3
                            ' reference acts gives listeActesHorsCabinet(1).
                            facfse.prest(j).presta_Renamed = listeActesHorsCabinet(actes_select(i) - listeActes.Count)
                        Else
                            facfse.prest(j).presta_Renamed = listeActes(actes_select(i))
                        End If
                        facfse.prest(j).quantite = "1"
                        facfse.prest(j).prestaCCAM = True
                        NDecSP1 = j
                        SP_NdecSais = NDecSP1
                        ' The entry counters and their arrays are grown to the new count, keeping
                        ' existing entries.
                        ReDim Preserve DecSP1(NDecSP1)
                        ReDim Preserve SP_TdecSais(NDecSP1)
                        chargePrestation(j, j - 1)
                        ' Entry slots are zero-based while prestations are one-based, so slot j -
                        ' 1 points to prestation j.
                        saisiefse(0).prestfac(j - 1) = j
                        If (actes_select(i) >= listeActes.Count) Then
                            facfse.prest(j).baseremb = Convert.ToDouble(interface_entree_CCAM.getMontantCCAMHorsReference(facfse.prest(j).presta_Renamed))
                            facfse.prest(j).regroupementCCAM = CCAMmod.CCAM_RecupCodeRegroupementHR(facfse.prest(j).presta_Renamed)
                        Else
                            Dim hc As Boolean = False
                            ' Without a loaded situation record, the amount is 0 and the grouping
                            ' code empty.
                            If situcps(situec).Fields Is Nothing Then
                                facfse.prest(j).baseremb = 0
                            Else
                                facfse.prest(j).baseremb = Convert.ToDouble(interface_entree_CCAM.CCAM_RecupMontant(facfse.prest(j).presta_Renamed, 1, 0, facfse.ident.datfse, hc))
                            End If
                            If situcps(situec).Fields Is Nothing Then
                                facfse.prest(j).regroupementCCAM = ""
                            Else
                                facfse.prest(j).regroupementCCAM = interface_entree_CCAM.CCAM_RecupCodeRegroupement(facfse.prest(j).presta_Renamed, 1, facfse.ident.datfse)
                            End If
                        End If
                        ' Every amount field starts from the same base; CheckAssociation may then
                        ' lower montantpaye.
                        facfse.prest(j).baserembhorsforfait = facfse.prest(j).baseremb
                        facfse.prest(j).baserembthAMO = facfse.prest(j).baseremb
                        facfse.prest(j).prixunitaire = facfse.prest(j).baseremb
                        facfse.prest(j).montantpaye = facfse.prest(j).baseremb
                        facfse.prest(j).rembcomp = 0
                        Init_Details_structure(j, False)
                        ' The entered act recorded here is always that of the first prestation,
                        ' whichever act is added.
                        saisiefse(0).prestasaisie = facfse.prest(1).presta_Renamed
                        CheckAssociation()
                        ' The association set by CheckAssociation is handed to detail_acte for
                        ' saving and written back to the prestation after the reload call below.
                        detail_acte.association = facfse.prest(j).associationCCAM
                        Sauve_details_Presta(j, False, 0)
                        ' Adds a row to the calling nomenclature grid for the new act.
                        frmNomenCCAM.GridCCAM.Rows = frmNomenCCAM.GridCCAM.Rows + 1
                        retour = True
                        Interface_entree_librairie.chg_det_fds(0)
                        facfse.prest(j).associationCCAM = detail_acte.association
                        interface_entree_vitale.DET_ChargementTravail("", -1, -1)
                    End If
                End If
            Next i
        End If
        maj_enr = retour
    End Function
    Private Sub CMotcles_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CMotcles.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Shift is derived from the modifier bits of KeyData but not used below.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Return And CMotcles.Text <> "" Then
            b_addMC_Click(b_addMC, New System.EventArgs())
        End If
    End Sub
    Private Sub efface_Click()
        LCriteres.Items.Clear()
        tacte.Text = ""
    End Sub
    Private Sub maj_ecran()
        ' Clears the selection so a confirm before any new search sees nothing selected.
        ReDim actes_select(0)
        init_grid()
        ' The nomenclature name is taken from the calling form each time the screen is reset.
        TNomenName.Text = frmNomenCCAM.Cnom.Text
        If CMotcles.Visible Then
            CMotcles.Focus()
        Else
            tacte.Focus()
        End If
    End Sub
    Public Sub frmractes_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        DebutFormLoad(Me, False)
        Call Afficher_Mot_Cles(CMotcles)
        factivate()
    End Sub
    Private Sub Gridresults_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Gridresults.DblClick
        retour_Click(retour, New System.EventArgs())
    End Sub
    Private Sub Gridresults_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Gridresults.SelChange
        Gridresults_ClickEvent(Gridresults, New System.EventArgs())
    End Sub
    ''' <summary>
    ''' Both the button and a double-click on the grid go through here.
    ''' </summary>
    Private Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        If maj_enr() Then
            Me.Hide()
        End If
    End Sub
    Private Sub Tnom_KeyPress(ByRef KeyAscii As Short)
        If KeyAscii = 0 Then
            KeyAscii = 0
        End If
    End Sub
    Private Sub Recherche_Acte()
        ' The wait cursor is restored at the end; an exception in between would leave it showing.
        Me.Cursor = Cursors.WaitCursor
        Dim listeActes As List(Of String) = interface_entree_CCAM.rechercheActeCCAM(tacte.Text, False, 0)
        Dim listeActesHorsCabinet As List(Of String) = New List(Of String)
        Dim rs As DAO.Recordset = bdd.OpenRecordset("select * from ActesCCAM where CodeActeCCAM LIKE '" & Replace(Me.tacte.Text, "'", "''") & "*'")
        While Not rs.EOF
            listeActesHorsCabinet.Add(rs.Fields("CodeActeCCAM").Value)
            rs.MoveNext()
        End While
        rs.Close()
        rs = Nothing
        Dim i As Short
        ' Any earlier selection is dropped before the grid is rebuilt.
        ReDim actes_select(0)
        Gridresults.Clear()
        Gridresults.Rows = 0
        i = 0
        If listeActes.Count > 0 Or listeActesHorsCabinet.Count > 0 Then
            ' The row count is grown again row by row below, so each row exists before its cells
            ' are written.
            Gridresults.Rows = listeActes.Count - 1 + listeActesHorsCabinet.Count
            Dim j As Short

            ' Reference acts come first, at positions 0 to Count - 1; the table loop continues
            ' with i where this loop left it.
            For i = 0 To listeActes.Count - 1
                Dim hc As Boolean = True
                Dim libelle As String = interface_entree_CCAM.CCAM_RecupLibelle(hc, listeActes(i))
                Gridresults.Rows = i + 1
                Gridresults.TextMatrix(i, i_col_num) = CStr(i)
                j = Nb_lines_Row(libelle)
                Gridresults.TextMatrix(i, i_col_code) = listeActes(i) & New String(CrLf, j - 1)
                Gridresults.TextMatrix(i, i_col_lib) = libelle
                Gridresults.RowHeight(i) = j * Gridresults.RowHeightMin
            Next
            For m As Integer = 0 To listeActesHorsCabinet.Count - 1
                Dim libelle As String = interface_entree_CCAM.getLibelleCCAMHorsReference(listeActesHorsCabinet(m))
                Gridresults.Rows = i + 1
                Gridresults.TextMatrix(i, i_col_num) = CStr(i)
                j = Nb_lines_Row(libelle)
                Gridresults.TextMatrix(i, i_col_code) = listeActesHorsCabinet(m) & New String(CrLf, j - 1)
                Gridresults.TextMatrix(i, i_col_lib) = libelle
                Gridresults.RowHeight(i) = j * Gridresults.RowHeightMin
                i = i + 1
            Next
        End If
        If listeActes.Count > 0 Or listeActesHorsCabinet.Count > 0 Then
            ' Copies the grid's current selection into actes_select so a confirm right after a
            ' search has an act.
            Gridresults_ClickEvent(Gridresults, New System.EventArgs())
        End If
        ' Only reference acts are counted in this label; table acts are not included.
        nb_actes.Text = CStr(listeActes.Count)
        Me.Cursor = Cursors.Arrow
    End Sub
    Private Sub Tacte_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tacte.TextChanged
        tacte.Text = UCase(tacte.Text) 'mauvais codage mis en majuscules 
        tacte.SelectionStart = Len(tacte.Text)
    End Sub
    Private Sub Tacte_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tacte.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Quote and double-quote keystrokes are swallowed, so they never reach the code text used
        ' in the queries.
        If Chr(KeyAscii) = "'" Or Chr(KeyAscii) = Chr(34) Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub time_Tick(sender As Object, e As EventArgs) Handles time.Tick
        ' One-shot: stopped on each tick and restarted only by the next key release.
        time.Stop()
        init_grid()
        If tacte.Text <> "" Then
            Recherche_Acte()
        End If
    End Sub
    Private Sub tacte_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tacte.KeyUp
        ' Restarting on each key release delays the search until 500 ms after the last key.
        time.Stop()
        time.Start()
    End Sub
    Private Sub init_grid()
        With Gridresults
            .Clear()
            .ColWidth(i_col_num) = 0
            ' Widths and font size scale with KEcran, the screen-resolution coefficient.
            .ColWidth(i_col_code) = 1500 * KEcran
            .ColWidth(i_col_lib) = 12000 * KEcran
            .Rows = 0
            .Font = VB6.FontChangeSize(.Font, 7 * KEcran)
        End With
        Tdetailacte.Text = ""
    End Sub
    Private Function Nb_lines_Row(ByVal sLibelle As String) As Short
        Dim nb As Object
        ' Number of 100-character lines a label takes, rounded up: 250 characters gives 2.5, Int
        ' gives 2, and the remainder raises it to 3.
        nb = Len(sLibelle) / 100
        Nb_lines_Row = Int(nb)
        If nb > Nb_lines_Row Then
            Nb_lines_Row = Nb_lines_Row + 1
        End If
        Nb_lines_Row = 1
    End Function
    Private Sub CheckAssociation()
        ' Only when more than one prestation exists is the user asked for an association code
        ' through frmAssociation, using tampon(0) as input and tampon(1) as answer.
        If nb_presta(2) > 1 Then
            flg_protection = True
            tampon(0) = facfse.prest(nb_presta(2)).associationCCAM
            AffichageFrm(frmAssociation, Nothing, False)
            sCodeAssociation = Trim(tampon(1)) 'On renvoit aussi l'association
            If sCodeAssociation <> "" Then
                ' With any association, the first prestation gets code 1 and the one at
                ' nb_presta(2) the chosen code.
                facfse.prest(1).associationCCAM = "1"
                facfse.prest(nb_presta(2)).associationCCAM = sCodeAssociation
                If sCodeAssociation = "2" Then
                    ' Actes simultanés , on divise le montant payé par deux
                    facfse.prest(nb_presta(2)).montantpaye = VB6.Format(facfse.prest(nb_presta(2)).prixunitaire / 2, "######0.00")
                ElseIf sCodeAssociation = "3" Then
                    ' Actes associés , on multiplie par 3 / 4 le montant payé
                    facfse.prest(nb_presta(2)).montantpaye = VB6.Format(facfse.prest(nb_presta(2)).prixunitaire * 3 / 4, "######0.00")
                End If
            End If
            flg_protection = False
        End If
    End Sub
    Public Sub frmractes_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        FinFormDeactivate(Me, "")
    End Sub
    Public Sub frmractes_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FinFormUnload(Me)
    End Sub
    Private Sub _choix_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles _choix_0.CheckedChanged

        If sender.checked Then
            LCriteres.Items.Clear()
            _soptions_2.Visible = True
            _soptions_2.Left = _soptions_1.Left
            _soptions_1.Visible = False
            tacte.Focus()
        End If
    End Sub
    Private Sub _choix_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles _choix_1.CheckedChanged

        If sender.checked Then
            _soptions_2.Visible = False
            _soptions_1.Visible = True
            CMotcles.Focus()
        End If
    End Sub
    Public Sub factivate()
        DebutFormActivate(Me)
        FinFormActivate(Me, False)
        ' A new Timer is created on each call, with its 500 ms delay.
        time = New System.Windows.Forms.Timer
        time.Interval = 500
        time.Stop()
        ' The reset is skipped while the association form is up, so the grid and selection
        ' survive.
        If Not flg_protection Then
            maj_ecran()
        End If
        ' When this preference is set, code search is forced instead of keywords.
        If bpref(60) Then
            _choix_0.Checked = True
            _choix_1.Checked = False
            _soptions_2.Visible = True
            _soptions_1.Visible = False

        End If
    End Sub
End Class
