Option Strict Off
Option Explicit On
''' <summary>
''' Bulle d'aide que FrmMdi (menu ?, Aide) pose sous le champ actif, sans prendre la main ; un
''' clic la referme.
''' </summary>
Friend Class frmaide

    Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Texte de la bulle. FrmMdi l'a placée dans les coordonnées de la fenêtre active, que la
    ''' bulle, fenêtre indépendante, ramène à l'écran.
    ''' </summary>
    Public Sub setTexte(ByVal s As String)
        texte.Font = Me.Font
        texte.ForeColor = Me.ForeColor
        texte.Text = s
        If My.Forms.FrmMdi.ActiveMdiChild IsNot Nothing Then Location = My.Forms.FrmMdi.ActiveMdiChild.PointToScreen(Location)
    End Sub

    Private Sub texte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles texte.Click
        Me.Visible = False
    End Sub

End Class
