' Fills the formula combo boxes of frmfse from the STS result table and sets them to the formulas
' already saved on facfse, and also formats the table's tarification diagnostics as text. Rows are
' chosen by their numeric Type: 3750 for diagnostics, 3720 for the invoice-level combo and 3760
' for the per-act combos. Loaded items keep their row index as item data, so a chosen item leads
' back to its row. Option Compare Text makes string comparisons in this file ignore case.
Option Compare Text
Imports Microsoft.VisualBasic.Compatibility
Imports ZenveLio.structures_publiques_sts
Imports ZenveLio.Strfse
Imports ZenveLio.Interface_entree_librairie
Imports Teleservices.structures_publiques_cartevitale

Partial Friend Class frmfse
    Inherits System.Windows.Forms.Form

    Public WithEvents _nature_smg As System.Windows.Forms.RadioButton
    Public WithEvents lblPec As System.Windows.Forms.Label
    Public WithEvents mtPec As System.Windows.Forms.TextBox
    Public WithEvents cprevc As System.Windows.Forms.TextBox
    Public WithEvents preventioncommune As System.Windows.Forms.CheckBox
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents Check5 As System.Windows.Forms.CheckBox
    Public WithEvents speciaprescrip As System.Windows.Forms.ComboBox
    Public WithEvents agreeratpx As System.Windows.Forms.CheckBox
    Public WithEvents opagmines As System.Windows.Forms.CheckBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents organismeAT As System.Windows.Forms.TextBox
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents C_AT As System.Windows.Forms.ComboBox
    Public WithEvents cbForcerDRE As System.Windows.Forms.CheckBox
    Public WithEvents datesActesBt As System.Windows.Forms.Button
    Public WithEvents Bt100pAMC As System.Windows.Forms.Button

    ''' <summary>
    ''' Builds one line per type-3750 row of STS_Resultats, in table order: the code from field 0
    ''' first, then the outcome text from field 1. It returns an empty string when there are no such
    ''' rows.
    ''' </summary>
    Public Function ChargerErreursTarification() As String
        Dim c = ""
        Dim nbErrTarification = -1
        For num_ligne = 1 To STS_NbResultats
            Select Case STS_Resultats(num_ligne).Type
                Case 3750
                    nbErrTarification = nbErrTarification + 1
                    c = c & "code diag  " & STS_Resultats(num_ligne).Fields(0)
                    ' Field 2 is appended only when Val reads a nonzero number from its start. For
                    ' example, "12" is shown, but "0" or text beginning with a letter is not.
                    If Val(STS_Resultats(num_ligne).Fields(2)) <> 0 Then
                        c = c & " libellé diag. " & STS_Resultats(num_ligne).Fields(2)
                    End If
                    c = c & " -> " & STS_Resultats(num_ligne).Fields(1) & vbCrLf
            End Select
        Next
        Return c
    End Function
    Public Sub ChargerChoixFormules()
        Dim i As Integer, n As Integer, n1 As Integer
        Dim j As Integer
        ' The combos are cleared first, so on the early exit below they stay empty.
        Me.CFormuleAMC.Items.Clear()
        For i = 0 To CFormuleAMCActe.Count - 1
            Me.CFormuleAMCActe(i).Items.Clear()
        Next
        ' VB And does not short-circuit, so getNbPrestationsLigne(0) is called even when the
        ' earlier conditions are already false.
        If Not utilisationSTS And (facfse.ident.tpcomp = "O" Or forcerDRE) And getNbPrestationsLigne(0) > 0 And benec > 0 Then
            Exit Sub
        End If
        ' recopie variable global pour ne pas les détruire pendant le saisie
        STS_Resultats_Formules = STS_Resultats
        ' ItemData stores the row index i. A 3760 row is added to every per-act combo with that
        ' same index, so all per-act combos offer the same list.
        For i = 1 To STS_NbResultats
            Select Case STS_Resultats(i).Type
                Case 3720
                    n = Me.CFormuleAMC.Items.Add(STS_Resultats(i).Fields(1) & " - " & STS_Resultats(i).Fields(2))
                    VB6.SetItemData(CFormuleAMC, n, i)
                Case 3760
                    For n1 = 0 To CFormuleAMCActe.Count - 1
                        j = Me.CFormuleAMCActe(n1).Items.Add(STS_Resultats(i).Fields(1) & " - " & STS_Resultats(i).Fields(2))
                        VB6.SetItemData(CFormuleAMCActe(n1), j, i)
                    Next
            End Select
        Next
        ' Each per-act combo is passed its 1-based position, so combo 0 gets 1.
        For i = 0 To CFormuleAMCActe.Count - 1
            Call chargerChoixFormulesPresta(CFormuleAMCActe(i), i + 1)
        Next
    End Sub
    ''' <summary>
    ''' Selects, in the combos of the late-bound form f, the formulas saved on facfse. With
    ''' bFlagVerrou, each combo is cut down to the single saved label instead of being matched
    ''' against the loaded list.
    ''' </summary>
    Sub maj_formules_fse(ByRef f As Object, Optional ByRef bFlagVerrou As Boolean = False)

        Dim i As Short
        Dim j As Integer
        Dim c As String
        ' The invoice-level combo is changed only when a formula is saved and ss_fse has its
        ' second entry selected.
        If facfse.ident.FormuleSTSfacture.Type > 0 And f.ss_fse.selectedindex = 1 Then
            ' recherche la formule
            If bFlagVerrou Then
                f.CFormuleAmc.items.clear()
                j = f.CFormuleAMC.items.add(facfse.ident.FormuleSTSfacture.Fields(1))
                ' bBloc is True only while SelectedIndex changes and is reset to False right
                ' after.
                BasCommun.bBloc = True
                f.CFormuleAMC.selectedindex = j
                BasCommun.bBloc = False
            Else
                c = ""
                ' Inside this branch Type is above zero, so c always takes Fields(1). An empty
                ' label makes sel_combo run with "".
                If facfse.ident.FormuleSTSfacture.Type Then c = facfse.ident.FormuleSTSfacture.Fields(1)
                If c.Length > 0 Then
                    bascombo.sel_combo(f.CFormuleAMC, facfse.ident.FormuleSTSfacture.Fields(1))
                Else
                    bascombo.sel_combo(f.CFormuleAMC, "")
                End If
            End If
        End If

        ' Prestation i (1 to 100) maps to combo i - 1. Rows with no prestation number, CCAM acts
        ' and rows whose Fields is Nothing are skipped.
        For i = 1 To 100
            If facfse.prest(i).num_prestation > 0 And Not facfse.prest(i).prestaCCAM And facfse.prest(i).FormuleSTSacte.Fields IsNot Nothing Then
                If bFlagVerrou Then
                    f.CFormuleAMCActe(i - 1).items.clear()
                    j = f.CFormuleAMCActe(i - 1).items.add(facfse.prest(i).FormuleSTSacte.Fields(1))
                    BasCommun.bBloc = True
                    f.CFormuleAMCActe(i - 1).selectedindex = j
                    BasCommun.bBloc = False
                Else
                    c = ""
                    If facfse.prest(i).FormuleSTSacte.Type Then c = facfse.prest(i).FormuleSTSacte.Fields(1)
                    If c.Length > 0 Then
                        bascombo.sel_combo(f.CFormuleAMCActe(i - 1), facfse.prest(i).FormuleSTSacte.Fields(1))
                    Else
                        bascombo.sel_combo(f.CFormuleAMCActe(i - 1), "")
                    End If
                End If
            End If
        Next
        For i = 1 To 100
            If facfse.prest(i).num_prestation > 0 And basnomen.TypeActe(i) = 1 And Not facfse.prest(i).prestaCCAM And facfse.prest(i).FormuleSTSacte.Fields IsNot Nothing Then
                ' Type-1 acts also fill a second combo at index i + 5. For example, prestation 1
                ' goes to combos 0 and 6.
                Dim imprix As Short = i + 6 - 1
                If bFlagVerrou Then
                    f.CFormuleAMCActe(imprix).items.clear()
                    j = f.CFormuleAMCActe(imprix).items.add(facfse.prest(i).FormuleSTSacte.Fields(1))
                    BasCommun.bBloc = True
                    f.CFormuleAMCActe(imprix).selectedindex = j
                    BasCommun.bBloc = False
                Else
                    c = ""
                    If facfse.prest(i).FormuleSTSacte.Type Then c = facfse.prest(i).FormuleSTSacte.Fields(1)
                    If c.Length > 0 Then
                        bascombo.sel_combo(f.CFormuleAMCActe(imprix), facfse.prest(i).FormuleSTSacte.Fields(1))
                    Else
                        bascombo.sel_combo(f.CFormuleAMCActe(imprix), "")
                    End If
                End If
            End If
        Next
    End Sub
End Class
