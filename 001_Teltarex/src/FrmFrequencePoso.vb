Public Class FrmFrequencePoso

    ''' <summary>
    ''' Values start at 117, so a tf left at 0 matches no case: Load keeps the designer range 0–180
    ''' and the label never changes.
    ''' </summary>
    Public Enum typeFrequence
        minutes = 117
        heures = 118
        jours = 119
        semaines = 120
        mois = 121
    End Enum

    Public tf As typeFrequence
    Public valeur As Double = 0.0


    Private Sub btOk_Click(sender As Object, e As EventArgs) Handles btOk.Click
        ' Only OK sets valeur; Annuler leaves it as the caller passed it.
        Me.valeur = Me.TrackBar1.Value
        Me.Close()
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Me.Close()
    End Sub

    Private Sub btMinutes_Click(sender As Object, e As EventArgs) Handles btMinutes.Click
        Me.TrackBar1.Minimum = 5
        Me.TrackBar1.Maximum = 180
        Me.TrackBar1.TickFrequency = 5
        ' Midpoint of each range: 90 minutes, 36 hours, 45 days, 6 weeks or 6 months.
        Me.TrackBar1.Value = CInt(Me.TrackBar1.Maximum / 2)
        tf = typeFrequence.minutes
        ' Setting Value in code does not raise Scroll, so it is called here to snap and relabel.
        TrackBar1_Scroll(sender, e)
    End Sub

    Private Sub btHeures_Click(sender As Object, e As EventArgs) Handles btHeures.Click
        Me.TrackBar1.Minimum = 1
        Me.TrackBar1.Maximum = 72
        Me.TrackBar1.TickFrequency = 1
        Me.TrackBar1.Value = CInt(Me.TrackBar1.Maximum / 2)
        tf = typeFrequence.heures
        TrackBar1_Scroll(sender, e)
    End Sub

    Private Sub btJours_Click(sender As Object, e As EventArgs) Handles btJours.Click
        Me.TrackBar1.Minimum = 1
        Me.TrackBar1.Maximum = 90
        Me.TrackBar1.TickFrequency = 1
        Me.TrackBar1.Value = CInt(Me.TrackBar1.Maximum / 2)
        tf = typeFrequence.jours
        TrackBar1_Scroll(sender, e)
    End Sub

    Private Sub btSemaines_Click(sender As Object, e As EventArgs) Handles btSemaines.Click
        Me.TrackBar1.Minimum = 1
        Me.TrackBar1.Maximum = 12
        Me.TrackBar1.TickFrequency = 1
        Me.TrackBar1.Value = CInt(Me.TrackBar1.Maximum / 2)
        tf = typeFrequence.semaines
        TrackBar1_Scroll(sender, e)
    End Sub

    Private Sub btMois_Click(sender As Object, e As EventArgs) Handles btMois.Click
        Me.TrackBar1.Minimum = 1
        Me.TrackBar1.Maximum = 12
        Me.TrackBar1.TickFrequency = 1
        Me.TrackBar1.Value = CInt(Me.TrackBar1.Maximum / 2)
        tf = typeFrequence.mois
        TrackBar1_Scroll(sender, e)
    End Sub

    Private Sub TrackBar1_Scroll(sender As Object, e As EventArgs) Handles TrackBar1.Scroll

        ' Snaps to the nearest multiple of TickFrequency: for minutes, 47 / 5 = 9.4 rounds to 9,
        ' giving 45. Other units step by 1.
        Me.TrackBar1.Value = Me.TrackBar1.TickFrequency * Convert.ToInt32(Math.Round(TrackBar1.Value * 1.0 / Me.TrackBar1.TickFrequency))

        Select Case Me.tf
            Case typeFrequence.minutes
                Me.lFreq.Text = "Toutes les " & Me.TrackBar1.Value & " Minutes"
            Case typeFrequence.heures
                Me.lFreq.Text = "Toutes les " & Me.TrackBar1.Value & " Heures"
            Case typeFrequence.jours
                Me.lFreq.Text = "Tous les " & Me.TrackBar1.Value & " Jours"
            Case typeFrequence.semaines
                Me.lFreq.Text = "Toutes les " & Me.TrackBar1.Value & " Semaines"
            Case typeFrequence.mois
                Me.lFreq.Text = "Tous les " & Me.TrackBar1.Value & " Mois"
        End Select
    End Sub

    Private Sub FrmFrequencePoso_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Select Case Me.tf
            Case typeFrequence.minutes
                btMinutes_Click(sender, e)
            Case typeFrequence.heures
                btHeures_Click(sender, e)
            Case typeFrequence.jours
                btJours_Click(sender, e)
            Case typeFrequence.semaines
                btSemaines_Click(sender, e)
            Case typeFrequence.mois
                btMois_Click(sender, e)
        End Select

        ' Runs after the unit button so valeur is checked against that unit's range; 100 hours is
        ' out of range and leaves the midpoint.
        If valeur > 0.0 And valeur >= TrackBar1.Minimum And valeur <= TrackBar1.Maximum Then
            TrackBar1.Value = CInt(valeur)
            TrackBar1_Scroll(sender, e)
        End If
    End Sub
End Class
