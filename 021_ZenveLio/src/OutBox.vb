' Lists the outgoing batches ("lots") in a grid and lets the user change their send state, delete
' them, retransmit them or start a transmission. Five state checkboxes and the practitioner and
' lot-number boxes form the filter. Changing any of them only sets bSelectChange; Timer1 polls
' that flag and calls LoadLot, then PositionnerBoutons. LoadLot fills the shared recordset
' rsListeLot and adds one grid row per record, in order. Action handlers find their record either
' by the lot number in column 0 (FindFirst) or by the row index (Move), update ENV_ETAT, and then
' reload. Window geometry and column widths are saved in the tcecini profile file.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Teleservices


Namespace ZenveLio
Partial Public Class OutBox

    ''' <summary>
    ''' Dirty flag for the filter. Any value other than 0 makes the next Timer1 tick reload the
    ''' grid. Handlers set it to -1, and LoadLot clears it to 0.
    ''' </summary>
    Dim bSelectChange As Short
    ''' <summary>
    ''' Re-entrancy guard for LoadLot. While it is True, a nested LoadLot call skips reloading the
    ''' grid.
    ''' </summary>
    Dim chargementLots As Boolean = False
    ''' <summary>
    ''' Recordset of the lots currently shown. Grid row i matches record i because LoadLot adds rows
    ''' in record order, so the handlers that use MoveFirst followed by Move(index) depend on that
    ''' order.
    ''' </summary>
    Dim rsListeLot As DAO.Recordset
    ''' <summary>
    ''' Rolling buffer of the last characters typed in the grid, kept at 10 characters by
    ''' Listelot_KeyPress to detect typed commands.
    ''' </summary>
    Dim y As String

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub bDetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bDetail.Click
        ' Reuses the double-click handler, building event arguments for column 0 of the first
        ' selected row. This needs a selected row, because SelectedRows.Item(0) has no guard.
        Listelot_CellDoubleClick(Listelot, New DataGridViewCellEventArgs(0, Listelot.SelectedRows.Item(0).Index))
    End Sub

    Private Sub bDifférer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bDifférer.Click

        ' Any database error jumps to the empty label, so a failure leaves the grid and buttons as
        ' they were.
        On Error GoTo erreur

        If Listelot.SelectedRows.Count = 0 Then Exit Sub
        Dim c As Short = Listelot.SelectedRows.Item(0).Index

        ' Val reads only the leading number of the column 0 text, so "125" & mode & "/7" gives
        ' 125, and Format(..., "0") produces the criterion "env_code = 125".
        rsListeLot.FindFirst("env_code = " & VB.Format(VB.Val(Listelot.Rows.Item(c).Cells.Item(0).Value), "0"))

        ' Only a lot that is waiting to be sent or is deferred is switched to the other state. A
        ' lot in any other state is left unchanged, but the grid still reloads.
        If rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_AENVOYER Then
            rsListeLot.Edit()
            rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_DIFFERE
            rsListeLot.Update(, 0)
            Listelot.Rows.Item(c).Cells.Item(3).Value = "A envoyer"
        ElseIf rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_DIFFERE Then
            rsListeLot.Edit()
            rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_AENVOYER
            rsListeLot.Update(, 0)
            Listelot.Rows.Item(c).Cells.Item(3).Value = "Différé"
        End If

        ' The grid is reloaded straight away rather than through Timer1. Passing 0 to
        ' PositionnerBoutons resets the buttons, because the reload clears the selection.
        bSelectChange = -1
        LoadLot()

        Dim s As Short = 0
        PositionnerBoutons(s)

        Exit Sub

erreur:
    End Sub

    Private Sub bParamètres_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bParamètres.Click

        interface_librairie.afficherParametresTransmission()

    End Sub

    Private Sub bPurge_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bPurge.Click
        ' The argument 3 is passed unchanged to AutoPurge. The reload below then shows whatever
        ' lots remain.
        AutoPurge(3)

        bSelectChange = -1
        LoadLot()
        Dim s As Short = 0
        PositionnerBoutons(s)

    End Sub

    Private Sub bRetFichier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bRetFichier.Click

        On Error GoTo erreur

        ' Every lot that shares this lot's message subject goes back into the send queue, so the
        ' user must confirm first.
        If MsgBox("Voulez-vous vraiment retransmettre le fichier d'envoi contenant ce lot (l'ensemble des lots contenus dans ce fichier seront retransmis) ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Transcam") <> MsgBoxResult.Yes Then Exit Sub

        ' Finds the record by row position rather than by lot number, which relies on rsListeLot
        ' still being in the order LoadLot read it.
        Dim ind As Short = Listelot.SelectedRows.Item(0).Index
        rsListeLot.MoveFirst()
        rsListeLot.Move(ind)
        Dim a As String = rsListeLot.Fields("ENV_RSS_SUJET").Value
        ' Selects every lot with the same ENV_RSS_SUJET. Single quotes are doubled so that a
        ' subject such as O'X becomes 'O''X' in the SQL.
        Dim r As DAO.Recordset = accesbd32.base_envoi.OpenRecordset("SELECT DISTINCTROW ENVOI_LOT.* From ENVOI_LOT WHERE (((ENVOI_LOT.ENV_RSS_SUJET)='" & Replace(a, "'", "''") & "'));", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' Sets each matching lot to ETATLOT_ENVOIEC, which LoadLot then shows as "A envoyer".
        Do While Not r.EOF
            r.Edit()
            r.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ENVOIEC
            r.Update(, 0)
            r.MoveNext()
        Loop

        r.Close()

        bSelectChange = -1
        LoadLot()
        Dim s As Short = 0
        PositionnerBoutons(s)

        Exit Sub

erreur:
    End Sub

    Private Sub bRetransmettre_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bRetransmettre.Click

        On Error GoTo erreur

        ' Only a lot that was sent, or one whose acknowledgement came back refused (ENV_ACCEPTE
        ' False), is put back to ETATLOT_AENVOYER.
        If MsgBox("Voulez-vous vraiment retransmettre ce lot ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Transcam") <> MsgBoxResult.Yes Then Exit Sub

        Dim ind As Short = Listelot.SelectedRows.Item(0).Index
        rsListeLot.MoveFirst()
        rsListeLot.Move(ind)
        If rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ENVOYE Or (rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ARLRECU And Not rsListeLot.Fields("ENV_ACCEPTE").Value) Then
            rsListeLot.Edit()
            rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_AENVOYER
            rsListeLot.Update(, 0)
            ' Only the state cell of this row is updated; there is no reload here, so the other
            ' columns keep their earlier values until the next LoadLot.
            Listelot.Rows.Item(ind).Cells.Item(3).Value = "A envoyer"
        End If

        Exit Sub

erreur:
    End Sub

    Private Sub bSupprimer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bSupprimer.Click

        ' When one lot is selected, supprimerLot receives True and no confirmation is shown here.
        ' When several are selected, it receives False after the user confirms the irreversible
        ' deletion.
        Dim suppressionFSEINTERDIT As Boolean = True
        If Listelot.SelectedRows.Count > 1 Then
            suppressionFSEINTERDIT = False
            If MsgBox("Attention vous aller supprimer " & Listelot.SelectedRows.Count & " lots, cette opération est irréversible" & vbCrLf & "Etes vous sur du vouloir continuer ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' Lot numbers are collected before any deletion, so the list no longer depends on the grid
        ' rows while lots are being removed.
        Dim l As New List(Of Integer)

        Dim i As Integer
        For i = 0 To Listelot.SelectedRows.Count - 1
            Dim Ind As Short = Listelot.SelectedRows.Item(i).Index
            Dim NLot As Integer = Val(Listelot.Rows.Item(Ind).Cells.Item(0).Value)
            l.Add(NLot)
        Next

        Dim j As Integer
        For j = 0 To l.Count - 1
            ' Stops at the first lot that supprimerLot refuses. In that case the grid is not
            ' reloaded, and any lots already deleted stay in the grid until the next reload.
            If Not supprimerLot(l(j), rsListeLot, suppressionFSEINTERDIT) Then Exit Sub
        Next

        bSelectChange = -1
        LoadLot()
        Dim s As Short = 0
        PositionnerBoutons(s)

    End Sub

    Private Sub BtnAccepter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnAccepter.Click
        ' Expects a selected row. The reload and button reset happen only when the manual
        ' acceptance reports success.
        Dim Ind As Short = Listelot.SelectedRows.Item(0).Index
        Dim NLot As Integer = Val(Listelot.Rows.Item(Ind).Cells.Item(0).Value)
        If accepter_manuellementLot(NLot, rsListeLot) Then
            bSelectChange = -1
            LoadLot()
            Dim s As Short = 0
            PositionnerBoutons(s)
        End If
    End Sub

    Private Sub btnRefuser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnRefuser.Click
        ' Same pattern as BtnAccepter_Click: the lot number comes from column 0 of the selected
        ' row, and the grid reloads only if the manual refusal succeeds.
        Dim Ind As Short = Listelot.SelectedRows.Item(0).Index
        Dim NLot As Integer = Val(Listelot.Rows.Item(Ind).Cells.Item(0).Value)
        If refuser_manuellementLot(NLot, rsListeLot) Then
            bSelectChange = -1
            LoadLot()
            Dim s As Short = 0
            PositionnerBoutons(s)
        End If
    End Sub

    Private Sub BtnTraite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnTraite.Click
        ' Same pattern for manual processing: the grid refreshes only when traitementManuelLot
        ' returns True.
        Dim Ind As Short = Listelot.SelectedRows.Item(0).Index
        Dim NLot As Integer = Val(Listelot.Rows.Item(Ind).Cells.Item(0).Value)
        If traitementManuelLot(NLot, rsListeLot) Then
            bSelectChange = -1
            LoadLot()
            Dim s As Short = 0
            PositionnerBoutons(s)
        End If
    End Sub

    Private Sub btok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btok.Click
        Me.Close()
    End Sub

    Private Sub bVisuErreur_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bVisuErreur.Click
        If Listelot.SelectedRows.Count = 0 Then Exit Sub
        ' Errors from the recordset or the dialog are ignored. DoEvents lets pending paint
        ' messages run before the dialog opens.
        On Error Resume Next
        Application.DoEvents()
        Dim E As New ErreursTrans
        Dim d As Short
        With E
            If Not rsListeLot.EOF Then
                d = Listelot.SelectedRows.Item(0).Index
                ' Finds this lot by its number, then opens the error dialog limited to this one
                ' lot, with its FSE and error-date filters left empty.
                rsListeLot.FindFirst("env_code = " & VB.Format(VB.Val(Listelot.Rows.Item(d).Cells.Item(0).Value), "0"))
                .CKNCORN.CheckState = System.Windows.Forms.CheckState.Unchecked
                .NoLotInterneUniquement = True
                .cLot.Text = rsListeLot.Fields("ENV_CODE").Value
                .cFSE.Text = ""
                .cDateErr.Text = ""

                ' InitGrid has to run before LoadErreur so that the dialog's grid has its columns
                ' before the error rows are added.
                .InitGrid()

                'traitement erreur d'entrée
                .LoadErreur()
                .ShowDialog()
            End If
        End With
        E = Nothing

        Exit Sub
    End Sub

    Private Sub ckLot_Click(ByRef Index As Short, ByRef Value As Short)
        ' Marks the filter as changed, so the next Timer1 tick reloads the grid.
        bSelectChange = -1
    End Sub

    Private Sub ckLot_MouseDown(ByRef Index As Short, ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Ypos As Single)
        Dim P As New paramSelections
        ' Button value 2 is the right button. It opens the selection settings in outgoing-box
        ' mode, then InitSelection re-reads the saved default check states.
        If Button = 2 Then
            P.Mode = paramSelections.e_Mode.CORB_DEPART
            P.ShowDialog()
            P = Nothing
            InitSelection()
        End If
    End Sub

    Private Sub CkLot1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CkLot1.CheckStateChanged
        ' Ticking or unticking a state filter only marks the grid as dirty; the reload happens on
        ' the next Timer1 tick.
        bSelectChange = -1
    End Sub

    Private Sub CkLot1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles CkLot1.MouseDown
        ' Integer division turns MouseButtons into a small number: Left (&H100000) gives 1 and
        ' Right (&H200000) gives 2, which the test below compares against.
        Dim Button As Short = eventArgs.Button \ &H100000

        ' Modifier keys are scaled the same way, so Shift (&H10000) gives 1 and Control (&H20000)
        ' gives 2. The value is not used further here.
        Dim Shift As Short = Control.ModifierKeys \ &H10000

        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)

        Dim Ypos As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        Dim P As New paramSelections
        ' On a right click, opens the default-selection settings and then re-applies the saved
        ' check states. Those changes mark the grid dirty through CheckStateChanged.
        If Button = 2 Then
            P.Mode = paramSelections.e_Mode.CORB_DEPART
            P.ShowDialog()
            InitSelection()
        End If
    End Sub

    Private Sub ckLot2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckLot2.CheckStateChanged
        bSelectChange = -1
    End Sub

    Private Sub ckLot2_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ckLot2.MouseDown
        ' Converts the event to the older button, shift and twip values in the same way as
        ' CkLot1_MouseDown does.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Ypos As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)

        ' Rebuilds the MouseButtons value (2 * &H100000 = Right) and pixel coordinates, then
        ' forwards to CkLot1's handler, so a right click on any state box opens the same settings.
        CkLot1_MouseDown(CkLot1, New MouseEventArgs(Button * &H100000, 0, ImprimanteUtil._TwipsToPixelsX(X), ImprimanteUtil._TwipsToPixelsY(Ypos), 0))
    End Sub

    Private Sub ckLot3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckLot3.CheckStateChanged
        bSelectChange = -1
    End Sub

    Private Sub ckLot3_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ckLot3.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Ypos As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)

        ' Forwards to CkLot1's handler, so this box behaves the same as the first one on a right
        ' click.
        CkLot1_MouseDown(CkLot1, New MouseEventArgs(Button * &H100000, 0, ImprimanteUtil._TwipsToPixelsX(X), ImprimanteUtil._TwipsToPixelsY(Ypos), 0))
    End Sub

    Private Sub ckLot4_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckLot4.CheckStateChanged
        bSelectChange = -1
    End Sub

    Private Sub ckLot4_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ckLot4.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Ypos As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)

        ' Forwards the rebuilt mouse event to CkLot1's handler.
        CkLot1_MouseDown(CkLot1, New MouseEventArgs(Button * &H100000, 0, ImprimanteUtil._TwipsToPixelsX(X), ImprimanteUtil._TwipsToPixelsY(Ypos), 0))
    End Sub

    Private Sub ckLot5_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckLot5.CheckStateChanged
        bSelectChange = -1
    End Sub

    Private Sub ckLot5_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ckLot5.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Ypos As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)

        ' Forwards the rebuilt mouse event to CkLot1's handler.
        CkLot1_MouseDown(CkLot1, New MouseEventArgs(Button * &H100000, 0, ImprimanteUtil._TwipsToPixelsX(X), ImprimanteUtil._TwipsToPixelsY(Ypos), 0))
    End Sub

    Private Sub cNoLot_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cNoLot.TextChanged
        ' The lot-number text is passed to getLots as a filter, so each edit schedules a reload.
        bSelectChange = -1
    End Sub

    Private Sub cPrat_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cPrat.TextChanged
        ' The practitioner text is passed to getLots as a filter, so each edit schedules a reload.
        bSelectChange = -1
    End Sub

    Private Sub OutBox_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.GotFocus
        ' The global reading flags oklirevitale and oklirecps are set to 0 while this window has
        ' focus. OutBox_LostFocus sets them back to -1.
        oklirevitale = 0
        oklirecps = 0
    End Sub

    Private Sub OutBox_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim retcode As Short
        Dim wnettemp As String

        ' GetPrivateProfileString fills this 255-space buffer and returns the number of characters
        ' copied. Left(wnettemp, retcode) keeps only the value, which FromOle then converts from
        ' an OLE colour number.
        wnettemp = VB.Space(255)
        retcode = GetPrivateProfileString("specia" & wspecia, "couleurpl", "0", wnettemp, 250, fisisoinini)
        Me.BackColor = System.Drawing.ColorTranslator.FromOle(VB.Left(wnettemp, retcode))

        ' Sizes are stored in twips, with defaults of 629 × 404 pixels. These keys are under "inbox" and
        ' must match the ones written in OutBox_FormClosed.
        Me.Width = ImprimanteUtil._TwipsToPixelsX(GetPrivateProfileint("inbox", "widthn", ImprimanteUtil._PixelsToTwipsX(629), tcecini))
        Me.Height = ImprimanteUtil._TwipsToPixelsY(GetPrivateProfileint("inbox", "heightn", ImprimanteUtil._PixelsToTwipsY(404), tcecini))
        Me.Top = ImprimanteUtil._TwipsToPixelsY(GetPrivateProfileint("inbox", "topn", 0, tcecini))
        Me.Left = ImprimanteUtil._TwipsToPixelsX(GetPrivateProfileint("inbox", "leftn", 0, tcecini))
        ' Negative saved positions are clamped to 0.
        If Me.Top < 0 Then Me.Top = 0
        If Me.Left < 0 Then Me.Left = 0
        retcode = GetPrivateProfileString("specia" & wspecia, "couleurpg", "0", wnettemp, 250, fisisoinini)
        Listelot.BackColor = System.Drawing.ColorTranslator.FromOle(VB.Left(wnettemp, retcode))

        ' The reload polling interval is in milliseconds, 1000 by default.
        Timer1.Interval = GetPrivateProfileint("outbox", "timer", 1000, tcecini)

        ' The check states and the columns must exist before LoadLot runs, because it reads the
        ' checkboxes and fills eight cells per row. Setting the checkboxes marks the grid dirty,
        ' and LoadLot clears that flag again.
        InitSelection()

        InitGrid()

        bSelectChange = -1
        LoadLot()
        ' The selection that LoadLot makes on the first row is cleared, and 0 is passed so that
        ' only the buttons that do not depend on a selected lot are enabled.
        Listelot.ClearSelection()
        Dim b As Short = 0
        PositionnerBoutons(b)

        chargementLots = False
    End Sub

    Private Sub OutBox_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.LostFocus
        ' Setting both flags to -1 when focus leaves the window reverses the values set in
        ' OutBox_GotFocus.
        oklirevitale = -1
        oklirecps = -1
    End Sub

    Private Sub OutBox_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Skipping layout while minimized avoids negative sizes computed from a near-zero client
        ' area.
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then Exit Sub

        Dim lw, lh As Short

        lw = Me.ClientSize.Width
        ' Buttons sit on two rows, 49 and 25 pixels above the bottom, and the grid stretches to 52
        ' pixels above the bottom.
        lh = Me.ClientSize.Height - 2
        Frame1.Width = lw - 4
        Listelot.Width = lw - 4
        Listelot.Height = lh - Listelot.Top - 52
        bEnvoyer.Top = lh - 49
        bRetFichier.Top = lh - 49
        bVisuErreur.Top = lh - 49
        btnRefuser.Top = lh - 49
        BtnAccepter.Top = lh - 49
        bPurge.Top = lh - 49
        bParamètres.Top = lh - 49
        bDifférer.Top = lh - 25
        bRetransmettre.Top = lh - 25
        BtnTraite.Top = lh - 25
        bSupprimer.Top = lh - 25
        bDetail.Top = lh - 25
        btok.Left = lw - btok.Width - 9
        btok.Top = lh - 25

        ' In a wide window bDetail takes the width of bParamètres; otherwise it stretches up to
        ' the OK button. For example, if btok is 75 pixels wide, the switch happens above 718
        ' pixels.
        If Me.Width > 639 + btok.Width + 4 Then
            bDetail.Width = bParamètres.Width
        Else
            bDetail.Width = btok.Left - bParamètres.Left
        End If

    End Sub

    Private Sub OutBox_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Dim r As Integer
        Dim w, s, t As String

        ' Geometry is saved only in the Normal state, so minimized or maximized bounds are never
        ' saved as the restored size. The values are converted to twips, matching what OutBox_Load
        ' converts back.
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            w = VB.Trim(Str(ImprimanteUtil._PixelsToTwipsX(Me.Width)))
            s = "inbox"
            t = "widthn"
            r = WritePrivateProfileString(s, t, w, tcecini)
            w = VB.Trim(Str(ImprimanteUtil._PixelsToTwipsY(Me.Height)))
            ' The names s and t swap roles between writes, but the argument order swaps with them,
            ' so each call still passes the section first and then the key.
            t = "inbox"
            s = "heightn"
            r = WritePrivateProfileString(t, s, w, tcecini)
            w = VB.Trim(Str(ImprimanteUtil._PixelsToTwipsY(Me.Top)))
            s = "inbox"
            t = "topn"
            r = WritePrivateProfileString(s, t, w, tcecini)
            w = VB.Trim(Str(ImprimanteUtil._PixelsToTwipsX(Me.Left)))
            t = "inbox"
            s = "leftn"
            r = WritePrivateProfileString(t, s, w, tcecini)
        End If
        ' Column widths are always saved, under keys col1widthn to col8widthn, which must match
        ' the keys InitGrid reads.
        w = VB.Trim(Str(Listelot.Get_Colwidth(0)))
        s = "outbox"
        t = "col1widthn"
        r = WritePrivateProfileString(s, t, w, tcecini)

        w = VB.Trim(Str(Listelot.Get_Colwidth(1)))
        t = "outbox"
        s = "col2widthn"
        r = WritePrivateProfileString(t, s, w, tcecini)

        w = VB.Trim(Str(Listelot.Get_Colwidth(2)))
        s = "outbox"
        t = "col3widthn"
        r = WritePrivateProfileString(s, t, w, tcecini)

        w = VB.Trim(Str(Listelot.Get_Colwidth(3)))
        t = "outbox"
        s = "col4widthn"
        r = WritePrivateProfileString(t, s, w, tcecini)

        w = VB.Trim(Str(Listelot.Get_Colwidth(4)))
        s = "outbox"
        t = "col5widthn"
        r = WritePrivateProfileString(s, t, w, tcecini)

        w = VB.Trim(Str(Listelot.Get_Colwidth(5)))
        t = "outbox"
        s = "col6widthn"
        r = WritePrivateProfileString(t, s, w, tcecini)

        w = VB.Trim(Str(Listelot.Get_Colwidth(6)))
        s = "outbox"
        t = "col7widthn"
        r = WritePrivateProfileString(s, t, w, tcecini)

        w = VB.Trim(Str(Listelot.Get_Colwidth(7)))
        t = "outbox"
        s = "col8widthn"
        r = WritePrivateProfileString(t, s, w, tcecini)


    End Sub

    Private Sub InitGrid()
        ' Errors are ignored so that one failing column or width setting does not stop the rest of
        ' the grid setup.
        On Error Resume Next
        Listelot.Columns.Clear()
        Listelot.Rows.Clear()

        Dim c As Short = 0

        ' Eight columns, col0 to col7. Other code relies on column 0 holding the lot number and
        ' column 3 holding the state text.
        Listelot.Columns.Add("col" & VB.Trim(Str(c)), "N° Lot")

        c = 1

        Listelot.Columns.Add("col" & VB.Trim(Str(c)), "Praticien")

        c = 2

        Listelot.Columns.Add("col" & VB.Trim(Str(c)), "Nbre FSE")

        c = 3

        Listelot.Columns.Add("col" & VB.Trim(Str(c)), "Etat")

        c = 4

        Listelot.Columns.Add("col" & VB.Trim(Str(c)), "Date dernier envoi")

        c = 5

        Listelot.Columns.Add("col" & VB.Trim(Str(c)), "Description du traitement")

        c = 6

        Listelot.Columns.Add("col" & VB.Trim(Str(c)), "Sujet du message")

        c = 7

        Listelot.Columns.Add("col" & VB.Trim(Str(c)), "Destinataire")

        ' Each width falls back to its built-in default when the key is not in the profile file.
        Listelot.Set_Colwidth(0, GetPrivateProfileint("outbox", "col1widthn", 34, tcecini))
        Listelot.Set_Colwidth(1, GetPrivateProfileint("outbox", "col2widthn", 66, tcecini))
        Listelot.Set_Colwidth(2, GetPrivateProfileint("outbox", "col3widthn", 31, tcecini))
        Listelot.Set_Colwidth(3, GetPrivateProfileint("outbox", "col4widthn", 66, tcecini))
        Listelot.Set_Colwidth(4, GetPrivateProfileint("outbox", "col5widthn", 113, tcecini))
        Listelot.Set_Colwidth(5, GetPrivateProfileint("outbox", "col6widthn", 267, tcecini))
        Listelot.Set_Colwidth(6, GetPrivateProfileint("outbox", "col7widthn", 307, tcecini))
        Listelot.Set_Colwidth(7, GetPrivateProfileint("outbox", "col8widthn", 240, tcecini))

        ' Column 4 holds the last send date and is displayed as day/month/year.
        Listelot.Columns.Item(4).DefaultCellStyle.Format = "dd/MM/yyyy"

    End Sub

    Public Sub InitSelection()
        ' A stored 1 means checked and 0 means unchecked. By default the first three state filters
        ' are on and the last two are off.
        CkLot1.CheckState = GetPrivateProfileint("outbox", "Check1Def", 1, tcecini)
        ckLot2.CheckState = GetPrivateProfileint("outbox", "Check2Def", 1, tcecini)
        ckLot3.CheckState = GetPrivateProfileint("outbox", "Check3Def", 1, tcecini)
        ckLot4.CheckState = GetPrivateProfileint("outbox", "Check4Def", 0, tcecini)
        ckLot5.CheckState = GetPrivateProfileint("outbox", "Check5Def", 0, tcecini)
    End Sub

    Public Sub LoadLot()

        ' A re-entrant call skips reloading the grid but still reaches the reset of bSelectChange
        ' below.
        If Not chargementLots Then
            chargementLots = True
            ' The flag is cleared even when a row fails to load, so later reloads still run.
            Try

                Dim i As Integer
                Dim r As Short
                Dim c As Short

                Dim mode As String = ""

                Dim j As DAO.Recordset
                ' The grid is emptied before the query so that row indices start at 0 and match
                ' the record positions.
                Listelot.Rows.Clear()
                Listelot.ClearSelection()

                Dim etats As New List(Of EtatLot)
                ' Each ticked box adds its states to the filter. The third box covers both the
                ' sent state and ETATLOT_ENVOIEC, and boxes 4 and 5 also set the flags passed to
                ' getLots.
                If CkLot1.CheckState = 1 Then
                    etats.Add(EtatLot.ETATLOT_AENVOYER)
                End If
                If ckLot2.CheckState = 1 Then
                    etats.Add(EtatLot.ETATLOT_DIFFERE)
                End If
                If ckLot3.CheckState = 1 Then
                    etats.Add(EtatLot.ETATLOT_ENVOYE)
                    etats.Add(EtatLot.ETATLOT_ENVOIEC)
                End If

                Dim rejete As Boolean = False
                If ckLot4.CheckState = 1 Then
                    rejete = True
                    etats.Add(EtatLot.ETATLOT_TRAITEMANUELLEMENT)
                End If

                Dim manuel As Boolean = False
                If ckLot5.CheckState = 1 Then
                    manuel = True
                    etats.Add(EtatLot.ETATLOT_ATRAITERMANUELLEMENT)
                End If

                rsListeLot = getLots(etats, rejete, manuel, cPrat.Text, "", cNoLot.Text)
                r = 1
                ' For each lot, a second query reads the lot's ERREURS_RSP labels, newest
                ' ERSP_IDENT first, so the first row is the most recent error.
                Do While Not rsListeLot.EOF
                    ' Appel de la base errsp
                    j = accesbd32.base_envoi.OpenRecordset("select ERSP_LIBELLE from ERREURS_RSP where ERSP_NO_LOT = '" & Replace(CStr(NullDonneZero(rsListeLot.Fields("ENV_CODE"))), "'", "''") & "' ORDER BY ERSP_IDENT DESC", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

                    mode = getModeLot(rsListeLot)

                    Listelot.Rows.Add()
                    ' r counts records starting at 1, so i = r - 1 is the index of the row just
                    ' added.
                    i = r - 1
                    c = 0

                    ' The lot cell shows ENV_CODE, then the mode, then "/" and the lot number from
                    ' the acknowledgement. ENV_ARL_NO_LOT_DRE is used when ENV_ARL_NO_LOT is null
                    ' or 0. For example, with code 125, ARL lot 0 and DRE lot 7, the cell reads
                    ' "125" & mode & "/7".
                    If NullDonneZero(rsListeLot.Fields("ENV_ARL_NO_LOT")) = 0 Then
                        Listelot.Rows(i).Cells(c).Value = rsListeLot.Fields("ENV_CODE").Value & mode & "/" & NullDonneVide(rsListeLot.Fields("ENV_ARL_NO_LOT_DRE"))
                    Else
                        Listelot.Rows(i).Cells(c).Value = rsListeLot.Fields("ENV_CODE").Value & mode & "/" & NullDonneVide(rsListeLot.Fields("ENV_ARL_NO_LOT"))
                    End If
                    Listelot.Rows(i).Cells(c).Style.BackColor = System.Drawing.Color.LightGray

                    c = 1
                    Listelot.Rows(i).Cells(c).Value = rsListeLot.Fields("ENV_NOM_PRAT").Value

                    c = 2
                    Listelot.Rows(i).Cells(c).Value = rsListeLot.Fields("ENV_NBRE_FSE").Value

                    ' Lots in the in-progress state, the to-send state and the sending state all
                    ' appear as "A envoyer". A to-send lot with NB_TRANS above 0 appears as "A
                    ' réenvoyer", and a sent lot appears as "Envoyé" only when NB_TRANS is exactly
                    ' 1.
                    c = 3
                    ' Etat du lot
                    Select Case rsListeLot.Fields("ENV_ETAT").Value
                        Case EtatLot.ETATLOT_ENCOURS
                            Listelot.Rows(i).Cells(c).Value = "A envoyer"
                        Case EtatLot.ETATLOT_AENVOYER
                            If NullDonneZero(rsListeLot.Fields("NB_TRANS")) = 0 Then
                                Listelot.Rows(i).Cells(c).Value = "A envoyer"
                            Else
                                Listelot.Rows(i).Cells(c).Value = "A réenvoyer"
                            End If
                        Case EtatLot.ETATLOT_ENVOIEC
                            Listelot.Rows(i).Cells(c).Value = "A envoyer"
                        Case EtatLot.ETATLOT_DIFFERE
                            Listelot.Rows(i).Cells(c).Value = "Différé"
                        Case EtatLot.ETATLOT_ENVOYE
                            If rsListeLot.Fields("ENV_ARL_PROV").Value = True Then
                                Listelot.Rows(i).Cells(c).Value = "En attente"
                            Else
                                If NullDonneZero(rsListeLot.Fields("NB_TRANS")) = 1 Then
                                    Listelot.Rows(i).Cells(c).Value = "Envoyé"
                                Else
                                    Listelot.Rows(i).Cells(c).Value = "Réenvoyé"
                                End If
                            End If
                        Case EtatLot.ETATLOT_ARLRECU
                            If rsListeLot.Fields("ENV_ACCEPTE").Value Then
                                Listelot.Rows(i).Cells(c).Value = "Accepté"
                            Else
                                Listelot.Rows(i).Cells(c).Value = "Refusé"
                            End If
                        Case EtatLot.ETATLOT_ATRAITERMANUELLEMENT
                            Listelot.Rows(i).Cells(c).Value = "A traiter manuellement"
                        Case EtatLot.ETATLOT_TRAITEMANUELLEMENT
                            Listelot.Rows(i).Cells(c).Value = "Traité manuellement"
                    End Select

                    c = 4

                    ' A null send date leaves the cell empty, so the dd/MM/yyyy format does not
                    ' apply.
                    If IsDBNull(rsListeLot.Fields("ENV_DATE_ENVOI").Value) Then
                        Listelot.Rows(i).Cells(c).Value = ""
                    Else
                        Listelot.Rows(i).Cells(c).Value = rsListeLot.Fields("ENV_DATE_ENVOI").Value
                    End If

                    c = 5

                    ' An acknowledged lot with no ARL_CODE gets an accepted or refused sentence,
                    ' dated when ENV_DATE_ARL parses as a date. Otherwise the cell shows
                    ' ARL_LIBELLE_TRAIT in lower case or, if that is null, the newest ERREURS_RSP
                    ' label, or stays empty.
                    If (rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ARLRECU) And (IsDBNull(rsListeLot.Fields("ARL_CODE").Value)) Then
                        If rsListeLot.Fields("ENV_ACCEPTE").Value = True Then
                            If IsDate(rsListeLot.Fields("ENV_DATE_ARL").Value) Then
                                Listelot.Rows(i).Cells(c).Value = "Lot accepté le " & CDate(rsListeLot.Fields("ENV_DATE_ARL").Value).ToLongDateString()
                            Else
                                Listelot.Rows(i).Cells(c).Value = "Lot accepté (Date Arl Inconnue)"
                            End If
                        Else
                            If IsDate(rsListeLot.Fields("ENV_DATE_ARL").Value) Then
                                Listelot.Rows(i).Cells(c).Value = "Lot refusé le " & CDate(rsListeLot.Fields("ENV_DATE_ARL").Value).ToLongDateString() & " suite à un message de service (code 3xxx)"
                            Else
                                Listelot.Rows(i).Cells(c).Value = "Lot refusé (Date Arl Inconnue)"
                            End If
                        End If
                    Else
                        If IsDBNull(rsListeLot.Fields("ARL_LIBELLE_TRAIT").Value) Then
                            If Not j.EOF Then
                                Listelot.Rows(i).Cells(c).Value = j.Fields("ERSP_LIBELLE").Value
                            End If

                        Else
                            Listelot.Rows(i).Cells(c).Value = LCase(NullDonneVide(rsListeLot.Fields("ARL_LIBELLE_TRAIT")))
                        End If
                    End If

                    c = 6

                    Listelot.Rows(i).Cells(c).Value = NullDonneVide(rsListeLot.Fields("ENV_RSS_SUJET"))

                    c = 7

                    ' When ENV_RSS_DEST is empty, the recipient is built from ENV_DESTINATAIRE and
                    ' ENV_REGROUP_FIC. For example, "X" and "F" give "X/F", and an empty
                    ' destinataire gives just "F".
                    If NullDonneVide(rsListeLot.Fields("ENV_RSS_DEST")) = "" Then
                        Listelot.Rows(i).Cells(c).Value = VB.Interaction.IIf(NullDonneVide(rsListeLot.Fields("ENV_DESTINATAIRE")) <> "", NullDonneVide(rsListeLot.Fields("ENV_DESTINATAIRE")) & "/", "") & NullDonneVide(rsListeLot.Fields("ENV_REGROUP_FIC"))
                    Else
                        Listelot.Rows(i).Cells(c).Value = NullDonneVide(rsListeLot.Fields("ENV_RSS_DEST"))
                    End If

                    rsListeLot.MoveNext()
                    r = r + 1
                    ' The per-lot error recordset is closed on every pass, so only one is open at
                    ' a time.
                    j.Close()
                    j = Nothing
                Loop
                'surlignage du premier
                If rsListeLot.RecordCount = 0 Then
                    Me.Text = "Corbeille départ [aucun lot]"
                Else
                    ' After the loop has moved to EOF, DAO's RecordCount holds the full number of
                    ' lots. The first row is selected for display, although the action buttons
                    ' depend on the value later passed to PositionnerBoutons.
                    Listelot.Rows(0).Selected = True
                    Me.Text = "Corbeille départ [" & rsListeLot.RecordCount & " lot(s)]"
                End If
            Finally
                chargementLots = False
            End Try
        End If

        ' Cleared after every call, so a reload requested while a load was running is not repeated
        ' by Timer1.
        bSelectChange = 0
    End Sub

    ''' <summary>
    ''' With 0, it only applies the state that needs no selection. Any other value also reads the
    ''' selected lot and enables the actions that fit its state.
    ''' </summary>
    Public Sub PositionnerBoutons(ByRef bClickOnListe As Short)
        On Error GoTo erreur

        bDetail.Enabled = False
        bEnvoyer.Enabled = True
        bDifférer.Enabled = False
        bSupprimer.Enabled = False
        bRetransmettre.Enabled = False
        BtnTraite.Enabled = False
        bRetFichier.Enabled = False
        bPurge.Enabled = True
        bParamètres.Enabled = True

        bDifférer.Text = "Différer l'envoi du lot"

        ' Without a selected lot, btnRefuser follows the global encoursagrement value. With a
        ' selection, it is always disabled further down.
        If encoursagrement = 0 Then
            btnRefuser.Enabled = False
        Else
            btnRefuser.Enabled = True
        End If

        BtnAccepter.Enabled = False
        bVisuErreur.Enabled = False
        ' When no row is selected, SelectedRows.Item(0) raises an error, and control goes to the
        ' handler at the end, which restores the default button states.
        If bClickOnListe <> 0 Then

            Dim Ind As Short = Listelot.SelectedRows.Item(0).Index

            rsListeLot.FindFirst("env_code = " & VB.Format(VB.Val(Listelot.Rows.Item(Ind).Cells.Item(0).Value), "0"))

            ' The error-view button is enabled only when at least one ERREURS_RSP row exists for
            ' this lot.
            Dim j As DAO.Recordset = accesbd32.base_envoi.OpenRecordset("select ERSP_LIBELLE from ERREURS_RSP where ERSP_NO_LOT = '" & Replace(CStr(NullDonneZero(rsListeLot.Fields("ENV_CODE"))), "'", "''") & "' ORDER BY ERSP_IDENT DESC", DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
            If j.EOF Then
                bVisuErreur.Enabled = False
            Else
                bVisuErreur.Enabled = True
            End If
            j.Close()
            j = Nothing

            bDetail.Enabled = True
            ' The same button defers a lot that is waiting to be sent or reactivates a deferred
            ' one, and its caption tells the user which.
            If rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_AENVOYER Then

                bDifférer.Text = "Différer l'envoi du lot"
                bDifférer.Enabled = True
            ElseIf rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_DIFFERE Then

                bDifférer.Text = "Réactiver l'envoi du lot"
                bDifférer.Enabled = True
            End If

            BtnAccepter.Text = "Accepter manuellement"
            ' For the to-send, deferred and sending states, deletion is allowed only when
            ' ENV_DATE_ENVOI is empty, meaning the lot has never been sent. A refused
            ' acknowledgement enables BtnAccepter, labelled for manual processing.
            Select Case rsListeLot.Fields("ENV_ETAT").Value
                Case EtatLot.ETATLOT_ENCOURS
                    bSupprimer.Enabled = True
                    BtnAccepter.Enabled = False
                Case EtatLot.ETATLOT_AENVOYER
                    If Len(NullDonneVide(rsListeLot.Fields("ENV_DATE_ENVOI"))) > 0 Then
                        bSupprimer.Enabled = False
                    Else
                        BtnAccepter.Enabled = False
                        bSupprimer.Enabled = True
                    End If

                Case EtatLot.ETATLOT_DIFFERE
                    If Len(NullDonneVide(rsListeLot.Fields("ENV_DATE_ENVOI"))) > 0 Then
                        bSupprimer.Enabled = False
                    Else
                        BtnAccepter.Enabled = False
                        bSupprimer.Enabled = True
                    End If

                Case EtatLot.ETATLOT_ENVOYE
                    bSupprimer.Enabled = False
                Case EtatLot.ETATLOT_ARLRECU
                    bSupprimer.Enabled = True
                    BtnAccepter.Enabled = False
                    If Not rsListeLot.Fields("ENV_ACCEPTE").Value Then
                        BtnAccepter.Enabled = True
                        BtnAccepter.Text = "A traiter manuellement"
                    End If

                Case EtatLot.ETATLOT_ATRAITERMANUELLEMENT
                    bSupprimer.Enabled = False
                    BtnAccepter.Enabled = False

                Case EtatLot.ETATLOT_ENVOIEC
                    If Len(NullDonneVide(rsListeLot.Fields("ENV_DATE_ENVOI"))) > 0 Then
                        bSupprimer.Enabled = False
                    Else
                        bSupprimer.Enabled = True
                        BtnAccepter.Enabled = False
                    End If

            End Select
            ' Retransmit buttons are explicitly disabled for any lot that is neither sent nor
            ' refused after acknowledgement.
            btnRefuser.Enabled = False
            If (rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ENVOYE) Or (rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ARLRECU And Not rsListeLot.Fields("ENV_ACCEPTE").Value) Then
            Else
                bRetransmettre.Enabled = False
                bRetFichier.Enabled = False
            End If

            BtnTraite.Text = "Traitement manuel du lot"
            ' A lot waiting for manual processing can be processed, and a lot already processed
            ' can be printed. The manual-processing button is off for every other state.
            If rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ATRAITERMANUELLEMENT Then
                BtnTraite.Enabled = True
            ElseIf rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_TRAITEMANUELLEMENT Then
                BtnTraite.Text = "Imprimer le lot"
                BtnTraite.Enabled = True
            Else
                BtnTraite.Enabled = False
            End If

        End If
        Exit Sub

' Restores the same defaults as the start of the method, so an error while reading the selected
' lot leaves only the actions that need no selection enabled.
erreur:
        bDetail.Enabled = False
        bEnvoyer.Enabled = True
        bDifférer.Enabled = False
        bSupprimer.Enabled = False
        bRetransmettre.Enabled = False
        BtnTraite.Enabled = False
        bRetFichier.Enabled = False
        bPurge.Enabled = True
        bParamètres.Enabled = True

    End Sub

    Private Sub listeLot_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub

    Private Sub listeLot_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick

        Dim s As Short

        ' Reloading only when the filter is dirty keeps the timer cheap when nothing has changed.
        If bSelectChange = 0 Then Exit Sub

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' The flag is cleared before the reload, so a change made during LoadLot is not lost
        ' through this assignment.
        bSelectChange = 0
        LoadLot()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        s = 0
        PositionnerBoutons(s)
    End Sub

    Private Sub Timerconnexion_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timerconnexion.Tick
        ' Counts down the global attenteconnexion once per tick and stops the timer at 0 or below.
        ' bEnvoyer_Click hands this timer to RASconnexion.
        attenteconnexion = attenteconnexion - 1
        If attenteconnexion <= 0 Then Timerconnexion.Enabled = False
        Exit Sub
    End Sub

    Private Sub Listelot_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Listelot.CellDoubleClick
        Dim indRow As Short

        indRow = e.RowIndex
        ' Row index -1 is the header row, which has no lot.
        If indRow = -1 Then Exit Sub

        On Error Resume Next
        Application.DoEvents()

        Dim d As Short


        If Not rsListeLot.EOF Then
            d = e.RowIndex
            ' Finds the clicked lot by its number in column 0, then opens the FSE list filtered on
            ' that lot.
            rsListeLot.FindFirst("env_code = " & VB.Format(VB.Val(Listelot.Rows.Item(e.RowIndex).Cells.Item(0).Value), "0"))
            Dim b As SignFSE
            b = New SignFSE
            ' The form is shown so that its controls exist before the fields are filled in. Hide
            ' is needed because ShowDialog cannot be called on a form that is already visible.
            b.Show()
            b.ModeRechercheLot = 1
            b.cNoLot.Text = rsListeLot.Fields("ENV_CODE").Value
            b.cDateFSE.Text = ""
            b.cNoFSE.Text = ""
            b.cNoSS.Text = ""
            b.cPatient.Text = ""
            b.Ckfs1.Checked = True
            b.Hide()
            b.ShowDialog()
            b = Nothing
        End If
    End Sub


    Private Sub Listelot_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Listelot.KeyPress

        On Error GoTo erreur

        ' Typed characters are tracked only while a row is selected.
        If Listelot.SelectedRows.Count = 0 Then Exit Sub

        ' Keeps the last 10 characters typed. Typing "/differer*" therefore leaves y =
        ' "/differer*", which matches a command below whatever the case of the letters.
        y = y & e.KeyChar
        y = VB.Right(y, 10)
        Dim i As Short

        ' Each typed command forces the selected lot into a state and clears ENV_ARL_PROV. The
        ' record is found by row index, and no reload happens here, so the grid shows the change
        ' on the next LoadLot.
        If UCase(y) = "/DIFFERER*" Then
            i = Listelot.SelectedRows.Item(0).Index
            rsListeLot.MoveFirst()
            rsListeLot.Move(i)
            rsListeLot.Edit()
            rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_DIFFERE
            rsListeLot.Fields("ENV_ARL_PROV").Value = False
            rsListeLot.Update(, 0)
        End If

        If UCase(y) = "/AENVOYER*" Then
            i = Listelot.SelectedRows.Item(0).Index
            rsListeLot.MoveFirst()
            rsListeLot.Move(i)
            rsListeLot.Edit()
            rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_AENVOYER
            rsListeLot.Fields("ENV_ARL_PROV").Value = False
            rsListeLot.Update(, 0)
        End If

        If UCase(y) = "/ATRAITER*" Then
            i = Listelot.SelectedRows.Item(0).Index
            rsListeLot.MoveFirst()
            rsListeLot.Move(i)
            rsListeLot.Edit()
            rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ATRAITERMANUELLEMENT
            rsListeLot.Fields("ENV_ARL_PROV").Value = False
            rsListeLot.Update(, 0)
        End If

        ' "/REFUSER*" is only 9 characters, so it is compared against the last 9 characters of the
        ' buffer instead of all 10.
        If UCase(VB.Right(y, 9)) = "/REFUSER*" Then
            i = Listelot.SelectedRows.Item(0).Index
            rsListeLot.MoveFirst()
            rsListeLot.Move(i)
            rsListeLot.Edit()
            rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ARLRECU
            rsListeLot.Fields("ENV_ACCEPTE").Value = False
            rsListeLot.Fields("ENV_ARL_PROV").Value = False
            rsListeLot.Update(, 0)
        End If

        If UCase(y) = "/ACCEPTER*" Then
            i = Listelot.SelectedRows.Item(0).Index
            rsListeLot.MoveFirst()
            rsListeLot.Move(i)
            rsListeLot.Edit()
            rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ARLRECU
            rsListeLot.Fields("ENV_ACCEPTE").Value = True
            rsListeLot.Fields("ENV_ARL_PROV").Value = False
            rsListeLot.Update(, 0)
        End If

        Exit Sub

erreur:
    End Sub

    Private Sub CkLot1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CkLot1.CheckedChanged

    End Sub


    Private Sub Listelot_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Listelot.CellClick
        On Error Resume Next
        ' Clicks on the header row are ignored. Otherwise the clicked row is selected before -1 is
        ' passed, so PositionnerBoutons reads the lot on that row.
        If e.RowIndex < 0 Then Exit Sub
        Listelot.Rows(e.RowIndex).Selected = True
        Dim b As Short = -1
        PositionnerBoutons(b)
    End Sub

    Private Sub bEnvoyer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim r As Integer
        ' A posteenvoi value of 0 marks a station that must not transmit; the default of 1 allows
        ' it.
        r = GetPrivateProfileint("ParamEnv", "posteenvoi", 1, tcecini)
        If r Then
            ' Polling stops during the transmission so that no reload runs while it is in
            ' progress. Timer1 is turned back on after both branches.
            Timer1.Enabled = False
            If MsgBox("Voulez-vous commencer maintenant la télétransmission des feuilles de soins et la récupération des accusés de réception ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "TransCAM") = MsgBoxResult.Yes Then
                interface_entree_cps.RASconnexion(Timerconnexion)
                ' When logfenetre is 1, this window is hidden while the transmission runs. When it
                ' is 0, a waiting message and the wait cursor are shown. Any other value shows
                ' neither.
                If GetPrivateProfileint("options", "logfenetre", 0, tcecini) = 1 Then
                    Me.Hide()
                    interface_entree_Transmission.Transmission(True)
                    Me.Show()
                Else
                    If GetPrivateProfileint("options", "logfenetre", 0, tcecini) = 0 Then
                        interface_librairie.montrerMessageAttente(True)
                        interface_librairie.afficherMessageAttente("Transmission en cours")
                        Application.DoEvents()
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    End If
                    interface_entree_Transmission.Transmission(True)
                End If
                bSelectChange = -1
                LoadLot()
                Dim s As Short = 0
                PositionnerBoutons(s)
            End If
        Else
            MsgBox("Ce poste n'est pas configuré pour le transfert vers les caisses. La mise à jour de votre corbeille départ est assurée par un autre poste du réseau.", MsgBoxStyle.Exclamation, "TransCAM")
        End If
        Timer1.Enabled = True
        ' After the timer is re-enabled, this window closes if
        ' interface_librairie.retourTransmission() returns True.
        If interface_librairie.retourTransmission() Then Me.Close()
    End Sub



End Class
End Namespace
