' A dialog for adding or editing one camera sensor entry, returning the result through the sensor
' property and DialogResult. Load copies an existing entry into the inputs. The user can then type
' values, pick a preset size from the generic list, or fill the manufacturer and model from a
' photo's EXIF data. OK runs validateFields, then cameraExists, and only after both pass writes
' the parsed inputs into sensor.
Imports System.IO

Public Class frmCameraDatabaseSensor
    ' A common advise for sensor lookup is https://www.dpreview.com/articles/8095316136/sensorsizes
    ' For photos which include the sensor dimensions in their EXIF data, we can read it. See field "Focal Plane X Resolution" etc. However, for the original camera they
    ' generally don't output.

    Dim escapeListener As New escapeKeyListener(Me, True)

    ''' <summary>
    ''' Nothing means a new entry is being added. When set, the dialog edits this instance in place,
    ''' and after OK it holds the saved values.
    ''' </summary>
    Public Property sensor As CameraSensorInfo
    ''' <summary>
    ''' When True, OK also requires both pixel fields to be filled.
    ''' </summary>
    Public Property expectPixelDimensions As Boolean = False
    ''' <summary>
    ''' Path used by the read-sample link. If it names an existing file, no file prompt is shown.
    ''' </summary>
    Public Property samplePhoto As String
    ''' <summary>
    ''' Maps each preset's display name to its size in mm, with X as width and Y as height.
    ''' </summary>
    Private genericSensors As New Dictionary(Of String, DoublePoint)

    ''' <summary>
    ''' Returns True only when saving would clash with a different database entry. If the entry
    ''' being edited keeps its name, for example Canon plus EOS compared against the stored Canon
    ''' plus EOS, the joined strings are equal, so this returns False and the save goes ahead.
    ''' </summary>
    Private Function cameraExists(manufacturer As String, model As String) As Boolean
        If SensorDatabase.findCamera(manufacturer, model) Is Nothing Then
            Debug.print("exist: not in DB. > false")
            Return False
        ElseIf sensor Is Nothing Then
            Debug.print("not editing. So > true")
            Return True
        Else
            Debug.print(String.Format("Checking '{0}' against '{1}'", String.Join("", manufacturer, model), String.Join("", sensor.cameraManufacturer, sensor.cameraModel)))
            ' If TRUE > changing an entry
            Return String.Join("", manufacturer, model) <> String.Join("", sensor.cameraManufacturer, sensor.cameraModel)


        End If
    End Function

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        If Me.validateFields = True Then
            ' Make sure
            If expectPixelDimensions = True And (inpPixelWidth.Text.Trim = String.Empty Or inpPixelHeight.Text.Trim = String.Empty) Then
                Tools.showMessage("Please enter the pixel size of the sensor")
                Exit Sub
            End If

            ' Check the camera does not already exist...
            If cameraExists(inpManufacturer.Text, inpModel.Text) Then
                Tools.showMessage("This camera already exists in the database.")
                Exit Sub
            End If

            ' Creates the object only when adding. When editing, the caller's instance is updated
            ' directly.
            If sensor Is Nothing Then sensor = New CameraSensorInfo
            With sensor
                .cameraManufacturer = inpManufacturer.Text
                .cameraModel = inpModel.Text
                ' Parse cannot fail here because validateFields has already parsed these fields
                ' successfully.
                .sensorHeight = Double.Parse(inpHeight.Text)
                .sensorWidth = Double.Parse(inpWidth.Text)
                If inpPixelHeight.Text.Trim = String.Empty Then
                    ' -1 stores "unknown". Load only shows pixel values of 100 or more, so -1
                    ' comes back as an empty field.
                    .pixelHeight = -1
                Else
                    .pixelHeight = Integer.Parse(inpPixelHeight.Text)
                End If
                If inpPixelWidth.Text.Trim = String.Empty Then
                    .pixelWidth = -1
                Else
                    .pixelWidth = Integer.Parse(inpPixelWidth.Text)
                End If


            End With
            ' Setting DialogResult closes a form shown with ShowDialog and returns OK to the
            ' caller.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Checks every field instead of stopping at the first error, so each bad input gets its own
    ''' message. Returns True only if no check failed.
    ''' </summary>
    Private Function validateFields() As Boolean
        EP.Clear()
        Dim err As Boolean = False
        If inpManufacturer.Text.Trim = String.Empty Then
            err = True
            EP.SetError(inpManufacturer, "Please enter a camera manufacturer")
        End If

        If inpModel.Text.Trim = String.Empty Then
            err = True
            EP.SetError(inpModel, "Please enter a camera model")
        End If

        Dim sH As Double = 0
        Dim sW As Double = 0

        ' The height must lie strictly between 0 and 100 mm. A value that does not parse leaves sH
        ' at 0, which also fails.
        If Not ((Double.TryParse(inpHeight.Text, sH) AndAlso sH > 0) And sH < 100) Then
            err = True
            EP.SetError(inpHeight, "Enter a valid sensor height between 0 and 100 mm")
        End If

        If Not ((Double.TryParse(inpWidth.Text, sW) AndAlso sW > 0) And sW < 100) Then
            err = True
            EP.SetError(inpWidth, "Enter a valid sensor width between 0 and 100 mm")
        End If

        ' -1 marks a blank pixel field, so the pair checks below can tell "blank" apart from
        ' "entered".
        Dim pixHeight, pixWidth As Integer
        pixHeight = -1
        pixWidth = -1
        If inpPixelWidth.Text.Trim = String.Empty Then
            pixWidth = -1
        ElseIf Not (Integer.TryParse(inpPixelWidth.Text, pixWidth) AndAlso pixWidth >= 100 And pixWidth <= 10000) Then
            err = True
            EP.SetError(inpPixelWidth, "Enter a valid sensor pixel width between 100 and 10000 pixels. Optionally you can leave this field blanc.")
        End If

        If inpPixelHeight.Text.Trim = String.Empty Then
            pixHeight = -1
        ElseIf Not (Integer.TryParse(inpPixelHeight.Text, pixHeight) AndAlso pixHeight >= 100 And pixHeight <= 10000) Then
            err = True
            EP.SetError(inpPixelHeight, "Enter a valid sensor pixel height between 100 and 10000 pixels. Optionally you can leave this field blanc.")
        End If

        ' Enforces landscape order. For example, a 4/3" preset of 18 x 13.5 passes, but entering
        ' 13.5 as width and 18 as height fails.
        If sW > 0 And sH > 0 AndAlso sW < sH Then
            err = True
            EP.SetError(inpHeight, "Make sure the sensor width is the largest value")
            EP.SetError(inpWidth, "Make sure the sensor width is the largest value")
        End If

        ' Pixel validations..
        If pixWidth = -1 And Not pixHeight = -1 Then
            err = True
            EP.SetError(inpPixelWidth, "Make sure you enter both a valid pixel width/height. Optionally you can leave both fields empty.")
        ElseIf pixHeight = -1 And Not pixWidth = -1 Then
            err = True
            EP.SetError(inpPixelHeight, "Make sure you enter both a valid pixel width/height. Optionally you can leave both fields empty.")
        ElseIf pixWidth < pixHeight Then
            err = True
            EP.SetError(inpPixelHeight, "Make sure the pixel width is the largest value.")
            EP.SetError(inpPixelWidth, "Make sure the pixel width is the largest value.")
        End If


        Return Not err
    End Function

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Fills only the manufacturer and model from the photo. RETHROW sends read errors to the Catch
    ''' block, where they are shown to the user.
    ''' </summary>
    Private Sub loadSample(ByVal filename As String)
        Try
            Dim info As New PhotoInfo
            info = PhotoInfo.readFromFile(filename, PhotoInfo.exceptionHandler.RETHROW, False)

            inpModel.Text = info.cameraModel
            inpManufacturer.Text = info.cameraManufacturer

        Catch ex As Exception
            Tools.showMessage(String.Format("An error occured while trying to read the photo properties: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' File.Exists returns False for an empty or unset path, so that case falls through to the
    ''' prompt.
    ''' </summary>
    Private Sub cmdReadSample_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles cmdReadSample.LinkClicked
        ' Load a sample photo...
        If System.IO.File.Exists(samplePhoto) Then
            ' Use given samplephoto. No questions asked...
            loadSample(samplePhoto)
        Else
            ' Otherwise prompt
            With dlgOpen
                .Title = "Select a sample JPG file to read the EXIF from"
                .Filter = "(JPEG Images)|*.JPG;*.JPEG"
                .FileName = String.Empty
                .CheckFileExists = True

                If .ShowDialog = DialogResult.OK Then
                    ' CheckFileExists already makes the dialog insist on an existing file. This
                    ' check guards the load anyway.
                    If File.Exists(.FileName) Then
                        loadSample(.FileName)
                    End If
                End If

            End With
        End If
    End Sub
    ''' <summary>
    ''' Keeps the combo box text and the dictionary key identical, because the selection handler
    ''' looks up the size by the item text. A repeated name would make Dictionary.Add throw.
    ''' </summary>
    Private Sub addToList(ByVal name As String, ByVal p As DoublePoint)
        cbGenericSensors.Items.Add(name)
        genericSensors.Add(name, p)
    End Sub

    ''' <summary>
    ''' Preset sizes in mm, given as width then height. Items are added in this order, which sets
    ''' their order in the combo box.
    ''' </summary>
    Private Sub loadGenericSensors()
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

    ''' <summary>
    ''' The presets are loaded here, and Load runs once per form, so no key is added twice.
    ''' </summary>
    Private Sub frmCameraDatabaseSensor_Load(sender As Object, e As EventArgs) Handles Me.Load
        If sensor IsNot Nothing Then
            inpHeight.Text = sensor.sensorHeight.ToString
            inpWidth.Text = sensor.sensorWidth.ToString
            inpManufacturer.Text = sensor.cameraManufacturer
            inpModel.Text = sensor.cameraModel

            ' Only values of 100 or more are shown, which matches the validation range. A stored
            ' -1 leaves the field empty.
            If sensor.pixelWidth >= 100 Then inpPixelWidth.Text = sensor.pixelWidth.ToString
            If sensor.pixelHeight >= 100 Then inpPixelHeight.Text = sensor.pixelHeight.ToString

        End If
        loadGenericSensors()
    End Sub

    ''' <summary>
    ''' Copies the chosen preset into the mm fields. For example, 1" gives width 12.8 and height
    ''' 9.6. The local sensor variable shadows the form's sensor property, so the entry being edited
    ''' is left untouched.
    ''' </summary>
    Private Sub cbGenericSensors_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbGenericSensors.SelectedIndexChanged
        If cbGenericSensors.SelectedIndex > -1 Then
            Dim selected = cbGenericSensors.Items(cbGenericSensors.SelectedIndex).ToString
            Dim sensor As DoublePoint = genericSensors(selected)
            inpHeight.Text = sensor.Y.ToString
            inpWidth.Text = sensor.X.ToString
            ' Clears any earlier error on the two fields that were just overwritten with valid
            ' values.
            EP.SetError(inpHeight, String.Empty)
            EP.SetError(inpWidth, String.Empty)
        End If
    End Sub
End Class
