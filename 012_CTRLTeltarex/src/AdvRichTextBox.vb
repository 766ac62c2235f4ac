' Wraps the RichTextBox alignment in an enum with an extra Default value, which is turned into
' left alignment when it is set.
Namespace Global.CtrTeltarexDotnet
    Public Enum TextAlign
        Left = HorizontalAlignment.Left
        Right = HorizontalAlignment.Right
        Center = HorizontalAlignment.Center
        ''' <summary>
        ''' Default takes the value after Center (2), which is 3, so it matches no
        ''' HorizontalAlignment member.
        ''' </summary>
        [Default]
    End Enum

    ''' <summary>
    ''' RichTextBox whose SelectionAlignment is a TextAlign; [Default] aligns left.
    ''' </summary>
    Public Class AdvRichTextBox
        Inherits RichTextBox

        Public Shadows Property SelectionAlignment As TextAlign
            Get
                Return CType(MyBase.SelectionAlignment, TextAlign)
            End Get
            Set(ByVal value As TextAlign)
                ' Default is stored as Left, so the getter only ever returns Left, Right or Center
                ' and never gives Default back.
                MyBase.SelectionAlignment = If(value = TextAlign.Default, HorizontalAlignment.Left, CType(value, HorizontalAlignment))
            End Set
        End Property
    End Class
End Namespace
