' Handles the dossier and feuillet screen of the frmmaquette form. It recomputes calculated
' fields, turns the 90-slot ts field table into delimited strings, and reacts to the cnom and
' cfeuillet combos. Slots 0 to 8 belong to the dossier and slots 9 to 89 to the feuillet, and
' calcul_index, comp and comp_maq all follow that split. The combo and key handlers share the form
' state n_data and n_feuillet. After an insert or delete, the key handlers rerun
' CNom_SelectionChangeCommitted so the feuillet combo and screen are reloaded before the new
' selection is read back. Option Compare Text makes string comparisons here case-insensitive, such
' as the Select Case on the type name and the "ok" check.
Option Compare Text
Imports CTRLTeltarexDotnet
Imports Teleservices
Imports DMPLibrary
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6.Support
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmmaquette
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Walks all 90 field slots and recomputes only those whose calcul value is non-zero; slots
    ''' with calcul = 0 keep their current contents.
    ''' </summary>
    Private Sub calcul_ecran()
        Dim i As Short
        For i = 0 To 89
            If ts(i).calcul <> 0 Then
                calcul_champ(i)
            End If
        Next i
    End Sub


    ''' <summary>
    ''' Maps an on-screen field position to a ts slot. Positions 0 to 8 are the shared dossier
    ''' fields and stay as they are, while later positions are shifted by 27 slots per page. For
    ''' example, i = 10 on n_page = 2 gives 10 + 54 = 64.
    ''' </summary>
    Private Function calcul_index(ByRef i As Short) As Short


        If i < 9 Then
            calcul_index = i
        Else
            calcul_index = i + n_page * 27
        End If
    End Function

    ''' <summary>
    ''' Evaluates the item list of field id strictly left to right, with no operator precedence.
    ''' Item 1 is the first operand, then each even item is an operator and the next odd item its
    ''' operand, combined by operation. With items 5, +, 3, *, 2 the result is (5 + 3) * 2 = 16, not
    ''' 11. Int floors the result before formatting, so 7.9 gives "7" and -2.5 gives "-3".
    ''' </summary>
    Private Function calcul_num(ByRef id As Short) As String
        Dim res_num, val_num As Double
        Dim ii As Short
        Dim pos As Short
        Dim val_dec As Object

        pos = 0
        res_num = Val(Reduc(val_item(ts(id).Item(1)), pos))
        For ii = 2 To ts(id).nbitem Step 2
            ' pos is reset to 0 before every Reduc call, so each operand is read from its start
            ' rather than from where the previous call left it.
            pos = 0
            val_dec = val_item(ts(id).Item(ii + 1))
            val_num = Val(Reduc(val_dec, pos))
            res_num = operation(res_num, val_num, ts(id).Item(ii))
        Next ii
        calcul_num = Format(Int(res_num), "#0")
    End Function

    Public Sub CNom_SelectionChangeCommitted(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnom.SelectionChangeCommitted
        ' In creation mode only the protocol view is refreshed, after an n_data below num_sep_demo
        ' is replaced by -1. Otherwise the dossier is reloaded and the feuillet combo is rebuilt
        ' from scratch.
        If flg_creation_maquette Then
            If n_data < num_sep_demo Then
                n_data = -1
            End If
            commun_cnom_click((Me))
            maj_ecran("maquette")
        Else
            commun_cnom_click((Me))
            ' No dossier chosen (-1) reads the placeholder record, as 0 does in factivate.
            If n_data < 0 Then n_data = 0
            maj_table("dossier")
            ' n_feuillet is set to 0 before the combo is refilled. Then the SelectedIndexChanged
            ' raised by the selection below does not save a feuillet, since it saves only when
            ' n_feuillet > 0, and it picks up the item data of the new selection.
            n_feuillet = 0
            init_combo("feuillet")

            If cfeuillet.Items.Count = 0 Then
                cfeuillet.SelectedIndex = -1 'reinit la selection
            Else
                cfeuillet.SelectedIndex = 0
            End If
            maj_ecran(Nothing)

        End If
    End Sub

    ''' <summary>
    ''' si la fenetre est en cours de modification, avant de valider le changement de feuillet,
    ''' on enregistre automatiquement les modifications
    ''' </summary>
    Public Sub cfeuillet_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cfeuillet.SelectedIndexChanged

        ' Ignores selections made while flg_selitem_click is set, and the n_feuillet = -2 state,
        ' entirely, so nothing is saved or reloaded.
        If flg_selitem_click Then Return
        If n_feuillet = -2 Then Return

        ' The previous feuillet is saved only if one was loaded (n_feuillet > 0), and flg_cnom
        ' stays raised only for the duration of that save.
        flg_cnom = True
        If n_feuillet > 0 Then
            enregistre_Click()
        End If
        flg_cnom = False
        ' With no selection the feuillet number falls back to 1; otherwise it is the item data of
        ' the chosen entry.
        If cfeuillet.SelectedIndex = -1 Then
            n_feuillet = 1
        Else
            n_feuillet = GetItemData(cfeuillet, cfeuillet.SelectedIndex)
        End If
        maj_table("feuillet")
        maj_ecran("feuillet")

    End Sub

    Private Sub cfeuillet_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cfeuillet.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000


        Select Case KeyCode

            'gestion du bouton d'ajout, selon que le combo est en cours de maj
            Case Keys.Insert 'Ins=45
                ' Insert saves the current feuillet, clears the selection and writes a new
                ' feuillet record, then rebuilds the combo through CNom_SelectionChangeCommitted.
                ' n_feuillet is held at -1 during the rebuild. Afterwards it is restored from the
                ' entry SelItemNew found for the number held after maj_enr and maj_combo, or set
                ' to 0 if none was found.
                enregistre_Click()
                SelItem(-1, cfeuillet, -1)
                maj_enr("feuillet")
                maj_combo(n_feuillet, "feuillet")
                Dim n_feuillet_old As Integer = n_feuillet
                n_feuillet = -1

                Dim selindexnew As Integer = SelItemNew(n_feuillet_old, cfeuillet, 0)
                CNom_SelectionChangeCommitted(cnom, New System.EventArgs())
                If selindexnew > -1 Then
                    n_feuillet = GetItemData(cfeuillet, selindexnew)
                Else
                    n_feuillet = 0
                End If
                KeyCode = 0

            Case Keys.Delete 'Suppr=46
                ' Delete needs ctrl_eff_enr to allow it and an explicit Yes, with No as the
                ' default button. The combo entry is removed only if eff_enr reports success,
                ' after which the first entry is selected.
                If ctrl_eff_enr(n_feuillet, "feuillet") Then
                    If MsgBox("Confirmez-vous la destruction des informations ?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "confirmation") = MsgBoxResult.Yes Then
                        If eff_enr(n_feuillet, "feuillet") Then
                            cfeuillet.Items.RemoveAt(cfeuillet.SelectedIndex)
                            n_feuillet = -1
                            SelItem(0, cfeuillet, 0)
                        Else
                            MsgBox("Impossible d'effacer ce feuillet ?", MsgBoxStyle.Exclamation, "confirmation")
                        End If
                    End If
                End If
                KeyCode = 0
        End Select

    End Sub

    ''' <summary>
    ''' Serialises the screen part named by s1 into a fixed-width string. For "variable" it instead
    ''' writes tracked variables and returns an empty string. Each kept field is encoded as two
    ''' digits of slot number, one digit of colour and two digits of label index, then the field
    ''' text when that index is 0 or below, then sep0. For example, slot 3 with couleur "2" and
    ''' iIndex 5 gives "03205", and with iIndex 0 and text "abc" it gives "03200abc". Any other s1,
    ''' including Nothing, goes to sp_arret.
    ''' </summary>
    Private Function comp(Optional ByRef s1 As Object = Nothing) As String

        Dim res_str As String
        Dim i As Short
        Dim nb As Short
        Dim champs As String
        Dim tete_str As String
        Dim rs As DAO.Recordset = Nothing
        Dim s_type As String


        res_str = ""
        If IsNothing(s1) Then
            s_type = ""
        Else
            s_type = CStr(s1)
        End If
        Select Case s_type
            Case "dossier"
                champs = Teleservices.StringUtil.sep0
                nb = 0
                For i = 0 To 8 ' boucle sur les champs
                    If ts(i).num_var_ext > 0 Then
                        nb = nb + 1
                        champs = champs & Format(i, "00") '2 N° du champs
                        champs = champs & Format(Val(ts(i).couleur), "0") '1 Type de couleur du champs
                        champs = champs & Format(ts(i).iIndex, "00") '2 N° du libellé
                        If ts(i).iIndex <= 0 Then
                            champs = champs & ts(i).Texte ' Ecriture texte obligatoire si libellé <=0
                        End If
                        champs = champs & Teleservices.StringUtil.sep0
                    End If
                Next i
                ' The result is laid out as sep0, a two-digit count, sep0, the field entries, the
                ' dossier comment text, then sep0.
                res_str = Teleservices.StringUtil.sep0 & Format(nb, "00") & champs & com_dossier.Text & Teleservices.StringUtil.sep0
            Case "feuillet"
                ' nom_feuillet is rebuilt from scratch. Each kept field with text adds its label
                ' without its first character, trimmed, then a space and the text, and the parts
                ' are joined by " - ".
                nom_feuillet = ""
                champs = Teleservices.StringUtil.sep0
                nb = 0
                For i = 9 To 89 ' boucle sur les champs
                    If ts(i).num_var_ext > 0 Then
                        nb = nb + 1
                        champs = champs & Format(i, "00")
                        champs = champs & Format(Val(ts(i).couleur), "0")
                        champs = champs & Format(ts(i).iIndex, "00")
                        If ts(i).iIndex <= 0 Then
                            champs = champs & ts(i).Texte ' Ecriture texte obligatoire si libellé <=0
                        End If
                        champs = champs & Teleservices.StringUtil.sep0
                        'génération du nom de feuillet
                        If ts(i).Texte <> "" Then
                            If nom_feuillet <> "" Then
                                nom_feuillet = nom_feuillet & " - "
                            End If
                            nom_feuillet = nom_feuillet & VB.Trim(VB.Mid(ts(i).libelle, 2)) & " " & ts(i).Texte
                        End If
                    End If
                Next i
                ' Each visible header image overwrites tete_str, so the highest visible index
                ' wins; with none visible the code stays -1.
                tete_str = "-1"
                If tete(0).Visible Then tete_str = "0"
                If tete(1).Visible Then tete_str = "1"
                If tete(2).Visible Then tete_str = "2"
                res_str = Teleservices.StringUtil.sep0 & Format(nb, "00") & champs & tete_str & Teleservices.StringUtil.sep0

            Case "examen"

                champs = Teleservices.StringUtil.sep0
                nb = 0
                ' Keeps exam rows 0 to 7 whose first column is numerically above 0, encoding each
                ' as row and value (two digits each) followed by the label. Unlike the other
                ' cases, no trailing text or separator follows the entries.
                For i = 0 To 7 ' boucle sur les champs
                    If Val(texamen(i, 0)) > 0 Then
                        nb = nb + 1
                        champs = champs & Format(i, "00")
                        champs = champs & Format(Val(texamen(i, 0)), "00")
                        champs = champs & texamen(i, 1)
                        champs = champs & Teleservices.StringUtil.sep0
                    End If
                Next i
                res_str = Teleservices.StringUtil.sep0 & Format(nb, "00") & champs

            Case "variable"

                Dim numdoc As Integer

                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor 'curseur = sablier
                ' Writes only fields that are linked (num_var_ext > 0), marked modified, and whose
                ' variable record has suivie set. Each write uses a document number computed from
                ' 20 and the current feuillet, the record's unique flag, and the feuillet date.
                For i = 0 To 89
                    If ts(i).num_var_ext > 0 And ts(i).modif Then
                        selenr_var_ext(ts(i).num_var_ext, rs)
                        If rs.Fields("suivie").Value Then
                            numdoc = calcul_num_doc_ext(20, n_feuillet)
                            enr_variable(ts(i).num_var_ext,
                                          numdoc,
                                          rs.Fields("unique").Value,
                                          CDate(Feuillet.Fields("date").Value),
                                          ts(i).Texte)
                        End If
                    End If
                Next i
                Cursor.Current = System.Windows.Forms.Cursors.Default


                res_str = ""
            Case Else
                sp_arret(1, "comp")
        End Select

        Return res_str 'code retour

    End Function


    ''' <summary>
    ''' Builds the protocol description string, with every part followed by sep0 instead of being
    ''' fixed width: slot number, external variable number, colour joined directly to the text,
    ''' label index and the saisie flag. Numbers use the "#" format, which drops leading zeros and
    ''' turns 0 into an empty string, so an iIndex of 0 leaves an empty part between two separators.
    ''' An unknown s1 returns an empty string rather than stopping.
    ''' </summary>
    Private Function comp_maq(Optional ByRef s1 As Object = Nothing) As String

        Dim res_str, s_champs, s_fixe As String
        Dim i As Short
        Dim ii As Short
        Dim nb As Short
        Dim s_type As String

        res_str = ""
        If IsNothing(s1) Then
            s_type = ""
        Else
            s_type = CStr(s1)
        End If


        Select Case s_type
            Case "dossier"
                s_champs = Teleservices.StringUtil.sep0
                nb = 0
                For i = 0 To 8
                    If ts(i).num_var_ext > 0 Then
                        nb = nb + 1
                        s_champs = s_champs & Format(i, "#") & Teleservices.StringUtil.sep0 'N° champs
                        s_champs = s_champs & Format(ts(i).num_var_ext, "#") & Teleservices.StringUtil.sep0 'N° variable externe
                        s_champs = s_champs & ts(i).couleur & ts(i).Texte & Teleservices.StringUtil.sep0 'couleur+texte (si num_lib<0)
                        s_champs = s_champs & Format(ts(i).iIndex, "#") & Teleservices.StringUtil.sep0 'N° libelle
                        s_champs = s_champs & Format(ts(i).saisie, "#") & Teleservices.StringUtil.sep0 'drapeau de saisie autorisée
                    End If
                Next i
                ' The dossier string ends with ts_com_dossier, whereas comp uses the text of
                ' com_dossier.
                res_str = Teleservices.StringUtil.sep0 & Format(nb, "#") & s_champs & ts_com_dossier & Teleservices.StringUtil.sep0
            Case "feuillet"
                s_champs = Teleservices.StringUtil.sep0
                nb = 0
                For i = 9 To 89

                    If ts(i).num_var_ext > 0 Then
                        nb = nb + 1
                        s_champs = s_champs & Format(i, "#") & Teleservices.StringUtil.sep0 'N° champs
                        s_champs = s_champs & Format(ts(i).num_var_ext, "#") & Teleservices.StringUtil.sep0 'N° variable externe
                        s_champs = s_champs & ts(i).couleur & ts(i).Texte & Teleservices.StringUtil.sep0 'couleur+texte (si num_lib<0)
                        s_champs = s_champs & Format(ts(i).iIndex, "#") & Teleservices.StringUtil.sep0 'N° libelle
                        s_champs = s_champs & Format(ts(i).saisie, "#") & Teleservices.StringUtil.sep0 'drapeau de saisie autorisée
                    End If

                Next i
                'problème avec le libelle sur tete => code eronné (0,1,2)
                s_fixe = Teleservices.StringUtil.sep0 & "1" & Teleservices.StringUtil.sep0
                ' s_fixe starts as "1", and each visible header image replaces it, so the highest
                ' visible index from 0 to 2 is the one written.
                For ii = 0 To 2 'ajoute N° des images visibles
                    If tete(ii).Visible Then
                        s_fixe = Teleservices.StringUtil.sep0 & Format(ii, "0") & Teleservices.StringUtil.sep0
                    End If
                Next ii
                res_str = Teleservices.StringUtil.sep0 & Format(nb, "#") & s_champs & s_fixe
            Case "examen"

                s_champs = Teleservices.StringUtil.sep0
                nb = 0
                For ii = 0 To 7
                    ' Here only exam rows whose first column is above 0 are kept. The count uses
                    ' three digits.
                    If Val(texamen(ii, 0)) > 0 Then
                        nb = nb + 1
                        s_champs = s_champs & Format(ii, "00") & Teleservices.StringUtil.sep0 'N° champs
                        ' Unlike comp, the first exam column is written as read rather than
                        ' reformatted to two digits.
                        s_champs = s_champs & texamen(ii, 0) & Teleservices.StringUtil.sep0 'N° variable externe
                        s_champs = s_champs & texamen(ii, 1) & Teleservices.StringUtil.sep0 'libelle forfait
                    End If
                Next ii
                res_str = Teleservices.StringUtil.sep0 & Format(nb, "000") & s_champs

        End Select

        Return res_str 'code retour

    End Function

    ''' <summary>
    ''' Key handling for cnom depends on the mode. In creation mode, Insert (or code 147) clears the
    ''' selection when adding is enabled, Delete is refused, and M renames the selected protocol.
    ''' Otherwise, Insert (or code 147 or 148) adds a dossier chosen in frmseldossier, and Delete
    ''' removes one. maj_bouton runs after every key press in either mode.
    ''' </summary>
    Private Sub cnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cnom.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000


        Dim nom As String

        If flg_creation_maquette Then

            Select Case KeyCode

                Case Keys.Insert, 147 'Ins

                    'gestion du bouton d'ajout, selon que le combo est en cours de maj

                    If ajoute.Enabled Then SelItem(-1, cnom, -1)
                    KeyCode = 0

                Case Keys.Delete 'Suppr

                    MsgBox("Il est impossible de supprimer les protocoles.")
                    KeyCode = 0

                ' M is matched on KeyCode alone, so modifier keys make no difference. An empty
                ' name, which is also what InputBox returns on Cancel, leaves the record
                ' unchanged. Otherwise the current record is edited, its nom set and saved, and
                ' the combo refilled.
                Case Keys.M
                    If cnom.SelectedIndex > -1 Then
                        nom = InputBox(" Nouveau nom du protocole ", "Modification du nom du protocole", maquette.Fields("nom").Value)
                        If Len(nom) > 0 Then
                            BaseUtil.EditEnr(maquette, Me.n_data)
                            CtrlChampText(maquette, "nom", nom)
                            BaseUtil.UpdateEnr(maquette, False)
                            commun_maj_combo_cnom((Me), Nothing)
                        End If
                    End If
                    KeyCode = 0
            End Select

            maj_bouton()

        Else

            Select Case KeyCode

                Case Keys.Insert, 147, 148
                    If ajoute.Enabled Then
                        'ecran de sélection d'un dossier
                        AffichageFrm(frmseldossier, Nothing, False)
                        ' The selection form reports success through tampon(0) = "ok". n_data and
                        ' n_feuillet are preset to 1 and 0 before the new dossier record is
                        ' written and the combo reloaded. Then n_data is taken from the entry
                        ' found for the new dossier's num, or set to 0 if there is none.
                        If tampon(0) = "ok" Then
                            SelItem(-1, cnom, -1)
                            n_data = 1
                            n_feuillet = 0
                            maj_enr("dossier")
                            maj_combo(Dossier.Fields("num").Value, "dossier")
                            Dim selindexnew As Integer = SelItemNew(Dossier.Fields("num"), cnom, -1)
                            CNom_SelectionChangeCommitted(cnom, New System.EventArgs())
                            If selindexnew > -1 Then
                                n_data = GetItemData(cnom, selindexnew)
                            Else
                                n_data = 0
                            End If
                        End If
                    End If

                    KeyCode = 0

                Case Keys.Delete 'supprimer un enregistrement si le tableau feuillet est vide

                    If efface.Enabled Then
                        If ctrl_eff_enr(n_data, "dossier") Then
                            ' A dossier whose feuillet combo holds more than one entry cannot be
                            ' deleted. With one entry or none, the user must confirm; on success
                            ' the entry is removed and the first remaining dossier is selected,
                            ' falling back to n_data = 0.
                            If cfeuillet.Items.Count > 1 Then
                                MsgBox("Impossible d'effacer ce dossier, il contient plus d'un feuillet !", MsgBoxStyle.Exclamation)
                            Else
                                If MsgBox("Confirmez-vous la suppression de ce protocole ?" & CrLf, MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "confirmation") = MsgBoxResult.Yes Then
                                    If eff_enr(n_data, "dossier") Then
                                        cnom.Items.RemoveAt(cnom.SelectedIndex)
                                        n_data = -1
                                        Dim selindexnew As Integer = SelItemNew(0, cnom, 0)
                                        CNom_SelectionChangeCommitted(cnom, New System.EventArgs())
                                        If selindexnew > -1 Then
                                            n_data = GetItemData(cnom, selindexnew)
                                        Else
                                            n_data = 0
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    KeyCode = 0

            End Select

            maj_bouton()

        End If

    End Sub

    Private Sub courbe_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles courbe.Click
        ' Does nothing without a current curve field. Otherwise the field's external variable
        ' number is handed to frmcourbe1 through tampon(0), and the form opens only when that
        ' number is above 0.
        If id_courbe < 0 Then Exit Sub

        tampon(0) = ts(id_courbe).num_var_ext
        If tampon(0) > 0 Then
            AffichageFrm(frmcourbe1, Nothing, False)
        End If
    End Sub

End Class
