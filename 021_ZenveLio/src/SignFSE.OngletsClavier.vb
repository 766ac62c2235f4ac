Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Teleservices

Namespace ZenveLio
''' <summary>
''' Handlers of SignFSE that the first commit did not have: the grid's double click and keys,
''' the form's keys, the tab change, the connection-wait timer, and the placing of the PdT or
''' TLA button rows. Written from what the rest of the form reads (bTabChanged, bSelectChange,
''' tabstrpt, Initselect, Timer1_Tick) and from OutBox, which has the same timers and grid.
''' </summary>
Partial Public Class SignFSE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Patient of the TLA "retour de visite" (bTLA3). Empty means every patient of the practitioner;
    ''' nothing in the form narrows it yet.
    ''' </summary>
    Private regimePatient As String = ""
    Private caissePatient As String = ""
    Private centrePatient As String = ""

    ''' <summary>Last characters typed in the grid, as in OutBox.</summary>
    Private frappesListe As String = ""

    ''' <summary>
    ''' True when the selected tab is the TLA one. Tab captions are compared, as everywhere else in
    ''' the form (Initselect, PositionnerBoutons, ListeFS_CellClick).
    ''' </summary>
    Private Function ongletTLA() As Boolean
        If Tabstrip1 Is Nothing OrElse Tabstrip1.SelectedTab Is Nothing Then Return False
        Return InStr(1, Tabstrip1.SelectedTab.Text, "TLA", CompareMethod.Text) <> 0
    End Function

    ''' <summary>
    ''' Shows the PdT buttons on the PdT tab and the TLA buttons on the TLA tab, in the same two rows
    ''' (SignFSE_Resize moves the PdT rows; the TLA rows follow them here). Outside TLA mode the TLA
    ''' buttons are never shown. btok stays in both.
    ''' </summary>
    Private Sub PositionnerPDT_TLA()
        Dim tla As Boolean = modeTLA AndAlso ongletTLA()
        Dim pdt() As System.Windows.Forms.Button = {bAuto, bSigner, bImpARL, bARL, bRien, bEnvoi, bTrans, bDelete}
        Dim rangHaut() As System.Windows.Forms.Button = {bTLA1, bTLA3, bTLA5, bTLA7}
        Dim rangBas() As System.Windows.Forms.Button = {bTLA2, bTLA4, bTLA6, bTLA8}
        Dim b As System.Windows.Forms.Button

        For Each b In pdt
            If b IsNot Nothing Then b.Visible = Not tla
        Next
        For Each b In rangHaut
            If b IsNot Nothing Then
                b.Top = bAuto.Top
                b.Visible = tla
            End If
        Next
        For Each b In rangBas
            If b IsNot Nothing Then
                b.Top = bRien.Top
                b.Visible = tla
            End If
        Next
    End Sub

    ''' <summary>Remembers the tab shown before the click, so a click on the same tab changes nothing.</summary>
    Private Sub Tabstrip1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tabstrip1.MouseDown
        tabstrpt = CShort(Tabstrip1.SelectedIndex)
    End Sub

    ''' <summary>
    ''' A new tab (by mouse or keyboard): read that tab's default filters once, swap the button rows
    ''' and let Timer1_Tick reload the list and run that tab's automatic selection (bTabChanged).
    ''' Nothing runs while Load is still removing the TLA page.
    ''' </summary>
    Private Sub Tabstrip1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabstrip1.SelectedIndexChanged
        If Not LoadOK Then Exit Sub
        tabstrpt = CShort(Tabstrip1.SelectedIndex)
        bTabChanged = True
        Initselect()
        PositionnerPDT_TLA()
        bSelectChange = -1
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Counts the connection wait down once a second (Interval 1000). RASconnexion starts this
    ''' timer and loops on DoEvents until attenteconnexion reaches 0, so the timer must stop it.
    ''' </summary>
    Private Sub Timerconnexion_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timerconnexion.Tick
        attenteconnexion = attenteconnexion - 1
        If attenteconnexion <= 0 Then Timerconnexion.Enabled = False
    End Sub

    ''' <summary>
    ''' The selection mark is toggled by ListeFS_CellClick, which runs for the same click; a second
    ''' toggle here would undo it. Only a click on the selection column refreshes the buttons.
    ''' </summary>
    Private Sub ListeFS_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ListeFS.CellContentClick
        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex = 7 Then PositionnerBoutons(False)
    End Sub

    ''' <summary>
    ''' On the PdT tab, a double click on an invoice with an acknowledgement shows the ARL (as bARL).
    ''' Invoices without one, the header row and the TLA tab do nothing more than the two clicks.
    ''' </summary>
    Private Sub ListeFS_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ListeFS.CellDoubleClick
        On Error GoTo fin
        If e.RowIndex < 0 OrElse e.ColumnIndex = 7 Then Exit Sub
        If ongletTLA() Then Exit Sub
        If rsfse Is Nothing OrElse (rsfse.EOF And rsfse.BOF) Then Exit Sub
        Dim code As Integer = CInt(Val(ListeFS.Rows(e.RowIndex).Cells(0).Value))
        rsfse.FindFirst("SDES_CODE = " & CStr(code))
        If rsfse.NoMatch Then Exit Sub
        If NullDonneZero(rsfse.Fields("SDES_ARL")) <> 0 Then TransVisuARL(code)
fin:
    End Sub

    ''' <summary>
    ''' Space toggles the selection mark of the current row, like a click in column 7 (with the same
    ''' checks). The last ten characters are kept as in OutBox; no typed command is defined here.
    ''' </summary>
    Private Sub ListeFS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeFS.KeyPress
        frappesListe = VB.Right(frappesListe & e.KeyChar, 10)
        If e.KeyChar = " "c AndAlso ListeFS.CurrentRow IsNot Nothing Then
            Dim ligne As Integer = ListeFS.CurrentRow.Index
            ListeFS.Rows(ligne).Selected = True
            ListeFS_CellClick(ListeFS, New System.Windows.Forms.DataGridViewCellEventArgs(7, ligne))
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' F5 reloads the list (through Timer1_Tick). Escape is left to CancelButton (btok).
    ''' KeyPreview is set in InitializeComponent so the form sees keys typed in its controls.
    ''' </summary>
    Private Sub SignFSE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F5 Then
            bSelectChange = -1
            Timer1.Enabled = True
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in one of the filter boxes applies the filters at once instead of waiting for the next
    ''' tick; other keys go on to the control.
    ''' </summary>
    Private Sub SignFSE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(13) AndAlso TypeOf Me.ActiveControl Is System.Windows.Forms.TextBox Then
            bSelectChange = -1
            Timer1_Tick(Timer1, System.EventArgs.Empty)
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
