<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmChoixLecteur
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChoixLecteur))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.Utiliser = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.AnnulerBt = New System.Windows.Forms.Button()
        Me.serialCb = New System.Windows.Forms.CheckBox()
        Me.ViderGalls = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "lecteur.jpg")
        Me.ImageList1.Images.SetKeyName(1, "set2.jpg")
        Me.ImageList1.Images.SetKeyName(2, "3s.jpg")
        Me.ImageList1.Images.SetKeyName(3, "prium4.jpg")
        Me.ImageList1.Images.SetKeyName(4, "eft930.jpg")
        Me.ImageList1.Images.SetKeyName(5, "interrogation.jpg")
        Me.ImageList1.Images.SetKeyName(6, "pcsc_petit.png")
        '
        'ListView2
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.ListView2, 2)
        Me.ListView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView2.Location = New System.Drawing.Point(34, 23)
        Me.ListView2.Margin = New System.Windows.Forms.Padding(0)
        Me.ListView2.Name = "ListView2"
        Me.TableLayoutPanel1.SetRowSpan(Me.ListView2, 2)
        Me.ListView2.Size = New System.Drawing.Size(245, 132)
        Me.ListView2.TabIndex = 2
        Me.ListView2.UseCompatibleStateImageBehavior = False
        '
        'Utiliser
        '
        Me.Utiliser.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Utiliser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Utiliser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Utiliser.Location = New System.Drawing.Point(135, 175)
        Me.Utiliser.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Utiliser.Name = "Utiliser"
        Me.Utiliser.Size = New System.Drawing.Size(144, 28)
        Me.Utiliser.TabIndex = 3
        Me.Utiliser.Text = "Utiliser ce lecteur"
        Me.Utiliser.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 2)
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(34, 3)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.Label1.MinimumSize = New System.Drawing.Size(0, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(242, 20)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Lecteurs connectés à la machine"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AnnulerBt
        '
        Me.AnnulerBt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AnnulerBt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AnnulerBt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AnnulerBt.Location = New System.Drawing.Point(34, 175)
        Me.AnnulerBt.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.AnnulerBt.MinimumSize = New System.Drawing.Size(0, 28)
        Me.AnnulerBt.Name = "AnnulerBt"
        Me.AnnulerBt.Size = New System.Drawing.Size(95, 28)
        Me.AnnulerBt.TabIndex = 10
        Me.AnnulerBt.Text = "Annuler"
        Me.AnnulerBt.UseVisualStyleBackColor = True
        '
        'serialCb
        '
        Me.serialCb.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.serialCb, 2)
        Me.serialCb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.serialCb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.serialCb.ForeColor = System.Drawing.Color.Navy
        Me.serialCb.Location = New System.Drawing.Point(34, 155)
        Me.serialCb.Margin = New System.Windows.Forms.Padding(0)
        Me.serialCb.Name = "serialCb"
        Me.serialCb.Size = New System.Drawing.Size(245, 20)
        Me.serialCb.TabIndex = 11
        Me.serialCb.Text = "Montrer les ports serie"
        Me.serialCb.UseVisualStyleBackColor = True
        '
        'ViderGalls
        '
        Me.ViderGalls.AutoSize = True
        Me.ViderGalls.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ViderGalls.Cursor = System.Windows.Forms.Cursors.Default
        Me.ViderGalls.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ViderGalls.Image = My.Resources.Resources.gomme
        Me.ViderGalls.Location = New System.Drawing.Point(282, 60)
        Me.ViderGalls.Name = "ViderGalls"
        Me.ViderGalls.Size = New System.Drawing.Size(28, 28)
        Me.ViderGalls.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.ViderGalls, "Vider le galss")
        Me.ViderGalls.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.SetColumnSpan(Me.PictureBox1, 2)
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = My.Resources.Resources.tc
        Me.PictureBox1.Location = New System.Drawing.Point(0, 206)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(132, 12)
        Me.PictureBox1.TabIndex = 12
        Me.PictureBox1.TabStop = False
        '
        'RefreshButton
        '
        Me.RefreshButton.AutoSize = True
        Me.RefreshButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RefreshButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RefreshButton.Image = CType(resources.GetObject("RefreshButton.Image"), System.Drawing.Image)
        Me.RefreshButton.Location = New System.Drawing.Point(282, 26)
        Me.RefreshButton.Name = "RefreshButton"
        Me.RefreshButton.Size = New System.Drawing.Size(28, 28)
        Me.RefreshButton.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.RefreshButton, "Rafraîchir la liste")
        Me.RefreshButton.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.serialCb, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ViderGalls, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ListView2, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.RefreshButton, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox1, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.AnnulerBt, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Utiliser, 2, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(315, 218)
        Me.TableLayoutPanel1.TabIndex = 14
        '
        'frmChoixLecteur
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.frmMsg_712
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(315, 218)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(331, 257)
        Me.Name = "frmChoixLecteur"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Choix du lecteur"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents ListView2 As ListView
    Friend WithEvents Utiliser As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents RefreshButton As Button
    Friend WithEvents AnnulerBt As Button
    Friend WithEvents serialCb As CheckBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ViderGalls As Button
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents ToolTip1 As ToolTip
End Class
