<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListeDeTravail
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
		listeDeTravail1 = New Teleservices.ListeDeTravail()
		SuspendLayout()
		' 
		' listeDeTravail1
		' 
		listeDeTravail1.AutoSize = True
		listeDeTravail1.Dock = DockStyle.Fill
		listeDeTravail1.Location = New Point(0, 0)
		listeDeTravail1.Name = "listeDeTravail1"
		listeDeTravail1.Size = New Size(1025, 631)
		listeDeTravail1.TabIndex = 0
		' 
		' frmListeDeTravail
		' 
		AutoScaleMode = AutoScaleMode.Font
		ClientSize = New Size(800, 450)
		Controls.Add(listeDeTravail1)
		Text = "Liste de Travail Transversale"
		ResumeLayout(False)
		PerformLayout()
	End Sub

	Friend WithEvents listeDeTravail1 As Teleservices.ListeDeTravail
End Class
