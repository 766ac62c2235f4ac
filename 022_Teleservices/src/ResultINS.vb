' Builds the whole dialog in its constructor: one label holds every trait as a line of text, and a
' single OK button carries DialogResult.OK. Nothing is read back from the form after it is shown.
Option Compare Text

''' <summary>
''' The identity the INSi service returned: INS, OID and traits.
''' </summary>
Public Class ResultINS
    Inherits Form

    Public Sub New(ByVal individu As INDIVIDU_INS)
        Text = "Identité nationale de santé"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False
        ClientSize = New Size(420, 230)
        Dim ins As String = ""
        Dim oid As String = ""
        ' Only the first ins_histo entry is shown. With an empty history, the INS and OID lines
        ' keep their captions with nothing after them. For example, num_identifiant "123" and cle
        ' "45" give "INS : 123 45".
        If individu.ins_histo.Count > 0 Then
            ins = individu.ins_histo(0).num_identifiant & " " & individu.ins_histo(0).cle
            oid = individu.ins_histo(0).OID
        End If
        Dim texte As String = "INS : " & ins & vbCrLf & "OID : " & oid & vbCrLf & "Nom de naissance : " & individu.nom_naissance & vbCrLf &
            "Prénom(s) : " & individu.prenoms & vbCrLf & "Sexe : " & individu.sexe & vbCrLf & "Date de naissance : " & individu.DateNaissance & vbCrLf &
            "Lieu de naissance : " & individu.LieuNaissance & vbCrLf & "Justificatif : " & individu.TypeValidation
        Controls.Add(New Label With {.Text = texte, .Location = New Point(12, 12), .Size = New Size(396, 170)})
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(330, 195)}
        Controls.Add(ok)
        ' AcceptButton lets the Enter key press OK, which closes the form with DialogResult.OK.
        AcceptButton = ok
    End Sub
End Class
