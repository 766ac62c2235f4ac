<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmstat
    Inherits System.Windows.Forms.Form

#Region "Déclarations Windows Form Designer"
    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmstat))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DialExportSave = New System.Windows.Forms.SaveFileDialog
        Me.tout = New System.Windows.Forms.Panel
        Me.ssgraph = New System.Windows.Forms.Panel
        Me.courbe = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.tableau = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.param = New System.Windows.Forms.ComboBox
        Me.FrParam = New System.Windows.Forms.GroupBox
        Me.ListActes = New System.Windows.Forms.ListBox
        Me.baddacte = New System.Windows.Forms.Button
        Me.bEraselist = New System.Windows.Forms.Button
        Me.SSTab1 = New System.Windows.Forms.TabControl
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me._coeff_0 = New System.Windows.Forms.TextBox
        Me.Ccomp = New System.Windows.Forms.ComboBox
        Me.Cqualif = New System.Windows.Forms.ComboBox
        Me.CActeNgap = New System.Windows.Forms.ComboBox
        Me._Label2_3 = New System.Windows.Forms.Label
        Me._Label2_0 = New System.Windows.Forms.Label
        Me._Label3_0 = New System.Windows.Forms.Label
        Me._Label3_1 = New System.Windows.Forms.Label
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me._CModif_1 = New System.Windows.Forms.ComboBox
        Me.CActeCCAM = New System.Windows.Forms.ComboBox
        Me._Label2_1 = New System.Windows.Forms.Label
        Me._Label2_2 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cnom = New System.Windows.Forms.ComboBox
        Me.lmessage = New System.Windows.Forms.Panel
        Me.t_message = New System.Windows.Forms.TextBox
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.t_aide = New System.Windows.Forms.PictureBox
        Me._b_2 = New System.Windows.Forms.Button
        Me._b_1 = New System.Windows.Forms.Button
        Me._b_4 = New System.Windows.Forms.Button
        Me._b_3 = New System.Windows.Forms.Button
        Me.exporte = New System.Windows.Forms.Button
        Me.retour = New System.Windows.Forms.Button
        Me.imprime = New System.Windows.Forms.Button
        Me.annule = New System.Windows.Forms.Button
        Me.bcalculer = New System.Windows.Forms.Button
        Me.efface = New System.Windows.Forms.Button
        Me._type_graph_3 = New System.Windows.Forms.Button
        Me._type_graph_1 = New System.Windows.Forms.Button
        Me._type_graph_2 = New System.Windows.Forms.Button
        Me._type_graph_0 = New System.Windows.Forms.Button
        Me.CModif = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.Label2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.coeff = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.tout.SuspendLayout()
        Me.ssgraph.SuspendLayout()
        CType(Me.courbe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tableau, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.FrParam.SuspendLayout()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.lmessage.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CModif, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.coeff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DialExportSave
        '
        Me.DialExportSave.DefaultExt = "xls"
        Me.DialExportSave.Filter = "Fichiers Excel (*.xls)|*.xls"
        Me.DialExportSave.Title = "Export Excel des statistiques"
        '
        'tout
        '
        Me.tout.BackColor = System.Drawing.SystemColors.Control
        Me.tout.Controls.Add(Me.ssgraph)
        Me.tout.Controls.Add(Me.Frame1)
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me._b_2)
        Me.tout.Controls.Add(Me._b_1)
        Me.tout.Controls.Add(Me._b_4)
        Me.tout.Controls.Add(Me._b_3)
        Me.tout.Controls.Add(Me.exporte)
        Me.tout.Controls.Add(Me.retour)
        Me.tout.Controls.Add(Me.imprime)
        Me.tout.Controls.Add(Me.annule)
        Me.tout.Controls.Add(Me.bcalculer)
        Me.tout.Controls.Add(Me.efface)
        Me.tout.Controls.Add(Me._type_graph_3)
        Me.tout.Controls.Add(Me._type_graph_1)
        Me.tout.Controls.Add(Me._type_graph_2)
        Me.tout.Controls.Add(Me._type_graph_0)
        Me.tout.Location = New System.Drawing.Point(18, 10)
        Me.tout.Name = "tout"
        Me.tout.Size = New System.Drawing.Size(767, 480)
        Me.tout.TabIndex = 14
        '
        'ssgraph
        '
        Me.ssgraph.Controls.Add(Me.courbe)
        Me.ssgraph.Controls.Add(Me.tableau)
        Me.ssgraph.Location = New System.Drawing.Point(10, 52)
        Me.ssgraph.Name = "ssgraph"
        Me.ssgraph.Size = New System.Drawing.Size(750, 360)
        Me.ssgraph.TabIndex = 15
        '
        'courbe
        '
        Me.courbe.Location = New System.Drawing.Point(0, 0)
        Me.courbe.Name = "courbe"
        Me.courbe.Size = New System.Drawing.Size(750, 325)
        Me.courbe.TabIndex = 16
        Me.courbe.Visible = False
        '
        'tableau
        '
        Me.tableau.Location = New System.Drawing.Point(0, 350)
        Me.tableau.Name = "tableau"
        Me.tableau.OcxState = CType(resources.GetObject("tableau.OcxState"), System.Windows.Forms.AxHost.State)
        Me.tableau.Size = New System.Drawing.Size(750, 33)
        Me.tableau.TabIndex = 44
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.param)
        Me.Frame1.Controls.Add(Me.FrParam)
        Me.Frame1.Controls.Add(Me.cnom)
        Me.Frame1.Controls.Add(Me.lmessage)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.ForeColor = System.Drawing.Color.FromARGB(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Frame1.Location = New System.Drawing.Point(9, 7)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(750, 169)
        Me.Frame1.TabIndex = 18
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Paramètres de calcul"
        '
        'param
        '
        Me.param.BackColor = System.Drawing.Color.White
        Me.param.Cursor = System.Windows.Forms.Cursors.Default
        Me.param.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.param.ForeColor = System.Drawing.SystemColors.WindowText
        Me.param.Location = New System.Drawing.Point(640, 13)
        Me.param.Name = "param"
        Me.param.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.param.Size = New System.Drawing.Size(95, 21)
        Me.param.TabIndex = 20
        Me.param.Visible = False
        '
        'FrParam
        '
        Me.FrParam.BackColor = System.Drawing.SystemColors.Control
        Me.FrParam.Controls.Add(Me.ListActes)
        Me.FrParam.Controls.Add(Me.baddacte)
        Me.FrParam.Controls.Add(Me.bEraselist)
        Me.FrParam.Controls.Add(Me.SSTab1)
        Me.FrParam.Controls.Add(Me.Label6)
        Me.FrParam.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrParam.Location = New System.Drawing.Point(18, 42)
        Me.FrParam.Name = "FrParam"
        Me.FrParam.Padding = New System.Windows.Forms.Padding(0)
        Me.FrParam.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrParam.Size = New System.Drawing.Size(721, 137)
        Me.FrParam.TabIndex = 22
        Me.FrParam.TabStop = False
        Me.FrParam.Visible = False
        '
        'ListActes
        '
        Me.ListActes.BackColor = System.Drawing.SystemColors.Window
        Me.ListActes.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListActes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListActes.Location = New System.Drawing.Point(592, 24)
        Me.ListActes.Name = "ListActes"
        Me.ListActes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListActes.Size = New System.Drawing.Size(121, 82)
        Me.ListActes.TabIndex = 40
        '
        'baddacte
        '
        Me.baddacte.Location = New System.Drawing.Point(448, 64)
        Me.baddacte.Name = "baddacte"
        Me.baddacte.Size = New System.Drawing.Size(104, 20)
        Me.baddacte.TabIndex = 23
        Me.baddacte.Text = "Ajout"
        '
        'bEraselist
        '
        Me.bEraselist.Location = New System.Drawing.Point(600, 108)
        Me.bEraselist.Name = "bEraselist"
        Me.bEraselist.Size = New System.Drawing.Size(104, 17)
        Me.bEraselist.TabIndex = 24
        Me.bEraselist.Text = "Efface"
        '
        'SSTab1
        '
        Me.SSTab1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 15)
        Me.SSTab1.Location = New System.Drawing.Point(6, 62)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(403, 113)
        Me.SSTab1.TabIndex = 26
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame2)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 19)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(395, 90)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "NGAP"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._coeff_0)
        Me.Frame2.Controls.Add(Me.Ccomp)
        Me.Frame2.Controls.Add(Me.Cqualif)
        Me.Frame2.Controls.Add(Me.CActeNgap)
        Me.Frame2.Controls.Add(Me._Label2_3)
        Me.Frame2.Controls.Add(Me._Label2_0)
        Me.Frame2.Controls.Add(Me._Label3_0)
        Me.Frame2.Controls.Add(Me._Label3_1)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 24)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(385, 81)
        Me.Frame2.TabIndex = 32
        Me.Frame2.TabStop = False
        '
        '_coeff_0
        '
        Me._coeff_0.AcceptsReturn = True
        Me._coeff_0.BackColor = System.Drawing.SystemColors.Window
        Me._coeff_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._coeff_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.coeff.SetIndex(Me._coeff_0, CType(0, Short))
        Me._coeff_0.Location = New System.Drawing.Point(40, 48)
        Me._coeff_0.MaxLength = 0
        Me._coeff_0.Name = "_coeff_0"
        Me._coeff_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._coeff_0.Size = New System.Drawing.Size(52, 20)
        Me._coeff_0.TabIndex = 41
        '
        'Ccomp
        '
        Me.Ccomp.BackColor = System.Drawing.Color.White
        Me.Ccomp.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ccomp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ccomp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Ccomp.Location = New System.Drawing.Point(176, 16)
        Me.Ccomp.Name = "Ccomp"
        Me.Ccomp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ccomp.Size = New System.Drawing.Size(203, 21)
        Me.Ccomp.Sorted = True
        Me.Ccomp.TabIndex = 35
        '
        'Cqualif
        '
        Me.Cqualif.BackColor = System.Drawing.Color.White
        Me.Cqualif.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cqualif.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cqualif.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cqualif.Location = New System.Drawing.Point(176, 48)
        Me.Cqualif.Name = "Cqualif"
        Me.Cqualif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cqualif.Size = New System.Drawing.Size(203, 21)
        Me.Cqualif.Sorted = True
        Me.Cqualif.TabIndex = 34
        '
        'CActeNgap
        '
        Me.CActeNgap.BackColor = System.Drawing.Color.White
        Me.CActeNgap.Cursor = System.Windows.Forms.Cursors.Default
        Me.CActeNgap.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CActeNgap.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CActeNgap.Location = New System.Drawing.Point(40, 16)
        Me.CActeNgap.Name = "CActeNgap"
        Me.CActeNgap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CActeNgap.Size = New System.Drawing.Size(51, 21)
        Me.CActeNgap.Sorted = True
        Me.CActeNgap.TabIndex = 33
        '
        '_Label2_3
        '
        Me._Label2_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_3, CType(3, Short))
        Me._Label2_3.Location = New System.Drawing.Point(8, 48)
        Me._Label2_3.Name = "_Label2_3"
        Me._Label2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_3.Size = New System.Drawing.Size(33, 17)
        Me._Label2_3.TabIndex = 39
        Me._Label2_3.Text = "Coeff"
        '
        '_Label2_0
        '
        Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_0, CType(0, Short))
        Me._Label2_0.Location = New System.Drawing.Point(8, 19)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(33, 17)
        Me._Label2_0.TabIndex = 38
        Me._Label2_0.Text = "Acte"
        '
        '_Label3_0
        '
        Me._Label3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_0, CType(0, Short))
        Me._Label3_0.Location = New System.Drawing.Point(96, 19)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_0.Size = New System.Drawing.Size(73, 17)
        Me._Label3_0.TabIndex = 37
        Me._Label3_0.Text = "Complément"
        '
        '_Label3_1
        '
        Me._Label3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_1, CType(1, Short))
        Me._Label3_1.Location = New System.Drawing.Point(96, 48)
        Me._Label3_1.Name = "_Label3_1"
        Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_1.Size = New System.Drawing.Size(73, 17)
        Me._Label3_1.TabIndex = 36
        Me._Label3_1.Text = "Qualificatif"
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me.Frame3)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 19)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(395, 90)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "CCAM"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me._CModif_1)
        Me.Frame3.Controls.Add(Me.CActeCCAM)
        Me.Frame3.Controls.Add(Me._Label2_1)
        Me.Frame3.Controls.Add(Me._Label2_2)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(8, 24)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(385, 81)
        Me.Frame3.TabIndex = 27
        Me.Frame3.TabStop = False
        '
        '_CModif_1
        '
        Me._CModif_1.BackColor = System.Drawing.Color.White
        Me._CModif_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._CModif_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CModif.SetIndex(Me._CModif_1, CType(1, Short))
        Me._CModif_1.Location = New System.Drawing.Point(96, 48)
        Me._CModif_1.Name = "_CModif_1"
        Me._CModif_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CModif_1.Size = New System.Drawing.Size(275, 21)
        Me._CModif_1.Sorted = True
        Me._CModif_1.TabIndex = 29
        Me._CModif_1.Text = "CModif"
        '
        'CActeCCAM
        '
        Me.CActeCCAM.BackColor = System.Drawing.Color.White
        Me.CActeCCAM.Cursor = System.Windows.Forms.Cursors.Default
        Me.CActeCCAM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CActeCCAM.Location = New System.Drawing.Point(40, 16)
        Me.CActeCCAM.Name = "CActeCCAM"
        Me.CActeCCAM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CActeCCAM.Size = New System.Drawing.Size(115, 21)
        Me.CActeCCAM.Sorted = True
        Me.CActeCCAM.TabIndex = 28
        Me.CActeCCAM.Text = "CActeCCAM"
        '
        '_Label2_1
        '
        Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_1, CType(1, Short))
        Me._Label2_1.Location = New System.Drawing.Point(8, 19)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(33, 17)
        Me._Label2_1.TabIndex = 31
        Me._Label2_1.Text = "Acte"
        '
        '_Label2_2
        '
        Me._Label2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_2, CType(2, Short))
        Me._Label2_2.Location = New System.Drawing.Point(8, 56)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_2.Size = New System.Drawing.Size(73, 17)
        Me._Label2_2.TabIndex = 30
        Me._Label2_2.Text = "Modificateur"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(608, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(89, 17)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Liste des actes"
        '
        'cnom
        '
        Me.cnom.BackColor = System.Drawing.Color.White
        Me.cnom.Cursor = System.Windows.Forms.Cursors.Default
        Me.cnom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cnom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cnom.Location = New System.Drawing.Point(80, 13)
        Me.cnom.Name = "cnom"
        Me.cnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cnom.Size = New System.Drawing.Size(547, 21)
        Me.cnom.Sorted = True
        Me.cnom.TabIndex = 19
        '
        'lmessage
        '
        Me.lmessage.Controls.Add(Me.t_message)
        Me.lmessage.Controls.Add(Me.Image1)
        Me.lmessage.Location = New System.Drawing.Point(96, 51)
        Me.lmessage.Name = "lmessage"
        Me.lmessage.Size = New System.Drawing.Size(563, 71)
        Me.lmessage.TabIndex = 42
        Me.lmessage.Visible = False
        '
        't_message
        '
        Me.t_message.AcceptsReturn = True
        Me.t_message.BackColor = System.Drawing.Color.FromARGB(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_message.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.t_message.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.t_message.ForeColor = System.Drawing.SystemColors.WindowText
        Me.t_message.Location = New System.Drawing.Point(67, 26)
        Me.t_message.MaxLength = 0
        Me.t_message.Name = "t_message"
        Me.t_message.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_message.Size = New System.Drawing.Size(486, 13)
        Me.t_message.TabIndex = 43
        Me.t_message.Text = "Teltarex calcule vos statistiques ..."
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(24, 16)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.TabIndex = 44
        Me.Image1.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(41, 17)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Type"
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromARGB(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_aide.ForeColor = System.Drawing.Color.FromARGB(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.t_aide.Location = New System.Drawing.Point(600, 440)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 17
        Me.t_aide.TabStop = False
        Me.t_aide.Visible = False
        '
        '_b_2
        '
        Me._b_2.Location = New System.Drawing.Point(674, 417)
        Me._b_2.Name = "_b_2"
        Me._b_2.Size = New System.Drawing.Size(80, 20)
        Me._b_2.TabIndex = 7
        '
        '_b_1
        '
        Me._b_1.Location = New System.Drawing.Point(580, 417)
        Me._b_1.Name = "_b_1"
        Me._b_1.Size = New System.Drawing.Size(80, 20)
        Me._b_1.TabIndex = 6
        '
        '_b_4
        '
        Me._b_4.Location = New System.Drawing.Point(486, 417)
        Me._b_4.Name = "_b_4"
        Me._b_4.Size = New System.Drawing.Size(80, 20)
        Me._b_4.TabIndex = 5
        '
        '_b_3
        '
        Me._b_3.Location = New System.Drawing.Point(392, 417)
        Me._b_3.Name = "_b_3"
        Me._b_3.Size = New System.Drawing.Size(80, 20)
        Me._b_3.TabIndex = 4
        Me._b_3.Text = "Par mois"
        '
        'exporte
        '
        Me.exporte.Location = New System.Drawing.Point(263, 444)
        Me.exporte.Name = "exporte"
        Me.exporte.Size = New System.Drawing.Size(113, 28)
        Me.exporte.TabIndex = 10
        Me.exporte.Text = "Exporter"
        '
        'retour
        '
        Me.retour.Location = New System.Drawing.Point(643, 444)
        Me.retour.Name = "retour"
        Me.retour.Size = New System.Drawing.Size(113, 28)
        Me.retour.TabIndex = 13
        Me.retour.Text = "Retour"
        '
        'imprime
        '
        Me.imprime.Location = New System.Drawing.Point(518, 443)
        Me.imprime.Name = "imprime"
        Me.imprime.Size = New System.Drawing.Size(113, 28)
        Me.imprime.TabIndex = 12
        Me.imprime.Text = "Imprimer"
        '
        'annule
        '
        Me.annule.Location = New System.Drawing.Point(10, 444)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(113, 28)
        Me.annule.TabIndex = 8
        Me.annule.Text = "Annuler"
        '
        'bcalculer
        '
        Me.bcalculer.Location = New System.Drawing.Point(137, 444)
        Me.bcalculer.Name = "bcalculer"
        Me.bcalculer.Size = New System.Drawing.Size(113, 28)
        Me.bcalculer.TabIndex = 9
        Me.bcalculer.Text = "Calculer"
        '
        'efface
        '
        Me.efface.Location = New System.Drawing.Point(392, 443)
        Me.efface.Name = "efface"
        Me.efface.Size = New System.Drawing.Size(113, 28)
        Me.efface.TabIndex = 11
        '
        '_type_graph_3
        '
        Me._type_graph_3.Location = New System.Drawing.Point(294, 417)
        Me._type_graph_3.Name = "_type_graph_3"
        Me._type_graph_3.Size = New System.Drawing.Size(80, 20)
        Me._type_graph_3.TabIndex = 3
        Me._type_graph_3.Text = "Symbole"
        '
        '_type_graph_1
        '
        Me._type_graph_1.Location = New System.Drawing.Point(104, 417)
        Me._type_graph_1.Name = "_type_graph_1"
        Me._type_graph_1.Size = New System.Drawing.Size(80, 20)
        Me._type_graph_1.TabIndex = 1
        Me._type_graph_1.Text = "Présentation"
        '
        '_type_graph_2
        '
        Me._type_graph_2.Location = New System.Drawing.Point(198, 417)
        Me._type_graph_2.Name = "_type_graph_2"
        Me._type_graph_2.Size = New System.Drawing.Size(80, 20)
        Me._type_graph_2.TabIndex = 2
        Me._type_graph_2.Text = "Axes"
        '
        '_type_graph_0
        '
        Me._type_graph_0.Location = New System.Drawing.Point(10, 417)
        Me._type_graph_0.Name = "_type_graph_0"
        Me._type_graph_0.Size = New System.Drawing.Size(80, 20)
        Me._type_graph_0.TabIndex = 0
        Me._type_graph_0.Text = "Style"
        '
        'frmstat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(792, 522)
        Me.ControlBox = False
        Me.Controls.Add(Me.tout)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-45, 85)
        Me.Name = "frmstat"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Module de calcul statistique"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        Me.ssgraph.ResumeLayout(False)
        CType(Me.courbe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tableau, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.FrParam.ResumeLayout(False)
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.lmessage.ResumeLayout(False)
        Me.lmessage.PerformLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CModif, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.coeff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public DialExportSave As System.Windows.Forms.SaveFileDialog
    Public WithEvents courbe As System.Windows.Forms.DataVisualization.Charting.Chart
    Public WithEvents tableau As AxMSFlexGridLib.AxMSFlexGrid
    Public WithEvents ssgraph As System.Windows.Forms.Panel
    Public WithEvents param As System.Windows.Forms.ComboBox
    Public WithEvents ListActes As System.Windows.Forms.ListBox
    Public WithEvents baddacte As System.Windows.Forms.Button
    Public WithEvents bEraselist As System.Windows.Forms.Button
    Public WithEvents _coeff_0 As System.Windows.Forms.TextBox
    Public WithEvents Ccomp As System.Windows.Forms.ComboBox
    Public WithEvents Cqualif As System.Windows.Forms.ComboBox
    Public WithEvents CActeNgap As System.Windows.Forms.ComboBox
    Public WithEvents _Label2_3 As System.Windows.Forms.Label
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Public WithEvents _Label3_0 As System.Windows.Forms.Label
    Public WithEvents _Label3_1 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents _CModif_1 As System.Windows.Forms.ComboBox
    Public WithEvents CActeCCAM As System.Windows.Forms.ComboBox
    Public WithEvents _Label2_1 As System.Windows.Forms.Label
    Public WithEvents _Label2_2 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents FrParam As System.Windows.Forms.GroupBox
    Public WithEvents cnom As System.Windows.Forms.ComboBox
    Public WithEvents t_message As System.Windows.Forms.TextBox
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents lmessage As System.Windows.Forms.Panel
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents t_aide As System.Windows.Forms.PictureBox
    Public WithEvents _b_2 As System.Windows.Forms.Button
    Public WithEvents _b_1 As System.Windows.Forms.Button
    Public WithEvents _b_4 As System.Windows.Forms.Button
    Public WithEvents _b_3 As System.Windows.Forms.Button
    Public WithEvents exporte As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button
    Public WithEvents imprime As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button
    Public WithEvents bcalculer As System.Windows.Forms.Button
    Public WithEvents efface As System.Windows.Forms.Button
    Public WithEvents _type_graph_3 As System.Windows.Forms.Button
    Public WithEvents _type_graph_1 As System.Windows.Forms.Button
    Public WithEvents _type_graph_2 As System.Windows.Forms.Button
    Public WithEvents _type_graph_0 As System.Windows.Forms.Button
    Public WithEvents tout As System.Windows.Forms.Panel
    Public WithEvents CModif As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
    Public WithEvents Label2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents coeff As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
End Class
