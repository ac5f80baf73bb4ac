' A stand-in for the chart control of System.Windows.Forms.DataVisualization (Mono's copy throws
' NotImplementedException and leaves the axes unset). It holds only the members the program uses and
' draws column and line series of one chart area on value axes (titles, grid, labels, markers), with
' point tooltips, hit testing and value-to-pixel conversion. Legends are kept but not drawn.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Line
        Column
    End Enum

    Public Enum ChartValueType
        Auto
        [Date]
    End Enum

    Public Enum MarkerStyle
        None
        Circle
    End Enum

    Public Enum ChartElementType
        [Nothing]
        DataPoint
    End Enum

    Public Class ChartNamedElement
        Public Property Name As String = ""
    End Class

    ''' <summary>elements of a chart, found by index or by name; adding or clearing redraws the chart</summary>
    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)
        Private ReadOnly owner As Chart

        Friend Sub New(owner As Chart)
            Me.owner = owner
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                Return Me.First(Function(element) element.Name = name)
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            owner.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            owner.Invalidate()
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)
        Friend Sub New(owner As Chart)
            MyBase.New(owner)
        End Sub

        Public Overloads Function Add(name As String) As Series
            Dim newSeries As New Series With {.Name = name}
            Add(newSeries)
            Return newSeries
        End Function
    End Class

    Public Class Legend
        Inherits ChartNamedElement
        Public Property Enabled As Boolean = True
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
    End Class

    Public Class Grid
        Public Property LineColor As Color = Color.Black
    End Class

    Public Class LabelStyle
        Public Property Format As String = ""
        Public Property Angle As Integer
        Public Property Interval As Double
    End Class

    Public Class Axis
        Public Property Title As String = ""
        ''' <summary>NaN: taken from the data</summary>
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        ''' <summary>0: chosen from the range</summary>
        Public Property Interval As Double
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property LabelStyle As New LabelStyle

        ' the mapping of the last drawing: values viewMin..viewMax on pixels pixelFrom..pixelTo
        Friend viewMin As Double = 0
        Friend viewMax As Double = 1
        Friend pixelFrom As Double
        Friend pixelTo As Double = 1

        Public Function ValueToPixelPosition(axisValue As Double) As Double
            Return pixelFrom + (axisValue - viewMin) / (viewMax - viewMin) * (pixelTo - pixelFrom)
        End Function
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
        Public Property ToolTip As String = ""
        Public Property MarkerStyle As MarkerStyle = MarkerStyle.None
        Public Property MarkerSize As Integer = 5
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Public Function AddXY(xValue As Object, ParamArray yValue As Object()) As Integer
            Add(New DataPoint With {.XValue = Convert.ToDouble(xValue), .YValues = yValue.Select(Function(y) Convert.ToDouble(y)).ToArray()})
            Return Count - 1
        End Function
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property XValueType As ChartValueType = ChartValueType.Auto
        Public Property BorderWidth As Integer = 1
        ''' <summary>Empty: the first colour of the default palette</summary>
        Public Property Color As Color = Color.Empty
        Public Property IsVisibleInLegend As Boolean = True
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class HitTestResult
        Public Property ChartElementType As ChartElementType = ChartElementType.Nothing
        Public Property PointIndex As Integer = -1
        Public Property [Object] As Object
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As ChartNamedElementCollection(Of ChartArea)
        Public ReadOnly Property Series As SeriesCollection
        Public ReadOnly Property Legends As ChartNamedElementCollection(Of Legend)

        Private Shared ReadOnly defaultColor As Color = Color.FromArgb(65, 140, 240)
        Private ReadOnly hitAreas As New List(Of (bounds As RectangleF, point As DataPoint, index As Integer))
        Private ReadOnly tip As New ToolTip

        Public Sub New()
            ChartAreas = New ChartNamedElementCollection(Of ChartArea)(Me)
            Series = New SeriesCollection(Me)
            Legends = New ChartNamedElementCollection(Of Legend)(Me)
            DoubleBuffered = True
            BackColor = Color.White
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>the data point drawn under (x, y), or a result of type Nothing</summary>
        Public Function HitTest(x As Integer, y As Integer) As HitTestResult
            ' the last drawn element lies on top
            For i As Integer = hitAreas.Count - 1 To 0 Step -1
                If hitAreas(i).bounds.Contains(x, y) Then
                    Return New HitTestResult With {.ChartElementType = ChartElementType.DataPoint, .PointIndex = hitAreas(i).index, .Object = hitAreas(i).point}
                End If
            Next
            Return New HitTestResult
        End Function

        Public Function HitTest(x As Integer, y As Integer, ignoreTransparent As Boolean, ParamArray requestedElement As ChartElementType()) As HitTestResult()
            Return {HitTest(x, y)}
        End Function

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim result As HitTestResult = HitTest(e.X, e.Y)
            Dim text As String = If(result.ChartElementType = ChartElementType.DataPoint, DirectCast(result.Object, DataPoint).ToolTip, "")
            If text <> tip.GetToolTip(Me) Then tip.SetToolTip(Me, text)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>a round step (1, 2 or 5 times a power of ten) of about the given size</summary>
        Private Shared Function niceStep(roughStep As Double) As Double
            If roughStep <= 0 OrElse Double.IsNaN(roughStep) Then Return 1
            Dim power As Double = Math.Pow(10, Math.Floor(Math.Log10(roughStep)))
            Dim fraction As Double = roughStep / power
            Return power * If(fraction <= 1, 1, If(fraction <= 2, 2, If(fraction <= 5, 5, 10)))
        End Function

        Private Shared Function formatValue(axis As Axis, value As Double, isDate As Boolean, range As Double) As String
            If isDate Then
                Return Date.FromOADate(value).ToString(If(range < 2, "t", "d"))
            ElseIf axis.LabelStyle.Format <> "" Then
                Return value.ToString(axis.LabelStyle.Format)
            End If
            Return Math.Round(value, 10).ToString()
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            hitAreas.Clear()
            If ChartAreas.Count = 0 Then Return

            Dim g As Graphics = e.Graphics
            Dim area As ChartArea = ChartAreas(0)
            Dim drawn As List(Of Series) = Series.Where(Function(s) s.Points.Count > 0).ToList()
            Dim isDate As Boolean = drawn.Any(Function(s) s.XValueType = ChartValueType.Date)
            Dim hasColumns As Boolean = drawn.Any(Function(s) s.ChartType = SeriesChartType.Column)
            Dim xValues As List(Of Double) = drawn.SelectMany(Function(s) s.Points.Select(Function(p) p.XValue)).ToList()
            Dim yValues As List(Of Double) = drawn.SelectMany(Function(s) s.Points.Select(Function(p) p.YValues(0))).ToList()

            ' the distance between neighbouring x values sets the column width
            Dim distinctX As List(Of Double) = xValues.Distinct().OrderBy(Function(v) v).ToList()
            Dim spacing As Double = 1
            If distinctX.Count > 1 Then spacing = Enumerable.Range(1, distinctX.Count - 1).Min(Function(i) distinctX(i) - distinctX(i - 1))

            ' value ranges: the axis settings, else the data (columns get half a column of room)
            Dim xMin As Double = area.AxisX.Minimum
            Dim xMax As Double = area.AxisX.Maximum
            If Double.IsNaN(xMin) Then xMin = If(xValues.Count > 0, xValues.Min() - If(hasColumns, spacing / 2, 0), 0)
            If Double.IsNaN(xMax) Then xMax = If(xValues.Count > 0, xValues.Max() + If(hasColumns, spacing / 2, 0), 1)
            If xMax <= xMin Then xMax = xMin + 1

            Dim yMin As Double = area.AxisY.Minimum
            Dim yMax As Double = area.AxisY.Maximum
            Dim autoMin As Boolean = Double.IsNaN(yMin)
            Dim autoMax As Boolean = Double.IsNaN(yMax)
            If autoMin Then yMin = If(yValues.Count > 0, Math.Min(0, yValues.Min()), 0)
            If autoMax Then yMax = If(yValues.Count > 0, yValues.Max(), 1)
            If yMax <= yMin Then yMax = yMin + 1
            Dim yInterval As Double = If(area.AxisY.Interval > 0, area.AxisY.Interval, niceStep((yMax - yMin) / 5))
            If autoMin Then yMin = Math.Floor(yMin / yInterval) * yInterval
            If autoMax Then yMax = Math.Ceiling(yMax / yInterval) * yInterval

            Dim xInterval As Double = If(area.AxisX.LabelStyle.Interval > 0, area.AxisX.LabelStyle.Interval,
                                         If(area.AxisX.Interval > 0, area.AxisX.Interval, niceStep((xMax - xMin) / 8)))

            ' label texts, for the room they take
            Dim xLabels As New List(Of (value As Double, text As String))
            For v As Double = Math.Ceiling(xMin / xInterval - 0.000001) * xInterval To xMax + xInterval * 0.000001 Step xInterval
                xLabels.Add((v, formatValue(area.AxisX, v, isDate, xMax - xMin)))
            Next
            Dim yLabels As New List(Of (value As Double, text As String))
            For v As Double = yMin To yMax + yInterval * 0.000001 Step yInterval
                yLabels.Add((v, formatValue(area.AxisY, v, False, yMax - yMin)))
            Next

            Dim lineHeight As Single = Font.GetHeight(g)
            Dim angle As Double = area.AxisX.LabelStyle.Angle * Math.PI / 180
            Dim xLabelHeight As Single = 0
            For Each label In xLabels
                Dim size As SizeF = g.MeasureString(label.text, Font)
                xLabelHeight = Math.Max(xLabelHeight, CSng(Math.Abs(size.Width * Math.Sin(angle)) + size.Height * Math.Cos(angle)))
            Next
            Dim yLabelWidth As Single = If(yLabels.Count > 0, yLabels.Max(Function(l) g.MeasureString(l.text, Font).Width), 0)

            Dim left As Single = 8 + yLabelWidth + If(area.AxisY.Title <> "", lineHeight + 4, 0)
            Dim bottom As Single = 8 + xLabelHeight + If(area.AxisX.Title <> "", lineHeight + 4, 0)
            Dim plot As New RectangleF(left, 10, Math.Max(1, ClientSize.Width - left - 15), Math.Max(1, ClientSize.Height - bottom - 10))

            area.AxisX.viewMin = xMin : area.AxisX.viewMax = xMax : area.AxisX.pixelFrom = plot.Left : area.AxisX.pixelTo = plot.Right
            area.AxisY.viewMin = yMin : area.AxisY.viewMax = yMax : area.AxisY.pixelFrom = plot.Bottom : area.AxisY.pixelTo = plot.Top
            Dim px As Func(Of Double, Single) = Function(v) CSng(area.AxisX.ValueToPixelPosition(v))
            Dim py As Func(Of Double, Single) = Function(v) CSng(area.AxisY.ValueToPixelPosition(v))

            ' grid, axes and labels
            Using gridPen As New Pen(area.AxisX.MajorGrid.LineColor), gridPenY As New Pen(area.AxisY.MajorGrid.LineColor), textBrush As New SolidBrush(ForeColor)
                For Each label In yLabels
                    Dim y As Single = py(label.value)
                    g.DrawLine(gridPenY, plot.Left, y, plot.Right, y)
                    Dim size As SizeF = g.MeasureString(label.text, Font)
                    g.DrawString(label.text, Font, textBrush, plot.Left - 4 - size.Width, y - size.Height / 2)
                Next
                For Each label In xLabels
                    Dim x As Single = px(label.value)
                    g.DrawLine(gridPen, x, plot.Top, x, plot.Bottom)
                    Dim size As SizeF = g.MeasureString(label.text, Font)
                    Dim state As Drawing2D.GraphicsState = g.Save()
                    g.TranslateTransform(x, plot.Bottom + 3)
                    g.RotateTransform(area.AxisX.LabelStyle.Angle)
                    ' a tilted label ends (or starts) at its tick, a level one is centred on it
                    Dim textX As Single = If(area.AxisX.LabelStyle.Angle < 0, -size.Width, If(area.AxisX.LabelStyle.Angle > 0, 0, -size.Width / 2))
                    g.DrawString(label.text, Font, textBrush, textX, If(area.AxisX.LabelStyle.Angle = 0, 0, -size.Height / 2))
                    g.Restore(state)
                Next
                g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
                g.DrawLine(Pens.Black, plot.Left, plot.Bottom, plot.Right, plot.Bottom)

                If area.AxisX.Title <> "" Then
                    Dim size As SizeF = g.MeasureString(area.AxisX.Title, Font)
                    g.DrawString(area.AxisX.Title, Font, textBrush, plot.Left + (plot.Width - size.Width) / 2, ClientSize.Height - size.Height - 4)
                End If
                If area.AxisY.Title <> "" Then
                    Dim size As SizeF = g.MeasureString(area.AxisY.Title, Font)
                    Dim state As Drawing2D.GraphicsState = g.Save()
                    g.TranslateTransform(4, plot.Top + (plot.Height + size.Width) / 2)
                    g.RotateTransform(-90)
                    g.DrawString(area.AxisY.Title, Font, textBrush, 0, 0)
                    g.Restore(state)
                End If
            End Using

            ' the series, inside the plot area
            g.SetClip(plot)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim baseline As Single = py(Math.Max(yMin, Math.Min(0, yMax)))
            For Each s As Series In drawn
                Dim color As Color = If(s.Color.IsEmpty, defaultColor, s.Color)
                Using brush As New SolidBrush(color), pen As New Pen(color, s.BorderWidth)
                    If s.ChartType = SeriesChartType.Column Then
                        Dim width As Single = CSng(0.8 * spacing * plot.Width / (xMax - xMin))
                        For i As Integer = 0 To s.Points.Count - 1
                            Dim top As Single = py(s.Points(i).YValues(0))
                            Dim bar As New RectangleF(px(s.Points(i).XValue) - width / 2, Math.Min(top, baseline), width, Math.Abs(baseline - top))
                            g.FillRectangle(brush, bar)
                            hitAreas.Add((bar, s.Points(i), i))
                        Next
                    Else
                        Dim points As PointF() = s.Points.Select(Function(p) New PointF(px(p.XValue), py(p.YValues(0)))).ToArray()
                        If points.Length > 1 Then g.DrawLines(pen, points)
                        For i As Integer = 0 To points.Length - 1
                            Dim size As Integer = Math.Max(s.Points(i).MarkerSize, 10)
                            If s.Points(i).MarkerStyle = MarkerStyle.Circle Then
                                Dim markerSize As Integer = s.Points(i).MarkerSize
                                g.FillEllipse(brush, points(i).X - markerSize / 2.0F, points(i).Y - markerSize / 2.0F, markerSize, markerSize)
                            End If
                            hitAreas.Add((New RectangleF(points(i).X - size / 2.0F, points(i).Y - size / 2.0F, size, size), s.Points(i), i))
                        Next
                    End If
                End Using
            Next
            g.ResetClip()
        End Sub
    End Class

End Namespace
