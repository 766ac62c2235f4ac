<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HASUserControl
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me._FHas_0 = New System.Windows.Forms.GroupBox()
        Me._LNomHas_0 = New System.Windows.Forms.ListBox()
        Me._CnomHas_0 = New System.Windows.Forms.ComboBox()
        Me.TexteHas = New System.Windows.Forms.TextBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._LNomHas_6 = New System.Windows.Forms.ListBox()
        Me._CNomHas_6 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me._CnomHas_5 = New System.Windows.Forms.ComboBox()
        Me._LNomHas_5 = New System.Windows.Forms.ListBox()
        Me._TAge_0 = New System.Windows.Forms.TextBox()
        Me._TAge_1 = New System.Windows.Forms.TextBox()
        Me._osexe_0 = New System.Windows.Forms.CheckBox()
        Me._osexe_1 = New System.Windows.Forms.CheckBox()
        Me._Label3_0 = New System.Windows.Forms.Label()
        Me._Label3_1 = New System.Windows.Forms.Label()
        Me._Label3_2 = New System.Windows.Forms.Label()
        Me._Label3_3 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me._LNomHas_4 = New System.Windows.Forms.ListBox()
        Me._CnomHas_4 = New System.Windows.Forms.ComboBox()
        Me._tdate_11 = New System.Windows.Forms.TextBox()
        Me._tdate_10 = New System.Windows.Forms.TextBox()
        Me._auto_3 = New System.Windows.Forms.Button()
        Me._auto_2 = New System.Windows.Forms.Button()
        Me._auto_1 = New System.Windows.Forms.Button()
        Me._auto_0 = New System.Windows.Forms.Button()
        Me._auto_5 = New System.Windows.Forms.Button()
        Me._auto_4 = New System.Windows.Forms.Button()
        Me._zz_1 = New System.Windows.Forms.Label()
        Me._zz_0 = New System.Windows.Forms.Label()
        Me.FOrdonnance = New System.Windows.Forms.GroupBox()
        Me._FHas_3 = New System.Windows.Forms.GroupBox()
        Me._LNomHas_3 = New System.Windows.Forms.ListBox()
        Me._CnomHas_3 = New System.Windows.Forms.ComboBox()
        Me._FHas_2 = New System.Windows.Forms.GroupBox()
        Me._CnomHas_2 = New System.Windows.Forms.ComboBox()
        Me._LNomHas_2 = New System.Windows.Forms.ListBox()
        Me._FHas_1 = New System.Windows.Forms.GroupBox()
        Me._LNomHas_1 = New System.Windows.Forms.ListBox()
        Me._CnomHas_1 = New System.Windows.Forms.ComboBox()
        Me.LNomHas = New Microsoft.VisualBasic.Compatibility.VB6.ListBoxArray(Me.components)
        Me.CnomHas = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.FHas = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me._FHas_0.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.FOrdonnance.SuspendLayout()
        Me._FHas_3.SuspendLayout()
        Me._FHas_2.SuspendLayout()
        Me._FHas_1.SuspendLayout()
        CType(Me.LNomHas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CnomHas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FHas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_FHas_0
        '
        Me._FHas_0.BackColor = System.Drawing.SystemColors.Control
        Me._FHas_0.Controls.Add(Me._LNomHas_0)
        Me._FHas_0.Controls.Add(Me._CnomHas_0)
        Me._FHas_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FHas.SetIndex(Me._FHas_0, CType(0, Short))
        Me._FHas_0.Location = New System.Drawing.Point(158, 190)
        Me._FHas_0.Name = "_FHas_0"
        Me._FHas_0.Padding = New System.Windows.Forms.Padding(0)
        Me._FHas_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FHas_0.Size = New System.Drawing.Size(197, 100)
        Me._FHas_0.TabIndex = 210
        Me._FHas_0.TabStop = False
        Me._FHas_0.Text = "Par Unités de Vente"
        Me._FHas_0.Visible = False
        '
        '_LNomHas_0
        '
        Me._LNomHas_0.BackColor = System.Drawing.SystemColors.Window
        Me._LNomHas_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LNomHas_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LNomHas.SetIndex(Me._LNomHas_0, CType(0, Short))
        Me._LNomHas_0.Location = New System.Drawing.Point(7, 43)
        Me._LNomHas_0.Name = "_LNomHas_0"
        Me._LNomHas_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LNomHas_0.Size = New System.Drawing.Size(184, 43)
        Me._LNomHas_0.TabIndex = 184
        '
        '_CnomHas_0
        '
        Me._CnomHas_0.BackColor = System.Drawing.SystemColors.Window
        Me._CnomHas_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._CnomHas_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CnomHas.SetIndex(Me._CnomHas_0, CType(0, Short))
        Me._CnomHas_0.Location = New System.Drawing.Point(7, 15)
        Me._CnomHas_0.Name = "_CnomHas_0"
        Me._CnomHas_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CnomHas_0.Size = New System.Drawing.Size(184, 21)
        Me._CnomHas_0.Sorted = True
        Me._CnomHas_0.TabIndex = 183
        '
        'TexteHas
        '
        Me.TexteHas.AcceptsReturn = True
        Me.TexteHas.BackColor = System.Drawing.SystemColors.Window
        Me.TexteHas.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TexteHas.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TexteHas.Location = New System.Drawing.Point(0, 282)
        Me.TexteHas.MaxLength = 0
        Me.TexteHas.Multiline = True
        Me.TexteHas.Name = "TexteHas"
        Me.TexteHas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TexteHas.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TexteHas.Size = New System.Drawing.Size(1018, 304)
        Me.TexteHas.TabIndex = 211
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.Controls.Add(Me._LNomHas_6)
        Me.Frame2.Controls.Add(Me._CNomHas_6)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.Controls.Add(Me._CnomHas_5)
        Me.Frame2.Controls.Add(Me._LNomHas_5)
        Me.Frame2.Controls.Add(Me._TAge_0)
        Me.Frame2.Controls.Add(Me._TAge_1)
        Me.Frame2.Controls.Add(Me._osexe_0)
        Me.Frame2.Controls.Add(Me._osexe_1)
        Me.Frame2.Controls.Add(Me._Label3_0)
        Me.Frame2.Controls.Add(Me._Label3_1)
        Me.Frame2.Controls.Add(Me._Label3_2)
        Me.Frame2.Controls.Add(Me._Label3_3)
        Me.Frame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame2.Location = New System.Drawing.Point(3, 3)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(440, 153)
        Me.Frame2.TabIndex = 212
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Critère du Patient: Sexe ET Age ET Pathologie"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(274, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.TabIndex = 216
        Me.Label1.Text = "Effet Indésirable"
        '
        '_LNomHas_6
        '
        Me._LNomHas_6.BackColor = System.Drawing.SystemColors.Window
        Me._LNomHas_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._LNomHas_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LNomHas.SetIndex(Me._LNomHas_6, CType(6, Short))
        Me._LNomHas_6.Location = New System.Drawing.Point(277, 52)
        Me._LNomHas_6.Name = "_LNomHas_6"
        Me._LNomHas_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LNomHas_6.Size = New System.Drawing.Size(146, 43)
        Me._LNomHas_6.TabIndex = 215
        '
        '_CNomHas_6
        '
        Me._CNomHas_6.BackColor = System.Drawing.SystemColors.Window
        Me._CNomHas_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._CNomHas_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CnomHas.SetIndex(Me._CNomHas_6, CType(6, Short))
        Me._CNomHas_6.Location = New System.Drawing.Point(277, 27)
        Me._CNomHas_6.Name = "_CNomHas_6"
        Me._CNomHas_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CNomHas_6.Size = New System.Drawing.Size(146, 21)
        Me._CNomHas_6.Sorted = True
        Me._CNomHas_6.TabIndex = 214
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(120, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 209
        Me.Label4.Text = "Pathologie"
        '
        '_CnomHas_5
        '
        Me._CnomHas_5.BackColor = System.Drawing.SystemColors.Window
        Me._CnomHas_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._CnomHas_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CnomHas.SetIndex(Me._CnomHas_5, CType(5, Short))
        Me._CnomHas_5.Location = New System.Drawing.Point(122, 27)
        Me._CnomHas_5.Name = "_CnomHas_5"
        Me._CnomHas_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CnomHas_5.Size = New System.Drawing.Size(146, 21)
        Me._CnomHas_5.Sorted = True
        Me._CnomHas_5.TabIndex = 208
        '
        '_LNomHas_5
        '
        Me._LNomHas_5.BackColor = System.Drawing.SystemColors.Window
        Me._LNomHas_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._LNomHas_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LNomHas.SetIndex(Me._LNomHas_5, CType(5, Short))
        Me._LNomHas_5.Location = New System.Drawing.Point(122, 52)
        Me._LNomHas_5.Name = "_LNomHas_5"
        Me._LNomHas_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LNomHas_5.Size = New System.Drawing.Size(146, 43)
        Me._LNomHas_5.TabIndex = 207
        '
        '_TAge_0
        '
        Me._TAge_0.AcceptsReturn = True
        Me._TAge_0.BackColor = System.Drawing.SystemColors.Window
        Me._TAge_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TAge_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TAge_0.Location = New System.Drawing.Point(61, 48)
        Me._TAge_0.MaxLength = 0
        Me._TAge_0.Name = "_TAge_0"
        Me._TAge_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TAge_0.Size = New System.Drawing.Size(32, 20)
        Me._TAge_0.TabIndex = 188
        '
        '_TAge_1
        '
        Me._TAge_1.AcceptsReturn = True
        Me._TAge_1.BackColor = System.Drawing.SystemColors.Window
        Me._TAge_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TAge_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TAge_1.Location = New System.Drawing.Point(61, 70)
        Me._TAge_1.MaxLength = 0
        Me._TAge_1.Name = "_TAge_1"
        Me._TAge_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TAge_1.Size = New System.Drawing.Size(32, 20)
        Me._TAge_1.TabIndex = 187
        '
        '_osexe_0
        '
        Me._osexe_0.BackColor = System.Drawing.SystemColors.Control
        Me._osexe_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._osexe_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._osexe_0.Location = New System.Drawing.Point(13, 13)
        Me._osexe_0.Name = "_osexe_0"
        Me._osexe_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._osexe_0.Size = New System.Drawing.Size(79, 15)
        Me._osexe_0.TabIndex = 186
        Me._osexe_0.Text = "  Masculin"
        Me._osexe_0.UseVisualStyleBackColor = False
        '
        '_osexe_1
        '
        Me._osexe_1.BackColor = System.Drawing.SystemColors.Control
        Me._osexe_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._osexe_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._osexe_1.Location = New System.Drawing.Point(13, 29)
        Me._osexe_1.Name = "_osexe_1"
        Me._osexe_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._osexe_1.Size = New System.Drawing.Size(80, 15)
        Me._osexe_1.TabIndex = 204
        Me._osexe_1.Text = "  Féminin"
        Me._osexe_1.UseVisualStyleBackColor = False
        '
        '_Label3_0
        '
        Me._Label3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_0.Location = New System.Drawing.Point(99, 49)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_0.Size = New System.Drawing.Size(19, 18)
        Me._Label3_0.TabIndex = 192
        Me._Label3_0.Text = "an"
        '
        '_Label3_1
        '
        Me._Label3_1.AutoSize = True
        Me._Label3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_1.Location = New System.Drawing.Point(9, 52)
        Me._Label3_1.Name = "_Label3_1"
        Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_1.Size = New System.Drawing.Size(52, 13)
        Me._Label3_1.TabIndex = 191
        Me._Label3_1.Text = "Age Min.:"
        '
        '_Label3_2
        '
        Me._Label3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_2.Location = New System.Drawing.Point(98, 71)
        Me._Label3_2.Name = "_Label3_2"
        Me._Label3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_2.Size = New System.Drawing.Size(19, 18)
        Me._Label3_2.TabIndex = 190
        Me._Label3_2.Text = "an"
        '
        '_Label3_3
        '
        Me._Label3_3.AutoSize = True
        Me._Label3_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_3.Location = New System.Drawing.Point(9, 74)
        Me._Label3_3.Name = "_Label3_3"
        Me._Label3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_3.Size = New System.Drawing.Size(55, 13)
        Me._Label3_3.TabIndex = 189
        Me._Label3_3.Text = "Age Max.:"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Label5)
        Me.Frame3.Controls.Add(Me._LNomHas_4)
        Me.Frame3.Controls.Add(Me._CnomHas_4)
        Me.Frame3.Controls.Add(Me._tdate_11)
        Me.Frame3.Controls.Add(Me._tdate_10)
        Me.Frame3.Controls.Add(Me._auto_3)
        Me.Frame3.Controls.Add(Me._auto_2)
        Me.Frame3.Controls.Add(Me._auto_1)
        Me.Frame3.Controls.Add(Me._auto_0)
        Me.Frame3.Controls.Add(Me._auto_5)
        Me.Frame3.Controls.Add(Me._auto_4)
        Me.Frame3.Controls.Add(Me._zz_1)
        Me.Frame3.Controls.Add(Me._zz_0)
        Me.Frame3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame3.Location = New System.Drawing.Point(449, 3)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(492, 153)
        Me.Frame3.TabIndex = 213
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Critères des Consultations du Patient: Date ET Motif"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(36, 69)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(106, 13)
        Me.Label5.TabIndex = 210
        Me.Label5.Text = "Motif de Consultation"
        '
        '_LNomHas_4
        '
        Me._LNomHas_4.BackColor = System.Drawing.SystemColors.Window
        Me._LNomHas_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._LNomHas_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LNomHas.SetIndex(Me._LNomHas_4, CType(4, Short))
        Me._LNomHas_4.Location = New System.Drawing.Point(38, 110)
        Me._LNomHas_4.Name = "_LNomHas_4"
        Me._LNomHas_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LNomHas_4.Size = New System.Drawing.Size(146, 43)
        Me._LNomHas_4.TabIndex = 206
        '
        '_CnomHas_4
        '
        Me._CnomHas_4.BackColor = System.Drawing.SystemColors.Window
        Me._CnomHas_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._CnomHas_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CnomHas.SetIndex(Me._CnomHas_4, CType(4, Short))
        Me._CnomHas_4.Location = New System.Drawing.Point(38, 85)
        Me._CnomHas_4.Name = "_CnomHas_4"
        Me._CnomHas_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CnomHas_4.Size = New System.Drawing.Size(146, 21)
        Me._CnomHas_4.Sorted = True
        Me._CnomHas_4.TabIndex = 205
        '
        '_tdate_11
        '
        Me._tdate_11.AcceptsReturn = True
        Me._tdate_11.BackColor = System.Drawing.SystemColors.Window
        Me._tdate_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tdate_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me._tdate_11.Location = New System.Drawing.Point(79, 44)
        Me._tdate_11.MaxLength = 0
        Me._tdate_11.Name = "_tdate_11"
        Me._tdate_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tdate_11.Size = New System.Drawing.Size(80, 20)
        Me._tdate_11.TabIndex = 195
        Me._tdate_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_tdate_10
        '
        Me._tdate_10.AcceptsReturn = True
        Me._tdate_10.BackColor = System.Drawing.SystemColors.Window
        Me._tdate_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tdate_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me._tdate_10.Location = New System.Drawing.Point(79, 19)
        Me._tdate_10.MaxLength = 0
        Me._tdate_10.Name = "_tdate_10"
        Me._tdate_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tdate_10.Size = New System.Drawing.Size(80, 20)
        Me._tdate_10.TabIndex = 194
        Me._tdate_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_auto_3
        '
        Me._auto_3.BackColor = System.Drawing.SystemColors.Control
        Me._auto_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._auto_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._auto_3.Location = New System.Drawing.Point(191, 74)
        Me._auto_3.Name = "_auto_3"
        Me._auto_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._auto_3.Size = New System.Drawing.Size(67, 15)
        Me._auto_3.TabIndex = 196
        Me._auto_3.Text = "Année"
        Me._auto_3.UseVisualStyleBackColor = False
        '
        '_auto_2
        '
        Me._auto_2.BackColor = System.Drawing.SystemColors.Control
        Me._auto_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._auto_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._auto_2.Location = New System.Drawing.Point(191, 54)
        Me._auto_2.Name = "_auto_2"
        Me._auto_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._auto_2.Size = New System.Drawing.Size(67, 15)
        Me._auto_2.TabIndex = 197
        Me._auto_2.Text = "Mois"
        Me._auto_2.UseVisualStyleBackColor = False
        '
        '_auto_1
        '
        Me._auto_1.BackColor = System.Drawing.SystemColors.Control
        Me._auto_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._auto_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._auto_1.Location = New System.Drawing.Point(191, 33)
        Me._auto_1.Name = "_auto_1"
        Me._auto_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._auto_1.Size = New System.Drawing.Size(67, 15)
        Me._auto_1.TabIndex = 198
        Me._auto_1.Text = "Semaine"
        Me._auto_1.UseVisualStyleBackColor = False
        '
        '_auto_0
        '
        Me._auto_0.BackColor = System.Drawing.SystemColors.Control
        Me._auto_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._auto_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._auto_0.Location = New System.Drawing.Point(191, 13)
        Me._auto_0.Name = "_auto_0"
        Me._auto_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._auto_0.Size = New System.Drawing.Size(67, 15)
        Me._auto_0.TabIndex = 199
        Me._auto_0.Text = "Aujourd'hui"
        Me._auto_0.UseVisualStyleBackColor = False
        '
        '_auto_5
        '
        Me._auto_5.BackColor = System.Drawing.SystemColors.Control
        Me._auto_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._auto_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._auto_5.Location = New System.Drawing.Point(164, 20)
        Me._auto_5.Name = "_auto_5"
        Me._auto_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._auto_5.Size = New System.Drawing.Size(20, 21)
        Me._auto_5.TabIndex = 200
        Me._auto_5.Text = "+"
        Me._auto_5.UseVisualStyleBackColor = False
        '
        '_auto_4
        '
        Me._auto_4.BackColor = System.Drawing.SystemColors.Control
        Me._auto_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._auto_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._auto_4.Location = New System.Drawing.Point(164, 46)
        Me._auto_4.Name = "_auto_4"
        Me._auto_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._auto_4.Size = New System.Drawing.Size(20, 21)
        Me._auto_4.TabIndex = 201
        Me._auto_4.Text = "-"
        Me._auto_4.UseVisualStyleBackColor = False
        '
        '_zz_1
        '
        Me._zz_1.AutoSize = True
        Me._zz_1.BackColor = System.Drawing.Color.Transparent
        Me._zz_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zz_1.Location = New System.Drawing.Point(18, 48)
        Me._zz_1.Name = "_zz_1"
        Me._zz_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_1.Size = New System.Drawing.Size(65, 13)
        Me._zz_1.TabIndex = 203
        Me._zz_1.Text = "Date de fin :"
        '
        '_zz_0
        '
        Me._zz_0.AutoSize = True
        Me._zz_0.BackColor = System.Drawing.Color.Transparent
        Me._zz_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zz_0.Location = New System.Drawing.Point(2, 23)
        Me._zz_0.Name = "_zz_0"
        Me._zz_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_0.Size = New System.Drawing.Size(81, 13)
        Me._zz_0.TabIndex = 202
        Me._zz_0.Text = "Date de début :"
        '
        'FOrdonnance
        '
        Me.FOrdonnance.BackColor = System.Drawing.SystemColors.Control
        Me.FOrdonnance.Controls.Add(Me._FHas_3)
        Me.FOrdonnance.Controls.Add(Me._FHas_2)
        Me.FOrdonnance.Controls.Add(Me._FHas_1)
        Me.FOrdonnance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FOrdonnance.Location = New System.Drawing.Point(3, 162)
        Me.FOrdonnance.Name = "FOrdonnance"
        Me.FOrdonnance.Padding = New System.Windows.Forms.Padding(0)
        Me.FOrdonnance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FOrdonnance.Size = New System.Drawing.Size(1015, 125)
        Me.FOrdonnance.TabIndex = 214
        Me.FOrdonnance.TabStop = False
        Me.FOrdonnance.Text = "Critères des Prescriptions de l'Ordonnance : Médicament  OU  Substance  OU  Class" & _
            "e ATC"
        '
        '_FHas_3
        '
        Me._FHas_3.BackColor = System.Drawing.SystemColors.Control
        Me._FHas_3.Controls.Add(Me._LNomHas_3)
        Me._FHas_3.Controls.Add(Me._CnomHas_3)
        Me._FHas_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FHas.SetIndex(Me._FHas_3, CType(3, Short))
        Me._FHas_3.Location = New System.Drawing.Point(509, 16)
        Me._FHas_3.Name = "_FHas_3"
        Me._FHas_3.Padding = New System.Windows.Forms.Padding(0)
        Me._FHas_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FHas_3.Size = New System.Drawing.Size(234, 98)
        Me._FHas_3.TabIndex = 216
        Me._FHas_3.TabStop = False
        Me._FHas_3.Text = "Par Classe ATC"
        '
        '_LNomHas_3
        '
        Me._LNomHas_3.BackColor = System.Drawing.SystemColors.Window
        Me._LNomHas_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._LNomHas_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LNomHas.SetIndex(Me._LNomHas_3, CType(3, Short))
        Me._LNomHas_3.Location = New System.Drawing.Point(7, 43)
        Me._LNomHas_3.Name = "_LNomHas_3"
        Me._LNomHas_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LNomHas_3.Size = New System.Drawing.Size(214, 43)
        Me._LNomHas_3.TabIndex = 218
        '
        '_CnomHas_3
        '
        Me._CnomHas_3.BackColor = System.Drawing.SystemColors.Window
        Me._CnomHas_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._CnomHas_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CnomHas.SetIndex(Me._CnomHas_3, CType(3, Short))
        Me._CnomHas_3.Location = New System.Drawing.Point(7, 15)
        Me._CnomHas_3.Name = "_CnomHas_3"
        Me._CnomHas_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CnomHas_3.Size = New System.Drawing.Size(214, 21)
        Me._CnomHas_3.Sorted = True
        Me._CnomHas_3.TabIndex = 217
        '
        '_FHas_2
        '
        Me._FHas_2.BackColor = System.Drawing.SystemColors.Control
        Me._FHas_2.Controls.Add(Me._CnomHas_2)
        Me._FHas_2.Controls.Add(Me._LNomHas_2)
        Me._FHas_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FHas.SetIndex(Me._FHas_2, CType(2, Short))
        Me._FHas_2.Location = New System.Drawing.Point(260, 16)
        Me._FHas_2.Name = "_FHas_2"
        Me._FHas_2.Padding = New System.Windows.Forms.Padding(0)
        Me._FHas_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FHas_2.Size = New System.Drawing.Size(234, 98)
        Me._FHas_2.TabIndex = 213
        Me._FHas_2.TabStop = False
        Me._FHas_2.Text = "Par Substance"
        '
        '_CnomHas_2
        '
        Me._CnomHas_2.BackColor = System.Drawing.SystemColors.Window
        Me._CnomHas_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._CnomHas_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CnomHas.SetIndex(Me._CnomHas_2, CType(2, Short))
        Me._CnomHas_2.Location = New System.Drawing.Point(7, 15)
        Me._CnomHas_2.Name = "_CnomHas_2"
        Me._CnomHas_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CnomHas_2.Size = New System.Drawing.Size(214, 21)
        Me._CnomHas_2.Sorted = True
        Me._CnomHas_2.TabIndex = 215
        '
        '_LNomHas_2
        '
        Me._LNomHas_2.BackColor = System.Drawing.SystemColors.Window
        Me._LNomHas_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._LNomHas_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LNomHas.SetIndex(Me._LNomHas_2, CType(2, Short))
        Me._LNomHas_2.Location = New System.Drawing.Point(7, 43)
        Me._LNomHas_2.Name = "_LNomHas_2"
        Me._LNomHas_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LNomHas_2.Size = New System.Drawing.Size(214, 43)
        Me._LNomHas_2.TabIndex = 214
        '
        '_FHas_1
        '
        Me._FHas_1.BackColor = System.Drawing.SystemColors.Control
        Me._FHas_1.Controls.Add(Me._LNomHas_1)
        Me._FHas_1.Controls.Add(Me._CnomHas_1)
        Me._FHas_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FHas.SetIndex(Me._FHas_1, CType(1, Short))
        Me._FHas_1.Location = New System.Drawing.Point(13, 16)
        Me._FHas_1.Name = "_FHas_1"
        Me._FHas_1.Padding = New System.Windows.Forms.Padding(0)
        Me._FHas_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FHas_1.Size = New System.Drawing.Size(234, 98)
        Me._FHas_1.TabIndex = 210
        Me._FHas_1.TabStop = False
        Me._FHas_1.Text = "Par Médicament"
        '
        '_LNomHas_1
        '
        Me._LNomHas_1.BackColor = System.Drawing.SystemColors.Window
        Me._LNomHas_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._LNomHas_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LNomHas.SetIndex(Me._LNomHas_1, CType(1, Short))
        Me._LNomHas_1.Location = New System.Drawing.Point(7, 43)
        Me._LNomHas_1.Name = "_LNomHas_1"
        Me._LNomHas_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LNomHas_1.Size = New System.Drawing.Size(214, 43)
        Me._LNomHas_1.TabIndex = 212
        '
        '_CnomHas_1
        '
        Me._CnomHas_1.BackColor = System.Drawing.SystemColors.Window
        Me._CnomHas_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._CnomHas_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CnomHas.SetIndex(Me._CnomHas_1, CType(1, Short))
        Me._CnomHas_1.Location = New System.Drawing.Point(7, 15)
        Me._CnomHas_1.Name = "_CnomHas_1"
        Me._CnomHas_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CnomHas_1.Size = New System.Drawing.Size(214, 21)
        Me._CnomHas_1.Sorted = True
        Me._CnomHas_1.TabIndex = 211
        '
        'HASUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me._FHas_0)
        Me.Controls.Add(Me.TexteHas)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.FOrdonnance)
        Me.Name = "HASUserControl"
        Me.Size = New System.Drawing.Size(1021, 589)
        Me._FHas_0.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.FOrdonnance.ResumeLayout(False)
        Me._FHas_3.ResumeLayout(False)
        Me._FHas_2.ResumeLayout(False)
        Me._FHas_1.ResumeLayout(False)
        CType(Me.LNomHas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CnomHas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FHas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents _FHas_0 As System.Windows.Forms.GroupBox
    Public WithEvents _LNomHas_0 As System.Windows.Forms.ListBox
    Public WithEvents _CnomHas_0 As System.Windows.Forms.ComboBox
    Public WithEvents TexteHas As System.Windows.Forms.TextBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents _CnomHas_5 As System.Windows.Forms.ComboBox
    Public WithEvents _LNomHas_5 As System.Windows.Forms.ListBox
    Public WithEvents _TAge_0 As System.Windows.Forms.TextBox
    Public WithEvents _TAge_1 As System.Windows.Forms.TextBox
    Public WithEvents _osexe_0 As System.Windows.Forms.CheckBox
    Public WithEvents _osexe_1 As System.Windows.Forms.CheckBox
    Public WithEvents _Label3_0 As System.Windows.Forms.Label
    Public WithEvents _Label3_1 As System.Windows.Forms.Label
    Public WithEvents _Label3_2 As System.Windows.Forms.Label
    Public WithEvents _Label3_3 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents _LNomHas_4 As System.Windows.Forms.ListBox
    Public WithEvents _CnomHas_4 As System.Windows.Forms.ComboBox
    Public WithEvents _tdate_11 As System.Windows.Forms.TextBox
    Public WithEvents _tdate_10 As System.Windows.Forms.TextBox
    Public WithEvents _auto_3 As System.Windows.Forms.Button
    Public WithEvents _auto_2 As System.Windows.Forms.Button
    Public WithEvents _auto_1 As System.Windows.Forms.Button
    Public WithEvents _auto_0 As System.Windows.Forms.Button
    Public WithEvents _auto_5 As System.Windows.Forms.Button
    Public WithEvents _auto_4 As System.Windows.Forms.Button
    Public WithEvents _zz_1 As System.Windows.Forms.Label
    Public WithEvents _zz_0 As System.Windows.Forms.Label
    Public WithEvents FOrdonnance As System.Windows.Forms.GroupBox
    Public WithEvents _FHas_3 As System.Windows.Forms.GroupBox
    Public WithEvents _LNomHas_3 As System.Windows.Forms.ListBox
    Public WithEvents _CnomHas_3 As System.Windows.Forms.ComboBox
    Public WithEvents _FHas_2 As System.Windows.Forms.GroupBox
    Public WithEvents _CnomHas_2 As System.Windows.Forms.ComboBox
    Public WithEvents _LNomHas_2 As System.Windows.Forms.ListBox
    Public WithEvents _FHas_1 As System.Windows.Forms.GroupBox
    Public WithEvents _LNomHas_1 As System.Windows.Forms.ListBox
    Public WithEvents _CnomHas_1 As System.Windows.Forms.ComboBox
    Public WithEvents LNomHas As Microsoft.VisualBasic.Compatibility.VB6.ListBoxArray
    Public WithEvents CnomHas As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
    Public WithEvents FHas As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents _LNomHas_6 As System.Windows.Forms.ListBox
    Public WithEvents _CNomHas_6 As System.Windows.Forms.ComboBox

End Class
