' Option Compare Text makes the string comparisons in this file case-insensitive. decomp rebuilds
' the search form from a saved criteria string and turns the restored controls into the criteria
' records the search uses. NumFrm selects one of five layouts: criteria combos, patient,
' consultation, gen-bio lists built from med records, or variable rows. Each layout reads its
' sections in a fixed order with StringUtil.Extr, fills text boxes, check boxes and lists, and
' passes each criterion index to maj_y with whether it is filled, then calls maj_y(-1, False). It
' then computes age bounds in days, date bounds defaulting to 1900 to 2100, and, for gen-bio and
' variables, the packed arrays t and tvar.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices

Partial Friend Class frmrecherche
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The code relies on each StringUtil.Extr(curs, 0) call returning the next section of curs, so
    ''' sections must appear in exactly the order read below. Inside a section, the successive Extr
    ''' and ExtrNum calls on cr or col read its fields in order.
    ''' </summary>
    Private Sub decomp(ByVal s As String)
        Dim cr As String
        Dim curs As String = s
        Dim col As String
        Dim it As Short
        Dim i As Short
        Dim i1 As Integer
        Dim i2 As Integer
        Dim j As Short
        Dim i0 As Integer
        Dim TypeSelect As Boolean
        Dim dat As Double
        Dim nbEnr As Short
        Dim ch As String
        Dim NumMed As Integer

        ' Only the values 0 to 4 have a layout; any other NumFrm goes to the Case Else branch.
        Select Case NumFrm
            Case 0
                ' All seven criteria combos are reset to their first entry before restoring, so
                ' combos beyond the saved count stay at index 0.
                For i = 1 To 7
                    critere(i).SelectedIndex = 0
                Next i
                cr = StringUtil.Extr(curs, 0)
                ' The section starts with a count, and that many values follow. They are applied
                ' to critere(1), critere(2) and so on. Example: a count of 2 followed by 5 and 8
                ' selects 5 in critere(1) and 8 in critere(2), and critere(3) to critere(7) stay
                ' at index 0.
                nbEnr = StringUtil.ExtrNum(cr, 0)
                For i = 1 To nbEnr
                    bascombo.SelItem(StringUtil.ExtrNum(cr, 0), critere.Item(i), 0)
                Next i
            Case 1
                With patient_critere
                    'sexe
                    cr = StringUtil.Extr(curs, 0)
                    sexe.Item(1).Checked = StringUtil.ExtrNum(cr, 0)
                    sexe.Item(2).Checked = StringUtil.ExtrNum(cr, 0)

                    ' When both sex boxes share a state, checked or not, criterion 0 is reported
                    ' as empty. Only exactly one checked box counts as filled.
                    If sexe.Item(1).CheckState = sexe.Item(2).CheckState Then
                        maj_y(0, False)
                    Else
                        maj_y(0, True)
                    End If

                    'nb enfants
                    cr = StringUtil.Extr(curs, 0)
                    ' The minimum and maximum child counts are kept as raw text. Criterion 1 is
                    ' filled if either is non-empty.
                    nb_enfant.Item(0).Text = StringUtil.Extr(cr, 0)
                    nb_enfant.Item(1).Text = StringUtil.Extr(cr, 0)

                    If nb_enfant.Item(0).Text = "" And nb_enfant.Item(1).Text = "" Then
                        maj_y(1, False)
                    Else
                        maj_y(1, True)
                    End If
                    'ages
                    cr = StringUtil.Extr(curs, 0)
                    ' The four age boxes hold years and months of the minimum, then years and
                    ' months of the maximum, as the conversion further down uses them.
                    age.Item(0).Text = StringUtil.Extr(cr, 0)
                    age.Item(1).Text = StringUtil.Extr(cr, 0)
                    age.Item(2).Text = StringUtil.Extr(cr, 0)
                    age.Item(3).Text = StringUtil.Extr(cr, 0)
                    ' The loop exits at the first non-empty age box. j only passes 3 when all four
                    ' are empty, and that is how criterion 2 is judged empty.
                    For j = 0 To 3
                        If age.Item(j).Text <> "" Then Exit For
                    Next j
                    If j > 3 Then
                        maj_y(2, False)
                    Else
                        maj_y(2, True)
                    End If
                    'professions
                    cr = StringUtil.Extr(curs, 0)
                    ' Each of the two profession lists has its own sub-section col, made of a
                    ' count followed by that many codes.
                    For i = 0 To 1
                        col = StringUtil.Extr(cr, 0)
                        bascombo.deselected_item(lprofession.Item(i), Nothing)
                        On Error Resume Next
                        ' The For upper bound calls ExtrNum once to read the count, and each
                        ' iteration then reads one code. Only a SelItemNew result above -1 is
                        ' selected. Any error inside the loop is ignored by On Error Resume Next.
                        For j = 1 To StringUtil.ExtrNum(col, 0)
                            i0 = bascombo.SelItemNew(StringUtil.ExtrNum(col, 0), lprofession.Item(i), -1)
                            If i0 > -1 Then lprofession.Item(i).SetSelected(i0, True)
                        Next j
                        On Error GoTo 0
                    Next i
                    ' Criterion 3 is filled when either profession list ended up with at least one
                    ' selection.
                    If lprofession.Item(0).SelectedItems.Count = 0 And lprofession.Item(1).SelectedItems.Count = 0 Then
                        maj_y(3, False)
                    Else
                        maj_y(3, True)
                    End If
                    'situation
                    cr = StringUtil.Extr(curs, 0)
                    TypeSelect = False
                    ' Five flags are applied as CheckState values. TypeSelect becomes True if any
                    ' flag is non-zero, which makes criterion 4 filled.
                    For i = 1 To 5
                        situation.Item(i).CheckState = StringUtil.ExtrNum(cr, 0)
                        If situation.Item(i).CheckState Then TypeSelect = True
                    Next i
                    maj_y(4, TypeSelect)
                    'pays
                    cr = StringUtil.Extr(curs, 0)
                    bascombo.deselected_item(lpays, Nothing)
                    On Error Resume Next
                    ' This uses the same count-then-codes layout as the professions, for the
                    ' single list lpays. Criterion 5 is filled when anything ended up selected.
                    For i = 1 To StringUtil.ExtrNum(cr, 0)
                        i1 = bascombo.SelItemNew(StringUtil.ExtrNum(cr, 0), lpays, -1)
                        If i1 > -1 Then lpays.SetSelected(i1, True)
                    Next i
                    On Error GoTo 0
                    If lpays.SelectedItems.Count = 0 Then
                        maj_y(5, False)
                    Else
                        maj_y(5, True)
                    End If
                    'date_entree
                    cr = StringUtil.Extr(curs, 0)
                    ' The entry dates use boxes 0 and 1 for criterion 6, and the modification
                    ' dates use boxes 2 and 3 for criterion 7. Either bound being non-empty marks
                    ' the criterion filled.
                    tdate.Item(0).Text = StringUtil.Extr(cr, 0)
                    tdate.Item(1).Text = StringUtil.Extr(cr, 0)
                    If tdate.Item(0).Text = "" And tdate.Item(1).Text = "" Then
                        maj_y(6, False)
                    Else
                        maj_y(6, True)
                    End If
                    'date_modif
                    cr = StringUtil.Extr(curs, 0)
                    tdate.Item(2).Text = StringUtil.Extr(cr, 0)
                    tdate.Item(3).Text = StringUtil.Extr(cr, 0)
                    If tdate.Item(2).Text = "" And tdate.Item(3).Text = "" Then
                        maj_y(7, False)
                    Else
                        maj_y(7, True)
                    End If
                    maj_y(-1, False)

                    '******************************************************************************************
                    .age_min = 0 : .age_max = 73000

                    On Error Resume Next
                    ' Ages are converted to days: years*12+months gives months, then the result is
                    ' multiplied by 365.25/12. Example: 2 years 6 months gives 30 months, and
                    ' 30*365.25/12 = 913.125 days. Val reads blank boxes as 0, so a blank minimum
                    ' gives 0.
                    dat = Val(age.Item(0).Text) * 12 + Val(age.Item(1).Text)
                    dat = dat * 365.25 / 12
                    .age_min = dat
                    ' The maximum is replaced only when one of its two boxes is filled. Otherwise
                    ' the 73000-day default set just above stays.
                    If age.Item(2).Text <> "" Or age.Item(3).Text <> "" Then
                        dat = Val(age.Item(2).Text) * 12 + Val(age.Item(3).Text)
                        dat = dat * 365.25 / 12
                        .age_max = dat
                    End If
                    On Error GoTo 0
                    ' Val turns blank or non-numeric text into 0. Example: a minimum of 3 and a
                    ' maximum of 1 give a maximum of 3. A minimum of 2 with a blank maximum also
                    ' gives 2. Only when both read as 0 does the maximum widen to 9999.
                    .nb_enfant_min = Val(nb_enfant.Item(0).Text)
                    .nb_enfant_max = Val(nb_enfant.Item(1).Text)
                    If .nb_enfant_max < .nb_enfant_min Then .nb_enfant_max = .nb_enfant_min
                    If .nb_enfant_max = 0 Then
                        .nb_enfant_max = 9999
                    End If

                    ' The defaults span 1900 to 2100. Each CDate below runs under On Error Resume
                    ' Next, so an empty or unparsable box keeps its own default while the other
                    ' bounds are still assigned.
                    .date_min = "1/1/1900" : .date_max = "1/1/2100"
                    .date_modif_min = "1/1/1900" : .date_modif_max = "1/1/2100"
                    On Error Resume Next
                    .date_min = CDate(tdate.Item(0).Text)
                    .date_max = CDate(tdate.Item(1).Text)
                    .date_modif_min = CDate(tdate.Item(2).Text)
                    .date_modif_max = CDate(tdate.Item(3).Text)
                    On Error GoTo 0
                End With
            Case 2
                With consult_critere
                    'date_consult
                    cr = StringUtil.Extr(curs, 0)
                    ' The consultation dates use boxes 4 and 5 for criterion 10, age boxes 4 to 7
                    ' map to criterion 8, and the motif list maps to criterion 9. The empty tests
                    ' are the same as in the patient part.
                    tdate.Item(4).Text = StringUtil.Extr(cr, 0)
                    tdate.Item(5).Text = StringUtil.Extr(cr, 0)
                    If tdate.Item(4).Text = "" And tdate.Item(5).Text = "" Then
                        maj_y(10, False)
                    Else
                        maj_y(10, True)
                    End If
                    'age
                    cr = StringUtil.Extr(curs, 0)
                    age.Item(4).Text = StringUtil.Extr(cr, 0)
                    age.Item(5).Text = StringUtil.Extr(cr, 0)
                    age.Item(6).Text = StringUtil.Extr(cr, 0)
                    age.Item(7).Text = StringUtil.Extr(cr, 0)
                    For j = 4 To 7
                        If age.Item(j).Text <> "" Then Exit For
                    Next j
                    If j > 7 Then
                        maj_y(8, False)
                    Else
                        maj_y(8, True)
                    End If
                    'motif
                    cr = StringUtil.Extr(curs, 0)
                    ' The motif list uses the same layout as lpays: a count, then that many codes,
                    ' each selected only when SelItemNew returns an index above -1.
                    bascombo.deselected_item(motif, Nothing)
                    On Error Resume Next
                    For i = 1 To StringUtil.ExtrNum(cr, 0)
                        i2 = bascombo.SelItemNew(StringUtil.ExtrNum(cr, 0), motif, -1)
                        If i2 > -1 Then motif.SetSelected(i2, True)
                    Next i
                    On Error GoTo 0
                    If motif.SelectedItems.Count = 0 Then
                        maj_y(9, False)
                    Else
                        maj_y(9, True)
                    End If
                    maj_y(-1, False)

                    'maj des criteres consult qui ne sont pas vides
                    If recherche.Fields("num").Value > 1 Then .Enabled = True Else .Enabled = False

                    .age_min = 0 : .age_max = 73000

                    ' Age bounds are computed only when y(8).Tag evaluates True. The factor here
                    ' is 365/12, so 2 years 6 months gives 30*365/12 = 912.5 days.
                    If y.Item(8).Tag Then
                        On Error Resume Next
                        .age_min = (Val(age.Item(4).Text) * 12 + Val(age.Item(5).Text)) * 365 / 12
                        If age.Item(6).Text <> "" Or age.Item(7).Text <> "" Then
                            .age_max = (Val(age.Item(6).Text) * 12 + Val(age.Item(7).Text)) * 365 / 12
                        End If
                        On Error Resume Next
                    End If

                    ' Unlike the gen-bio and variable parts, the date bounds here are parsed
                    ' without testing an indicator first. An empty box keeps its default.
                    .date_min = "1/1/1900" : .date_max = "1/1/2100"
                    On Error Resume Next
                    .date_min = CDate(tdate.Item(4).Text)
                    .date_max = CDate(tdate.Item(5).Text)
                    On Error GoTo 0
                End With
            Case 3
                'date gen-bio
                cr = StringUtil.Extr(curs, 0)
                tdate.Item(6).Text = StringUtil.Extr(cr, 0)
                tdate.Item(7).Text = StringUtil.Extr(cr, 0)
                If tdate.Item(6).Text = "" And tdate.Item(7).Text = "" Then
                    maj_y(11, False)
                Else
                    maj_y(11, True)
                End If
                'age gen-bio
                cr = StringUtil.Extr(curs, 0)
                age.Item(8).Text = StringUtil.Extr(cr, 0)
                age.Item(9).Text = StringUtil.Extr(cr, 0)
                age.Item(10).Text = StringUtil.Extr(cr, 0)
                age.Item(11).Text = StringUtil.Extr(cr, 0)
                For j = 8 To 11
                    If age.Item(j).Text <> "" Then Exit For
                Next j
                If j > 11 Then
                    maj_y(12, False)
                Else
                    maj_y(12, True)
                End If

                ' This section holds three sub-sections, one for each of liste(0) to liste(2).
                ' Each sub-section is a count followed by that many record numbers.
                cr = StringUtil.Extr(curs, 0)
                For it = 0 To 2
                    col = StringUtil.Extr(cr, 0)
                    liste.Item(it).Items.Clear()
                    On Error Resume Next
                    For i = 1 To StringUtil.ExtrNum(col, 0)
                        ' Each number is loaded into med through SelEnrTb. The list item shows the
                        ' text from item_med and carries med's num field as its item data, which
                        ' the packing loop below reads back.
                        NumMed = StringUtil.ExtrNum(col, 0)
                        SelEnrTb(NumMed, med, IdErreurSelEnrTbMessageEtEnr0, "")
                        liste.Item(it).Items.Add(New VB6.ListBoxItem(item_med(Nothing), med.Fields("num").Value))
                    Next i

                    On Error GoTo 0
                    ' Lists 0 to 2 map to criteria 18 to 20. A list counts as filled when it
                    ' received at least one item.
                    If liste.Item(it).Items.Count = 0 Then
                        maj_y(18 + it, False)
                    Else
                        maj_y(18 + it, True)
                    End If
                Next it

                'maj des criteres gen_bio qui ne sont pas vides
                maj_y(-1, False)

                ' The criteria record is chosen by num_onglet - 3, the same first index used for t
                ' below. It is enabled only when recherche's num field is above 1.
                With base_critere(num_onglet - 3)
                    If recherche.Fields("num").Value > 1 Then .Enabled = True Else .Enabled = False

                    .age_min = 0 : .age_max = 73000

                    ' Gen-bio age and date bounds are computed only when the indicator y(12) or
                    ' y(11) has an OLE colour value of 192. Otherwise the defaults of 0 to 73000
                    ' days and 1900 to 2100 stay.
                    If System.Drawing.ColorTranslator.ToOle(y.Item(12).ForeColor) = 192 Then
                        On Error Resume Next
                        .age_min = (Val(age.Item(8).Text) * 12 + Val(age.Item(9).Text)) * 365 / 12
                        If age.Item(10).Text <> "" Or age.Item(11).Text <> "" Then
                            .age_max = (Val(age.Item(10).Text) * 12 + Val(age.Item(11).Text)) * 365 / 12
                        End If
                        On Error Resume Next
                    End If

                    .date_min = "1/1/1900" : .date_max = "1/1/2100"
                    If System.Drawing.ColorTranslator.ToOle(y.Item(11).ForeColor) = 192 Then
                        On Error Resume Next
                        .date_min = CDate(tdate.Item(6).Text)
                        .date_max = CDate(tdate.Item(7).Text)
                        On Error GoTo 0
                    End If

                    'pack des positions + gestion de l'enabled
                    For it = 0 To 2
                        ' t(row, list, 0) holds the count, and t(row, list, 1..n) holds the item
                        ' data of each entry. The count is reset to 0 first, so an inactive list
                        ' packs as empty.
                        t(num_onglet - 3, it, 0) = 0

                        If System.Drawing.ColorTranslator.ToOle(y.Item(18 + it).ForeColor) = 192 Then
                            ' ReDim Preserve can change only the last dimension, so the first two
                            ' keep their bounds of 3 and 2 while the third grows to fit the
                            ' longest list. It never shrinks. Example: a 7-item list with UBound 5
                            ' resizes the dimension to 0..7, which holds the count plus 7 values.
                            If UBound(t, 3) < liste.Item(it).Items.Count Then
                                ReDim Preserve t(3, 2, liste.Item(it).Items.Count)
                            End If
                            t(num_onglet - 3, it, 0) = liste.Item(it).Items.Count
                            For i = 1 To liste.Item(it).Items.Count
                                t(num_onglet - 3, it, i) = VB6.GetItemData(liste.Item(it), i - 1)
                            Next i
                        End If
                    Next it
                End With
            Case 4
                'ihm_variable_date
                cr = StringUtil.Extr(curs, 0)
                ' The variable dates use boxes 8 and 9 for criterion 13, and age boxes 12 to 15
                ' map to criterion 14.
                tdate.Item(8).Text = StringUtil.Extr(cr, 0)
                tdate.Item(9).Text = StringUtil.Extr(cr, 0)
                If tdate.Item(8).Text = "" And tdate.Item(9).Text = "" Then
                    maj_y(13, False)
                Else
                    maj_y(13, True)
                End If
                ' ihm_variable_age
                cr = StringUtil.Extr(curs, 0)
                age.Item(12).Text = StringUtil.Extr(cr, 0)
                age.Item(13).Text = StringUtil.Extr(cr, 0)
                age.Item(14).Text = StringUtil.Extr(cr, 0)
                age.Item(15).Text = StringUtil.Extr(cr, 0)
                For j = 12 To 15
                    If age.Item(j).Text <> "" Then Exit For
                Next j
                If j > 15 Then
                    maj_y(14, False)
                Else
                    maj_y(14, True)
                End If

                cr = StringUtil.Extr(curs, 0)
                ' There are three variable rows. Each is a sub-section holding a variable code,
                ' then the minimum and maximum text.
                For it = 0 To 2
                    col = StringUtil.Extr(cr, 0)
                    ch = StringUtil.Extr(col, 0)

                    type_gen.Item(it).Checked = False : type_bio.Item(it).Checked = False
                    If ch <> "" Then
                        ' A code whose first character is 9 is a general variable and goes in the
                        ' odd combo 2*it+1. Any other non-empty code is bio and goes in the even
                        ' combo 2*it. Example: row 1 with code 905 checks type_gen(1) and selects
                        ' 905 in cvariable(3).
                        If Microsoft.VisualBasic.Left(ch, 1) = 9 Then 'type general
                            type_gen.Item(it).Checked = True
                            bascombo.SelItem(Val(ch), cvariable.Item(2 * it + 1), -1)
                        Else
                            type_bio.Item(it).Checked = True
                            bascombo.SelItem(Val(ch), cvariable.Item(2 * it), -1)
                        End If
                    End If
                    var_min.Item(it).Text = StringUtil.Extr(col, 0)
                    var_max.Item(it).Text = StringUtil.Extr(col, 0)
                    ' And binds tighter than Or. A row is empty when both type boxes share a
                    ' state, or when neither of its two combos has a selection. Rows 0 to 2 map to
                    ' criteria 15 to 17.
                    If type_gen.Item(it).Checked = type_bio.Item(it).Checked Or _
                    cvariable.Item(2 * it).SelectedIndex = -1 And cvariable.Item(2 * it + 1).SelectedIndex = -1 Then
                        maj_y(it + 15, False)
                    Else
                        maj_y(it + 15, True)
                    End If
                Next it

                'maj des criteres variables qui ne sont pas vides
                maj_y(-1, False)

                With var_critere
                    If recherche.Fields("num").Value > 1 Then .Enabled = True Else .Enabled = False

                    .age_min = 0 : .age_max = 73000

                    ' These are the same indicator tests as in the gen-bio part, here on y(14) for
                    ' age and y(13) for dates.
                    If System.Drawing.ColorTranslator.ToOle(y.Item(14).ForeColor) = 192 Then
                        On Error Resume Next
                        .age_min = (Val(age.Item(12).Text) * 12 + Val(age.Item(13).Text)) * 365 / 12
                        If age.Item(14).Text <> "" Or age.Item(15).Text <> "" Then
                            .age_max = (Val(age.Item(14).Text) * 12 + Val(age.Item(15).Text)) * 365 / 12
                        End If
                        On Error Resume Next
                    End If

                    .date_min = "1/1/1900" : .date_max = "1/1/2100"
                    If System.Drawing.ColorTranslator.ToOle(y.Item(13).ForeColor) = 192 Then
                        On Error Resume Next
                        .date_min = CDate(tdate.Item(8).Text)
                        .date_max = CDate(tdate.Item(9).Text)
                        On Error GoTo 0
                    End If
                    'pack des positions + gestion de l'enabled
                    For it = 0 To 2
                        ' tvar(row, 0) is the item data of the selected variable. It stays 0 when
                        ' the row's indicator is not 192 or its combo has no selection.
                        tvar(it, 0) = 0
                        ' The row's variable is in its general (odd) or bio (even) combo.
                        Dim cv As System.Windows.Forms.ComboBox = cvariable.Item(If(type_gen.Item(it).Checked, 2 * it + 1, 2 * it))
                        If System.Drawing.ColorTranslator.ToOle(y.Item(15 + it).ForeColor) = 192 And cv.SelectedIndex > -1 Then
                            tvar(it, 0) = VB6.GetItemData(cv, cv.SelectedIndex)

                            ' The bounds default to 0 and 100000000. Each CInt runs under On Error
                            ' Resume Next, so a blank or non-numeric box keeps its default. CInt
                            ' rounds half to even, so 2.5 becomes 2.
                            tvar(it, 1) = 0
                            tvar(it, 2) = 100000000
                            On Error Resume Next
                            'vmin
                            tvar(it, 1) = CInt(StringUtil.VerifSepDeci(var_min.Item(it).Text))
                            'vmax
                            tvar(it, 2) = CInt(StringUtil.VerifSepDeci(var_max.Item(it).Text))
                            On Error GoTo 0
                        End If
                    Next it
                End With
            Case Else
                ' gestion_arret receives the active form's name, this method's name and the
                ' unmatched NumFrm.
                gestion_arret(System.Windows.Forms.Form.ActiveForm.Name, "decomp", NumFrm)
        End Select
    End Sub
End Class
