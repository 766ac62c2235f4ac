' Stand-in for System.Windows.Forms.DataVisualization.Charting (the Chart control of the statistics
' and curve screens), which Mono does not implement. A WinForms control drawing its first area's
' series (bars, columns, lines, points, areas, pie), its titles and axes; SaveImage writes that
' drawing as an image. Called members only.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace System.Windows.Forms.DataVisualization.Charting

    ' Values as the ini file keeps them (GraphType) and as the screens step through them.
    Public Enum SeriesChartType
        Point = 0
        FastPoint
        Bubble
        Line
        Spline
        StepLine
        FastLine
        Bar
        StackedBar
        StackedBar100
        Column
        StackedColumn
        StackedColumn100
        Area
        SplineArea
        StackedArea
        StackedArea100
        Pie
        Doughnut
        Stock
        Candlestick
        Range
        SplineRange
        RangeBar
        RangeColumn
        Radar
        Polar
        ErrorBar
        BoxPlot
        Renko
        ThreeLineBreak
        Kagi
        PointAndFigure
        Funnel
        Pyramid
    End Enum
    Public Enum Docking
        Top = 0
        Right
        Bottom
        Left
    End Enum
    Public Enum MarkerStyle
        None = 0
        Square
        Circle
        Diamond
        Triangle
        Cross
        Star4
        Star5
        Star6
        Star10
    End Enum
    Public Enum ChartValueType
        Auto = 0
        [Double]
        [Single]
        Int32
        Int64
        UInt32
        UInt64
        [String]
        DateTime
        [Date]
        Time
        DateTimeOffset
    End Enum
    Public Enum IntervalAutoMode
        FixedCount = 0
        VariableCount
    End Enum
    Public Enum ChartImageFormat
        Jpeg = 0
        Png
        Bmp
        Tiff
        Gif
        Emf
        EmfDual
        EmfPlus
    End Enum

    Public Class Title
        Public Property Text As String
        Public Property Docking As Docking
        Public Sub New(ByVal text As String, ByVal docking As Docking)
            Me.Text = text : Me.Docking = docking
        End Sub
    End Class

    Public Class DataPoint
        Public Property AxisLabel As String
        Public Property YValue As Double
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)
        Public Function AddXY(ByVal xValue As Object, ByVal yValue As Object) As Integer
            ' The x value is kept only as label text, so numeric x values don't position points as
            ' they do in the real control: points are spaced evenly in the order they were added.
            Add(New DataPoint With {.AxisLabel = CStr(xValue), .YValue = CDbl(yValue)})
            Return Count - 1
        End Function
    End Class

    Public Class Series
        Public Property Name As String
        Public Property Enabled As Boolean = True
        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        ''' <summary>
        ''' MarkerStyle and XValueType are only stored, and drawing never reads them, so line series
        ''' get no markers, unlike in the real control.
        ''' </summary>
        Public Property MarkerStyle As MarkerStyle
        Public Property ShadowColor As Color = Color.Black
        Public Property ShadowOffset As Integer
        Public Property XValueType As ChartValueType
        ''' <summary>
        ''' The default is a fixed SteelBlue here, whereas the real control picks each series' color
        ''' from its palette.
        ''' </summary>
        Public Property Color As Color = Color.SteelBlue
        Public ReadOnly Property Points As New DataPointCollection
        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
        Public Sub SetDefault(ByVal clearValues As Boolean)
            If clearValues Then Points.Clear()
        End Sub
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
    End Class

    Public Class Axis
        ''' <summary>
        ''' Only AxisY's MajorGrid.Enabled is read when drawing; IsMarginVisible, IntervalAutoMode
        ''' and all of AxisX are only stored, and the value axis always gets five graduations.
        ''' </summary>
        Public Property IsMarginVisible As Boolean = True
        Public Property IntervalAutoMode As IntervalAutoMode
        Public ReadOnly Property MajorGrid As New Grid
    End Class

    Public Class ChartArea3DStyle
        ''' <summary>
        ''' Enable3D is only stored, so the chart is always drawn flat.
        ''' </summary>
        Public Property Enable3D As Boolean
    End Class

    Public Class ChartArea
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property Area3DStyle As New ChartArea3DStyle
    End Class

    ' Collections that redraw the chart when their items change.
    Public Class ChartCollection(Of T)
        Inherits Collection(Of T)
        Friend Owner As Chart
        ''' <summary>
        ''' Only inserting and clearing call Invalidate; removing or replacing an item, or changing
        ''' a series' points or properties, doesn't repaint the control as the real one would.
        ''' </summary>
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            MyBase.InsertItem(index, item)
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits ChartCollection(Of Series)
        Public Overloads Function Add(ByVal name As String) As Series
            Dim s As New Series(name)
            Add(s)
            Return s
        End Function
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property Series As New SeriesCollection With {.Owner = Me}
        Public ReadOnly Property ChartAreas As New ChartCollection(Of ChartArea) With {.Owner = Me}
        Public ReadOnly Property Titles As New ChartCollection(Of Title) With {.Owner = Me}

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.White
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Sub SaveImage(ByVal imageStream As IO.Stream, ByVal format As ChartImageFormat)
            Using b As New Bitmap(Math.Max(Width, 1), Math.Max(Height, 1))
                Using g As Graphics = Graphics.FromImage(b)
                    Dessiner(g, New Rectangle(0, 0, b.Width, b.Height))
                End Using
                ' Emf, EmfDual and EmfPlus fall through to PNG here, whereas the real control
                ' writes a metafile.
                Dim f As Imaging.ImageFormat = Imaging.ImageFormat.Png
                Select Case format
                    Case ChartImageFormat.Bmp : f = Imaging.ImageFormat.Bmp
                    Case ChartImageFormat.Jpeg : f = Imaging.ImageFormat.Jpeg
                    Case ChartImageFormat.Gif : f = Imaging.ImageFormat.Gif
                    Case ChartImageFormat.Tiff : f = Imaging.ImageFormat.Tiff
                End Select
                b.Save(imageStream, f)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dessiner(e.Graphics, ClientRectangle)
        End Sub

        ' Titles at their edge, then the first enabled series in the area left.
        Private Sub Dessiner(ByVal g As Graphics, ByVal r As Rectangle)
            g.Clear(BackColor)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim zone As RectangleF = r
            For Each t As Title In Titles
                Dim h As Single = g.MeasureString(t.Text, Font).Height
                ' Left and Right docking are laid out as Top here, across the full width, unlike
                ' in the real control.
                Dim y As Single = If(t.Docking = Docking.Bottom, zone.Bottom - h, zone.Top)
                g.DrawString(t.Text, Font, Brushes.Black, New RectangleF(zone.Left, y, zone.Width, h), New StringFormat With {.Alignment = StringAlignment.Center})
                If t.Docking = Docking.Bottom Then zone.Height -= h Else zone.Y += h : zone.Height -= h
            Next
            Dim s As Series = Nothing
            ' Only the first enabled series is drawn, in ChartAreas(0), whereas the real control
            ' draws every enabled series.
            For Each x As Series In Series
                If x.Enabled Then s = x : Exit For
            Next
            If s Is Nothing OrElse s.Points.Count = 0 OrElse zone.Height < 20 Then Exit Sub
            Dim area As ChartArea = If(ChartAreas.Count > 0, ChartAreas(0), New ChartArea)
            ' Doughnut is drawn as a full pie, with no hole.
            If s.ChartType = SeriesChartType.Pie Or s.ChartType = SeriesChartType.Doughnut Then
                DessinerCamembert(g, s, zone)
            Else
                DessinerAxes(g, s, area, zone)
            End If
        End Sub

        Private Sub DessinerCamembert(ByVal g As Graphics, ByVal s As Series, ByVal zone As RectangleF)
            Dim total As Double = 0
            For Each p As DataPoint In s.Points
                total += Math.Abs(p.YValue)
            Next
            If total = 0 Then Exit Sub
            Dim d As Single = Math.Min(zone.Width, zone.Height) - 10
            Dim rc As New RectangleF(zone.Left + (zone.Width - d) / 2, zone.Top + 5, d, d)
            Dim angle As Single = -90
            For i As Integer = 0 To s.Points.Count - 1
                Dim a As Single = CSng(360 * Math.Abs(s.Points(i).YValue) / total)
                Using b As New SolidBrush(Color.FromArgb(255, (60 * i + 70) Mod 256, (110 * i + 130) Mod 256, (170 * i + 200) Mod 256))
                    g.FillPie(b, rc.X, rc.Y, rc.Width, rc.Height, angle, a)
                End Using
                angle += a
            Next
        End Sub

        Private Sub DessinerAxes(ByVal g As Graphics, ByVal s As Series, ByVal area As ChartArea, ByVal zone As RectangleF)
            Dim horizontal As Boolean = s.ChartType = SeriesChartType.Bar Or s.ChartType = SeriesChartType.StackedBar Or s.ChartType = SeriesChartType.StackedBar100
            Dim max As Double = 0, min As Double = 0
            For Each p As DataPoint In s.Points
                max = Math.Max(max, p.YValue) : min = Math.Min(min, p.YValue)
            Next
            If max = min Then max = min + 1
            Dim hLib As Single = g.MeasureString("0", Font).Height
            Dim lVal As Single = g.MeasureString(max.ToString("0.##"), Font).Width + 4
            Dim lLib As Single = 0
            For Each p As DataPoint In s.Points
                lLib = Math.Max(lLib, g.MeasureString(p.AxisLabel, Font).Width + 4)
            Next
            ' Plot area: room for the value labels on the value axis and the point labels on the other.
            Dim pa As RectangleF
            If horizontal Then
                pa = RectangleF.FromLTRB(zone.Left + lLib, zone.Top + 5, zone.Right - 10, zone.Bottom - hLib - 2)
            Else
                pa = RectangleF.FromLTRB(zone.Left + lVal, zone.Top + 5, zone.Right - 10, zone.Bottom - hLib - 2)
            End If
            If pa.Width < 10 Or pa.Height < 10 Then Exit Sub
            Dim n As Integer = s.Points.Count
            Dim pas As Single = If(horizontal, pa.Height, pa.Width) / n
            Dim echelle As Double = If(horizontal, pa.Width, pa.Height) / (max - min)
            ' Value axis graduations (major grid when enabled).
            Dim axeValeurs As Axis = area.AxisY
            For k As Integer = 0 To 4
                Dim v As Double = min + (max - min) * k / 4
                Dim lab As String = v.ToString("0.##")
                If horizontal Then
                    Dim x As Single = CSng(pa.Left + (v - min) * echelle)
                    If axeValeurs.MajorGrid.Enabled Then g.DrawLine(Pens.LightGray, x, pa.Top, x, pa.Bottom)
                    g.DrawString(lab, Font, Brushes.Black, x - g.MeasureString(lab, Font).Width / 2, pa.Bottom + 2)
                Else
                    Dim y As Single = CSng(pa.Bottom - (v - min) * echelle)
                    If axeValeurs.MajorGrid.Enabled Then g.DrawLine(Pens.LightGray, pa.Left, y, pa.Right, y)
                    g.DrawString(lab, Font, Brushes.Black, pa.Left - g.MeasureString(lab, Font).Width - 2, y - hLib / 2)
                End If
            Next
            g.DrawLine(Pens.Black, pa.Left, pa.Top, pa.Left, pa.Bottom)
            g.DrawLine(Pens.Black, pa.Left, pa.Bottom, pa.Right, pa.Bottom)
            Dim zero As Single = CSng(If(horizontal, pa.Left + (0 - min) * echelle, pa.Bottom - (0 - min) * echelle))
            Dim precedent As PointF = PointF.Empty
            Dim trace As New List(Of PointF)
            For i As Integer = 0 To n - 1
                Dim p As DataPoint = s.Points(i)
                Dim centre As Single = If(horizontal, pa.Top + pas * (i + 0.5F), pa.Left + pas * (i + 0.5F))
                Dim bout As Single = CSng(If(horizontal, pa.Left + (p.YValue - min) * echelle, pa.Bottom - (p.YValue - min) * echelle))
                Dim lab As String = p.AxisLabel
                Dim lw As Single = g.MeasureString(lab, Font).Width
                If horizontal Then
                    g.DrawString(lab, Font, Brushes.Black, pa.Left - lw - 2, centre - hLib / 2)
                ElseIf lw <= pas Or i Mod Math.Max(1, CInt(Math.Ceiling(lw / pas))) = 0 Then
                    g.DrawString(lab, Font, Brushes.Black, centre - lw / 2, pa.Bottom + 2)
                End If
                Dim pt As PointF = If(horizontal, New PointF(bout, centre), New PointF(centre, bout))
                trace.Add(pt)
                ' Stacked and 100% types, Funnel and Pyramid are drawn as plain bars or columns.
                ' Spline, step, Radar, Polar and Kagi types are drawn as straight lines. Stock,
                ' Candlestick, Range, SplineRange, RangeBar, ErrorBar, BoxPlot, Renko,
                ' ThreeLineBreak and PointAndFigure get only axes and labels.
                Select Case s.ChartType
                    Case SeriesChartType.Bar, SeriesChartType.StackedBar, SeriesChartType.StackedBar100
                        Barre(g, s, RectangleF.FromLTRB(Math.Min(zero, bout), centre - pas * 0.35F, Math.Max(zero, bout), centre + pas * 0.35F))
                    Case SeriesChartType.Column, SeriesChartType.StackedColumn, SeriesChartType.StackedColumn100, SeriesChartType.RangeColumn, SeriesChartType.Pyramid, SeriesChartType.Funnel
                        Barre(g, s, RectangleF.FromLTRB(centre - pas * 0.35F, Math.Min(zero, bout), centre + pas * 0.35F, Math.Max(zero, bout)))
                    Case SeriesChartType.Point, SeriesChartType.FastPoint, SeriesChartType.Bubble
                        Using b As New SolidBrush(s.Color)
                            g.FillEllipse(b, pt.X - 4, pt.Y - 4, 8, 8)
                        End Using
                End Select
            Next
            Select Case s.ChartType
                Case SeriesChartType.Line, SeriesChartType.Spline, SeriesChartType.StepLine, SeriesChartType.FastLine, SeriesChartType.Radar, SeriesChartType.Polar, SeriesChartType.Kagi
                    If trace.Count > 1 Then
                        Using pen As New Pen(s.Color, 2)
                            g.DrawLines(pen, trace.ToArray())
                        End Using
                    End If
                Case SeriesChartType.Area, SeriesChartType.SplineArea, SeriesChartType.StackedArea, SeriesChartType.StackedArea100
                    trace.Insert(0, New PointF(trace(0).X, zero))
                    trace.Add(New PointF(trace(trace.Count - 1).X, zero))
                    Using b As New SolidBrush(s.Color)
                        g.FillPolygon(b, trace.ToArray())
                    End Using
            End Select
        End Sub

        Private Sub Barre(ByVal g As Graphics, ByVal s As Series, ByVal rc As RectangleF)
            If s.ShadowOffset > 0 Then
                Using b As New SolidBrush(s.ShadowColor)
                    g.FillRectangle(b, rc.X + s.ShadowOffset, rc.Y + s.ShadowOffset, rc.Width, rc.Height)
                End Using
            End If
            Using b As New SolidBrush(s.Color)
                g.FillRectangle(b, rc)
            End Using
        End Sub
    End Class

End Namespace
