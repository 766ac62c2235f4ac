' Handles keyboard entry and validation for the form's array of entry fields (saisie), each mapped
' through calcul_index to a ts element holding its text, colour code, chosen list item and flags.
' KeyDown updates that element and calls init_saisie to redraw the field, KeyPress filters
' characters by field type, and Leave normalises dates and may call calcul_ecran. val_item turns a
' token into a Double from a field, the current date or a var_data row. factivate opens five
' tables, which FormClosing closes, picks creation or dossier mode from Tag, and chooses the
' record and sheet from tampon before refreshing the screen.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DAO
Imports CTRLTeltarex.Commun
Imports CTRLTeltarexDotnet
Imports TLSi_AssertionLibrary2
Imports QRCoder
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices.BaseUtil

Partial Friend Class frmmaquette
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each handled key updates the field's ts entry before init_saisie redraws it and modif marks
    ''' it changed; nothing happens while n_data is below num_sep_demo.
    ''' </summary>
    Private Sub saisie_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles saisie.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short = saisie.GetIndex(eventSender)


        Dim ind As Short
        Dim i As Short

        If n_data < num_sep_demo Then Exit Sub

        ' calcul_index maps the control's array index to its ts slot; ts is addressed by ind, the
        ' control by Index.
        ind = calcul_index(Index)

        Select Case KeyCode
            Case System.Windows.Forms.Keys.F1 To System.Windows.Forms.Keys.F8
                ' F1 to F8 store colour codes "0" to "7", so F3 gives "2"; the fore colour is read
                ' from color8 at the field's Tag.
                ts(ind).couleur = VB6.Format(KeyCode - System.Windows.Forms.Keys.F1, "0")
                saisie(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(saisie(Index).Tag)))
                KeyCode = 0

            Case System.Windows.Forms.Keys.Down
                ' Down steps through the item list up to nbitem, only for traitement 0 or 6, and
                ' takes the first character of the chosen item as its colour code.
                i = ts(ind).iIndex + 1
                If i <= ts(ind).nbitem And (ts(ind).traitement = 0 Or ts(ind).traitement = 6) Then
                    ts(ind).iIndex = i
                    ts(ind).couleur = Microsoft.VisualBasic.Left(ts(ind).Item(i), 1)
                End If
                KeyCode = 0

            Case System.Windows.Forms.Keys.Up
                ' Up stops at item 1, so the arrows never go back to 0.
                i = ts(ind).iIndex - 1
                If i >= 1 And (ts(ind).traitement = 0 Or ts(ind).traitement = 6) Then
                    ts(ind).iIndex = i
                    ts(ind).couleur = Microsoft.VisualBasic.Left(ts(ind).Item(i), 1)
                End If
                KeyCode = 0

            Case System.Windows.Forms.Keys.Delete
                ts(ind).Texte = ""
                ts(ind).couleur = "0"
                ' For a computed field, iIndex -1 marks it as cleared and calcul_champ recomputes
                ' it; Leave also skips date checks when iIndex is -1.
                If ts(ind).calcul Then
                    ts(ind).iIndex = -1
                    calcul_champ((ind))
                Else
                    ts(ind).iIndex = 0
                End If
                KeyCode = 0

            Case System.Windows.Forms.Keys.Return
                ' saisie in NexT
                Call SendKeys.Send("{tab}")
                KeyCode = 0

            Case System.Windows.Forms.Keys.Back
                ' Backspace clears the field only when a list item was chosen (iIndex > 0).
                If ts(ind).iIndex > 0 Then
                    ts(ind).iIndex = 0
                    ts(ind).Texte = ""
                End If

            Case Else
                ' KeyDown fires before the key reaches the text box, so Texte gets the text as it
                ' stood before this key. With a selection only the text after it is kept: for
                ' "abcdef", SelectionStart 1 and SelectionLength 2, Mid from 4 gives "def".
                If saisie(Index).SelectionLength = 0 Then
                    ts(ind).Texte = saisie(Index).Text
                Else
                    ts(ind).Texte = Mid(saisie(Index).Text, saisie(Index).SelectionStart + saisie(Index).SelectionLength + 1)
                End If
                ts(ind).iIndex = 0
                ' Any other key drops the list choice, and a colour code of "9" falls back to "0".
                If CStr(ts(ind).couleur) = "9" Then ts(ind).couleur = "0"
        End Select

        init_saisie(Index)
        ts(ind).modif = True
    End Sub

    Private Sub saisie_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles saisie.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = saisie.GetIndex(eventSender)


        ' Every character is blocked while n_data is below num_sep_demo; otherwise filtering
        ' depends on the ts Type.
        If n_data < num_sep_demo Then
            KeyAscii = 0
        Else
            Select Case ts(calcul_index(Index)).Type
                ' num: caractere numerique
                Case 2
                    num_keypress(saisie(Index), KeyAscii, Nothing)
                    ' saisie date , touche "j"
                Case 3
                    ' "j" or "J" fills in sDateJour and is swallowed; other keys are limited to
                    ' digits, "/" and backspace (8).
                    If KeyAscii = Asc("j") Or KeyAscii = Asc("J") Then
                        saisie(Index).Text = sDateJour
                        KeyAscii = 0
                    End If
                    If Not (KeyAscii >= Asc("0") And KeyAscii <= Asc("9") Or KeyAscii = Asc("/") Or KeyAscii = 8) Then
                        KeyAscii = 0
                    End If
            End Select
            ' A field whose back colour converts to &HC0C0C0 takes no characters, whatever its
            ' type.
            If System.Drawing.ColorTranslator.ToOle(saisie(Index).BackColor) = &HC0C0C0 Then KeyAscii = 0
        End If


        ' A zeroed KeyAscii becomes Chr(0) and is marked Handled, so the control never receives
        ' it.
        eventArgs.KeyChar = Chr(KeyAscii)
        If (KeyAscii = 0) Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub saisie_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles saisie.Leave
        Dim Index As Short = saisie.GetIndex(eventSender)

        Dim n As Short
        Dim ind As Short
        Dim res As Object

        ind = calcul_index(Index)

        ' Only date fields (Type 3) are checked and redrawn here; any field then triggers
        ' calcul_ecran when its flag is 1.
        Select Case ts(ind).Type
            ' date
            Case 3
verif_date:
                ' Empty text and cleared computed fields (iIndex -1) are skipped. Both CDate and
                ' DateValue must parse the text under the current culture, or control jumps to
                ' erreur_date; a valid date is rewritten as two-digit day, month and year.
                If Not (ts(ind).Texte = "" Or ts(ind).iIndex = -1) Then
                    On Error GoTo erreur_date
                    res = CDate(ts(ind).Texte)
                    res = DateValue(ts(ind).Texte)
                    On Error GoTo 0

                    ts(ind).Texte = VB6.Format(res, "dd/mm/yy")
                End If

                init_saisie(Index)
        End Select

        If (ts(ind).flag = 1) Then calcul_ecran()
        Exit Sub

' On a bad date the text is replaced by memdate, focus returns to the field, and Resume runs the
' check again on that restored value.
erreur_date:
        n = MsgBox("erreur dans la date", MsgBoxStyle.Critical)
        ts(ind).Texte = memdate
        saisie(Index).Focus()
        Resume verif_date

    End Sub

    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        ' Help-box keys are handled by the shared commun_aide_keydown; losing focus only hides the
        ' box.
        commun_aide_keydown(KeyCode)
    End Sub

    Private Sub t_aide_LostFocus()
        t_aide.Visible = False
    End Sub

    Public Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click

        ' NumFrmRetour is the value factivate got from FrmMdi.maj_frm.
        appel_frm_menu(NumFrmRetour, False)

    End Sub

    Private Sub tete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tete.Click

        Dim Index As Short = tete.GetIndex(eventSender)



        Dim i As Short

        ' The three tete controls form a cycle: all are hidden, then the next one is shown, with 2
        ' wrapping to 0, so clicking tete(1) shows tete(2).
        For i = 0 To 2
            tete(i).Visible = False
        Next i
        If Index = 2 Then
            tete(0).Visible = True
        Else
            tete(Index + 1).Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Seeks variable n in db_var's var_data table through the num_var index; no match gives 0,
    ''' otherwise the valeur field. The recordset is opened and closed on every call.
    ''' </summary>
    Private Function lec_var_ext_data(ByRef n As Integer) As Integer
        Dim retour As Integer
        Dim res As Recordset = Nothing

        OuvertureTable(db_var, res, "var_data", 0, False, "")
        IndexEnr(res, "num_var")
        SeekEnr(res, "=", n, Nothing, Nothing, Nothing, Nothing)
        If NoMatch(res) Then
            retour = 0
        Else
            retour = res.Fields("valeur").Value
        End If

        res.Close()
        res = Nothing
        Return retour
    End Function

    Private Function val_item(ByRef t As String) As Object
        Dim num As Short
        Dim v As Double
        v = 0
        ' init à 0 des var ms-access qui reçoive des strings de résultat
        num = num_item(t)
        Select Case num
                ' expression (numerique type n, date type d)
            Case -1
                v = Val(t)
                ' date du jour
            Case -2
                v = CDate(sDateJour).ToOADate()
                ' saisie dossier
            Case 1 To nb_var_total

                ' Field numbers are 1-based while ts is 0-based, so num 3 reads ts(2). Only
                ' numeric (2) and date (3) fields give a value; other types leave 0.
                Select Case ts(num - 1).Type
                    Case 2
                        v = Val(ts(num - 1).Texte)
                    Case 3
                        If ts(num - 1).Texte = "" Then
                            v = 0
                        Else
                            ' Dates become OLE Automation day numbers so they can be compared and
                            ' subtracted as Doubles.
                            v = CDate(ts(num - 1).Texte).ToOADate()
                        End If
                End Select
                'variable externe de DataBase
            Case Else
                v = lec_var_ext_data(num)
        End Select
        Return v

    End Function

    Public Sub enregistre_Click()
        ' Lets code trigger the save without an event, passing the button as sender.
        Call enregistre_Click1(enregistre, New System.EventArgs())
    End Sub

    Public Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
        commun_enregistre_click(Me, Nothing, Nothing)
    End Sub

    Public Sub frmmaquette_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' FinFormUnload runs after FormClosing has already closed the tables.
        FinFormUnload(Me)
    End Sub

    Public Sub factivate()
        Dim init_data, init_feuillet, mem_n_data As Integer
        Dim ind_item As Integer

        Me.WindowState = FormWindowState.Maximized
        Call DebutFormActivate(Me)
        ' Opened as screen 105 (Création des protocoles), the screen makes the protocol templates.
        flg_creation_maquette = (Val(Tag) = 105)

        ' These five recordsets stay open for the form's life and are closed in FormClosing.
        OuvertureTable(db_com, maquette, "maquette_base", 0, False, "")
        OuvertureTable(db_com, para_base, "para_base", 0, False, "")
        OuvertureTable(db_com, bio_base, "bio_base", 0, False, "")
        OuvertureTable(db_com, var_base, "var_base", 0, False, "")
        OuvertureTable(db_com, image_base, "image_base", 0, False, "")

        If flg_creation_maquette = True Then
            _x_2.Text = "Choix du protocole"
            courbe.Visible = False
            duplic_feuillet.Visible = False
            ajoute_feuillet.Visible = False
            efface_feuillet.Visible = False
            synthese.Visible = False
            feuillet_debut.Visible = False
            feuillet_suivant.Visible = False
            feuillet_precedent.Visible = False
            feuillet_suivant.Visible = False
            feuillet_fin.Visible = False
            administration.Visible = False

            cfeuillet.Visible = False
            cfeuillet.Visible = False
            nb_feuillets.Visible = False
            label_nb_feuillets.Visible = False

            ' num_sep_demo, the threshold below which the key handlers refuse input, comes from
            ' the maquette table in creation mode and from Dossier otherwise.
            num_sep_demo = maquette.Properties("sep_demo").Value
        Else
            courbe.Visible = True
            duplic_feuillet.Visible = True
            ajoute_feuillet.Visible = True
            efface_feuillet.Visible = True
            synthese.Visible = True
            administration.Visible = True

            cfeuillet.Visible = True
            cfeuillet.Visible = True
            nb_feuillets.Visible = True
            label_nb_feuillets.Visible = True

            num_sep_demo = Dossier.Properties("sep_demo").Value

        End If

        ' The current record and sheet are saved before n_data and n_feuillet are set to -2 while
        ' the combos fill and to -1 while the mode is chosen; an empty tampon(0) reopens the saved
        ' values.
        init_data = n_data
        init_feuillet = n_feuillet
        mem_n_data = n_data

        n_data = -2
        n_feuillet = -2
        n_data = -2

        ' On a new session, or always in creation mode, an empty tampon(0) becomes "init", so the
        ' form starts at record 1, sheet 1.
        If mem_session <> session Or flg_creation_maquette = True Then
            mem_session = session
            If CStr(tampon(0)) = "" Then tampon(0) = "init"
        End If

        If flg_creation_maquette = True Then
            init_combo("maquette")
        Else
            init_combo("dossier")
        End If

        ' choix des traitements lui meme
        n_data = -1
        n_feuillet = -1
        n_data = -1

        ' tampon(0) selects the mode. "modif" and "edit" take the record and sheet from tampon(1)
        ' and tampon(2), which must be numeric for CInt.
        ' tampon(0) may still hold another screen's number or flag: it is read as text.
        Select Case CStr(tampon(0))
            ' mode init initialisation complete
            ' sauf init en mode demo ou la maquette est déja lancée
            Case ""
                ModeForm = 1
            Case "init"
                init_data = 1
                init_feuillet = 1
                mem_n_data = 1
                n_page = 0
                ModeForm = 1
            Case "modif"
                init_data = CInt(tampon(1))
                init_feuillet = CInt(tampon(2))
                mem_n_data = CInt(tampon(1))
                n_page = 0

                ModeForm = 2
            Case "edit"
                init_data = CInt(tampon(1))
                init_feuillet = CInt(tampon(2))
                mem_n_data = CInt(tampon(1))
                n_page = 0

                ModeForm = 3
            Case Else
                ModeForm = 1
        End Select

        ' The log line records the form's return number, visibility, position and size.
        NumFrmRetour = FrmMdi.maj_frm(Me, -1, CStr(FrmMdi.menu_medical_maquette.Enabled), True)
        AjouteJournal("factivate " & Name & " (" & CStr(NumFrmRetour) & ") " & CStr(Visible) & " " & CStr(TopMost) _
                       & " " & CStr(Left) & " " & CStr(Top) & " " & CStr(Height) & " " & CStr(Width), True)

        ' recherche la derniere maquette
        If flg_creation_maquette = True Then

            IndexEnr(maquette, "num")
            maquette.MoveLast()
            ' With the recordset ordered by the num index, MoveLast yields the highest template
            ' number.
            num_dernier_maquette = maquette.Fields("num").Value

            ' pour creation maquette , pas de patient
            n_data = -1
            ' SelItemNew gives the combo position of the wanted record or -1; the selection
            ' handler runs while n_data is -1, then n_data takes the item's data, or 0 when
            ' nothing matched.
            ind_item = SelItemNew(mem_n_data, cnom, 0)
            CNom_SelectionChangeCommitted(cnom, New System.EventArgs())
            If ind_item > -1 Then
                n_data = VB6.GetItemData(cnom, ind_item)
            Else
                n_data = 0
            End If
        Else
            n_data = -1
            ind_item = SelItemNew(init_data, cnom, 0)
            CNom_SelectionChangeCommitted(cnom, New System.EventArgs())
            If ind_item > -1 Then
                n_data = VB6.GetItemData(cnom, ind_item)
            Else
                n_data = 0
            End If

            n_feuillet = -1

            ' The sheet is chosen the same way in cfeuillet, without firing its selection handler;
            ' 0 means no sheet was found.
            ind_item = SelItemNew(init_feuillet, cfeuillet, 0)
            If ind_item > -1 Then
                n_feuillet = VB6.GetItemData(cfeuillet, ind_item)
            Else
                n_feuillet = 0
            End If

        End If


        ' The refresh runs only once n_data and n_feuillet hold their final values: sheet
        ' variables, then entry fields, then buttons.
        Call FinFormActivate(Me, True)
        cnom.Focus()

        maj_variables_feuillet()
        maj_saisie(Nothing)
        maj_bouton()

    End Sub

    Private Sub frmmaquette_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Any exception ends the closing sequence silently and the form still closes.
        Try
            maquette.Close()
            maquette = Nothing
            para_base.Close()
            para_base = Nothing
            bio_base.Close()
            bio_base = Nothing
            var_base.Close()
            var_base = Nothing
            image_base.Close()
            image_base = Nothing
        Catch ex As Exception
            ' rien
        End Try
    End Sub
End Class
