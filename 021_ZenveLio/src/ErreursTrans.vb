' Shows the processing errors returned by interface_entree_Transmission.charger_liste_erreurs,
' filtered by a date range, cFSE, cLot and the CKNCORN box, and lets the user print them, view
' detail, open the ErreurCorrection dialog or mark every listed error as handled. Filter edits
' never reload directly: they set bSelectChange to -1, and Timer1 polls that flag to call
' LoadErreur and PositionnerBoutons(0). Window geometry and column widths are read from tcecini on
' Load and written back on FormClosed, while colours come from fisisoinini. The hidden column 7
' carries the identifier passed to the detail, selection and correction calls.
Imports Teleservices

Namespace ZenveLio
Partial Public Class ErreursTrans

    ''' <summary>
    ''' Reload flag read only by Timer1_Tick: -1 means a filter changed and a reload is pending, 0
    ''' means the grid matches the filters; LoadErreur resets it to 0.
    ''' </summary>
    Dim bSelectChange As Int16
    ''' <summary>
    ''' Passed as the last filter to charger_liste_erreurs; it is public so other code can set it,
    ''' and any key typed in cLot sets it back to False.
    ''' </summary>
    Public NoLotInterneUniquement As Boolean

    ''' <summary>
    ''' Gives other code, such as the dialog handed this form, access to the error grid.
    ''' </summary>
    Function getListeErreur() As Fisigrille.Fisigrille
        getListeErreur = Listeerreur
    End Function

    Private Sub cDate_Change()
        bSelectChange = -1
    End Sub
    Private Sub bARL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bARL.Click
        ' Sends the hidden identifier of the first selected row to the detail view; it depends on
        ' PositionnerBoutons enabling bARL only after a row was accepted by selectionnerErreur.
        Call interface_entree_Transmission.visualiserDetail_Erreur(Listeerreur.Rows(Listeerreur.SelectedRows(0).Index).Cells(7).Value)
    End Sub
    Private Sub bCorrection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bCorrection.Click
        ' Any failure while building or showing the dialog is ignored and the handler simply ends.
        On Error Resume Next
        Dim erreurencours As New ErreurCorrection
        ' The dialog gets a reference to this form before it is shown modally.
        erreurencours.erreurstrans = Me
        erreurencours.ShowDialog()
        ' ShowDialog does not dispose the form when it closes, so it is released here.
        erreurencours.Dispose()
        erreurencours = Nothing
    End Sub
    Private Sub bimprimer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bimprimer.Click
        Dim tabtitre As String() = {
                "Liste erreurs de traitement"
        }
        ' Prints the grid under a single title line, exporting by selected rows.
        Call Me.Listeerreur.imprimergrille(tabtitre, 60, 45, "Arial", 10, Fisigrille.Fisigrille.typeselectionexport.selectionneLigne, Nothing)
    End Sub
    Private Sub cDateErr_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cDateErr.TextChanged
        bSelectChange = -1
        ' The text is replaced by whatever trtdatechange returns for the control before it is
        ' checked as a date.
        cDateErr.Text = trtdatechange(cDateErr)
        ' A valid date is drawn in the system window-text colour, anything else in red (&HFF& is
        ' pure red in OLE BGR order), so a partial date stays visibly invalid.
        If IsDate(cDateErr.Text) Then
            cDateErr.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000008)
        Else
            cDateErr.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
        End If
    End Sub
    Private Sub cDateErr_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cDateErr.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' KeyDown fires before KeyPress, so the shared moinsnumerique flag tells the following
        ' KeyPress whether the keypad minus key was pressed.
        If KeyCode = System.Windows.Forms.Keys.Subtract Then
            moinsnumerique = True
        Else
            moinsnumerique = False
        End If
    End Sub
    Private Sub cDateErr_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cDateErr.KeyPress
        ' The key is converted first, then the field text is recomputed by trtpmdate from the
        ' control and that key.
        conv_keyascii(eventArgs)
        eventSender.text = trtpmdate(eventSender, eventArgs)

    End Sub
    Private Sub cdatefinErr_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cdatefinErr.TextChanged
        ' Same handling as cDateErr: mark a reload pending, normalise the text, then colour it by
        ' date validity.
        bSelectChange = -1
        cdatefinErr.Text = trtdatechange(cdatefinErr)
        If IsDate(cdatefinErr.Text) Then
            cdatefinErr.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000008)
        Else
            cdatefinErr.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
        End If
    End Sub
    Private Sub cdatefinErr_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cdatefinErr.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Records the keypad minus for the following KeyPress, as for cDateErr.
        If KeyCode = System.Windows.Forms.Keys.Subtract Then
            moinsnumerique = True
        Else
            moinsnumerique = False
        End If
    End Sub
    Private Sub cdatefinErr_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cdatefinErr.KeyPress
        conv_keyascii(eventArgs)
        ' Same key conversion and date rebuild as cDateErr.
        eventSender.text = trtpmdate(eventSender, eventArgs)
    End Sub
    Private Sub cFSE_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cFSE.TextChanged
        bSelectChange = -1
    End Sub
    Private Sub ckNCOR_Click(ByRef Value As Short)

    End Sub
    Private Sub CKNCORN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CKNCORN.CheckStateChanged
        ' Marking all errors as handled is only offered while the uncorrected filter is on;
        ' LoadErreur further disables it when the list comes back empty.
        If Me.CKNCORN.CheckState = System.Windows.Forms.CheckState.Checked Then
            Command1.Enabled = True
        Else
            Command1.Enabled = False
        End If
        bSelectChange = -1
    End Sub
    Private Sub cLot_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cLot.TextChanged
        bSelectChange = -1
    End Sub
    Private Sub cLot_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cLot.KeyPress
        ' The character is turned into its code and back, and only a code of 0 swallows the key.
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(eventArgs.KeyChar)
        ' A lot typed by hand is always sent to charger_liste_erreurs with this flag False.
        NoLotInterneUniquement = False
        eventArgs.KeyChar = Microsoft.VisualBasic.Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' DefaultButton2 makes No the default answer, so pressing Enter does not confirm the bulk
        ' change.
        If (MsgBox("Etes-vous sûr de vouloir considérer toutes les erreurs affichées comme étant traitées ?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question, "TransCAM") = MsgBoxResult.Yes) Then
            Call interface_entree_Transmission.considererErreursCommeTraitees()
        End If
        ' The list is refreshed on the next tick whether or not the user confirmed.
        bSelectChange = -1
    End Sub
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub
    Private Sub Command3_Click()

    End Sub
    Private Sub ErreursTrans_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.GotFocus
        ' Focus on this form sets both shared flags to 0; LostFocus puts them back to -1.
        oklirevitale = 0
        oklirecps = 0
    End Sub
    Private Sub ErreursTrans_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim couleurp As Int16
        Dim buffer As String
        Dim couleur As String
        ' GetPrivateProfileString writes into this pre-sized buffer and returns the number of
        ' characters copied, which Left then keeps; a missing key gives "0", length 1, and so
        ' colour 0.
        buffer = Space(255)
        couleur = "specia" & wspecia
        couleurp = GetPrivateProfileString(couleur, "couleurpl", "0", buffer, 250, fisisoinini)
        Me.BackColor = System.Drawing.ColorTranslator.FromOle(Microsoft.VisualBasic.Left(buffer, couleurp))

        couleur = "erreurstrans"
        ' A saved width is used only below 90% of the working area; on a 1920-pixel-wide area the
        ' limit is 1728, so a saved 2000 falls back to 628.
        If GetPrivateProfileint(couleur, "widthn", 628, tcecini) < (My.Computer.Screen.WorkingArea.Width * 9 / 10) Then
            couleur = "erreurstrans"
            Me.Width = GetPrivateProfileint(couleur, "widthn", 628, tcecini)
        Else
            Me.Width = 628
        End If

        couleur = "erreurstrans"
        If GetPrivateProfileint(couleur, "heightn", 397, tcecini) < (My.Computer.Screen.WorkingArea.Height * 9 / 10) Then
            couleur = "erreurstrans"
            Me.Height = GetPrivateProfileint(couleur, "heightn", 397, tcecini)
        Else
            Me.Height = 397
        End If

        couleur = "erreurstrans"
        ' Top is checked against 90% of the height and Left against 90% of the width, falling back
        ' to 0, which keeps the form from opening mostly off screen.
        If GetPrivateProfileint(couleur, "topn", 0, tcecini) < (My.Computer.Screen.WorkingArea.Height * 9 / 10) Then
            couleur = "erreurstrans"
            Me.Top = GetPrivateProfileint(couleur, "topn", 0, tcecini)
        Else
            Me.Top = 0
        End If

        couleur = "erreurstrans"
        If GetPrivateProfileint(couleur, "leftn", 0, tcecini) < (My.Computer.Screen.WorkingArea.Width * 9 / 10) Then
            couleur = "erreurstrans"
            Me.Left = GetPrivateProfileint(couleur, "leftn", 0, tcecini)
        Else
            Me.Left = 0
        End If

        couleur = "specia" & wspecia
        couleurp = GetPrivateProfileString(couleur, "couleurpg", "0", buffer, 250, fisisoinini)
        Me.Listeerreur.BackColor = System.Drawing.ColorTranslator.FromOle(Microsoft.VisualBasic.Left(buffer, couleurp))

        ' Polling period of the reload timer in milliseconds, 1000 unless set in tcecini.
        Timer1.Interval = GetPrivateProfileint("erreurstrans", "timer", 1000, tcecini)

        ' Setting the end date raises its TextChanged handler; LoadErreur below clears the flag
        ' that handler sets.
        cdatefinErr.Text = Format(Now, "dd/MM/yyyy")
        Call InitSelection()
        ' The columns must exist before LoadErreur fills cells 0 to 7.
        Call InitGrid()
        bSelectChange = -1
        Call LoadErreur()
        ' With 0 the buttons start disabled until the user clicks a row.
        Call PositionnerBoutons(0)
        ' The timer starts last, so it only reloads once a filter has changed after the initial
        ' load.
        Timer1.Enabled = True
    End Sub
    Private Sub ErreursTrans_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.LostFocus
        oklirevitale = -1
        oklirecps = -1
    End Sub
    Private Sub ErreursTrans_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

    End Sub
    Private Sub ErreursTrans_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim eExec As Integer

        Dim svaleur As String
        Dim scouleur As String
        Dim sclef As String

        ' Geometry is saved only in the Normal state, so maximised or minimised sizes are never
        ' stored.
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            svaleur = Trim(Str(Me.Width))
            scouleur = "erreurstrans"
            sclef = "widthn"
            eExec = WritePrivateProfileString(scouleur, sclef, svaleur, tcecini)

            svaleur = Trim(Str(Me.Height))
            ' Section and key variables swap roles here, but so does the argument order, so every
            ' write still goes to section erreurstrans under the intended key.
            sclef = "erreurstrans"
            scouleur = "heightn"
            eExec = WritePrivateProfileString(sclef, scouleur, svaleur, tcecini)

            svaleur = Trim(Str(Me.Top))
            scouleur = "erreurstrans"
            sclef = "topn"
            eExec = WritePrivateProfileString(scouleur, sclef, svaleur, tcecini)

            svaleur = Trim(Str(Me.Left))
            sclef = "erreurstrans"
            scouleur = "leftn"
            eExec = WritePrivateProfileString(sclef, scouleur, svaleur, tcecini)
        End If
        ' Column widths are saved in pixels under the colNwidthn keys that InitGrid reads first.
        If Listeerreur.Columns.Count <> 0 Then
            svaleur = Trim(Str(Listeerreur.Columns(0).Width))
            scouleur = "erreurstrans"
            sclef = "col1widthn"
            eExec = WritePrivateProfileString(scouleur, sclef, svaleur, tcecini)

            svaleur = Trim(Str(Listeerreur.Columns(1).Width))
            sclef = "erreurstrans"
            scouleur = "col2widthn"
            eExec = WritePrivateProfileString(sclef, scouleur, svaleur, tcecini)

            svaleur = Trim(Str(Listeerreur.Columns(2).Width))
            scouleur = "erreurstrans"
            sclef = "col3widthn"
            eExec = WritePrivateProfileString(scouleur, sclef, svaleur, tcecini)

            svaleur = Trim(Str(Listeerreur.Columns(3).Width))
            sclef = "erreurstrans"
            scouleur = "col4widthn"
            eExec = WritePrivateProfileString(sclef, scouleur, svaleur, tcecini)

            svaleur = Trim(Str(Listeerreur.Columns(4).Width))
            scouleur = "erreurstrans"
            sclef = "col5widthn"
            eExec = WritePrivateProfileString(scouleur, sclef, svaleur, tcecini)

            svaleur = Trim(Str(Listeerreur.Columns(5).Width))
            sclef = "erreurstrans"
            scouleur = "col6widthn"
            eExec = WritePrivateProfileString(sclef, scouleur, svaleur, tcecini)


            svaleur = Trim(Str(Listeerreur.Columns(6).Width))
            scouleur = "erreurstrans"
            sclef = "col7widthn"
            eExec = WritePrivateProfileString(scouleur, sclef, svaleur, tcecini)
        End If

        ' Errors from releasing the list on the interface side are ignored.
        On Error Resume Next
        Call interface_entree_Transmission.fermer_liste_erreurs()

    End Sub

    Public Sub InitGrid()
        ' A failing step is skipped and the rest of the setup continues.
        On Error Resume Next
        Listeerreur.Columns.Clear()
        Listeerreur.Columns.Add("Column0", "N°Lot[Fact]")
        Listeerreur.Columns.Add("Column1", "Date erreur")
        Listeerreur.Columns.Add("Column2", "Erreur")
        Listeerreur.Columns.Add("Column3", "Corrigée")
        Listeerreur.Columns.Add("Column4", "Date correction")
        Listeerreur.Columns.Add("Column5", "Remarques")
        Listeerreur.Columns.Add("Column6", "Signalée le")
        Listeerreur.Columns.Add("Column7", "ident")
        ' The pixel width comes from col1widthn; if absent, the older col1width value is divided
        ' by 15, so the default 825 gives 55.
        Listeerreur.Columns.Item(0).Width = (GetPrivateProfileint("erreurstrans", "col1widthn", GetPrivateProfileint("erreurstrans", "col1width", 825, tcecini) / 15, tcecini))
        Listeerreur.Columns.Item(1).Width = (GetPrivateProfileint("erreurstrans", "col2widthn", GetPrivateProfileint("erreurstrans", "col2width", 885, tcecini) / 15, tcecini))
        Listeerreur.Columns.Item(2).Width = (GetPrivateProfileint("erreurstrans", "col3widthn", GetPrivateProfileint("erreurstrans", "col3width", 1905, tcecini) / 15, tcecini))
        Listeerreur.Columns.Item(3).Width = (GetPrivateProfileint("erreurstrans", "col4widthn", GetPrivateProfileint("erreurstrans", "col4width", 675, tcecini) / 15, tcecini))
        Listeerreur.Columns.Item(4).Width = (GetPrivateProfileint("erreurstrans", "col5widthn", GetPrivateProfileint("erreurstrans", "col5width", 885, tcecini) / 15, tcecini))
        Listeerreur.Columns.Item(5).Width = (GetPrivateProfileint("erreurstrans", "col6widthn", GetPrivateProfileint("erreurstrans", "col6width", 3645, tcecini) / 15, tcecini))
        Listeerreur.Columns.Item(6).Width = (GetPrivateProfileint("erreurstrans", "col7widthn", GetPrivateProfileint("erreurstrans", "col7width", 885, tcecini) / 15, tcecini))
        ' Column 7 holds the error identifier used by the detail, selection and correction calls
        ' and is kept hidden.
        Listeerreur.Columns.Item(7).Width = 5
        Listeerreur.Columns.Item(7).Visible = False
    End Sub

    Public Sub InitSelection()

    End Sub

    Public Sub LoadErreur()
        Dim j As Integer
        Dim tabvalCategorie As List(Of ZenveLio.interface_entree_Transmission.erreursFseStr)
        Listeerreur.Rows.Clear()

        ' All filters are passed as raw control text; the date fields are not checked here.
        tabvalCategorie = interface_entree_Transmission.charger_liste_erreurs(CKNCORN.Checked, cDateErr.Text, cdatefinErr.Text, cFSE.Text, cLot.Text, NoLotInterneUniquement)

        ' Command1 is enabled only when rows came back and the uncorrected filter is on.
        If tabvalCategorie.Count = 0 Or (Not CKNCORN.Checked) Then
            Command1.Enabled = False
        Else
            Command1.Enabled = True
        End If
        ' Rows are added in order after the clear, so Rows(j) matches tabvalCategorie(j).
        For j = 0 To tabvalCategorie.Count - 1
            Listeerreur.Rows.Add()
            Listeerreur.Rows(j).Cells(0).Value = tabvalCategorie(j).libelleType
            Listeerreur.Rows(j).Cells(1).Value = tabvalCategorie(j).dateErreur
            Listeerreur.Rows(j).Cells(2).Value = tabvalCategorie(j).libelle
            If tabvalCategorie(j).corrigee Then
                Listeerreur.Rows(j).Cells(3).Value = "Oui"
            Else
                Listeerreur.Rows(j).Cells(3).Value = "Non"
            End If
            Listeerreur.Rows(j).Cells(4).Value = tabvalCategorie(j).dateCorrection
            Listeerreur.Rows(j).Cells(5).Value = tabvalCategorie(j).remarques
            Listeerreur.Rows(j).Cells(6).Value = tabvalCategorie(j).dateSignature
            Listeerreur.Rows(j).Cells(7).Value = tabvalCategorie(j).identifiant
        Next j
        If tabvalCategorie.Count = 0 Then
            Text = "Aucune erreur de traitement"
        Else
            ' The first row is selected, but callers then run PositionnerBoutons(0), so the
            ' buttons stay off until a click.
            Listeerreur.Rows(0).Selected = True
            Text = "Erreurs de traitement [" + CStr(tabvalCategorie.Count) + " erreur(s)]"
        End If
        ' The grid now matches the filters, so the timer has nothing pending.
        bSelectChange = 0
    End Sub
    ''' <summary>
    ''' Enables both buttons, then keeps them enabled only if a nonzero argument is passed and
    ''' selectionnerErreur accepts the selected row's identifier; a 0 argument, a False result or
    ''' any error (such as no selected row) reaches L1 and disables both. The ByRef argument is only
    ''' read.
    ''' </summary>
    Public Sub PositionnerBoutons(ByRef bClickOnListe As Int16)
        On Error GoTo L1
        bARL.Enabled = True
        bCorrection.Enabled = True
        Dim erreurcourante As Int16
        If (bClickOnListe) Then
            erreurcourante = Listeerreur.SelectedRows(0).Index
            If interface_entree_Transmission.selectionnerErreur(Listeerreur.Rows(erreurcourante).Cells(7).Value) = True Then
                Exit Sub
            End If
        End If
L1:
        bARL.Enabled = False
        bCorrection.Enabled = False
    End Sub
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        ' Reloads only when a filter change is pending, showing a wait cursor during the reload.
        If bSelectChange <> 0 Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            LoadErreur()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ' Reloading replaces the rows, so the buttons are disabled until the user picks a row
            ' again.
            Call PositionnerBoutons(0)
            bSelectChange = 0
        End If
    End Sub
    Private Sub listeerreur_RowColChange(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub Listeerreur_CellMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles Listeerreur.CellMouseClick
        ' Every cell click re-runs the row check, so the buttons follow the current selection.
        Call PositionnerBoutons(-1)
    End Sub
    Private Sub CKNCORN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CKNCORN.CheckedChanged

    End Sub

    Private Sub Listeerreur_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Listeerreur.CellMouseDoubleClick
        ' A double click on the header row (index -1) is ignored.
        If e.RowIndex = -1 Then Exit Sub
        Call PositionnerBoutons(-1)
        ' Opens the correction dialog only when PositionnerBoutons accepted the row, matching what
        ' the bCorrection button allows.
        If Me.bCorrection.Enabled Then
            Dim erreurencours As New ErreurCorrection
            erreurencours.erreurstrans = Me
            erreurencours.ShowDialog()
            erreurencours.Dispose()
            erreurencours = Nothing
        End If
    End Sub

    Private Sub Listeerreur_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Listeerreur.CellContentClick

    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click

    End Sub
End Class
End Namespace
