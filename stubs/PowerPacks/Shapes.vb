' Stand-in for the shapes of Microsoft.VisualBasic.PowerPacks (ShapeContainer, LineShape,
' RectangleShape, BackStyle), written from the designers and code that use them: a ShapeContainer is
' a control, kept behind its siblings, that draws its shapes on its own surface.
Namespace Microsoft.VisualBasic.PowerPacks

    Public Enum BackStyle
        Transparent = 0
        Opaque = 1
    End Enum

    Public MustInherit Class Shape
        Inherits ComponentModel.Component

        Private _visible As Boolean = True
        Private _borderColor As Color = SystemColors.WindowText
        Private _borderWidth As Integer = 1

        Public Property Name As String

        ''' <summary>The container that draws this shape.</summary>
        Public Property Parent As ShapeContainer

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value : Redessiner()
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return _borderColor
            End Get
            Set(value As Color)
                _borderColor = value : Redessiner()
            End Set
        End Property

        Public Property BorderWidth As Integer
            Get
                Return _borderWidth
            End Get
            Set(value As Integer)
                _borderWidth = value : Redessiner()
            End Set
        End Property

        Protected Sub Redessiner()
            If Parent IsNot Nothing Then Parent.Invalidate()
        End Sub

        Friend MustOverride Sub Dessiner(g As Graphics)
    End Class

    Public Class LineShape
        Inherits Shape

        Private _x1, _y1, _x2, _y2 As Integer

        Public Property X1 As Integer
            Get
                Return _x1
            End Get
            Set(value As Integer)
                _x1 = value : Redessiner()
            End Set
        End Property

        Public Property Y1 As Integer
            Get
                Return _y1
            End Get
            Set(value As Integer)
                _y1 = value : Redessiner()
            End Set
        End Property

        Public Property X2 As Integer
            Get
                Return _x2
            End Get
            Set(value As Integer)
                _x2 = value : Redessiner()
            End Set
        End Property

        Public Property Y2 As Integer
            Get
                Return _y2
            End Get
            Set(value As Integer)
                _y2 = value : Redessiner()
            End Set
        End Property

        Friend Overrides Sub Dessiner(g As Graphics)
            Using p As New Pen(BorderColor, BorderWidth)
                g.DrawLine(p, _x1, _y1, _x2, _y2)
            End Using
        End Sub
    End Class

    Public Class RectangleShape
        Inherits Shape

        Private _bounds As New Rectangle(0, 0, 75, 23)
        Private _backColor As Color = SystemColors.Control
        Private _backStyle As BackStyle = BackStyle.Transparent

        ''' <summary>
        ''' FillColor is only stored here: Dessiner never paints it, and the stub has no FillStyle,
        ''' so a rectangle is never filled with this colour. In PowerPacks, a RectangleShape whose
        ''' FillStyle is Solid or a pattern is filled with FillColor.
        ''' </summary>
        Public Property FillColor As Color = Color.Black

        Public Property Location As Point
            Get
                Return _bounds.Location
            End Get
            Set(value As Point)
                _bounds.Location = value : Redessiner()
            End Set
        End Property

        Public Property Size As Size
            Get
                Return _bounds.Size
            End Get
            Set(value As Size)
                _bounds.Size = value : Redessiner()
            End Set
        End Property

        Public Property Left As Integer
            Get
                Return _bounds.X
            End Get
            Set(value As Integer)
                _bounds.X = value : Redessiner()
            End Set
        End Property

        Public Property Top As Integer
            Get
                Return _bounds.Y
            End Get
            Set(value As Integer)
                _bounds.Y = value : Redessiner()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _bounds.Width
            End Get
            Set(value As Integer)
                _bounds.Width = value : Redessiner()
            End Set
        End Property

        Public Property Height As Integer
            Get
                Return _bounds.Height
            End Get
            Set(value As Integer)
                _bounds.Height = value : Redessiner()
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value : Redessiner()
            End Set
        End Property

        Public Property BackStyle As BackStyle
            Get
                Return _backStyle
            End Get
            Set(value As BackStyle)
                _backStyle = value : Redessiner()
            End Set
        End Property

        Friend Overrides Sub Dessiner(g As Graphics)
            If _backStyle = BackStyle.Opaque Then
                Using b As New SolidBrush(_backColor)
                    g.FillRectangle(b, _bounds)
                End Using
            End If
            Using p As New Pen(BorderColor, BorderWidth)
                g.DrawRectangle(p, _bounds)
            End Using
        End Sub
    End Class

    Public Class ShapeCollection
        Private ReadOnly _conteneur As ShapeContainer
        Private ReadOnly _formes As New List(Of Shape)

        Friend Sub New(conteneur As ShapeContainer)
            _conteneur = conteneur
        End Sub

        Public Sub AddRange(shapes() As Shape)
            For Each s In shapes
                s.Parent = _conteneur
                _formes.Add(s)
            Next
            _conteneur.Invalidate()
        End Sub

        Friend ReadOnly Property Formes As List(Of Shape)
            Get
                Return _formes
            End Get
        End Property
    End Class

    Public Class ShapeContainer
        Inherits UserControl

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            BackColor = Color.Transparent
            Shapes = New ShapeCollection(Me)
        End Sub

        Public ReadOnly Property Shapes As ShapeCollection

        ' The shapes are a background: the container stays behind the other controls of its parent.
        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            If Parent IsNot Nothing Then SendToBack()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each s In Shapes.Formes
                If s.Visible Then s.Dessiner(e.Graphics)
            Next
        End Sub
    End Class
End Namespace
