' Drives a form that filters a list of care sheets, sends them and shows a weekly news page. Every
' filter control's change handler sets the shared flag bSelectChange to -1 (True), and a few of
' them also re-arm Timer1; the flag is set back to 0 only after the list is reloaded. A
' right-click on any of the nine filter check boxes opens the paramSelections dialog in FACT_TLA
' or FACT_PDT mode, depending on the active tab, and then rebuilds the filters. Load reads
' colours, window geometry, the timer interval and the default button from ini files. Load then
' fills the list and may run the automatic selection. The news page is keyed by year and week
' number, which bTrans_Click, Command1_Click and the double-click handler all compute the same
' way.
Option Compare Text
Imports Microsoft.VisualBasic.Compatibility
Imports System.Globalization
Imports Teleservices
Namespace ZenveLio
Partial Public Class SignFSE
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Sends the selected sheets, then reloads the list and may show this week's news page. Timer1
    ''' and the button stay disabled for the whole run so that neither a timer tick nor a second
    ''' click can start another transfer.
    ''' </summary>
    Private Sub bTrans_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bTrans.Click

        Dim lDec1 As Integer
        Dim lDec5 As Integer
        Dim sNomSec, sNomIni As String
        Dim nnumsem As Integer
        Dim ncal As Globalization.Calendar
        Dim idt As Globalization.DateTimeFormatInfo

        Timer1.Enabled = False
        bTrans.Enabled = False
        ' The transfer to the remote side only happens when EnvoyerFseSelection returns True; the
        ' list is reloaded and the news check runs either way.
        If Me.EnvoyerFseSelection Then
            sNomIni = "ParamEnv"
            sNomSec = "posteenvoi"
            ' The default is 1, so a workstation with no "posteenvoi" entry counts as a sending
            ' post. Only an explicit 0 blocks the transfer and shows the warning.
            lDec5 = GetPrivateProfileint(sNomIni, sNomSec, 1, tcecini)
            If lDec5 = 0 Then
                MsgBox("Ce poste n'est pas configuré pour le transfert vers les caisses. La mise à jour de votre corbeille arrivée est assurée par un autre poste du réseau.", MsgBoxStyle.Exclamation, "TransCAM")
            Else
                sNomSec = "options"
                sNomIni = "logfenetre"
                ' In every ini call the first argument is the section, whatever the local variable
                ' is named. A "logfenetre" value of 0 means no log window, so a wait message and a
                ' wait cursor stand in for it.
                lDec1 = GetPrivateProfileint(sNomSec, sNomIni, 0, tcecini)
                If lDec1 = 0 Then
                    interface_librairie.montrerMessageAttente(True)
                    interface_librairie.afficherMessageAttente("connexion en cours")
                    Application.DoEvents()
                    Cursor.Current = Cursors.WaitCursor
                End If
                ' The connection is opened before the setting is read again and before
                ' Transmission is called; Timerconnexion is handed to the connection routine.
                Call Transmit.RASconnexion(Timerconnexion)
                sNomSec = "options"
                sNomIni = "logfenetre"
                lDec1 = GetPrivateProfileint(sNomSec, sNomIni, 0, tcecini)
                sNomSec = "actualites"
                sNomIni = "aucune"
                lDec5 = GetPrivateProfileint(sNomSec, sNomIni, 0, tcecini)
                ' The form hides during the transmission unless news is disabled ("aucune" = 1)
                ' and there is no log window. For example, with aucune=1 and logfenetre=0 the form
                ' stays visible with a "Transmission en cours" message; with aucune=0 it hides and
                ' reappears afterwards.
                If lDec5 <> 1 Or lDec1 = 1 Then
                    Me.Hide()
                    Call Transmit.Transmission(True)
                    Me.Show()
                Else
                    sNomSec = "options"
                    sNomIni = "logfenetre"
                    lDec1 = GetPrivateProfileint(sNomSec, sNomIni, 0, tcecini)
                    If lDec1 = 0 Then
                        interface_librairie.afficherMessageAttente("Transmission en cours")
                        Application.DoEvents()
                        Cursor.Current = Cursors.WaitCursor
                    End If
                    Call Transmit.Transmission(True)
                End If
            End If
        End If
        ' The list is reloaded from scratch, so the change flag is cleared, the selection is
        ' dropped and the buttons are reset to their no-selection state.
        bSelectChange = 0
        Call LoadFS()
        ListeFS.ClearSelection()
        Call PositionnerBoutons(False)

        idt = DateTimeFormatInfo.CurrentInfo
        ncal = idt.Calendar

        ' The week counts from the first day of the year with Sunday as first weekday, so 1
        ' January is always in week 1. The key is the year followed by a two-digit week; for
        ' example, week 7 of 2024 gives "202407", which Val turns into 202407.
        nnumsem = ncal.GetWeekOfYear(Now, CalendarWeekRule.FirstDay, DayOfWeek.Sunday)
        sNomIni = "actualites"
        sNomSec = "aucune"
        lDec1 = GetPrivateProfileint(sNomIni, sNomSec, 0, tcecini)
        If lDec1 <> 1 Then
            sNomIni = "actualites"
            sNomSec = "dejavu"
            lDec5 = GetPrivateProfileint(sNomIni, sNomSec, 0, tcecini)
            ' "dejavu" holds the last week the user acknowledged, as written by Command1_Click.
            ' The page opens only when that stored key is older than the current week and news is
            ' not disabled.
            If lDec5 < Val(Now.ToString("yyyy") & nnumsem.ToString("00")) Then
                pasactualites = False
                Try 'pcq err : wsc kernel error 5431 : période d'essai expirée, bon alors ne pas gérer le pb qd ça se produit.
                    Me.WebBrowser1.Navigate(New System.Uri("http://www.actualites.example/" & Now.ToString("yyyy") & nnumsem.ToString("00") & ".htm"))
                Catch ex As Exception
                    If ex.Message = "" Then
                        Me.Frameactualites.Visible = False
                        pasactualites = True
                    End If
                End Try
            End If
        End If
        ' Re-enabled on every path through the method, including when no transfer was made; the
        ' cursor is reset here even if it was never changed.
        Timer1.Enabled = True
        bTrans.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Any edit marks the criteria as changed. The text is reformatted by trtdatechange and then
    ''' coloured: &amp;H80000008 is the OLE system window-text colour for a valid date, and &amp;HFF
    ''' is red for text that IsDate rejects.
    ''' </summary>
    Private Sub cDateFSE_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cDateFSE.TextChanged
        bSelectChange = -1
        cDateFSE.Text = interface_entree_generale_librairie.trtdatechange(cDateFSE)
        If IsDate(cDateFSE.Text) Then
            cDateFSE.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000008)
        Else
            cDateFSE.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        End If
    End Sub

    Private Sub cDateFSE_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cDateFSE.KeyPress
        Dim KeyAscii As Short

        ' The filtered text is assigned through late binding on eventSender, so this only works
        ' while the sender is a control with a Text property.
        eventSender.text = trtpmdate(eventSender, eventArgs)
        KeyAscii = Asc(eventArgs.KeyChar)
    End Sub


    Private Sub ckFS_Click(ByRef Index As Short, ByRef Value As Short)
        MsgBox("Erreur CKFS_CLIQK")
    End Sub

    Private Sub ckFS_MouseDown(ByRef Index As Short, ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)

    End Sub

    Private Sub Ckfs1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ckfs1.CheckStateChanged
        ' When the first box is checked, boxes 2 to 9 are greyed out so they cannot be combined
        ' with it; unchecking enables them all again.
        If Ckfs1.Checked Then 'l'état sera inversé par le changement de valeur
            CkFS2.Enabled = False
            CkFS3.Enabled = False
            CkFS4.Enabled = False
            ckFS5.Enabled = False
            Ckfs6.Enabled = False
            CkFS7.Enabled = False
            CkFS8.Enabled = False
            CkFS9.Enabled = False
        Else
            CkFS2.Enabled = True
            CkFS3.Enabled = True
            CkFS4.Enabled = True
            ckFS5.Enabled = True
            Ckfs6.Enabled = True
            CkFS7.Enabled = True
            CkFS8.Enabled = True
            CkFS9.Enabled = True
        End If
        bSelectChange = -1
    End Sub

    ''' <summary>
    ''' Only a right-click does anything: it opens the selection-parameters dialog modally, in the
    ''' mode of the active tab.
    ''' </summary>
    Private Sub Ckfs1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Ckfs1.MouseDown
        ' Dividing the WinForms MouseButtons value by &H100000 gives the VB6 button codes: left
        ' (&H100000) becomes 1 and right (&H200000) becomes 2, which is what the RightButton test
        ' expects.
        Dim Button As Short = eventArgs.Button \ &H100000
        ' The same trick on the modifier keys gives the VB6 shift mask: Shift (&H10000) becomes 1,
        ' Ctrl 2 and Alt 4.
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        Dim l As paramSelections

        l = New paramSelections
        If Button = VB6.MouseButtonConstants.RightButton Then
            ' The tab caption decides the mode; a caption containing "TLA" in any case opens the
            ' dialog in TLA mode, and any other caption opens it in PDT mode.
            If InStr(1, Tabstrip1.SelectedTab.Text, "TLA", CompareMethod.Text) Then
                l.Mode = paramSelections.e_Mode.FACT_TLA
            Else
                l.Mode = paramSelections.e_Mode.FACT_PDT
            End If
            'ne peut marcher que si l'owner était tléservices main form 
            l.ShowDialog()
            l = Nothing
            ' Both "first initialisation done" flags are cleared so that Initselect rebuilds the
            ' filter controls from whatever the dialog saved.
            pdt_premiereinitok = False
            tla_premiereinitok = False
            Initselect()
        End If
    End Sub


    Private Sub CkFS2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CkFS2.CheckStateChanged
        bSelectChange = -1
    End Sub

    Private Sub CkFS2_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles CkFS2.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        ' The button code is scaled back to a MouseButtons value and the position converted back
        ' to pixels, so Ckfs1_MouseDown sees a click of the same button. A right-click on this box
        ' therefore opens the same dialog.
        Call Ckfs1_MouseDown(Ckfs1, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, CInt(ImprimanteUtil._TwipsToPixelsX(X)), CInt(ImprimanteUtil._TwipsToPixelsY(Y)), 0))
    End Sub

    Private Sub CkFS3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CkFS3.CheckStateChanged
        bSelectChange = -1
    End Sub

    Private Sub CkFS3_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles CkFS3.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        Call Ckfs1_MouseDown(Ckfs1, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, CInt(ImprimanteUtil._TwipsToPixelsX(X)), CInt(ImprimanteUtil._TwipsToPixelsY(Y)), 0))
    End Sub

    Private Sub CkFS4_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CkFS4.CheckStateChanged
        bSelectChange = -1
    End Sub

    Private Sub CkFS4_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles CkFS4.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        Call Ckfs1_MouseDown(Ckfs1, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, CInt(ImprimanteUtil._TwipsToPixelsX(X)), CInt(ImprimanteUtil._TwipsToPixelsY(Y)), 0))
    End Sub

    Private Sub ckFS5_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckFS5.CheckStateChanged
        bSelectChange = -1
        ' Unlike most other boxes, this one also re-arms Timer1.
        Timer1.Enabled = True
    End Sub

    Private Sub ckFS5_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ckFS5.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        Call Ckfs1_MouseDown(Ckfs1, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, CInt(ImprimanteUtil._TwipsToPixelsX(X)), CInt(ImprimanteUtil._TwipsToPixelsY(Y)), 0))
    End Sub

    Private Sub Ckfs6_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ckfs6.CheckStateChanged
        bSelectChange = -1
    End Sub

    Private Sub Ckfs6_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Ckfs6.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        Call Ckfs1_MouseDown(Ckfs1, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, CInt(ImprimanteUtil._TwipsToPixelsX(X)), CInt(ImprimanteUtil._TwipsToPixelsY(Y)), 0))
    End Sub

    Private Sub CkFS7_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CkFS7.CheckStateChanged
        bSelectChange = -1
    End Sub

    Private Sub CkFS7_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles CkFS7.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        Call Ckfs1_MouseDown(Ckfs1, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, CInt(ImprimanteUtil._TwipsToPixelsX(X)), CInt(ImprimanteUtil._TwipsToPixelsY(Y)), 0))
    End Sub

    Private Sub CkFS8_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CkFS8.CheckStateChanged
        bSelectChange = -1
    End Sub

    Private Sub CkFS8_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles CkFS8.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        Call Ckfs1_MouseDown(Ckfs1, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, CInt(ImprimanteUtil._TwipsToPixelsX(X)), CInt(ImprimanteUtil._TwipsToPixelsY(Y)), 0))

    End Sub

    Private Sub CkFS9_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CkFS9.CheckStateChanged
        bSelectChange = -1
    End Sub

    Private Sub CkFS9_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles CkFS9.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        Call Ckfs1_MouseDown(Ckfs1, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, CInt(ImprimanteUtil._TwipsToPixelsX(X)), CInt(ImprimanteUtil._TwipsToPixelsY(Y)), 0))
    End Sub

    Private Sub cNoFSE_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cNoFSE.TextChanged
        bSelectChange = -1
    End Sub

    ''' <summary>
    ''' conv_keyascii filters or converts each typed character before it reaches the box; the
    ''' number, lot and insured-person fields all share it.
    ''' </summary>
    Private Sub cNoFSE_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cNoFSE.KeyPress
        conv_keyascii(eventArgs)
    End Sub

    Private Sub cNoLot_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cNoLot.TextChanged
        bSelectChange = -1
    End Sub

    Private Sub cNoLot_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cNoLot.KeyPress
        conv_keyascii(eventArgs)
    End Sub

    ''' <summary>
    ''' A change to this field re-arms Timer1 as well as marking the selection as changed, like
    ''' cPatient and ckFS5.
    ''' </summary>
    Private Sub cNoSS_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cNoSS.TextChanged
        Timer1.Enabled = True
        bSelectChange = -1

    End Sub

    Private Sub cNoSS_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cNoSS.KeyPress
        conv_keyascii(eventArgs)
    End Sub

    Private Sub comboPrat_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboPrat.SelectedIndexChanged
        bSelectChange = -1
        ' Only on the TLA tab does a change of practitioner also drop the current grid selection
        ' and reset the buttons.
        If InStr(1, Tabstrip1.SelectedTab.Text, "TLA", CompareMethod.Text) Then

            ListeFS.ClearSelection()
            Call PositionnerBoutons(False)
        End If
    End Sub


    ''' <summary>
    ''' Confirms the news frame. Check1 stores the current week key in "dejavu" so the page stays
    ''' hidden until next week. Check2 writes "aucune" = 1, which turns news off for good. The frame
    ''' is hidden whether or not either box is checked.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim lDec1 As Integer
        Dim nnumsem As Integer
        Dim ncal As Globalization.Calendar
        Dim idt As Globalization.DateTimeFormatInfo
        Dim sNomIni, sNomSec, sParam As String


        idt = DateTimeFormatInfo.CurrentInfo
        ncal = idt.Calendar

        ' Same week rule as bTrans_Click, so the key written here compares directly with the one
        ' read there.
        nnumsem = ncal.GetWeekOfYear(Now, CalendarWeekRule.FirstDay, DayOfWeek.Sunday)
        If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
            sNomIni = "actualites"
            sNomSec = "dejavu"
            sParam = Now.ToString("yyyy") & nnumsem.ToString("00")
            lDec1 = WritePrivateProfileString(sNomIni, sNomSec, sParam, tcecini)
        End If

        If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
            sParam = "actualites"
            sNomSec = "aucune"
            sNomIni = "1"
            lDec1 = WritePrivateProfileString(sParam, sNomSec, sNomIni, tcecini)
        End If
        Me.Frameactualites.Visible = False
    End Sub

    ''' <summary>
    ''' Typing a patient name re-arms Timer1 and marks the selection as changed.
    ''' </summary>
    Private Sub cPatient_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cPatient.TextChanged
        Timer1.Enabled = True
        bSelectChange = -1
    End Sub

    ''' <summary>
    ''' Opens the page for the current week at once, ignoring both "dejavu" and "aucune".
    ''' </summary>
    Private Sub SignFSE_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
        Dim nnumsem As Integer
        Dim ncal As Globalization.Calendar
        Dim idt As Globalization.DateTimeFormatInfo

        idt = DateTimeFormatInfo.CurrentInfo
        ncal = idt.Calendar

        nnumsem = ncal.GetWeekOfYear(Now, CalendarWeekRule.FirstDay, DayOfWeek.Sunday)
        Me.WebBrowser1.Navigate(New System.Uri("http://www.actualites.example/" & Now.ToString("yyyy") & nnumsem.ToString("00") & ".htm"))
    End Sub


    ''' <summary>
    ''' Builds the form's state in order: tabs, colours, geometry, settings, filters, grid, a
    ''' one-time layout migration, the practitioner list and the sheet list. LoadOK stays False
    ''' until the end, so code that checks it can tell that loading is still under way.
    ''' </summary>
    Sub SignFSE_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim lDec1 As Integer
        Dim wCouleur As Short
        Dim sLec As String
        Dim iBoutonDef As Short

        Me.Frameactualites.Visible = False

        LoadOK = False
        ' Outside TLA mode the second tab is removed, leaving only the first.
        If modeTLA Then
        Else
            If Tabstrip1.TabPages.Count > 1 Then
                Tabstrip1.TabPages.Remove(Tabstrip1.TabPages(1))
            End If
        End If

        bTabChanged = False
        bSelectChange = 0
        Call PositionnerPDT_TLA()  ' car si keyencaiss <> "" pas tlacontrole.enabled = true

        oklirevitale = 0
        oklirecps = 0

        Const lNbCar As Short = 255
        ' GetPrivateProfileString copies the value into this 255-space buffer (250 is passed as
        ' its size) and returns the number of characters copied. Strings.Left cuts the buffer to
        ' that length before CInt reads it as an OLE colour. A missing key falls back to "0".
        sLec = Space(lNbCar)

        wCouleur = GetPrivateProfileString("specia" & wspecia, "couleurpl", "0", sLec, 250, fisisoinini)
        Me.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Strings.Left(sLec, wCouleur)))
        wCouleur = GetPrivateProfileString("specia" & wspecia, "couleurpg", "0", sLec, 250, fisisoinini)
        Me.ListeFS.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Strings.Left(sLec, wCouleur)))

        ' Size and position are stored in pixels, with defaults of 637 by 404 at the top-left
        ' corner.
        Me.Width = GetPrivateProfileint("signfse", "widthn", 637, tcecini)
        Me.Height = GetPrivateProfileint("signfse", "heightn", 404, tcecini)
        Me.Top = GetPrivateProfileint("signfse", "topn", 0, tcecini)
        Me.Left = GetPrivateProfileint("signfse", "leftn", 0, tcecini)

        ' Both sides go through the same pixel-to-twip factor, so this is a pixel test: a top edge
        ' below the primary screen's height, or above zero, puts the window back at 0. The next
        ' line does the same for the left edge.
        If ImprimanteUtil._PixelsToTwipsY(Me.Top) > ImprimanteUtil._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) Or Me.Top < 0 Then Me.Top = 0
        If ImprimanteUtil._PixelsToTwipsX(Me.Left) > ImprimanteUtil._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) Or Me.Left < 0 Then Me.Left = 0
        ' The timer interval defaults to 1000 ms. A "BoutonDef" value of 2 makes bSigner the
        ' closing button; any other value, including the default 1, makes it bEnvoi.
        Timer1.Interval = GetPrivateProfileint("signfse", "timer", 1000, tcecini)
        iBoutonDef = GetPrivateProfileint("signfse", "BoutonDef", 1, tcecini)
        bSelectChange = 0
        Initselect()
        InitGrid()
        ' Runs once per workstation while the flag is missing or 1. It clears the saved ckFS5
        ' default and widens a form saved at exactly 9435 twips to 9555. It also raises columns 0,
        ' 1 and 6 to minimum widths and fixes columns 4 and 5. Writing 0 at the end stops it from
        ' running again.
        If GetPrivateProfileint("signfse", "premierlancement140", 1, tcecini) = 1 Then
            lDec1 = WritePrivateProfileString("signfse", "Check5Def", "0", tcecini)
            ckFS5.CheckState = System.Windows.Forms.CheckState.Unchecked
            If ImprimanteUtil._PixelsToTwipsX(Me.Width) = 9435 Then Me.Width = CInt(ImprimanteUtil._TwipsToPixelsX(9555))
            If ListeFS.Columns(0).Width < 47 Then ListeFS.Columns(0).Width = 47
            If ListeFS.Columns(1).Width < 33 Then ListeFS.Columns(1).Width = 33
            ListeFS.Columns(4).Width = 83 'effectif à partir du samedi 4 déc
            ListeFS.Columns(5).Width = 60 'effectif à partir du samedi 12 juin 2010
            If ListeFS.Columns(6).Width < 153 Then
                ListeFS.Columns(3).Width = 78
                ListeFS.Columns(6).Width = 153
                ListeFS.Columns(7).Width = 24
            End If
            lDec1 = WritePrivateProfileString("signfse", "premierlancement140", "0", tcecini)
        End If
        Call LoadPraticien()
        Call LoadFS()
        ' In this mode the first practitioner entry is selected right after the lists are loaded.
        If ModeRechercheLot = 1 Then comboPrat.SelectedIndex = 0 'réappel de signfse depuis la liste d'une facture à partir de la date
        ' Automatic selection is on unless the ini entry is 0; when it is on, it runs exactly as
        ' if bAuto had been clicked.
        iSelectAuto = GetPrivateProfileint("signfse", "selectauto", 1, tcecini)
        If iSelectAuto Then Call bAuto_Click(bAuto, New System.EventArgs())
        If ListeFS.RowCount > 0 Then ListeFS.ClearSelection()
        Call PositionnerBoutons(False)
        ' The default button closes the form (shown modally) once its work is done: 2 is bSigner,
        ' any other value bEnvoi. Its handler sets the form's DialogResult at its end (Mono closes
        ' a form as soon as a button's DialogResult is applied, before the button's handler runs).
        Select Case iBoutonDef
            Case 2
                boutonFermeture = bSigner
            Case Else
                boutonFermeture = bEnvoi
        End Select
        LoadOK = True
        ' Control changes made during Load may already have set the flag, so it was reset to 0
        ' before Initselect. It is set to -1 here, once everything is in place, which leaves the
        ' selection marked as changed.
        bSelectChange = -1
    End Sub


    ''' <summary>
    ''' Lays the form out from its client size: the grid, frame and tab strip stretch to the width,
    ''' and the buttons sit in two rows, 49 and 25 units above the bottom. For example, a client
    ''' area 800 high gives Hauteur 798, the upper row at 749 and the lower row at 773.
    ''' </summary>
    Private Sub SignFSE_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        Dim Longueur As Short
        Dim Hauteur As Short
        ' When the form is very small, some sizes come out negative and their assignments raise
        ' errors; those assignments are skipped and the rest of the layout still runs.
        On Error Resume Next

        Longueur = Me.ClientSize.Width
        Hauteur = Me.ClientSize.Height - 2


        Frame1.Width = Longueur - 4
        ListeFS.Width = Longueur - 4
        ' The grid fills the space from its own top down to 50 units above the bottom, leaving
        ' room for the two button rows.
        ListeFS.Height = Hauteur - ListeFS.Top - 50
        Tabstrip1.Width = Longueur - 4
        bAuto.Top = Hauteur - 49
        bSigner.Top = Hauteur - 49
        bImpARL.Top = Hauteur - 49
        bTrans.Top = Hauteur - 25
        bDelete.Top = Hauteur - 25
        bRien.Top = Hauteur - 25
        bEnvoi.Top = Hauteur - 25
        bARL.Top = Hauteur - 49
        ' btok is kept 10 units from the right edge, and bDelete's width is then set from it.
        btok.Left = Longueur - btok.Width - 10
        btok.Top = Hauteur - 25
        ' On a wide form bDelete keeps bARL's width. Otherwise it stretches from bARL's left edge
        ' up to btok, filling the gap between them.
        If Longueur > 639 + btok.Width + 4 Then
            bDelete.Width = bARL.Width
        Else
            bDelete.Width = btok.Left - bARL.Left
        End If

        ' Re-applied after every resize so that the PDT/TLA-specific controls follow the new size.
        Call PositionnerPDT_TLA()

    End Sub

End Class
End Namespace
