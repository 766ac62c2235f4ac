' Declares the controls and fields of an MDI child form, and builds and disposes it. The form has
' numbered entry combo boxes with caption labels, group boxes, picture boxes, and two arrays that
' the form's other methods can fill. The constructor runs the designer initialisation, then
' attaches the form to FrmMdi as its MDI parent and shows that parent, so FrmMdi must already
' exist when the form is created. Dispose releases the designer component container before the
' base form frees its own resources.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports BasCommun
Imports Teltarex.TeltarexDotNet

Partial Friend Class frmmaquette

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' A VB array bound is the upper index, not a count, so this holds 91 elements, indices 0
    ''' through 90.
    ''' </summary>
    Dim ts(90) As type_maquette
    ''' <summary>
    ''' Holds 9 rows by 2 columns of strings, 18 slots in all, each Nothing until assigned.
    ''' </summary>
    Dim texamen(8, 1) As String

#Region "Code généré par le Concepteur Windows Form "
    ''' <summary>
    ''' With WithEvents, Handles clauses in this class bind to whatever control the field currently
    ''' holds. Assigning a new control to the field moves those handlers to it.
    ''' </summary>
    Public WithEvents t_aide As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()

        'REMARQUE : l'appel ci-dessous est obligatoire pour le concepteur Windows Form
        InitializeComponent()
        ' WinForms throws an ArgumentException if FrmMdi is not an MDI container. Because
        ' InitializeComponent has already run, the child's controls exist before it is reparented.
        MdiParent = FrmMdi
        ' This only makes the parent visible. The child still appears only once something calls
        ' Show on it.
        FrmMdi.Show()
    End Sub
    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False when the call comes from the finalizer, so managed components are
        ' released only on explicit disposal.
        If Disposing Then
            ' The guard skips the release when the designer never created the components
            ' container.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether Disposing is True or False, so Form always releases its own
        ' handle and child controls.
        MyBase.Dispose(Disposing)
    End Sub
    ''' <summary>
    ''' Each combo box is a separate field, and the number in its name is not an array index. Code
    ''' that reaches these boxes by number must map each suffix to its field itself.
    ''' </summary>
    Public WithEvents _saisie_35 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_34 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_33 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_32 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_31 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_30 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_29 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_28 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_27 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_26 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_25 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_24 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_23 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_22 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_21 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_20 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_19 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_18 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_17 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_16 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_15 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_14 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_13 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_12 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_11 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_10 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_9 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Declaration order has no effect, so _libelle_9 sitting among the higher numbers changes
    ''' nothing.
    ''' </summary>
    Public WithEvents _libelle_35 As System.Windows.Forms.Label
    Public WithEvents _libelle_34 As System.Windows.Forms.Label
    Public WithEvents _libelle_33 As System.Windows.Forms.Label
    Public WithEvents _libelle_32 As System.Windows.Forms.Label
    Public WithEvents _libelle_31 As System.Windows.Forms.Label
    Public WithEvents _libelle_30 As System.Windows.Forms.Label
    Public WithEvents _libelle_29 As System.Windows.Forms.Label
    Public WithEvents _libelle_28 As System.Windows.Forms.Label
    Public WithEvents _libelle_27 As System.Windows.Forms.Label
    Public WithEvents _libelle_26 As System.Windows.Forms.Label
    Public WithEvents _libelle_25 As System.Windows.Forms.Label
    Public WithEvents _libelle_24 As System.Windows.Forms.Label
    Public WithEvents _libelle_23 As System.Windows.Forms.Label
    Public WithEvents _libelle_22 As System.Windows.Forms.Label
    Public WithEvents _libelle_21 As System.Windows.Forms.Label
    Public WithEvents _libelle_20 As System.Windows.Forms.Label
    Public WithEvents _libelle_9 As System.Windows.Forms.Label
    Public WithEvents _libelle_19 As System.Windows.Forms.Label
    Public WithEvents _libelle_18 As System.Windows.Forms.Label
    Public WithEvents _libelle_17 As System.Windows.Forms.Label
    Public WithEvents _libelle_16 As System.Windows.Forms.Label
    Public WithEvents _libelle_15 As System.Windows.Forms.Label
    Public WithEvents _libelle_14 As System.Windows.Forms.Label
    Public WithEvents _libelle_13 As System.Windows.Forms.Label
    Public WithEvents _libelle_12 As System.Windows.Forms.Label
    Public WithEvents _libelle_11 As System.Windows.Forms.Label
    Public WithEvents _libelle_10 As System.Windows.Forms.Label
    Public WithEvents _x_1 As System.Windows.Forms.GroupBox
    Public WithEvents _tete_0 As System.Windows.Forms.PictureBox
    Public WithEvents _y_0 As System.Windows.Forms.Label
    Public WithEvents _tete_1 As System.Windows.Forms.PictureBox
    Public WithEvents _tete_2 As System.Windows.Forms.PictureBox
    Public WithEvents _x_2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Together with suffixes 9 to 35 above, these complete 36 combo box fields, numbered 0 through
    ''' 35.
    ''' </summary>
    Public WithEvents _saisie_8 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_7 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_6 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_5 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_4 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_3 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_2 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_1 As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_0 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The labels declared here run from 8 to 35, while the combo boxes run from 0 to 35.
    ''' </summary>
    Public WithEvents _libelle_8 As System.Windows.Forms.Label
#End Region

End Class
