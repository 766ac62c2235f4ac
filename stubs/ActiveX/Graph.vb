' Stand-in for the Graph ActiveX control (AxGraphLib.AxGraph), which the one form that creates it
' keeps hidden and never draws on: an empty WinForms control with the designer's members.
Namespace AxGraphLib

    Public Class AxGraph
        Inherits Control
        Implements ComponentModel.ISupportInitialize

        ''' <summary>The control's saved state; it came from the designer's resources and is not read.</summary>
        Public Property OcxState As AxHost.State

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
