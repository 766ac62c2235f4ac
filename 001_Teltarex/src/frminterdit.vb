' Lets the user edit a patient's three lists of forbidden items: medication classes, substances
' and routes. Each list is a search combo box _Cnom_n paired with a list box _Lnom_n, where n is
' 0, 1 or 2. On load the handlers are wired, and factivate copies the forbidden items from the
' base into the patient record and then into the list boxes. Typing in a combo fills it through
' vidal.interface_vidal with entries matching the typed text, Enter or a click on the paired list
' inserts the combo's selected entry into that list, and Delete removes list entries. Return
' copies the lists back into the record and then to the base, sets tampon(0) to "ok" and hides the
' form, while cancel hides it without copying anything back.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Friend Class frminterdit
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Control arrays filled in frminterdit_Load so that the handlers and factivate can reach the
    ''' list boxes (lnom) and combo boxes (cnom) by their index 0, 1 or 2; they stay empty until
    ''' Load runs.
    ''' </summary>
    Dim lnom(2) As Object
    Dim cnom(2) As Object

    ''' <summary>
    ''' Last SelectedIndex reported by each combo's SelectedIndexChanged handler; they start at 0,
    ''' and lnom_MouseUp inserts only when the value for its index is above -1.
    ''' </summary>
    Dim cnom0i, cnom1i, cnom2i As Integer
    Public KEcran As Double
    Public KEcranHorizontal As Double

    ''' <summary>
    ''' Cancel path: hides the form without copying the lists back, and leaves tampon(0) empty where
    ''' a save leaves "ok".
    ''' </summary>
    Private Sub bannule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        tampon(0) = ""
        Me.Hide()

    End Sub
    ''' <summary>
    ''' Empties the three combo texts and clears the selection of the three lists, without removing
    ''' any list entries.
    ''' </summary>
    Private Sub RazListIndex()
        _Cnom_0.Text = ""
        _Lnom_0.SelectedIndex = -1
        _Cnom_1.Text = ""
        _Lnom_1.SelectedIndex = -1
        _Cnom_2.Text = ""
        _Lnom_2.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Refills each list box from the patient record, with LibelleClasse as the text and NumClasse
    ''' as the item data, so that TransfertInterditEcranMemoire can read both back; a count of zero
    ''' leaves the list empty.
    ''' </summary>
    Private Sub TransfertInterditMemoireEcran(ByRef patient As TypePatient)
        Dim j As Short
        With _Lnom_0
            .Items.Clear()
            For j = 0 To patient.NbMedicamentInterdit - 1
                .Items.Add(New VB6.ListBoxItem(patient.MedicamentInterdit(j).LibelleClasse, patient.MedicamentInterdit(j).NumClasse))
            Next
        End With
        With _Lnom_1
            .Items.Clear()
            For j = 0 To patient.NbSubstanceInterdit - 1
                .Items.Add(New VB6.ListBoxItem(patient.SubstanceInterdit(j).LibelleClasse, patient.SubstanceInterdit(j).NumClasse))
            Next
        End With
        With _Lnom_2
            .Items.Clear()
            For j = 0 To patient.NbVoieInterdit - 1
                .Items.Add(New VB6.ListBoxItem(patient.VoieInterdit(j).LibelleClasse, patient.VoieInterdit(j).NumClasse))
            Next
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the patient's three arrays from the list boxes in display order, taking the number
    ''' from the item data and the label from the item text, so any suffix appended in lnom_MouseUp
    ''' is stored as part of LibelleClasse.
    ''' </summary>
    Private Sub TransfertInterditEcranMemoire(ByRef patient As TypePatient)
        Dim j As Short


        'les interdits

        patient.NbMedicamentInterdit = _Lnom_0.Items.Count
        ' When a list is empty only the count is set to 0 and the array is not redimensioned, so
        ' readers must go by the count, not by the array bounds.
        If patient.NbMedicamentInterdit > 0 Then
            ReDim patient.MedicamentInterdit(patient.NbMedicamentInterdit - 1)
            For j = 0 To patient.NbMedicamentInterdit - 1

                patient.MedicamentInterdit(j).NumClasse = VB6.GetItemData(_Lnom_0, j)
                patient.MedicamentInterdit(j).LibelleClasse = VB6.GetItemString(_Lnom_0, j)
            Next
        End If

        patient.NbSubstanceInterdit = _Lnom_1.Items.Count
        If patient.NbSubstanceInterdit > 0 Then
            ReDim patient.SubstanceInterdit(patient.NbSubstanceInterdit - 1)
            For j = 0 To patient.NbSubstanceInterdit - 1
                With patient.SubstanceInterdit(j)
                    .NumClasse = VB6.GetItemData(_Lnom_1, j)
                    ' Only substances also need CodeClasse, which is looked up again from
                    ' NumClasse rather than kept in the list.
                    .CodeClasse = vidal.interface_vidal.getCodeClasseSubstance(.NumClasse, False)
                    .LibelleClasse = VB6.GetItemString(_Lnom_1, j)
                End With
            Next
        End If


        patient.NbVoieInterdit = _Lnom_2.Items.Count
        If patient.NbVoieInterdit > 0 Then
            ReDim patient.VoieInterdit(patient.NbVoieInterdit - 1)
            For j = 0 To patient.NbVoieInterdit - 1
                With patient
                    .VoieInterdit(j).NumClasse = VB6.GetItemData(_Lnom_2, j)
                    .VoieInterdit(j).LibelleClasse = VB6.GetItemString(_Lnom_2, j)

                End With
            Next
        End If

    End Sub
    Private Sub cnom_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)


        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' The index is the last character of the control name, so "_Cnom_2" gives 2; this holds
        ' only while the index is a single digit.
        Dim Index As Short = CShort(Mid(eventSender.name, Len(eventSender.name), 1))

        Dim oche As String
        Dim pos As Short
        ' The wait cursor covers the catalogue search, and both ways out, including the early F5
        ' exit, restore the previous cursor.
        Dim cursor_precedent As System.Windows.Forms.Cursor = Cursor

        Cursor = System.Windows.Forms.Cursors.WaitCursor
        With eventSender
            If KeyCode = System.Windows.Forms.Keys.F5 Then
                Cursor = cursor_precedent
                Exit Sub
            End If
            ' Text and caret position are saved before the search because clearing and refilling
            ' the items can change them; both are put back afterwards.
            oche = .Text
            pos = .SelectionStart
            Select Case KeyCode
                Case System.Windows.Forms.Keys.Delete
                    .Items.Clear()
                Case System.Windows.Forms.Keys.Right
                    System.Windows.Forms.SendKeys.Send("{tab}")
                ' Enter adds the combo's selected proposal to the paired list by calling
                ' lnom_MouseUp as if that list had been clicked, then returns focus to the combo
                ' so typing can continue.
                Case System.Windows.Forms.Keys.Enter
                    Select Case Index
                        Case 0
                            lnom_MouseUp(_Lnom_0, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 0, 0, 0, 0))
                            eventSender.Focus()
                        Case 1
                            lnom_MouseUp(_Lnom_1, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 0, 0, 0, 0))
                            eventSender.Focus()
                        Case 2
                            lnom_MouseUp(_Lnom_2, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 0, 0, 0, 0))
                            eventSender.Focus()
                    End Select
                ' Keys.D0 to Keys.Sleep spans the digit and letter keys among others; with
                ' Backspace, each such key reruns the search on the whole current text, so typing
                ' "asp" searches three times, the last time for "asp".
                Case System.Windows.Forms.Keys.D0 To System.Windows.Forms.Keys.Sleep, System.Windows.Forms.Keys.Back

                    .Items.Clear()
                    If Index = 0 Then
                        vidal.interface_vidal.ajoutListeProduitsPourLibelle(eventSender, oche)
                    ElseIf Index = 1 Then
                        vidal.interface_vidal.ajoutListeSubstancePourLibelle(eventSender, oche)
                    ElseIf Index = 2 Then
                        vidal.interface_vidal.ajoutListeVoiePourLibelle(eventSender, oche)
                    Else
                        Teleservices.fonctionsCommunes.StopDev("")
                    End If
                    .Text = oche

                    ' Red text tells the user the current text matches nothing; black, OLE colour
                    ' 0, means proposals are available.
                    If .Items.Count = 0 Then
                        .ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))


                    Else
                        .ForeColor = System.Drawing.ColorTranslator.FromOle(0)

                    End If
                    .SelectionStart = pos


            End Select


        End With
        Cursor = cursor_precedent


    End Sub

    Private Sub frminterdit_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown


        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Call gestion_clavier(KeyCode, Me)

    End Sub

    Public Sub frminterdit_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        DebutFormLoad(Me, False)

        ' Handlers are attached here rather than by Handles clauses, so one routine serves all
        ' three lists or combos and tells them apart by the sender. The control arrays below must
        ' be filled before factivate and before any list handler runs, because lnom_KeyUp and
        ' Lnom_KeyDown index lnom.
        AddHandler _Lnom_0.KeyUp, AddressOf lnom_KeyUp
        AddHandler _Lnom_1.KeyUp, AddressOf lnom_KeyUp
        AddHandler _Lnom_2.KeyUp, AddressOf lnom_KeyUp

        AddHandler _Lnom_0.KeyDown, AddressOf Lnom_KeyDown
        AddHandler _Lnom_1.KeyDown, AddressOf Lnom_KeyDown
        AddHandler _Lnom_2.KeyDown, AddressOf Lnom_KeyDown

        AddHandler _Lnom_0.MouseUp, AddressOf lnom_MouseUp
        AddHandler _Lnom_1.MouseUp, AddressOf lnom_MouseUp
        AddHandler _Lnom_2.MouseUp, AddressOf lnom_MouseUp

        AddHandler _Cnom_0.KeyUp, AddressOf cnom_KeyUp
        AddHandler _Cnom_1.KeyUp, AddressOf cnom_KeyUp
        AddHandler _Cnom_2.KeyUp, AddressOf cnom_KeyUp

        lnom(0) = _Lnom_0
        lnom(1) = _Lnom_1
        lnom(2) = _Lnom_2

        cnom(0) = _Cnom_0
        cnom(1) = _Cnom_1
        cnom(2) = _Cnom_2

        factivate()

    End Sub

    Public Sub frminterdit_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed


        FinFormUnload(Me)


    End Sub

    Private Sub Lnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)


        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Dim Index As Short = getindex(eventSender)

        ' The key is passed, together with the list of the same index, to GestionFontSize.
        GestionFontSize(lnom(Index), KeyCode, 2)

    End Sub

    Private Sub lnom_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)


        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short = getindex(eventSender)
        Dim item As Short
        With lnom(Index)
            item = .SelectedIndex
            ' Delete removes the selected entry and selects the entry that took its place, or the
            ' new last entry: with three entries, deleting index 2 leaves two and selects index 1,
            ' and deleting the only entry gives -1, which clears the selection.
            If item > -1 And KeyCode = System.Windows.Forms.Keys.Delete Then
                .Items.RemoveAt(item)
                If item > .Items.Count - 1 Then item = .Items.Count - 1
                .SelectedIndex = item
            End If
        End With
    End Sub

    Private Sub lnom_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)

        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = Teleservices.ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = Teleservices.ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        Dim Index As Short = CShort(Mid(eventSender.name, Len(eventSender.name), 1))


        Dim codeclasse As Integer
        Dim item As Short
        Dim libelle As String = ""

        Dim libsubstance As String
        Dim codesubstance As String

        Dim index0 As Integer
        Dim id As Integer = cnom0i
        Dim cnomid As System.Windows.Forms.ComboBox = Nothing

        ' si la combo n'a aps evoluer ET si un element est séléctioné 
        Select Case Index
            Case 0
                id = cnom0i : cnomid = _Cnom_0
            Case 1
                id = cnom1i : cnomid = _Cnom_1
            Case 2
                id = cnom2i : cnomid = _Cnom_2

        End Select

        ' Both a recorded and a current selection in the paired combo are needed, so a click on a
        ' list while its combo has no selection changes nothing.
        If id > -1 And cnomid.SelectedIndex >= 0 Then

            With eventSender
                Select Case Index
                    Case 0
                        codeclasse = VB6.GetItemData(_Cnom_0, _Cnom_0.SelectedIndex)
                        libelle = VB6.GetItemString(_Cnom_0, _Cnom_0.SelectedIndex)

                        ' With FlgDev set the class number is appended to the displayed label, and
                        ' because the text is read back on save it is stored with it.
                        If Teleservices.fonctionsCommunes.FlgDev Then libelle = libelle & " ( " & codeclasse & " )"

                    Case 1
                        codeclasse = VB6.GetItemData(_Cnom_1, _Cnom_1.SelectedIndex)
                        codesubstance = vidal.interface_vidal.getCodeClasseSubstance(codeclasse, False)
                        libelle = VB6.GetItemString(_Cnom_1, _Cnom_1.SelectedIndex)
                        libsubstance = vidal.interface_vidal.getLibelleSubstance(codesubstance, False)

                        ' For a substance, the catalogue name for its code is appended in
                        ' parentheses when it differs from the chosen label.
                        If libelle <> libsubstance Then
                            libelle = libelle & " ( " & libsubstance & " )"
                        End If

                        If Teleservices.fonctionsCommunes.FlgDev Then libelle = libelle & " ( " & codeclasse & "  " & codesubstance & " )"

                    Case 2
                        codeclasse = VB6.GetItemData(_Cnom_2, _Cnom_2.SelectedIndex)
                        libelle = VB6.GetItemString(_Cnom_2, _Cnom_2.SelectedIndex)

                        If Teleservices.fonctionsCommunes.FlgDev Then libelle = libelle & " ( " & codeclasse & " )"
                End Select

                ' The new entry goes before the selected list entry, or at the end when nothing is
                ' selected; with four entries and none selected it is inserted at 4.
                item = .SelectedIndex
                If item = -1 Then item = .Items.Count
                With .Items
                    index0 = .Insert(item, New VB6.ListBoxItem(libelle, codeclasse))


                End With
                .SelectedIndex = index0

                EffaceDoubleDansList(eventSender)
                ' Clearing the combo selection fires SelectedIndexChanged, which sets the matching
                ' cnom0i, cnom1i or cnom2i to -1, so further clicks add nothing until a new
                ' proposal is chosen.
                Select Case Index
                    Case 0
                        _Cnom_0.SelectedIndex = -1
                    Case 1
                        _Cnom_1.SelectedIndex = -1
                    Case 2
                        _Cnom_2.SelectedIndex = -1
                End Select
            End With
        End If
    End Sub

    Private Sub brETOUR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Save path: the screen is copied into the patient record first, then the record to the
        ' base, and only then is the reminder text refreshed, so each step sees the result of the
        ' one before.
        TransfertInterditEcranMemoire(patient)
        TransfertInterditMemoireBase(patient)
        frmpensebete.maj_texte_pensebete()
        tampon(0) = "ok"

        Me.Hide()

    End Sub

    Public Sub frminterdit_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate


        FinFormDeactivate(Me, "")

    End Sub

    Private Sub BRetour_Click1(sender As Object, e As EventArgs) Handles BRetour.Click
        ' Same sequence as brETOUR_Click: screen to record, record to base, refresh the reminder
        ' text, then mark success in tampon(0).
        TransfertInterditEcranMemoire(patient)
        TransfertInterditMemoireBase(patient)
        frmpensebete.maj_texte_pensebete()
        tampon(0) = "ok"

        Me.Hide()
    End Sub

    Private Sub BAnnule_Click1(sender As Object, e As EventArgs) Handles BAnnule.Click
        tampon(0) = ""
        Hide()
    End Sub

    ''' <summary>
    ''' Each combo's selection is mirrored into its field for lnom_MouseUp, and -1 is recorded when
    ''' the selection is cleared.
    ''' </summary>
    Private Sub _Cnom_0_SelectedIndexChanged(sender As Object, e As EventArgs) Handles _Cnom_0.SelectedIndexChanged
        cnom0i = sender.SelectedIndex
    End Sub

    Private Sub _Cnom_1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles _Cnom_1.SelectedIndexChanged
        cnom1i = sender.SelectedIndex
    End Sub

    Private Sub _Cnom_2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles _Cnom_2.SelectedIndexChanged
        cnom2i = sender.SelectedIndex
    End Sub

    ''' <summary>
    ''' Loads the patient's forbidden items and shows them. Both buttons stay disabled until loading
    ''' ends, so the user cannot save or cancel a half-filled screen. The base is read into the
    ''' patient record before the record is copied to the lists.
    ''' </summary>
    Sub factivate()

        Dim j As Short
        DebutFormActivate(Me)
        BRetour.Enabled = False
        BAnnule.Enabled = False

        ' Proposals left from an earlier search are cleared; UBound(cnom) is 2, so the loop covers
        ' all three combos.
        For j = 0 To UBound(cnom)
            cnom(j).Items.Clear()
        Next

        TransfertInterditBaseMemoire(patient)
        TransfertInterditMemoireEcran(patient)


        FinFormActivate(Me, False)

        BRetour.Enabled = True

        BAnnule.Enabled = True

    End Sub

End Class
