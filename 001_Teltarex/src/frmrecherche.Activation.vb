' Drives the search form: activation opens the search-criteria table, fills the combos and picks
' the starting record and form mode from the shared tampon buffer. It then registers the form with
' the MDI parent, shows the first tab and selects the record in CNom. Clicking a criteria group
' toggles it between active and inactive by its caption colour and shows or hides its children.
' Inactive children are reset. Record numbers are kept per tab in
' numero_enregistrement_dans_table_recherche and swapped through the shared n_data around each
' name selection.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmrecherche
    Inherits System.Windows.Forms.Form

    Public WithEvents CNom As System.Windows.Forms.ComboBox
    Public WithEvents protection As protectionbouton

    Private Sub Y_Click(ByRef Index As Short)
        Dim k As Short
        Dim etat As Short
        ' The caption colour is the group's on/off state: &HC0 marks it active, so clicking an
        ' active group greys it and sets etat to 0, otherwise it turns &HC0 and etat becomes -1
        ' (True).
        If System.Drawing.ColorTranslator.ToOle(y(Index).ForeColor) = 192 Then
            y(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(&H808080)
            etat = 0
        Else
            y(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
            etat = -1
        End If
        ' Children are reached late-bound through CObj, and not every control has SelCount, Value
        ' or Clear, so such errors are skipped.
        On Error Resume Next
        For k = 0 To y(Index).Controls.Count - 1
            ' Only direct children of the group are shown, hidden or reset.
            If y(Index).Controls(k).Parent Is y(Index) Then
                CObj(y(Index).Controls(k)).Visible = etat
                ' On deactivation every child except the one named "x" loses its selections and
                ' its value, and a "liste" box is also emptied.
                If (etat = 0) And (CObj(y(Index).Controls(k)).Name <> "x") Then
                    If CObj(y(Index).Controls(k)).SelCount > 0 Then bascombo.deselected_item(y(Index).Controls(k))
                    CObj(y(Index).Controls(k)).Value = 0
                    If CObj(y(Index).Controls(k)).Name = "liste" Then CObj(y(Index).Controls(k)).Clear()
                End If
            End If
        Next k
        ' Groups 15 to 17 map to type_gen(0) to type_gen(2); activating group 16, for example,
        ' checks type_gen(1).
        If ((Index >= 15) And (Index <= 17)) And etat Then type_gen(Index - 15).Checked = True
        Me.Refresh()
    End Sub


    Public Sub frmrecherche_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        bascommun_frm.FinFormUnload(Me)
    End Sub

    Public Sub factivate()
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Dim j_local, i_local As Integer
        Dim id_combo As Integer
        bascommun_frm.DebutFormActivate(Me)

        j_local = numero_enregistrement_dans_table_recherche(0)
        ReDim t(3, 2, 0)

        ' n_data stays -2 while the table opens and the combos fill, then -1 until the final CNom
        ' selection resolves it.
        n_data = -2
        ' A new session with an empty buffer is forced to "init", which starts on record 1.
        If mem_session <> session Then
            mem_session = session
            If tampon(0) = "" Then tampon(0) = "init"
        End If
        '============================================================
        'Ouverture des bases
        'Recherche
        Teleservices.BaseUtil.OuvertureTable(db_com, recherche, "recherche_critere", 0, False, "")
        init_combo()
        n_data = -1

        protection.Enabled = True
        ' "modif" and "edit" take the record number from tampon(1). An empty or unknown value
        ' keeps the tab 0 record.
        Select Case tampon(0)
            Case ""
                ModeForm = IdModeFormInit
            Case "init"
                j_local = 1
                ModeForm = IdModeFormInit
            Case "modif"
                j_local = tampon(1)
                ModeForm = IdModeFormModif
            Case "edit"
                j_local = tampon(1)
                ModeForm = IdModeFormEdit
            Case Else
                ModeForm = IdModeFormInit
        End Select

        NumFrmRetour = FrmMdi.maj_frm(Me, -1, FrmMdi.menu_document_bio.Enabled, True)


        n_data = -1
        onglet.SelectedIndex = 0
        onglet_SelectedIndexChanged(onglet, New System.EventArgs())

        n_data = -1
        ' SelItemNew returns the selected index or -1; a miss leaves n_data at 0.
        id_combo = bascombo.SelItemNew(j_local, CNom, 0)
        If id_combo > -1 Then
            n_data = VB6.GetItemData(CNom, id_combo)
        Else
            n_data = 0
        End If
        For i_local = 0 To UBound(FlgClasseSemp)
            FlgClasseSemp(i_local) = True
        Next

        bascommun_frm.FinFormActivate(Me, False)

    End Sub

    Public Sub CNom_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CNom.SelectionChangeCommitted
        ' n_data is loaded with this tab's record before the shared click handler and written back
        ' after, so each tab keeps its own record.
        n_data = numero_enregistrement_dans_table_recherche(num_onglet)
        commun_cnom_click(Me)
        numero_enregistrement_dans_table_recherche(num_onglet) = n_data
        maj_ecran()

    End Sub

    Public Sub critere_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles critere.SelectionChangeCommitted
        Dim Index As Short = critere.GetIndex(CType(sender, System.Windows.Forms.ComboBox))
        maj_bouton()
    End Sub

End Class
