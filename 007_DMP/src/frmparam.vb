' Fixed dialog asking for a CIM-10 code and its label. Closed with OK and a code, it writes the
' pair into parentFrm's cim10 field and tbCim10 box; otherwise parentFrm is left untouched.
Option Compare Text

''' <summary>
''' The disease (CIM-10 code and label) of the document being sent; OK gives it to the sending
''' window (parentFrm).
''' </summary>
Public Class frmparam
    Inherits Form

    Public parentFrm As frmNouveauDocumentDmp
    Private tbCode As New TextBox With {.Location = New Point(90, 12), .Width = 80}
    Private tbLibelle As New TextBox With {.Location = New Point(90, 42), .Width = 300}

    Public Sub New()
        Text = "Code CIM-10"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False
        ClientSize = New Size(410, 110)
        Controls.Add(New Label With {.Text = "Code", .Location = New Point(12, 15), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Libellé", .Location = New Point(12, 45), .AutoSize = True})
        Controls.Add(tbCode) : Controls.Add(tbLibelle)
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(220, 76)}
        Dim annuler As New Button With {.Text = "Annuler", .DialogResult = DialogResult.Cancel, .Location = New Point(310, 76)}
        Controls.Add(ok) : Controls.Add(annuler)
        AcceptButton = ok : CancelButton = annuler
    End Sub

    Private Sub frmparam_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' A Cancel, Escape, window close or blank code exits before parentFrm is touched, so
        ' parentFrm needs to be set only for an OK with a code.
        If DialogResult <> DialogResult.OK Or tbCode.Text.Trim().Length = 0 Then Exit Sub
        ' 2.16.840.1.113883.6.3 : the CIM-10 code system.
        parentFrm.cim10 = New DMPLibrary.VIHF.Role(tbCode.Text.Trim().ToUpper(), tbLibelle.Text.Trim(), "2.16.840.1.113883.6.3")
        ' The code is trimmed and upper-cased and the label trimmed: " j45 " with label "Asthme"
        ' gives code J45, and the box shows "J45 Asthme".
        parentFrm.tbCim10.Text = parentFrm.cim10.code & " " & parentFrm.cim10.displayName
    End Sub
End Class
