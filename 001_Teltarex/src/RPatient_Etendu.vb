' Dialog that collects extended patient details: insurance number with its key, birth name, first
' name and birth date. Typing reformats the number and date, and paints fields red while the
' number-key pair or the date fails validation. Only the confirm button sets valide, so a caller
' can read it after the form closes to tell a confirmation from a plain close.
Imports System.Windows.Forms
Public Class RPatient_Etendu

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stays False unless Button1 passed its check; closing the form any other way leaves it False.
    ''' </summary>
    Public valide As Boolean = False

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' An empty insurance number skips the check, so the form can be confirmed without one, and
        ' the key is then not checked at all.
        If NumAssureTextBox.Text.Length > 0 Then
            If Not Teleservices.accesAdr.isNirEtCleValide(NumAssureTextBox.Text, cleTextBox.Text) Then
                MsgBox("Attention : numéro d'assuré ou clé non valide!")
                Exit Sub
            End If
        End If
        valide = True
        Me.Close()
    End Sub

    Private Sub tbNomNaiss_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbNomNaiss.Leave
        tbNomNaiss.Text = tbNomNaiss.Text.ToUpper()
    End Sub

    Private Sub tbPrenom1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbPrenom1.Leave
        tbPrenom1.Text = tbPrenom1.Text.ToUpper()
    End Sub

    Private Sub RPatient_Etendu_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub NumAssureTextBox_TextChanged(sender As Object, e As EventArgs) Handles NumAssureTextBox.TextChanged
        NumAssureTextBox.Text = Teleservices.interface_generale.trtNIRChange(NumAssureTextBox.Text)
        ' Replacing Text resets the caret, so it is moved back to the end to let typing continue.
        NumAssureTextBox.SelectionStart = NumAssureTextBox.Text.Length
        ' Colouring waits until a key has been typed, so a half-entered number is not flagged red.
        If cleTextBox.Text.Length > 0 Then
            If Teleservices.accesAdr.isNirEtCleValide(NumAssureTextBox.Text, cleTextBox.Text) Then
                NumAssureTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)
                cleTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)
            Else
                NumAssureTextBox.ForeColor = ColorTranslator.FromOle(vbRed)
                cleTextBox.ForeColor = ColorTranslator.FromOle(vbRed)
            End If
        End If
    End Sub

    Private Sub cleTextBox_TextChanged(sender As Object, e As EventArgs) Handles cleTextBox.TextChanged
        ' Unlike the number handler, this checks even when the key box is emptied, so clearing the
        ' key can turn both boxes red.
        If Teleservices.accesAdr.isNirEtCleValide(NumAssureTextBox.Text, cleTextBox.Text) Then
            cleTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)
            NumAssureTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)
        Else
            cleTextBox.ForeColor = ColorTranslator.FromOle(vbRed)
            NumAssureTextBox.ForeColor = ColorTranslator.FromOle(vbRed)
        End If
    End Sub

    Private Sub tbDateNaiss_TextChanged(sender As Object, e As EventArgs) Handles DateNaissanceTextBox.TextChanged
        DateNaissanceTextBox.Text = Teleservices.interface_generale.trtdatechange(DateNaissanceTextBox)
        If Not IsDate(DateNaissanceTextBox.Text) Then
            DateNaissanceTextBox.ForeColor = ColorTranslator.FromOle(vbRed)
        Else
            DateNaissanceTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)
        End If
    End Sub
End Class
