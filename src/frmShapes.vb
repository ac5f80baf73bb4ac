' A dialog where the user draws circles and rectangles on a map page hosted in the `browser`
' control, which talks to the form through a `GoogleInterface` object. After the page reports that
' its API has loaded, shapes passed in through `incomingShapes` are drawn and the view is set.
' Whenever the page reports shapes or a change in selection, `processShapes` reads them back as
' text, rebuilds `definedShapes` and counts the photos in `mapData` that fall inside any shape.
' Selection changes are batched by the `delayedUpdater` timer. On OK, the current map centre and
' zoom are written into the default properties for the caller.
Imports System.Collections.ObjectModel

Public Class frmShapes

    ''' <summary>
    ''' Must be set before the form loads; its corners bound the page URL and the fallback zoom when
    ''' no shapes are drawn.
    ''' </summary>
    Public Property defaultArea As Area

    Private WithEvents GoogleMaps As GoogleInterface

    ''' <summary>
    ''' Must be set before the form loads, because `Load` reads its count.
    ''' </summary>
    Public Property mapData As Photo_Collection

    ''' <summary>
    ''' Cleared and refilled on every `processShapes` call, which reads the page's shapes.
    ''' </summary>
    Public Property definedShapes As Collection = New Collection
    ''' <summary>
    ''' Together with `defaultLongitude` and `defaultZoom`, a saved map view; a zoom of -1 means no
    ''' saved view.
    ''' </summary>
    Public Property defaultLatitude As Decimal
    Public Property defaultLongitude As Decimal
    Public Property defaultZoom As Decimal
    ''' <summary>
    ''' Only `Circle` and `RectangleLocation` items are drawn; if this is Nothing, the API-loaded
    ''' handler neither zooms nor processes shapes.
    ''' </summary>
    Public Property incomingShapes As Collection = New Collection

    ''' <summary>
    ''' Returns the live collection rather than a copy, so a caller holding it sees later rebuilds.
    ''' </summary>
    Public ReadOnly Property shapes As Collection
        Get
            Return definedShapes
        End Get
    End Property


    Private Sub frmShapes_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The scripting bridge is set before navigation so the page's script can reach it through
        ' `window.external` from the start.
        GoogleMaps = New GoogleInterface
        browser.ObjectForScripting = GoogleMaps
        GoogleMaps.browser = browser

        lblStrip.Text = String.Format("{0} selections on the map", 0)
        lblSelectedPhotos.Text = String.Format("Selected photos: {0}", 0)
        ' Nothing is selected yet, so every photo counts as unselected.
        lblUnselectedPhotos.Text = String.Format("Unselected photos: {0}", mapData.count - 0)

        ' The page reads its coordinates with a dot as the decimal mark, whatever the culture.
        loadWebPage(String.Format("http://maps.example/interface/shapes20150824.htm?ne_lat={0}&ne_lng={1}&sw_lat={2}&sw_lng={3}", defaultArea.getNE.getLatitudeS, defaultArea.getNE.getLongitudeS, defaultArea.getSW.getLatitudeS, defaultArea.getSW.getLongitudeS))

    End Sub

    Private Sub loadWebPage(url As String)
        Debug.print("Loading page " & url, Nothing)
        Cursor.Current = Cursors.WaitCursor
        browser.Navigate(url)
    End Sub

    ''' <summary>
    ''' Example: two circles and one rectangle give a count of 3, and the saved view is applied if
    ''' `defaultZoom` is above -1; with no shapes, the map fits `defaultArea`.
    ''' </summary>
    Private Sub GoogleMaps_googleMaps_apiLoaded() Handles GoogleMaps.googleMaps_apiLoaded
        Dim shapeCount As Integer = 0
        If incomingShapes IsNot Nothing Then
            'code for drawing pre-defined shapes
            For Each item In incomingShapes
                If TypeOf item Is Circle Then
                    shapeCount += 1
                    Dim c As Circle = item
                    GoogleMaps.pushCircle(c.center.latitude, c.center.longitude, c.radius)

                End If
                If TypeOf item Is RectangleLocation Then
                    shapeCount += 1
                    Dim r As RectangleLocation = item
                    GoogleMaps.pushRectangle(r.NE.latitude, r.NE.longitude, r.SW.latitude, r.SW.longitude)
                End If
            Next
            ' When shapes exist but no view was saved, the view is left as the page set it from
            ' the URL bounds.
            If shapeCount > 0 Then
                If defaultZoom > -1 Then
                    GoogleMaps.setZoom(defaultLatitude, defaultLongitude, defaultZoom)
                End If
            Else
                GoogleMaps.setZoomToArea(defaultArea.getNE.latitude, defaultArea.getNE.longitude, defaultArea.getSW.latitude, defaultArea.getSW.longitude)
            End If
            lblStrip.Text = String.Format("{0} selections on the map", shapeCount)
            processShapes()
        End If

    End Sub

    Private Sub GoogleMaps_googleMaps_receivedMessage(msg As String) Handles GoogleMaps.googleMaps_receivedMessage
        MsgBox(msg, MsgBoxStyle.Information, "Shape Editor")
    End Sub

    ''' <summary>
    ''' Switching the timer off and on again restarts its interval, so a burst of changes leads to a
    ''' single update when it ticks.
    ''' </summary>
    Private Sub GoogleMaps_googleMaps_selectionChanged() Handles GoogleMaps.googleMaps_selectionChanged
        delayedUpdater.Enabled = False
        delayedUpdater.Enabled = True
        Debug.print("received selection change. Restarting timer ...", Nothing)
    End Sub

    ''' <summary>
    ''' Z-index of the shape last right-clicked, or -1 when none; the context menu handlers act only
    ''' on a recorded shape.
    ''' </summary>
    Private currentSelectedShape As Integer = -1

    Private Sub GoogleMaps_googleMaps_selectionRightClicked(zIndex As Integer) Handles GoogleMaps.googleMaps_selectionRightClicked
        currentSelectedShape = zIndex
        mnuRightClick.Show(browser, browser.PointToClient(Cursor.Position))
    End Sub

    ''' <summary>
    ''' The label shows the page's own count, which can exceed `definedShapes` if some records fail
    ''' to decode.
    ''' </summary>
    Private Sub GoogleMaps_googleMaps_shapeReceived(count As Integer) Handles GoogleMaps.googleMaps_shapeReceived
        lblStrip.Text = String.Format("{0} selections on the map", count)
        processShapes()
    End Sub

    ''' <summary>
    ''' The page returns records separated by "|" with fields separated by ";" and a type tag first,
    ''' for example "CIRCLE;52.1;4.3;500|RECTANGLE;52.2;4.5;52.0;4.1". Unknown tags and malformed
    ''' records are skipped. When `readShapes` returns Nothing, the old shapes are kept but the
    ''' counts are still recomputed.
    ''' </summary>
    Private Sub processShapes()
        Dim shapes As String = GoogleMaps.readShapes
        If shapes IsNot Nothing Then
            'drop old shapes
            definedShapes.Clear()
            Dim allshapes() As String = shapes.Split("|")
            Dim shape As String
            Dim params() As String
            Dim key As Object = Nothing
            For Each shape In allshapes
                params = shape.Split(";")
                ' `Split` always yields at least one element, so each record reaches the Select
                ' and sets `key` afresh.
                If params.Count > 0 Then
                    Select Case params(0)
                        Case "CIRCLE"
                            key = decodeCircle(params)
                        Case "RECTANGLE"
                            key = decodeRectangle(params)
                        Case Else
                            key = Nothing
                    End Select
                End If
                If key IsNot Nothing Then
                    definedShapes.Add(key)
                End If
            Next
        End If
        showSummary(definedShapes)
    End Sub



    Private Sub showSummary(col As Collection)
        findMatches(col)
    End Sub

    ''' <summary>
    ''' A photo counts once even when it lies in several shapes. Photos without valid coordinates
    ''' are never selected but still count as unselected: with 10 photos, 2 of them lacking
    ''' coordinates and 3 inside shapes, the labels show 3 selected and 7 unselected.
    ''' </summary>
    Private Sub findMatches(col As Collection)
        Dim selected As Integer = 0
        For Each item In mapData.getPhotos
            If item.hasValidCoordinates Then
                Dim match As Boolean = False
                Dim testLocation = New coordinate(item.latitude, item.longitude)
                For Each shape In col
                    If TypeOf shape Is Circle Then
                        Dim c As Circle = shape
                        ' The radius is divided by 1000 before comparing with `distanceTo`; for
                        ' example, a radius of 500 is compared against 0.5. A point exactly on the
                        ' edge is not a match.
                        If c.center.distanceTo(testLocation) < c.radius / 1000 Then
                            match = True
                        End If
                    End If
                    If TypeOf shape Is RectangleLocation Then
                        Dim r As RectangleLocation = shape
                        ' The comparisons are strict, so boundary points are excluded, and a
                        ' rectangle whose NE longitude is below its SW longitude matches no photo.
                        If r.NE.latitude > testLocation.latitude And r.NE.longitude > testLocation.longitude And r.SW.latitude < testLocation.latitude And r.SW.longitude < testLocation.longitude Then
                            match = True
                        End If
                    End If
                Next
                If match Then
                    selected += 1
                End If

            End If
        Next
        lblSelectedPhotos.Text = String.Format("Selected photos: {0}", selected)
        lblUnselectedPhotos.Text = String.Format("Unselected photos: {0}", mapData.count - selected)
    End Sub



    ''' <summary>
    ''' Expects exactly four fields, the tag, latitude, longitude and radius; "CIRCLE;52.1;4.3;500"
    ''' gives centre (52.1, 4.3) and radius 500.
    ''' </summary>
    Private Function decodeCircle(shapeLine() As String) As Circle
        Dim result As Circle = Nothing
        Dim centerLatitude, centerLongitude, radius As Decimal
        ' AndAlso checks the field count before any index is read. The page writes its numbers
        ' with a dot, so they are read in the invariant culture. Any mismatch returns Nothing.
        If shapeLine.Count > 0 AndAlso (shapeLine(0) = "CIRCLE" And
            shapeLine.Count = 4) AndAlso
            (Decimal.TryParse(shapeLine(1), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, centerLatitude) And
            Decimal.TryParse(shapeLine(2), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, centerLongitude) And
            Decimal.TryParse(shapeLine(3), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, radius)) Then
            Dim newShape As New Circle
            newShape.center = New coordinate(centerLatitude, centerLongitude)
            newShape.radius = radius
            result = newShape
        End If
        Return result
    End Function

    ''' <summary>
    ''' Expects exactly five fields in the order tag, NE latitude, NE longitude, SW latitude, SW
    ''' longitude; any count mismatch or parse failure returns Nothing.
    ''' </summary>
    Private Function decodeRectangle(shapeLine() As String) As RectangleLocation
        Dim result As RectangleLocation = Nothing
        Dim neLatitude, neLongitude, swLatitude, swLongitude As Decimal
        If shapeLine.Count > 0 AndAlso (shapeLine(0) = "RECTANGLE" And
            shapeLine.Count = 5) AndAlso
            (Decimal.TryParse(shapeLine(1), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, neLatitude) And
            Decimal.TryParse(shapeLine(2), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, neLongitude) And
            Decimal.TryParse(shapeLine(3), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, swLatitude) And
            Decimal.TryParse(shapeLine(4), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, swLongitude)) Then
            Dim newShape As New RectangleLocation
            newShape.NE = New coordinate(neLatitude, neLongitude)
            newShape.SW = New coordinate(swLatitude, swLongitude)
            result = newShape
        End If
        Return result
    End Function

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' The view is captured before the dialog closes so the caller can reopen the map where the
    ''' user left it.
    ''' </summary>
    Private Sub cmdOk_Click(sender As System.Object, e As System.EventArgs) Handles cmdOk.Click
        Dim mapProperties As String = GoogleMaps.getMapProperties
        saveMapProperties(mapProperties)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Expects "latitude;longitude;zoom" from the page. Nothing sets the zoom to -1, so the next
    ''' load treats it as no saved view. Any other mismatch in field count or number format leaves
    ''' the previous defaults unchanged.
    ''' </summary>
    Private Sub saveMapProperties(mapProperties As String)
        If mapProperties Is Nothing Then
            defaultZoom = -1
            Debug.print("unable to save selected area", Nothing)
            Exit Sub
        End If
        Const numParams As Integer = 3
        Dim params() As String = mapProperties.Split(";")
        Dim value(numParams) As Decimal
        If params.Count = numParams AndAlso
            (Decimal.TryParse(params(0), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, value(0)) And
            Decimal.TryParse(params(1), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, value(1)) And
            Decimal.TryParse(params(2), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, value(2))) Then
            defaultLatitude = value(0)
            defaultLongitude = value(1)
            defaultZoom = value(2)
        End If
    End Sub

    ''' <summary>
    ''' Does the same as the `mnuDeleteAllSelections` handler; the page's later shape report updates
    ''' the counts.
    ''' </summary>
    Private Sub mnuClearAllSelections_Click(sender As System.Object, e As System.EventArgs) Handles mnuClearAllSelections.Click
        GoogleMaps.deleteAllSelections()
    End Sub

    ''' <summary>
    ''' The timer turns itself off first, so each burst of selection changes processes the shapes
    ''' only once.
    ''' </summary>
    Private Sub delayedUpdater_Tick(sender As System.Object, e As System.EventArgs) Handles delayedUpdater.Tick
        delayedUpdater.Enabled = False
        Debug.print("timer expired. Starting update ...", Nothing)
        processShapes()
    End Sub

    ''' <summary>
    ''' Does nothing unless a right-click has recorded a shape's z-index.
    ''' </summary>
    Private Sub mnuDeleteSelection_Click(sender As System.Object, e As System.EventArgs) Handles mnuDeleteSelection.Click
        If currentSelectedShape > -1 Then
            GoogleMaps.removeSelection(currentSelectedShape)
        End If
    End Sub

    ''' <summary>
    ''' Like delete, it uses the z-index recorded at the last right-click.
    ''' </summary>
    Private Sub mnuConvertType_Click(sender As System.Object, e As System.EventArgs) Handles mnuConvertType.Click
        If currentSelectedShape > -1 Then
            GoogleMaps.convertShape(currentSelectedShape)
        End If

    End Sub

    Private Sub mnuDeleteAllSelections_Click(sender As System.Object, e As System.EventArgs) Handles mnuDeleteAllSelections.Click
        GoogleMaps.deleteAllSelections()
    End Sub
End Class
