' Stand-in for the ActiveX date controls of MSComCtl2 (AxMSComCtl2.AxDTPicker and AxMonthView,
' with the event argument class this code names), written from their callers as the WinForms
' DateTimePicker and MonthCalendar: an AxHost cannot be shown on Mono.
Namespace AxMSComCtl2

    Public Class DMonthViewEvents_KeyPressEvent
        Public keyAscii As Short
        Public Sub New(keyAscii As Short)
            Me.keyAscii = keyAscii
        End Sub
    End Class

    Public Delegate Sub DMonthViewEvents_KeyPressEventHandler(sender As Object, e As DMonthViewEvents_KeyPressEvent)

    Public Class AxDTPicker
        Inherits DateTimePicker
        Implements ComponentModel.ISupportInitialize

        ''' <summary>Raised when the date changes.</summary>
        Public Event Change As EventHandler

        Public Sub New()
            Format = DateTimePickerFormat.Short
        End Sub

        ''' <summary>The control's saved state; it came from the designer's resources and is not read.</summary>
        Public Property OcxState As AxHost.State

        Public Property _Value As Date
            Get
                Return Value
            End Get
            Set(value As Date)
                Me.Value = value
            End Set
        End Property

        Protected Overrides Sub OnValueChanged(e As EventArgs)
            MyBase.OnValueChanged(e)
            RaiseEvent Change(Me, e)
        End Sub

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class AxMonthView
        Inherits MonthCalendar
        Implements ComponentModel.ISupportInitialize

        Public Event KeyPressEvent As DMonthViewEvents_KeyPressEventHandler

        Public Sub New()
            MaxSelectionCount = 1
        End Sub

        ''' <summary>The control's saved state; it came from the designer's resources and is not read.</summary>
        Public Property OcxState As AxHost.State

        ''' <summary>The chosen date.</summary>
        Public Property _Value As Date
            Get
                Return SelectionStart
            End Get
            Set(value As Date)
                SetDate(value)
            End Set
        End Property

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            RaiseEvent KeyPressEvent(Me, New DMonthViewEvents_KeyPressEvent(CShort(AscW(e.KeyChar))))
        End Sub

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
