' Shared routines for a late-bound form that edits records listed in a combo or list box named
' cnom, with the form's n_data holding the current record id. Saving runs the form's maj_enr and
' then commun_maj_combo_cnom, so a newly saved record gets its own list entry. The delete button
' goes through the Delete-key handler, so both share one confirmation path. Each routine relies on
' the form exposing the members it calls.
Option Compare Text

Imports AxThreed

Partial Module bascommun_frm

  ''' <summary>
  ''' Delete removes the selected list row only if ctrl_eff_enr allows it, the user confirms and
  ''' eff_enr succeeds; it then sets n_data to -1 and selects the first row.
  ''' </summary>
  Public Sub commun_cnom_keydown(ByRef f As Object, ByRef KeyCode As Short)
    With f
      Select Case KeyCode
      Case vbKeyDelete
        '16/02/2011 Ajout d'un garde fou sur la suppression des enregistrements
        If .efface.Enabled = False Then Exit Sub
        If .ctrl_eff_enr(.n_data) Then
          If MsgBox("Confirmez-vous la suppression de cet enregistrement ?", vbCritical + vbYesNo + vbDefaultButton2, "Suppression de résultats") = MsgBoxResult.Yes Then
            If .eff_enr(.n_data) Then
              .cnom.Items.RemoveAt(.cnom.selectedindex)
              .n_data = -1
              SelItem(0, .cnom, 0)
            End If
          End If
        End If
        ' KeyCode is cleared even when the deletion is refused or cancelled, so the key counts as
        ' handled.
        KeyCode = 0 : Exit Sub
      ' These keys take no action here and fall through to the code after the Select block.
      Case Asc("-"), 147, 148
      Case Else
        Exit Sub
      End Select
      ' When adding is enabled, the first press clears the selection; a second press, with nothing
      ' selected, raises the selection-committed handler.
      If .ajoute.Enabled Then
        If .cnom.selectedindex <> -1 Then
          .cnom.selectedindex = -1
        Else
          If TypeOf .cnom Is System.Windows.Forms.ComboBox Or TypeOf .cnom Is System.Windows.Forms.ListBox Then
            'Numéro Actuel
            .CNom_SelectionChangeCommitted(.cnom, New EventArgs)
          End If
        End If
      End If
      KeyCode = 0
    End With
  End Sub
  
  ''' <summary>
  ''' Adds a list entry for the current record when it has none; ids of 1 or less are skipped.
  ''' n_rang gives the insert position and defaults to 0.
  ''' </summary>
  Public Sub commun_maj_combo_cnom(ByRef f As Object, Optional ByRef n_rang As Object = Nothing)
    Dim i As Short, n As Integer, z As Short
    Dim c As String, j As Short
    
    With f
      If .n_data <= 1 Then Exit Sub

      If IsNothing(n_rang) Then z = 0 Else z = CShort(n_rang)

      ' If cnom has no Items collection, the error jumps to line_err and the routine exits
      ' silently.
      On Error GoTo line_err
      j = .cnom.items.count
      On Error GoTo 0

      For i = 0 To .cnom.items.count - 1
        If Compatibility.VB6.GetItemData(.cnom, i) = .n_data Then Exit For
      Next i

      '11/01/10 Toutes les tables possédent un champs rang + dans tout les cas la table libelléu1.cnom est triée par ordre du champs de combo

      If i = .cnom.items.count Then
        .cnom.Items.insert(z, .item_combo(.cnom))
        Compatibility.VB6.SetItemData(.cnom, z, .n_data)
        n = .n_data
        .n_data = -1
        ' n_data is -1 while SelItemNew runs; it is then read back from the returned row, or set
        ' to 0 if nothing is selected.
        Dim rv As Integer
        rv = SelItemNew(n, .cnom, -1) 'sélectionne l'enregistrement
        If .cnom.selectedindex > -1 Then
          .n_data = Compatibility.VB6.GetItemData(.cnom, rv)
        Else
          .n_data = 0
        End If
      Else
        If .cnom.items(i).itemstring = "" Then
          .cnom.items(i).itemstring = .item_combo(.cnom)
        End If
      End If
      Exit Sub
line_err:
    End With
  End Sub

  Public Sub commun_maj_protection(ByRef t As DAO.Recordset, ByRef f As Object)
    Dim m_controle As Boolean
    Dim ctl As System.Windows.Forms.Control

    ' A control named protection is looked for at the top level and inside the container named
    ' tout.
    For Each ctl In f.Controls
      If ctl.Name = "protection" Then
        m_controle = True
      End If
      If ctl.Name = "tout" Then
        For Each ctl2 As System.Windows.Forms.Control In ctl.Controls
          If ctl2.Name = "protection" Then
            m_controle = True
            Exit For
          End If
        Next
      End If
      If m_controle = True Then Exit For
    Next

    If m_controle = True Then
      If TypeName(f.protection) = "AxSSRibbon" Then
        Exit Sub
      End If
      f.protection.value = True
      f.protection.Enabled = ctrl_medecin(t, f.n_data, Nothing)
      ' The control is unchecked only for records dated today or n_data 1; for consult_data this
      ' also needs both signature fields to be empty.
      If f.protection.Enabled AndAlso (t!date = CDate(sDateJour) Or f.n_data = 1) Then
        If t.Name = "consult_data" Then
          If t!fse_signe = "" And t!dre_signe = "" Then
            f.protection.value = False
          End If
        Else
          f.protection.value = False
        End If
      End If
    End If
  End Sub

  Public Sub commun_enregistre_click(ByRef f As Object, Optional ByRef flg As Object = Nothing, Optional ByRef n As Object = Nothing)
    Dim lFlg As Boolean

    If IsNothing(flg) Then lFlg = False Else lFlg = CBool(flg)

    If f.enregistre.Enabled Then
      Cursor.Current = Cursors.WaitCursor
      f.maj_enr()
      If flg_deactive = False Then
        commun_maj_combo_cnom(f, n)
        '19/01/16 pas d'actualisation sans tri dans le cas d'une modif de compte-rendu chirurgical si modif d'utilisateur dans combo
        If lFlg And Not flg_cnom Then f.maj_ecran()
      End If
      Cursor.Current = Cursors.Default
    End If
  End Sub

  Public Sub commun_efface_click(ByRef f As Object)
    If Not f.efface.Enabled Then Exit Sub
    AjouteJournal("- - - - - Efface : " & f.Name & " - - - - - - -" & CrLf, False)
    commun_cnom_keydown(f, vbKeyDelete)
    f.cnom.Focus()
  End Sub

End Module
