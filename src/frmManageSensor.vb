' A dialog that creates or edits a camera sensor record. On Load it copies an existing sensor's
' values into the text boxes and fills a list of generic sensor sizes. Picking a generic size or
' reading a JPEG's EXIF only pre-fills fields. On OK, validateFields, the pixel-size requirement
' and cameraExists are checked in turn, and only then are the fields written into the sensor
' property. The caller sets sensor (or leaves it Nothing) and expectPixelDimensions before showing
' the dialog, and reads sensor back after a DialogResult of OK; a pixel size of -1 means unknown.
Imports System.IO

Public Class frmManageSensor

    ''' <summary>
    ''' The sensor dimensions to edit. If Nothing a new sensor will be created
    ''' </summary>
    Public Property sensor As CameraSensorInfo
    ''' <summary>
    ''' When True, OK also demands both pixel fields be filled; this is checked only after
    ''' validateFields has passed.
    ''' </summary>
    Public Property expectPixelDimensions As Boolean = False
    ''' <summary>
    ''' Maps each combo item's text to its width (X) and height (Y) in mm; Dictionary.Add throws on
    ''' a repeated key, so loadGenericSensors must run only once per form instance.
    ''' </summary>
    Dim genericSensors As New Dictionary(Of String, DoublePoint)


    ''' <summary>
    ''' True when the database holds a record with these names that is not the sensor being edited;
    ''' the match is decided by joining manufacturer and model into one string.
    ''' </summary>
    Private Function cameraExists(ByVal manufacturer As String, ByVal model As String) As Boolean
        Dim existing As CameraSensorInfo = SensorDatabase.findCamera(manufacturer, model)
        If existing Is Nothing Then
            Debug.print("exist: not in DB. > false", Nothing)
            Return False
        End If
        ' Creating a new sensor, so any database hit is a duplicate.
        If sensor Is Nothing Then
            Debug.print("not editing. So > true", Nothing)
            Return True
        End If

        Debug.print(String.Format("Checking '{0}' against '{1}'", String.Join("", sensor.cameraManufacturer, sensor.cameraModel), String.Join("", existing.cameraManufacturer, existing.cameraModel)), Nothing)
        ' Editing: sensor still holds its original names here because the fields are written back
        ' only after this check, so a hit on those names is the record itself and returns False.
        Return Not String.Join("", sensor.cameraManufacturer, sensor.cameraModel) = String.Join("", existing.cameraManufacturer, existing.cameraModel)

    End Function

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If validateFields() Then
            If expectPixelDimensions And (inpPixelWidth.Text.Trim() = "" Or inpPixelHeight.Text.Trim() = "") Then
                MsgBox("Please enter the pixel size of the sensor", vbExclamation, "Pixel size required")
            ElseIf cameraExists(inpManufacturer.Text, inpModel.Text) Then
                MsgBox("This camera already exists in the database.", vbInformation, "Unable to add new camera")
            Else
                ' Validation ok
                If sensor Is Nothing Then
                    ' The new instance is made only once every check passes, so a cancelled
                    ' new-sensor dialog leaves sensor as Nothing.
                    sensor = New CameraSensorInfo
                End If
                With sensor
                    .cameraManufacturer = inpManufacturer.Text
                    .cameraModel = inpModel.Text
                    ' Parse cannot fail here: validateFields already accepted these texts with
                    ' TryParse.
                    .sensorHeight = Double.Parse(inpHeight.Text)
                    .sensorWidth = Double.Parse(inpWidth.Text)
                    If inpPixelHeight.Text.Trim() = String.Empty Then
                        ' -1 marks an unknown pixel size, the same marker validateFields uses and
                        ' that Load skips by its >= 100 test.
                        .pixelHeight = -1
                    Else
                        .pixelHeight = Integer.Parse(inpPixelHeight.Text)
                    End If
                    If inpPixelWidth.Text.Trim() = String.Empty Then
                        .pixelWidth = -1
                    Else
                        .pixelWidth = Integer.Parse(inpPixelWidth.Text)
                    End If
                End With

                ' Setting DialogResult closes the modal dialog and hands OK back to the caller.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs every check rather than stopping at the first, so all ErrorProvider messages appear
    ''' together; returns True when no check failed.
    ''' </summary>
    Private Function validateFields()
        EP.Clear()
        Dim fail As Boolean = False
        If inpManufacturer.Text.Trim() = String.Empty Then
            fail = True
            EP.SetError(inpManufacturer, "Please enter a camera manufacturer")
        End If

        Dim w As Double = 0.0, h As Double = 0.0, pW As Integer = -1, pH As Integer = -1

        ' The range is exclusive: 0 and 100 both fail, 99.9 passes.
        If Double.TryParse(inpHeight.Text, h) AndAlso h > 0.0 And h < 100.0 Then
            ' ok
        Else
            fail = True
            EP.SetError(inpHeight, "Enter a valid sensor height between 0 and 100 mm")
        End If

        If Double.TryParse(inpWidth.Text, w) AndAlso w > 0.0 And w < 100 Then
            ' ok
        Else
            fail = True
            EP.SetError(inpWidth, "Enter a valid sensor width between 0 and 100 mm")
        End If

        If inpPixelWidth.Text.Trim() = String.Empty Then
            pW = -1
        Else
            ' TryParse sets pW to 0 on failure, so a bad entry like "abc" with a blank height
            ' gives pW = 0, pH = -1, and the pairing check below also flags the height field.
            If Not (Integer.TryParse(inpPixelWidth.Text, pW) AndAlso pW >= 100 AndAlso pW <= 10000) Then
                fail = True
                EP.SetError(inpPixelWidth, "Enter a valid sensor pixel width between 100 and 10000 pixels. Optionally you can leave this field blanc.")
            End If
        End If

        If inpPixelHeight.Text.Trim() = String.Empty Then
            pH = -1
        Else
            If Not (Integer.TryParse(inpPixelHeight.Text, pH) AndAlso pH >= 100 AndAlso pH <= 10000) Then
                fail = True
                EP.SetError(inpPixelHeight, "Enter a valid sensor pixel height between 100 and 10000 pixels. Optionally you can leave this field blanc.")
            End If

        End If

        ' Compared only when both parsed positive; 4.8 wide by 3.6 high passes, 3.6 by 4.8 fails.
        If w > 0.0 And h > 0.0 AndAlso w < h Then
            fail = True
            EP.SetError(inpHeight, "Make sure the sensor width is the largest value")
            EP.SetError(inpWidth, "Make sure the sensor width is the largest value")
        End If

        ' Both blank gives -1 and -1, which passes all three tests; 4000 by 3000 passes, 3000 by
        ' 4000 fails the last test.
        If pW = -1 And pH <> -1 Then
            fail = True
            EP.SetError(inpPixelWidth, "Make sure you enter both a valid pixel width/height. Optionally you can leave both fields empty.")
        ElseIf pH = -1 And pW <> -1 Then
            fail = True
            EP.SetError(inpPixelHeight, "Make sure you enter both a valid pixel width/height. Optionally you can leave both fields empty.")
        ElseIf pW < pH Then
            fail = True
            EP.SetError(inpPixelHeight, "Make sure the pixel width is the largest value.")
            EP.SetError(inpPixelWidth, "Make sure the pixel width is the largest value.")
        End If

        Return Not fail
    End Function

    ''' <summary>
    ''' Cancel leaves sensor exactly as the caller passed it.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Copies only model and manufacturer from the chosen JPEG; any exception while reading shows a
    ''' message and leaves the fields as they were.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        With dlgOpen
            .Title = "Select a sample JPG file to read the EXIF from"
            .Filter = "(JPEG Images)|*.JPG;*.JPEG"
            .FileName = String.Empty
            .CheckFileExists = True
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                If File.Exists(.FileName) Then
                    Try

                        Dim inf As New PhotoInfo

                        inf = PhotoInfo.readFromFile(.FileName)
                        inpModel.Text = inf.cameraModel
                        inpManufacturer.Text = inf.cameraManufacturer
                    Catch ex As Exception
                        MsgBox("An error occured while trying to read the photo properties", vbInformation, "Error photo properties")
                    End Try
                End If

            End If
        End With
    End Sub

    ''' <summary>
    ''' Keeps the combo list and the dictionary in step, so an item's text is always its dictionary
    ''' key.
    ''' </summary>
    Private Sub addToList(ByVal name As String, ByVal p As DoublePoint)
        cbGenericSensors.Items.Add(name)
        genericSensors.Add(name, p)
    End Sub
    ''' <remarks>Data source: 
    ''' http://en.wikipedia.org/wiki/Image_sensor_format#Table_of_sensor_formats_and_sizes</remarks>
    Private Sub loadGenericSensors()
        ' X is width and Y height in mm; each entry has width above height, so it passes the width
        ' check in validateFields.
        addToList("1/3.6""", New DoublePoint(4, 3))
        addToList("1/3.2""", New DoublePoint(4.536, 3.416))
        addToList("1/3""", New DoublePoint(4.8, 3.6))
        addToList("1/2.7""", New DoublePoint(5.371, 4.035))
        addToList("1/2.5""", New DoublePoint(5.76, 4.29))
        addToList("1/2.3""", New DoublePoint(6.16, 4.62))
        addToList("1/2""", New DoublePoint(6.4, 4.8))
        addToList("1/1.8""", New DoublePoint(7.176, 5.319))
        addToList("1/1.7""", New DoublePoint(7.6, 5.7))
        addToList("2/3""", New DoublePoint(8.8, 6.6))
        addToList("1""", New DoublePoint(12.8, 9.6))
        addToList("4/3""", New DoublePoint(18, 13.5))
        addToList("1.8""", New DoublePoint(23.7, 15.7))
        addToList("35 mm film", New DoublePoint(36, 24))
    End Sub

    Private Sub frmManageSensor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Numbers are assigned to Text by implicit conversion; pixel sizes under 100, such as the
        ' -1 marker, leave the field blank so validation reads them as blank.
        If Not sensor Is Nothing Then
            ' set the current values to edit
            inpHeight.Text = sensor.sensorHeight
            inpWidth.Text = sensor.sensorWidth
            inpManufacturer.Text = sensor.cameraManufacturer
            inpModel.Text = sensor.cameraModel
            If sensor.pixelWidth >= 100.0 Then
                inpPixelWidth.Text = sensor.pixelWidth
            End If
            If sensor.pixelHeight >= 100.0 Then
                inpPixelHeight.Text = sensor.pixelHeight
            End If
        End If

        ' Adding items does not select one, so the edited values filled above are not overwritten.
        loadGenericSensors()
    End Sub

    Private Sub cbGenericSensors_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGenericSensors.SelectedIndexChanged
        ' SelectedIndex is -1 when the selection is cleared; there is nothing to look up.
        If cbGenericSensors.SelectedIndex <= -1 Then
            Return
        End If
        Dim k As String = cbGenericSensors.Items(cbGenericSensors.SelectedIndex)
        Dim v As DoublePoint = genericSensors(k)

        ' Fills only the mm fields and clears their error icons; pixel fields and names are left
        ' unchanged.
        inpHeight.Text = v.Y
        inpWidth.Text = v.X

        EP.SetError(inpHeight, String.Empty)
        EP.SetError(inpWidth, String.Empty)
    End Sub
End Class
