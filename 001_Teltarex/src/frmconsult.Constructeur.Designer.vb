Partial Class frmconsult
    Inherits System.Windows.Forms.Form

    Friend printer As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
    Friend UtiliseAdrText As New System.Windows.Forms.Label

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Il peut être modifié à l'aide du Concepteur Windows Form.  
    'Ne le modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
        Me.MdiParent = My.Forms.FrmMdi
        My.Forms.FrmMdi.Show()
    End Sub

    'La méthode substituée Dispose de la forme pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents TMessage As System.Windows.Forms.Label
End Class
