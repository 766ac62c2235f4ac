Option Strict Off
Option Explicit On

' Fenêtre principale, cachée : elle porte le terminal de paiement et l'icône de la barre des
' tâches, dont le menu lance un paiement ou les fonctions du terminal.
Friend Class frmTerminalCB

    ' Le contrôle du terminal, appelé sans type par FISI_CB
    Private terminal As Object

    Private Sub frmTerminalCB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        terminal = New BrasaVelOcx.BrasaVel()
        AscomCB_Demarrer(Me, terminal, My.Application.Info.AssemblyName)
        AjouterSysTray(Me, cTitre)
    End Sub

    Private Sub frmTerminalCB_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Hide()
    End Sub

    ' L'icône renvoie la souris en WM_MOUSEMOVE, le message de la souris à la place de X.
    Private Sub frmTerminalCB_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Select Case e.X
            Case WM_LBUTTONUP, WM_RBUTTONUP
                MenuSysTray.Show(Cursor.Position)
        End Select
    End Sub

    Private Sub MenuPaiement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuPaiement.Click
        Dim sMontant As String = InputBox("Montant du paiement en euros :", cTitre)
        If sMontant = "" Then Exit Sub
        AscomCB_Payer(Me, terminal, Val(Replace(sMontant, ",", ".")), ACBS_DEV_EURO)
        ReponseTerminal()
    End Sub

    Private Sub MenuFonctions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFonctions.Click
        AscomCB_Fonctions(Me, terminal)
        ReponseTerminal()
    End Sub

    ' Le paiement et les fonctions ne rendent rien : la réponse est celle que garde le terminal.
    Private Sub ReponseTerminal()
        If terminal.GetLastError = ACBS_ERR_OK Then
            MsgBox(terminal.GetErrorMessage(ACBS_ERR_OK), MsgBoxStyle.Information, cTitre)
        Else
            MsgBox(terminal.GetErrorMessage(terminal.GetLastError), MsgBoxStyle.Exclamation, cTitre)
        End If
    End Sub

    Private Sub MenuQuitter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuQuitter.Click
        Close()
    End Sub

    Private Sub frmTerminalCB_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        AscomCB_Arreter(terminal)
        EffacerSysTray()
    End Sub

End Class
