' Plots the elevation of photos against their EXIF time as a red line chart, with one point per
' photo that has both a valid date and an elevation. Values are shown in meters or feet according
' to elevationInMeter. Load draws the chart once from the list given to the constructor. The axis
' runs from the earliest to the latest plotted time, and those times fill the placeholders in the
' form's title. Hovering within a few pixels of a point shows its time and altitude.
Imports System.Windows.Forms.DataVisualization.Charting

Public Class frmElevationPlot
    Private escapeListener As New escapeKeyListener(Me, True)
    Private photoData As List(Of PhotoInfo)

    ''' <summary>
    ''' photoData is stored before InitializeComponent, so it is ready when Load calls refreshList.
    ''' </summary>
    Public Sub New(photoData As List(Of PhotoInfo))
        Me.photoData = photoData
        InitializeComponent()
    End Sub

    Private Sub frmElevationPlot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Handles keypresses
        Select Case e.KeyCode
            Case Keys.Escape

            Case Else

        End Select
    End Sub

    Private Sub frmElevationPlot_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'Draw the line
        Me.refreshList()
    End Sub

    Private Sub refreshList()
        Dim seriesName = "Elevation Plot"
        graph.Series.Clear()
        graph.Series.Add(seriesName)
        graph.Series.Item(seriesName).ChartType = DataVisualization.Charting.SeriesChartType.Line
        ' X values are DateTimes converted to OLE Automation doubles, so the Date value type lets
        ' the axis label them as dates.
        graph.Series.Item(seriesName).XValueType = DataVisualization.Charting.ChartValueType.Date
        graph.Series.Item(seriesName).BorderWidth = 3
        graph.Series.Item(seriesName).Color = Color.Red


        ' Starting at the extremes lets the first plotted photo replace both; photos without an
        ' elevation never move the range.
        Dim startTime As DateTime = DateTime.MaxValue
        Dim endTime As DateTime = DateTime.MinValue

        For Each photo In Me.photoData
            If photo.hasValidDate Then
                If photo.hasElevation Then

                    If My.Settings.elevationInMeter Then
                        graph.Series.Item(seriesName).Points.AddXY(photo.exifDate.ToOADate, photo.elevation)
                    Else
                        ' Elevation is treated as meters and scaled by the Unit constant only when
                        ' elevationInMeter is off.
                        graph.Series.Item(seriesName).Points.AddXY(photo.exifDate.ToOADate, photo.elevation * Unit.METER_TO_FEET)
                    End If

                    If photo.exifDate < startTime Then
                        startTime = photo.exifDate
                    End If
                    If photo.exifDate > endTime Then
                        endTime = photo.exifDate
                    End If
                End If

                ' This marks the most recently added point and runs for every dated photo, so each
                ' plotted point ends up with a circle marker.
                Dim pCount = graph.Series.Item(seriesName).Points.Count
                If pCount > 0 Then
                    graph.Series.Item(seriesName).Points.Item(pCount - 1).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                    graph.Series.Item(seriesName).Points.Item(pCount - 1).MarkerSize = 10
                End If
            End If
        Next

        graph.ChartAreas("ChartArea1").AxisX.Minimum = startTime.ToOADate
        graph.ChartAreas("ChartArea1").AxisX.Maximum = endTime.ToOADate
        graph.ChartAreas("ChartArea1").AxisX.Title = "Time"

        If My.Settings.elevationInMeter Then
            graph.ChartAreas("ChartArea1").AxisY.Title = "Elevation (m)"
        Else
            graph.ChartAreas("ChartArea1").AxisY.Title = "Elevation (ft)"
        End If

        ' The designer title serves as a format string: {0} and {1} become the start and end times
        ' as short date plus short time.
        Me.Text = String.Format(Me.Text, startTime.ToShortDateString + " " + startTime.ToShortTimeString, endTime.ToShortDateString + " " + endTime.ToShortTimeString)

        graph.Legends(0).Enabled = False
        graph.Series.Item(seriesName).IsVisibleInLegend = False

        ' With no points, the form sets DialogResult to Cancel, which closes it when it was opened
        ' with ShowDialog.
        If graph.Series.Item(seriesName).Points.Count = 0 Then
            MessageBox.Show("There is not enough time/elevation data to plot a graph", "Unsufficient data", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

    End Sub

    Private Sub graph_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles graph.MouseMove
        ' HitTest is asked only for data points. A tooltip appears when the cursor is within 4
        ' pixels of a point on both axes, placed 15 pixels above the cursor. The X value is turned
        ' back into a date with FromOADate.
        Dim results As HitTestResult() = graph.HitTest(e.X, e.Y, False, ChartElementType.DataPoint)
        Dim unit_height As String
        If My.Settings.elevationInMeter Then unit_height = "m" Else unit_height = "ft"

        For Each result As HitTestResult In results
            If result.ChartElementType = ChartElementType.DataPoint Then
                Dim prop As DataPoint = CType(result.Object, DataPoint)
                If prop IsNot Nothing Then
                    Dim pointXPixel As Double = graph.ChartAreas("ChartArea1").AxisX.ValueToPixelPosition(prop.XValue)
                    Dim pointYPixel = graph.ChartAreas("ChartArea1").AxisY.ValueToPixelPosition(prop.YValues(0))

                    If Math.Abs(e.X - pointXPixel) < 4 AndAlso Math.Abs(e.Y - pointYPixel) < 4 Then
                        ToolTip1.Show(String.Format("{0} - altitude={1:0.00} {2}", DateTime.FromOADate(prop.XValue), prop.YValues(0), unit_height), Me.graph, e.X, e.Y - 15)
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub graph_Click(sender As System.Object, e As System.EventArgs) Handles graph.Click

    End Sub
End Class
