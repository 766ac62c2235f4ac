Option Compare Text

''' <summary>
''' With the Vitale card: the identity document seen (combo_choix). OK searches the INS; Cancel
''' with a document chosen only records the identity as validated by that document.
''' </summary>
Public Class Form_INS_CHOIX
    Inherits Form

    Public combo_choix As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 260, .Location = New Point(12, 36)}

    Public Sub New(ByVal pourValidationSeule As Boolean)
        Text = "Justificatif d'identité"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False
        ClientSize = New Size(290, 110)
        Controls.Add(New Label With {.Text = "Document d'identité présenté", .Location = New Point(12, 12), .AutoSize = True})
        combo_choix.Items.AddRange(Form_INS.DocumentsIdentite)
        Controls.Add(combo_choix)
        Dim ok As New Button With {.Text = If(pourValidationSeule, "Valider", "Rechercher l'INS"), .DialogResult = DialogResult.OK, .Location = New Point(12, 72), .Width = 120}
        Dim annuler As New Button With {.Text = "Sans appel", .DialogResult = DialogResult.Cancel, .Location = New Point(152, 72), .Width = 120}
        Controls.Add(ok) : Controls.Add(annuler)
        AcceptButton = ok : CancelButton = annuler
    End Sub

    Public Function getDoc() As String
        Return combo_choix.Text
    End Function

    ''' <summary>
    ''' Trust in the document chosen: 3 for an identity document with a photograph (passport,
    ''' identity cards, residence permit), 1 for the civil-status papers, 0 when none is chosen.
    ''' </summary>
    Public Function getNiveauDoc() As Integer
        If combo_choix.SelectedIndex < 0 Then Return 0
        Return If(combo_choix.SelectedIndex <= 2 OrElse combo_choix.SelectedIndex = 6, 3, 1)
    End Function
End Class
