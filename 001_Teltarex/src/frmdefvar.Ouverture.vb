' Sets up the form when it opens and forwards its type choices. The stype_2 to stype_5 handlers
' pass the chosen index to stype_Click. On Shown, the form disables the classe controls and then
' re-enables only those allowed for the mode in tampon(0). An unknown mode goes to gestion_arret.
' Otherwise the choix_0 to choix_9 boxes get shared key handlers. Text compare makes string
' matches case-insensitive.
Option Compare Text

Partial Friend Class frmdefvar
    Inherits System.Windows.Forms.Form

    Private Sub _stype_2_CheckedChanged(sender As Object, e As EventArgs) Handles _stype_2.CheckedChanged
        ' CheckedChanged fires both when a button is checked and when it is unchecked, so only the
        ' newly selected button calls stype_Click, and always with True.
        If sender.checked Then
            Call stype_Click(2, IIf(sender.Checked, True, False))
        End If
    End Sub
    Private Sub _stype_3_CheckedChanged(sender As Object, e As EventArgs) Handles _stype_3.CheckedChanged
        If sender.checked Then
            Call stype_Click(3, IIf(sender.Checked, True, False))
        End If
    End Sub

    Private Sub _stype_4_CheckedChanged(sender As Object, e As EventArgs) Handles _stype_4.CheckedChanged
        If sender.checked Then
            Call stype_Click(4, IIf(sender.Checked, True, False))
        End If
    End Sub

    Private Sub _stype_5_CheckedChanged(sender As Object, e As EventArgs) Handles _stype_5.CheckedChanged
        If sender.checked Then
            Call stype_Click(5, IIf(sender.Checked, True, False))
        End If
    End Sub


    Private Sub frmdefvar_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        bascommun_frm.DebutFormLoad(Me, False)
        ' Each time the form is shown, mem_n is reset to a one-element array, which drops any
        ' earlier contents.
        ReDim mem_n(0)

        ' All six mode-dependent classe entries are disabled first, so only the ones named in the
        ' matching case end up enabled.
        classe(5).Enabled = False
        classe(1).Enabled = False
        classe(2).Enabled = False
        classe(3).Enabled = False
        classe(4).Enabled = False
        classe(9).Enabled = False

        ' Under Option Compare Text, "DEF_VAR" also matches the def_var case and enables classe 1
        ' to 5 and 9.
        Select Case tampon(0)
            Case "def_maquette"
                classe(1).Enabled = True
                classe(4).Enabled = True
                classe(9).Enabled = True
            Case "bio"
                classe(4).Enabled = True
            Case "med"
                classe(5).Enabled = True 'en réalité med et emission
            Case "image"
                classe(3).Enabled = True
            Case "para"
                classe(2).Enabled = True
            Case "def_var"
                classe(5).Enabled = True
                classe(1).Enabled = True
                classe(2).Enabled = True
                classe(3).Enabled = True
                classe(4).Enabled = True
                classe(9).Enabled = True
            Case Else
                ' The Exit Sub skips the key-handler wiring below, so for an unknown mode the
                ' choix boxes get no KeyPress or KeyUp handling.
                gestion_arret(ActiveForm.Name, "form_load", tampon(0))
                Exit Sub
        End Select

        ' All ten choix boxes share one KeyPress handler and one KeyUp handler.
        AddHandler _choix_0.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_0.KeyUp, AddressOf choix_KeyUp

        AddHandler _choix_1.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_1.KeyUp, AddressOf choix_KeyUp

        AddHandler _choix_2.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_2.KeyUp, AddressOf choix_KeyUp

        AddHandler _choix_3.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_3.KeyUp, AddressOf choix_KeyUp

        AddHandler _choix_4.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_4.KeyUp, AddressOf choix_KeyUp

        AddHandler _choix_5.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_5.KeyUp, AddressOf choix_KeyUp

        AddHandler _choix_6.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_6.KeyUp, AddressOf choix_KeyUp

        AddHandler _choix_7.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_7.KeyUp, AddressOf choix_KeyUp

        AddHandler _choix_8.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_8.KeyUp, AddressOf choix_KeyUp
        AddHandler _choix_9.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_9.KeyUp, AddressOf choix_KeyUp
    End Sub
    Private Sub cnom_StyleChanged(sender As Object, e As EventArgs) Handles cnom.StyleChanged

    End Sub
End Class
