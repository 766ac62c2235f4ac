''' <summary>
''' The box the QR reader types into (a keyboard wedge): a text box that takes every key, Enter
''' and Tab included, so that a code is read whole.
''' </summary>
Public Class TextBoxPourLectureQrCode
    Inherits TextBox

    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        If (keyData And Keys.KeyCode) = Keys.Enter OrElse (keyData And Keys.KeyCode) = Keys.Tab Then Return True
        Return MyBase.IsInputKey(keyData)
    End Function
End Class
