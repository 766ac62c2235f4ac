' Event handlers and list loaders for the frmiris form: they filter key presses, check date
' fields, copy text boxes into shared structures, pick tab pages and fill combo boxes. Many
' KeyPress handlers turn the typed character into a code and pass it to a shared filter. They
' write the code back to the event and swallow the key when it comes back as zero. Date boxes save
' their text in Tag on Enter, and on Leave they put it back when date_cntl returns 0. TextChanged
' handlers copy text into parametresComplementaire.parametres or facfse.ident on every change, so
' those structures track the boxes live. Most init_ routines fill a combo with display text paired
' with a numeric ItemData.
Option Compare Text
Option Strict Off
Option Explicit On

Imports CTRLALTYSE.Dmi_primitive
Imports CTRLALTYSE.DMI
Imports CTRLALTYSE.QHDMI
Imports CTRLALTYSE.DMO
Imports CTRLALTYSE.PARIS
Imports CTRLALTYSE.ordo_quatrieme_dimension
Imports Teleservices.cartevitale_function
Imports Teleservices.Ged_function
Imports Teleservices.CFILS_M_SIMPLE
Imports CTRLALTYSE.basedemo
Imports Teleservices.Vitale_function
Imports Teleservices.Vitale_Serveur_Droits
Imports Teltarex.ssv_ecrans
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Teltarex.Patient_Intra_Table
Imports CTRLALTYSE.segExecuter
Imports Teleservices.Structures_publiques_Vitale
Imports Teleservices.structures_publiques_cartevitale
Imports CTRLALTYSE.ctrl_primitive
Imports ZenveLio.Strfse
Imports CTRLALTYSE.Ordorqet
Imports CTRLALTYSE.DMQ
Imports TLSi_AssertionLibrary2
Imports Teleservices.BaseUtil
Imports Teleservices.StringUtil
Partial Friend Class frmiris
    Inherits System.Windows.Forms.Form

    Private Sub T_origine_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles T_origine.KeyPress
        ' Backspace (code 8) is let through untouched so the user can always shorten the entry,
        ' even at the length limit.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 8 Then
            'back space
        Else
            ' This caps the length of T_origine: once it holds 3 characters,
            ' every key except backspace is refused here.
            If Len(T_origine.Text) >= 3 Then
                KeyAscii = 0
                Call sp_beep()
            End If
            ' Only codes 48 to 57, the characters 0 to 9, pass. A key already refused by the
            ' length check also fails this test, because 0 is below 48, so sp_beep is called a
            ' second time.
            If (KeyAscii < 48) Or (KeyAscii > 57) Then
                KeyAscii = 0
                Call sp_beep()
            End If
        End If

        ' Writing Chr(0) back and then setting Handled stops the TextBox from inserting anything
        ' for a refused key.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Every edit of the rank box calls maj_bouton, so button state follows the current text.
    ''' </summary>
    Private Sub t_rang_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles t_rang.TextChanged
        maj_bouton()
    End Sub
    ''' <summary>
    ''' Same filter as T_origine, but the cap is one character: once t_rang holds a digit, only
    ''' backspace is accepted.
    ''' </summary>
    Private Sub t_rang_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles t_rang.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 8 Then
            'back space
        Else
            If Len(t_rang.Text) >= 1 Then
                KeyAscii = 0
                Call sp_beep()
            End If
            If (KeyAscii < 48) Or (KeyAscii > 57) Then
                KeyAscii = 0
                Call sp_beep()
            End If
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub
    Private Sub camc_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles camc.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' KeyData keeps modifier flags above the key code, so integer division by &H10000 drops
        ' the key and leaves a mask. For Ctrl+A, KeyData is &H20041 and the result is 2; Shift
        ' gives 1, Alt gives 4, and Shift+Ctrl gives 3.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        boite_keydown(KeyCode, Shift, camc)
    End Sub
    Private Sub TCodeServAMO_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TCodeServAMO.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' The code comes back from ctrl_texte_keypress and is written into the event. A zero
        ' result marks the key as handled so the box ignores it.
        Call ctrl_texte_keypress(TCodeServAMO, KeyAscii, 2, "N", 0, 0)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    Private Sub TcompEDI_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TcompEDI.TextChanged
    End Sub

    Private Sub TcompEDI_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TcompEDI.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call ctrl_texte_keypress(TcompEDI, KeyAscii, 19, "A", 0, 0)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub
    Private Sub TcontratSP_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TcontratSP.TextChanged
        ' The shared parameters get the box text on every change, so they hold the current value
        ' with no separate save step.
        parametresComplementaire.parametres.referencePriseEnChargeAmc = TcontratSP.Text

    End Sub
    Private Sub TcontratSP_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TcontratSP.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call ctrl_texte_keypress(TcontratSP, KeyAscii, 16, "A", 0, 0)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub
    Private Sub tdate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tdate.KeyPress
        ' tdate is a control array. GetIndex maps the sending box to its index, so this one
        ' handler serves every date box in the array.
        Dim Index As Short = tdate.GetIndex(eventSender)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call date_keypress(tdate(Index), KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub tdate_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tdate.KeyUp
        Dim Index As Short = tdate.GetIndex(eventSender)
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call date_keyup(tdate(Index))
    End Sub

    Private Sub TdatedebAMO_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TdatedebAMO.Enter
        ' Saving the text on entry gives TdatedebAMO_Leave a value to put back when the new entry
        ' fails the date check.
        TdatedebAMO.Tag = TdatedebAMO.Text
    End Sub

    Private Sub TdatedebAMO_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TdatedebAMO.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call date_keypress(TdatedebAMO, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub TdatedebAMO_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TdatedebAMO.KeyUp
        ' Autorise les raccourcis clavier
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call date_keyup(TdatedebAMO)
    End Sub


    Private Sub TdatedebAMO_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TdatedebAMO.Leave
        ' Contrôle de la date
        If date_cntl(TdatedebAMO, False, True, False, False, True, False, "") = 0 Then
            TdatedebAMO.Focus()
            TdatedebAMO.Text = TdatedebAMO.Tag
            Exit Sub
        End If
    End Sub

    Private Sub TdatedebutAMC_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TdatedebutAMC.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call date_keypress(TdatedebutAMC, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TdatedebutAMC_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TdatedebutAMC.KeyUp
        ' Autorise les raccourcis clavier
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call date_keyup(TdatedebutAMC)
    End Sub

    Private Sub TdatefinAMC_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TdatefinAMC.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call date_keypress(TdatefinAMC, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub TdatefinAMC_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TdatefinAMC.KeyUp
        ' Autorise les raccourcis clavier
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call date_keyup(TdatefinAMC)
    End Sub


    Private Sub TdatefinAMO_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TdatefinAMO.Enter
        TdatefinAMO.Tag = TdatefinAMO.Text
    End Sub

    Private Sub TdatefinAMO_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TdatefinAMO.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call date_keypress(TdatefinAMO, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub TdatefinAMO_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TdatefinAMO.KeyUp
        ' Autorise les raccourcis clavier
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call date_keyup(TdatefinAMO)
    End Sub

    Private Sub TdatefinAMO_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TdatefinAMO.Leave
        ' Contrôle de la date
        If date_cntl(TdatefinAMO, False, True, False, False, True, False, "") = 0 Then
            TdatefinAMO.Focus()
            TdatefinAMO.Text = TdatefinAMO.Tag
            Exit Sub
        End If
    End Sub

    Private Sub TdatedebutAMC_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TdatedebutAMC.Enter
        TdatedebutAMC.Tag = TdatedebutAMC.Text
    End Sub
    Private Sub TdatedebutAMC_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TdatedebutAMC.Leave
        ' Contrôle de la date
        If date_cntl(TdatedebutAMC, False, True, False, False, True, False, "") = 0 Then
            TdatedebutAMC.Focus()
            TdatedebutAMC.Text = TdatedebutAMC.Tag
        End If
        If IsDate(TdatedebutAMC.Text) Then
        End If
    End Sub
    Private Sub TdatefinAMC_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TdatefinAMC.TextChanged
        If IsDate(TdatefinAMC.Text) Then
            ' The end date is compared with sDateJour as dates, not as strings. If the text is not
            ' yet a valid date, the colour is left unchanged.
            If CDate(TdatefinAMC.Text) < CDate(sDateJour) Then
                ' OLE colours are stored in blue-green-red order, so &HFF puts the full value in
                ' the red byte: an end date before sDateJour shows red, and any other date shows
                ' black (&H0).
                TdatefinAMC.ForeColor = ColorTranslator.FromOle(&HFF)
            Else
                TdatefinAMC.ForeColor = ColorTranslator.FromOle(&H0)
            End If
        End If
    End Sub


    Private Sub TdatefinAMC_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TdatefinAMC.Enter
        ' Saving the text on entry lets TdatefinAMC_Leave restore it after a failed date check.
        TdatefinAMC.Tag = TdatefinAMC.Text
    End Sub
    Private Sub TdatefinAMC_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TdatefinAMC.Leave
        ' Contrôle de la date
        If date_cntl(TdatefinAMC, False, True, False, False, True, False, "") = 0 Then
            TdatefinAMC.Focus()
            TdatefinAMC.Text = TdatefinAMC.Tag
        End If
        ' maj_droits_amc runs on every exit, whether or not the check passed. It receives the text
        ' as it stands after any restore.
        maj_droits_amc(TdatefinAMC.Text)
    End Sub

    Private Sub Tdatefincarte_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Tdatefincarte.Leave
        ' Contrôle de la date
        If date_cntl(Tdatefincarte, False, True, False, False, True, False, "") = 0 Then
            Tdatefincarte.Focus()
            Tdatefincarte.Text = Tdatefincarte.Tag
            Exit Sub
        End If
    End Sub

    Private Sub Tdomaine_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Tdomaine.TextChanged
        parametresComplementaire.parametres.domaine = Tdomaine.Text
    End Sub


    Private Sub tdate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tdate.Leave
        Dim Index As Short = tdate.GetIndex(eventSender)
        ' Each tdate box in the array is checked on exit through date_lostfocus, which is given
        ' the box and Nothing for its second and last arguments.
        Call date_lostfocus(tdate(Index), Nothing, True, Nothing)
    End Sub


    Private Sub tdate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tdate.Enter
        Dim Index As Short = tdate.GetIndex(eventSender)
        ' Each box in the array saves its own text in its own Tag, so boxes do not overwrite each
        ' other's saved values.
        tdate(Index).Tag = tdate(Index).Text
    End Sub


    Private Sub TIdassure_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TIdassure.TextChanged
        parametresComplementaire.parametres.noAssureAMC = TIdassure.Text
    End Sub
    Private Sub Tidhote_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Tidhote.TextChanged
        parametresComplementaire.parametres.hote = Tidhote.Text
    End Sub

    Private Sub init_cpieceAMC()
        ' Each item's ItemData equals its position, 0 to 4, so the selected index and the stored
        ' value are the same for this list.
        cpieceAMC.Items.Clear()
        Dim i As Short
        For i = 0 To 4
            Select Case i
                Case 0
                    cpieceAMC.Items.Add(New VB6.ListBoxItem(sPieceAMC_aucune, 0))
                Case 1
                    cpieceAMC.Items.Add(New VB6.ListBoxItem(sPieceAMC_vitale, 1))
                Case 2
                    cpieceAMC.Items.Add(New VB6.ListBoxItem(sPieceAMC_attestation, 2))
                Case 3
                    cpieceAMC.Items.Add(New VB6.ListBoxItem(sPieceAMC_charge_AMC, 3))
                Case 4
                    cpieceAMC.Items.Add(New VB6.ListBoxItem(sPieceAMC_serveur, 4))
            End Select
        Next

    End Sub
    Private Function init_cmutuelle(ByRef rMutuelle As Dao.Recordset, ByRef Combo1 As System.Windows.Forms.ComboBox) As Boolean
        Combo1.Items.Clear()

        Dim rMut As Dao.Recordset
        ' Only mutuelle_data rows for the current patient are read. With no rows the combo stays
        ' empty, because it was cleared above.
        rMut = SqlSelect(db_pat, "mutuelle_data", "where num_patient = " & patient.NumPatient, "", "", "", "", 0, False)
        If rMut.RecordCount > 0 Then
            While Not rMut.EOF
                ' The shown text is "nom - libelle", and the row's num is stored as ItemData so a
                ' choice maps back to its record.
                Combo1.Items.Add(New VB6.ListBoxItem(rMut.Fields("nom").Value + " - " + rMut.Fields("libelle").Value, rMut.Fields("num").Value))
                rMut.MoveNext()
            End While
        End If
        rMut.Close()
    End Function

    Private Sub init_cindicateur(ByRef Combo1 As System.Windows.Forms.ComboBox, ByRef bAMC As Boolean)
        Dim rIndic As Dao.Recordset
        rIndic = Nothing
        Combo1.Items.Clear()
        Dim bamcCcod As Boolean
        ' A blank first entry with ItemData 0 lets the user choose no indicator.
        Combo1.Items.Add(New VB6.ListBoxItem("", 0))
        ' The flag is True when no contract is set in the shared parameters or when the caller
        ' passes bAMC = True; otherwise it is False.
        If ssv_ecrans.parametresComplementaire.parametres.contrat = "" Or bAMC = True Then
            bamcCcod = True
        Else
            bamcCcod = False
        End If
        OuvertureTable(db_com, rIndic, "ssv_indic", 0, False, "")
        ' IndexEnr on "num" sets the reading order of ssv_indic before the scan starts at the
        ' first record.
        IndexEnr(rIndic, "num")
        rIndic.MoveFirst()
        While Not rIndic.EOF
            ' Only indicators whose AMC field matches the flag are listed, so the two cases show
            ' separate sets.
            If rIndic.Fields("AMC").Value = bamcCcod Then
                ' The number is padded to two digits for display: num_indic 5 shows as "05 :
                ' libelle" and is stored as ItemData 5.
                Combo1.Items.Add(New VB6.ListBoxItem(VB6.Format(rIndic.Fields("num_indic").Value, "00") & " : " & rIndic.Fields("libelle").Value, Val(rIndic.Fields("num_indic").Value)))
            End If

            rIndic.MoveNext()
        End While
        rIndic.Close()
    End Sub
    Private Sub TIdHote_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Tidhote.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call ctrl_texte_keypress(Tidhote, KeyAscii, 3, "A", 0, 0)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Tnumadherent_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Tnumadherent.TextChanged
        ' The member number is written to two fields of facfse.ident at once, so both stay equal
        ' to the box.
        facfse.ident.numeroadherentmutuelle = Tnumadherent.Text
        facfse.ident.cc.noadherent = Tnumadherent.Text
    End Sub
    Private Sub Tnumadherent_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Tnumadherent.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call ctrl_texte_keypress(Tnumadherent, KeyAscii, 8, "A", 0, 0)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Troutage_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Troutage.TextChanged
        ' Uppercasing replaces the text, which moves the caret. It is then put back at the end so
        ' typing continues where it left off.
        Troutage.Text = UCase(Troutage.Text)
        Troutage.SelectionStart = Len(Troutage.Text)
        parametresComplementaire.parametres.routage = Troutage.Text
        ' The contract label and box appear only when the routing code is SP; any other value
        ' hides them both.
        If Troutage.Text = "SP" Then
            labcontartSP.Visible = True
            TcontratSP.Visible = True
        Else
            labcontartSP.Visible = False
            TcontratSP.Visible = False
        End If
    End Sub

    Private Sub Troutage_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Troutage.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call ctrl_texte_keypress(Troutage, KeyAscii, 2, "A", 0, 0)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub
    Private Sub tservice_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tservice.TextChanged
    End Sub
    Private Sub select_tab()
        ' For "confidentiel" only page 4 is left in the tabs, as Visible does not hide a tab. Any
        ' other opening puts the five pages back in order if an earlier one took them out.
        ' Comparisons ignore case under Option Compare Text.
        If NomOnglet = "confidentiel" Then
            tabSesam.TabPages.Clear()
            tabSesam.TabPages.Add(_tabSesam_TabPage4)
        Else
            If tabSesam.TabCount < 5 Then
                tabSesam.TabPages.Clear()
                tabSesam.TabPages.AddRange(New TabPage() {_tabSesam_TabPage0, _tabSesam_TabPage1, _tabSesam_TabPage2, _tabSesam_TabPage3, _tabSesam_TabPage4})
            End If
            tabSesam.TabPages(0).Visible = True
            tabSesam.TabPages(1).Visible = True
            tabSesam.TabPages(2).Visible = True
            tabSesam.TabPages(3).Visible = True
            tabSesam.TabPages(4).Visible = False
        End If
        ' Select Case also ignores case here. "amo" and "ald" both open id_tabALDAMO, and an
        ' unknown NomOnglet leaves the current tab selected.
        Select Case NomOnglet
            Case "ssv"
                tabSesam.SelectedIndex = id_tabSSV
            Case "confidentiel"
                tabSesam.SelectedTab = _tabSesam_TabPage4
            Case "carnet"
                tabSesam.SelectedIndex = id_tabref
            Case "amc"
                tabSesam.SelectedIndex = id_tabAMC
            Case "amo"
                tabSesam.SelectedIndex = id_tabALDAMO
            Case "ald"
                tabSesam.SelectedIndex = id_tabALDAMO
        End Select
    End Sub

    Private Sub maj_droits_amc(ByRef sDateFinAMC As String)
        Dim bValue As Boolean
        bValue = False
        If IsDate(sDateFinAMC) Then
        End If
        _droits_amc_0.Checked = bValue
    End Sub
    Private Sub clear_AMC_field()
    End Sub
    Private Sub tservice_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tservice.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call ctrl_texte_keypress(tservice, KeyAscii, 17, "", 0, 0)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub init_caccord(ByRef Combo1 As System.Windows.Forms.ComboBox)
        Combo1.Items.Clear()
        ' The entries are plain strings with no ItemData, so a choice can only be told apart by
        ' its text or index.
        Combo1.Items.Add("")
        Combo1.Items.Add("D - réponse défavorable à accord préalable AMO")

    End Sub
    Private Sub TTypeContrat_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TTypeContrat.TextChanged
        facfse.ident.cc.typecontrat = TTypeContrat.Text
    End Sub
    Private Sub TTypeContrat_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TTypeContrat.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call ctrl_texte_keypress(TTypeContrat, KeyAscii, 2, "", 0, 0)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub TTypeContrat_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TTypeContrat.Leave
    End Sub
    Private Sub init_cnature(ByRef cnature As System.Windows.Forms.ComboBox)
        cnature.Items.Clear()
        ' ItemData does not follow position here: index 0 holds 4, index 1 holds -1, and indexes 2
        ' to 4 hold 0 to 2. A selection must be read through ItemData.
        cnature.Items.Add(New VB6.ListBoxItem(sPieceAMC_vitale, 4))
        cnature.Items.Add(New VB6.ListBoxItem("", -1))
        cnature.Items.Add(New VB6.ListBoxItem("Aucune pièce présentée", 0))
        cnature.Items.Add(New VB6.ListBoxItem("Bulletin de salaire AME etc ...", 1))
        cnature.Items.Add(New VB6.ListBoxItem("Carte SS ou fichier télématique", 2))
    End Sub

    Private Sub init_cMedTraitantReferent(ByRef ComboMed As System.Windows.Forms.ComboBox)
        Dim iInd As Short
        Dim iMedNum As Short
        Dim sNoRad As String
        ' Doctor records are reached by keys in steps of 100: with NbMedecinMax = 3 the keys are
        ' 100, 200 and 300. The combo is not cleared first, so entries are appended to whatever it
        ' already holds.
        For iInd = 100 To NbMedecinMax * 100 Step 100
            SelEnrTb(iInd, tbMedecin, 0, "")
            sNoRad = tbMedecin.Fields("num_radiation").Value
            iMedNum = ExtrNum(sNoRad, 0)
            ' A doctor is listed only if the record is not cancelled and ExtrNum finds a nonzero
            ' number in num_radiation.
            If tbMedecin.Fields("annule").Value = False And iMedNum <> 0 Then
                ComboMed.Items.Add(New VB6.ListBoxItem(affiche_nom_medecin(tbMedecin.Fields("nom").Value, tbMedecin.Fields("prenom").Value, tbMedecin.Fields("situation").Value), tbMedecin.Fields("num").Value))
            End If
        Next iInd
    End Sub
    Private Sub BDelMedTrait_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BDelMedTrait.Click
        'suppression dans la table médecin du cabinet
        efface_traitant()
        'suppression du champ Médecin traitant de la fiche patient
        BVideChamps_Click(BVideChamps, New System.EventArgs())

    End Sub
    Private Sub BEnrMedTRait_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BEnrMedTRait.Click
        enr_detail_traitant()
    End Sub


    Private Sub bMoinsForce_Click()
        Dim StrDateNais As String
        ' DefaultButton2 makes No the default, so pressing Enter at the prompt does not force the
        ' change.
        If MsgBox("Confirmez-vous le forçage du siècle de naissance du Patient au siècle inférieur ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Force Siècle ") = MsgBoxResult.Yes Then
            ' From here on, any failing step is skipped and the next one runs. A date_naiss text
            ' that CDate cannot read does not stop the later saves.
            On Error Resume Next
            StrDateNais = date_naiss.Text
            ' The first six characters, day and month with their separators, are kept, and the
            ' four-digit year drops by exactly 100.
            date_naiss.Text = VB.Left(date_naiss.Text, 6) & (Year(CDate(date_naiss.Text)) - 100)
            maj_enr(False, True)
            frmfpatient.date_nais.Text = cvdatejjmmaaaa(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE))
            frmfpatient.enregistre_Click()
            ' If the year saved on the patient form still ends like the original date, date_naiss
            ' gets its original text back.
            If VB.Right(frmfpatient.date_nais.Text, 4) = VB.Right(StrDateNais, 4) Then
                date_naiss.Text = StrDateNais
            End If
        End If
    End Sub
End Class
