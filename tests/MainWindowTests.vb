Imports System.Reflection
Imports System.Xml.Serialization

''' <summary>
''' The main window as it is started: the command-line forms a second launch hands over, and the
''' polygon selection tool.
''' </summary>
Public Class MainWindowTests
    Implements IDisposable

    Private Shared ReadOnly dataFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "PhotoDatabase")
    Private Shared ReadOnly near As String = Path.Combine(dataFolder, "near.jpg") ' 50.85, 4.35
    Private Shared ReadOnly far As String = Path.Combine(dataFolder, "far.jpg")   ' 50.94, 4.35
    Private ReadOnly main As New frmMain

    Public Sub New()
        main.Show()
        pumpUntil(Function() main.Visible)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        main.Close()
        main.Dispose()
    End Sub

    ''' <summary>
    ''' The program's background workers report through the Windows Forms message loop that the
    ''' test pumps, as they do in the running program.
    ''' </summary>
    Private Shared Sub useWindowsFormsContext()
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
    End Sub

    Private Shared Sub pumpUntil(condition As Func(Of Boolean), Optional seconds As Integer = 20)
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        Do Until condition() OrElse Date.Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Application.DoEvents()
    End Sub

    Private Function call_(name As String, ParamArray args As Object()) As Object
        Return GetType(frmMain).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(main, args)
    End Function

    Private Function field(Of T)(name As String) As T
        Return CType(GetType(frmMain).GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main), T)
    End Function

    Private ReadOnly Property photos As List(Of PhotoInfo)
        Get
            Return main.passExternalData()
        End Get
    End Property

    <Fact>
    Public Sub APhotoPathIsLoadedOnTheMap()
        useWindowsFormsContext()
        main.externalLoader(near)
        pumpUntil(Function() photos.Count = 1)

        Assert.Equal(near, photos.Single.FileName)
        Assert.Equal(50.85, main.passSelectedPhoto.latitude.Value, 6)
    End Sub

    <Fact>
    Public Sub AMapFileReplacesTheOpenPhotos()
        useWindowsFormsContext()
        main.externalLoader(far)
        pumpUntil(Function() photos.Count = 1)
        Dim mapFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".PGE9")
        Using writer As New StreamWriter(mapFile)
            Dim saved As New List(Of PhotoInfo) From {
                PhotoInfo.readFromFile(near, PhotoInfo.exceptionHandler.RETHROW),
                PhotoInfo.readFromFile(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "Photo", "gps_south_east.jpg"), PhotoInfo.exceptionHandler.RETHROW)}
            Call New XmlSerializer(saved.GetType).Serialize(writer, saved)
        End Using

        main.externalLoader(mapFile)
        pumpUntil(Function() photos.Count = 2)

        Assert.Equal({near, "gps_south_east.jpg"}, photos.Select(Function(p) If(p.FileName = near, near, Path.GetFileName(p.FileName))))
        File.Delete(mapFile)
    End Sub

    <Fact>
    Public Sub ACoordinatePairMovesTheMapThere()
        useWindowsFormsContext()
        ' The pair opens the coordinate dialog; closing it moves the map to the decoded place.
        Dim closer As New Timer With {.Interval = 200}
        Dim decoded As coordinate = Nothing
        AddHandler closer.Tick, Sub()
                                    For Each dialog In Application.OpenForms.OfType(Of frmEnterCoordinates).ToList
                                        decoded = dialog.selectedLocation
                                        dialog.Close()
                                    Next
                                End Sub
        closer.Start()
        call_("secondInstanceHandler", "48.8566, 2.3522")
        closer.Stop()

        Assert.Equal(48.8566, decoded.latitude, 6)
        Dim center As coordinate = field(Of MapControl)("OSM").getCenterPosition
        Assert.Equal(48.8566, center.latitude, 4)
        Assert.Equal(2.3522, center.longitude, 4)
    End Sub

    <Fact>
    Public Sub ThePolygonToolCountsThePhotosInsideAndOutside()
        useWindowsFormsContext()
        main.externalLoader(near)
        pumpUntil(Function() photos.Count = 1)
        main.externalLoader(far)
        pumpUntil(Function() photos.Count = 2)

        call_("runShapeSelectionTool")
        Dim tool As frmPolygon = field(Of frmPolygon)("polygonProcessor")
        main.addPolygonLine(New coordinate(50.8, 4.3))
        main.addPolygonLine(New coordinate(50.8, 4.4))
        Assert.Equal("Polygon incomplete. It need at least 3 points", tool.lblSelectedPhotos.Text)
        main.addPolygonLine(New coordinate(50.9, 4.4))
        main.addPolygonLine(New coordinate(50.9, 4.3))

        Assert.Equal("Selected photos: 1", tool.lblSelectedPhotos.Text)
        Assert.Equal("Unselected photos: 1", tool.lblUnselectedPhotos.Text)

        ' Closing the tool clears the polygon, so "Close all photos" has one to clear as well.
        tool.Close()
        call_("closeAllOpenFiles", False)
        Assert.Empty(photos)
    End Sub

    <Fact>
    Public Sub TheTimeSpanOfSelectedPhotosIsDrawnFromTheEarliestToTheLatest()
        useWindowsFormsContext()
        main.externalLoader(far)  ' 2021
        pumpUntil(Function() photos.Count = 1)
        main.externalLoader(near) ' 2019
        pumpUntil(Function() photos.Count = 2)
        main.lstPhotoExplorer.SelectedIndices.Add(0)
        main.lstPhotoExplorer.SelectedIndices.Add(1)

        ' The span is reported in a message box; the line is on the map while it is open.
        Dim drawing = main.GMapControl1.Overlays.Single(Function(o) o.Id = "drawingLayer")
        Dim line As List(Of Double) = Nothing
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each box In Application.OpenForms.OfType(Of Form).Where(Function(f) f IsNot main).ToList
                                        line = drawing.Routes.Single.Points.Select(Function(p) Math.Round(p.Lat, 6)).ToList
                                        box.Close()
                                    Next
                                End Sub
        closer.Start()
        call_("mnuCalculateTimeSpan_Click", Nothing, EventArgs.Empty)
        closer.Stop()

        Assert.Equal({50.85, 50.94}, line)
        Assert.Empty(drawing.Routes)
    End Sub

    <Fact>
    Public Sub APhotoWithBracesInItsNameIsSelectedAndClosedLikeAnyOther()
        useWindowsFormsContext()
        Dim braces As String = Path.Combine(Path.GetTempPath(), "brace{1}_" & Guid.NewGuid.ToString("N") & ".jpg")
        File.Copy(near, braces)
        main.externalLoader(braces)
        pumpUntil(Function() photos.Count = 1)
        main.externalLoader(far)
        pumpUntil(Function() photos.Count = 2)

        For Each index In {0, 1}
            main.lstPhotoExplorer.SelectedIndices.Clear()
            main.lstPhotoExplorer.SelectedIndices.Add(index)
            call_("doListSelectionActions")
        Next
        call_("closeAllOpenFiles", False)
        Assert.Empty(photos)
        File.Delete(braces)
    End Sub

    ''' <summary>
    ''' Another program owns the clipboard (under Mono it then reports a file drop list it can't
    ''' hand over): a path as text, then a file manager's file URI.
    ''' </summary>
    <Fact>
    Public Sub APathCopiedByAnotherProgramIsLoadedFromTheClipboard_ThePhotosCopyBackAsCsv()
        useWindowsFormsContext()
        For Each copied In {({near, ""}), ({New Uri(far).AbsoluteUri & vbCrLf, "-t text/uri-list"})}
            Using xclip As Process = Process.Start(New ProcessStartInfo("xclip", "-selection clipboard " & copied(1)) With {.UseShellExecute = False, .RedirectStandardInput = True})
                xclip.StandardInput.Write(copied(0))
                xclip.StandardInput.Close()
                xclip.WaitForExit()
            End Using
            Dim count As Integer = photos.Count
            ' a message box ("no files on clipboard") is closed, so the count below fails
            Using closer As New Timer With {.Interval = 500}
                AddHandler closer.Tick, Sub() Application.OpenForms.OfType(Of Form).Where(Function(f) f IsNot main).ToList.ForEach(Sub(f) f.Close())
                closer.Start()
                call_("runLoadClipboard")
            End Using
            pumpUntil(Function() photos.Count = count + 1)
        Next

        Assert.Equal({far, near}, photos.Select(Function(p) p.FileName).OrderBy(Function(f) f))

        ' Last, because once the program itself has copied, Mono reads what xclip offers in a form
        ' it can't decode: copied as CSV in an encoding other than UTF-8, a name keeps its accent.
        Dim accented As String = Path.Combine(Path.GetTempPath(), "café " & Guid.NewGuid.ToString("N") & ".jpg")
        File.Copy(near, accented)
        main.externalLoader(accented)
        pumpUntil(Function() photos.Count = 3)
        Global.PGE.My.Settings.encodingCsv = "UTF-7"
        Using closer As New Timer With {.Interval = 500}
            AddHandler closer.Tick, Sub() Application.OpenForms.OfType(Of Form).Where(Function(f) f IsNot main).ToList.ForEach(Sub(f) f.Close())
            closer.Start()
            main.mnuCopyAsCSV.PerformClick()
        End Using
        File.Delete(accented)
        Assert.Contains(Path.GetFileName(accented), Clipboard.GetText)
    End Sub

    <Fact>
    Public Sub HidingThePreviewUnchecksItInTheViewMenu()
        main.mnuPreviewImage.Checked = True
        call_("mnuHidePreviewImage_Click", Nothing, EventArgs.Empty)

        ' One click on View > Map Extra's > Preview Image shows it again.
        Assert.False(main.mnuPreviewImage.Checked)
        Assert.False(Global.PGE.My.Settings.showPicture)
    End Sub

    <Fact>
    Public Sub ThePreviewShowsThePhotoSelectedWhileTheLastPreviewWasLoading()
        useWindowsFormsContext()
        Dim showPicture As Boolean = Global.PGE.My.Settings.showPicture
        Global.PGE.My.Settings.showPicture = True
        Dim wide As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "Photo", "gps_south_east.jpg") ' 64x48
        main.externalLoader(wide)
        pumpUntil(Function() photos.Count = 1)
        main.externalLoader(near) ' 8x8
        pumpUntil(Function() photos.Count = 2)
        Dim loader = field(Of ComponentModel.BackgroundWorker)("bgImageLoader")
        pumpUntil(Function() Not loader.IsBusy)

        ' A click on the wide photo, then on the square one before the first preview has come back.
        For Each index In {photos.FindIndex(Function(p) p.FileName = wide), photos.FindIndex(Function(p) p.FileName = near)}
            main.lstPhotoExplorer.SelectedIndices.Clear()
            main.lstPhotoExplorer.SelectedIndices.Add(index)
            call_("tmrListSelectionActions_Tick", Nothing, EventArgs.Empty)
        Next
        pumpUntil(Function() Not loader.IsBusy)

        Assert.Equal(near, main.passSelectedPhoto.FileName)
        Global.PGE.My.Settings.showPicture = showPicture
        Assert.Equal(1.0, main.boxPreview.Image.Width / main.boxPreview.Image.Height, 2) ' square near.jpg, not the 4:3 one
    End Sub

    <Fact>
    Public Sub APhotoRefusedAt5000OpenPhotosLeavesTheMapLoaderAvailable()
        useWindowsFormsContext()
        Dim open As Photo_Collection = field(Of Photo_Collection)("mapData")
        open.mapData.AddRange(Enumerable.Repeat(PhotoInfo.readFromFile(near, PhotoInfo.exceptionHandler.RETHROW), 5000))

        ' The refusal is reported in a message box; then a new Batch Extractor asks the map whether it may load.
        Dim boxes As Integer = 0, canLoad As Boolean? = Nothing
        Using closer As New Timer With {.Interval = 200}
            AddHandler closer.Tick, Sub()
                                        For Each box In Application.OpenForms.OfType(Of Form).Where(Function(f) f IsNot main).ToList
                                            If TypeOf box Is frmBatchExtractor Then canLoad = CType(box, frmBatchExtractor).MapCanLoadItems()
                                            boxes += 1
                                            box.Close()
                                        Next
                                    End Sub
            closer.Start()
            main.externalLoader(far)
            pumpUntil(Function() boxes = 1)
            call_("mnuBatchExtractor_Click", Nothing, EventArgs.Empty) ' "view the opened photos?" is closed: a new batch
        End Using

        Assert.Equal(5000, photos.Count)
        Assert.True(canLoad)
        open.mapData.Clear()
    End Sub

    <Fact>
    Public Sub TheElevationPlotIsLabelledInTheUnitItsHeightsArePlottedIn()
        useWindowsFormsContext()
        Dim settings = Global.PGE.My.Settings
        Dim metric As Boolean = settings.unit_metric, inMeter As Boolean = settings.elevationInMeter
        settings.unit_metric = True       ' distances in km
        settings.elevationInMeter = False ' elevations in ft
        main.externalLoader(near) ' 120 m
        pumpUntil(Function() photos.Count = 1)

        Dim height As Double, title As String = Nothing
        Using closer As New Timer With {.Interval = 200}
            AddHandler closer.Tick, Sub()
                                        For Each plot In Application.OpenForms.OfType(Of frmElevationPlot).ToList
                                            height = plot.graph.Series.Single.Points.Single.YValues(0)
                                            title = plot.graph.ChartAreas("ChartArea1").AxisY.Title
                                            plot.Close()
                                        Next
                                    End Sub
            closer.Start()
            main.mnuAltitudeGraph.PerformClick()
        End Using
        settings.unit_metric = metric
        settings.elevationInMeter = inMeter

        Assert.Equal("Elevation (ft)", title)
        Assert.Equal(393.7, height, 2)
    End Sub

    <Fact>
    Public Sub TheFullScreenViewerZoomsALargePhotoShownAfterASmallOne()
        useWindowsFormsContext()
        Dim large As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".jpg")
        Using bitmap As New Bitmap(2400, 1800)
            bitmap.Save(large, Imaging.ImageFormat.Jpeg)
        End Using
        main.externalLoader(near) ' 8x8
        pumpUntil(Function() photos.Count = 1)
        field(Of Photo_Collection)("mapData").addPhoto(PhotoInfo.readFromFile(large, PhotoInfo.exceptionHandler.IGNORE))

        ' Once the small photo is shown and the large one prefetched, Right browses to it.
        Dim shownAs As String = Nothing
        Using browser As New Timer With {.Interval = 100}
            AddHandler browser.Tick, Sub()
                                         For Each viewer In Application.OpenForms.OfType(Of frmFullScreenViewer).ToList
                                             If viewer.picBox.Image?.Width = 8 AndAlso Not viewer.backgroundFetcher.IsBusy Then
                                                 GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(viewer, {New KeyEventArgs(Keys.Right)})
                                                 If viewer.picBox.Image.Width = 2400 Then shownAs = viewer.picBox.SizeMode.ToString
                                                 viewer.Close()
                                             End If
                                         Next
                                     End Sub
            browser.Start()
            main.mnuFullScreenViewer.PerformClick()
        End Using

        Assert.Equal("Zoom", shownAs) ' not cropped at natural size
        File.Delete(large)
    End Sub
End Class
