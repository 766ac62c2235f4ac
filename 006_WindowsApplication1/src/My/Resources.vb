Namespace My.Resources
    ''' <summary>
    ''' The form's pictures. Their art did not come with the code, so each one is a blank
    ''' placeholder.
    ''' </summary>
    Friend Module Resources
        Friend ReadOnly Property gomme As Bitmap = New Bitmap(16, 16)
        Friend ReadOnly Property tc As Bitmap = New Bitmap(132, 12)
        Friend ReadOnly Property frmMsg_712 As Bitmap = New Bitmap(16, 16)
    End Module
End Namespace
