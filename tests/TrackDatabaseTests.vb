Imports System.ComponentModel

''' <summary>
''' A folder of three GPX files written here (a loop, a 5 km line east and, in a subfolder, a 12 km
''' line north, each on another day), indexed by frmGpxImporter as Tracks > Update GPX Track
''' Database does, then searched with TrackDatabase.executeSearch.
''' </summary>
Public Class TrackDatabaseTests
    Implements IClassFixture(Of TrackDatabaseTests.IndexedFolder)

    Public Class IndexedFolder
        Implements IDisposable

        Public ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "pge-tracks-" & Guid.NewGuid.ToString("N"))
        Public Shared ReadOnly start As New coordinate(50.0, 5.0)
        Public ReadOnly indexedBefore As Date = Now

        Public Sub New()
            write(Path.Combine(folder, "2021.05.01.gpx"), circle("Morning Loop", start, 500, 37, New Date(2021, 5, 1, 8, 0, 0), 30))
            write(Path.Combine(folder, "2021.05.02.gpx"), line("Straight Line", start, 90, 250, 21, New Date(2021, 5, 2, 10, 0, 0), 30))
            write(Path.Combine(folder, "2021", "2021.06.10.gpx"), line("Long Line North", start, 0, 500, 25, New Date(2021, 6, 10, 7, 0, 0), 60))
            gpxDatabase.clearDatabase()
            runImporter(folder)
        End Sub

        ' Shows the importer and clicks its button once it reads "Close" (60 s at most).
        Public Shared Sub runImporter(folder As String)
            Using frm As New frmGpxImporter(folder, True)
                Dim started As Date = Now
                Using tmr As New Timer With {.Interval = 100}
                    AddHandler tmr.Tick, Sub()
                                             If frm.cmdClose.Text = "Close" OrElse Now - started > TimeSpan.FromSeconds(60) Then frm.Close()
                                         End Sub
                    tmr.Start()
                    frm.ShowDialog()
                End Using
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Directory.Delete(folder, True)
        End Sub
    End Class

    Private ReadOnly data As IndexedFolder

    Public Sub New(data As IndexedFolder)
        Me.data = data
    End Sub

    Private Function search(options As SearchParameters) As String()
        Dim db As New TrackDatabase With {.bgWorker = New BackgroundWorker}
        Return db.executeSearch(options).Select(Function(r) r.trackName).OrderBy(Function(n) n).ToArray
    End Function

    <Fact>
    Public Sub ImporterIndexesTheFolderAndTheFiguresReadBack()
        Assert.Equal(3, gpxDatabase.GetDistinctFilenameCount())
        Assert.True(Global.PGE.My.Settings.lastGpxDatabaseUpdate >= data.indexedBefore.AddSeconds(-1))

        Dim line As SearchResult = New TrackDatabase().executeSearch(New SearchParameters).Single(Function(r) r.trackName = "Straight Line")
        Assert.Equal(Path.Combine(data.folder, "2021.05.02.gpx"), line.filename)
        Assert.Equal(New Date(2021, 5, 2, 10, 0, 0), line.trackStartDate)
        Assert.Equal(600, line.duration_Seconds)
        Assert.Equal(30, line.loggingInterval)
        Assert.Equal(5.0, line.distance, 1)
        Assert.Equal(30.0, line.speed_Avg, 0)
        Assert.Equal(20.0, line.ascent)
        Assert.False(line.isLoop)
        Assert.Equal(90.0, line.angle, 0)
    End Sub

    <Fact>
    Public Sub LengthFilterKeepsTracksInTheRange()
        Assert.Equal({"Straight Line"}, search(New SearchParameters With {.checkDistance = True, .minDistance = 4, .maxDistance = 6}))
        Assert.Equal({"Long Line North", "Straight Line"}, search(New SearchParameters With {.checkDistance = True, .minDistance = 4, .maxDistance = 20}))
    End Sub

    <Fact>
    Public Sub DateFilterKeepsTracksOfThePeriod()
        Dim day As New Date(2021, 5, 2)
        Assert.Equal({"Straight Line"}, search(New SearchParameters With {.searchDatePeriod = True, .date1 = day, .date2 = Tools.setToLastMillisecondOfDay(day)}))
        Assert.Equal({"Morning Loop", "Straight Line"}, search(New SearchParameters With {.searchDatePeriod = True, .date1 = day.AddDays(-1), .date2 = Tools.setToLastMillisecondOfDay(day)}))
    End Sub

    <Fact>
    Public Sub MonthToDatePresetRunsFromTheFirstOfTheMonthToToday()
        Dim fromBox As New TextBox, toBox As New TextBox
        Tools.setDatesForFilterType(Tools.DATEFILTERS.MONTH_TO_DATE, fromBox, toBox)
        Assert.Equal(New Date(Today.Year, Today.Month, 1), Date.Parse(fromBox.Text))
        Assert.Equal(Today, Date.Parse(toBox.Text))
    End Sub

    <Fact>
    Public Sub RouteTypeFilterSeparatesLoopsFromLines()
        Assert.Equal({"Morning Loop"}, search(New SearchParameters With {.checkRouteType = True, .routeType = SearchParameters.RouteTypes.LOOPER}))
        Assert.Equal({"Long Line North", "Straight Line"}, search(New SearchParameters With {.checkRouteType = True, .routeType = SearchParameters.RouteTypes.STRAIGHT_LINE}))
    End Sub

    <Fact>
    Public Sub NameFilterFindsNamesContainingTheText()
        Assert.Equal({"Long Line North", "Straight Line"}, search(New SearchParameters With {.checkTrackName = True, .trackname = "line"}))
        Assert.Equal({"Morning Loop"}, search(New SearchParameters With {.checkTrackName = True, .trackname = "line", .invertTrackName = True}))
    End Sub

    <Fact>
    Public Sub RoutePointsKeepTracksPassingThem()
        ' 2.5 km east of the start lies on the straight line only
        Dim onLine As New SearchParameters With {.checkRoutePoints = True, .routePoints = {IndexedFolder.start.calculateOffset(2500, 90)}.ToList,
                                                 .pointTolerance = 100, .customScanningInterval = 10}
        Assert.Equal({"Straight Line"}, search(onLine))
        ' the start is the first point of both lines, not of the loop
        Dim fromStart As New SearchParameters With {.checkRoutePoints = True, .routePoints = {IndexedFolder.start}.ToList,
                                                    .pointTolerance = 100, .customScanningInterval = 10, .firstPointAlsoStartPoint = True}
        Assert.Equal({"Long Line North", "Straight Line"}, search(fromStart))
        ' 250 m south of the start (the centre of the loop) no track passes
        onLine.routePoints = {IndexedFolder.start.calculateOffset(250, 180)}.ToList
        Assert.Empty(search(onLine))
    End Sub

    <Fact>
    Public Sub TwoTracksOfOneDay_ListShowsHoursBeyondADay_StatisticsCountBoth()
        ' a second file with two walks of one day, the second lasting 25 h; indexed, then removed again
        Dim extra As String = Path.Combine(data.folder, "extra")
        write(Path.Combine(extra, "2022.03.01.gpx"), line("Day Walk", IndexedFolder.start, 180, 100, 11, New Date(2022, 3, 1, 10, 0, 0), 60),
              line("Day Walk Long", IndexedFolder.start, 180, 100, 26, New Date(2022, 3, 1, 12, 0, 0), 3600))
        IndexedFolder.runImporter(data.folder)
        Try
            Using frm As New frmTrackDatabase With {.getBounds = Function() (New coordinate(80, -170), New coordinate(-80, 170))}
                frm.chkSynMainScreen.Checked = False
                frm.Show()
                frm.lstFilterOptions.SetItemChecked(5, True)
                frm.inpTrackName.Text = "Day Walk"
                frm.cmdSearch.PerformClick()
                Dim deadline As Date = Now.AddSeconds(20)
                Do Until frm.lblStatus.Text.EndsWith("results found") OrElse Now > deadline
                    Application.DoEvents()
                Loop
                Dim rows = Enumerable.Range(0, frm.lstTracks.VirtualListSize).Select(Function(i) frm.lstTracks.Items(i)).OrderBy(Function(r) r.SubItems(4).Text)
                Assert.Equal({"00:10:00", "25:00:00"}, rows.Select(Function(r) r.SubItems(2).Text))

                ' Statistics (GPX mode) counts every track, not every start day
                Dim summary As String = Nothing
                Using tmr As New Timer With {.Interval = 100}
                    AddHandler tmr.Tick, Sub()
                                             For Each stats In Application.OpenForms.OfType(Of frmPhotoStatistics).ToList
                                                 summary = stats.lblSummary.Text
                                                 stats.Close()
                                             Next
                                         End Sub
                    tmr.Start()
                    frm.mnuStatistics.PerformClick()
                End Using
                Assert.Equal("total: 2", summary)
                frm.Close()
            End Using
        Finally
            Directory.Delete(extra, True)
            IndexedFolder.runImporter(data.folder)
        End Try
    End Sub

    ' Settings > GPX Database enabled on a folder, then Ok, while the photo-track folder of the
    ' GPX Tracks page does not exist; message boxes are closed and counted.
    Private Shared Function pressOk(folder As String) As (result As DialogResult, messages As Integer, marker As String)
        Dim shown As Integer = 0, mark As String = Nothing, pressed As Boolean = False, result As DialogResult
        Using frm As New frmSettings With {.mPhotoDatabase = New PhotoDatabase}
            Using tmr As New Timer With {.Interval = 100}
                AddHandler tmr.Tick, Sub()
                                         Dim boxes = Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot frm AndAlso f.Visible).ToList
                                         If pressed AndAlso boxes.Count = 0 Then
                                             frm.Close()
                                         ElseIf Not pressed Then
                                             pressed = True
                                             frm.inpBaseTrackFolder.Text = "C:\"
                                             frm.chkEnableTrackDatabase.Checked = True
                                             frm.inpBaseTrackFolderForDatabase.Text = folder
                                             frm.BeginInvoke(Sub() frm.cmdOk.PerformClick())
                                         End If
                                         For Each box In boxes
                                             shown += 1
                                             mark = frm.EP.GetError(frm.inpBaseTrackFolderForDatabase)
                                             box.BeginInvoke(Sub() box.Close())
                                         Next
                                     End Sub
                AddHandler frm.Shown, Sub() tmr.Start()
                result = frm.ShowDialog()
            End Using
        End Using
        Return (result, shown, mark)
    End Function

    <Fact>
    Public Sub SettingsOkSavesAnExistingDatabaseFolder_RefusesAMissingOne()
        Dim enabled As Boolean = Global.PGE.My.Settings.useTrackDatabase
        Try
            Dim refused = pressOk(Path.Combine(data.folder, "missing"))
            Assert.NotEqual(DialogResult.OK, refused.result)
            Assert.Equal(2, refused.messages)
            Assert.Equal("Folder not found", refused.marker)

            Dim saved = pressOk(data.folder)
            Assert.Equal(DialogResult.OK, saved.result)
            Assert.Equal(0, saved.messages)
            Assert.Equal(data.folder, Global.PGE.My.Settings.baseGpxFolderDatabase)
            Assert.True(Global.PGE.My.Settings.useTrackDatabase)
        Finally
            Global.PGE.My.Settings.useTrackDatabase = enabled
        End Try
    End Sub

End Class
