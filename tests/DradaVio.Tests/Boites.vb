''' <summary>
''' Answers the message boxes the code under test opens, one answer (the button's text) a box, in
''' order, from a timer that runs inside the box's own modal loop. A box beyond those answers is
''' counted in Inattendues and let go with Cancel, No or OK, so that a test fails instead of waiting.
''' </summary>
Friend Class Boites
    Implements IDisposable
    Private WithEvents minuteur As New Timer With {.Interval = 100}
    Private ReadOnly reponses As New Queue(Of String)
    Public Inattendues As Integer

    Public Sub New(ParamArray boutons() As String)
        For Each b As String In boutons
            reponses.Enqueue(b)
        Next
        minuteur.Start()
    End Sub

    Private Sub minuteur_Tick(sender As Object, e As EventArgs) Handles minuteur.Tick
        For Each f As Form In Application.OpenForms
            If f.GetType().Name.Contains("MessageBox") AndAlso f.Visible Then
                Dim boutons As List(Of Button) = f.Controls.OfType(Of Button)().ToList()
                Dim choix As Button
                If reponses.Count > 0 Then
                    choix = boutons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = reponses.Peek())
                    If choix Is Nothing Then Continue For
                    reponses.Dequeue()
                Else
                    Inattendues += 1
                    choix = (From t In {"Cancel", "No", "OK"} From b In boutons Where b.Text.Replace("&", "") = t Select b).First()
                End If
                choix.PerformClick()
                Exit Sub
            End If
        Next
    End Sub

    Public ReadOnly Property Restantes As Integer
        Get
            Return reponses.Count
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        minuteur.Stop()
        minuteur.Dispose()
    End Sub
End Class
