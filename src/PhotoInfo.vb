Imports System.IO
Imports System.Xml.Serialization

Public Class PhotoInfo

    Public Property FileName() As String
    Public Property guid() As String
    Public Property comment() As String
    Public Property address() As String

    Public Property height() As Integer
    Public Property width() As Integer

    ' Exif data regarding dimensions
    ' this is the 'real' image size that we want to display
    Public Property exifHeight() As Integer
    Public Property exifWidth() As Integer


    Public Property latitude() As Nullable(Of Double)
    Public Property longitude() As Nullable(Of Double)

    Public Property elevation() As Nullable(Of Double)
    Public Property direction() As Nullable(Of Double)


    ' if we do a calibration later, we should update longitude, latitude, elev, direction
    ' but keep the original values

    Dim _originalLatitude As Nullable(Of Double)
    ''' <summary>
    ''' XmlSerializer writes only public members, so if a PhotoInfo is deserialised these originals
    ''' are empty and any set coordinate counts as changed.
    ''' </summary>
    Dim _originalLongitude As Nullable(Of Double)
    Dim _originalElevation As Nullable(Of Double)
    Dim _originalDirection As Nullable(Of Double)


    ' Exif data regarding focal length. 
    ' comes in handy when determining a photo's viewing angle
    Public Property focalLength() As Double    'Exif:FocalLength
    Public Property focalLength35() As Double  'exif:FocalLengthIn35mmFilm

    ' to calculate the focal length, we need to know the size of a standard sensor
    ' when we calculate the horizontal/vertical FOV, we will use this later-on;
    Public Property cameraManufacturer() As String
    Public Property cameraModel() As String

    ' Apperture. Unlike focallength, this doesn't indicate FOV, but we can try storing this..
    Public Property aperture() As Double    '  FNumber/ApertureValue

    ' determines the amount of light necessary to produce a picture
    ' (how sensitive is the camera's sensor?)  I think this is fun to have.
    Public Property ISO() As Short          ' ISOSpeedRatings
    Public Property exposure() As String    ' Exif:ExposureTime
    Public Property exifDate() As DateTime

    Public Property horizontal_FOV() As Double
    Public Property vertical_FOV() As Double
    Public Property FOV() As Double


#Disable Warning IDE1006 ' Naming Styles
    Public Property invalidFovReason() As String = String.Empty
#Enable Warning IDE1006 ' Naming Styles

    Dim _fetchedVerticalFOV As Double = 0
    Dim _fetchedHorizontalFOV As Double = 0

    Public Property hasFOV() As Boolean
    Dim customFov As Double = -1

    Dim _temperature As Double = Double.MinValue
    Dim _temperatureSet As Boolean = False

    Dim mRenameCommand As RenameCommand

    Sub New()
        ' Forces "." as the decimal separator for coordinate text whatever the current culture.
        ' The formatting below relies on it.
        GPSdecSeparator.NumberDecimalSeparator = "."
    End Sub

    ''' <summary>
    ''' Excluded from XML serialisation, so a deserialised photo gets the default True.
    ''' </summary>
    <XmlIgnore>
    Public Property exifIsAvailable() As Boolean = True

    Sub setRenameObject(mCommand As RenameCommand)
        mRenameCommand = mCommand
    End Sub

    Function getRenameObject() As RenameCommand
        Return mRenameCommand
    End Function

    Shared Sub copyCoordinatesToClipboard(ByVal photo As PhotoInfo)
        If photo IsNot Nothing Then
            ' Latitude and longitude are joined by a space in the user's GPS format.
            ' Clipboard.SetText needs an STA thread.
            My.Computer.Clipboard.SetText($"{photo.getFormattedLatitude(My.Settings.GPS_Format)} {photo.getFormattedLongitude(My.Settings.GPS_Format)}")
        End If
    End Sub

    Function getCoordinates() As coordinate
        Return coordinate.fromPhotoInfo(Me)
    End Function

    Sub clearTemperature()
        _temperatureSet = False
    End Sub

    Sub setTemperature(ByVal temperature As Double)
        _temperature = temperature
        _temperatureSet = True
    End Sub

    Function getTemperature() As Double
        ' Keeps the last value after clearTemperature and is Double.MinValue if never set, so
        ' check hasTemperature first.
        Return _temperature
    End Function

    Function hasTemperature() As Boolean
        Return _temperatureSet
    End Function

    Function getLocation() As coordinate
        ' A missing location also returns 0,0, which cannot be told apart from a real 0,0, so
        ' check hasLocation first.
        If hasLocation Then
            Return New coordinate(latitude.GetValueOrDefault(), longitude.GetValueOrDefault())
        End If
        Return New coordinate(0, 0)
    End Function

    Function hasExifDirection() As Boolean
        Return _originalDirection.HasValue
    End Function

    Dim _camera As String

    Property camera() As String
        Get
            Return _camera
        End Get
        Set(ByVal value As String)
            _camera = value
        End Set
    End Property

    Sub restore()
        latitude = _originalLatitude
        longitude = _originalLongitude
        elevation = _originalElevation
        direction = _originalDirection
    End Sub

    Function usesSimulatedDirection() As Boolean
        If equalValues(_originalDirection, direction) Then
            ' True only while the direction is unedited, has no value of its own, and a
            ' non-negative defaultDirection is configured.
            Return (Not direction.HasValue) AndAlso (My.Settings.defaultDirection >= 0)
        End If
        Return False
    End Function

    Function hasCustomFov() As Boolean
        ' -1 marks no custom FOV, and any negative value passed to setCustomFOV also reads as
        ' none.
        Return customFov >= 0
    End Function

    Sub clearCustomFov()
        customFov = -1
    End Sub

    Function getCustomFov() As Double
        Return customFov
    End Function

    ''' <summary>
    ''' This temporarily sets the FOV for that point,
    ''' for simplicity's sake. When the cFOV form is cancelled
    ''' the cFOV is deleted.
    ''' </summary>
    Sub setCustomFOV(ByVal FOV As Double)
        customFov = FOV
    End Sub

    Function hasRealDirection() As Boolean
        Return direction.HasValue
    End Function

    Function hasTrueDirection() As Boolean
        Return direction.HasValue
    End Function

    ''' <summary>
    ''' A negative defaultDirection switches the fallback off.
    ''' </summary>
    Function hasDirection() As Boolean
        If direction.HasValue Then Return True
        Return My.Settings.defaultDirection >= 0
    End Function

    Function getDirection() As Double
        If direction.HasValue Then Return direction.Value
        If My.Settings.defaultDirection >= 0 Then Return My.Settings.defaultDirection
        ' 0 is also a real bearing, so callers check hasDirection first.
        Return 0
    End Function

    Private Function equalValues(ByVal value1 As Nullable(Of Double), ByVal value2 As Nullable(Of Double)) As Boolean
        If value1 Is Nothing Then
            Return value2 Is Nothing
        ElseIf value2 Is Nothing Then
            Return value1 Is Nothing
        End If
        ' Two missing values count as equal, and a missing value never matches a present one.
        ' Otherwise the doubles are compared exactly.
        Return If(value1.GetValueOrDefault() = value2.GetValueOrDefault, True, False)
    End Function

    Function photoWasChanged() As Boolean
        Return locationWasChanged() Or elevationWasChanged() Or directionWasChanged()
    End Function

    Function locationWasChanged() As Boolean
        Return Not (equalValues(_originalLatitude, latitude) And equalValues(_originalLongitude, longitude))
    End Function

    Function elevationWasChanged() As Boolean
        Return Not (equalValues(_originalElevation, elevation))
    End Function

    Function directionWasChanged() As Boolean
        Return Not (equalValues(_originalDirection, direction))
    End Function

    ''' <summary>
    ''' Call this after the values are saved so the change checks return False again.
    ''' </summary>
    Sub updateOriginalValues()
        _originalLatitude = latitude
        _originalLongitude = longitude
        _originalDirection = direction
        _originalElevation = elevation
    End Sub

    Enum FOV_CALCULATION
        FROM_EXIF
        FROM_DATABASE
        FROM_CROPFACTOR
    End Enum

    ' The following code tries to make sense of the pandorra's box that came from Exif files
    ' Some cameras will always write the FocalLength in the 35mm FocalLengthIn35mmFilm,
    ' while other cameras use the sensor size. I wrote 2 different codes; one that takes
    ' the FocalLengthIn35mmFilm method, and one that looks it up in some database. Please figure
    ' out yourself if the cropfactor is then equal to the sensor size!

    ' to convert, first we need to define a common size we wan to use. We'll use 35,
    ' and we derive from it the proper sensor size based on the cropfactor, which we can derive
    ' from the FocalLengthIn35mmFilm exif prop and the FocalLength
    Public Sub calculate_FieldOfView(method As FOV_CALCULATION)

        Dim aDimension As New dPoint
        ' Cleared first so the reason describes only this call's outcome.
        invalidFovReason = String.Empty

        Select Case method
            Case FOV_CALCULATION.FROM_EXIF
                ' use the focalLength in mm from Exif
                aDimension = calculateSensorDimensionsFromExif()
            Case FOV_CALCULATION.FROM_DATABASE
                ' the Sensor size can be looked up in a database.
                aDimension = calculateSensorDimensionsFromDatabase()
            Case FOV_CALCULATION.FROM_CROPFACTOR
                aDimension = calculateSensorDimensionsForCropFactor(My.Settings.cropFactor)
        End Select
        ' On failure the previous FOV values and hasFOV stay as they were, and only
        ' invalidFovReason is set.
        If aDimension Is Nothing Then Exit Sub

        ' Example: focalLength 4.5 and focalLength35 27 give crop factor 6 and a 6x4 mm sensor.
        ' Horizontal FOV is then 2·atan(6/9) ≈ 67.4°, vertical is 2·atan(4/9) ≈ 47.9°, and FOV
        ' takes the larger.
        horizontal_FOV = calculate_fovAngle(aDimension.X, focalLength)
        vertical_FOV = calculate_fovAngle(aDimension.Y, focalLength)
        FOV = Math.Max(horizontal_FOV, vertical_FOV)
        hasFOV = True
    End Sub

    Function calculate_customFOV(ByVal focalLength As Double) As Double
        ' Scales the computed FOV by the focal-length ratio: FOV 60 at focalLength 24 with an
        ' argument of 48 gives 30. An argument of 0 yields infinity.
        Return FOV * (Me.focalLength / focalLength)
    End Function

    Private Function calculate_fovAngle(ByVal sensorSize As Double, ByVal focalLength As Double) As Double
        ' Angle in degrees from 2·atan(size / 2f). A focal length of 0 gives 180°, because the
        ' arctangent of infinity is 90°.
        Return 2 * Math.Atan(sensorSize / (2 * focalLength)) * (180 / Math.PI)
    End Function

    ''' <summary>
    ''' Simply calculates the sensor Size based on the cropFactor. The base size used is 36x24mm.
    ''' example: cropFactor = 2 -> sensorSize = 18x12mm
    ''' </summary>
    Private Function calculateSensorDimensionsForCropFactor(ByVal cropFactor As Double) As dPoint
        Dim width As Double = 36
        Dim height As Double = 24
        Return New dPoint(width / cropFactor, height / cropFactor)
    End Function

    Private Function calculateSensorDimensionsFromExif() As dPoint

        ' Both values must be positive. The 35 mm equivalent divided by the real focal length is
        ' the crop factor.
        If focalLength > 0 And focalLength35 > 0 Then
            Dim cropFactor As Double = focalLength35 / focalLength
            Return calculateSensorDimensionsForCropFactor(cropFactor)
        Else
            invalidFovReason = "Invalid focal length (must be bigger than zero)."
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Lookup the database for the current cameraSensor. 
    ''' </summary>
    Public Function getCameraSensorInfo() As CameraSensorInfo
        ' Order matters here. A known camera is returned first, then the ignore list stops repeat
        ' prompts, and only then is the user asked. A Nothing manufacturer compares equal to
        ' String.Empty in Visual Basic, so it also lands in the last branch.
        Dim info As CameraSensorInfo = SensorDatabase.findCamera(cameraManufacturer, cameraModel)
        If info IsNot Nothing Then
            Return info
        ElseIf SensorDatabase.isOnIgnoreList(cameraManufacturer, cameraModel) Then
            invalidFovReason = "You choose not to enter the sensor parameters for this camera."
        ElseIf cameraManufacturer <> String.Empty Then
            ' ask the user what sensor specifications to use
            info = askCameraModel()
            If info Is Nothing Then
                invalidFovReason = "You did not enter the sensor specifications for this camera."
            End If
        Else
            invalidFovReason = "The Exif doesn't contain valid camera manufacturer/model data."
        End If

        Return info
    End Function

    ''' <summary>
    ''' Shows a message box and then a modal dialog, so the call blocks until the user answers.
    ''' Declining either one puts the camera on the ignore list, and only an OK writes the database
    ''' file.
    ''' </summary>
    Private Function askCameraModel() As CameraSensorInfo
        Dim info As CameraSensorInfo = Nothing
        Debug.print("askCameraModel from thread " & Threading.Thread.CurrentThread.ManagedThreadId)

        If MsgBox($"The camera '{cameraManufacturer}' - '{cameraModel}' that was used to take this picture is not yet in the camera database. Do you want to add it now?", vbQuestion Or vbYesNo) = vbYes Then
            info = New CameraSensorInfo
            info.cameraModel = cameraModel
            info.cameraManufacturer = cameraManufacturer

            Using cameraSensor As New frmCameraDatabaseSensor
                cameraSensor.sensor = info
                If cameraSensor.ShowDialog = DialogResult.OK Then
                    SensorDatabase.addToDatabase(cameraSensor.sensor)
                    SensorDatabase.writeToFile()
                    info.sensorWidth = cameraSensor.sensor.sensorWidth
                    info.sensorHeight = cameraSensor.sensor.sensorHeight
                Else
                    ' the entry was not updated in the database. So we're also not writing it to the file
                    SensorDatabase.addToIgnoreList(cameraManufacturer, cameraModel)
                End If
            End Using
        Else
            SensorDatabase.addToIgnoreList(cameraManufacturer, cameraModel)
        End If
        Return info
    End Function

    Private Function calculateSensorDimensionsFromDatabase() As dPoint
        Dim camera = getCameraSensorInfo()
        If camera IsNot Nothing Then
            Return New dPoint(camera.sensorWidth, camera.sensorHeight)
        End If
        Return Nothing
    End Function

    Shared Function hasValidLocation(ByVal p As PhotoInfo) As Boolean

        If p Is Nothing Then Return False
        Return p.hasLocation

    End Function

    Shared Function getGUID(ByVal photo As PhotoInfo) As String
        If photo Is Nothing Then Return String.Empty
        Return photo.guid
    End Function

    Function distanceTo(ByVal ref As PhotoInfo) As Nullable(Of Double)
        If (Me.hasValidCoordinates()) AndAlso (ref IsNot Nothing) AndAlso (ref.hasValidCoordinates()) Then
            Dim coord1 As New coordinate(Me.latitude.Value, Me.longitude.Value)
            Dim coord2 As New coordinate(ref.latitude.Value, ref.longitude.Value)
            Dim distance As Double = coord1.distanceTo(coord2)
            ' Scales by 0.62137, the kilometre-to-mile ratio, when metric units are off.
            If (Not My.Settings.unit_metric) Then
                distance *= 0.62137
            End If

            Return distance
        End If
        ' Nothing when ref is Nothing or either photo lacks valid coordinates.
        Return Nothing
    End Function

    ''' <summary>
    ''' Unlike Object.Equals, two Nothing arguments give False here.
    ''' </summary>
    Public Overloads Shared Function Equals(ByVal objA As Object, ByVal objB As Object) As Boolean


        If (objA Is Nothing And objB Is Nothing) Then
            Return False
        ElseIf (TypeOf objA Is PhotoInfo And TypeOf objB Is PhotoInfo) Then
            ' Object.Equals ends in the instance override below, so equality is decided by guid
            ' alone.
            Return Object.Equals(CType(objA, PhotoInfo), CType(objB, PhotoInfo))
        Else
            Return False
        End If

    End Function


    Public Overloads Shared Function Equals(ByVal objA As PhotoInfo, ByVal objB As PhotoInfo) As Boolean


        If (objA IsNot Nothing And objB IsNot Nothing) Then
            Return String.Equals(objA.guid, objB.guid)
        Else
            Return False
        End If

    End Function

    Overrides Function Equals(ByVal m As Object) As Boolean


        If (m Is Nothing) Then
            Return False
        Else
            ' CType throws InvalidCastException when m is not a PhotoInfo.
            Dim that As PhotoInfo = CType(m, PhotoInfo)
            Return (that.guid = Me.guid)
        End If

    End Function

    Function getShortFilename() As String
        Return Path.GetFileName(FileName)
    End Function

    ReadOnly Property hasLocation() As Boolean
        Get
            Return latitude.HasValue And longitude.HasValue
        End Get
    End Property

    ReadOnly Property hasElevation() As Boolean
        Get
            Return elevation.HasValue
        End Get
    End Property

    ''' <summary>
    ''' The clone keeps the guid, so it equals its source. Originals, FOV results, focalLength35,
    ''' camera, temperature and custom FOV are not copied. With the originals empty, any coordinate
    ''' set on the clone counts as changed.
    ''' </summary>
    Function clone() As PhotoInfo
        Return New PhotoInfo With {
            .latitude = Me.latitude,
            .longitude = Me.longitude,
            .elevation = Me.elevation,
            .direction = Me.direction,
            .FileName = Me.FileName,
            .guid = Me.guid,
            .height = Me.height,
            .width = Me.width,
            .focalLength = Me.focalLength,
            .aperture = Me.aperture,
            .ISO = Me.ISO,
            .exifHeight = Me.exifHeight,
            .exifWidth = Me.exifWidth,
            .exposure = Me.exposure,
            .exifDate = Me.exifDate,
            .comment = Me.comment,
            .cameraManufacturer = Me.cameraManufacturer,
            .cameraModel = Me.cameraModel
        }
    End Function

    Function hasValidCoordinates() As Boolean
        If Me.hasLocation Then
            ' 0,0 is a valid location only when IgnoreInvalidExif is set.
            Return If(Me.latitude = 0 AndAlso Me.longitude = 0, My.Settings.IgnoreInvalidExif, True)
        End If
        Return False
    End Function

    Function hasValidDate() As Boolean
        ' An unset DateTime equals MinValue, so a missing Exif date is invalid.
        Return exifDate > DateTime.MinValue
    End Function

#Region "read exif information"

    Enum exceptionHandler
        IGNORE
        RETHROW
        INTERNAL_MESSAGE
    End Enum

    ' Documentation: http://www.exiv2.org/tags.html



    ''' <summary>
    ''' Gets the signed Integer16.  The AppMarker 0x927c stores its values as follows: 
    ''' First 2 Bytes: 0x0002
    ''' Second 2 Bytes: Amount of Ints
    ''' Next 4 Bytes: Address
    ''' Next 4 Bytes: Length of the following values
    ''' Next x Bytes: The Data, as int16
    ''' </summary>
    Private Shared Function getInt16(ByVal makernote As Byte(), startAddress As Integer) As Int16

        ' BitConverter reads in the machine's byte order, which is little-endian on x86 and x64.
        ' Too few bytes yield 0 instead of an exception.
        If (makernote.Length >= startAddress + 2) Then
            Return BitConverter.ToInt16(makernote, startAddress)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Gets a signed int32. See getInt16 for info on storage or values
    ''' </summary>
    Private Shared Function getInt32(ByVal makernote As Byte(), startAddress As Integer) As Int32
        If (makernote.Length >= startAddress + 4) Then
            Return BitConverter.ToInt32(makernote, startAddress)
        Else
            Return 0
        End If
    End Function


    ''' <summary>
    ''' Gets a signed Single/Float. See getInt16 for info on storage or values
    ''' </summary>
    Private Shared Function getSingle(ByVal makernote As Byte(), startAddress As Integer) As Single
        If (makernote.Length >= startAddress + 4) Then
            Return BitConverter.ToSingle(makernote, startAddress)
        Else
            Return 0
        End If
    End Function

    Private Shared Function getDroneDirection(ByVal makernote As Byte()) As Double
        Try
            Dim copyrightSectionIsDJI = False
            Dim directionSectionisFound = False
            Dim direction As Double

            Dim entriesOffset As Integer = 2

            ' The first Int16 of the makernote is the entry count, and entries follow from offset
            ' 2 at 12 bytes each: tag, type, byte count, then a 4-byte value field. A makernote
            ' shorter than 2 bytes reads as count 0, so the loop never runs.
            For x = 0 To PhotoInfo.getInt16(makernote, 0) - 1

                Dim MarkerNumber As Int16 = PhotoInfo.getInt16(makernote, entriesOffset + (x * 12))
                Dim MarkerDataType As Int16 = PhotoInfo.getInt16(makernote, entriesOffset + (x * 12) + 2)
                Dim MarkerAmountOfBytesOFData As Int32 = getInt32(makernote, entriesOffset + (x * 12) + 4)
                ' Only values of at most 4 bytes sit inline in the value field, so longer entries
                ' are skipped rather than followed as offsets.
                If (MarkerAmountOfBytesOFData <= 4) Then
                    Dim amount = PhotoInfo.getInt32(makernote, entriesOffset + (x * 12) + 8)

                    ' Type 2 is the TIFF ASCII type. Tag 1 must read "DJI" once NUL bytes are
                    ' stripped, otherwise the scan stops and no direction is returned.
                    If MarkerDataType = 2 AndAlso
                       MarkerNumber = 1 Then
                        ' This part of the code searches for the copyright-section. The ascii-code of "DJI" should be in the data, ending with a 0-value.

                        Dim result() As Byte = PhotoInfo.getBytes(makernote, entriesOffset + (x * 12) + 8, 4, True)
                        Dim resultString As String = System.Text.Encoding.ASCII.GetString(result).Replace(Chr(0), "")
                        If (resultString = "DJI") Then
                            copyrightSectionIsDJI = True
                        Else
                            ' different serialnumber codes. I assume it's a Mavic code, but it might as well be used by other devices as well
                            ' we can't explain this, so just ignore it. 
                            Exit For
                        End If

                    ElseIf MarkerDataType = 11 AndAlso
                           MarkerNumber = 7 Then
                        ' maybe this short holds the direction-data
                        direction = getSingle(makernote, entriesOffset + (x * 12) + 8)
                        ' Type 11 is the TIFF single-precision float. The fold maps -90 to 270 and
                        ' 370 to 10, but values below -360 stay negative.
                        direction = (direction + 360) Mod 360

                        directionSectionisFound = True
                    End If
                End If

            Next

            ' A direction counts only when both the DJI marker and tag 7 were found. Every other
            ' outcome, exceptions included, returns NaN, so the caller then leaves the
            ' direction empty.
            If copyrightSectionIsDJI Then
                If directionSectionisFound Then
                    Return direction
                End If
            End If
            Return Double.NaN
        Catch msg As Exception
            ' something went wrong; return NaN without showing a message
            Return Double.NaN
        End Try
    End Function

    Private Shared Function getBytes(ByVal makerNote() As Byte, ByVal offset As Integer, numberOfBytes As Integer, ByVal usesMotorola As Boolean) As Byte()
        ' Creates an array of Bytes, possibly switching from Intel to Motorola

        Dim result(numberOfBytes - 1) As Byte
        Dim pos As Integer
        ' With usesMotorola the bytes keep file order, otherwise they are reversed: 01 02 03 04
        ' becomes 04 03 02 01.
        If usesMotorola Then
            pos = 0
        Else
            pos = numberOfBytes - 1
        End If

        If (offset + numberOfBytes - 1 <= makerNote.Length) Then
            For count = offset To offset + numberOfBytes - 1
                result(pos) = makerNote(count)
                If usesMotorola Then
                    pos += 1
                Else
                    pos -= 1
                End If
            Next
            Return result
        End If
        ' A request outside the array returns a one-byte zero array, not one of the requested
        ' length.
        Return New Byte(0) {}
    End Function

    Public Shared Function readFromFile(ByVal fileToRead As String, Optional ByVal exceptionMode As exceptionHandler = exceptionHandler.IGNORE, Optional fastMode As Boolean = False) As PhotoInfo

        Dim photoExif As PhotoInfo = New PhotoInfo
        Try
            ' this may crash
            Using e As New ExifWorks(fileToRead, fastMode)


                ' gather all informatin
                ' the id should be unique because we want to know what photo we have, even though the filename may change
                photoExif.guid = System.Guid.NewGuid().ToString()
                ' A new guid is made on every read, so reading the same file twice gives two
                ' photos that never compare equal.
                photoExif.FileName = fileToRead

                photoExif.exifDate = e.DateTimeOriginal
                photoExif.aperture = e.Aperture
                photoExif.ISO = e.ISO
                photoExif.exifHeight = e.Height
                photoExif.exifWidth = e.Width
                photoExif.focalLength = e.FocalLength
                photoExif.exposure = e.ExposureTime
                photoExif.direction = e.direction
                photoExif.latitude = e.Latitude
                photoExif.longitude = e.Longitude
                photoExif.elevation = e.elevation
                photoExif.height = e.Height
                photoExif.width = e.Width

                photoExif.cameraManufacturer = e.EquipmentMaker
                photoExif.cameraModel = e.EquipmentModel
                photoExif.focalLength35 = e.equivalentFocalLength

                ' The originals are taken before the 0,0 removal below, so when chkNoZeroLatLng
                ' clears a 0,0 location the photo reports a location change.
                photoExif._originalLatitude = photoExif.latitude
                photoExif._originalLongitude = photoExif.longitude

                photoExif._originalElevation = photoExif.elevation

                photoExif.camera = e.EquipmentModel


                ' if lat/lng are set to 0, remove them!
                If photoExif.latitude IsNot Nothing And photoExif.longitude IsNot Nothing Then

                    ' theoretically possible, althought very unlikely that it is truely at that coordinate
                    If photoExif.latitude = 0 AndAlso photoExif.longitude = 0 Then
                        If My.Settings.chkNoZeroLatLng Then
                            photoExif.latitude = Nothing
                            photoExif.longitude = Nothing
                        End If
                    End If

                End If

                ' special case. If the direction is still empty, and it's a DJI-drone, there's probably an internal tag which holds the info.
                ' let's get that info and see what direction the drone is said to be looking at.
                If (photoExif.direction Is Nothing) AndAlso My.Settings.decodeDIJ Then
                    ' This runs before the original direction is recorded, so a decoded drone
                    ' direction counts as original and not as an edit.
                    Dim droneDirection As Double = PhotoInfo.getDroneDirection(e.makernote)
                    If Not Double.IsNaN(droneDirection) Then
                        photoExif.direction = droneDirection
                    End If
                End If

                ' we need this so we can track if the image needs to be saved if it's selected for calibration. (or SaveAll as a whole).
                ' do not do the same for elevation, as we don't calibrate/save those.
                photoExif._originalDirection = photoExif.direction

                e.closeFile()
            End Using
        Catch ec As Exception

            ' INTERNAL_MESSAGE and IGNORE both return Nothing. RETHROW uses a bare Throw, so the
            ' original stack trace is kept.
            Select Case exceptionMode
                Case exceptionHandler.INTERNAL_MESSAGE
                    showMessage($"An error occured while reading the Exif: {ec.Message}")
                    Return Nothing
                Case exceptionHandler.RETHROW
                    Throw
                Case exceptionHandler.IGNORE
                    Debug.print("An error occured: " & ec.Message)
                    Return Nothing
            End Select

        End Try

        Return photoExif
    End Function

    Overloads Function getIntepretedFocalLength() As String
        ' Zero means the Exif had no focal length. Otherwise the number converts to text in the
        ' current culture.
        If focalLength = 0 Then
            Return "N/A"
        End If
        Return focalLength
    End Function

    Overloads Function getIntepretedaperture() As String
        If aperture = 0 Then
            Return "N/A"
        End If
        Return aperture
    End Function

    Overloads Function getIntepretedISO() As String
        If ISO = 0 Then
            Return "N/A"
        End If
        Return ISO
    End Function


    Overloads Function getIntepretedexifHeight() As String
        If exifHeight = 0 Then
            Return "N/A"
        End If
        Return exifHeight
    End Function


    Overloads Function getIntepretedexifWidth() As String
        If exifWidth = 0 Then
            Return "N/A"
        End If
        Return exifWidth
    End Function


    Overloads Function getIntepretedexposure() As String
        If exposure = "0" Or exposure = String.Empty Then
            Return "N/A"
        End If
        Return exposure
    End Function


    Overloads Function getIntepretedexifDate() As String
        If exifDate.Ticks = 0 Then
            Return "N/A"
        End If
        Return exifDate
    End Function

#End Region

    Function getFormattedElevation(ByVal showInMeters As Boolean, ByVal showUnit As Boolean) As String

        Dim result As String = ""
        Dim unit As String = ""

        If Not hasElevation Then Return result

        If showInMeters Then
            If showUnit Then
                unit = " m"
            End If
            ' Uses the current culture's decimal separator, unlike the coordinates: 123.46 becomes
            ' "123.5 m".
            result = String.Format("{0:0.0}{1}", elevation, unit)
        Else
            If showUnit Then
                unit = " ft"
            End If
            Dim aUnit As New Unit(elevation.Value)
            result = aUnit.getImperialHeight(0)
        End If

        Return result

    End Function
    Function internalLatitude() As String
        Return String.Format(GPSdecSeparator, "{0}", latitude)
    End Function
    Function internalLongitude() As String
        Return String.Format(GPSdecSeparator, "{0}", longitude)
    End Function
    Function getFormattedLatitude(ByVal selectedFormat As Integer, Optional ByVal HD As Boolean = False) As String

        If Me.hasLocation Then
            Dim l_indicator As String

            If Me.latitude < 0 Then
                l_indicator = "S"
            Else
                l_indicator = "N"
            End If
            Select Case selectedFormat
                Case 0 ' "Decimal Degrees"
                    ' HD returns the full default text in the current culture, not with the "."
                    ' separator.
                    If HD Then Return $"{latitude}"
                    ' Otherwise 14 decimals with advanced_high_res_coordinates and 6 by default,
                    ' so 52.1234567 gives "52.123457".
                    If My.Settings.advanced_high_res_coordinates Then
                        Return String.Format(GPSdecSeparator, "{0:0.00000000000000}", latitude)
                    End If
                    Return String.Format(GPSdecSeparator, "{0:0.000000}", latitude)
                Case 1 ' "Degrees, Minutes, Seconds"
                    ' The sign is dropped and shown as the hemisphere letter. Example: 52.5125
                    ' gives 52°30’45.00" N.
                    Return String.Format("{0} {1}", degreesToDegreesMinutesSeconds(latitude.GetValueOrDefault()), l_indicator)
                Case 2 ' "Decimal Minutes"
                    ' Example: 52.5125 gives 52°30.750’ N.
                    Return String.Format(GPSdecSeparator, "{0} {1}", degreesToDegreesDecimalMinutes(latitude.GetValueOrDefault()), l_indicator)
                Case Else
                    Return String.Empty
            End Select

        End If

        Return String.Empty

    End Function


    Function getFormattedLongitude(ByVal selectedFormat As Integer, Optional ByVal HD As Boolean = False) As String

        If Me.hasLocation Then
            Dim l_indicator As String

            ' Negative longitudes are west.
            If Me.longitude < 0 Then
                l_indicator = "W"
            Else
                l_indicator = "E"
            End If
            Select Case selectedFormat
                Case 0 ' "Decimal Degrees"
                    If HD Then Return $"{longitude}"
                    If My.Settings.advanced_high_res_coordinates Then
                        Return String.Format(GPSdecSeparator, "{0:0.00000000000000}", longitude)
                    End If
                    Return String.Format(GPSdecSeparator, "{0:0.000000}", longitude)
                Case 1 ' "Degrees, Minutes, Seconds"
                    Return String.Format("{0} {1}", degreesToDegreesMinutesSeconds(longitude.GetValueOrDefault()), l_indicator)
                Case 2 ' "Decimal Minutes"
                    Return String.Format("{0} {1}", degreesToDegreesDecimalMinutes(longitude.GetValueOrDefault()), l_indicator)
                Case Else
                    Return String.Empty
            End Select
        End If

        Return String.Empty

    End Function

    ''' <summary>
    ''' Get the formatted direction.
    ''' </summary>
    ''' <param name="selectedFormat">
    ''' Degrees = 1, anything else = cardinal direction</param>

    Function getFormattedDirection(ByVal selectedFormat As Integer, Optional ByVal degreeSign As Boolean = True) As String
        If hasDirection() Then
            Select Case selectedFormat
                ' Rounded to whole degrees, so 12.4 gives "12°". Any other format gives a compass
                ' point.
                Case 1
                    If degreeSign Then
                        Return String.Format("{0:0}°", getDirection)
                    Else
                        Return String.Format("{0:0}", getDirection)
                    End If
                Case Else
                    Return cardinalDegrees(getDirection)
            End Select
        Else
            Return String.Empty
        End If
    End Function


    Function degreesToDegreesMinutesSeconds(ByVal DecimalDegrees As Double) As String
        Dim D As Double

        Dim M_temp As Double
        Dim M As Double

        Dim S As Double

        Dim DegFrac As Double
        Dim MinTemp As Double
        Dim MinFrac As Double

        D = Math.Abs(DecimalDegrees)
        D = Math.Truncate(D)

        M_temp = Math.Abs(DecimalDegrees)

        'strip away the whole decimals, leaving the fraction
        DegFrac = M_temp - Math.Truncate(M_temp)
        MinTemp = DegFrac * 60

        MinFrac = MinTemp - Math.Truncate(MinTemp)

        M = Math.Truncate(MinTemp)

        S = MinFrac * 60

        Return String.Format(GPSdecSeparator, "{0}{1}{2}{3}{4:0.00}{5}", D, DegreeSymbol, M, MinutesSymbol, S, secondsSymbol)
    End Function

    Function degreesToDegreesDecimalMinutes(ByVal DecimalDegrees As Double) As String

        Dim D As Double

        Dim M As Double

        Dim DegFrac As Double
        Dim MinTemp As Double


        MinTemp = Math.Abs(DecimalDegrees)
        D = Math.Truncate(MinTemp)

        'strip away the whole decimals, leaving the fraction
        DegFrac = MinTemp - Math.Truncate(MinTemp)

        M = DegFrac * 60

        ReturnValue = String.Format(GPSdecSeparator, "{0}{1}{2:0.000}{3}", D, DegreeSymbol, M, MinutesSymbol)

        Return ReturnValue
    End Function

    Dim ReturnValue As String = "'"
    Dim DegreeSymbol As String = "°"
    Dim MinutesSymbol As String = "’"
    Dim secondsSymbol As String = """"


    Dim GPSdecSeparator As New System.Globalization.NumberFormatInfo()
    Dim cvsDecSeparator As New System.Globalization.NumberFormatInfo()


    Private Function cardinalDegrees(ByVal degrees As Double) As String
        If (degrees < 0) Then
            degrees *= -1
        End If

        Dim s() As String = New String() {"N", "NE", "E", "SE", "S", "SW", "W", "NW"}
        ' Each of the eight names covers 45° starting at its own bearing: 44.9 gives N, 45 gives
        ' NE, 350 gives NW.
        Dim x As Int32 = Math.Floor((degrees Mod 360) / 45)
        Return s(x)
    End Function

End Class
