' Lets the user give a tooth number for a service and hands the answer back to the caller through
' the shared BasCommun.tampon array. On load, tampon(0) chooses the mode: a value starting with
' "¤CCAM¤" opens the CCAM frame, where two-digit tooth numbers are collected into the Ldents list;
' any other value fills the cdent combo and is shown in the title. Retour stays disabled until the
' entry has an acceptable length. Pressing it writes "ok" to tampon(0) and hides the form.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ZenveLio.Strfse
Friend Class frmdent
    Inherits System.Windows.Forms.Form
    Dim num_prestation As Short
    Public KEcran As Double
    Public KEcranHorizontal As Double
    Private Sub b_Add_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_Add.Click
        ' Only exactly two characters are accepted, up to 16 teeth. The item holds the numeric
        ' value: "14" as the third entry shows "N° de la dent 3 : 14" with data 14.
        If VB.Len(TDent.Text) = 2 And Ldents.Items.Count < 16 Then
            Ldents.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem("N° de la dent " & CStr((Ldents.Items.Count + 1)) & " : " & TDent.Text, CInt(Val(TDent.Text))))
            Retour.Enabled = True
        End If
    End Sub
    Private Sub b_Suppr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_Suppr.Click
        If MsgBox("Voulez-vous vraiment supprimer toute la liste ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Ldents.Items.Clear()
            Retour.Enabled = False
        End If
    End Sub
    Private Sub cdent_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cdent.TextChanged
        ' An empty or two-character entry can be confirmed, but one character cannot.
        Retour.Enabled = VB.Len(cdent.Text) = 0 Or VB.Len(cdent.Text) = 2
    End Sub
    Private Sub cdent_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cdent.SelectedIndexChanged
        If cdent.Text = "" Then
            Retour.Enabled = False
        Else
            Retour.Enabled = True
        End If
    End Sub
    Private Sub cdent_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cdent.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Modifier flags sit above bit 16 of KeyData, so Ctrl+A (&H20041) gives 2, the VB6-style
        ' shift mask.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        bascontrole.boite_keydown(KeyCode, Shift, cdent)
    End Sub
    Private Sub cdent_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cdent.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Enter confirms straight away, but only when the length would also enable Retour.
        If KeyAscii = 13 Then
            KeyAscii = 0
            If VB.Len(cdent.Text) = 0 Or VB.Len(cdent.Text) = 2 Then retour_Click(Retour, New System.EventArgs())
        End If
        Select Case KeyAscii
            Case 8, 13 ' BACKSPACE ,RETURN
            ' Digits and space are kept only while the text is shorter than two characters.
            Case 48 To 57, 32
                If VB.Len(cdent.Text) >= 2 Then
                    KeyAscii = 0
                End If
            Case Else
                KeyAscii = 0
        End Select
        If KeyAscii = 0 Then
            BasSysteme.sp_beep()
        End If
        ' A zeroed key becomes Chr(0) and is marked handled, so no character reaches the combo.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Public Sub frmdent_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        bascommun_frm.DebutFormActivate(Me)
        Retour.Enabled = False
        cdent.Focus()
        If cdent.Items.Count > 0 Then cdent.SelectedIndex = 0
        ' In CCAM mode, focus moves on from cdent to the tooth entry box.
        If FrCCAM.Visible Then TDent.Focus()
        bascommun_frm.FinFormActivate(Me, False)
    End Sub
    Public Sub frmdent_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        bascommun_frm.DebutFormLoad(Me, False)
        If VB.Left(BasCommun.tampon(0), 6) = "¤CCAM¤" Then
            ' "¤CCAM¤" is six characters, so for "¤CCAM¤3" the value read from position 7 is 3,
            ' which indexes facfse.prest.
            num_prestation = CShort(Val(VB.Mid(BasCommun.tampon(0), 7)))
            FrCCAM.Visible = True
            Me.Text = Me.Text & " Prestation : " & facfse.prest(num_prestation).presta_Renamed
            Ldents.Items.Clear()
            TDent.Text = ""
        Else
            bascontrole.boite_load(cdent, "med_b_dent")
            Me.Text = Me.Text & (" Prestation : " + BasCommun.tampon(0))
        End If
    End Sub
    Private Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Retour.Click
        Dim i As Short

        ' "ok" tells the caller that the user confirmed.
        BasCommun.tampon(0) = "ok"
        If FrCCAM.Visible = False Then
            BasCommun.tampon(1) = cdent.Text
        Else
            For i = 0 To Ldents.Items.Count - 1
            Next i
        End If
        ' The form is hidden rather than closed, so the caller can still read its state after
        ' tampon is set.
        Me.Hide()


    End Sub
    Private Sub TDent_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TDent.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)


        ' Enter adds the typed tooth to the list, and the key is still passed on to the box.
        If KeyAscii = 13 Then 'RETURN
            b_Add_Click(b_Add, New System.EventArgs())
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If


    End Sub
    Public Sub frmdent_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        bascommun_frm.FinFormDeactivate(Me, "")

    End Sub
    Public Sub frmdent_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        bascommun_frm.FinFormUnload(Me)

    End Sub
End Class
