Imports System.Reflection

''' <summary>
''' The measuring tools: lines dragged over a photo, the measuring tool's figures, the sun calculator
''' and the distance handed on from the map flag.
''' </summary>
Public Class MeasuringTests

    ''' <summary>Raises a control's mouse events as the user's mouse would.</summary>
    Private Shared Sub mouse(ctrl As Control, eventName As String, button As MouseButtons, x As Integer, y As Integer)
        Dim handler As MethodInfo = GetType(Control).GetMethod("On" & eventName, BindingFlags.Instance Or BindingFlags.NonPublic)
        handler.Invoke(ctrl, New Object() {New MouseEventArgs(button, 1, x, y, 0)})
    End Sub

    Private Shared Sub waitFor(condition As Func(Of Boolean))
        Dim timeout As Date = Date.Now.AddSeconds(20)
        While Not condition() AndAlso Date.Now < timeout
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Private Shared Function newLine(orientation As MeasuringLine.ORIENTATIONS, percentage As Double) As MeasuringLine
        Return New MeasuringLine With {.orientation = orientation, .percentage = percentage, .color = Color.Red}
    End Function

    <Fact>
    Public Sub LineCollectionDrawsItsLinesAndRelaysADragWithTheLineIndex()
        Using box As New PictureBox With {.Size = New Size(200, 100), .Image = New Bitmap(200, 100)}
            Dim lines As New LineCollection With {.owner = box}
            lines.add(newLine(MeasuringLine.ORIENTATIONS.HORIZONTAL, 0.33))
            lines.add(newLine(MeasuringLine.ORIENTATIONS.VERTICAL, 0.2))
            lines.add(newLine(MeasuringLine.ORIENTATIONS.VERTICAL, 0.8))
            Dim moves As New List(Of Tuple(Of MeasuringLine, Integer, Double))
            AddHandler lines.lineMoved, Sub(line, index, percentage) moves.Add(Tuple.Create(line, index, percentage))

            ' Painting the owner places the lines; their hit test uses the drawn pixel positions.
            box.DrawToBitmap(New Bitmap(200, 100), New Rectangle(0, 0, 200, 100))
            Assert.Equal(160.0, lines.lines(2).X)

            mouse(box, "MouseDown", MouseButtons.Left, 161, 50)
            mouse(box, "MouseMove", MouseButtons.Left, 100, 50)
            mouse(box, "MouseUp", MouseButtons.Left, 100, 50)

            ' one move while dragging, one when the line is let go
            Assert.Equal(2, moves.Count)
            Assert.Null(MeasuringLine.clickLocked)
            Assert.Same(lines.lines(2), moves(0).Item1)
            Assert.Equal(2, moves(0).Item2)
            Assert.Equal(0.5, moves(0).Item3, 6)
            Assert.Equal(0.5, lines.getPercentage(2), 6)
            Assert.Equal(0.2, lines.getPercentage(1), 6)
        End Using
    End Sub

    <Fact>
    Public Sub ARightClickOnALineIsRelayedAndDoesNotLeaveTheLineFollowingTheMouse()
        Using box As New PictureBox With {.Size = New Size(200, 100), .Image = New Bitmap(200, 100)}
            Dim lines As New LineCollection With {.owner = box}
            lines.add(newLine(MeasuringLine.ORIENTATIONS.VERTICAL, 0.2))
            lines.add(newLine(MeasuringLine.ORIENTATIONS.HORIZONTAL, 0.5))
            Dim rightClicked As Integer = -1, clickedAt As Double
            AddHandler lines.lineMouseRightDown, Sub(line, index, percentage)
                                                     rightClicked = index
                                                     clickedAt = percentage
                                                 End Sub
            box.DrawToBitmap(New Bitmap(200, 100), New Rectangle(0, 0, 200, 100))

            ' The context menu takes the mouse-up, so none reaches the picture box.
            mouse(box, "MouseDown", MouseButtons.Right, 100, 52)
            mouse(box, "MouseMove", MouseButtons.None, 100, 90)

            Assert.Equal(1, rightClicked)
            Assert.Equal(0.5, clickedAt, 6)
            Assert.Null(MeasuringLine.clickLocked)
            Assert.Equal(0.5, lines.getPercentage(1), 6)
        End Using
    End Sub

    <Fact>
    Public Sub TheMeasuringToolGivesWidthAndHeightFromTheLinesFieldOfViewAndDistance()
        Dim photo As String = Path.Combine(Path.GetTempPath(), "measure_" & Guid.NewGuid.ToString("N") & ".jpg")
        Using bmp As New Bitmap(600, 400)
            bmp.Save(photo, Imaging.ImageFormat.Jpeg)
        End Using
        With Global.PGE.My.Settings
            .physicalDistanceUnit = "m"
            .physicalDistanceReferenceUnit = "m"
            .physicalDistanceReferenceSize = "m"
            .physicalDistanceMeasuringUnit = "m"
        End With
        Try
            Using frm As New frmPhysicalmeasuring With {.filename = photo}
                frm.Show()
                waitFor(Function() frm.imgPreview.Image IsNot Nothing)
                Application.DoEvents()
                frm.inpHorizontalCrop.Text = "100"
                frm.inpVerticalCrop.Text = "100"
                frm.inpDistance.Text = "10"
                frm.inpVerticalFOV.Text = "40"
                frm.inpHorizontalFOV.Text = "60"
                frm.imgPreview.Refresh()

                ' Width: drag the right blue line (at 0.8) to the middle of the photo.
                Dim width As Integer = frm.imgPreview.Image.Width
                mouse(frm.imgPreview, "MouseDown", MouseButtons.Left, CInt(0.8 * width), 20)
                mouse(frm.imgPreview, "MouseMove", MouseButtons.Left, width \ 2, 20)
                mouse(frm.imgPreview, "MouseUp", MouseButtons.Left, width \ 2, 20)
                ' (0.5 - 0.2) of a frame 2·tan(30°)·10 m wide.
                Dim expected As Double = ((width \ 2) / width - 0.2) * 2 * Math.Tan(Math.PI / 6) * 10
                Assert.Equal(String.Format("Marker A-B: {0:0.00} m (@ {1:0.0} m)", Math.Round(expected, 1), 10.0), frm.lblMarkerDistance.Text)

                ' Height: the red lines at 0.33 and 0.66 of a frame 2·tan(20°)·10 m high.
                frm.optVertical.Checked = True
                expected = 0.33 * 2 * Math.Tan(Math.PI / 9) * 10
                Assert.Equal(String.Format("Marker A-B: {0:0.00} m (@ {1:0.0} m)", Math.Round(expected, 1), 10.0), frm.lblMarkerDistance.Text)
                frm.Close()
            End Using
        Finally
            File.Delete(photo)
        End Try
    End Sub

    <Fact>
    Public Sub ReferenceObjectsKeepTheirSizeAndSetToHorizonFillsTheClickedBox()
        Global.PGE.My.Settings.physicalDistanceReferenceSize = "m"
        Global.PGE.My.Settings.physicalDistanceReferenceUnit = "km"
        ' the photo was taken 120 m above the sea
        Using frm As New frmPhysicalmeasuring With {.filename = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "PhotoDatabase", "near.jpg")}
            frm.Show()
            waitFor(Function() frm.imgPreview.Image IsNot Nothing)
            Application.DoEvents()
            ' The form reads its list beside the running program, in a test run the test host: the
            ' shipped list is read with the form's own reader and put in place as the form does.
            Dim shipped As String = AppDomain.CurrentDomain.BaseDirectory
            Dim objects = CType(GetType(frmPhysicalmeasuring).GetMethod("getReferencesFromDatabase", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {Path.Combine(shipped, "reference_objects.xml")}), List(Of ReferenceObject))
            GetType(frmPhysicalmeasuring).GetField("referenceObjects", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frm, objects)
            For Each ref In objects
                ref.filename = Path.Combine(shipped, ref.filename)
                frm.cbReferences.Items.Add(ref.name)
            Next

            Dim sizes As New List(Of String)
            For Each name In {"Car", "Person"}
                frm.cbReferences.SelectedItem = name
                sizes.Add(frm.inpReferenceWidth.Text & " x " & frm.inpReferenceHeight.Text)
            Next
            Assert.Equal({4.5 & " x " & 1.5, 0.5 & " x " & 1.75}, sizes)

            ' The size unit menu opens as a click on the unit label opens it; cm and back to m keeps the size.
            For Each unit In {"Centimeter (cm)", "&Meter (m)"}
                GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.lblLinkObjectSize, {New LinkLabelLinkClickedEventArgs(frm.lblLinkObjectSize.Links(0))})
                frm.conDistanceOptions.Items.OfType(Of ToolStripMenuItem).Single(Function(i) i.Text = unit).PerformClick()
            Next
            frm.conDistanceOptions.Close()
            Assert.Equal(0.5 & " x " & 1.75, frm.inpReferenceWidth.Text & " x " & frm.inpReferenceHeight.Text)

            frm.conDistanceHorizon.Tag = frm.inpReferenceDistance
            frm.mnuDistanceToHorizon.PerformClick()
            Dim horizon As Double = Math.Round(Math.Sqrt((6378137 + 120.0) ^ 2 - 6378137.0 ^ 2) / 1000, 2)
            Assert.Equal(horizon.ToString, frm.inpReferenceDistance.Text)
            ' "Increase distance > 50 m" adds 50 m, here in km.
            frm.IncreaseDistanceToolStripMenuItem.DropDownItems(0).PerformClick()
            Assert.Equal(Math.Round(horizon + 0.05, 2).ToString, frm.inpReferenceDistance.Text)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TheToolOpenedWithoutAPhotoOpensTheSensorDatabaseAndLoadsADroppedPhotoAfterAFailedOne()
        Dim broken As String = Path.Combine(Path.GetTempPath(), "broken_" & Guid.NewGuid.ToString("N") & ".jpg")
        File.WriteAllText(broken, "not an image")
        Dim closed As New List(Of String)
        Try
            Using frm As New frmPhysicalmeasuring, tmr As New Timer With {.Interval = 100}
                AddHandler tmr.Tick, Sub()
                                         For Each box In Application.OpenForms.OfType(Of Form).Where(Function(f) f IsNot frm AndAlso f.Visible).ToList
                                             closed.Add(box.Text)
                                             box.Close()
                                         Next
                                     End Sub
                frm.Show()
                tmr.Start()
                ' The sensor database opens although no photo is loaded.
                frm.mnuSensorDatabase.PerformClick()
                Dim drop = Sub(file As String) GetType(Form).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm,
                    {New DragEventArgs(New DataObject(DataFormats.FileDrop, {file}), 0, 0, 0, DragDropEffects.All, DragDropEffects.All)})
                drop(broken)
                waitFor(Function() closed.Count = 2)
                drop(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "PhotoDatabase", "near.jpg"))
                waitFor(Function() frm.imgPreview.Image IsNot Nothing OrElse closed.Count > 2)
                Assert.Equal({"Camera Database", "Error while loading image"}, closed)
                Assert.NotNull(frm.imgPreview.Image)
                frm.Close()
            End Using
        Finally
            File.Delete(broken)
        End Try
    End Sub

    <Fact>
    Public Sub TheSpeedCalculatorLeavesItsResultWhenTheFrameRateOrSpeedIsMissing()
        ' As the measuring tool opens it: distance unit m, 10 km/h; distance is calculated from 1 hour.
        Using frm As New frmCalculateSpeed With {.defaultUnit = "m", .defaultSpeed = "10", .isMetric = True}
            frm.Show()
            Assert.Equal("10000", frm.inpDistance.Text)
            ' Frames without a frame rate give no time.
            frm.cmbTimeUnits.Text = "frames"
            Assert.Equal("10000", frm.inpDistance.Text)
            ' Time from a speed of 0.
            frm.cmbTimeUnits.Text = "seconds"
            frm.optTime.Checked = True
            frm.inpSpeed.Text = "0"
            Assert.Equal("1", frm.inpTime.Text)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TheSunCalculatorSendsTheSunsCompassAzimuthAndAltitudeForThePhotosPlaceAndTime()
        ' SunCalc's own figures for 2013-03-05 00:00 UTC at 50.5° N 30.5° E: azimuth -2.5003175907168385
        ' rad from the south, altitude -0.7000406838781611 rad.
        Dim utc As New Date(2013, 3, 5, 0, 0, 0, DateTimeKind.Utc)
        Dim photo As New PhotoInfo With {.latitude = 50.5, .longitude = 30.5,
            .exifDate = TimeZoneInfo.ConvertTimeFromUtc(utc, TimeZoneInfo.Local)}
        Dim sent As Tuple(Of Double, Double) = Nothing
        Global.PGE.My.Settings.timeZoneMode = 0
        Using frm As New frmSunCalculator With {.photo = photo}
            AddHandler frm.setSunPosition, Sub(azimuth, altitude) sent = Tuple.Create(azimuth, altitude)
            frm.Show()
            waitFor(Function() sent IsNot Nothing)
            frm.Close()
        End Using

        Assert.NotNull(sent)
        Assert.Equal(-2.5003175907168385 * 180 / Math.PI + 180, sent.Item1, 6)
        Assert.Equal(-0.7000406838781611 * 180 / Math.PI, sent.Item2, 6)
    End Sub

    <Fact>
    Public Sub TheMapFlagHandsOnItsDistanceInMetres()
        Dim photoLocation As New coordinate(50.85, 4.35)
        Dim chosen As Double = -1
        Using frm As New frmMeasuring(photoLocation, photoLocation.calculateOffset(100, 0))
            AddHandler frm.distanceWasSelected, Sub(distance) chosen = distance
            frm.Show()
            frm.updateCoordinates(photoLocation.calculateOffset(250, 90))
            frm.cmdMeasure.PerformClick()
        End Using

        Assert.Equal(250, chosen, 0)
    End Sub
End Class
