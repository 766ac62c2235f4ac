<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmresume
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents t_aide As System.Windows.Forms.PictureBox
    Public WithEvents mot_clef As System.Windows.Forms.TextBox
    Public WithEvents cconsult As System.Windows.Forms.Button
    Public WithEvents cmaquette As System.Windows.Forms.Button
    Public WithEvents cdocument As System.Windows.Forms.Button
    Public WithEvents cbiologie As System.Windows.Forms.Button
    Public WithEvents cimagerie As System.Windows.Forms.Button
    Public WithEvents ccourrier As System.Windows.Forms.Button
    Public WithEvents cdessin As System.Windows.Forms.Button
    Public WithEvents ccomplet As System.Windows.Forms.Button
    Public WithEvents BDetail As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button
    Public WithEvents imprime As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button
    Public WithEvents BPrintFSP As System.Windows.Forms.Button
    Public WithEvents efface As System.Windows.Forms.Button
    Public WithEvents tout As System.Windows.Forms.GroupBox
    Friend WithEvents lDossierRTF As CTRLTeltarex.RichTextBoxPrintCtrl
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
End Class
