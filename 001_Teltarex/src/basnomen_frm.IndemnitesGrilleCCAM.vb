' Manages the CCAM act grid and the travel-allowance checkboxes of a billing form passed in as a
' late-bound object, working on the prestation table `ZenveLio.Strfse.facfse.prest`. `InitCComp`
' must run before `Maj_cid`: it looks up the prestation numbers that `Maj_cid` writes back into
' the table when boxes are ticked. `Maj_LIndemnites` does the reverse and ticks boxes from the
' entries already in the table. The remaining routines build the grid header, hide columns, show
' the selected act's label and refresh amounts; under Option Compare Text every `=` on strings
' ignores case.
Option Compare Text

Imports System.Windows.Forms
Imports System.ComponentModel

Partial Module basnomen_frm

    ' GeSPR 35528 : Num_prestation IK, IKM et IKS pour afficher l'IK sur une seule ligne
    Sub affiche_libelle(ByRef f1 As Object, ByRef Lab1 As System.Windows.Forms.Label, ByRef Index As Short)
        ' A negative index, such as when no row is selected, leaves both labels untouched. Column
        ' 21 holding "1" marks an NGAP row, which gets a fixed label instead of a CCAM lookup. If
        ' the CCAM lookup returns Nothing, both labels keep their previous text.
        If (Index >= 0) Then
            If f1.GridCCAM.TextMatrix(Index, 21) <> "1" Then
                If Index <> iTotalRow Then
                    If Not ZenveLio.interface_entree_CCAM.getInfoActeCCAM(f1.GridCCAM.TextMatrix(Index, 0)) Is Nothing Then
                        Lab1.Text = ZenveLio.interface_entree_CCAM.getInfoActeCCAM(f1.GridCCAM.TextMatrix(Index, 0)).libelle

                        f1.Labacte.Text = "Description de l'acte sélectionné (" & f1.GridCCAM.TextMatrix(Index, 0) & ")"
                    End If
                Else
                    ' The total row has no act of its own, so the description is cleared.
                    Lab1.Text = ""
                    f1.Labacte.Text = "Description de l'acte sélectionné"
                End If
            Else
                f1.Labacte.Text = "Description de l'acte sélectionné (" & f1.GridCCAM.TextMatrix(Index, 0) & ")"
                Lab1.Text = "Acte NGAP"
            End If
        End If
    End Sub
    Public Sub InitCComp(ByRef f1 As Object)
        Dim i As Short

        ' The table is indexed on "nom" so that each seek below matches a prestation code. A code
        ' that is not found leaves its stored number unchanged.
        Teleservices.BaseUtil.IndexEnr(PrestationNgap, "nom")
        Teleservices.BaseUtil.SeekEnr(PrestationNgap, "=", "ID", Nothing, Nothing, Nothing, Nothing)

        If Not NoMatch(PrestationNgap) Then
            i_num_presta_idf = PrestationNgap.Fields("num").Value
        End If

        'GeSPR 35528 : affiche l'IK sur 3 ligne mais maintenant c'est fini
        Teleservices.BaseUtil.SeekEnr(PrestationNgap, "=", "IK", Nothing, Nothing, Nothing, Nothing)
        ' `i_num_presta_ik` slots 0, 1 and 2 hold IK, IKM and IKS, which line up with checkboxes 1
        ' to 3; checkbox 0 is ID.
        If Not NoMatch(PrestationNgap) Then
            i_num_presta_ik(0) = PrestationNgap.Fields("num").Value
        End If

        Teleservices.BaseUtil.SeekEnr(PrestationNgap, "=", "IKM", Nothing, Nothing, Nothing, Nothing)
        If Not NoMatch(PrestationNgap) Then
            i_num_presta_ik(1) = PrestationNgap.Fields("num").Value
        End If

        Teleservices.BaseUtil.SeekEnr(PrestationNgap, "=", "IKS", Nothing, Nothing, Nothing, Nothing)
        If Not NoMatch(PrestationNgap) Then
            i_num_presta_ik(2) = PrestationNgap.Fields("num").Value
        End If

        For i = 0 To 3
            f1.idf(i).checked = False
        Next
    End Sub

    Public Sub Maj_cid(ByRef f1 As Object)
        Dim i As Short
        Dim idiv As Short

        ' Finds where allowance entries start: the scan stops at the first empty slot or the first
        ' allowance. Example: acts in slots 1 to 3 and IK in slot 4 stop it at i = 4, so idiv = 3.
        ' A full table with no stop leaves i = 100.
        For i = 1 To 99
            With ZenveLio.Strfse.facfse.prest(i)
                If .num_prestation > 0 Then
                    If .presta_Renamed.Length > 0 Then
                        If estIndemnite(.presta_Renamed) Then
                            Exit For   ' sortie de boucle
                        End If

                    End If

                Else
                    Exit For    ' sortie de boucle
                End If
            End With
        Next
        ' Suppression des prestations de type ID avant d'ajouter éventuellement une ou plusieurs
        ' prestations IK = 1 (aller retour), IKM = 2 (aller), IKS = 3 (retour)
        idiv = i - 1
        ' Blanks the four slots after the last kept act, enough to hold one entry per checkbox.
        For i = 0 To 3
            ZenveLio.Strfse.facfse.prest(idiv + 1 + i).num_prestation = 0
        Next

        For i = 0 To 3
            ' gestion d'indemnite kilometrique
            If f1.idf(i).checked Then
                ' Ticked boxes are appended in checkbox order. In the example above, ticking ID
                ' and IKS puts ID in slot 4 and IKS in slot 5.
                idiv = idiv + 1
                If i = 0 Then
                    ZenveLio.Strfse.facfse.prest(idiv).num_prestation = i_num_presta_idf
                Else
                    ZenveLio.Strfse.facfse.prest(idiv).num_prestation = i_num_presta_ik(i - 1)
                End If
                ' The entry arrays are zero-based while `prest` is one-based, so entry idiv-1 is
                ' mapped to slot idiv and both arrays are grown to match before `chargePrestation`
                ' fills them.
                ZenveLio.structures_publiques_librairie.NDecSP1 = idiv - 1
                ReDim Preserve ZenveLio.structures_publiques_librairie.DecSP1(ZenveLio.structures_publiques_librairie.NDecSP1)
                ReDim Preserve ZenveLio.structures_publiques_librairie.SP_TdecSais(ZenveLio.structures_publiques_librairie.NDecSP1)
                ZenveLio.Strfse.saisiefse(0).prestfac(idiv - 1) = idiv
                chargePrestation(idiv, idiv - 1)
                ' The allowance line is added with quantity 0 and the amount paid set to the unit
                ' price.
                ZenveLio.Strfse.facfse.prest(idiv).quantite = 0
                ZenveLio.Strfse.facfse.prest(idiv).montantpaye = ZenveLio.Strfse.facfse.prest(idiv).prixunitaire
            Else
            End If
        Next i
        ' Recomputes the claim totals once all ticked allowances have been added.
        ZenveLio.Interface_entree_librairie.recalculMontantsFse(False, False, False)
    End Sub

    Public Sub Maj_LIndemnites(ByRef f1 As Object)
        Dim i As Short

        ' Clears all boxes first, so a box stays ticked only if a matching entry is still in the
        ' table.
        For i = 0 To 3
            f1.idf(i).checked = False
        Next i

        For i = 0 To 100
            Dim sLibelle As String = ""
            ' `And` does not short-circuit, so `TypeActe` is called for every slot. Only non-CCAM
            ' entries for which it returns 1 can tick a box.
            If ZenveLio.Strfse.facfse.prest(i).num_prestation > 0 And TypeActe(i, "", sLibelle) = 1 And Not ZenveLio.Strfse.facfse.prest(i).prestaCCAM Then
                If ZenveLio.Strfse.facfse.prest(i).presta_Renamed = "IK" Then
                    f1.idf(1).checked = True
                ElseIf ZenveLio.Strfse.facfse.prest(i).presta_Renamed = "IKM" Then
                    f1.idf(2).checked = True
                ElseIf ZenveLio.Strfse.facfse.prest(i).presta_Renamed = "IKS" Then
                    f1.idf(3).checked = True
                ElseIf ZenveLio.Strfse.facfse.prest(i).presta_Renamed = "ID" Then
                    f1.idf(0).checked = True
                End If
            End If
        Next i
    End Sub

    Public Sub init_grid_CCAM(ByRef f1 As Object)
        f1.GridCCAM.Clear()

        Dim i As Short
        Dim j As Short
        With f1.GridCCAM
            ' The header row is the only row, so the color loop below touches only the header
            ' cells.
            .Cols = CShort(29)  ' 29
            .Rows = 1
            .FormatString = formate_entete()
            For i = 0 To .Rows - 1
                .row = i
                For j = 0 To .Cols - 1
                    .col = j
                    .CellForeColor = ColorTranslator.FromOle(0)

                Next j
            Next i
        End With

        init_columns(f1)
    End Sub

    Public Function formate_entete() As String
        Dim s As String
        Dim iCol As Short
        s = ""
        ' Builds the grid's FormatString, where "|" separates columns and "^" centers one. The
        ' spaces around each label widen the column. A column index matching no case adds nothing,
        ' and the NGAP column gets only a separator with no title.
        For iCol = 0 To 28
            Select Case iCol
                Case id_col_acte
                    s = s & "^" & Space(5) & lib_col_acte & Space(6) & "|"
                Case id_col_montant
                    s = s & "^" & Space(1) & lib_col_montant & Space(3) & "|"
                Case id_col_taux
                    s = s & "^" & Space(2) & lib_col_taux & Space(3) & "|"
                Case id_col_rbmt
                    s = s & "^" & Space(1) & lib_col_rbmt & Space(3) & "|"
                Case id_col_AMC
                    s = s & "^" & Space(2) & lib_col_AMC & Space(2) & "|"
                Case id_col_prix
                    s = s & "^" & Space(3) & lib_col_prix & Space(3) & "|"
                Case id_col_activite
                    s = s & "^" & Space(0) & lib_col_activite & Space(0) & "|"
                Case id_col_regroupe
                    s = s & "^" & Space(0) & lib_col_regroupe & Space(0) & "|"
                Case id_col_ext_docu
                    s = s & "^" & Space(0) & lib_col_ext_docu & Space(0) & "|"
                Case id_col_phase
                    s = s & "^" & Space(0) & lib_col_phase & Space(0) & "|"
                Case id_col_modif1
                    s = s & "^" & Space(0) & lib_col_modif1 & Space(0) & "|"
                Case id_col_modif2
                    s = s & "^" & Space(0) & lib_col_modif2 & Space(0) & "|"
                Case id_col_modif3
                    s = s & "^" & Space(0) & lib_col_modif3 & Space(0) & "|"
                Case id_col_modif4
                    s = s & "^" & Space(0) & lib_col_modif4 & Space(0) & "|"
                Case id_col_asso
                    s = s & "^" & Space(0) & lib_col_asso & Space(0) & "|"
                Case id_col_rbmt_except
                    s = s & "^" & Space(0) & lib_col_rbmt_except & Space(0) & "|"
                Case id_col_supp
                    s = s & "^" & Space(0) & lib_col_supp & Space(0) & "|"
                Case id_col_supp_val
                    s = s & "^" & Space(0) & lib_col_supp_val & Space(0) & "|"
                Case id_col_seuil
                    s = s & "^" & Space(0) & lib_col_seuil & Space(0) & "|"
                Case id_col_dent
                    s = s & "^" & Space(0) & lib_col_dent & Space(0) & "|"
                Case id_col_exo_fact
                    s = s & "^" & Space(0) & lib_col_exo_fact & Space(0) & "|"
                Case id_col_ngap
                    s = s & "|"
            End Select
        Next iCol
        formate_entete = s
    End Function
    Private Sub init_columns(ByRef f1 As Object)
        Dim i As Short
        Dim Cols As Short

        With f1.GridCCAM
            Cols = .Cols
            ' Each column uses two characters of `sAfficheCols`, and the first of the pair decides
            ' (positions 1, 3, 5 and so on). A "0" hides the column by setting its width to 0.
            ' Past the end of the string, `Mid` returns "", so those columns stay visible.
            For i = 0 To Cols
                If Mid(sAfficheCols, 2 * i + 1, 1) = "0" Then
                    .set_colwidth(i, 0)

                End If
            Next i
        End With

    End Sub
    Public Sub maj_montants_nomen(ByRef f1 As Object)
        ' Any error in the grid or amount calls is skipped and the next statement runs.
        On Error Resume Next
        Dim i As Short
        Dim irow As Short
        Dim montant_rbmt_total As Double
        irow = 1

        ' CCAM entries are written to grid rows in table order starting at row 1, below the
        ' header. This assumes the grid lists the CCAM acts in the same order. Amounts are passed
        ' in cents, e.g. 23.50 is passed as 2350.
        For i = 1 To 99
            If ZenveLio.Strfse.facfse.prest(i).num_prestation > 0 And ZenveLio.Strfse.facfse.prest(i).prestaCCAM Then
                f1.GridCCAM.set_TextMatrix(irow, CShort(1), BasChaine.PrixCadreDroite(ZenveLio.Strfse.facfse.prest(i).montantpaye * 100, 11, 0, 0, Nothing, Nothing))
                f1.GridCCAM.set_TextMatrix(irow, CShort(5), BasChaine.PrixCadreDroite(ZenveLio.Strfse.facfse.prest(i).prixunitaire * 100, 6, 0, 0, Nothing, Nothing))
                irow = irow + 1
            End If
            ' `ctrl_dernier_acte` ends the scan early, possibly before slot 99.
            If ctrl_dernier_acte(i) Then Exit For
        Next
        ' GESPR 30370 recalcul de la base de remboursement totale
        montant_rbmt_total = ZenveLio.Interface_entree_librairie.getBaseRembTotale()

        ' The three totals come from the claim header and the recomputed reimbursement base, not
        ' from summing the grid rows.
        f1.montant_total = BasChaine.PrixCadreDroite(ZenveLio.Strfse.facfse.ident.mttotal * 100, 11, 0, 0, Nothing, Nothing)
        f1.rbmt_total = BasChaine.PrixCadreDroite(montant_rbmt_total * 100, 11, 0, 0, Nothing, Nothing)
        f1.PU_total = BasChaine.PrixCadreDroite(ZenveLio.Strfse.facfse.ident.montanttotalregle * 100, 6, 0, 0, Nothing, Nothing)
    End Sub

End Module
