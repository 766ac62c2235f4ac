Option Compare Text
Option Strict Off
Option Explicit On
''' <summary>
''' Boîte de choix décrite par dialog_teltarex : titre, message, jusqu'à trois boutons
''' (sChoix(1..3)), une case à cocher facultative. Le bouton choisi va dans iChoixUtilisateur,
''' la case dans bCheckUtilisateur.
''' </summary>
Friend Class frmdialog

    Private Sub frmdialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim boutons() As Button = {Nothing, _choix_1, _choix_2, _choix_3}
        With dialog_teltarex
            If .sChoix Is Nothing Then .Initialize()
            Me.Text = .sFormCaption
            lmessage.Text = .sMessage
            For i As Integer = 1 To 3
                boutons(i).Text = .sChoix(i)
                boutons(i).Visible = (.sChoix(i) <> "")
            Next
            If .iChoixDef >= 1 And .iChoixDef <= 3 Then Me.AcceptButton = boutons(.iChoixDef)
            check.Text = .sCheckLib
            check.Visible = (.sCheckLib <> "")
            check.Checked = False
            ' Position donnée en twips ; 0 centre la fenêtre.
            If .lFormLeft > 0 Or .lFormTop > 0 Then
                Me.Left = Teleservices.ImprimanteUtil._TwipsToPixelsX(.lFormLeft)
                Me.Top = Teleservices.ImprimanteUtil._TwipsToPixelsY(.lFormTop)
            Else
                Me.StartPosition = FormStartPosition.CenterScreen
            End If
            .iChoixUtilisateur = 0
            .bCheckUtilisateur = False
        End With
    End Sub

    Private Sub choix_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _choix_1.Click, _choix_2.Click, _choix_3.Click
        dialog_teltarex.iChoixUtilisateur = CShort(Mid(CType(sender, Control).Name, 8))
        dialog_teltarex.bCheckUtilisateur = check.Checked
        Me.Close()
    End Sub

End Class
