<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmtiers
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents montant As System.Windows.Forms.TextBox
    Public WithEvents annule_frm As System.Windows.Forms.Button
    Public WithEvents ok As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents patient As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents caisse As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents date_Renamed As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmtiers))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SSFrame1 = New System.Windows.Forms.GroupBox
        Me.montant = New System.Windows.Forms.TextBox
        Me.annule_frm = New System.Windows.Forms.Button
        Me.ok = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.patient = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.caisse = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.date_Renamed = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.SSFrame1.SuspendLayout()
        Me.SuspendLayout()
        Me.ToolTip1.Active = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Règlement partiel en tiers payant"
        Me.ClientSize = New System.Drawing.Size(442, 126)
        Me.Location = New System.Drawing.Point(151, 214)
        Me.ControlBox = False
        Me.KeyPreview = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Enabled = True
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmtiers"
        Me.SSFrame1.Text = ""
        Me.SSFrame1.Size = New System.Drawing.Size(441, 121)
        Me.SSFrame1.Location = New System.Drawing.Point(0, 0)
        Me.SSFrame1.TabIndex = 0
        Me.SSFrame1.Name = "SSFrame1"
        Me.montant.AutoSize = False
        Me.montant.Size = New System.Drawing.Size(95, 19)
        Me.montant.Location = New System.Drawing.Point(98, 96)
        Me.montant.TabIndex = 1
        Me.montant.Text = "Text1"
        Me.montant.AcceptsReturn = True
        Me.montant.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.montant.BackColor = System.Drawing.SystemColors.Window
        Me.montant.CausesValidation = True
        Me.montant.Enabled = True
        Me.montant.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant.HideSelection = True
        Me.montant.ReadOnly = False
        Me.montant.MaxLength = 0
        Me.montant.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.montant.MultiLine = False
        Me.montant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.montant.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.montant.TabStop = True
        Me.montant.Visible = True
        Me.montant.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.montant.Name = "montant"
        Me.annule_frm.Text = "Annuler"
        Me.annule_frm.Size = New System.Drawing.Size(85, 24)
        Me.annule_frm.Location = New System.Drawing.Point(338, 56)
        Me.annule_frm.TabIndex = 2
        Me.annule_frm.Name = "annule_frm"
        Me.ok.Text = "OK"
        Me.ok.Size = New System.Drawing.Size(85, 24)
        Me.ok.Location = New System.Drawing.Point(338, 18)
        Me.ok.TabIndex = 3
        Me.ok.Name = "ok"
        Me.Label1.Text = "Patient : "
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.Location = New System.Drawing.Point(40, 44)
        Me.Label1.TabIndex = 10
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Enabled = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.UseMnemonic = True
        Me.Label1.Visible = True
        Me.Label1.AutoSize = True
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label1.Name = "Label1"
        Me.patient.BackColor = System.Drawing.Color.White
        Me.patient.Text = "Label2"
        Me.patient.Size = New System.Drawing.Size(221, 19)
        Me.patient.Location = New System.Drawing.Point(98, 42)
        Me.patient.TabIndex = 9
        Me.patient.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.patient.Enabled = True
        Me.patient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.patient.Cursor = System.Windows.Forms.Cursors.Default
        Me.patient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.patient.UseMnemonic = True
        Me.patient.Visible = True
        Me.patient.AutoSize = False
        Me.patient.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.patient.Name = "patient"
        Me.Label3.Text = "Caisse : "
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.Location = New System.Drawing.Point(42, 70)
        Me.Label3.TabIndex = 8
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Enabled = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.UseMnemonic = True
        Me.Label3.Visible = True
        Me.Label3.AutoSize = True
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label3.Name = "Label3"
        Me.caisse.BackColor = System.Drawing.Color.White
        Me.caisse.Text = "Label2"
        Me.caisse.Size = New System.Drawing.Size(95, 19)
        Me.caisse.Location = New System.Drawing.Point(98, 68)
        Me.caisse.TabIndex = 7
        Me.caisse.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.caisse.Enabled = True
        Me.caisse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.caisse.Cursor = System.Windows.Forms.Cursors.Default
        Me.caisse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.caisse.UseMnemonic = True
        Me.caisse.Visible = True
        Me.caisse.AutoSize = False
        Me.caisse.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.caisse.Name = "caisse"
        Me.Label5.Text = "Montant réglé : "
        Me.Label5.Size = New System.Drawing.Size(74, 13)
        Me.Label5.Location = New System.Drawing.Point(8, 98)
        Me.Label5.TabIndex = 6
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Enabled = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.UseMnemonic = True
        Me.Label5.Visible = True
        Me.Label5.AutoSize = True
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label5.Name = "Label5"
        Me.date_Renamed.BackColor = System.Drawing.Color.White
        Me.date_Renamed.Text = "Label2"
        Me.date_Renamed.Size = New System.Drawing.Size(95, 19)
        Me.date_Renamed.Location = New System.Drawing.Point(98, 16)
        Me.date_Renamed.TabIndex = 5
        Me.date_Renamed.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.date_Renamed.Enabled = True
        Me.date_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.date_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.date_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.date_Renamed.UseMnemonic = True
        Me.date_Renamed.Visible = True
        Me.date_Renamed.AutoSize = False
        Me.date_Renamed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.date_Renamed.Name = "date_Renamed"
        Me.Label4.Text = "Date de l'acte : "
        Me.Label4.Size = New System.Drawing.Size(75, 13)
        Me.Label4.Location = New System.Drawing.Point(8, 18)
        Me.Label4.TabIndex = 4
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Enabled = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.UseMnemonic = True
        Me.Label4.Visible = True
        Me.Label4.AutoSize = True
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label4.Name = "Label4"
        Me.Controls.Add(SSFrame1)
        Me.SSFrame1.Controls.Add(montant)
        Me.SSFrame1.Controls.Add(annule_frm)
        Me.SSFrame1.Controls.Add(ok)
        Me.SSFrame1.Controls.Add(Label1)
        Me.SSFrame1.Controls.Add(patient)
        Me.SSFrame1.Controls.Add(Label3)
        Me.SSFrame1.Controls.Add(caisse)
        Me.SSFrame1.Controls.Add(Label5)
        Me.SSFrame1.Controls.Add(date_Renamed)
        Me.SSFrame1.Controls.Add(Label4)
        Me.SSFrame1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region
End Class
