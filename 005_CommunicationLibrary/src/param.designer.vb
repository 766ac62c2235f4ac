Partial Class param
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents List4 As System.Windows.Forms.ListBox
    Public WithEvents List3 As System.Windows.Forms.ListBox
    Public WithEvents List2 As System.Windows.Forms.ListBox
    Public WithEvents Command45 As System.Windows.Forms.Button
    Public WithEvents Command41 As System.Windows.Forms.Button
    Public WithEvents bAutoCreate As System.Windows.Forms.CheckBox
    Public WithEvents Combo7 As System.Windows.Forms.ComboBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Check6 As System.Windows.Forms.CheckBox
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Public WithEvents Command17 As System.Windows.Forms.Button
    Public WithEvents Command16 As System.Windows.Forms.Button
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents Label36 As System.Windows.Forms.Label
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents _Frame1_4 As System.Windows.Forms.GroupBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents Combo3 As System.Windows.Forms.ComboBox
    Public WithEvents Combo4 As System.Windows.Forms.ComboBox
    Public WithEvents Combo5 As System.Windows.Forms.ComboBox
    Public WithEvents _Check1_0 As System.Windows.Forms.CheckBox
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Combo6 As System.Windows.Forms.ComboBox
    Public WithEvents _chinit_1 As System.Windows.Forms.TextBox
    Public WithEvents _chinit_0 As System.Windows.Forms.TextBox
    Public WithEvents _chinit_2 As System.Windows.Forms.TextBox
    Public WithEvents _Check1_1 As System.Windows.Forms.CheckBox
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Command38 As System.Windows.Forms.Button
    Public WithEvents Command37 As System.Windows.Forms.Button
    Public WithEvents Command36 As System.Windows.Forms.Button
    Public WithEvents _Frame1_10 As System.Windows.Forms.GroupBox
    Public WithEvents Command39 As System.Windows.Forms.Button
    Public WithEvents Picture6 As System.Windows.Forms.PictureBox
    Public WithEvents Command35 As System.Windows.Forms.Button
    Public WithEvents Command34 As System.Windows.Forms.Button
    Public WithEvents Command33 As System.Windows.Forms.Button
    Public WithEvents Picture5 As System.Windows.Forms.PictureBox
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents _Frame1_9 As System.Windows.Forms.GroupBox
    Public WithEvents fileOF As System.Windows.Forms.TextBox
    Public WithEvents ExtOF As System.Windows.Forms.TextBox
    Public WithEvents CheckOF As System.Windows.Forms.CheckBox
    Public WithEvents Label35 As System.Windows.Forms.Label
    Public WithEvents LabelOF2 As System.Windows.Forms.Label
    Public WithEvents LabelOF As System.Windows.Forms.Label
    Public WithEvents FrameOF As System.Windows.Forms.GroupBox
End Class
