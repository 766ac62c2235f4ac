Option Strict Off
Option Explicit On
Imports Teleservices.Structures_publiques_services

''' <summary>
''' Caller fills situcps before showing the dialog and reads numSituation after it closes; list
''' positions match situcps indexes one to one. Without situcps, the situations of the CPS card read
''' (structures_publiques_cps.situcps2) are offered, and OK sets situec2 and valide.
''' </summary>
Public Class choixsitucps2
    Inherits System.Windows.Forms.Form

    Public situcps As List(Of SSVBloc)
    Public numSituation As Short
    Public pourRemplacant As Boolean
    Public valide As Boolean
    Private situationsCarte As Boolean

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' Cancel never assigns numSituation, so it keeps whatever value the caller set.
        Me.numSituation = List1.SelectedIndex
        ' A replacing practitioner is recorded as situation 101.
        If situationsCarte Then structures_publiques_cps.situec2 = CShort(If(pourRemplacant, 100, List1.SelectedIndex) + 1)
        valide = True
        Me.Close()
    End Sub
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()

    End Sub
    Private Sub Command3_Click()
        Me.Close()
        Me.numSituation = 0
    End Sub
    Private Sub choixsitucps2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Object

        If Me.situcps Is Nothing Then
            situationsCarte = True
            Me.situcps = New List(Of SSVBloc)
            For i = 1 To structures_publiques_cps.indbcps - 1
                Me.situcps.Add(structures_publiques_cps.situcps2(i))
            Next
        End If
        For i = 0 To Me.situcps.Count - 1
            ' Every block must carry at least 16 fields, since index 15 is read.
            Me.List1.Items.Add(Me.situcps(i).fields(5) & " " & Me.situcps(i).fields(12) & " " & Me.situcps(i).fields(8) & " " & Me.situcps(i).fields(7) & " " & Me.situcps(i).fields(15))
        Next

        ' Preselecting the first entry makes OK always return a valid index; an empty situcps
        ' throws here.
        List1.SelectedIndex = 0
    End Sub

    Private Sub List1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick
        Command1_Click(Command1, New System.EventArgs())

    End Sub
End Class
