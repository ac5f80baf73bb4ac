' A Windows Forms dialog that turns user input into a checked latitude/longitude pair. Input can
' be typed into the two number boxes, typed as free text that coordinate.tryConverseDual splits
' into both values, pasted from the clipboard as a small XML document or as free text, read from a
' single dropped .jpg file, or picked in the city finder dialog. Every change to either number box
' reruns inputsAreValid through evaluateButtons, which stores the result in selectedLocation and
' enables or disables the buttons. The caller sets useOkButton and defaultText before showing the
' form, because Load reads both.
Imports System.IO
Imports System.Web.Script.Serialization
Imports System.Text
Imports System.Web

Public Class frmEnterCoordinates

#Region "Define Events"
    ''' <summary>
    ''' Raised only from cmdNavigateTo_Click, after inputsAreValid succeeds, so the argument is
    ''' never Nothing and the form stays open.
    ''' </summary>
    Public Event browseToCoordinates(coordinates As coordinate)
#End Region

#Region "properties"
    ''' <summary>
    ''' Read in Load and in evaluateButtons; when True the OK button is shown and navigation is kept
    ''' disabled, so it must be set before the form is shown.
    ''' </summary>
    Private _useOkButton As Boolean
    Public Property useOkButton As Boolean
        Get
            Return _useOkButton
        End Get
        Set(value As Boolean)
            _useOkButton = value
        End Set
    End Property

    ''' <summary>
    ''' Overwritten by every inputsAreValid call, so it holds a coordinate only while both boxes are
    ''' valid and is Nothing otherwise; a caller reads it after an OK result.
    ''' </summary>
    Private _selectedLocation As coordinate
    Public Property selectedLocation As coordinate
        Get
            Return _selectedLocation
        End Get
        Set(value As coordinate)
            _selectedLocation = value
        End Set
    End Property
    ''' <summary>
    ''' Set once in the constructor; when False the title changes in Load and the navigate button
    ''' stays disabled in evaluateButtons.
    ''' </summary>
    Private _mapsAreActive As Boolean
    Private Property mapsAreActive As Boolean
        Get
            Return _mapsAreActive
        End Get
        Set(value As Boolean)
            _mapsAreActive = value
        End Set
    End Property

    ''' <summary>
    ''' The constructor starts it as an empty string; Load copies a non-empty value into the
    ''' free-text box, whose TextChanged handler then fills both number boxes.
    ''' </summary>
    Private _defaultText As String
    Public Property defaultText As String
        Get
            Return _defaultText
        End Get
        Set(value As String)
            _defaultText = value
        End Set
    End Property


#End Region
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Public Sub New(mapsAreActive As Boolean)

        selectedLocation = Nothing
        defaultText = ""
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.mapsAreActive = mapsAreActive
    End Sub

    ''' <summary>
    ''' Trims both boxes, turns commas into dots and parses with a dot-decimal format, so "50,5" and
    ''' "50.5" give the same value whatever the machine culture. An empty box counts as invalid but
    ''' gets no error icon, so a fresh form shows no red marks while its buttons stay disabled.
    ''' Example: "91" parses but is above 90, so latitude gets an error and selectedLocation becomes
    ''' Nothing.
    ''' </summary>
    Private Function inputsAreValid() As Boolean
        Dim errordetected As Boolean
        EP.Clear()
        Dim nfi As New System.Globalization.NumberFormatInfo() With {.NumberDecimalSeparator = "."}
        Dim latstr = inpLatitude.Text.Trim.Replace(",", ".")
        Dim lonstr = inpLongitude.Text.Trim.Replace(",", ".")

        Dim numberFormatInfo = New System.Globalization.NumberFormatInfo With {.NumberDecimalSeparator = "."}

        Dim lat As Double
        Dim lon As Double

        'check the latitude
        If latstr.Trim.Length = 0 Then
            errordetected = True
        Else
            ' OrElse skips the range check when parsing fails; the bounds are inclusive, so -90
            ' and +90 are accepted.
            If Not Double.TryParse(latstr, Globalization.NumberStyles.Number, numberFormatInfo, lat) OrElse
            lat < -90 OrElse lat > +90 Then
                EP.SetError(inpLatitude, "Enter a latitude value between -90 and +90")
                errordetected = True
            End If
        End If

        If lonstr.Trim.Length = 0 Then
            errordetected = True
        Else
            If Not Double.TryParse(lonstr, Globalization.NumberStyles.Number, numberFormatInfo, lon) OrElse
                lon < -180 OrElse lon > +180 Then
                EP.SetError(inpLongitude, "Enter a longitude value between -180 and +180")
                errordetected = True
            End If
        End If

        ' selectedLocation is set only when both values passed; one failure clears it.
        If Not errordetected Then
            selectedLocation = New coordinate(lat, lon)
        Else
            selectedLocation = Nothing
        End If
        Return Not errordetected
    End Function

    ''' <summary>
    ''' Raises browseToCoordinates on valid input and keeps the form open.
    ''' </summary>
    Private Sub cmdNavigateTo_Click(sender As Object, e As EventArgs) Handles cmdNavigateTo.Click
        If inputsAreValid() Then
            RaiseEvent browseToCoordinates(selectedLocation)
        End If
    End Sub

    Private Sub frmEnterCoordinates_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Escape cancels the dialog and Ctrl+D runs the same paste routine as the link label.
        Select Case e.KeyCode
            Case Keys.Escape
                DialogResult = Windows.Forms.DialogResult.Cancel
            Case Keys.D
                If e.Control Then
                    pasteTextFromClipboard()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Shared by the three text boxes: Down moves from latitude to longitude and Up moves back,
    ''' while Delete clears whichever box sent the key. Clearing the free-text box also empties both
    ''' number boxes through its TextChanged handler.
    ''' </summary>
    Private Sub inpLatitude_KeyDown(sender As Object, e As KeyEventArgs) Handles inpLatitude.KeyDown, inpLongitude.KeyDown, inpFullText.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                If Object.ReferenceEquals(sender, inpLatitude) Then
                    inpLongitude.Select()
                End If
            Case Keys.Up
                If Object.ReferenceEquals(sender, inpLongitude) Then
                    inpLatitude.Select()
                End If
            Case Keys.Delete
                CType(sender, TextBox).Text = String.Empty
        End Select
    End Sub

    Private Sub mnuDecodeFromClipboard_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' An empty box clears both number boxes; a parsed text writes both values with six decimals
    ''' and a dot, and a failed parse clears them and colours the box coral. Writing the number
    ''' boxes raises inp_TextChanged, which revalidates and updates selectedLocation.
    ''' </summary>
    Private Sub inpFullText_TextChanged(sender As Object, e As EventArgs) Handles inpFullText.TextChanged
        If inpFullText.Text = String.Empty Then
            inpLatitude.Text = ""
            inpLongitude.Text = ""
            inpFullText.BackColor = SystemColors.Control
        Else
            Dim latitude As Double
            Dim longitude As Double

            Dim numberFormatInfo As New System.Globalization.NumberFormatInfo With {.NumberDecimalSeparator = "."}

            If coordinate.tryConverseDual(inpFullText.Text, latitude, longitude) Then
                inpLatitude.Text = String.Format(numberFormatInfo, "{0:0.000000}", latitude)
                inpLongitude.Text = String.Format(numberFormatInfo, "{0:0.000000}", longitude)
                inpFullText.BackColor = SystemColors.Control
            Else
                ' conversion failed.....
                inpLatitude.Text = ""
                inpLongitude.Text = ""
                inpFullText.BackColor = Color.Coral
            End If
        End If
    End Sub

    Private Sub frmEnterCoordinates_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Shows an example of the accepted degree, minute and second form as a placeholder while
        ' the box is empty.
        CuebannerText.SetCueText(inpFullText, "50°50'42.5600"", 004°21'00.1535")
        Me.AllowDrop = True

        ' Runs before defaultText is applied, so the buttons start in the state that matches the
        ' still empty boxes.
        evaluateButtons()

        If mapsAreActive = False Then
            Me.Text = "Coordinate Decoder"
        End If

        If Not String.IsNullOrEmpty(defaultText) Then
            inpFullText.Text = defaultText
        End If

        ' In OK mode the OK and Cancel buttons swap horizontal positions.
        If useOkButton Then
            cmdOk.Visible = True
            cmdCancel.Text = "Cancel"
            cmdNavigateTo.Enabled = False
            Dim tempLeft = cmdOk.Left
            cmdOk.Left = cmdCancel.Left
            cmdCancel.Left = tempLeft
        Else
            cmdOk.Visible = False
        End If

        If defaultText.Length > 0 Then
            inpFullText.Text = defaultText
        End If

    End Sub

    Private Sub inp_TextChanged(sender As Object, e As EventArgs) Handles inpLatitude.TextChanged, inpLongitude.TextChanged
        evaluateButtons()
    End Sub

    ''' <summary>
    ''' OK, copy and browser buttons follow validity alone; navigation also needs active maps and
    ''' must not be in OK mode.
    ''' </summary>
    Private Sub evaluateButtons()
        Dim isOk As Boolean = inputsAreValid()
        cmdOk.Enabled = isOk
        cmdCopy.Enabled = isOk
        cmdInBrowser.Enabled = isOk
        cmdNavigateTo.Enabled = isOk AndAlso mapsAreActive AndAlso Not useOkButton
    End Sub

    Private Sub cmdCopy_Click(sender As Object, e As EventArgs) Handles cmdCopy.Click
        ' The button is disabled while input is invalid; the Nothing check guards the click
        ' anyway.
        If selectedLocation IsNot Nothing Then
            copyToClipboard(selectedLocation.getSystemLocation)
        End If
    End Sub

    Private Sub cmdInBrowser_Click(sender As Object, e As EventArgs) Handles cmdInBrowser.Click
        If selectedLocation IsNot Nothing Then
            showCoordinatesInGoogleMaps(selectedLocation)
        End If
    End Sub

    Private Sub frmEnterCoordinates_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        inpLatitude.Select()
    End Sub

    ''' <summary>
    ''' Only file drops get an effect; other data leaves the effect at None, so the drop does not
    ''' happen.
    ''' </summary>
    Private Sub frmEnterCoordinates_DragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    Private Sub frmEnterCoordinates_DragDrop(sender As Object, e As DragEventArgs) Handles Me.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim FileList() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            ' A drop of two or more files is ignored without a message.
            If FileList.Count = 1 Then
                'only one file was dropped
                loadFile(FileList(0), False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Accepts only an existing file with a .jpg extension whose photo data holds valid
    ''' coordinates, and writes them with nine decimals. RETHROW sends read errors into the Catch,
    ''' where they become a message. Returns True only when both boxes were written.
    ''' </summary>
    Private Function loadFile(filename As String, useAutoLoad As Boolean) As Boolean
        Try
            If File.Exists(filename) Then
                If isJpegExtension(filename) Then
                    Dim pic = PhotoInfo.readFromFile(filename, PhotoInfo.exceptionHandler.RETHROW, True)
                    If pic.hasValidCoordinates Then
                        Dim numberFormatInfo As New System.Globalization.NumberFormatInfo With {.NumberDecimalSeparator = "."}
                        inpLatitude.Text = String.Format(numberFormatInfo, "{0:0.000000000}", pic.getLocation.latitude)
                        inpLongitude.Text = String.Format(numberFormatInfo, "{0:0.000000000}", pic.getLocation.longitude)
                        Return True
                    Else
                        showMessage("The specified file does not have any GPS coordinates")
                    End If
                Else
                    showMessage("The specified file is not a .JPG file")
                End If
            Else
                showMessage("The file could not be found")
            End If
        Catch ex As Exception
            showMessage("An error occured while reading the file: " & ex.Message)
        End Try
        Return False
    End Function

    Private Function isJpegExtension(filename As String) As Boolean
        ' The comparison is case-insensitive through ToLower, so ".JPG" matches, but ".jpeg" does
        ' not.
        Return Path.GetExtension(filename).ToLower() = ".jpg"
    End Function

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        pasteTextFromClipboard()
    End Sub

    ''' <summary>
    ''' Accepts text under 10000 characters that begins exactly with "&lt;?xml"; the check runs
    ''' before Trim, so leading whitespace rejects it. Returns True only when exactly one
    ''' coordinates element parses, and then result holds that coordinate.
    ''' </summary>
    Private Function tryParseCoordinatesFromString(xml As String, ByRef result As coordinate) As Boolean
        'if more than one matching node is found, nothing is returned
        Dim cnt As Integer = 0
        If Not String.IsNullOrEmpty(xml) AndAlso
           xml.Length < 10000 AndAlso
           xml.IndexOf("<?xml") = 0 Then
            'trim leading and trailing spaces
            xml = xml.Trim

            Try
                ' Create an XmlDocument
                Dim xmlDoc As Xml.XmlDocument
                xmlDoc = New Xml.XmlDocument()
                xmlDoc.LoadXml(xml)

                Dim xmlnsManager As Xml.XmlNamespaceManager = New Xml.XmlNamespaceManager(xmlDoc.NameTable)
                ' All three prefixes map to the root element's namespace, so "kml:coordinates"
                ' finds coordinates elements in whatever namespace the document uses.
                xmlnsManager.AddNamespace("gx", xmlDoc.DocumentElement.NamespaceURI)
                xmlnsManager.AddNamespace("kml", xmlDoc.DocumentElement.NamespaceURI)
                xmlnsManager.AddNamespace("atom", xmlDoc.DocumentElement.NamespaceURI)

                Dim coord As coordinate = Nothing

                For Each element As Xml.XmlNode In xmlDoc.SelectNodes("//kml:coordinates", xmlnsManager)
                    Debug.print(element.InnerXml)
                    Dim tempcoords() As String
                    tempcoords = element.InnerXml.Split(","c)

                    ' Only a three-part tuple is used, and its second part is passed first.
                    ' Example: "4.35,50.84,0" splits into three parts and parses, while
                    ' "4.35,50.84" or several tuples in one element are skipped.
                    If tempcoords.Count = 3 Then
                        If coordinate.tryParse(tempcoords(1), tempcoords(0), coord) Then
                            cnt += 1
                        End If
                    End If
                Next

                ' Two or more parsed elements count as ambiguous and give False; malformed XML
                ' lands in the Catch and also gives False.
                If cnt = 1 Then
                    result = coord
                End If
                Return (cnt = 1)

            Catch ex As Exception
                Debug.print("Error: " & ex.Message)
            End Try
        End If
        Return False
    End Function

    ''' <summary>
    ''' Tries the XML form first and free text second. Only the free-text path copies the text into
    ''' the free-text box, and a failure or clipboard error shows a message and returns focus to
    ''' latitude.
    ''' </summary>
    Private Sub pasteTextFromClipboard()
        Dim numberFormatInfo As New System.Globalization.NumberFormatInfo With {.NumberDecimalSeparator = "."}

        Dim latitude As Double
        Dim longitude As Double

        Try
            If Clipboard.ContainsText Then
                Dim text = Clipboard.GetText
                Dim coord As coordinate = Nothing
                If tryParseCoordinatesFromString(text, coord) Then
                    inpLatitude.Text = String.Format(numberFormatInfo, "{0:0.000000}", coord.latitude)
                    inpLongitude.Text = String.Format(numberFormatInfo, "{0:0.000000}", coord.longitude)
                ElseIf coordinate.tryConverseDual(text, latitude, longitude) Then
                    ' Setting this raises inpFullText_TextChanged, which already fills both boxes;
                    ' the next two lines write the same values again.
                    inpFullText.Text = text
                    inpLatitude.Text = String.Format(numberFormatInfo, "{0:0.000000}", latitude)
                    inpLongitude.Text = String.Format(numberFormatInfo, "{0:0.000000}", longitude)
                Else
                    inpFullText.Text = ""
                    showMessage("The clipboard doesn't contain any valid coordinates")
                    inpLatitude.Select()
                End If
            Else
                showMessage("The clipboard currenly doesn't contain any text")
                inpLatitude.Select()
            End If
        Catch ex As Exception
            showMessage("An error occured while reading the clipboard: " & ex.Message)
            inpLatitude.Select()
        End Try
    End Sub


    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        ' Revalidates before closing, so OK with invalid input leaves the dialog open with the
        ' error marks set.
        If inputsAreValid() Then
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Handler for the city finder's event; it writes both values as text into the free-text box,
    ''' whose TextChanged handler parses them into the number boxes.
    ''' </summary>
    Private Sub navigateToCoordinates(coordinates As coordinate, putflag As Boolean)
        inpFullText.Text = $"{coordinates.latitude} {coordinates.longitude}"
    End Sub

    Private Sub cmdFromList_Click(sender As Object, e As EventArgs) Handles cmdFromList.Click
        ' The handler runs while the modal city dialog is open, and Using disposes that dialog
        ' once it closes.
        Using cityForm As New frmFindCity
            AddHandler cityForm.navigateToCoordinates, AddressOf navigateToCoordinates
            cityForm.ShowDialog()
        End Using

    End Sub

End Class
