' Stand-in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6):
' its constants, ListBoxItem and FixedLengthString, written from their callers.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Enum MouseButtonConstants
        LeftButton = 1
        RightButton = 2
        MiddleButton = 4
    End Enum

    Public Enum ShiftConstants
        ShiftMask = 1
        CtrlMask = 2
        AltMask = 4
    End Enum

    ''' <summary>An item of a ListBox or ComboBox: its text and its VB6 ItemData.</summary>
    Public Class ListBoxItem
        Public ItemString As String
        Public ItemData As Integer

        Public Sub New(ByVal ItemString As String, ByVal ItemData As Integer)
            Me.ItemString = ItemString
            Me.ItemData = ItemData
        End Sub

        Public Sub New(ByVal ItemString As String)
            Me.New(ItemString, 0)
        End Sub

        Public Overrides Function ToString() As String
            Return If(ItemString, "")
        End Function
    End Class

    ''' <summary>A VB6 String * n: the value always holds n characters, padded with spaces or cut.</summary>
    Public Class FixedLengthString
        Private ReadOnly m_taille As Integer
        Private m_valeur As String

        Public Sub New(ByVal MaxChars As Integer)
            m_taille = Math.Max(0, MaxChars)
            m_valeur = New String(" "c, m_taille)
        End Sub

        Public Sub New(ByVal MaxChars As Integer, ByVal InitialValue As String)
            Me.New(MaxChars)
            Value = InitialValue
        End Sub

        Public Property Value() As String
            Get
                Return m_valeur
            End Get
            Set(ByVal v As String)
                If v Is Nothing Then v = ""
                If v.Length >= m_taille Then
                    m_valeur = v.Substring(0, m_taille)
                Else
                    m_valeur = v & New String(" "c, m_taille - v.Length)
                End If
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return m_valeur
        End Function
    End Class

End Namespace
