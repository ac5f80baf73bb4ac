Imports System.IO.Compression
Imports System.Text.RegularExpressions
Imports System.Xml.Linq

''' <summary>
''' The exports of Exporter on photos made here, each written file read back. Dialogs the export
''' opens are answered by a timer, as a user would.
''' </summary>
Public Class ExportTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "pge-export-" & Guid.NewGuid.ToString("N"))
    Private Shared ReadOnly kml As XNamespace = "http://earth.google.com/kml/2.0"
    Private Shared ReadOnly gpx As XNamespace = "http://www.topografix.com/GPX/1/1"
    Private Shared ReadOnly settings As PGE.My.MySettings = PGE.My.MySettingsProperty.Settings

    Public Sub New()
        Directory.CreateDirectory(dir)
        settings.useTime = False
        settings.kmlBugFix = False
        settings.useBatchDirection = False
        settings.encodingCsv = "UTF-8"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    ' a small real JPEG in the test folder, with the location and time set on the PhotoInfo
    Private Function photo(name As String, lat As Double?, lng As Double?, Optional taken As Date = Nothing) As PhotoInfo
        Dim file As String = Path.Combine(dir, name)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Using bmp As New Bitmap(64, 48)
            bmp.Save(file, Imaging.ImageFormat.Jpeg)
        End Using
        Return New PhotoInfo With {.FileName = file, .latitude = lat, .longitude = lng, .exifDate = taken,
                                   .guid = Guid.NewGuid.ToString, .width = 64, .height = 48}
    End Function

    ' Runs the export while a timer offers every open form (dialogs and message boxes) to answer,
    ' which returns what to do with it, posted to the form so the timer never waits on a nested
    ' dialog; after 60 s every form is closed and the test fails.
    Private Sub drive(answer As Func(Of Form, Action), run As Action)
        Dim handled As New HashSet(Of Form)
        Dim started As Date = Now
        Dim timedOut As Boolean = False
        Using tmr As New Timer With {.Interval = 100}
            AddHandler tmr.Tick,
                Sub()
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                        If Now - started > TimeSpan.FromSeconds(60) Then
                            timedOut = True
                            f.Close()
                        ElseIf f.Visible AndAlso Not handled.Contains(f) Then
                            Dim answerDialog As Action = answer(f)
                            If answerDialog IsNot Nothing Then
                                handled.Add(f)
                                f.BeginInvoke(answerDialog)
                            End If
                        End If
                    Next
                End Sub
            tmr.Start()
            run()
        End Using
        Assert.False(timedOut, "a dialog stayed open")
    End Sub

    <Fact>
    Public Sub Csv_OneRowPerPhotoWithItsCoordinates()
        settings.csvMaxCompatible = True
        settings.csvIncludeHeaders = True
        settings.csvUsesRelativePaths = True
        settings.GPS_Format = 0
        For Each field In frmCSVfields.getMap().Values
            settings.Item(field) = (field = "csvField_Latitude" OrElse field = "csvField_Longitude")
        Next
        Dim photos As New List(Of PhotoInfo) From {photo("a,b.jpg", 50.8503, 4.3517), photo("c.jpg", -33.8688, -70.5), photo("none.jpg", Nothing, Nothing)}
        Dim file As String = Path.Combine(dir, "out.csv")

        Assert.True(New Exporter(photos).exportToCSV(file))

        ' a field holding the separator is quoted; photos without a location keep their row
        Dim lines = IO.File.ReadAllLines(file)
        Assert.Equal({"Filename,Latitude,Longitude", """a,b.jpg"",50.8503,4.3517", "c.jpg,-33.8688,-70.5", "none.jpg,,"}, lines)

        ' a file that can't be written is reported
        Dim reported As Boolean, written As Boolean = True
        drive(Function(f) As Action
                  If f.Text <> "Error" Then Return Nothing
                  reported = True
                  Return Sub() f.DialogResult = DialogResult.OK
              End Function,
              Sub() written = New Exporter(photos).exportToCSV(Path.Combine(dir, "missing", "out.csv")))
        Assert.False(written)
        Assert.True(reported)
    End Sub

    <Fact>
    Public Sub Kml_PlacemarkPerLocatedPhoto_TitleFromTheLinkOptions()
        settings.googleEarth_placemark_title = "$FILE"
        settings.googleEarth_placemark_icon = "http://maps.google.com/mapfiles/kml/pushpin/ylw-pushpin.png"
        settings.googleEarth_placemark_text = "<p>$FILE_ABSOLUTE</p>"
        settings.kmlFilesOnLocalComputer = True
        settings.kmlUsesRelativePaths = True
        settings.chkExcludeExtension = True
        settings.useWindowsTimeZone = False
        ' a zone whose display name other zones share under Mono ("CST")
        settings.selectedTimeZone = TimeZoneInfo.GetSystemTimeZones().First(Function(z) z.Id = "America/Chicago" OrElse z.Id = "Central Standard Time").Id
        Dim photos As New List(Of PhotoInfo) From {photo("first.jpg", 50.8503, 4.3517, #6/15/2023 2:30:00 PM#), photo("none.jpg", Nothing, Nothing), photo("second.jpg", -22.9068, -43.1729, #6/16/2023 9:15:00 AM#)}
        Dim file As String = Path.Combine(dir, "out.kml")
        Dim result As Boolean

        ' the options dialog with the timestamp ticked, then the time zone dialog: OK on both
        drive(Function(f) As Action
                  If TypeOf f Is frmBatchOptions Then
                      Return Sub()
                                 DirectCast(f, frmBatchOptions).chkUseTime.Checked = True
                                 DirectCast(f, frmBatchOptions).cmdOk.PerformClick()
                             End Sub
                  ElseIf TypeOf f Is frmSetTimeZone Then
                      Return Sub() DirectCast(f, frmSetTimeZone).cmdOk.PerformClick()
                  End If
                  Return Nothing
              End Function,
              Sub() result = New Exporter(photos).exportToKML(file))

        Assert.True(result)
        Dim marks = XDocument.Load(file).Descendants(kml + "Placemark").ToList
        Assert.Equal({"first", "second"}, marks.Select(Function(m) m.Element(kml + "name").Value))
        Assert.Equal({"4.3517,50.8503,0", "-43.1729,-22.9068,0"}, marks.Select(Function(m) m.Descendants(kml + "coordinates").Single.Value))
        ' capture times read in the chosen zone (UTC-5 in June), written in UTC
        Assert.Equal({"2023-06-15T19:30:00Z", "2023-06-16T14:15:00Z"}, marks.Select(Function(m) m.Descendants(kml + "when").Single.Value))

        ' a file that can't be written is reported
        Dim reported As Boolean
        drive(Function(f) As Action
                  If TypeOf f Is frmBatchOptions Then Return Sub() DirectCast(f, frmBatchOptions).cmdOk.PerformClick()
                  If TypeOf f Is frmSetTimeZone Then Return Sub() DirectCast(f, frmSetTimeZone).cmdOk.PerformClick()
                  If f.Text <> "Error" Then Return Nothing
                  reported = True
                  Return Sub() f.DialogResult = DialogResult.OK
              End Function,
              Sub() result = New Exporter(photos).exportToKML(Path.Combine(dir, "missing", "out.kml")))
        Assert.False(result)
        Assert.True(reported)
    End Sub

    <Fact>
    Public Sub Kmz_ZipHoldsDocKmlAndAThumbnailPerPhoto_TimestampsFollowTheirCheckbox()
        settings.googleEarth_placemark_icon = "http://maps.google.com/mapfiles/kml/pushpin/ylw-pushpin.png"
        settings.kmzPlacemarkText = "$KMZ_IMAGE"
        settings.googleEarth_placemark_title = "$FILE_RELATIVE"
        Dim photos As New List(Of PhotoInfo) From {photo("first.jpg", 50.8503, 4.3517, #6/15/2023 2:30:00 PM#), photo("second.jpg", 40.7128, -74.006, #6/17/2023 8:00:00 PM#)}
        Dim file As String = Path.Combine(dir, "out.kmz")

        ' options dialog with the timestamp unticked; no to opening the file, then Close
        drive(Function(f) As Action
                  If TypeOf f Is frmBatchOptions Then
                      Return Sub()
                                 DirectCast(f, frmBatchOptions).chkUseTime.Checked = False
                                 DirectCast(f, frmBatchOptions).cmdOk.PerformClick()
                             End Sub
                  ElseIf f.Text = "Open file?" Then
                      Return Sub() f.DialogResult = DialogResult.No
                  ElseIf TypeOf f Is frmExportKMZ AndAlso DirectCast(f, frmExportKMZ).cmdCancel.Text = "&Close" AndAlso
                          Not Application.OpenForms.Cast(Of Form).Any(Function(o) o.Text = "Open file?") Then
                      Return Sub() DirectCast(f, frmExportKMZ).cmdCancel.PerformClick()
                  End If
                  Return Nothing
              End Function,
              Sub() Call New Exporter(photos).exportToKMZ_(file))

        Using zip = ZipFile.OpenRead(file)
            Dim names = zip.Entries.Select(Function(e) e.FullName).OrderBy(Function(n) n).ToList
            Assert.Equal({"doc.kml", photos(0).guid & ".jpg", photos(1).guid & ".jpg"}.OrderBy(Function(n) n), names)
            Using thumb = New Bitmap(zip.GetEntry(photos(0).guid & ".jpg").Open())
                Assert.Equal(Imaging.ImageFormat.Jpeg.Guid, thumb.RawFormat.Guid)
            End Using
            Dim doc = XDocument.Load(zip.GetEntry("doc.kml").Open())
            Dim marks = doc.Descendants(kml + "Placemark").ToList
            Assert.Equal({"first.jpg", "second.jpg"}, marks.Select(Function(m) m.Element(kml + "name").Value))
            Assert.Equal({"4.3517,50.8503,0", "-74.006,40.7128,0"}, marks.Select(Function(m) m.Descendants(kml + "coordinates").Single.Value))
            Assert.Contains(String.Format("<img src='{0}.jpg' />", photos(1).guid), marks(1).Element(kml + "description").Value)
            Assert.Empty(doc.Descendants(kml + "TimeStamp"))
        End Using
    End Sub

    <Fact>
    Public Sub Gpx_WaypointsOrTrackWithUtcTimes()
        settings.useTime = True
        settings.useWindowsTimeZone = False
        ' a zone whose display name other zones share under Mono ("CST")
        settings.selectedTimeZone = TimeZoneInfo.GetSystemTimeZones().First(Function(z) z.Id = "America/Chicago" OrElse z.Id = "Central Standard Time").Id
        Dim photos As New List(Of PhotoInfo) From {photo("first.jpg", 50.8503, 4.3517, #6/15/2023 2:30:00 PM#), photo("fish & chips.jpg", -33.8688, 151.2093, #6/16/2023 9:15:00 AM#)}

        ' exportToGPX reads the template beside the running program, which in a test run is the test
        ' host; so the body it writes is spliced into the shipped template here as exportToGPX does.
        Dim template = IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "template_export.gpx"))
        Dim getGPXdata = GetType(Exporter).GetMethod("getGPXdata", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each wayPoints In {True, False}
            settings.exportGPXasWayPoints = wayPoints
            Dim body As String = getGPXdata.Invoke(New Exporter(photos), Nothing)

            Dim doc = XDocument.Parse(Regex.Replace(template, "^\{CONTENTS\}\r?$", body, RegexOptions.Multiline))
            Assert.Equal("1.1", doc.Root.Attribute("version").Value)
            Dim points = If(wayPoints, doc.Root.Elements(gpx + "wpt"), doc.Root.Element(gpx + "trk").Element(gpx + "trkseg").Elements(gpx + "trkpt")).ToList
            Assert.Equal({"50.8503 4.3517", "-33.8688 151.2093"}, points.Select(Function(p) p.Attribute("lat").Value & " " & p.Attribute("lon").Value))
            Assert.Equal({"first.jpg", "fish & chips.jpg"}, points.Select(Function(p) p.Element(gpx + "name").Value))
            Assert.Equal({"2023-06-15T19:30:00Z", "2023-06-16T14:15:00Z"}, points.Select(Function(p) p.Element(gpx + "time").Value))
        Next
    End Sub

    <Fact>
    Public Sub Html_OneMarkerPerPhotoFromTheTemplate()
        ' the shipped template, named as a custom one: the internal one is looked for beside the test host
        settings.useInternalHtmlTemplate = False
        settings.externalHtmlTemplate = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "template_export.htm")
        Dim photos As New List(Of PhotoInfo) From {photo("first.jpg", 50.8503, 4.3517), photo("it's.jpg", -33.8688, 151.2093)}
        Dim file As String = Path.Combine(dir, "out.html")

        Assert.True(New Exporter(photos).exportToHTML(file))

        Dim page = IO.File.ReadAllText(file)
        Assert.DoesNotContain("{MARKERS}", page)
        Dim markers = Regex.Matches(page, "L\.marker\(\[([-0-9.]+), ([-0-9.]+)\]\)[^;]*\.bindTooltip\('([^']*)'\)").Cast(Of Match).ToList
        Assert.Equal({"50.8503 4.3517 first.jpg", "-33.8688 151.2093 it\u0026#39;s.jpg"}, markers.Select(Function(m) m.Groups(1).Value & " " & m.Groups(2).Value & " " & m.Groups(3).Value))
        ' the page fits the map to the markers after adding them
        Assert.True(page.IndexOf("map.fitBounds(bounds") > page.LastIndexOf("bounds.push("))
    End Sub

    <Fact>
    Public Sub CopyToFolder_CopiesIntoTheFolder_SameNamesGetASuffix_ErrorsListed()
        Dim dest As String = Path.Combine(dir, "out")
        Directory.CreateDirectory(dest)
        Dim missing = photo("gone.jpg", 1, 1)
        IO.File.Delete(missing.FileName)
        Dim photos As New List(Of PhotoInfo) From {photo("a.jpg", 1, 1), photo(Path.Combine("sub", "a.jpg"), 2, 2), missing}
        Dim shown As List(Of ImportResult) = Nothing

        Using frm As New frmCopyFiles With {.fileList = photos, .destFolder = dest}
            drive(Function(f) As Action
                      If f.Text = "Errors while copying" Then
                          Return Sub() f.DialogResult = DialogResult.Yes
                      ElseIf TypeOf f Is frmResults Then
                          shown = DirectCast(f, frmResults).results
                          Return Sub() f.Close()
                      End If
                      Return Nothing
                  End Function,
                  Sub() Assert.Equal(DialogResult.OK, frm.ShowDialog()))
            Assert.True(frm.someFilesCopied)
        End Using

        Assert.Equal({"a - duplicate (1).jpg", "a.jpg"}, Directory.GetFiles(dest).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n))
        Assert.Equal({missing.FileName}, shown.Select(Function(r) r.filename))
    End Sub

End Class
