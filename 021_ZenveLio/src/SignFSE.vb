' Designer-side part of a Windows Forms dialog: it declares the form's controls (check boxes, text
' boxes, a two-page tab control, a grid with a context menu, tooltip and help providers) and a set
' of private state flags. The constructor builds the controls through InitializeComponent, and
' Dispose releases the shared component container before the base form tears down its window.
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports Microsoft
Imports Microsoft.Office.Interop
Imports CLINONE
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Interop.Outlook
Imports System.Drawing.Printing
Imports System.Diagnostics
Imports System.Net.Mail

Namespace ZenveLio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SignFSE
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The controls declared WithEvents can have their event handlers attached through Handles
    ''' clauses in the other part of this partial class.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents CkFS9 As System.Windows.Forms.CheckBox
    Public WithEvents CkFS8 As System.Windows.Forms.CheckBox
    Public WithEvents CkFS7 As System.Windows.Forms.CheckBox
    Public WithEvents CkFS4 As System.Windows.Forms.CheckBox
    Public WithEvents CkFS3 As System.Windows.Forms.CheckBox
    Public WithEvents CkFS2 As System.Windows.Forms.CheckBox
    Public WithEvents Ckfs6 As System.Windows.Forms.CheckBox
    Public WithEvents ckFS5 As System.Windows.Forms.CheckBox
    Public WithEvents Ckfs1 As System.Windows.Forms.CheckBox
    Public WithEvents cNoFSE As System.Windows.Forms.TextBox
    Public WithEvents cNoLot As System.Windows.Forms.TextBox
    Public WithEvents cPatient As System.Windows.Forms.TextBox
    Public WithEvents cNoSS As System.Windows.Forms.TextBox
    Friend WithEvents Tabstrip1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ListeFS As Fisigrille.Fisigrille
    Friend WithEvents ContextMenugrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    Private pasactualites As Boolean
    Private bSelectChange As Short
    Private lDefaultPrat As Integer
    Private iDefaultButton As Short
    Private LoadOK As Boolean
    Private iSelectAuto As Short
    Private bTabChanged As Boolean
    Private pdt_sauve As Boolean
    Private tla_sauve As Boolean
    Public ModeRechercheLot As Short
    Private pdt_premiereinitok As Boolean
    Private tla_premiereinitok As Boolean
    Private tabstrpt As Short


    ''' <summary>
    ''' This is the standard Windows message that turns a window's repainting off (wParam 0) or back
    ''' on (wParam 1).
    ''' </summary>
    Private Const WM_SETREDRAW As Integer = &HB

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only for an explicit Dispose call; on the finalizer path, managed
        ' objects such as the container must not be touched.
        If Disposing Then
            ' The container can be Nothing when the designer created no components that need it.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths so the form's own resources and window handle are
        ' released.
        MyBase.Dispose(Disposing)
    End Sub

End Class
End Namespace
