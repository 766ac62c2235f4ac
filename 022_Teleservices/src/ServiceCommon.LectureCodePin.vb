Option Compare Text

Partial Public Module ServiceCommon

    ''' <summary>
    ''' Reads the CPS card with the PIN code typed (Teltarex frmcodecps.vb): True when the card
    ''' accepted it; the error of the reader is shown otherwise. frm is the window that asked.
    ''' </summary>
    Public Function lireCartePS_CodePin(ByVal codePin As String, ByVal frm As Form) As Boolean
        Dim ret As Integer = Fisisv32.FISISV_LireCartePS(G_resCPS, G_resVitale, codePin)
        If ret = 0 Then
            lireCartePS(G_resCPS, G_resVitale, codePin)
            Return True
        End If
        TrapSSVError(ret)
        Return False
    End Function

End Module
