' Passes the form, the fixed index 2 and the sender to ssv_ecrans.maj_cidk_click whenever
' _cidk_2's selection changes.
Partial Class frmnomenclature
    Inherits System.Windows.Forms.Form

    Private Sub _cidk_2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _cidk_2.SelectedIndexChanged
        ssv_ecrans.maj_cidk_click(Me, 2, sender)
    End Sub

End Class
