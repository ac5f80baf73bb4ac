' Handles the main form's menu commands, photo-list events and map events, and builds an exiftool
' batch script from a template. Right-clicking a map marker or the map stores the clicked
' PhotoInfo or coordinate in the Tag of the context menu that opens. That menu's item handlers
' later read the Tag back, so the right-click handler must run before them. Photo-list selection
' work goes through a restartable timer so that several quick selection changes lead to one run.
' The preview box position and the chosen Google map type are saved in My.Settings so they persist
' between sessions.
Imports System.Text
Imports System.IO
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Collections.Generic
Imports PGE.Exporter.ExportType

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears the cached temperature only on photos that have one, and reports how many that was
    ''' out of all open photos (for example 3/10 when three of ten had a value).
    ''' </summary>
    Private Sub mnuRemoveTemperatureCache_Click(sender As Object, e As EventArgs) Handles mnuRemoveTemperatureCache.Click
        Dim allPhotos = mapData.getPhotos()
        Dim hasTemperature = 0
        For Each p In allPhotos
            If p.hasTemperature() Then
                p.clearTemperature()
                hasTemperature += 1
            End If
        Next
        ' The first placeholder is the number of photos that had a temperature. The second is the
        ' total number of photos, including those without one.
        MsgBox(String.Format("The temperature cache was removed from {0}/{1} photos", hasTemperature, allPhotos.Count), MsgBoxStyle.Information, "Cache Removed")
    End Sub

    Private Sub cmdZoomToSelected_Click(sender As Object, e As EventArgs) Handles cmdZoomToSelected.Click
        Dim selection As List(Of PhotoInfo) = getSelectedImagesFromPhotoExplorer()
        ' Starts from the whole-world extent. If the selection is empty, the bounds
        ' -90/90/180/-180 go to zoomToBounds unchanged. With a single photo, all four values end
        ' up equal to that photo's latitude or longitude.
        Dim south As Double = -90
        Dim north As Double = 90
        Dim east As Double = 180
        Dim west As Double = -180
        For Each img In selection
            If img.latitude > south Then south = img.latitude
            If img.latitude < north Then north = img.latitude
            If img.longitude < east Then east = img.longitude
            If img.longitude > west Then west = img.longitude
        Next
        OSM.zoomToBounds(south, east, north, west)
    End Sub

    ''' <summary>
    ''' The list is owner-drawn, but the header, subitems and items all use the default drawing.
    ''' </summary>
    Private Sub lstPhotoExplorer_DrawColumnHeader(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles lstPhotoExplorer.DrawColumnHeader
        e.DrawDefault = True
    End Sub

    Private Sub lstPhotoExplorer_DrawSubItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles lstPhotoExplorer.DrawSubItem
        e.DrawDefault = True
    End Sub

    Private Sub lstPhotoExplorer_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewItemEventArgs) Handles lstPhotoExplorer.DrawItem
        e.DrawDefault = True
    End Sub

    ''' <summary>
    ''' Unchecks the menu entry, saves the setting, and then lets reloadDirectionOption apply it to
    ''' the map.
    ''' </summary>
    Private Sub mnuHideDirection_Click(sender As Object, e As EventArgs) Handles mnuHideDirection.Click
        mnuDirectionIndication.Checked = False
        My.Settings.showDirection = False
        reloadDirectionOption()
    End Sub

    ''' <summary>
    ''' Works only when the database is enabled and a marker was right-clicked first. A photo
    ''' without coordinates is searched at 0/0 because of GetValueOrDefault.
    ''' </summary>
    Private Sub mnuContextDatabase_Click(sender As Object, e As EventArgs) Handles mnuContextDatabase.Click
        If isDatabaseEnabled() AndAlso mnuMarkerContext.Tag IsNot Nothing Then
            Dim p = CType(mnuMarkerContext.Tag, PhotoInfo)
            showDatabaseWindow(p.latitude.GetValueOrDefault(), p.longitude.GetValueOrDefault(), False)
        End If
    End Sub

    Sub selectPhoto(photo As PhotoInfo)
        selectPhotoOnMap(photo)
    End Sub

    'this function processes the template for the exiftools BAT file
    Private Sub startExiferScriptBuilder(filename As String)
        ' Every error from reading the template, writing the script or showing the Explorer prompt
        ' ends up in the single message box below.
        Try
            Dim inPath = Tools.getAppPath() & My.Resources.definitions.TEMPLATE_CMD
            ' The template is read and the script written with the system's default ANSI encoding,
            ' so batch-file characters keep the same code page on both sides.
            Using reader = New StreamReader(inPath, Encoding.Default)
                Using writer = New StreamWriter(filename, False, Encoding.Default)
                    Do While Not reader.EndOfStream
                        Dim line = reader.ReadLine()
                        ' Every occurrence of <PATH> in a line is replaced with the configured
                        ' exiftool executable path.
                        If line.Contains("<PATH>") Then
                            line = line.Replace("<PATH>", My.Settings.exifTool_executable)
                        End If
                        ' Only a line that consists of <ENTRIES> alone (after trimming) is
                        ' replaced by the generated commands. The whitespace in front of the
                        ' marker is kept as indentation for each generated command.
                        If line.Trim() = "<ENTRIES>" Then
                            writer.WriteLine(getUpdateLines(findIdent(line, "<ENTRIES>")))
                        Else : writer.WriteLine(line)
                        End If

                    Loop
                End Using
            End Using

            ' DefaultButton3 makes Cancel the default answer, so pressing Enter does not open
            ' Explorer.
            Dim answer = MsgBox("The file has been written. Do you want to locate it in Windows Explorer?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton3, "Locate File in Explorer?")
            If answer = MsgBoxResult.Yes Then
                Utilities.selectFileInExplorer(filename)
            End If
        Catch ex As Exception
            MsgBox("An error occured while saving the file: " & ex.Message, MsgBoxStyle.Exclamation, "Save File")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the text in front of the first occurrence of word, for example "    " for "
    ''' &lt;ENTRIES&gt;". Returns an empty string when word is not present.
    ''' </summary>
    Private Function findIdent(line As String, word As String) As String
        If line.Contains(word) Then
            Return line.Substring(0, line.IndexOf(word))
        Else : Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Builds one batch line for each photo whose photoWasChanged flag is set. Each line holds only
    ''' the GPS tags whose own changed flag is set, followed by the quoted file name. Photos that
    ''' were not changed produce no output.
    ''' </summary>
    Private Function getUpdateLines(ident As String) As String
        Dim sb = New StringBuilder
        For Each pin In mapData.getPhotos()
            If pin.photoWasChanged() Then
                ' %exiftoolExecutablePath% and %overwrite% are written literally, for the batch
                ' file to expand at run time.
                sb.AppendFormat("{0} %exiftoolExecutablePath% %overwrite% ", ident)
                If pin.locationWasChanged Then
                    ' GPSdecSeparator is the format provider, so the decimal separator stays the
                    ' same whatever the current culture is. Negative latitude gives S and negative
                    ' longitude gives W; zero counts as N or E. The signed value itself is written
                    ' as well, for example -33.5 with S.
                    sb.AppendFormat(GPSdecSeparator, " -gps:GPSLatitude={0} -gps:GPSLatitudeRef={1} -gps:GPSLongitude={2} -gps:GPSLongitudeRef={3}", pin.latitude(), If(pin.latitude() < 0, "S", "N"), pin.longitude(), If(pin.longitude() < 0, "W", "E"))
                End If
                If pin.directionWasChanged Then
                    ' The direction is written with one decimal place, for example 123.46 becomes
                    ' 123.5.
                    sb.AppendFormat(GPSdecSeparator, " -gps:GPSImgDirection={0:0.0}", pin.direction())
                End If
                If pin.elevationWasChanged() Then
                    sb.AppendFormat(GPSdecSeparator, " -gps:GPSAltitude={0:0.0}", pin.elevation())
                End If
                ' The file name's % characters are doubled because a batch file would otherwise
                ' read them as variable references.
                sb.AppendFormat(" ""{0}""{1}", pin.FileName.Replace("%", "%%"), vbNewLine)
            End If
        Next
        Return sb.ToString
    End Function

    Private Sub showChangeDirectionMessage(message As String)
        lblKeyNotification.Visible = True
        lblKeyNotification.Text = String.Format("{0}. Press Enter OR ESC to terminate", message)
    End Sub

    Private Sub hideKeyNotification()
        lblKeyNotification.Visible = False
    End Sub

    Private Sub showCameraMessage(message As String)
        lblKeyNotification.Visible = True
        lblKeyNotification.Text = message
    End Sub

    ''' <summary>
    ''' Shows the "no photos" message itself when the map is empty, so callers only need to check
    ''' the result.
    ''' </summary>
    Private Function mapContainsPhotos() As Boolean
        If mapData.count = 0 Then
            MessageBox.Show("There are currently no photos open", "No photos open", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub mnuStatistics_Click(sender As Object, e As EventArgs) Handles mnuStatistics.Click
        If mapContainsPhotos() Then
            Dim sb = New StringBuilder
            With mapData
                ' A tab separates each label from its value so the values line up in the message
                ' box.
                sb.AppendLine(String.Format("Open photos{1}{0}", .count(), vbTab))
                sb.AppendLine(String.Format("Max distance{1}{0}", .getMaxDistance(), vbTab))
                sb.AppendLine(String.Format("Min elevation{1}{0}", .getMinElevation(), vbTab))
                sb.AppendLine(String.Format("Max elevation{1}{0}", .getMaxElevation(), vbTab))
                sb.AppendLine(String.Format("Max timespan{1}{0}", .getMaxTimeSpan(), vbTab))
            End With
            MessageBox.Show(sb.ToString, "Map Statistics", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Plots elevation for all open photos, whereas mnuShowElevationPlot_Click plots only the
    ''' photos selected in the explorer.
    ''' </summary>
    Private Sub mnuAltitudeGraph_Click(sender As Object, e As EventArgs) Handles mnuAltitudeGraph.Click
        If mapContainsPhotos() Then
            Using fep As New frmElevationPlot(mapData.getPhotos())
                fep.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub mnuShowElevationPlot_Click(sender As Object, e As EventArgs) Handles mnuShowElevationPlot.Click
        Dim images = getSelectedImagesFromPhotoExplorer()
        If images.Count > 0 Then
            Using fep As New frmElevationPlot(images)
                fep.ShowDialog()
            End Using
        Else
            MessageBox.Show("There are currently no photos selected.", "No photos available", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub showPhotoExplorerExtendedOptions(enable As Boolean)
    End Sub

    Private Sub mnuPopup_Click(sender As Object, e As EventArgs) Handles mnuPopup.Click
        ' Reads the photo stored by OSM_markerRightClicked in the context menu's Tag.
        Dim tag As PhotoInfo = CType(mnuMarkerContext.Tag, PhotoInfo)
        showPhotoInfoForm(tag)
    End Sub

    Private Sub showHexCode(entry As String, mByte() As Byte)
        Dim sb = New StringBuilder
        For Each x As Byte In mByte
            ' Each byte becomes lowercase hex padded to two digits, so 10 is shown as " 0a".
            Dim hexChar As String = Convert.ToString(Convert.ToInt32(x), 16)
            If hexChar.Length = 1 Then hexChar = "0" & hexChar
            sb.Append(" " & hexChar)
        Next
        MsgBox(sb.ToString() & "'")
    End Sub

    ''' <summary>
    ''' Copies numberOfBytes bytes starting at offset. When usesMotorola is true they keep their
    ''' order; otherwise they are reversed. For example, if makerNote(4)=A and makerNote(5)=B,
    ''' offset 4 with length 2 returns {A,B} or {B,A}. offset+numberOfBytes must not go past the end
    ''' of the array.
    ''' </summary>
    Private Function getBytes(makerNote() As Byte, offset As Integer, numberOfBytes As Integer, usesMotorola As Boolean) As Byte()
        Dim b(numberOfBytes - 1) As Byte
        Dim bpos As Integer
        If usesMotorola Then
            bpos = 0
        Else : bpos = numberOfBytes - 1
        End If
        For i As Integer = offset To offset + numberOfBytes - 1
            b(bpos) = makerNote(i)
            If usesMotorola Then
                bpos += 1
            Else : bpos -= 1
            End If
        Next
        Return b
    End Function

    Private Sub mnuExportKMZ_Click(sender As Object, e As EventArgs) Handles mnuExportKMZ.Click
        getEngine.doExport(Exporter.ExportType.EXPORT_KMZ)
    End Sub

    Private Sub mnuDebug_Click(sender As Object, e As EventArgs)
        Dim info As PhotoInfo = CType(mnuMarkerContext.Tag, PhotoInfo)
        If info IsNot Nothing Then
            Dim sb = New StringBuilder
            With info
                sb.AppendFormat("hasDirection: {0}{1}", .hasDirection, Environment.NewLine)
                sb.AppendFormat("Direction: {0}{1}", .direction, Environment.NewLine)
                sb.AppendFormat("hasFOV: {0}{1}", .hasFOV, Environment.NewLine)
                sb.AppendFormat("FOV: {0}{1}", .FOV, Environment.NewLine)
            End With
            MessageBox.Show(sb.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Opens the privacy page whose address is stored in the resource definitions.
    ''' </summary>
    Private Sub mnuPrivacy_Click(sender As Object, e As EventArgs) Handles mnuPrivacy.Click
        Tools.openURL(My.Resources.definitions.PRIVACY_URL)
    End Sub

    Private Sub mnuCopyLocation_Click(sender As Object, e As EventArgs) Handles mnuCopyLocation.Click
        Dim photo As PhotoInfo = CType(mnuMarkerContext.Tag, PhotoInfo)
        PhotoInfo.copyCoordinatesToClipboard(photo)
    End Sub

    Private Sub autoShowPhotoNavigator()
        Dim numberOfPhotosOpen As Integer = mapData.count()
    End Sub

    Private Sub mnuDatabase_DropDownOpening(sender As Object, e As EventArgs) Handles mnuDatabase.DropDownOpening
        evaluateDatabaseButtonColor()
    End Sub

    ''' <summary>
    ''' Compares the time since the last database scan with MAX_DATABASE_AGE in days. The database
    ''' menu items turn pink and the "old database" entry is shown once that age is reached or
    ''' exceeded.
    ''' </summary>
    Private Sub evaluateDatabaseButtonColor()
        Dim lastScan As Date = My.Settings.photodatabase_last_scan
        ' The age is taken from the difference in ticks, so fractions of a day count toward
        ' TotalDays.
        Dim difference As TimeSpan = New TimeSpan(DateTime.Now.Ticks - lastScan.Ticks)
        If difference.TotalDays < MAX_DATABASE_AGE Then
            mnuSearchDatabase.BackColor = SystemColors.Control
            mnuActivatePolygonSearch.BackColor = SystemColors.Control
            mnuHistoryViewer.BackColor = SystemColors.Control
            mnuOldDatabase.Visible = False
            mnuOldDatabaseSeparator.Visible = False
        Else
            mnuSearchDatabase.BackColor = Color.LightPink
            mnuActivatePolygonSearch.BackColor = Color.LightPink
            mnuHistoryViewer.BackColor = Color.LightPink
            mnuOldDatabase.Visible = True
            mnuOldDatabaseSeparator.Visible = True
        End If
    End Sub

    Private Sub lstPhotoExplorer_DragOver(sender As Object, e As DragEventArgs) Handles lstPhotoExplorer.DragOver
        e.Effect = DragDropEffects.All
    End Sub

    Private Sub lstPhotoExplorer_DragEnter(sender As Object, e As DragEventArgs) Handles lstPhotoExplorer.DragEnter
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' Only file drops are given the Copy effect; any other data keeps the default effect of None
    ''' and is refused.
    ''' </summary>
    Private Sub Form1_DragEnter(sender As Object, e As DragEventArgs) Handles MyBase.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Panel1 is enabled only while the form is active; Deactivate disables it again.
    ''' </summary>
    Private Sub Form1_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        Panel1.Enabled = True
    End Sub

    Private Sub Form1_Deactivate(sender As Object, e As EventArgs) Handles MyBase.Deactivate
        Panel1.Enabled = False
    End Sub

    Private Sub showPhotoLocator(enabled As Boolean)

        If enabled AndAlso lstPhotoExplorer.SelectedIndices.Count = 1 Then
            Dim selectedIndex As Integer = Tools.getSelectedIndex(lstPhotoExplorer)
            If selectedIndex > -1 Then
                Dim currentIndex As Integer = selectedIndex
                Dim totalIndices As Integer = mapData.getPhotos.Count()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restarting the timer on every call delays the list actions until selections stop coming in.
    ''' The flag blocks restarts while doListSelectionActions is running.
    ''' </summary>
    Private Sub startListSelectionTimer()
        If Not tmpStopTriggeringListSelectionActions Then
            tmrListSelectionActions.Stop()
            tmrListSelectionActions.Start()
        End If
    End Sub

    ''' <summary>
    ''' Runs only once: the timer disables itself, then re-enables the panel and hides the locator.
    ''' </summary>
    Private Sub tmrStopLocator_Tick(sender As Object, e As EventArgs) Handles tmrStopLocator.Tick
        tmrStopLocator.Enabled = False
        Panel1.Enabled = True
        showPhotoLocator(False)
    End Sub

    Private Sub mnuExitProgram_Click(sender As Object, e As EventArgs)
        Application.Exit()
    End Sub

    Private Sub mnuOpenProgram_Click(sender As Object, e As EventArgs)
        activateMainForm()
    End Sub

    ''' <summary>
    ''' The timer is stopped first so that it fires only once. The flag is set around
    ''' doListSelectionActions so any selection changes it causes do not restart the timer.
    ''' </summary>
    Private Sub tmrListSelectionActions_Tick(sender As Object, e As EventArgs) Handles tmrListSelectionActions.Tick
        tmrListSelectionActions.Stop()
        tmpStopTriggeringListSelectionActions = True
        doListSelectionActions()
        tmpStopTriggeringListSelectionActions = False
    End Sub

    Private Sub mnuOpenAllFilesFromFolder_Click(sender As Object, e As EventArgs) Handles mnuOpenAllFilesFromFolder.Click
        ' The photo comes from the marker context menu's Tag and can be Nothing.
        Dim photo As PhotoInfo = CType(mnuMarkerContext.Tag, PhotoInfo)
        If photo IsNot Nothing Then
            Dim dirName = IO.Path.GetDirectoryName(photo.FileName)
            If Directory.Exists(dirName) Then
                runBatchForFolder(dirName)
            Else : Tools.showWarningMessage("The directory does not exist")
            End If
        End If
    End Sub

    Private Sub mnuCopyFilename_Click(sender As Object, e As EventArgs) Handles mnuCopyFilename.Click
        Dim photo As PhotoInfo = CType(mnuMarkerContext.Tag, PhotoInfo)
        ' Copies the path only if the file still exists on disk.
        If System.IO.File.Exists(photo.FileName) Then
            Tools.copyToClipboard(photo.FileName)
        Else
            MsgBox("The file was not found on your system", MsgBoxStyle.Information, "File not found")
        End If
    End Sub

    ''' <summary>
    ''' The selected index is checked against the photo list before it is used to look up the photo.
    ''' Only an existing file is offered, as a single-entry FileDrop with Copy as the effect.
    ''' </summary>
    Private Sub lstPhotoExplorer_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles lstPhotoExplorer.ItemDrag
        Dim index = Tools.getSelectedIndex(lstPhotoExplorer)
        If index > -1 AndAlso index < mapData.getPhotos().Count Then
            Dim filename As String = mapData.getPhoto(index).FileName
            If IO.File.Exists(filename) Then
                Dim dropObj = New DataObject
                dropObj.SetData(DataFormats.FileDrop, New String() {filename})
                lstPhotoExplorer.DoDragDrop(dropObj, DragDropEffects.Copy)
            End If
        End If
    End Sub

    Private Sub lstPhotoExplorer_MouseMove(sender As Object, e As MouseEventArgs) Handles lstPhotoExplorer.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
        End If
    End Sub

    Private Sub mnuOpenInBrowser_Click(sender As Object, e As EventArgs) Handles mnuOpenInBrowser.Click, mnuNavigateToBrowser.Click
        ' The status bar's item shows the current photo, the map menu's the map centre.
        If sender Is mnuOpenInBrowser AndAlso mapData.currentPhoto IsNot Nothing Then
            Tools.showCoordinatesInGoogleMaps(mapData.currentPhoto.getLocation)
        Else
            Tools.showCoordinatesInGoogleMaps(OSM.getCenterPosition())
        End If
    End Sub

    ''' <summary>
    ''' Unlike mnuOpenInBrowser_Click, this uses the photo that was right-clicked, not the current
    ''' photo.
    ''' </summary>
    Private Sub mnuOpenLocationInGoogleMaps_Click(sender As Object, e As EventArgs) Handles mnuOpenLocationInGoogleMaps.Click
        Dim photo As PhotoInfo = CType(mnuMarkerContext.Tag, PhotoInfo)
        If photo IsNot Nothing Then
            Tools.showCoordinatesInGoogleMaps(photo.getLocation)
        End If
    End Sub

    Private Sub mnuHideFOV_Click(sender As Object, e As EventArgs)
        OSM.hideFOV()
    End Sub

    Private Sub mnuGotoCoordinates_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub mnuNavigateToCoordinates_Click(sender As Object, e As EventArgs) Handles mnuNavigateToCoordinates.Click
        runNavigateToCoordinates()
    End Sub

    Private Sub mnuOpenCoordinateCalculator_Click(sender As Object, e As EventArgs)
        runNavigateToCoordinates()
    End Sub

    ''' <summary>
    ''' Centres the map and sets the flag, but does not change the zoom, unlike
    ''' navigateToCoordinates.
    ''' </summary>
    Private Sub navigateToCoordinatesPutFlag(coordinates As coordinate)
        OSM.setCenterPosition(coordinates)
        OSM.showFlagAtLocation(coordinates)
    End Sub

    ''' <summary>
    ''' Used as the event handler for the coordinate and city dialogs. It centres the map and zooms
    ''' in if needed, and it shows a flag only when asked.
    ''' </summary>
    Private Sub navigateToCoordinates(coordinates As coordinate, Optional showFlag As Boolean = False)
        OSM.setCenterPosition(coordinates)
        OSM.zoomIfNecessary()
        If showFlag Then OSM.showFlagAtLocation(coordinates)
    End Sub

    ''' <summary>
    ''' While the dialog is open, its browseToCoordinates event moves the map live. On OK the map is
    ''' centred on the chosen location. The flag is removed whatever the dialog result.
    ''' </summary>
    Private Sub runNavigateToCoordinates(Optional showGoogleMaps As Boolean = True)
        Using findCoordinates = New frmEnterCoordinates(showGoogleMaps)
            AddHandler findCoordinates.browseToCoordinates, AddressOf navigateToCoordinates
            If findCoordinates.ShowDialog() = Windows.Forms.DialogResult.OK Then
                OSM.setCenterPosition(findCoordinates.selectedLocation)
            End If
            OSM.showFlagAtLocation(Nothing)
        End Using
    End Sub

    ''' <summary>
    ''' Keeps only files whose extension is .jpg in any letter case, in their original order. Other
    ''' extensions, including .jpeg, are dropped.
    ''' </summary>
    Private Function processFiles(filenames As String()) As List(Of String)
        Dim result = New List(Of String)
        For Each filename In filenames
            If Path.GetExtension(filename).ToUpper = ".JPG" Then
                result.Add(filename)
            End If
        Next
        Return result
    End Function

    Private Function getPhotoInfoForGUID(guid As String) As PhotoInfo
        Return mapData.getPhotoByGUID(guid)
    End Function

    ''' <summary>
    ''' Stores the photo in the context menu's Tag before showing the menu, because every
    ''' marker-menu handler reads it from there. Unknown GUIDs open no menu.
    ''' </summary>
    Private Sub OSM_markerRightClicked(guid As String, e As MouseEventArgs) Handles OSM.markerRightClicked
        Dim photo As PhotoInfo = getPhotoInfoForGUID(guid)
        If photo IsNot Nothing Then
            mnuMarkerContext.Tag = photo
            mnuMarkerContext.Show(GMapControl1, e.Location)
        End If
    End Sub

    Private Sub mnuSetAsHome_Click(sender As Object, e As EventArgs) Handles mnuSetAsHome.Click
        Dim photo As PhotoInfo = CType(mnuMarkerContext.Tag, PhotoInfo)
        ' The coordinates are checked first, so GetValueOrDefault does not save a missing value as
        ' 0.
        If photo IsNot Nothing AndAlso photo.hasValidCoordinates() Then
            My.Settings.homeLatitude = photo.latitude.GetValueOrDefault()
            My.Settings.homeLongitude = photo.longitude.GetValueOrDefault()
        End If
    End Sub

    Public Function CreatePolygon(coordinates As List(Of coordinate)) As GMap.NET.WindowsForms.GMapPolygon
        ' Returns Nothing for a null list or one with fewer than three points, because those
        ' cannot form an area.
        If coordinates Is Nothing OrElse coordinates.Count < 3 Then Return Nothing
        Dim points = New List(Of PointLatLng)
        For Each c In coordinates
            points.Add(c.getGmapCoordinates)
        Next

        'The gmap engine writes the polygon on the basis of the drawing sequence of the individual points that make up the polygon.
        'To prevent that some points cover each other, the polygon will be sorted according to the size of the longitude starting at the centroid.
        Dim orderedPolygon As New List(Of PointLatLng)

        If useFilteredPolygonMode Then
            ' The centroid is the plain average of the latitudes and longitudes.
            Dim centroid = New PointLatLng(points.Average(Function(p) p.Lat), points.Average(Function(p) p.Lng))
            'Now calculating the degrees from the centroid and sorting afterwards
            orderedPolygon = points.OrderBy(Function(p) GetHeadingFromTo(centroid, p)).ToList

        Else : orderedPolygon = points
        End If

        Dim p1 = New GMap.NET.WindowsForms.GMapPolygon(orderedPolygon, "MyPolygon")
        ' An alpha of 50 out of 255 keeps the map visible beneath the red fill.
        p1.Fill = New SolidBrush(Color.FromArgb(50, Color.Red))
        p1.Stroke = New Pen(Color.Red, 1)
        Return p1
    End Function

    ''' <summary>
    ''' The bearing in degrees (0..360, clockwise from north) from one map point to another.
    ''' </summary>
    Private Function GetHeadingFromTo(fromPoint As PointLatLng, toPoint As PointLatLng) As Double
        ' Both points are turned into coordinate objects so the bearing calculation from that
        ' class can be used.
        Return coordinate.fromGmapCoordinats(fromPoint).calcBearingWith(coordinate.fromGmapCoordinats(toPoint))
    End Function

    Private Sub OSM_markerLeftClicked(guid As String, e As MouseEventArgs) Handles OSM.markerLeftClicked
        Dim photo As PhotoInfo = getPhotoInfoForGUID(guid)
        If photo IsNot Nothing Then
            ' currentPhoto is assigned before selectMarker because that call reads the GUID from
            ' mapData.currentPhoto. The info panel and the explorer list are then updated to
            ' match.
            mapData.setSelected(photo, False)
            mapData.currentPhoto = photo
            OSM.selectMarker(mapData.currentPhoto.guid)
            sendPhotoInfoToGUI()
            selectInPhotoExplorer(photo)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing for Nothing, so a double-click on an unknown GUID is ignored.
    ''' </summary>
    Private Sub showPhotoInfoForm(photoToShow As PhotoInfo)
        If photoToShow IsNot Nothing Then
            Using inf As New frmMarkerInfo(photoToShow)
                inf.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub OSM_markerDoubleClicked(guid As String, e As MouseEventArgs) Handles OSM.markerDoubleClicked
        Dim photo As PhotoInfo = getPhotoInfoForGUID(guid)
        showPhotoInfoForm(photo)
    End Sub

    Private Sub OSM_mapRightClicked(e As MouseEventArgs, location As coordinate) Handles OSM.mapRightClicked
        ' Stores the clicked coordinate in the menu's Tag for the map-menu handlers to read.
        conMapOptions.Tag = location
        conMapOptions.Show(GMapControl1, e.Location)
    End Sub

    Private Sub OSM_mapDoubleClicked(location As coordinate, e As MouseEventArgs) Handles OSM.mapDoubleClicked
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If polygonDrawingModeIsEnabled() Then
                addPolygonLine(location)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A single click adds a point only while Alt or Ctrl is held. If polygon drawing and track
    ''' selection are both active, one click adds to both.
    ''' </summary>
    Private Sub OSM_mapLeftClicked(e As MouseEventArgs, location As coordinate) Handles OSM.mapLeftClicked
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If My.Computer.Keyboard().AltKeyDown OrElse My.Computer.Keyboard().CtrlKeyDown Then
                If polygonDrawingModeIsEnabled() Then
                    addPolygonLine(location)
                End If
                If trackWindowIsActive() AndAlso TrackSelectionMode Then
                    addTrackPoint(location)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing for anything that is not a coordinate, including an empty Tag.
    ''' </summary>
    Function getCoordinateFromObject(obj As Object) As coordinate
        If TypeOf (obj) Is coordinate Then
            Return CType(obj, coordinate)
        Else : Return Nothing
        End If
    End Function

    Private Sub mnuOpenPhotoDatabase_Click(sender As Object, e As EventArgs) Handles mnuOpenPhotoDatabase.Click
        If isDatabaseEnabled() Then
            Dim coordinates As coordinate = getCoordinateFromObject(conMapOptions.Tag)
            showDatabaseWindow(coordinates.latitude, coordinates.longitude, False)
        End If
    End Sub

    ''' <summary>
    ''' Fills a temporary PhotoInfo with the coordinates so that PhotoInfo's clipboard formatting
    ''' can be reused. Nothing is ignored.
    ''' </summary>
    Sub copyCoordinatesToClipboard(coordinates As coordinate)
        If coordinates IsNot Nothing Then
            Dim dummyPhoto As New PhotoInfo
            With dummyPhoto
                .latitude = coordinates.latitude
                .longitude = coordinates.longitude
            End With
            PhotoInfo.copyCoordinatesToClipboard(dummyPhoto)
        End If
    End Sub

    Private Sub mnuExitContextMenu_Click(sender As Object, e As EventArgs) Handles mnuExitContextMenu.Click
        conMapOptions.Hide()
    End Sub

    Private Sub mnuCopyCoordinatesFromMap_Click(sender As Object, e As EventArgs) Handles mnuCopyCoordinatesFromMap.Click
        Dim coordinates As coordinate = getCoordinateFromObject(conMapOptions.Tag)
        copyCoordinatesToClipboard(coordinates)
    End Sub

    ''' <summary>
    ''' A drag only starts after mouseClicked is set and the pointer has moved more than sqrt(1000),
    ''' about 31.6 pixels, from dragPoint. For example, a move of 30 and 10 gives 900+100=1000,
    ''' which is not enough. Each qualifying move shifts the box by the delta and resets dragging,
    ''' so the threshold has to be passed again.
    ''' </summary>
    Private Sub imgPreview_MouseMove(sender As Object, e As MouseEventArgs) Handles boxPreview.MouseMove
        boxPreview.Cursor = Cursors.NoMove2D
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim deltaX As Integer = e.X - dragPoint.X
            Dim deltaY As Integer = e.Y - dragPoint.Y
            If Not dragging And
                    mouseClicked And
                    (deltaX * deltaX + deltaY * deltaY) > 1000 Then
                dragging = True
            End If

            If dragging Then
                boxPreview.Location = New Point(boxPreview.Location.X + deltaX, boxPreview.Location.Y + deltaY)
                dragging = False
            End If
        End If
    End Sub

    Private Sub zoomMapToAllCoordinates(coordinates As List(Of coordinate))
        OSM.ZoomToCoordinates(coordinates)
    End Sub

    Private Sub mnuDeleteTracks_Click(sender As Object, e As EventArgs) Handles mnuDeleteTracks.Click
        OSM.deleteTrackData()
    End Sub

    ''' <summary>
    ''' Like runNavigateToCoordinates, the dialog drives the map through events while it is open.
    ''' Afterwards the flag and the search box are cleared.
    ''' </summary>
    Private Sub navigateToPlaces(Optional defaultSearch As String = "")
        Using searcher = New frmFindCity
            searcher.defaultSearch = defaultSearch
            AddHandler searcher.navigateToCoordinates, AddressOf navigateToCoordinates
            AddHandler searcher.zoomMapToAllCoordinates, AddressOf zoomMapToAllCoordinates
            searcher.ShowDialog()
            OSM.showFlagAtLocation(Nothing)
            inpFindCity.Text = ""
        End Using
    End Sub

    ''' <summary>
    ''' The box is kept inside its boundaries before its position is saved, so the stored location
    ''' is the corrected one.
    ''' </summary>
    Private Sub boxPreview_MouseUp(sender As Object, e As MouseEventArgs) Handles boxPreview.MouseUp
        validateBoxBoundaries(boxPreview)
        dragging = False
        mouseClicked = False
        My.Settings.preview_locationX = boxPreview.Left
        My.Settings.preview_locationY = boxPreview.Top
        My.Settings.Save()
        previewboxWasDragged = False
    End Sub

    ''' <summary>
    ''' Values 1, 2 and 3 match the numbers set in mnuGoogleAsMap_Click. Any other value leaves all
    ''' three items unchecked.
    ''' </summary>
    Private Sub setCheckedGoogleMaps()
        mnuGoogleAsMap.Checked = My.Settings.selectedMapType = 1
        mnuGoogleAsSatellite.Checked = My.Settings.selectedMapType = 2
        mnuGoogleAsHybrid.Checked = My.Settings.selectedMapType = 3
    End Sub

    Private Sub mnuGoogleAsMap_Click(sender As Object, e As EventArgs) Handles mnuGoogleAsMap.Click, mnuGoogleAsSatellite.Click, mnuGoogleAsHybrid.Click
        Dim sourceItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        ' Checks only the clicked item, like radio buttons. The TypeOf test skips separators and
        ' other non-menu items in the drop-down.
        For Each item As ToolStripItem In mnuGoogle.DropDownItems
            If TypeOf item Is ToolStripMenuItem Then
                CType(item, ToolStripMenuItem).Checked = ReferenceEquals(sourceItem, item)
            End If
        Next
        ' The choice is made by control name, so renaming one of these menu items would stop its
        ' branch from running.
        Select Case sourceItem.Name
            Case "mnuGoogleAsMap"
                My.Settings.selectedMapType = 1
                OSM.setGoogleMapType(MapControl.GoogleMapType.MAP)
            Case "mnuGoogleAsSatellite"
                OSM.setGoogleMapType(MapControl.GoogleMapType.SATELLITE)
                My.Settings.selectedMapType = 2
            Case "mnuGoogleAsHybrid"
                OSM.setGoogleMapType(MapControl.GoogleMapType.HYBRID)
                My.Settings.selectedMapType = 3
        End Select
        My.Settings.Save()
    End Sub


End Class
