' Shows a per-year column chart of dated items, which come from one of three constructors: GPX
' search results, photo info entries or database entries. Each constructor fills the shared photos
' list. The GPX and database constructors drop items dated in 1900 or earlier. On load, and on
' each radio button change after the form is shown, makeTableDependingOnMode picks a counting
' mode, makeFrequencyTable builds a year-to-count table with zero-filled gaps, and
' ShowFrequencyChart redraws the chart from it. Only when built from database entries does a left
' click on a column set selectedYear and close the dialog with OK.
Imports System.Windows.Forms.DataVisualization.Charting
Public Class frmPhotoStatistics
    Private Enum displayModes
        COUNT_PHOTO = 0
        COUNT_DAYS = 1
        GPX = 2
    End Enum
    Dim photos As List(Of PhotoInfo)
    ''' <summary>
    ''' Set only by the dbEntry constructor; it is the single switch that enables choosing a year by
    ''' clicking a column.
    ''' </summary>
    Dim loadedFromPhotoDatabase As Boolean
    ''' <summary>
    ''' Holds a value only after a column click has closed the dialog with OK.
    ''' </summary>
    Public Property selectedYear As Integer
    ''' <summary>
    ''' Stays False until the Shown event, so setting the radio buttons during Load neither saves
    ''' the setting nor redraws the chart.
    ''' </summary>
    Private Property formIsLoaded As Boolean
    Private Property gpxMode As Boolean


    ''' <summary>
    ''' Keeps each track's file name and start date, skipping any track whose year is 1900 or
    ''' earlier, such as the default Date value with year 1.
    ''' </summary>
    Public Sub New(ByVal gpx As List(Of SearchResult))

        InitializeComponent()
        photos = New List(Of PhotoInfo)
        For Each r As SearchResult In gpx
            Dim p As New PhotoInfo
            p.FileName = r.filename
            p.exifDate = r.trackStartDate
            If p.exifDate.Year > 1900 Then
                photos.Add(p)
            End If
        Next
        gpxMode = True
    End Sub
    ''' <summary>
    ''' Uses the caller's list object without copying or filtering by year, so items dated 1900 or
    ''' earlier still get their own year column.
    ''' </summary>
    Public Sub New(ByVal photos As List(Of PhotoInfo))
        InitializeComponent()
        Me.photos = photos
    End Sub
    Public Sub New(ByVal photos As List(Of dbEntry))
        loadedFromPhotoDatabase = True
        InitializeComponent()
        Me.photos = New List(Of PhotoInfo)
        For Each p As dbEntry In photos
            Dim info As New PhotoInfo
            info.FileName = p.filename
            info.exifDate = p.exifDate
            If p.exifDate.Year > 1900 Then
                Me.photos.Add(info)

            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the chart from nothing on every call, clearing series, chart areas and legends, so
    ''' repeated mode switches never stack old columns.
    ''' </summary>
    Private Sub ShowFrequencyChart(ByVal frequencyTable As Dictionary(Of Integer, Integer), ByVal currentMode As displayModes)
        myChart.Series.Clear()
        myChart.ChartAreas.Clear()
        myChart.Legends.Clear()
        Dim ChartArea1 As ChartArea = New ChartArea()
        myChart.ChartAreas.Add(ChartArea1)
        Dim infotext As String = ""
        Select Case currentMode
            Case displayModes.GPX
                ChartArea1.AxisY.Title = "Number of tracks"
                infotext = "tracks"
            Case displayModes.COUNT_DAYS
                ChartArea1.AxisY.Title = "Number of visits"
                infotext = "visits"
            Case displayModes.COUNT_PHOTO
                ChartArea1.AxisY.Title = "Number of photos"
                infotext = "photos"
        End Select
        ChartArea1.AxisX.Title = "Year"
        ChartArea1.AxisX.MajorGrid.LineColor = Color.LightGray
        ChartArea1.AxisY.MajorGrid.LineColor = Color.LightGray
        ChartArea1.AxisY.Minimum = 0
        ChartArea1.AxisY.LabelStyle.Format = "0"
        Dim s As New Series
        s.ChartType = DataVisualization.Charting.SeriesChartType.Column
        myChart.Series.Add(s)

        For Each kv As KeyValuePair(Of Integer, Integer) In frequencyTable
            Dim ip As Integer = s.Points.AddXY(kv.Key, kv.Value)
            s.Points(ip).ToolTip = String.Format("Year: {0}, {1}={2}", kv.Key.ToString(), infotext, kv.Value.ToString)
        Next
        ' Pads the X axis by one year on each side. For example, years 2018 to 2020 give a range
        ' of 2017 to 2021 with interval 1. A single year 2020 gives 2019 to 2021 with interval
        ' 0.5.
        If frequencyTable.Count > 0 Then
            ChartArea1.AxisX.Minimum = frequencyTable.Keys.Min - 1
            ChartArea1.AxisX.Maximum = frequencyTable.Keys.Max + 1
            ChartArea1.AxisX.Interval = If(frequencyTable.Count > 1, 1, 0.5)
        End If
        ChartArea1.AxisX.LabelStyle.Angle = -45
        ChartArea1.AxisX.LabelStyle.Interval = 1
        myChart.Legends.Clear()
    End Sub

    Private Sub makeFrequencyTable(ByVal mode As displayModes)
        Dim frequencyTable As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)()
        ' Per-year sets of calendar days, used only in visit mode to count each day once.
        Dim days As New Dictionary(Of Integer, HashSet(Of Date))
        Dim totalResults As Integer
        If Not photos Is Nothing Then
            For Each p As PhotoInfo In photos
                Dim y As Integer = p.exifDate.Year
                Dim useIt As Boolean = False
                Select Case mode
                    Case displayModes.COUNT_PHOTO, displayModes.GPX
                        useIt = True
                    Case Else
                        Dim d As Date = p.exifDate.Date
                        If Not days.ContainsKey(y) Then
                            days.Add(y, New HashSet(Of Date))
                        End If
                        ' HashSet.Add returns False for a date already seen in that year, so only
                        ' the first item per calendar day is counted. Three photos on one day add
                        ' 1 in visit mode. GPX mode counts every track, like photo mode.
                        useIt = days(y).Add(d)
                End Select

                If useIt Then
                    ' Counts only the items that were used, so in visit mode the summary total is
                    ' the number of distinct days.
                    totalResults += 1
                    If frequencyTable.ContainsKey(y) Then
                        frequencyTable(y) += 1
                    Else
                        frequencyTable.Add(y, 1)
                    End If
                End If

            Next

            ' Fills missing years with zero so the chart shows gaps. For example, years 2015 and
            ' 2018 add 2016 and 2017 with 0. If nothing was counted, the current year is added
            ' with 0.
            Dim minYear As Integer = If(frequencyTable.Count > 0, frequencyTable.Keys.Min, Now.Year)
            Dim maxYear As Integer = If(frequencyTable.Count > 0, frequencyTable.Keys.Max, Now.Year)
            For y As Integer = minYear To maxYear
                If Not frequencyTable.ContainsKey(y) Then
                    frequencyTable.Add(y, 0)
                End If
            Next
        End If
        ' Shows 0 when photos is Nothing, and the chart then has no points.
        lblSummary.Text = String.Format("total: {0}", totalResults)
        ShowFrequencyChart(frequencyTable, mode)

    End Sub

    ''' <summary>
    ''' The radio choice is restored from the saved setting first. Because formIsLoaded is still
    ''' False, the CheckedChanged handler does nothing here, so the chart is built by the explicit
    ''' call at the end.
    ''' </summary>
    Private Sub frmPhotoStatistics_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CancelButton = cmdClose
        lblSummary.Text = ""
        If My.Settings.statisticsShowDayCount Then
            rbDays.Checked = True
        Else
            rbPhotos.Checked = True
        End If
        If gpxMode Then
            rbDays.Visible = False
            rbPhotos.Visible = False
            Me.Text = "GPX Statistics"
        End If
        makeTableDependingOnMode()


    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub myChart_MouseDown(sender As Object, e As MouseEventArgs) Handles myChart.MouseDown
        If loadedFromPhotoDatabase AndAlso e.Button = MouseButtons.Left Then

            Dim chart As DataVisualization.Charting.Chart = sender
            Dim htr As HitTestResult = chart.HitTest(e.X, e.Y)
            If htr.ChartElementType = ChartElementType.DataPoint Then
                ' The column's X value is the year, so it converts straight back to the integer
                ' year.
                Dim y As Integer = CInt(chart.Series(0).Points(htr.PointIndex).XValue)
                selectedYear = y
                Me.DialogResult = DialogResult.OK

            End If

        End If
        ' The copy menu opens on a right click whatever the form was built from.
        If e.Button = MouseButtons.Right Then
            conCopy.Show(myChart, e.Location)
        End If
    End Sub

    Private Sub makeTableDependingOnMode()

        If gpxMode Then
            makeFrequencyTable(displayModes.GPX)
        Else
            If rbPhotos.Checked Then
                makeFrequencyTable(displayModes.COUNT_PHOTO)
            Else
                makeFrequencyTable(displayModes.COUNT_DAYS)
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both buttons. It saves the choice and rebuilds the chart, but only after
    ''' the form has been shown.
    ''' </summary>
    Private Sub rb_CheckedChanged(sender As Object, e As EventArgs) Handles rbPhotos.CheckedChanged, rbDays.CheckedChanged
        If Me.formIsLoaded Then
            My.Settings.statisticsShowDayCount = rbDays.Checked
            makeTableDependingOnMode()
        End If
    End Sub

    Private Sub frmPhotoStatistics_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.formIsLoaded = True
    End Sub

    ''' <summary>
    ''' Copies an image of the chart at its current on-screen size. Any failure is reported through
    ''' showMessage instead of being thrown.
    ''' </summary>
    Private Sub copyChartData()
        Try
            Dim bmp = New Bitmap(myChart.Width, myChart.Height)
            myChart.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
            Clipboard.SetImage(bmp)

        Catch ex As Exception
            showMessage(String.Format("An error occured: {0}", ex.Message))
        End Try
    End Sub

    Private Sub mnuCopy_Click(sender As Object, e As EventArgs) Handles mnuCopy.Click
        copyChartData()
    End Sub

    Private Sub frmPhotoStatistics_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+C gives the same image copy as the context menu item.
        If e.KeyCode = Keys.C AndAlso e.Control Then
            copyChartData()
        End If
    End Sub
End Class
