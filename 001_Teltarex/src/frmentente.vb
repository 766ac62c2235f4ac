' Modal-style dialog that collects a prior-agreement reason from a combo box and a request date.
' maj_bouton_frm keeps the Retour button disabled, and puts the missing item in the title, until
' both values are valid. Retour leaves "ok", the chosen item's data and the date text in
' BasCommun.tampon(0..2), then hides the form instead of closing it. Each activation clears both
' inputs, so every display starts empty.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmentente
    Inherits System.Windows.Forms.Form

    Public KEcran As Double
    Public KEcranHorizontal As Double

    ''' <summary>
    ''' Checks run in order and the first failure wins: no reason selected, then a date that is not
    ''' valid, then a date later than sDateJour. The button is enabled only when all three pass.
    ''' </summary>
    Private Sub maj_bouton_frm()
        Retour.Enabled = True
        Me.Text = "Entente Préalable"
        If centente.SelectedIndex < 0 Then
            Retour.Enabled = False
            Me.Text = "Entente Préalable - Saisir un motif"
        ElseIf Not IsDate(tdate.Text) Then
            Retour.Enabled = False
            Me.Text = "Entente Préalable - Saisir la date de la demande"
        ElseIf DateDiff(Microsoft.VisualBasic.DateInterval.Day, CDate(tdate.Text), CDate(sDateJour)) < 0 Then
            Retour.Enabled = False
            Me.Text = "Entente Préalable - Date postérieure à la date du jour"
        End If
    End Sub
    Private Sub centente_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles centente.TextChanged
        maj_bouton_frm()
    End Sub
    Private Sub centente_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles centente.SelectedIndexChanged
        maj_bouton_frm()
    End Sub
    Public Sub frmentente_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        bascommun_frm.DebutFormActivate(Me)
        ' Clearing both fields fires their change handlers. The explicit maj_bouton_frm call after
        ' FinFormActivate then leaves the button disabled and the title asking for a reason.
        centente.Focus()
        centente.SelectedIndex = -1
        tdate.Text = ""

        bascommun_frm.FinFormActivate(Me, False)
        maj_bouton_frm()

    End Sub
    Public Sub frmentente_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        bascommun_frm.DebutFormLoad(Me, False)

        ' Fills the combo once at load. Each item's ItemData carries the value later returned in
        ' tampon(1).
        init_combo_entente(centente, False)

    End Sub
    Private Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Retour.Click
        BasCommun.tampon(0) = "ok"
        ' SelectedIndex is never negative here, because maj_bouton_frm disables Retour while
        ' nothing is selected.
        BasCommun.tampon(1) = VB6.GetItemData(centente, centente.SelectedIndex)
        BasCommun.tampon(2) = tdate.Text
        ' Hiding keeps the form instance and its filled combo for reuse. The fields are wiped
        ' again on the next activation.
        Me.Hide()
    End Sub

    Private Sub Text1_Change()

    End Sub
    Private Sub Tdate_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tdate.TextChanged
        maj_bouton_frm()
    End Sub
    Private Sub tdate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tdate.Enter
        ' Tag holds the text as it was when the field gained focus.
        tdate.Tag = tdate.Text

    End Sub

    Private Sub tdate_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tdate.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' date_keypress may change KeyAscii. If it sets KeyAscii to 0, the keystroke is marked
        ' handled so the character never reaches the text box.
        commun_UI.date_keypress(tdate, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub tdate_KeyUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tdate.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        commun_UI.date_keyup(tdate)
    End Sub

    Private Sub tdate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tdate.Leave
        ' Re-checks on leaving the field, in addition to each text change.
        maj_bouton_frm()
    End Sub

    Public Sub frmentente_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        bascommun_frm.FinFormDeactivate(Me, "")

    End Sub
    Public Sub frmentente_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        bascommun_frm.FinFormUnload(Me)

    End Sub
End Class
