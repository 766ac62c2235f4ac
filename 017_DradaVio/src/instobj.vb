' Declares the control fields of a Windows Forms dialog as a partial class, so its other
' declarations can share these fields across files. Each field is only a reference that starts as
' Nothing until something assigns it, and no statement here creates, positions or wires a control.
' The WithEvents fields let methods with Handles clauses receive control events, while ToolTip1
' and Cd1Open are plain Public fields whose events can't be bound that way. The only state that
' isn't a control is etapeinstall, a private Short held separately by each form instance.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class instobj
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' Declared Public without WithEvents, so any code in the assembly can read or replace it, but
	''' its events can't be bound with a Handles clause.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' Text6 through Text10 are WithEvents fields, so assigning a different TextBox to one of them
	''' detaches Handles-clause handlers from the old instance and attaches them to the new one.
	''' </summary>
	Friend WithEvents Text10 As System.Windows.Forms.TextBox
	Friend WithEvents Text9 As System.Windows.Forms.TextBox
	Friend WithEvents Text8 As System.Windows.Forms.TextBox
	Friend WithEvents Text7 As System.Windows.Forms.TextBox
	Friend WithEvents Text6 As System.Windows.Forms.TextBox
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	''' <summary>
	''' Names with a leading underscore and a numeric suffix, such as _Frame5_4, are separate
	''' ordinary fields; the suffix is only part of the name, and nothing here groups them into an
	''' array the code could index.
	''' </summary>
	Friend WithEvents _Frame5_4 As System.Windows.Forms.GroupBox
	Friend WithEvents Check4 As System.Windows.Forms.CheckBox
	Friend WithEvents Check3 As System.Windows.Forms.CheckBox
	Friend WithEvents Check2 As System.Windows.Forms.CheckBox
	Friend WithEvents Combo3 As System.Windows.Forms.ComboBox
	''' <summary>
	''' The _Option1 suffixes run out of order, with 11 before 10 and later 20 down to 0 with gaps,
	''' so declaration order says nothing about the numbers.
	''' </summary>
	Friend WithEvents _Option1_11 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option1_10 As System.Windows.Forms.RadioButton
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents _Frame5_3 As System.Windows.Forms.GroupBox
	Friend WithEvents _Check1_5 As System.Windows.Forms.CheckBox
	Friend WithEvents _Check1_4 As System.Windows.Forms.CheckBox
	Friend WithEvents _Check1_3 As System.Windows.Forms.CheckBox
	Friend WithEvents _Check1_0 As System.Windows.Forms.CheckBox
	Friend WithEvents _Check1_1 As System.Windows.Forms.CheckBox
	Friend WithEvents _Check1_2 As System.Windows.Forms.CheckBox
	Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
	Friend WithEvents _Option1_20 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option1_19 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option1_16 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option1_13 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option1_12 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option1_0 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option1_1 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option1_2 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option1_3 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option1_4 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option1_5 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option1_6 As System.Windows.Forms.RadioButton
	Friend WithEvents _Frame5_0 As System.Windows.Forms.GroupBox
	Friend WithEvents _Option1_18 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option1_17 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option1_15 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option1_14 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option1_9 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option1_8 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option1_7 As System.Windows.Forms.RadioButton
	Friend WithEvents _Frame5_2 As System.Windows.Forms.GroupBox
	Friend WithEvents Command5 As System.Windows.Forms.Button
	Friend WithEvents Text5 As System.Windows.Forms.TextBox
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents _Frame5_1 As System.Windows.Forms.GroupBox
	''' <summary>
	''' _Frame5_99 falls outside the 0 to 5 run of the other _Frame5 fields, so a loop that builds
	''' these names from 0 to 5 would never reach it.
	''' </summary>
	Friend WithEvents _Frame5_99 As System.Windows.Forms.GroupBox
	Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
	Friend WithEvents Text4 As System.Windows.Forms.TextBox
	Friend WithEvents Framerecap As System.Windows.Forms.GroupBox
	Friend WithEvents Text2 As System.Windows.Forms.TextBox
	Friend WithEvents Text3 As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
	''' <summary>
	''' Like ToolTip1, this field is Public and not WithEvents, so a handler for its FileOk event
	''' must be attached with AddHandler rather than a Handles clause.
	''' </summary>
	Public Cd1Open As System.Windows.Forms.OpenFileDialog
	Friend WithEvents Command3 As System.Windows.Forms.Button
	Friend WithEvents Command4 As System.Windows.Forms.Button
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
	Friend WithEvents Command2 As System.Windows.Forms.Button
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Image1 As System.Windows.Forms.PictureBox
	Friend WithEvents _Frame5_5 As System.Windows.Forms.GroupBox
	''' <summary>
	''' Each CheckBox keeps its own checked state, unlike RadioButtons that share a container, so
	''' any number of the four _CheckOM boxes, suffixes 0 to 3, can be checked at once.
	''' </summary>
	Friend WithEvents _CheckOM_3 As System.Windows.Forms.CheckBox
	Friend WithEvents _CheckOM_2 As System.Windows.Forms.CheckBox
	Friend WithEvents _CheckOM_1 As System.Windows.Forms.CheckBox
	Friend WithEvents _CheckOM_0 As System.Windows.Forms.CheckBox
	''' <summary>
	''' Comboappareils and Comboapptymp are WithEvents like Combo3, so selection-change handlers for
	''' them can bind through Handles clauses.
	''' </summary>
	Friend WithEvents Comboappareils As System.Windows.Forms.ComboBox
    Friend WithEvents Labelexe As System.Windows.Forms.Label
    Friend WithEvents Labeldata As System.Windows.Forms.Label
    Friend WithEvents Comboapptymp As System.Windows.Forms.ComboBox
    Friend WithEvents tlabeldata As System.Windows.Forms.Label
    Friend WithEvents tlabelexe As System.Windows.Forms.Label
    Friend WithEvents GBlGDT As System.Windows.Forms.GroupBox
    Friend WithEvents lGDTrepexe As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lGDTREPDATA As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lGDTpdata As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lgdtpw As System.Windows.Forms.TextBox
    Friend WithEvents lgdtusr As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lGDTfichierretour As System.Windows.Forms.TextBox
#End Region

    ''' <summary>
    ''' A class-level Dim makes etapeinstall Private to the form. As a Short it starts at 0 in each
    ''' new instance and holds -32768 to 32767, and with Visual Basic's default overflow checking,
    ''' adding 1 to 32767 throws OverflowException.
    ''' </summary>
    Dim etapeinstall As Short
End Class
