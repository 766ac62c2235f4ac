' Fills WinForms ComboBox and ListBox controls from DAO recordsets, SQL selects, library lists and
' fixed values, and stores a numeric key with each item through ListBoxItem or SetItemData.
' SelItem, SelItemNew and SelCombo later select an item by that key or by its text, and report the
' outcome in err_selitem. The inicombo routines share one pattern: read the optional length,
' append, cap and minimum arguments, read sep_demo from the recordset properties, open and order a
' second recordset from the caller's one, then add each qualifying row. Several routines move
' shared recordsets such as tbMedecin, tbcconsult and PrestationNgap, or set the global flags
' flg_selitem_click and bBloc while they change a selection. Option Compare Text makes the plain =
' string tests and the InStr calls without a compare argument case-insensitive.
Option Compare Text
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices

Module bascombo
	' 0 : item trouvé ; 1 : item par défaut ; 2 : aucun item (SelItem, SelCombo).
	Public err_selitem As Short
	' info bulle de l'exoneration
	Dim tooltipComboExo As New ToolTip
    ''' <summary>
    ''' Adds one ListBoxItem per row of NomTable, read in Num order, showing NomChamp and keyed by
    ''' num. With FlgMultipleSeulement set, only rows whose flgmultiple is true are read.
    ''' </summary>
    Public Sub InitCombo(ByRef c As ComboBox, ByRef db As DAO.Database, ByRef NomTable As String, ByRef NomChamp As String, Optional ByRef FlgMultipleSeulement As Boolean = False)

        ' Fait compatible teltarex 7
        Dim tb As DAO.Recordset = Nothing


        ' si on doit remplir le combo avec seulement
        ' les elements marqués actif
        If FlgMultipleSeulement Then
            tb = basSQL.SqlSelect(db, NomTable, "flgmultiple = true", "Num")
        Else
            tb = basSQL.SqlSelect(db, NomTable, "", "Num")
        End If

        ' vide le combo
        c.Items.Clear()
        While Not tb.EOF
            ' The num filter applies after the query, so a table with nums 1, 2 and 5 yields two
            ' items, keyed 2 and 5.
            If tb.Fields("num").Value > 1 Then
                c.Items.Add(New VB6.ListBoxItem(CStr(tb.Fields(NomChamp).Value), CInt(tb.Fields("num").Value)))
            End If
            tb.MoveNext()
        End While
        tb.Close()
        tb = Nothing
    End Sub

    Public Sub maj_control_enabled(ByRef f As Form, ByRef flg As Short)
    End Sub

    ''' <summary>
    ''' Selects the first item whose stored key equals ItemData and returns the index chosen. When
    ''' nothing matches or ItemData cannot be read, it falls back to ListIndexSiPasTrouve if the
    ''' list has more items than that value, otherwise to -1. For any control that is neither a
    ''' ListBox nor a ComboBox it returns -1 and selects nothing.
    ''' </summary>
    Public Function SelItemNew(ByVal ItemData As Object, ByRef c As Control, Optional ByRef ListIndexSiPasTrouve As Short = -1) As Integer
        Dim index As Short
        Dim cLb As ListBox = Nothing
        Dim cCbo As ComboBox = Nothing
        SelItemNew = -1
        err_selitem = 0
        If TypeOf c Is ListBox Then
            cLb = c
        ElseIf TypeOf c Is ComboBox Then
            cCbo = c
        End If

        ' numrecherche stays -1 if reading the argument fails; isErr then skips the search and
        ' goes straight to the fallback.
        Dim numrecherche As Integer = -1
        Dim isErr As Boolean = False
        ' A non-numeric argument, such as a recordset field, is read through its late-bound value
        ' property. Any exception there marks the lookup as failed instead of propagating.
        If Not IsNumeric(ItemData) Then
            Try
                numrecherche = ItemData.value
            Catch ex1 As Exception
                isErr = True
            End Try

        Else
            numrecherche = ItemData
        End If

        If Not isErr Then
            If TypeOf c Is ListBox Then
                ' When no item matches, the For loop ends with index equal to Items.Count, which
                ' is exactly what the not-found test below looks for.
                For index = 0 To cLb.Items.Count - 1
                    If GetItemData(c, index) = numrecherche Then
                        Exit For
                    End If
                Next
            ElseIf TypeOf c Is ComboBox Then
                For index = 0 To cCbo.Items.Count - 1
                    If GetItemData(c, index) = numrecherche Then
                        Exit For
                    End If
                Next
            End If
        End If

        If TypeOf c Is ListBox Then

            If isErr Or index >= cLb.Items.Count Then

                ' With the default fallback of -1, Count > -1 always holds, so a miss clears the
                ' selection with err_selitem 1. With 3 items, a fallback of 1 gives index 1 and
                ' err_selitem 1, while a fallback of 5 gives index -1 and err_selitem 2.
                If cLb.Items.Count > ListIndexSiPasTrouve Then
                    index = ListIndexSiPasTrouve
                    err_selitem = 1
                Else
                    index = -1
                    err_selitem = 2
                End If
            End If

            SelItemNew = index
            cLb.SelectedIndex = index

        ElseIf TypeOf c Is ComboBox Then
            If isErr Or index >= cCbo.Items.Count Then

                If cCbo.Items.Count > ListIndexSiPasTrouve Then
                    index = ListIndexSiPasTrouve
                    err_selitem = 1
                Else
                    index = -1
                    err_selitem = 2
                End If
            End If

            SelItemNew = index
            cCbo.SelectedIndex = index
        End If

    End Function

    ''' <summary>
    ''' Delegates to SelItemNew. The left operand runs first, so the comparison uses SelectedIndex
    ''' as SelItemNew left it. The result is False when that index equals the one returned, True
    ''' when they differ, and False for other control types.
    ''' </summary>
    Public Function SelItem(ByVal ItemData As Object, ByRef c As Control, Optional ByRef ListIndexSiPasTrouve As Short = -1) As Boolean
        Dim cListBox As ListBox = Nothing
        Dim cCombo As ComboBox = Nothing

        err_selitem = 0

        If TypeOf c Is ListBox Then
            cListBox = c
            ' vereification 
            SelItem = IIf(SelItemNew(ItemData, c, ListIndexSiPasTrouve) = cListBox.SelectedIndex, False, True)
        ElseIf TypeOf c Is ComboBox Or TypeOf c Is Teltarex.AdvancedCombobox Then
            cCombo = c
            ' vérification 
            SelItem = IIf(SelItemNew(ItemData, c, ListIndexSiPasTrouve) = cCombo.SelectedIndex, False, True)
        Else
            SelItem = False
        End If


    End Function

    ''' <summary>
    ''' annule is tested first, so a cancelled row gets the cancelled prefix even when its num is
    ''' below sep_demo. The recordset must carry a sep_demo property for the second test to run.
    ''' </summary>
    Public Function debut_item_combo(ByRef tb As DAO.Recordset) As String
        ' affiche le debut de libelle:
        ' - " == annulée ==> " si la ligne est annulée
        ' - "   " si la ligne est antérieure à sep_demo
        ' - "" dans les autres cas
        If tb.Fields("annule").Value Then
            debut_item_combo = " == annulée ==> "
        ElseIf tb.Fields("num").Value < tb.Properties("sep_demo").Value Then
            debut_item_combo = "   "
        Else
            debut_item_combo = ""
        End If
    End Function

    ''' <summary>
    ''' Works like the other inicombo routines, but keeps only rows whose num_forme equals
    ''' type_champ. It stores as key the value calcul_num_var_ext computes from classe_var and num,
    ''' not num itself. n1 is the length given to Reduc, n2 nonzero appends instead of clearing, n3
    ''' caps the item count and n4 is the exclusive minimum num (default 1).
    ''' </summary>
    Public Sub inicombo4(ByRef c As ComboBox, ByRef t As DAO.Recordset, ByRef Champ As String, ByRef ordre As String, ByRef classe_var As Short, ByRef type_champ As Short, Optional ByRef n4 As Object = Nothing, Optional ByRef n1 As Object = Nothing, Optional ByRef n2 As Object = Nothing, Optional ByRef n3 As Object = Nothing)
        Dim lgchaine, cancss, cancss2 As Short
        Dim tb As DAO.Recordset = Nothing
        Dim sep_demo, ValMin As Integer
        Dim prldialogue As String = ""
        Dim validenumvar As String = ""
        ' Each optional argument is converted to Short or Integer on assignment, so an object that
        ' cannot convert raises an error here.
        If IsNothing(n1) Then lgchaine = 0 Else lgchaine = n1
        If IsNothing(n2) Then cancss = 0 Else cancss = n2
        If IsNothing(n3) Then cancss2 = 0 Else cancss2 = n3
        If IsNothing(n4) Then ValMin = 1 Else ValMin = n4
        sep_demo = 0
        ' Errors are ignored here, so sep_demo stays 0 when the recordset has no such property,
        ' and the num <> sep_demo test then only drops a row numbered 0.
        On Error Resume Next
        sep_demo = t.Properties("sep_demo").Value
        On Error GoTo 0
        ' When n2 is nonzero the existing items are kept and new rows are appended after them; the
        ' kept items also count toward the n3 cap.
        If cancss = 0 Then c.Items.Clear()
        ' EOF and BOF both true means an empty recordset; nothing is opened and the combo is only
        ' cleared.
        If Not (t.EOF And t.BOF) Then
            OuvertureTableClone(tb, t)
            IndexEnr(tb, ordre)

            ' The loop also stops once the combo holds more than cancss2 items, when cancss2 is
            ' positive. For example, cancss2 = 10 stops after the eleventh item.
            Do While Not (tb.EOF Or tb.NoMatch Or c.Items.Count > cancss2 And cancss2 > 0)
                If tb.Fields("num").Value <> sep_demo And tb.Fields("num").Value > ValMin And tb.Fields("num_forme").Value = type_champ Then
                    ' In debug mode the label also shows the computed key after " - ".
                    If flg_debug Then validenumvar = " - " & calcul_num_var_ext(classe_var, tb.Fields("num").Value)
                    Dim AjoutItem As Integer = c.Items.Add(debut_item_combo(tb) & Reduc(tb.Fields(Champ), lgchaine) & validenumvar)
                    ' The key is attached at the index that Items.Add returned, so it stays paired
                    ' with the label just added.
                    SetItemData(c, AjoutItem, calcul_num_var_ext(classe_var, tb.Fields("num").Value))
                End If
                tb.MoveNext()
            Loop
            tb.Close()
            tb = Nothing
        End If
    End Sub
    ' ajout pour la gestion du combo MODE 2 champ
    Public Sub inicombo32(ByRef c As Object, ByRef t As DAO.Recordset, ByRef champ1 As String, ByRef champ2 As String, ByRef ordre As String, ByRef flg_masque As Boolean, Optional ByRef n4 As Object = Nothing, Optional ByRef n1 As Object = Nothing, Optional ByRef n2 As Object = Nothing, Optional ByRef n3 As Object = Nothing)
        ' Builds each label as champ1 followed by champ2 in parentheses, both shortened by Reduc
        ' to the same length, keyed by num. Cancelled rows are skipped unless flg_masque is True,
        ' in which case they appear with the cancelled prefix.
        Dim lgchaine, cancss, cancss2 As Short
        Dim tb As DAO.Recordset = Nothing
        Dim sep_demo, ValMin As Integer
        Dim Validenumvar As String = ""

        If IsNothing(n1) Then lgchaine = 0 Else lgchaine = n1
        If IsNothing(n2) Then cancss = 0 Else cancss = n2
        If IsNothing(n3) Then cancss2 = 0 Else cancss2 = n3
        If IsNothing(n4) Then ValMin = 1 Else ValMin = n4
        sep_demo = 0
        On Error Resume Next
        sep_demo = t.Properties("sep_demo").Value
        On Error GoTo 0
        If cancss = 0 Then c.Items.Clear()
        If Not (t.EOF And t.BOF) Then
            OuvertureTableClone(tb, t)
            IndexEnr(tb, ordre)
            Do While Not (tb.EOF Or (c.Items.Count > cancss2 And cancss2 > 0) Or tb.NoMatch)
                ' A row is kept when it is not cancelled or when flg_masque is True. For example,
                ' annule True with flg_masque False drops the row.
                If tb.Fields("num").Value <> sep_demo And tb.Fields("num").Value > ValMin And Not (tb.Fields("annule").Value And Not flg_masque) Then
                    ' In debug mode the raw num is appended to the label with no separator.
                    If flg_debug Then Validenumvar = tb.Fields("num").Value
                    Dim AjoutItem As Integer = c.Items.Add(debut_item_combo(tb) & Reduc(tb.Fields(champ1).Value, lgchaine) & " (" & Reduc(tb.Fields(champ2).Value, lgchaine) & ")" & Validenumvar)
                    SetItemData(c, AjoutItem, tb.Fields("num").Value)
                End If
                tb.MoveNext()
            Loop
            tb.Close()
            tb = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Applies the same filters as inicombo32 to a single field. When sorted is True, rows are
    ''' first gathered into itemListStruct entries, sorted by label, and then added, so the display
    ''' order no longer follows ordre.
    ''' </summary>
    Public Sub inicombo3(ByRef c As Object, ByRef t As DAO.Recordset, ByRef Champ As String, ByRef ordre As String, ByRef flg_masque As Boolean, Optional ByVal sorted As Boolean = False, Optional ByRef n4 As Object = Nothing, Optional ByRef n1 As Object = Nothing, Optional ByRef n2 As Object = Nothing, Optional ByRef n3 As Object = Nothing)
        Dim lgchaine, cancss, cancss2 As Short
        Dim tb As DAO.Recordset = Nothing
        Dim sep_demo, ValMin As Integer
        Dim Validenumvar As String = ""

        If IsNothing(n1) Then lgchaine = 0 Else lgchaine = n1
        If IsNothing(n2) Then cancss = 0 Else cancss = n2
        If IsNothing(n3) Then cancss2 = 0 Else cancss2 = n3
        If IsNothing(n4) Then ValMin = 1 Else ValMin = n4
        sep_demo = 0
        On Error Resume Next
        sep_demo = t.Properties("sep_demo").Value
        On Error GoTo 0
        If cancss = 0 Then c.Items.Clear()
        If Not (t.EOF And t.BOF) Then
            OuvertureTableClone(tb, t)
            IndexEnr(tb, ordre)
            ' combo trié
            If sorted Then
                Dim itemList As New List(Of itemListStruct)
                Do While Not (tb.EOF Or (c.Items.Count > cancss2 And cancss2 > 0) Or tb.NoMatch)
                    If tb.Fields("num").Value <> sep_demo And tb.Fields("num").Value > ValMin And Not (tb.Fields("annule").Value And Not flg_masque) Then
                        If flg_debug Then Validenumvar = tb.Fields("num").Value

                        Dim info As New itemListStruct
                        info.indice = tb.Fields("num").Value
                        info.libelle = debut_item_combo(tb) & Reduc(tb.Fields(Champ).Value, lgchaine) & Validenumvar
                        itemList.Add(info)
                    End If
                    tb.MoveNext()
                Loop

                ' String.CompareTo follows the current culture, not Option Compare Text. The
                ' prefix from debut_item_combo and any debug suffix are part of the text being
                ' sorted.
                itemList.Sort(Function(x, y) x.libelle.CompareTo(y.libelle))

                ' alimentaiton du combo
                For Each info In itemList
                    Dim AjoutItem As Integer = c.Items.Add(info.libelle)
                    SetItemData(c, AjoutItem, info.indice)
                Next
            Else
                Do While Not (tb.EOF Or (c.Items.Count > cancss2 And cancss2 > 0) Or tb.NoMatch)
                    If tb.Fields("num").Value <> sep_demo And tb.Fields("num").Value > ValMin And Not (tb.Fields("annule").Value And Not flg_masque) Then
                        If flg_debug Then Validenumvar = tb.Fields("num").Value
                        Dim AjoutItem As Integer = c.Items.Add(debut_item_combo(tb) & Reduc(tb.Fields(Champ).Value, lgchaine) & Validenumvar)
                        SetItemData(c, AjoutItem, tb.Fields("num").Value)
                    End If
                    tb.MoveNext()
                Loop
            End If

            tb.Close()
            tb = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Keeps a row's num together with its finished label, so that sorting by label carries each
    ''' key along with its text.
    ''' </summary>
    Public Structure itemListStruct
        Public indice As Integer
        Public libelle As String
    End Structure

    ''' <summary>
    ''' Always skips cancelled rows, adds no prefix and does not test NoMatch. Otherwise it takes
    ''' the same optional arguments and cap as the other routines, with num as key.
    ''' </summary>
    Public Sub inicombo2(ByRef c As Object, ByRef t As DAO.Recordset, ByRef Champ As String, ByRef ordre As String, Optional ByRef n4 As Object = Nothing, Optional ByRef n1 As Object = Nothing, Optional ByRef n2 As Object = Nothing, Optional ByRef n3 As Object = Nothing)
        Dim lgchaine, cancss, cancss2 As Short
        Dim tb As DAO.Recordset = Nothing
        Dim sep_demo, ValMin As Integer
        Dim Validenumvar As String = ""

        If IsNothing(n1) Then lgchaine = 0 Else lgchaine = n1
        If IsNothing(n2) Then cancss = 0 Else cancss = n2
        If IsNothing(n3) Then cancss2 = 0 Else cancss2 = n3
        If IsNothing(n4) Then ValMin = 1 Else ValMin = n4
        sep_demo = 0
        On Error Resume Next
        sep_demo = t.Properties("sep_demo").Value

        On Error GoTo 0
        If cancss = 0 Then c.Items.Clear()
        If Not (t.EOF And t.BOF) Then
            OuvertureTableClone(tb, t)
            IndexEnr(tb, ordre)
            Do While Not (tb.EOF Or (c.Items.Count > cancss2 And cancss2 > 0))
                ' Drops cancelled rows, rows whose num is not above ValMin, and the sep_demo row.
                If Not tb.Fields("annule").Value And tb.Fields("num").Value > ValMin And tb.Fields("num").Value <> sep_demo Then
                    If flg_debug Then Validenumvar = tb.Fields("num").Value
                    Dim AjoutItem As Integer = c.Items.Add(Reduc(tb.Fields(Champ).Value, lgchaine) & Validenumvar)
                    SetItemData(c, AjoutItem, tb.Fields("num").Value)
                End If
                tb.MoveNext()
            Loop
            tb.Close()
            tb = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Has no sep_demo or cancelled handling, and its default minimum is -1. In bComboSpec mode it
    ''' keeps only rows with cps_valide true and shows the two-digit num in parentheses; bAuxiliaire
    ''' then picks nums 24 and 26 exactly, otherwise all rows except those two.
    ''' </summary>
    Public Sub inicombo(ByRef c As ComboBox, ByRef t As DAO.Recordset, ByRef Champ As String, ByRef ordre As String, Optional ByRef n4 As Object = Nothing, Optional ByRef n1 As Object = Nothing, Optional ByRef n2 As Object = Nothing, Optional ByRef n3 As Object = Nothing, Optional ByRef bComboSpec As Boolean = False, Optional ByRef bAuxiliaire As Boolean = False)
        Dim AjoutItem As Integer
        Dim lgchaine, cancss, cancss2 As Short
        Dim ValMin As Integer
        Dim tb As DAO.Recordset = Nothing
        Dim prldialogue As String = ""

        If IsNothing(n1) Then lgchaine = 0 Else lgchaine = n1
        If IsNothing(n2) Then cancss = 0 Else cancss = n2
        If IsNothing(n3) Then cancss2 = 0 Else cancss2 = n3
        ' With the default of -1, a row numbered 0 passes the > ValMin test, unlike in the
        ' routines whose default is 1.
        If IsNothing(n4) Then ValMin = -1 Else ValMin = n4

        ' The colon puts both statements inside the single-line If, so the edit text is cleared
        ' only when the items are.
        If cancss = 0 Then c.Items.Clear() : c.Text = ""
        If Not (t.EOF And t.BOF) Then
            OuvertureTableClone(tb, t)
            IndexEnr(tb, ordre)
            Do While Not (tb.EOF Or ((c.Items.Count > cancss2 And cancss2 > 0)))
                If tb.Fields("num").Value > ValMin Then
                    If bComboSpec Then
                        If tb.Fields("cps_valide").Value Then
                            If bAuxiliaire Then
                                ' For example, num 24 with label "Abc" shows "Abc (24)", and num 7
                                ' would show "(07)" through the "00" format.
                                If tb.Fields("num").Value = 24 Or tb.Fields("num").Value = 26 Then
                                    AjoutItem = c.Items.Add(Reduc(tb.Fields(Champ).Value, lgchaine) & prldialogue & " (" & VB6.Format(tb.Fields("num").Value, "00") & ")")
                                    SetItemData(c, AjoutItem, tb.Fields("num").Value)
                                End If
                            Else
                                If tb.Fields("num").Value <> 24 And tb.Fields("num").Value <> 26 Then
                                    AjoutItem = c.Items.Add(Reduc(tb.Fields(Champ).Value, lgchaine) & prldialogue & " (" & VB6.Format(tb.Fields("num").Value, "00") & ")")
                                    SetItemData(c, AjoutItem, tb.Fields("num").Value)
                                End If
                            End If
                        End If
                    Else
                        ' prldialogue is set only in this branch, so it is always empty in
                        ' bComboSpec mode. Once set in debug mode, it holds the current row's num.
                        If flg_debug Then prldialogue = tb.Fields("num").Value
                        AjoutItem = c.Items.Add(Reduc(tb.Fields(Champ).Value, lgchaine) & prldialogue)

                        SetItemData(c, AjoutItem, tb.Fields("num").Value)
                    End If
                End If
                tb.MoveNext()
            Loop
            tb.Close()
            tb = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Mirrors inicombo for a ListBox, including the bComboSpec and bAuxiliaire filters, but has no
    ''' edit text to clear.
    ''' </summary>
    Public Sub inilistbox(ByRef c As ListBox, ByRef t As DAO.Recordset, ByRef Champ As String, ByRef ordre As String, Optional ByRef n4 As Object = Nothing, Optional ByRef n1 As Object = Nothing, Optional ByRef n2 As Object = Nothing, Optional ByRef n3 As Object = Nothing, Optional ByRef bComboSpec As Boolean = False, Optional ByRef bAuxiliaire As Boolean = False)
        Dim AjoutItem As Integer
        Dim lgchaine, cancss, cancss2 As Short
        Dim ValMin As Integer
        Dim tb As DAO.Recordset = Nothing
        Dim prldialogue As String = ""

        If IsNothing(n1) Then lgchaine = 0 Else lgchaine = n1
        If IsNothing(n2) Then cancss = 0 Else cancss = n2
        If IsNothing(n3) Then cancss2 = 0 Else cancss2 = n3
        If IsNothing(n4) Then ValMin = -1 Else ValMin = n4

        If cancss = 0 Then c.Items.Clear()
        If Not (t.EOF And t.BOF) Then
            OuvertureTableClone(tb, t)
            IndexEnr(tb, ordre)
            Do While Not (tb.EOF Or ((c.Items.Count > cancss2 And cancss2 > 0)))
                If tb.Fields("num").Value > ValMin Then
                    If bComboSpec Then
                        If tb.Fields("cps_valide").Value Then
                            If bAuxiliaire Then
                                If tb.Fields("num").Value = 24 Or tb.Fields("num").Value = 26 Then
                                    AjoutItem = c.Items.Add(Reduc(tb.Fields(Champ).Value, lgchaine) & prldialogue & " (" & VB6.Format(tb.Fields("num").Value, "00") & ")")
                                    SetItemData(c, AjoutItem, tb.Fields("num").Value)
                                End If
                            Else
                                If tb.Fields("num").Value <> 24 And tb.Fields("num").Value <> 26 Then
                                    AjoutItem = c.Items.Add(Reduc(tb.Fields(Champ).Value, lgchaine) & prldialogue & " (" & VB6.Format(tb.Fields("num").Value, "00") & ")")
                                    SetItemData(c, AjoutItem, tb.Fields("num").Value)
                                End If
                            End If
                        End If
                    Else
                        If flg_debug Then prldialogue = tb.Fields("num").Value
                        AjoutItem = c.Items.Add(Reduc(tb.Fields(Champ).Value, lgchaine) & prldialogue)

                        SetItemData(c, AjoutItem, tb.Fields("num").Value)
                    End If
                End If
                tb.MoveNext()
            Loop
            tb.Close()
            tb = Nothing
        End If
    End Sub
    ''' <summary>
    ''' initialise un combo avec des données sql
    ''' </summary>
    ''' <param name="c">Combo à initialiser</param>
    ''' <param name="NomTable">table des données </param>
    ''' <param name="ChampItem">champ pour l'affichage et le classement (ordre croissant)</param>
    ''' <param name="ChampData">champ pour l'ItemData</param>
    Public Sub InitComboSql(ByRef c As ComboBox, ByRef db As DAO.Database, ByRef NomTable As String, ByRef ChampItem As String, ByRef ChampData As String)
        Dim tb As DAO.Recordset
        Dim newitem As Integer
        c.Items.Clear()
        ' Only ChampItem and ChampData are selected, ordered by ChampItem.
        tb = basSQL.SqlSelect(db, NomTable, "", ChampItem, ChampItem & " , " & ChampData)
        While Not tb.EOF
            ' As in InitCombo, keys of 1 or less never reach the combo.
            If tb.Fields(ChampData).Value > 1 Then
                newitem = c.Items.Add(tb.Fields(ChampItem).Value)
                SetItemData(c, newitem, tb.Fields(ChampData).Value)
            End If
            tb.MoveNext()
        End While
        tb.Close()
        tb = Nothing
    End Sub
    ''' <summary>
    ''' Has no cancelled handling and no NoMatch test. It skips the sep_demo row and nums not above
    ''' ValMin (default 1), with num as key.
    ''' </summary>
    Public Sub inicombo1(ByRef c As Object, ByRef t As DAO.Recordset, ByRef Champ As String, ByRef ordre As String, Optional ByRef n4 As Object = Nothing, Optional ByRef n1 As Object = Nothing, Optional ByRef n2 As Object = Nothing, Optional ByRef n3 As Object = Nothing)
        Dim lgchaine, cancss, cancss2 As Short
        Dim tb As DAO.Recordset = Nothing
        Dim sep_demo, ValMin As Integer
        Dim Validenumvar As String = ""

        If IsNothing(n1) Then lgchaine = 0 Else lgchaine = n1
        If IsNothing(n2) Then cancss = 0 Else cancss = n2
        If IsNothing(n3) Then cancss2 = 0 Else cancss2 = n3
        If IsNothing(n4) Then ValMin = 1 Else ValMin = n4
        sep_demo = 0
        On Error Resume Next
        sep_demo = t.Properties("sep_demo").Value
        On Error GoTo 0
        If cancss = 0 Then c.Items.Clear()
        If Not (t.EOF And t.BOF) Then
            OuvertureTableClone(tb, t)
            IndexEnr(tb, ordre)
            Do While Not (tb.EOF Or (c.Items.Count > cancss2 And cancss2 > 0))
                If tb.Fields("num").Value > ValMin And tb.Fields("num").Value <> sep_demo Then
                    If flg_debug Then Validenumvar = tb.Fields("num").Value
                    Dim AjoutItem As Integer = c.Items.Add(Reduc(tb.Fields(Champ).Value, lgchaine) & Validenumvar)
                    SetItemData(c, AjoutItem, tb.Fields("num").Value)
                End If
                tb.MoveNext()
            Loop
            tb.Close()
            tb = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Selects the item whose displayed text equals s, case-insensitive under Option Compare Text,
    ''' and falls back like SelItemNew with err_selitem 0, 1 or 2. When the target is already
    ''' selected, it moves the selection away and back so that the final assignment is a real
    ''' change.
    ''' </summary>
    Public Sub SelCombo(ByRef s As String, ByRef c As ComboBox, Optional ByRef NumItemSiPasTrouvé As Integer = -1)
        Dim i As Short
        ' fonction qui permet de sélectionner l'item dans le combo dont le texte
        ' est égal à la chaine de caractère s
        err_selitem = 0
        ' flg_selitem_click is True only during the intermediate selection changes below; the
        ' final assignment always runs with it False.
        flg_selitem_click = False
        For i = 0 To c.Items.Count - 1
            If c.Items.Item(i).ToString = s Then Exit For
        Next i

        ' An empty combo with the default fallback of -1 gives 0 > -1, so i = -1 and err_selitem
        ' 1. A fallback of 0 with no items gives err_selitem 2.
        If i >= c.Items.Count Then

            If c.Items.Count > NumItemSiPasTrouvé Then
                i = NumItemSiPasTrouvé
                err_selitem = 1

            Else
                i = -1
                err_selitem = 2
            End If
        End If

        If c.SelectedIndex = i Then
            ' A control named cnom is left untouched when its target is already selected.
            If (c.Name = "cnom") Then
            Else
                If c.Items.Count > 0 Then
                    flg_selitem_click = True
                    ' Moves to an index other than i: to -1 when i is a real item, or to 0 when i
                    ' is -1.
                    If i > -1 Then c.SelectedIndex = -1 Else c.SelectedIndex = 0
                    flg_selitem_click = False
                    c.SelectedIndex = i
                Else
                    flg_selitem_click = True
                    ' With no items there is nowhere else to move, so a temporary item is added,
                    ' selected, deselected and removed, leaving the combo empty with i = -1.
                    c.Items.Add("temporaire")
                    c.SelectedIndex = 0
                    flg_selitem_click = False
                    c.SelectedIndex = i
                    c.Items.RemoveAt(0)
                End If
            End If
        Else
            c.SelectedIndex = i
        End If
    End Sub

    ''' <summary>
    ''' In a multi-select ListBox, clears the selection of every item except the one at n_index, or
    ''' of all items when n_index is omitted. flg_selitem_click is set for the whole pass.
    ''' </summary>
    Public Sub deselected_item(ByRef c As ListBox, Optional ByRef n_index As Object = Nothing)
        Dim i, index As Short

        If IsNothing(n_index) Then
            index = -1
        Else
            index = n_index
        End If

        flg_selitem_click = True

        For i = 0 To c.Items.Count - 1
            If c.GetSelected(i) And i <> index Then
                c.SetSelected(i, False)
                c.Refresh()
            End If
        Next

        flg_selitem_click = False
    End Sub
    ' retourne le num de la 1ere entree d'une listbox
    Public Function num_item_selected(ByRef c As ListBox) As Integer
        ' Returns the key of the lowest-index selected item, or -1 when nothing is selected.
        num_item_selected = -1
        Dim i As Short
        For i = 0 To c.Items.Count - 1
            If c.GetSelected(i) Then
                num_item_selected = GetItemData(c, i)
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Lists a patient's consultations for the given physician from the shared tbcconsult, then
    ''' puts an "En attente" entry keyed 1 at the top. It selects NumConsultASelectionner only when
    ''' that number is positive. The combo is cleared even when disabled, but nothing is read in
    ''' that case.
    ''' </summary>
    Public Sub init_cconsult(ByRef c As ComboBox, ByVal NumPatient As Integer, ByVal NumMedecin As Integer, Optional ByVal NumConsultASelectionner As Integer = 0)
        Dim FlgNumMedOk As Boolean
        Dim ItemSelect As String

        c.Items.Clear()

        ' effectue la requete seulement si le combo est activé
        If Not c.Enabled Then Exit Sub

        ' combo des consultation pour ce patient et ce medecin
        ' qui selectionne avec poru clé primaire
        ' num_patient-date-num
        IndexEnr(tbcconsult, "num_patient-date-num")

        ' on cherche la premiere entrée sur le num du patient
        SeekEnr(tbcconsult, ">=", NumPatient, "1/1/1900", 1, Nothing, Nothing)
        ' The seek on patient, 1/1/1900 and 1 lands on the patient's first consultation in the
        ' num_patient-date-num order, and the walk stops at the first row of another patient.
        While Not (tbcconsult.EOF Or tbcconsult.NoMatch)

            ' teste s'il on arrive toujours sur les consultations du même patient
            If tbcconsult.Fields("num_patient").Value <> NumPatient Then Exit While
            FlgNumMedOk = False
            ' egalité des num_med_cons_titu, la consultation appartient à ce médecin
            ' ou à ces associés
            If NumMedecin = CalculNumMedecinTitulaire(NumMedecin) Then
                If CalculNumMedecinTitulaire(tbcconsult.Fields("num_medecin").Value) = NumMedecin Then FlgNumMedOk = True
            Else
                If tbcconsult.Fields("num_medecin").Value = NumMedecin Then FlgNumMedOk = True
            End If

            If FlgNumMedOk Then
                ' re ordre sur la table des medecin pour
                ' aller chercher le libelle
                Dim tbMed As DAO.Recordset
                tbMed = Nothing
                OuvertureTableClone(tbMed, tbMedecin)
                SelEnrTb(tbcconsult.Fields("num_medecin").Value, tbMed, IdErreurSelEnrTbMessageEtEnr0)
                ' The label is the date as dd/mm/yy, then the physician's initiale and Reduc of
                ' the nom. Because each entry is inserted at index 0, the last row read, with the
                ' latest date in index order, ends up first.
                ItemSelect = VB6.Format(tbcconsult.Fields("date").Value, "dd/mm/yy") & " - " + tbMed.Fields("initiale").Value + " - " + Reduc(tbMed.Fields("nom").Value, 0)
                tbMed.Close()
                tbMed = Nothing
                If flg_debug Then ItemSelect = ItemSelect & tbcconsult.Fields("num").Value
                ' insert dans la liste box a l'endroit de la derniere saisie
                c.Items.Insert(0, New VB6.ListBoxItem(ItemSelect, CInt(tbcconsult.Fields("num").Value)))
            End If
            tbcconsult.MoveNext()
        End While
        ' ajout de la consult virtuelle 'en attente'
        c.Items.Insert(0, New VB6.ListBoxItem("En attente", 1))

        ' on ne selectionne un item que s'il on le donne en parametre
        If NumConsultASelectionner > 0 Then
            ' SelItem is called with its default fallback, so an unknown number leaves nothing
            ' selected.
            SelItem(NumConsultASelectionner, c)
        End If
    End Sub

    ''' <summary>
    ''' Lists each tbMedecin row not marked annule as "nom prenom", keyed by num. A disabled combo
    ''' is left empty unless bforce is True. The shared tbMedecin is moved to its first record and
    ''' left at EOF.
    ''' </summary>
    Public Sub InitCMedecin(ByRef c As ComboBox, Optional ByVal NumMedecinSelectionne As Integer = 0, Optional ByRef bforce As Boolean = False)

        c.Items.Clear()
        If Not c.Enabled And Not bforce Then Exit Sub

        ' selection de tous les medecins actif
        tbMedecin.MoveFirst()
        While Not tbMedecin.EOF
            If tbMedecin.Fields("annule").Value = False Then
                c.Items.Add(New VB6.ListBoxItem(tbMedecin.Fields("nom").Value + " " + tbMedecin.Fields("prenom").Value, CInt(tbMedecin.Fields("num").Value)))
            End If
            tbMedecin.MoveNext()
        End While

        ' base 0 ; entree non selectionnée
        If NumMedecinSelectionne > 0 Then
            SelItem(NumMedecinSelectionne, c)
        End If
    End Sub

    ''' <summary>
    ''' When decomp_situation with True returns non-empty text, the label becomes "nom prenom
    ''' (situation n°X : Y)", built from the False and True results; otherwise it is just nom and
    ''' prenom.
    ''' </summary>
    Public Function affiche_nom_medecin(ByVal sNomMed As String, ByVal sPrenomMed As String, ByVal sSituMed As String) As String
        If decomp_situation(sSituMed, True) <> "" Then
            affiche_nom_medecin = sNomMed & " " & sPrenomMed & " (situation n°" & decomp_situation(sSituMed, False) & " : " & decomp_situation(sSituMed, True) & ")"
        Else
            affiche_nom_medecin = sNomMed & " " & sPrenomMed
        End If
    End Function

    ''' <summary>
    ''' Inserts t so the list stays ordered by the word that starts at character 12 and runs up to
    ''' the next space; the first 11 characters are ignored. For example, eleven x's followed by
    ''' "Beta more" has the key "Beta". pos returns the insertion index, so a series of calls with
    ''' ascending keys does not rescan earlier items.
    ''' </summary>
    Public Sub additem_tri(ByRef c As ListBox, ByRef t As String, ByRef pos As Short)
        Dim w1, w2 As String
        Dim i, j As Short
        For i = pos To c.Items.Count - 1
            w1 = Mid(GetItemString(c, i), 12)
            j = InStr(w1, " ")
            If j = 0 Then j = Len(w1) + 1
            w1 = Left(w1, j - 1)
            w2 = Mid(t, 12)
            j = InStr(w2, " ")
            If j = 0 Then j = Len(w2) + 1
            w2 = Left(w2, j - 1)
            ' StrComp mode 1 is a text comparison. t goes before the first item whose key sorts
            ' after its own, so equal keys go after existing ones; if no key sorts after, i equals
            ' Count and t is appended.
            If StrComp(w1, w2, 1) > 0 Then Exit For
        Next i
        c.Items.Insert(i, t)
        pos = i
    End Sub

    ''' <summary>
    ''' Returns True only when a selected item, passed through EffaceAccent, equals s passed through
    ''' EffaceAccent. Unselected items are ignored, and an empty s returns False.
    ''' </summary>
    Public Function cherche_item(ByRef s As String, ByRef c As ListBox) As Boolean
        Dim i As Short
        Dim messtrouve As Boolean
        Dim sSansAccent As String

        If s = "" Then Exit Function
        sSansAccent = EffaceAccent(s)
        For i = 0 To c.Items.Count - 1
            If c.GetSelected(i) Then
                If EffaceAccent(c.Items(i).ToString) = sSansAccent Then
                    messtrouve = True
                    Exit For
                End If
            End If
        Next i
        cherche_item = messtrouve
    End Function

    ''' <summary>
    ''' Removes every item whose text contains "acc vet" in any case. Walking from the last index
    ''' down keeps the indexes not yet visited valid after each RemoveAt.
    ''' </summary>
    Public Sub sup_item_vet(ByRef c As ComboBox)
        Dim i As Short
        For i = c.Items.Count - 1 To 0 Step -1
            If InStr(GetItemString(c, i), "acc vet") > 0 Then
                c.Items.RemoveAt(i)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Keyboard helper for a ListBox: Down and Up move the selection one step, and any other key
    ''' runs Search_Element with sText on a non-empty list. Any error is shown in a message box.
    ''' </summary>
    Public Sub Search_InList(ByVal KeyCode As Short, ByVal sText As String, ByRef ListBox1 As ListBox)
        On Error GoTo Err_Search_InList
        If KeyCode <> Keys.Down And KeyCode <> Keys.Up Then
            If ListBox1.Items.Count > 0 Then

                Search_Element(sText, ListBox1)
            End If
        Else
            ' Down on the last item and Up on the first item leave the selection unchanged.
            If ListBox1.SelectedIndex < ListBox1.Items.Count - 1 And KeyCode = Keys.Down Then
                ListBox1.SelectedIndex = ListBox1.SelectedIndex + 1
            Else
                If ListBox1.SelectedIndex > 0 And KeyCode = Keys.Up Then
                    ListBox1.SelectedIndex = ListBox1.SelectedIndex - 1
                End If
            End If
        End If

        Exit Sub

Err_Search_InList:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "Search_InList")
    End Sub

    ''' <summary>
    ''' With several characters, scans forward from the current selection for the first item whose
    ''' trimmed text starts with sText, case-insensitive. With one character, it expects items
    ''' sorted by first letter: it jumps by halves, then steps one at a time, and selects the first
    ''' item with that letter. If nothing is found the selection is cleared.
    ''' </summary>
    Private Sub Search_Element(ByVal sText As String, ByRef ListBox1 As ListBox)
        Dim bDessous As Boolean
        Dim bDessus As Boolean
        Dim bTrouve As Boolean

        Try
            If sText = "" Then
                ListBox1.Focus()
                ListBox1.SelectedIndex = 0
                bTrouve = True
                Exit Sub
            End If

            Dim NumInDebutBoucle As Short
            Dim DivisionZero As Short
            Dim DivisionResult As Short

            ' In a multi-select list the first selected index becomes the start point, and the
            ' selection is cleared before the search.
            If ListBox1.SelectedIndices.Count > 0 Then
                NumInDebutBoucle = ListBox1.SelectedIndices.Item(0)
                ListBox1.SelectedIndices.Clear()
            Else
                NumInDebutBoucle = ListBox1.SelectedIndex
            End If

            If Len(sText) > 1 Then
                ' parcours de la listebox item par item tant que les chaines de characteres
                ' ne sont pas identiques
                Do While Not NumInDebutBoucle > ListBox1.Items.Count - 1
                    ' Only items at or after the start point are tested, so this branch never
                    ' finds a match above the current selection.
                    If StrComp(sText, Left(Trim(GetItemString(ListBox1, NumInDebutBoucle)), Len(sText)), vbTextCompare) = 0 Then
                        ListBox1.Focus()
                        ListBox1.SelectedIndex = NumInDebutBoucle
                        bTrouve = True
                        Exit Do
                    End If
                    NumInDebutBoucle = NumInDebutBoucle + 1
                Loop
            Else
                sText = UCase(sText)
                ' DivisionZero starts as Count - 1 and afterwards holds the last jump position;
                ' halving it drives the coarse search.
                DivisionZero = ListBox1.Items.Count - 1

                If NumInDebutBoucle = -1 Then NumInDebutBoucle = 0

                Do While Not NumInDebutBoucle > ListBox1.Items.Count - 1

                    ' comparaison 1er caractere
                    If StrComp(sText, UCase(Left(Trim(GetItemString(ListBox1, NumInDebutBoucle)), 1)), vbTextCompare) = 0 Then
                        ' Walks back over items sharing the letter to reach the first of them. For
                        ' example, with items 0 to 2 all starting with B and a start at 2, the
                        ' walk stops at 0; the test below turns that into -1, so the +1 lands on
                        ' 0. If item 0 starts with A, the walk stops at 0 and the +1 gives 1.
                        Do While StrComp(sText, UCase(Left(Trim(GetItemString(ListBox1, NumInDebutBoucle)), 1)), vbTextCompare) = 0 And NumInDebutBoucle > 0
                            ' se remet eu debut de la liste car il on a trouvé la lettre
                            NumInDebutBoucle = NumInDebutBoucle - 1
                        Loop

                        If NumInDebutBoucle = 0 Then
                            If StrComp(sText, UCase(Left(Trim(GetItemString(ListBox1, 0)), 1)), vbTextCompare) = 0 Then
                                NumInDebutBoucle = NumInDebutBoucle - 1
                            End If
                        End If
                        ' pour selectionner la 1ere occurence de la lettre cherchee
                        NumInDebutBoucle = NumInDebutBoucle + 1
                        ListBox1.Focus()
                        ListBox1.SelectedIndex = NumInDebutBoucle
                        bTrouve = True
                        Exit Do

                    ElseIf StrComp(sText, UCase(Left(Trim(GetItemString(ListBox1, NumInDebutBoucle)), 1)), vbTextCompare) = 1 Then
                        ' si la lettre na pas encore ete trouvée, on est situe en dessous
                        ' de la lettre
                        If bDessous = False Then
                            ' StrComp returning 1 means the searched letter sorts after this
                            ' item's letter. The first time, the code jumps ahead; the second
                            ' time, it steps forward one item at a time.
                            bDessous = True
                        Else
                            Do While StrComp(sText, UCase(Left(Trim(GetItemString(ListBox1, NumInDebutBoucle)), 1)), vbTextCompare) = 1 And NumInDebutBoucle < ListBox1.Items.Count - 1
                                ' incremente de 1
                                NumInDebutBoucle = NumInDebutBoucle + 1
                                ' DoEvents processes pending window messages on each step, so
                                ' other UI events can run during the search.
                                Application.DoEvents()
                            Loop

                            If Left(sText, 1) = UCase(Left(Trim(GetItemString(ListBox1, NumInDebutBoucle)), 1)) Then
                                ListBox1.SelectedIndex = NumInDebutBoucle
                                ListBox1.Focus()
                                bTrouve = True
                            End If
                            Exit Do
                        End If
                        ' With 11 items and a start at 0, DivisionZero stays 10, the jump is 5,
                        ' the index becomes 5 and DivisionZero becomes 5.
                        If DivisionZero <> ListBox1.Items.Count - 1 Then DivisionZero = ListBox1.Items.Count - 1 - DivisionZero
                        ' Dividing with / and assigning to a Short rounds to even, so 5 / 2 = 2.5
                        ' becomes 2 and 3 / 2 = 1.5 becomes 2; a result of 0 is raised to 1 below
                        ' so the index always moves.
                        DivisionResult = DivisionZero / 2
                        If DivisionResult = 0 Then DivisionResult = 1
                        NumInDebutBoucle = NumInDebutBoucle + DivisionResult
                        ' The index is capped at Count - 2.
                        If NumInDebutBoucle >= ListBox1.Items.Count - 1 Then NumInDebutBoucle = ListBox1.Items.Count - 2
                        DivisionZero = NumInDebutBoucle
                        ' la division convient et on na pas encore change de partie
                        If (ListBox1.Items.Count - 1) Mod 2 <> 0 And NumInDebutBoucle < ListBox1.Items.Count / 2 Then
                            NumInDebutBoucle = NumInDebutBoucle + 1
                        End If
                    ElseIf StrComp(sText, UCase(Left(Trim(GetItemString(ListBox1, NumInDebutBoucle)), 1)), vbTextCompare) = -1 Then
                        ' The searched letter sorts before this item's letter. The first time, the
                        ' index drops to half the last jump position; the second time, it steps
                        ' back and, on reaching the letter, walks to its first occurrence.
                        If bDessus = False Then
                            bDessus = True
                        Else
                            Do While StrComp(sText, UCase(Left(Trim(GetItemString(ListBox1, NumInDebutBoucle)), 1)), vbTextCompare) = -1 And NumInDebutBoucle > 0
                                ' décremente de 1
                                NumInDebutBoucle = NumInDebutBoucle - 1
                                Application.DoEvents()
                            Loop

                            If Left(sText, 1) = UCase(Left(Trim(GetItemString(ListBox1, NumInDebutBoucle)), 1)) Then
                                Do While StrComp(sText, UCase(Left(Trim(GetItemString(ListBox1, NumInDebutBoucle)), 1)), vbTextCompare) = 0 And NumInDebutBoucle > 0
                                    ' décremente de 1
                                    NumInDebutBoucle = NumInDebutBoucle - 1
                                Loop
                                NumInDebutBoucle = NumInDebutBoucle + 1
                                ListBox1.Focus()
                                ListBox1.SelectedIndex = NumInDebutBoucle
                                bTrouve = True
                            End If
                            Exit Do
                        End If
                        ' For example, after a jump to 5 the next try is 5 / 2 = 2.5, which rounds
                        ' to 2.
                        NumInDebutBoucle = DivisionZero / 2
                        DivisionZero = NumInDebutBoucle
                    End If
                Loop
            End If

            If bTrouve = False Then ListBox1.SelectedIndex = -1

        Catch ex As Exception
            MsgBox(ex.Message & " : " & ex.StackTrace, MsgBoxStyle.Exclamation, "Search_Element")
        End Try
    End Sub

    ' fonction qui selectionne l'item de combo dont le debut du libelle commence par scode
    Public Sub sel_combo(ByRef Combo1 As ComboBox, ByVal scode As String)
        Dim i As Short

        ' bBloc stays True while the selection changes. The prefix test is case-insensitive under
        ' Option Compare Text, and when nothing matches the selection stays at -1.
        bBloc = True
        Combo1.SelectedIndex = -1
        If scode <> "" Then
            For i = 0 To Combo1.Items.Count - 1
                If Left(GetItemString(Combo1, i), Len(scode)) = scode Then
                    Combo1.SelectedIndex = i
                    Exit For
                End If
            Next i
        Else
            On Error Resume Next
            Combo1.Text = ""
        End If
        bBloc = False
    End Sub
    Public Sub init_csituation(ByRef csituation As ComboBox, ByRef NumIdPs As String, ByRef bMedTitulaire As Boolean)
        ' cette procedure permet d initialiser le combo des situations
        ' pour un medecin où un associé à charge
        ' retourne la derniere situation associee a cet ID PS
        Dim dernieresituation As String = ""
        Dim tbcsituation As DAO.Recordset = Nothing

        ' empeche le blocage de l'execution
        On Error Resume Next
        ' From here on any failure is skipped and execution continues with the next statement,
        ' including the read of situation after the last row.
        csituation.Items.Clear()

        ' "*" is the DAO LIKE wildcard, so this matches every identifier that begins with the
        ' first 11 characters of NumIdPs.
        tbcsituation = basSQL.SqlSelect(db_com, "medecin_base", "where numidentification like '" & SqlStr(Mid(NumIdPs, 1, 11)) & "*'", "order by num")
        If tbcsituation.RecordCount > 0 Then dernieresituation = tbcsituation.Fields("situation").Value
        While Not tbcsituation.EOF
            ' ajout du combo ar le nom de la structure exercice
            csituation.Items.Add(New VB6.ListBoxItem("Situation n°" & BasCommun.decomp_situation(dernieresituation, False) & " : " & tbcsituation.Fields("NumIdFacture").Value & " (" & tbcsituation.Fields("adr").Value & ")", CInt(Val(decomp_situation(dernieresituation, False)))))
            tbcsituation.MoveNext()
            ' Reading situation after each move means the next label and key come from the row
            ' just reached; the read past the last row fails silently.
            dernieresituation = tbcsituation.Fields("situation").Value
        End While
        tbcsituation.Close()
        tbcsituation = Nothing
    End Sub
    ''' <summary>
    ''' Builds a nine-digit code from the insured person's card fields: regime on 2 digits, caisse
    ''' on 3 and centre on 4. Numeric values 1, 12 and 345 give "01", "012" and "0345", joined as
    ''' "010120345".
    ''' </summary>
    Public Function getOrganismeAtVitale() As String
        Return VB6.Format(Val(structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CODE_REGIME)), "00") + VB6.Format(structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CAISSE_GESTIONNAIRE), "000") + VB6.Format(structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CENTRE_GESTIONNAIRE), "0000")
    End Function
    ''' <summary>
    ''' Empties and disables the form's AT code and id text boxes, then lists the numeroAt of each
    ''' organisme returned by getOrganismesAt, in the order returned.
    ''' </summary>
    Public Sub init_combo_AT(ByRef f1 As frmfse)
        Dim compte As Short
        Dim lListeAT As List(Of structures_publiques_cartevitale.organismeAt)
        f1.C_AT.Items.Clear()
        f1.TCodeAT.Text = ""
        f1.TIdAT.Text = ""
        f1.TCodeAT.Enabled = False
        f1.TIdAT.Enabled = False
        lListeAT = ZenveLio.interface_entree_vitale.getOrganismesAt
        For compte = 0 To lListeAT.Count - 1
            f1.C_AT.Items.Add(lListeAT.Item(compte).numeroAt)
        Next
    End Sub

    ''' <summary>
    ''' Appends the four convention choices keyed 0 to 3 without clearing first, so the combo is
    ''' expected to be empty.
    ''' </summary>
    Public Sub ini_combo_convention(ByRef cConv As ComboBox)
        cConv.Items.Add(New VB6.ListBoxItem("Non conventionné", 0))
        cConv.Items.Add(New VB6.ListBoxItem("Conventionné", 1))
        cConv.Items.Add(New VB6.ListBoxItem("Conventionné avec dépassement", 2))
        cConv.Items.Add(New VB6.ListBoxItem("Conventionné avec honoraires libres", 3))
    End Sub
    ''' <summary>
    ''' The first entry, keyed -1, stands for the Windows default printer. Installed printers are
    ''' added only when the activerImprimantes option in the ini file is 1, which is also the
    ''' default when the option is absent.
    ''' </summary>
    Public Sub InitComboImprimante(ByRef cimprimante As ComboBox, ByVal imprimantesVB6 As Boolean)
        Dim compte As Short = 0
        Dim ligne As String
        With cimprimante
            .Items.Clear()
            .Items.Add(New VB6.ListBoxItem(" Imprimante par Défaut de Windows", -1))
            If GetPrivateProfileInt("options", "activerImprimantes", 1, structures_publiques_generales.tcecini) = 1 Then
                If imprimantesVB6 Then
                    ' In this branch the key is the printer's index in the compatibility Printers
                    ' collection; a printer that throws while its name is read is skipped
                    ' silently.
                    For compte = 0 To Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printers.Count - 1
                        Try
                            ligne = Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printers(compte).DeviceName
                            ' The name is lowercased first, so "rendering subsystem" in any casing
                            ' is left out.
                            If LCase(ligne) <> "rendering subsystem" Then
                                .Items.Add(New VB6.ListBoxItem(ligne, compte))
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                Else
                    Try
                        ' Here the key counts every installed printer, skipped entries included,
                        ' so it matches the printer's position in InstalledPrinters. An exception
                        ' ends the listing but keeps the items already added.
                        For Each ligne In Printing.PrinterSettings.InstalledPrinters
                            If LCase(ligne) <> "rendering subsystem" Then
                                .Items.Add(New VB6.ListBoxItem(ligne, compte))
                            End If
                            compte = compte + 1
                        Next
                    Catch ex As Exception
                    End Try
                End If
            End If

        End With
    End Sub
    ''' <summary>
    ''' Builds one list of prestation names and codes, then copies it into the combos at indices 0
    ''' through UBound - 1 of Cprestation.
    ''' </summary>
    Public Sub init_combos_prestation(ByRef Cprestation() As ComboBox, ByVal datePresc As String)
        Dim tb1, tb2 As DAO.Recordset
        Dim nom_prestation As New List(Of String)
        Dim code_prestation As New List(Of Integer)
        Dim specialite As String
        Dim compte As Short

        Dim optPraticien As structures_publiques_cps.optionsPraticien = interface_generale_TransCAM.getOptionsPraticienLoc(tbMedecin)
        specialite = optPraticien.specialite

        ' The query leaves out nums 100 to 210 and the names ID, IK, IKM, IKS and IFA, ordered by
        ' nom. A remaining row is kept only if ssv_specialite_prestation links it to the
        ' practitioner's specialty.
        tb1 = SqlSelect(db_com, "ssv_prestation_base", "WHERE ((ssv_prestation_base.num < 100) OR (ssv_prestation_base.num > 210)) AND (ssv_prestation_base.nom <> 'ID') AND (ssv_prestation_base.nom <> 'IK') AND (ssv_prestation_base.nom <> 'IKM') AND (ssv_prestation_base.nom <> 'IKS') AND (ssv_prestation_base.nom <> 'IFA')", "ORDER BY nom", "ssv_prestation_base.num, nom,datefin_ssv")
        While Not tb1.EOF
            ' Rows for which ctrl_date_fin_ssv returns False are skipped without the specialty
            ' query.
            If ctrl_date_fin_ssv(tb1.Fields("datefin_ssv").Value) Then
                tb2 = SqlSelect(db_com, "ssv_specialite_prestation", "WHERE num_prestation = " & tb1.Fields("num").Value & " AND num_specialite=" & specialite)
                If tb2.RecordCount > 0 Then
                    nom_prestation.Add(Trim(tb1.Fields("nom").Value))
                    code_prestation.Add(tb1.Fields("num").Value)
                End If
                tb2.Close()
                tb2 = Nothing
            End If
            tb1.MoveNext()
        End While
        tb1.Close()
        tb1 = Nothing

        ' Library acts for the specialty are appended, then those priced for datePresc; all such
        ' entries get code 500.
        Dim listeActesSpec As List(Of String) = ZenveLio.Interface_entree_librairie.getListeActesSpecialite(optPraticien.specialite, True)


        listeActesSpec.AddRange(ZenveLio.Interface_entree_librairie.getListeActesSpecialitePrixPrest(optPraticien.specialite, True, datePresc))


        For compte = 0 To listeActesSpec.Count - 1
            ' List.Contains compares exactly and case-sensitively, unaffected by Option Compare
            ' Text. Because nom_prestation grows inside this loop, a name repeated in
            ' listeActesSpec is added only once, and entries flagged by estIndemnite are left out.
            If Not nom_prestation.Contains(listeActesSpec(compte)) Then
                If Not ssv_ecrans.estIndemnite(listeActesSpec(compte)) Then
                    nom_prestation.Add(listeActesSpec(compte))
                    code_prestation.Add(500)
                End If
            End If
        Next

        ' Each combo is cleared and gets the same items in the same order, so a name has the same
        ' index in all of them.
        For compte = 0 To UBound(Cprestation) - 1
            Dim i As Integer
            Cprestation(compte).Items.Clear()
            For i = 0 To nom_prestation.Count - 1
                Cprestation(compte).Items.Add(New VB6.ListBoxItem(nom_prestation.Item(i), code_prestation.Item(i)))
            Next
        Next
    End Sub
    ''' <summary>
    ''' Uses the same base query as init_combos_prestation, but keeps a prestation when
    ''' ssv_specialite_prestation has any row for it, whatever the specialty. No library acts are
    ''' added.
    ''' </summary>
    Public Sub init_combo_prestation(ByRef Cprestation As ComboBox)

        Dim tb1, tb2 As DAO.Recordset

        Dim specialite As String

        Cprestation.Items.Clear()
        specialite = ZenveLio.Strfse.saisiefse(0).executantligne.specia

        tb1 = SqlSelect(db_com, "ssv_prestation_base", "WHERE ((ssv_prestation_base.num < 100) OR (ssv_prestation_base.num > 210)) AND (ssv_prestation_base.nom <> 'ID') AND (ssv_prestation_base.nom <> 'IK') AND (ssv_prestation_base.nom <> 'IKM') AND (ssv_prestation_base.nom <> 'IKS') AND (ssv_prestation_base.nom <> 'IFA')", "ORDER BY nom", "ssv_prestation_base.num, nom,datefin_ssv")
        While Not tb1.EOF
            If ctrl_date_fin_ssv(tb1.Fields("datefin_ssv").Value) Then
                tb2 = SqlSelect(db_com, "ssv_specialite_prestation", "num_prestation = " & tb1.Fields("num").Value)
                If tb2.RecordCount > 0 Then
                    Cprestation.Items.Add(New VB6.ListBoxItem(Trim(tb1.Fields("nom").Value), CInt(tb1.Fields("num").Value)))
                End If
                tb2.Close()
                tb2 = Nothing
            End If
            tb1.MoveNext()
        End While
        tb1.Close()
        tb1 = Nothing
    End Sub
    ''' <summary>
    ''' The first entry, keyed 0, means no qualification; in reduced mode it is a single space.
    ''' PrestationNgap, indexed on num, is then read from 200 up to 210, with each entry keyed by
    ''' num.
    ''' </summary>
    Public Sub init_qualificatif(ByRef cqualificatif As ComboBox, Optional ByRef f_reduit As Object = Nothing)
        Dim numitem As Integer
        Dim flg_reduit As Boolean
        If IsNothing(f_reduit) Then flg_reduit = False Else flg_reduit = f_reduit
        cqualificatif.Items.Clear()
        If flg_reduit Then
            numitem = cqualificatif.Items.Add(" ")
        Else
            numitem = cqualificatif.Items.Add("    Pas de qualification de la dépense")
        End If
        SetItemData(cqualificatif, numitem, 0)
        IndexEnr(PrestationNgap, "num")
        SeekEnr(PrestationNgap, ">=", 200, Nothing, Nothing, Nothing, Nothing)
        While Not (PrestationNgap.EOF Or PrestationNgap.NoMatch)
            ' Exit Sub leaves the shared PrestationNgap on the first record above 210.
            If PrestationNgap.Fields("num").Value > 210 Then Exit Sub
            If flg_reduit Then
                numitem = cqualificatif.Items.Add(LTrim(PrestationNgap.Fields("nom").Value))
                ' The tooltip belongs to the whole control, so after the loop it shows the libelle
                ' of the last entry added.
                tooltipComboExo.SetToolTip(cqualificatif, PrestationNgap.Fields("libelle").Value)
            Else
                numitem = cqualificatif.Items.Add(LTrim(PrestationNgap.Fields("nom").Value) & " " + PrestationNgap.Fields("libelle").Value)
            End If
            SetItemData(cqualificatif, numitem, PrestationNgap.Fields("num").Value)
            PrestationNgap.MoveNext()
        End While
    End Sub

    Public Sub init_combo_ccam(ByRef CActeCCAM As ComboBox)
        Dim lListeCCAM As List(Of ZenveLio.structures_publiques_librairie.CCAM_ActeSelect)
        Dim compte As Integer

        lListeCCAM = ZenveLio.interface_entree_CCAM.getListeRechercheCCAM(False, "", "")
        CActeCCAM.Items.Clear()
        ' min flg_vide(indique si l'on doit ou non vider le combo)
        For compte = 0 To lListeCCAM.Count - 1
            ' Each returned act shows its code and is keyed by its id, in the order the list was
            ' returned.
            CActeCCAM.Items.Add(New VB6.ListBoxItem(lListeCCAM.Item(compte).code, lListeCCAM.Item(compte).id))
        Next
    End Sub
    ''' <summary>
    ''' met a jour le combo du code entente préalable
    ''' </summary>
    ''' <param name="f">indique si l'on doit afficher le code vide dans le combo (pour la synthèse it)</param>
    Public Sub init_combo_entente(ByRef c As ComboBox, ByRef f As Boolean)
        c.Items.Clear()
        ' The optional blank entry is keyed -1 so it cannot be confused with code 0; the other
        ' keys equal the codes shown in parentheses.
        If f Then c.Items.Add(New VB6.ListBoxItem("", -1))
        c.Items.Add(New VB6.ListBoxItem("Délai de 10 jours dépassé (0)", 0))
        c.Items.Add(New VB6.ListBoxItem("Réponse favorable obtenue (4)", 4))
        c.Items.Add(New VB6.ListBoxItem("Soins urgence manifeste (5)", 5))
    End Sub

    ''' <summary>
    ''' Same shape as init_qualificatif over nums 100 to 200, without the tooltip. A row numbered
    ''' 200 therefore appears in both lists.
    ''' </summary>
    Public Sub init_complement(ByRef Ccomplement As ComboBox, Optional ByRef f_reduit As Object = Nothing)
        Dim numitem As Integer
        Dim flg_reduit As Boolean
        If IsNothing(f_reduit) Then flg_reduit = False Else flg_reduit = f_reduit
        Ccomplement.Items.Clear()
        If flg_reduit Then
            numitem = Ccomplement.Items.Add(" ")
        Else
            numitem = Ccomplement.Items.Add("    Pas de complement")
        End If
        SetItemData(Ccomplement, numitem, 0)
        IndexEnr(PrestationNgap, "num")
        SeekEnr(PrestationNgap, ">=", 100, Nothing, Nothing, Nothing, Nothing)
        While Not (PrestationNgap.EOF Or PrestationNgap.NoMatch)
            If PrestationNgap.Fields("num").Value > 200 Then Exit Sub
            If flg_reduit Then
                numitem = Ccomplement.Items.Add(LTrim(PrestationNgap.Fields("nom").Value))
            Else
                numitem = Ccomplement.Items.Add(LTrim(PrestationNgap.Fields("nom").Value) & " " + PrestationNgap.Fields("libelle").Value)
            End If
            SetItemData(Ccomplement, numitem, PrestationNgap.Fields("num").Value)
            PrestationNgap.MoveNext()
        End While
    End Sub
    ''' <summary>
    ''' Lists plain strings for iNumRegime with no keys, so a selection can only be read by index or
    ''' by text.
    ''' </summary>
    Public Sub init_cLibExo(ByRef CExo As ComboBox, ByRef iNumRegime As Short)
        Dim lListLibelleExo As List(Of String)
        Dim compte As Short
        CExo.Items.Clear()
        lListLibelleExo = ZenveLio.interface_entree_vitale.getListeLibelleVitale(iNumRegime)

        For compte = 0 To lListLibelleExo.Count - 1
            CExo.Items.Add(lListLibelleExo.Item(compte))
        Next

    End Sub
    ''' <summary>
    ''' f is late-bound and must expose _cidk_0, _cidk_1 and _cidk_2. Each combo gets a placeholder
    ''' keyed 0. Then each PrestationNgap row named IK, IKM or IKS goes to combo 0, 1 or 2, but only
    ''' when ssv_specialite_prestation links it to Medecin.code_specialite.
    ''' </summary>
    Public Sub init_idk(ByRef f As Object, Optional ByRef f_reduit As Object = Nothing)
        Dim tb As DAO.Recordset = Nothing
        Dim numitem, index_combo As Integer
        Dim flg_reduit As Boolean
        If IsNothing(f_reduit) Then flg_reduit = False Else flg_reduit = f_reduit

        OuvertureTable(db_com, tb, "ssv_specialite_prestation")
        IndexEnr(tb, "num_specialite-num_prestation")

        ' initialisation des combos id, ik et if
        '--> idk
        f._cidk_0.items.clear()
        If flg_reduit Then
            numitem = f._cidk_0.items.add(" ")
        Else
            numitem = f._cidk_0.items.add("      Pas d'indemnité kilométrique")
        End If
        SetItemData(f._cidk_0, numitem, 0)

        '--> idm
        f._cidk_1.items.clear()
        If flg_reduit Then
            numitem = f._cidk_1.items.add(" ")
        Else
            numitem = f._cidk_1.items.add("      Pas d'indemnité kilométrique")
        End If
        SetItemData(f._cidk_1, numitem, 0)

        '--> ifk
        f._cidk_2.items.clear()
        If flg_reduit Then
            numitem = f._cidk_2.items.add(" ")

        Else
            numitem = f._cidk_2.items.add("      Pas d'indemnité kilométrique")
        End If
        SetItemData(f._cidk_2, numitem, 0)

        IndexEnr(PrestationNgap, "nom")
        While Not PrestationNgap.EOF
            index_combo = -1
            ' These name tests are case-insensitive under Option Compare Text, and a row can match
            ' at most one of them.
            If PrestationNgap.Fields("nom").Value = "IK" Then index_combo = 0
            If PrestationNgap.Fields("nom").Value = "IKM" Then index_combo = 1
            If PrestationNgap.Fields("nom").Value = "IKS" Then index_combo = 2
            If index_combo <> -1 Then
                ' The seek uses the two-part index set above, specialty then prestation num;
                ' NoMatch then tells whether that pair exists.
                SeekEnr(tb, "=", Val(Medecin.code_specialite), PrestationNgap.Fields("num").Value, Nothing, Nothing, Nothing)
                If Not NoMatch(tb) Then
                    Select Case index_combo
                        Case 0 ' ik taux CNAM
                            If flg_reduit Then
                                numitem = f._cidk_0.items.add(LTrim(PrestationNgap.Fields("nom").Value))
                            Else
                                numitem = f._cidk_0.items.add(PrestationNgap.Fields("nom").Value + "  " + PrestationNgap.Fields("libelle").Value)
                            End If
                            SetItemData(f._cidk_0, numitem, PrestationNgap.Fields("num").Value)

                        Case 1 ' ikm montagne 
                            If flg_reduit Then
                                numitem = f._cidk_1.items.add(LTrim(PrestationNgap.Fields("nom").Value))
                            Else
                                numitem = f._cidk_1.items.add(PrestationNgap.Fields("nom").Value + "  " + PrestationNgap.Fields("libelle").Value)
                            End If
                            SetItemData(f._cidk_1, numitem, PrestationNgap.Fields("num").Value)
                        Case 2 'iks surcharge
                            If flg_reduit Then
                                numitem = f._cidk_2.items.add(LTrim(PrestationNgap.Fields("nom").Value))
                            Else
                                numitem = f._cidk_2.items.add(PrestationNgap.Fields("nom").Value + "  " + PrestationNgap.Fields("libelle").Value)
                            End If
                            SetItemData(f._cidk_2, numitem, PrestationNgap.Fields("num").Value)
                    End Select
                End If
            End If
            PrestationNgap.MoveNext()
        End While
        ' tb was opened by this routine and is closed here, while the shared PrestationNgap is
        ' left at EOF.
        tb.Close()
        tb = Nothing
    End Sub
    ''' <summary>
    ''' Offers one kind of NGAP entry chosen by the version flags: ID without FlgVersionAuxiliaire,
    ''' IFA with it, and any name starting with IF when FlgVersionKine is also set. Each entry is
    ''' kept only when linked to Medecin.code_specialite.
    ''' </summary>
    Public Sub init_idf(ByRef cidf As ComboBox, Optional ByRef f_reduit As Object = Nothing)
        Dim tb, tb2 As DAO.Recordset
        Dim flg_reduit As Boolean
        Dim p_nom_ngap As String
        Dim numitem As Integer
        tb = Nothing
        If IsNothing(f_reduit) Then flg_reduit = False Else flg_reduit = f_reduit
        OuvertureTable(db_com, tb, "ssv_specialite_prestation")
        IndexEnr(tb, "num_specialite-num_prestation")

        cidf.Items.Clear()
        If flg_reduit Then
            numitem = cidf.Items.Add(" ")
        Else
            numitem = cidf.Items.Add("      Pas d'indemnité forfaitaire")
        End If
        SetItemData(cidf, numitem, 0)

        IndexEnr(PrestationNgap, "nom")
        If FlgVersionAuxiliaire Then
            If FlgVersionKine Then
                p_nom_ngap = "IF*"
            Else
                p_nom_ngap = "IFA"

            End If
        Else
            p_nom_ngap = "ID"
        End If
        ' A "*" in the name switches the query from = to LIKE, where "*" is the DAO wildcard.
        If InStr(1, p_nom_ngap, "*", vbTextCompare) = 0 Then
            tb2 = SqlSelect(db_com, "ssv_prestation_base", "where nom = '" & SqlStr(p_nom_ngap) & "'")

        Else
            tb2 = SqlSelect(db_com, "ssv_prestation_base", "where nom LIKE '" & SqlStr(p_nom_ngap) & "'")

        End If
        ' When no row matches, only the placeholder keyed 0 remains in the combo.
        If tb2.RecordCount > 0 Then
            While Not tb2.EOF

                SeekEnr(tb, "=", Val(Medecin.code_specialite), tb2.Fields("num").Value, Nothing, Nothing, Nothing)

                If Not NoMatch(tb) Then
                    If flg_reduit Then
                        numitem = cidf.Items.Add(LTrim(tb2.Fields("nom").Value))
                    Else
                        numitem = cidf.Items.Add(tb2.Fields("nom").Value + "  " + tb2.Fields("libelle").Value)
                    End If
                    SetItemData(cidf, numitem, tb2.Fields("num").Value)
                End If
                tb2.MoveNext()
            End While
        End If
        tb2.Close()
        tb2 = Nothing
        tb.Close()
        tb = Nothing
    End Sub
End Module
