' Links a Windows Forms WebBrowser that hosts a map page with the rest of the program, in both
' directions. Outgoing calls go through public wrapper methods, and most of them pass through
' invokeWebScript, which names a script function in the loaded page, passes the arguments and
' returns whatever the script returns. Incoming calls arrive when page script invokes the public
' PGE_ methods, and nearly each one raises a matching .NET event for listeners. The browser
' property is the only shared state, and it must be set with a document loaded before an outgoing
' call has any effect. Results are converted implicitly to each wrapper's declared type, so a
' skipped call's Nothing becomes False, 0 or a null string.
Imports System.Windows.Forms

''' <summary>
''' COM visibility lets script in a hosted WebBrowser page reach the public PGE_ methods when an
''' instance of this class serves as that browser's ObjectForScripting.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> _
Public Class GoogleInterface
#Region "Properties"
    ''' <summary>
    ''' Supplied from outside and never created here. Every outgoing call reads it, and a Nothing
    ''' value or a missing Document makes invokeWebScript skip the call.
    ''' </summary>
    Public Property browser As WebBrowser

#End Region

#Region "JS-Bound Methods"

    Public Sub showHorizon(ByVal guid As String, ByVal radius As Double)
        invokeWebScript("showHorizon", guid, radius)
    End Sub

    Public Sub hideHorizon()
        invokeWebScript("hideHorizon")
    End Sub

    Public Sub moveMarker(ByVal guid As String)
        invokeWebScript("moveMarker", guid)
    End Sub

    Public Sub hideCameraTools()
        invokeWebScript("hideCameraTools")
    End Sub

    ''' <summary>
    ''' Has no declared return type, so it hands back the raw script result as Object, or Nothing
    ''' when the call is skipped.
    ''' </summary>
    Public Function isFovActive()
        Return invokeWebScript("isFovActive")
    End Function

    ''' <summary>
    ''' Calls the document directly without the null guard in invokeWebScript, so browser and its
    ''' Document must already exist or this throws.
    ''' </summary>
    Public Sub showBrowserVersion()
        MsgBox(browser.Document.InvokeScript("showVersion"))
    End Sub

    Public Sub showSimulationFov(ByVal angle As Double)
        Debug.print("showSimuledFov : " & angle)
        invokeWebScript("showSimulationFov", angle)
    End Sub

    ''' <summary>
    ''' One flag selects between two separate script functions: True places the item and False
    ''' clears it. putSubject below follows the same pattern.
    ''' </summary>
    Public Sub putCamera(ByVal enabled As Boolean)
        If enabled Then
            invokeWebScript("putCamera")
        Else
            invokeWebScript("clearCamera")
        End If
    End Sub

    Public Sub putSubject(ByVal enabled As Boolean)
        If enabled Then
            invokeWebScript("putSubject")
        Else
            invokeWebScript("clearSubject")
        End If
    End Sub

    ''' <summary>
    ''' Bypasses invokeWebScript and wraps the string in a one-element array, so the page receives
    ''' it as a single argument. The browser and document must already be present.
    ''' </summary>
    Public Sub showTrackData(ByVal mapParams As String)
        Dim params() As Object = {mapParams}

        browser.Document.InvokeScript("pushTrack", params)
    End Sub

    ''' <summary>
    ''' Central dispatcher for the outgoing calls. It logs the script name and runs the call only
    ''' when params, browser and browser.Document all exist. Otherwise it logs the reason and
    ''' returns Nothing.
    ''' </summary>
    Private Function invokeWebScript(ByVal scriptName As String, ByVal ParamArray params() As Object)
        Debug.print("Calling GoogleMaps -->" & scriptName & "()")
        If Not params Is Nothing AndAlso Not browser Is Nothing AndAlso Not browser.Document Is Nothing Then
            ' When a ParamArray is omitted, params is an empty array with an upper bound of -1, so
            ' the script is invoked with no arguments.
            If UBound(params) = -1 Then
                Return browser.Document.InvokeScript(scriptName)
            Else
                ' Each array element becomes one positional script argument. For example,
                ' showFOV("a", 90, 45) sends three arguments in that order.
                Return browser.Document.InvokeScript(scriptName, params)
            End If
        Else
            ' Only the first missing piece is reported, because the ElseIf means a Nothing browser
            ' hides any check of its Document.
            If browser Is Nothing Then
                Debug.print("Call aborted: browser is NULL")
            ElseIf browser.Document Is Nothing Then
                Debug.print("Call aborted: browser.Document is NULL")
            End If

            ' params can be Nothing only when a caller passes Nothing explicitly, because an
            ' omitted ParamArray arrives as an empty array.
            If params Is Nothing Then Debug.print("Call aborted: params is NULL")
        End If
        Return Nothing
    End Function

    Public Sub locateAddress(ByVal address As String)
        invokeWebScript("navigateTo", address)
    End Sub

    ''' <summary>
    ''' The Object result is narrowed to Boolean implicitly, so a skipped call (Nothing) reports
    ''' False.
    ''' </summary>
    Public Function isReady() As Boolean
        Return invokeWebScript("isReady")
    End Function

    ''' <summary>
    ''' Turns Nothing into the empty string and converts any other value by string concatenation, so
    ''' loadDynamicMap never passes a null argument to the script.
    ''' </summary>
    Private Function nn(ByVal text) As String
        If text Is Nothing Then Return ""
        Return "" & text
    End Function

    ''' <summary>
    ''' Sends 1 or 0 as a number to "enableAutoFOV". setAutoFOV further down sends a Boolean to the
    ''' separately named "SetAutoFOV".
    ''' </summary>
    Public Sub enableAutoFOV(ByVal enable As Boolean)
        If enable Then
            invokeWebScript("enableAutoFOV", 1)
        Else
            invokeWebScript("enableAutoFOV", 0)
        End If
    End Sub

    Public Sub showSunBeam(ByVal GUID As String, ByVal azimuth As Double)
        invokeWebScript("showSunDirection", GUID, azimuth)
    End Sub

    Public Sub hideSunBeam()
        invokeWebScript("hideSunDirection")
    End Sub

    Public Sub updateAllFov(ByVal fovStream As String)
        invokeWebScript("updateAllFov", fovStream)
    End Sub

    Public Sub updateDirection(ByVal GUID As String, ByVal direction As Double)
        invokeWebScript("updateDirection", GUID, direction)
    End Sub

    ''' <summary>
    ''' Arguments go in the fixed order GUID, latitude, longitude, direction to the script function
    ''' "up".
    ''' </summary>
    Public Sub updatePhotoData(ByVal GUID As String, ByVal latitude As Double, ByVal longitude As Double, ByVal direction As Double)
        invokeWebScript("up", GUID, latitude, longitude, direction)
    End Sub

    Public Sub hideFOV()
        invokeWebScript("hideFOV")
    End Sub

    Public Sub showFOV(ByVal GUID As String, ByVal direction As Double, ByVal FOV As Double)
        invokeWebScript("showFOV", GUID, direction, FOV)
    End Sub

    Public Sub setAddingMode(ByVal mode As Integer)
        invokeWebScript("setAddingMode", mode)
    End Sub


    ''' <summary>
    ''' A skipped call returns Nothing, which stays a null String instead of an empty one.
    ''' </summary>
    Public Function showCount() As String
        Return invokeWebScript("showCount")
    End Function

    Public Sub enableQuickLoader()
        invokeWebScript("enlo")
    End Sub

    Public Sub disableQuickLoader()
        invokeWebScript("disableQuickLoader")
    End Sub

    ''' <summary>
    ''' Coordinates and radius are passed as Decimal values in the order latitude, longitude,
    ''' radius.
    ''' </summary>
    Public Sub pushCircle(ByVal latitude As Decimal, ByVal longitude As Decimal, ByVal radius As Decimal)
        invokeWebScript("pushCircle", latitude, longitude, radius)
    End Sub

    Public Sub pushRectangle(ByVal NE_latitude As Decimal, ByVal NE_longitude As Decimal, ByVal SW_latitude As Decimal, ByVal SW_longitude As Decimal)
        invokeWebScript("pushRectangle", NE_latitude, NE_longitude, SW_latitude, SW_longitude)
    End Sub

    Public Sub setAutoFOV(ByVal enable As Boolean)
        invokeWebScript("SetAutoFOV", enable)
    End Sub

    ''' <summary>
    ''' Collects the photo's data and settings into the positional arguments that the private
    ''' overload sends to "loadDynamicMap". photo must not be Nothing.
    ''' </summary>
    Public Overloads Sub loadDynamicMap(ByVal photo As PhotoInfo, Optional ByVal allowDialogWindows As Boolean = False)
        Dim direction As Double
        Dim useAutoFov As Integer

        ' -1 is the value sent when the photo has no direction.
        If photo.hasDirection Then
            direction = photo.getDirection
        Else
            direction = -1
        End If

        ' The user setting becomes the integer flag 1 or 0 rather than a Boolean.
        If My.Settings.FOV_auto_show Then
            useAutoFov = 1
        Else
            useAutoFov = 0
        End If

        ' Argument order must match the script's parameters: latitude, longitude, guid, file name
        ' without folder, direction, street view flag, FOV, auto FOV flag.
        loadDynamicMap(nn(photo.internalLatitude), nn(photo.internalLongitude), nn(photo.guid), nn(IO.Path.GetFileName(photo.FileName)), direction, boolToString(My.Settings.useStreetViewMode), photo.FOV, useAutoFov)
    End Sub

    ''' <summary>
    ''' Returns the script result as Object. The public overload discards it.
    ''' </summary>
    Private Overloads Function loadDynamicMap(ByVal lat As String, ByVal lng As String, ByVal guid As String, ByVal filename As String, ByVal direction As Double, ByVal useStreetView As String, ByVal FOV As Double, ByVal autoFOV As Integer)
        Return invokeWebScript("loadDynamicMap", lat, lng, guid, filename, direction, useStreetView, FOV, autoFOV)
    End Function

    Public Function getIDstring(ByVal enable As Boolean) As String
        Return invokeWebScript("getIDstring", enable)
    End Function

    ''' <summary>
    ''' Returns True only when the script answers with a non-null value that CBool converts to True.
    ''' A skipped call gives False.
    ''' </summary>
    Public Function selectMarker(ByVal guid As String) As Boolean
        Dim ans As Object = invokeWebScript("selectMarker", guid)

        If Not ans Is Nothing AndAlso CBool(ans) Then Return True
        Return False
    End Function

    Public Function isMapShown() As Boolean
        Return invokeWebScript("isMapShown")
    End Function

    Public Sub centerActiveMarker(ByVal guid As String)
        invokeWebScript("centerActiveMarker", guid)
    End Sub

    Public Sub removeSelection(ByVal zindex As Integer)
        invokeWebScript("removeSelection", zindex)
    End Sub

    Public Sub enableSelectionTool()
        invokeWebScript("enableSelectionTool")
    End Sub

    Public Sub disableSelectionTool()
        invokeWebScript("disableSelectionTool")
    End Sub

    Public Sub deleteAllSelections()
        invokeWebScript("deleteSelections")
    End Sub

    Public Sub clearAllPhotos()
        invokeWebScript("closeAllMarkers")
    End Sub

    ''' <summary>
    ''' The script result is converted to Integer implicitly, so a skipped call yields 0.
    ''' countUnselectedPhotos behaves the same way.
    ''' </summary>
    Public Function countSelectedPhotos() As Integer
        Return invokeWebScript("countSelectedPhotos")
    End Function

    Public Function countUnselectedPhotos() As Integer
        Return invokeWebScript("countUnselectedPhotos")
    End Function

    Public Sub selectLastAddedMarker()
        Debug.print("request function last()")
        invokeWebScript("laster")
    End Sub

    Public Sub showDistanceLine(ByVal guid1 As String, ByVal guid2 As String)
        invokeWebScript("showDistanceLine", guid1, guid2)
    End Sub

    Public Sub showDistanceLineToHome(ByVal lat As Decimal, ByVal lng As Decimal, ByVal guid2 As String)
        invokeWebScript("showDistanceLineToHome", lat, lng, guid2)
    End Sub

    Public Sub showMarkerCount()
        invokeWebScript("showMarkerCount")
    End Sub

    ''' <summary>
    ''' Returns the count only when the script result is already a boxed Integer. Any other type, or
    ''' Nothing, falls through to the function's default of 0.
    ''' </summary>
    Public Function getMarkerCount() As Integer
        Dim result As Object = invokeWebScript("countMarkers")
        If TypeOf (result) Is Integer Then
            Return CInt(result)
        End If
    End Function

    ''' <summary>
    ''' The same guid goes to both the start and the stop script functions, so the caller must name
    ''' the marker in both cases. enableMeasuring follows the same pattern.
    ''' </summary>
    Public Sub enableAngleMeasuring(ByVal guid As String, ByVal enabled As Boolean)
        If enabled Then
            invokeWebScript("startAngularMeasuring", guid)
        Else
            invokeWebScript("stopAngularMeasuring", guid)
        End If
    End Sub

    Public Sub enableMeasuring(ByVal guid As String, ByVal enabled As Boolean)
        Debug.print("sending enabling question " & enabled & " for guid " & guid)
        If enabled Then
            invokeWebScript("startMeasuring", guid)
        Else
            invokeWebScript("stopMeasuring", guid)
        End If
    End Sub

    Public Sub centerAndZoomActiveMarker(ByVal guid As String)
        invokeWebScript("centerAndZoomActiveMarker", guid)
    End Sub

    Public Sub deleteDistanceLine()
        invokeWebScript("deleteDistanceLine")
    End Sub

    Public Sub closePhoto(ByVal guid As String)
        invokeWebScript("closePhoto", guid)
    End Sub

    Public Sub centerMarkers()
        invokeWebScript("centerMarkers")
    End Sub

    Public Sub setZoom(ByVal latitude As Decimal, ByVal longitude As Decimal, ByVal zoom As Decimal)
        invokeWebScript("setZoom", latitude, longitude, zoom)
    End Sub

    Public Sub setZoomToArea(ByVal NE_lat As Decimal, ByVal NE_lng As Decimal, ByVal SW_lat As Decimal, ByVal SW_lng As Decimal)
        invokeWebScript("adjustZoom", NE_lat, NE_lng, SW_lat, SW_lng)
    End Sub

    ''' <summary>
    ''' Returns the script's string for "getPr" unchanged, or a null String when the call is
    ''' skipped.
    ''' </summary>
    Public Function getMapProperties() As String
        Return invokeWebScript("getPr")
    End Function

    Public Sub deleteAllMarkers()
        invokeWebScript("clearMarkers")
    End Sub

    Public Function readShapes() As String
        Return invokeWebScript("readShapes")
    End Function

    ''' <summary>
    ''' The prepared array is passed as the ParamArray itself, so the script receives two arguments:
    ''' activeID then activeMarkerID.
    ''' </summary>
    Public Sub clearReference(ByVal activeID As String, ByVal activeMarkerID As String)
        Dim params() As Object = {activeID, activeMarkerID}

        invokeWebScript("clearReference", params)
    End Sub

    ''' <summary>
    ''' Sends only the photo's guid, so photo must not be Nothing.
    ''' </summary>
    Public Sub setReference(ByVal photo As PhotoInfo)
        invokeWebScript("selectReference", photo.guid)
    End Sub

    ''' <summary>
    ''' Calls the same "clearReference" script as clearReference above, but with no arguments.
    ''' </summary>
    Public Sub clearReferences()
        invokeWebScript("clearReference")
    End Sub

    Public Sub showAllShapes()
        invokeWebScript("showAllShapes")
    End Sub

    Public Sub changeReference(ByVal id_change As String)
        invokeWebScript("changeReference", id_change)
    End Sub

    Public Sub convertShape(ByVal zindex As Integer)
        invokeWebScript("convertShape", zindex)
    End Sub

#End Region

#Region "JS-Callbacks"
    ''' <summary>
    ''' Events raised for listeners when page script calls the matching PGE_ method. The parameters
    ''' are passed through unchanged.
    ''' </summary>
    Public Event googleMaps_markerClicked(ByVal guid As String)
    Public Event googleMaps_markerClickedRight(ByVal guid As String)
    Public Event googleMaps_mapChanged(ByVal mapType As String)
    Public Event googleMaps_markerAdded(ByVal guid As String)
    Public Event googleMaps_mapOK(ByVal OK As Boolean)
    Public Event googleMaps_deletePressed()
    Public Event googleMaps_rightClicked()
    Public Event googleMaps_receivedMessage(ByVal msg As String)
    Public Event googleMaps_selectionRightClicked(ByVal zIndex As Integer)
    Public Event googleMaps_apiLoaded()
    Public Event googleMaps_shapeReceived(ByVal count As Integer)
    Public Event googleMaps_selectionChanged()
    Public Event googleMaps_errorTriggered()


    ''' <summary>
    ''' Each feedback event carries exactly the values its PGE_ method received, in the same order.
    ''' </summary>
    Public Event googleMaps_polygonFeedback(ByVal angle As Double, ByVal distance As Double, ByVal FOV As Double)
    Public Event googleMaps_FovRightClicked(ByVal guid As String)

    Public Event googleMaps_distanceFeedback(ByVal distancePointA As Double, ByVal DistancePointB As Double, ByVal DistanceAB As Double, ByVal bearing1 As Double, ByVal bearing2 As Double)
    Public Event googleMaps_angularFeedback(ByVal direction As Double, ByVal FOV As Double, ByVal heading1 As Double, ByVal heading2 As Double, ByVal currentDistance As Double)
    Public Event googleMaps_markerMoved(ByVal guid As String, ByVal latitude As Double, ByVal longitude As Double)
    Public Event googleMaps_cameraPlaced(ByVal latitude As Double, ByVal longitude As Double)
    Public Event googleMaps_subjectPlaced(ByVal cameraLatitude As Double, ByVal cameraLongitude As Double, ByVal subjectLatitude As Double, ByVal subjectLongitude As Double, ByVal bearing As Double, ByVal distance As Double)

    Public Event googleMaps_subjectFeedback(ByVal cameraLatitude As Double, ByVal cameraLongitude As Double, ByVal subjectLatitude As Double, ByVal subjectLongitude As Double, ByVal bearing As Double, ByVal distance As Double)
    Public Event googlemaps_messageFeedback(ByVal message As String)

    ''' <summary>
    ''' Entry points called from page script. Each one only forwards its arguments to an event, so
    ''' any handling happens in the event subscribers.
    ''' </summary>
    Public Sub PGE_hasError()
        RaiseEvent googleMaps_errorTriggered()
    End Sub

    Public Sub PGE_ApiLoaded()
        RaiseEvent googleMaps_apiLoaded()
    End Sub

    Public Sub PGE_newShapeAdded(ByVal count As Integer)
        RaiseEvent googleMaps_shapeReceived(count)
    End Sub

    ''' <summary>
    ''' The only callback that raises no event: the message is just written to debug output.
    ''' </summary>
    Public Sub PGE_Debug(ByVal msg As String)
        Debug.print("debug info received: " & msg)
    End Sub

    ''' <summary>
    ''' The incoming string is raised as the guid of the clicked marker.
    ''' </summary>
    Public Sub PGE_SelectMarker(ByVal obj As String)
        RaiseEvent googleMaps_markerClicked(obj)
    End Sub

    Public Sub PGE_RightClickedMarker(ByVal guid As String)
        RaiseEvent googleMaps_markerClickedRight(guid)
    End Sub

    Public Sub PGE_MaptypeChanged(ByVal mapType As String)
        RaiseEvent googleMaps_mapChanged(mapType)
    End Sub

    Public Sub PGE_MarkerAdded(ByVal guid As String)
        RaiseEvent googleMaps_markerAdded(guid)
    End Sub

    Public Sub PGE_notifyDeletePressed()
        RaiseEvent googleMaps_deletePressed()
    End Sub

    Public Sub PGE_notifyRightClick()
        RaiseEvent googleMaps_rightClicked()
    End Sub

    Public Sub PGE_notifyRightClickSelection(ByVal zIndex As Integer)
        RaiseEvent googleMaps_selectionRightClicked(zIndex)
    End Sub

    Public Sub PGE_notifyMessage(ByVal msg As String)
        RaiseEvent googleMaps_receivedMessage(msg)
    End Sub

    Public Sub PGE_selectionChanged()
        RaiseEvent googleMaps_selectionChanged()
    End Sub

    Public Sub PGE_polygonFeedback(ByVal angle As Double, ByVal distance As Double, ByVal FOV As Double)
        RaiseEvent googleMaps_polygonFeedback(angle, distance, FOV)
    End Sub

    Public Sub PGE_distanceFeedback(ByVal distancePointA As Double, ByVal DistancePointB As Double, ByVal DistanceAB As Double, ByVal bearing1 As Double, ByVal bearing2 As Double)
        RaiseEvent googleMaps_distanceFeedback(distancePointA, DistancePointB, DistanceAB, bearing1, bearing2)
    End Sub

    ''' <summary>
    ''' Prints the distance value before raising the event. The argument order is kept as received.
    ''' </summary>
    Public Sub PGE_angularFeedback(ByVal direction As Double, ByVal FOV As Double, ByVal heading1 As Double, ByVal heading2 As Double, ByVal currentDistance As Double)
        Debug.print("received from maps: " & currentDistance)
        RaiseEvent googleMaps_angularFeedback(direction, FOV, heading1, heading2, currentDistance)
    End Sub

    ''' <summary>
    ''' A context menu call on a polygon is reported to listeners as googleMaps_FovRightClicked with
    ''' the same guid.
    ''' </summary>
    Public Sub PGE_polygonContextMenu(ByVal guid As String)
        RaiseEvent googleMaps_FovRightClicked(guid)
    End Sub

    Public Sub PGE_MarkerMoved(ByVal guid As String, ByVal latitude As Double, ByVal longitude As Double)
        RaiseEvent googleMaps_markerMoved(guid, latitude, longitude)

    End Sub

    Public Sub PGE_cameraPlaced(ByVal latitude As Double, ByVal longitude As Double)
        RaiseEvent googleMaps_cameraPlaced(latitude, longitude)

    End Sub

    Public Sub PGE_subjectPlaced(ByVal cameraLatitude As Double, ByVal cameraLongitude As Double, ByVal subjectLatitude As Double, ByVal subjectLongitude As Double, ByVal bearing As Double, ByVal distance As Double)
        RaiseEvent googleMaps_subjectPlaced(cameraLatitude, cameraLongitude, subjectLatitude, subjectLongitude, bearing, distance)
    End Sub

    Public Sub PGE_subjectFeedback(ByVal cameraLatitude As Double, ByVal cameraLongitude As Double, ByVal subjectLatitude As Double, ByVal subjectLongitude As Double, ByVal bearing As Double, ByVal distance As Double)
        RaiseEvent googleMaps_subjectFeedback(cameraLatitude, cameraLongitude, subjectLatitude, subjectLongitude, bearing, distance)
    End Sub

    ''' <summary>
    ''' Raises the event whose name starts with a lowercase "googlemaps", so handlers must refer to
    ''' that exact name.
    ''' </summary>
    Public Sub PGE_messageFeedback(ByVal message As String)
        RaiseEvent googlemaps_messageFeedback(message)
    End Sub

#End Region

End Class
