' Shows how the support end date in mAssistantSupport.maCorrespondance.finPeriode compares with
' today, colouring the message by how close that date is, and lets the user start a remote
' assistance session. Load runs the date check once, and the two buttons pass a tool name and
' FrmMdi to lancerTeleassistance.
Imports Teleservices

Public Class prolongationAssistanceExpiree

    Private Sub brFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles brFermer.Click
        Me.Close()
    End Sub


    Private Sub prolongationAssistanceExpiree_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' If finPeriode is not a valid date, the message is left untouched and focus is not moved
        ' to brFermer.
        If IsDate(mAssistantSupport.maCorrespondance.finPeriode) Then
            Dim laDate As Date
            laDate = CDate(mAssistantSupport.maCorrespondance.finPeriode)
            Dim leTS As New TimeSpan
            ' Now minus the end date is positive once the end date has passed; for example, an end
            ' date 10 days ago gives about 10, so the expired message is shown in maroon and
            ' lblAppel is hidden.
            leTS = Date.Now.Subtract(laDate)
            If leTS.TotalDays > 0 Then
                tbExpire.Text = "Votre assistance est expirée depuis le " & laDate.ToString("dd MMMM yyyy") & ", veuillez contacter le service commercial DALNERIA au 01 23 45 67 89 pour reprendre une assistance"
                tbExpire.ForeColor = Color.Maroon
                lblAppel.Visible = False
            Else
                ' More than 30 days left shows green, and 0 to 30 days shows orange; for example,
                ' an end date 12 days ahead gives about -12, which is not below -30, so the
                ' message is orange.
                If leTS.TotalDays < -30 Then
                    tbExpire.ForeColor = Color.Green
                    tbExpire.Text = "Votre assistance est valide jusqu'au " & laDate.ToString("dd MMMM yyyy")
                Else
                    tbExpire.ForeColor = Color.Orange
                    tbExpire.Text = "Votre assistance est valide jusqu'au " & laDate.ToString("dd MMMM yyyy")
                End If
                lblAppel.Visible = True

            End If

            brFermer.Select()
        End If
    End Sub


    Private Sub btAssistance_Click(sender As Object, e As EventArgs) Handles btAssistance.Click
        lancerTeleassistance("Teamviewer", FrmMdi)
    End Sub

    Private Sub btAnyDesk_Click(sender As Object, e As EventArgs) Handles btAnyDesk.Click
        lancerTeleassistance("AnyDesk", FrmMdi)
    End Sub


End Class
