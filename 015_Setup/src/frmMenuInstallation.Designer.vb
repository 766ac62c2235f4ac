<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMenuInstallation
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents _Check2_20 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_0 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_1 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_2 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_3 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_4 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_9 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_8 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_7 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_6 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_5 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_10 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_11 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_12 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_13 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_14 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_15 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_16 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_17 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_18 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_19 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_21 As System.Windows.Forms.CheckBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents Frame3 As System.Windows.Forms.Panel
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents List1 As System.Windows.Forms.ListBox
    Public WithEvents List2 As System.Windows.Forms.ListBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Check2 As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents Labelcheck As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMenuInstallation))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.Frame3 = New System.Windows.Forms.Panel()
        Me._Check2_0 = New System.Windows.Forms.CheckBox()
        Me._Check2_1 = New System.Windows.Forms.CheckBox()
        Me._Check2_2 = New System.Windows.Forms.CheckBox()
        Me._Check2_3 = New System.Windows.Forms.CheckBox()
        Me._Check2_4 = New System.Windows.Forms.CheckBox()
        Me._Check2_7 = New System.Windows.Forms.CheckBox()
        Me._Check2_6 = New System.Windows.Forms.CheckBox()
        Me._Check2_5 = New System.Windows.Forms.CheckBox()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me._Check2_15 = New System.Windows.Forms.CheckBox()
        Me._Check2_14 = New System.Windows.Forms.CheckBox()
        Me._Check2_20 = New System.Windows.Forms.CheckBox()
        Me._Check2_21 = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me._Check2_9 = New System.Windows.Forms.CheckBox()
        Me._Check2_19 = New System.Windows.Forms.CheckBox()
        Me._Check2_8 = New System.Windows.Forms.CheckBox()
        Me._Check2_18 = New System.Windows.Forms.CheckBox()
        Me._Check2_17 = New System.Windows.Forms.CheckBox()
        Me._Check2_16 = New System.Windows.Forms.CheckBox()
        Me._Check2_10 = New System.Windows.Forms.CheckBox()
        Me._Check2_11 = New System.Windows.Forms.CheckBox()
        Me._Check2_13 = New System.Windows.Forms.CheckBox()
        Me._Check2_12 = New System.Windows.Forms.CheckBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.List2 = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Check2 = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
        Me.Labelcheck = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Frame3.SuspendLayout()
        Me.Picture1.SuspendLayout()
        CType(Me.Check2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Labelcheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(121, 288)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(105, 25)
        Me.Command1.TabIndex = 9
        Me.Command1.Text = "<<   &Précédent    "
        Me.Command1.UseVisualStyleBackColor = True
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.Enabled = False
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(234, 288)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(105, 25)
        Me.Command2.TabIndex = 35
        Me.Command2.Text = "&Suivant   >>"
        Me.Command2.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(352, 288)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(105, 25)
        Me.cmdExit.TabIndex = 2
        Me.cmdExit.Text = "&Quitter"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.White
        Me.Frame3.Controls.Add(Me._Check2_0)
        Me.Frame3.Controls.Add(Me._Check2_1)
        Me.Frame3.Controls.Add(Me._Check2_2)
        Me.Frame3.Controls.Add(Me._Check2_3)
        Me.Frame3.Controls.Add(Me._Check2_4)
        Me.Frame3.Controls.Add(Me._Check2_7)
        Me.Frame3.Controls.Add(Me._Check2_6)
        Me.Frame3.Controls.Add(Me._Check2_5)
        Me.Frame3.Controls.Add(Me.Picture1)
        Me.Frame3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(-4, 316)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(465, 439)
        Me.Frame3.TabIndex = 10
        '
        '_Check2_0
        '
        Me._Check2_0.AutoSize = True
        Me._Check2_0.BackColor = System.Drawing.Color.Transparent
        Me._Check2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_0, CType(0, Short))
        Me._Check2_0.Location = New System.Drawing.Point(38, 134)
        Me._Check2_0.Name = "_Check2_0"
        Me._Check2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_0.Size = New System.Drawing.Size(15, 14)
        Me._Check2_0.TabIndex = 31
        Me._Check2_0.UseVisualStyleBackColor = False
        Me._Check2_0.Visible = False
        '
        '_Check2_1
        '
        Me._Check2_1.AutoSize = True
        Me._Check2_1.BackColor = System.Drawing.Color.Transparent
        Me._Check2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_1, CType(1, Short))
        Me._Check2_1.Location = New System.Drawing.Point(38, 154)
        Me._Check2_1.Name = "_Check2_1"
        Me._Check2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_1.Size = New System.Drawing.Size(15, 14)
        Me._Check2_1.TabIndex = 30
        Me._Check2_1.UseVisualStyleBackColor = False
        Me._Check2_1.Visible = False
        '
        '_Check2_2
        '
        Me._Check2_2.AutoSize = True
        Me._Check2_2.BackColor = System.Drawing.Color.Transparent
        Me._Check2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_2, CType(2, Short))
        Me._Check2_2.Location = New System.Drawing.Point(38, 174)
        Me._Check2_2.Name = "_Check2_2"
        Me._Check2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_2.Size = New System.Drawing.Size(15, 14)
        Me._Check2_2.TabIndex = 29
        Me._Check2_2.UseVisualStyleBackColor = False
        Me._Check2_2.Visible = False
        '
        '_Check2_3
        '
        Me._Check2_3.AutoSize = True
        Me._Check2_3.BackColor = System.Drawing.Color.Transparent
        Me._Check2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_3, CType(3, Short))
        Me._Check2_3.Location = New System.Drawing.Point(38, 194)
        Me._Check2_3.Name = "_Check2_3"
        Me._Check2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_3.Size = New System.Drawing.Size(15, 14)
        Me._Check2_3.TabIndex = 28
        Me._Check2_3.UseVisualStyleBackColor = False
        Me._Check2_3.Visible = False
        '
        '_Check2_4
        '
        Me._Check2_4.AutoSize = True
        Me._Check2_4.BackColor = System.Drawing.Color.Transparent
        Me._Check2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_4, CType(4, Short))
        Me._Check2_4.Location = New System.Drawing.Point(38, 214)
        Me._Check2_4.Name = "_Check2_4"
        Me._Check2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_4.Size = New System.Drawing.Size(15, 14)
        Me._Check2_4.TabIndex = 27
        Me._Check2_4.UseVisualStyleBackColor = False
        Me._Check2_4.Visible = False
        '
        '_Check2_7
        '
        Me._Check2_7.AutoSize = True
        Me._Check2_7.BackColor = System.Drawing.Color.Transparent
        Me._Check2_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_7, CType(7, Short))
        Me._Check2_7.Location = New System.Drawing.Point(180, 134)
        Me._Check2_7.Name = "_Check2_7"
        Me._Check2_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_7.Size = New System.Drawing.Size(15, 14)
        Me._Check2_7.TabIndex = 24
        Me._Check2_7.UseVisualStyleBackColor = False
        Me._Check2_7.Visible = False
        '
        '_Check2_6
        '
        Me._Check2_6.AutoSize = True
        Me._Check2_6.BackColor = System.Drawing.Color.Transparent
        Me._Check2_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_6, CType(6, Short))
        Me._Check2_6.Location = New System.Drawing.Point(38, 254)
        Me._Check2_6.Name = "_Check2_6"
        Me._Check2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_6.Size = New System.Drawing.Size(15, 14)
        Me._Check2_6.TabIndex = 23
        Me._Check2_6.UseVisualStyleBackColor = False
        Me._Check2_6.Visible = False
        '
        '_Check2_5
        '
        Me._Check2_5.AutoSize = True
        Me._Check2_5.BackColor = System.Drawing.Color.Transparent
        Me._Check2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_5, CType(5, Short))
        Me._Check2_5.Location = New System.Drawing.Point(38, 234)
        Me._Check2_5.Name = "_Check2_5"
        Me._Check2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_5.Size = New System.Drawing.Size(15, 14)
        Me._Check2_5.TabIndex = 22
        Me._Check2_5.UseVisualStyleBackColor = False
        Me._Check2_5.Visible = False
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.Transparent
        Me.Picture1.Controls.Add(Me._Check2_15)
        Me.Picture1.Controls.Add(Me._Check2_14)
        Me.Picture1.Controls.Add(Me._Check2_20)
        Me.Picture1.Controls.Add(Me._Check2_21)
        Me.Picture1.Controls.Add(Me.Label8)
        Me.Picture1.Controls.Add(Me.Label7)
        Me.Picture1.Controls.Add(Me._Check2_9)
        Me.Picture1.Controls.Add(Me._Check2_19)
        Me.Picture1.Controls.Add(Me._Check2_8)
        Me.Picture1.Controls.Add(Me._Check2_18)
        Me.Picture1.Controls.Add(Me._Check2_17)
        Me.Picture1.Controls.Add(Me._Check2_16)
        Me.Picture1.Controls.Add(Me._Check2_10)
        Me.Picture1.Controls.Add(Me._Check2_11)
        Me.Picture1.Controls.Add(Me._Check2_13)
        Me.Picture1.Controls.Add(Me._Check2_12)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture1.Location = New System.Drawing.Point(0, 0)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(465, 667)
        Me.Picture1.TabIndex = 11
        Me.Picture1.TabStop = True
        '
        '_Check2_15
        '
        Me._Check2_15.AutoSize = True
        Me._Check2_15.BackColor = System.Drawing.Color.Transparent
        Me._Check2_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_15, CType(15, Short))
        Me._Check2_15.Location = New System.Drawing.Point(324, 154)
        Me._Check2_15.Name = "_Check2_15"
        Me._Check2_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_15.Size = New System.Drawing.Size(15, 14)
        Me._Check2_15.TabIndex = 16
        Me._Check2_15.UseVisualStyleBackColor = False
        Me._Check2_15.Visible = False
        '
        '_Check2_14
        '
        Me._Check2_14.AutoSize = True
        Me._Check2_14.BackColor = System.Drawing.Color.Transparent
        Me._Check2_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_14, CType(14, Short))
        Me._Check2_14.Location = New System.Drawing.Point(324, 134)
        Me._Check2_14.Name = "_Check2_14"
        Me._Check2_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_14.Size = New System.Drawing.Size(15, 14)
        Me._Check2_14.TabIndex = 17
        Me._Check2_14.UseVisualStyleBackColor = False
        Me._Check2_14.Visible = False
        '
        '_Check2_20
        '
        Me._Check2_20.AutoSize = True
        Me._Check2_20.BackColor = System.Drawing.Color.Transparent
        Me._Check2_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_20, CType(20, Short))
        Me._Check2_20.Location = New System.Drawing.Point(324, 254)
        Me._Check2_20.Name = "_Check2_20"
        Me._Check2_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_20.Size = New System.Drawing.Size(15, 14)
        Me._Check2_20.TabIndex = 33
        Me._Check2_20.UseVisualStyleBackColor = False
        Me._Check2_20.Visible = False
        '
        '_Check2_21
        '
        Me._Check2_21.AutoSize = True
        Me._Check2_21.BackColor = System.Drawing.Color.Transparent
        Me._Check2_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_21, CType(21, Short))
        Me._Check2_21.Location = New System.Drawing.Point(324, 94)
        Me._Check2_21.Name = "_Check2_21"
        Me._Check2_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_21.Size = New System.Drawing.Size(15, 14)
        Me._Check2_21.TabIndex = 36
        Me._Check2_21.UseVisualStyleBackColor = False
        Me._Check2_21.Visible = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(4, 282)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(37, 43)
        Me.Label8.TabIndex = 34
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(38, 94)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(192, 18)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "Sélectionner votre spécialité"
        '
        '_Check2_9
        '
        Me._Check2_9.AutoSize = True
        Me._Check2_9.BackColor = System.Drawing.Color.Transparent
        Me._Check2_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_9, CType(9, Short))
        Me._Check2_9.Location = New System.Drawing.Point(180, 174)
        Me._Check2_9.Name = "_Check2_9"
        Me._Check2_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_9.Size = New System.Drawing.Size(15, 14)
        Me._Check2_9.TabIndex = 26
        Me._Check2_9.UseVisualStyleBackColor = False
        Me._Check2_9.Visible = False
        '
        '_Check2_19
        '
        Me._Check2_19.AutoSize = True
        Me._Check2_19.BackColor = System.Drawing.Color.Transparent
        Me._Check2_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_19, CType(19, Short))
        Me._Check2_19.Location = New System.Drawing.Point(324, 234)
        Me._Check2_19.Name = "_Check2_19"
        Me._Check2_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_19.Size = New System.Drawing.Size(15, 14)
        Me._Check2_19.TabIndex = 12
        Me._Check2_19.UseVisualStyleBackColor = False
        Me._Check2_19.Visible = False
        '
        '_Check2_8
        '
        Me._Check2_8.AutoSize = True
        Me._Check2_8.BackColor = System.Drawing.Color.Transparent
        Me._Check2_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_8, CType(8, Short))
        Me._Check2_8.Location = New System.Drawing.Point(180, 154)
        Me._Check2_8.Name = "_Check2_8"
        Me._Check2_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_8.Size = New System.Drawing.Size(15, 14)
        Me._Check2_8.TabIndex = 25
        Me._Check2_8.UseVisualStyleBackColor = False
        Me._Check2_8.Visible = False
        '
        '_Check2_18
        '
        Me._Check2_18.AutoSize = True
        Me._Check2_18.BackColor = System.Drawing.Color.Transparent
        Me._Check2_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_18, CType(18, Short))
        Me._Check2_18.Location = New System.Drawing.Point(324, 214)
        Me._Check2_18.Name = "_Check2_18"
        Me._Check2_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_18.Size = New System.Drawing.Size(15, 14)
        Me._Check2_18.TabIndex = 13
        Me._Check2_18.UseVisualStyleBackColor = False
        Me._Check2_18.Visible = False
        '
        '_Check2_17
        '
        Me._Check2_17.AutoSize = True
        Me._Check2_17.BackColor = System.Drawing.Color.Transparent
        Me._Check2_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_17, CType(17, Short))
        Me._Check2_17.Location = New System.Drawing.Point(324, 194)
        Me._Check2_17.Name = "_Check2_17"
        Me._Check2_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_17.Size = New System.Drawing.Size(15, 14)
        Me._Check2_17.TabIndex = 14
        Me._Check2_17.UseVisualStyleBackColor = False
        Me._Check2_17.Visible = False
        '
        '_Check2_16
        '
        Me._Check2_16.AutoSize = True
        Me._Check2_16.BackColor = System.Drawing.Color.Transparent
        Me._Check2_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_16, CType(16, Short))
        Me._Check2_16.Location = New System.Drawing.Point(324, 174)
        Me._Check2_16.Name = "_Check2_16"
        Me._Check2_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_16.Size = New System.Drawing.Size(15, 14)
        Me._Check2_16.TabIndex = 15
        Me._Check2_16.UseVisualStyleBackColor = False
        Me._Check2_16.Visible = False
        '
        '_Check2_10
        '
        Me._Check2_10.AutoSize = True
        Me._Check2_10.BackColor = System.Drawing.Color.Transparent
        Me._Check2_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_10, CType(10, Short))
        Me._Check2_10.Location = New System.Drawing.Point(180, 194)
        Me._Check2_10.Name = "_Check2_10"
        Me._Check2_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_10.Size = New System.Drawing.Size(15, 14)
        Me._Check2_10.TabIndex = 21
        Me._Check2_10.UseVisualStyleBackColor = False
        Me._Check2_10.Visible = False
        '
        '_Check2_11
        '
        Me._Check2_11.AutoSize = True
        Me._Check2_11.BackColor = System.Drawing.Color.Transparent
        Me._Check2_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_11, CType(11, Short))
        Me._Check2_11.Location = New System.Drawing.Point(180, 214)
        Me._Check2_11.Name = "_Check2_11"
        Me._Check2_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_11.Size = New System.Drawing.Size(15, 14)
        Me._Check2_11.TabIndex = 20
        Me._Check2_11.UseVisualStyleBackColor = False
        Me._Check2_11.Visible = False
        '
        '_Check2_13
        '
        Me._Check2_13.AutoSize = True
        Me._Check2_13.BackColor = System.Drawing.Color.Transparent
        Me._Check2_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_13, CType(13, Short))
        Me._Check2_13.Location = New System.Drawing.Point(180, 256)
        Me._Check2_13.Name = "_Check2_13"
        Me._Check2_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_13.Size = New System.Drawing.Size(15, 14)
        Me._Check2_13.TabIndex = 18
        Me._Check2_13.UseVisualStyleBackColor = False
        Me._Check2_13.Visible = False
        '
        '_Check2_12
        '
        Me._Check2_12.AutoSize = True
        Me._Check2_12.BackColor = System.Drawing.Color.Transparent
        Me._Check2_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check2_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_12, CType(12, Short))
        Me._Check2_12.Location = New System.Drawing.Point(180, 234)
        Me._Check2_12.Name = "_Check2_12"
        Me._Check2_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_12.Size = New System.Drawing.Size(15, 14)
        Me._Check2_12.TabIndex = 19
        Me._Check2_12.UseVisualStyleBackColor = False
        Me._Check2_12.Visible = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Enabled = False
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(3, 288)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(105, 25)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&Installer"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'List1
        '
        Me.List1.BackColor = System.Drawing.SystemColors.Window
        Me.List1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.List1.Cursor = System.Windows.Forms.Cursors.Default
        Me.List1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List1.Location = New System.Drawing.Point(4, 34)
        Me.List1.Name = "List1"
        Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List1.Size = New System.Drawing.Size(221, 249)
        Me.List1.Sorted = True
        Me.List1.TabIndex = 0
        '
        'List2
        '
        Me.List2.BackColor = System.Drawing.SystemColors.Window
        Me.List2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.List2.Cursor = System.Windows.Forms.Cursors.Default
        Me.List2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List2.Location = New System.Drawing.Point(4, 34)
        Me.List2.Name = "List2"
        Me.List2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List2.Size = New System.Drawing.Size(113, 249)
        Me.List2.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(415, 19)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Dans la zone options, sélectionner l'élément de votre choix."
        Me.Label1.UseCompatibleTextRendering = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(231, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(224, 92)
        Me.Label4.TabIndex = 8
        Me.Label4.UseCompatibleTextRendering = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(231, 127)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(221, 156)
        Me.Label5.TabIndex = 7
        Me.Label5.UseCompatibleTextRendering = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(5, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(58, 20)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Options :"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(231, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(79, 20)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Description :"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'Check2
        '
        '
        'Labelcheck
        '
        '
        'frmMenuInstallation
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.ClientSize = New System.Drawing.Size(459, 685)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.List2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(217, 128)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMenuInstallation"
        Me.Opacity = 0R
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Installation de logiciel F.I.S.I."
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        CType(Me.Check2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Labelcheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
