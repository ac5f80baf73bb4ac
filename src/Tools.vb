' A shared helper class for a Windows Forms photo tool, with no instance state; every member is
' Shared. It fills date-range filter text boxes, reads list views, and opens files, folders,
' links, email and map locations through the shell. It also builds track file paths from settings
' and a photo's date, filters dropped files by allowed extension, and shows message boxes. Most
' helpers that fail report through showMessage, so its literal "\n" handling applies to their
' text.
Imports System.IO
Imports System.Text
Imports System.Windows.Forms.ListViewItem
Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Security.Permissions
Imports System.Reflection


Public Class Tools

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Window message sent through SendMessage to an edit control to set its grey placeholder text.
    ''' </summary>
    Private Const EM_SETCUEBANNER As Integer = 5377

    ''' <summary>
    ''' The Unicode string overload lets the cue text be passed directly as lParam, which
    ''' EM_SETCUEBANNER expects as a wide string.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessage", _
               CharSet:=CharSet.Auto)> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, _
                                        ByVal msg As Integer, _
                                        ByVal wParam As Integer, _
                      <MarshalAs(UnmanagedType.LPWStr)> ByVal lParam As String) _
                                        As Integer
    End Function

    ''' <summary>
    ''' Used only to locate the inner "Edit" child window of a ComboBox, so that cue text can be set
    ''' on it.
    ''' </summary>
    Private Declare Function FindWindowEx Lib "user32" Alias "FindWindowExA" (ByVal hWnd1 As IntPtr, _
                                                                            ByVal hWnd2 As IntPtr, _
                                                                            ByVal lpsz1 As String, _
                                                                            ByVal lpsz2 As String) As IntPtr

    Public Const SEE_MASK_INVOKEIDLIST As UInteger = &HC

    ''' <summary>
    ''' Open and save dialog filter string in the "description|pattern" form that FileDialog.Filter
    ''' expects.
    ''' </summary>
    Public Shared property PGE_Filter As String = "Photo GPS Extract Maps (*.PGE9)|*.PGE9"
    ''' <summary>
    ''' Format template whose {0} and {1} receive latitude and longitude in
    ''' showCoordinatesInGoogleMaps.
    ''' </summary>
    Public Shared property googleMapsURL As String = "http://maps.google.com/maps?z=2&t=s&q=loc:{0}+{1}"
    Public Shared property MAX_CLUTTER_ITEMS As Integer = 50000
    Public Shared property MAX_HISTORY_ITEMS As Integer = 50000

#Region "date filters"

    ''' <summary>
    ''' Named presets handled by setDatesForFilterType; CLEAR empties both fields instead of setting
    ''' a range.
    ''' </summary>
    Enum DATEFILTERS
        TODAY
        YEAR_TO_DATE
        THIS_WEEK
        LAST_MONTH
        LAST_WEEK
        THIS_MONTH
        THIS_YEAR
        LAST_YEAR
        MONTH_TO_DATE
        CLEAR
    End Enum

    ''' <summary>
    ''' Makes a date-only "to" bound inclusive: a value at exactly midnight becomes 23:59:59.999 of
    ''' the same day. Any value with a nonzero time of day is returned unchanged.
    ''' </summary>
    Public Shared Function setToLastMillisecondOfDay(ByVal mDate As Date) As Date
        If mDate.TimeOfDay.TotalSeconds = 0 Then
            ' set time to the end of the day
            Return mDate.Date.AddHours(23).AddMinutes(59).AddSeconds(59).AddMilliseconds(999)
        Else
            'no changes required here
            Return mDate
        End If
    End Function


    ''' <summary>
    ''' Returns the current culture's short date pattern, the same pattern setDatesForFilterType
    ''' uses to write the fields.
    ''' </summary>
    Public Shared Function GetDefaultDateFormat() As String
        Return Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
    End Function

    ''' <summary>
    ''' Writes the range's start and end as text into the two boxes, mostly in the culture's short
    ''' date pattern. The week cases use ToShortDateString, which gives the same format. Callers
    ''' read back strings, not Date values.
    ''' </summary>
    Public Shared Sub setDatesForFilterType(ByVal selectedType As DATEFILTERS, ByRef fromField As TextBox, ByRef toField As TextBox)
        Select Case selectedType
            Case DATEFILTERS.CLEAR
                fromField.Text = String.Empty : toField.Text = String.Empty
            Case DATEFILTERS.TODAY
                fromField.Text = DateTime.Today.ToString(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
                ' A TODAY filter has only a start; the end box is left empty.
                toField.Text = vbNullString
            Case DATEFILTERS.YEAR_TO_DATE
                ' The range runs from exactly one year before now to now, not from the first of
                ' January.
                fromField.Text = DateTime.Now.AddYears(-1).ToString(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
                toField.Text = DateTime.Now.ToString(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
            Case DATEFILTERS.THIS_WEEK
                ' The week is taken as Monday through Friday. From a Wednesday, GetStartOfWeek
                ' gives the Monday two days earlier, and AddDays(4) gives that week's Friday.
                Dim start As Date = GetStartOfWeek(Now)
                Dim endofWeek As Date = start.AddDays(4)
                fromField.Text = start.ToShortDateString
                toField.Text = endofWeek.ToShortDateString
            Case DATEFILTERS.LAST_MONTH
                ' The month comes from stepping back one month from now, so it also rolls back the
                ' year when needed. The first and last days of that month are then built from it.
                Dim lastMonth As Date = DateTime.Now.AddMonths(-1)
                fromField.Text = New Date(lastMonth.Year, lastMonth.Month, 1).ToString(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
                toField.Text = New Date(lastMonth.Year, lastMonth.Month, DateTime.DaysInMonth(DateTime.Now.Year, lastMonth.Month)).ToString(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
            Case DATEFILTERS.LAST_WEEK
                ' Stepping back seven days before finding the Monday gives the previous week's
                ' Monday, which is then combined with that week's Friday.
                Dim lastWeek As Date = GetStartOfWeek(DateTime.Now.AddDays(-7))
                Dim endofWeek As Date = lastWeek.AddDays(4)
                fromField.Text = lastWeek.ToShortDateString
                toField.Text = endofWeek.ToShortDateString
            Case DATEFILTERS.MONTH_TO_DATE
                fromField.Text = New Date(DateTime.Now.Year, DateTime.Now.Month, 1).ToString(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
                toField.Text = DateTime.Now.ToString(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
            Case DATEFILTERS.THIS_MONTH
                fromField.Text = New Date(DateTime.Now.Year, DateTime.Now.Month, 1).ToString(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
                toField.Text = New Date(DateTime.Now.Year, DateTime.Now.Month, DateTime.DaysInMonth(DateTime.Now.Year, DateTime.Now.Month)).ToString(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
            Case DATEFILTERS.LAST_YEAR
                fromField.Text = New Date(DateTime.Now.Year - 1, 1, 1).ToString(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
                toField.Text = New Date(DateTime.Now.Year - 1, 12, 31).ToString(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
            Case DATEFILTERS.THIS_YEAR
                fromField.Text = New Date(DateTime.Now.Year, 1, 1).ToString(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
                toField.Text = New Date(DateTime.Now.Year, 12, 31).ToString(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
        End Select
    End Sub

    ''' <summary>
    ''' DayOfWeek counts Sunday as 0 and Monday as 1, so subtracting it and adding one moves back to
    ''' Monday. For Thursday (4) that means AddDays(-3). ByRef has no effect because the argument is
    ''' not assigned.
    ''' </summary>
    Public Shared Function GetStartOfWeek(ByRef XDate As Date) As Date
        Return XDate.AddDays(-XDate.DayOfWeek + 1)
    End Function

    ''' <summary>
    ''' Rebuilds the value from its parts down to the second, so fractional seconds are dropped
    ''' rather than rounded. The result's Kind is Unspecified.
    ''' </summary>
    Public Shared Function RoundDateTimeToSecond(ByVal inputDateTime As Date) As Date
        ' Remove milliseconds
        Return New Date(inputDateTime.Year, inputDateTime.Month, inputDateTime.Day, inputDateTime.Hour, inputDateTime.Minute, inputDateTime.Second)
    End Function

#End Region

    ''' <summary>
    ''' Checks first that the file exists, then hands the file and the owner window handle to
    ''' showFileProperties to display the properties dialog.
    ''' </summary>
    Public Shared Sub showFilePropertiesForFile(ByVal handle As IntPtr, ByVal filename As String)
        If IO.File.Exists(filename) THEN
            Dim showLnkFile1 As New showFileProperties(filename, handle)
            showLnkFile1.ShowProperties()
        Else
            Tools.showMessage("The specified file was not found")
        End If
    End Sub

    ''' <summary>
    ''' Returns the column names of the given listview
    ''' </summary>
    Public Shared Function getListViewColumnNames(ByVal list As ListView) As List(Of String)
        ' Texts are returned in column index order, which may differ from the order the columns
        ' are displayed in.
        Dim returnList As New List(Of String)
        Dim x As Integer : For x = 0 To list.Columns.Count - 1
            returnList.Add(list.Columns.Item(x).Text)
        Next

        Return returnList
    End Function

    ''' <summary>
    ''' Returns the full path of app data file
    ''' </summary>
    Public Shared Function getDataFile(ByVal filename As String) As String

        ' getAppPath ends with a separator, so the file name is appended directly and must not
        ' start with one.
        Return getAppPath() & filename

    End Function

    ''' <summary>
    ''' Returns the values for the given listitem
    ''' </summary>
    Public Shared Function getListViewItemNames(ByVal itmX As ListViewItem) As List(Of String)
        Dim returnList As New List(Of String)
        ' SubItems(0) is the item's own text, so the list starts with the first column's value.
        Dim x As Integer : For x = 0 To itmX.SubItems.Count - 1
            returnList.Add(itmX.SubItems.Item(x).Text)
        Next

        Return returnList
    End Function

    ''' <summary>
    ''' Opens the photo's file with its default program.
    ''' </summary>
    Public Shared Sub openPhotoInfoFile(ByVal desiredFile As PhotoInfo)
        ' A null photo is reported to the user rather than raising an exception.
        If desiredFile Is Nothing Then
            Tools.showMessage("No photo is available (null object)")
            Exit Sub
        End If
        If IO.File.Exists(desiredFile.FileName) THEN
            ' The existence check comes first so that a missing file gets a clear message, instead
            ' of the generic error text from openWithDefaultProgram.
            openWithDefaultProgram(desiredFile.FileName)
        Else
            Tools.showMessage(String.Format("File '{0}' not found!", desiredFile.FileName))
        End If
    End Sub


    ''' <summary>
    ''' Returns the first selected item in the listview,
    ''' returns -1 if none is selected
    ''' </summary>
    Public Shared Function getSelectedIndex(ByVal lst As ListView) As Integer
        Dim selectedIndex As Integer
        ' SelectedIndices holds positions in Items, so the caller can index lst.Items with the
        ' result directly. The -1 fallback means callers must check before indexing.
        If lst.SelectedIndices.Count > 0 Then
            selectedIndex = lst.SelectedIndices.Item(0)         'returns actual item index regardless of sorting
        Else
            selectedIndex = -1
        End If
        Return selectedIndex
    End Function

    Public Shared Sub SetCueText(ByVal toolStripTextBox As ToolStripTextBox, ByVal text As String)
        ' The cue message must go to the hosted native TextBox, whose handle is reached through
        ' ToolStripTextBox.Control.
        If toolStripTextBox IsNot Nothing AndAlso toolStripTextBox.Control IsNot Nothing Then
            SendMessage(toolStripTextBox.Control.Handle, EM_SETCUEBANNER, 0, text)
        End If
    End Sub

    ''' <summary>
    ''' Only ComboBox and TextBox are handled; any other control type is ignored without error.
    ''' </summary>
    Public Shared Sub SetCueText(ByVal control As Control, ByVal text As String)
        If TypeOf control Is ComboBox Then
            ' Reading control.Handle creates the window if needed. The cue text goes to the
            ' combo's inner Edit child; when no such child exists, as in a drop-down list style,
            ' nothing is sent.
            Dim hWndComboBoxEdit = FindWindowEx(control.Handle,
                                                IntPtr.Zero,
                                                "Edit",
                                                vbNullString)
            If hWndComboBoxEdit <> IntPtr.Zero Then
                SendMessage(hWndComboBoxEdit, EM_SETCUEBANNER, 0, text)
            End If
        ElseIf TypeOf control Is TextBox Then
            SendMessage(control.Handle, EM_SETCUEBANNER, 0, text)
        End If
    End Sub

    ''' <summary>
    ''' Process.Start on a folder path opens it through the shell; a missing folder or a failed
    ''' start does nothing.
    ''' </summary>
    Public Shared Sub openFolderInExplorer(ByVal foldername As String)
        If Directory.Exists(foldername) Then
            Try
                Process.Start(foldername)
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same caption as showMessage, but with the warning icon.
    ''' </summary>
    Public Shared Sub showWarningMessage(ByVal message As String)
        MessageBox.Show(message, "Photo GPS Extract", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Public Shared Sub showInfoMessage(ByVal message As String)
        MessageBox.Show(message, "Photo GPS Extract", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' The "/select," switch makes Explorer open the containing folder with the file highlighted.
    ''' The quotes keep paths containing commas or spaces whole.
    ''' </summary>
    Public Shared Sub selectFileInWindowsExplorer(ByVal filename As String)
        If File.Exists(filename) Then
            Try
                ' Start the process
                Process.Start("explorer.exe", String.Format("/select,""{0}""", filename))
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shortens MyString to fit Width pixels in Font, using whatever ellipsis flag the caller
    ''' passes in FormatFlags, such as PathEllipsis. The result comes back through TextRenderer's
    ''' ModifyString behaviour.
    ''' </summary>
    Public Shared Function CompactString(ByVal MyString As String, ByVal Width As Integer, ByVal Font As Font, ByVal FormatFlags As TextFormatFlags) As String
        ' Copy the string to be shortened to a string that 
        ' will be changed in place by the API function.
        Dim CompactedString As String = String.Copy(MyString)

        ' Call the API procedure to change CompactedString 
        ' in place.
        TextRenderer.MeasureText(CompactedString, Font,
            New Size(Width, 0), FormatFlags Or
            TextFormatFlags.ModifyString)

        Return CompactedString
    End Function

    ''' <summary>
    ''' The URL is opened by the shell's default handler. Failures are shown to the user with the
    ''' exception text, not thrown.
    ''' </summary>
    Public Shared Sub openURL(ByVal url As String)

        Try
            System.Diagnostics.Process.Start(url)
        Catch ex As Exception
            MessageBox.Show("The link could not be opened: " & ex.Message, "Unable to open link", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False only when Process.Start throws, for example when no mail handler is
    ''' registered; otherwise it returns True.
    ''' </summary>
    Public Shared Function OpenEmail(ByVal EmailAddress As String, Optional ByVal Subject As String = "", Optional ByVal Body As String = "") As Boolean
        Dim state As Boolean = True
        Dim url As String = EmailAddress
        ' Adds "mailto:" unless the address already starts with it in any letter case.
        If LCase(Left(url, 7)) <> "mailto:" Then
            url = "mailto:" & url
        End If

        If Subject <> String.Empty Then url &= "?subject=" & Uri.EscapeDataString(Subject)
        ' The first query parameter needs '?' and any later one '&'. Subject and body are
        ' percent-encoded.
        If Body <> String.Empty Then url &= CStr(IIf(Subject = "", "?", "&")) & "body=" & Uri.EscapeDataString(Body)
        Try
            Process.Start(url)
        Catch
            state = False
        End Try
        Return state
    End Function

    Public Shared Function getCurrentVersion() As String
        ' Builds a three-part "major.minor.revision" string; the build number is left out.
        Return System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.Major &
                          "." & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.Minor &
                          "." & System.Reflection.Assembly.GetEntryAssembly().GetName().Version.Revision
    End Function

    ''' <summary>
    ''' With askConfirmation the default button is the third, Cancel, and only Yes opens the file.
    ''' Without it, answer stays Yes and the file opens at once.
    ''' </summary>
    Public Shared Sub openWithDefaultProgram(ByVal file As String, Optional ByVal askConfirmation As Boolean = False)

        Dim answer As MsgBoxResult = MsgBoxResult.Yes
        If askConfirmation Then
            answer = MsgBox("Do you want to open the created file with its default program?", MsgBoxStyle.Question + _
                    MsgBoxStyle.DefaultButton3 + MsgBoxStyle.YesNoCancel, "Open file?")
        End If

        If answer = MsgBoxResult.Yes Then
            Try
                ' Process.Start also accepts URLs, which is why showCoordinatesInGoogleMaps routes
                ' its link through here.
                System.Diagnostics.Process.Start(file)
            Catch ex As Exception
                Tools.showMessage(String.Format("Unable to open file: {0}", ex.Message))
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Returns the application path with a directory separator at the end
    ''' </summary>
    Public Shared Function getAppPath2() As String
        ' TrimEnd followed by appending the separator guarantees exactly one trailing separator.
        Return Path.GetDirectoryName(Application.ExecutablePath).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
    End Function

    ''' <summary>
    ''' Same result as getAppPath2; other helpers such as getDataFile build on this one.
    ''' </summary>
    Public Shared Function getAppPath() As String
        Return System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath).TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
    End Function

    ''' <summary>
    ''' Writes each photo's file name and guid to the debug output, for tracing which IDs are
    ''' loaded.
    ''' </summary>
    Public Shared Sub showIDcodes(ByVal lst As List(Of PhotoInfo))
        Debug.print("********* Showing list of available ID codes *********")
        If lst IsNot Nothing Then
            For Each item As PhotoInfo In lst
                Debug.print(String.Format(" * {0} : {1}", Path.GetFileName(item.FileName), item.guid))
            Next
        End If
        Debug.print("****************      END OF LIST      ****************")
    End Sub

    ''' <summary>
    ''' Builds a fixed-width text block of EXIF fields and shows it in an information box titled
    ''' with the file name. A null photo shows nothing.
    ''' </summary>
    Public Shared Sub showExif(ByVal photo As PhotoInfo)
        If photo IsNot Nothing Then
            With photo
                Dim strbuilder As New StringBuilder
                strbuilder.AppendLine("Time" & New String(" ", 20) & .getIntepretedexifDate)
                ' Dimensions appear only when both width and height are non-empty; otherwise "N/A"
                ' is shown.
                If .getIntepretedexifWidth <> String.Empty And .getIntepretedexifHeight <> String.Empty Then
                    strbuilder.AppendLine("Dimensions" & New String(" ", 8) & .getIntepretedexifWidth & " x " & .getIntepretedexifHeight & " px")
                Else
                    strbuilder.AppendLine("Dimensions" & New String(" ", 8) & "N/A")
                End If
                strbuilder.AppendLine("Camera" & New String(" ", 15) & .cameraManufacturer & " - " & .cameraModel)
                ' The "F" prefix, " mm" and " s" suffixes are added only when the value is not
                ' "N/A". For example, an aperture of 2.8 shows as "F2.8".
                strbuilder.AppendLine("Aperture" & New String(" ", 14) & CStr(IIf(.getIntepretedaperture <> "N/A", "F", String.Empty)) & .getIntepretedaperture)
                strbuilder.AppendLine("Focal Length" & New String(" ", 6) & .getIntepretedFocalLength & CStr(IIf(.getIntepretedFocalLength <> "N/A", " mm", String.Empty)))
                strbuilder.AppendLine("ISO" & New String(" ", 23) & .getIntepretedISO)
                strbuilder.AppendLine("Exposure" & New String(" ", 14) & .getIntepretedexposure & CStr(IIf(.getIntepretedexposure <> "N/A", " s", String.Empty)))
                MsgBox(strbuilder.ToString, MsgBoxStyle.Information, String.Format("Exif for photo {0}", Path.GetFileNameWithoutExtension(photo.FileName)))
            End With
        End If
    End Sub

    ''' <summary>
    ''' Encodes a Boolean as "1" or "0".
    ''' </summary>
    Public Shared Function boolToString(ByVal bool As Boolean) As String
        If bool Then Return "1" Else Return "0"
    End Function

    ''' <summary>
    ''' Opens the track file or folder that getGpxFilename resolves. When it returns Nothing, the
    ''' user has already been told why.
    ''' </summary>
    Public Shared Sub openGpxFileForFile(ByVal picturePath As String, ByVal exifDate As Date)
        Dim gpxFileName As String = getGpxFilename(picturePath, exifDate)
        If Not String.IsNullOrEmpty(gpxFileName) Then
            openWithDefaultProgram(gpxFileName)
        End If
    End Sub

    ''' <summary>
    ''' Builds a track path from settings and the photo date. It returns the full path when a file
    ''' or folder exists there, and Nothing otherwise. A zero-tick date, the default Date value, is
    ''' treated as having no date.
    ''' </summary>
    Public Shared Function getGpxFilename(ByVal picturePath As String, ByVal exifDate As Date, Optional ByVal allowMessages As Boolean = True) As String
        If exifDate.Ticks > 0 Then
            Dim gpxFileName As String = String.Empty

            ' The track template is either placed next to the picture or appended straight to
            ' gpx_track_directory. In the second case that setting must end with a separator
            ' itself.
            If My.Settings.gpx_track_in_picture_directory Then
                ' GetDirectoryName returns no separator at the end, so Combine adds one.
                gpxFileName = Path.Combine(Path.GetDirectoryName(picturePath), My.Settings.trackNaming)
            Else
                gpxFileName = My.Settings.gpx_track_directory & My.Settings.trackNaming
            End If
            ' Placeholders are filled from the photo date: on day 5, {D} becomes "5" and {DD}
            ' becomes "05". "{D}" never matches inside "{DD}", because "{D}" needs a closing brace
            ' right after the D.
            gpxFileName = gpxFileName.Replace("{D}", String.Format("{0:%d}", exifDate))
            gpxFileName = gpxFileName.Replace("{DD}", String.Format("{0:dd}", exifDate))
            gpxFileName = gpxFileName.Replace("{M}", String.Format("{0:%M}", exifDate))
            gpxFileName = gpxFileName.Replace("{MM}", String.Format("{0:MM}", exifDate))
            gpxFileName = gpxFileName.Replace("{YY}", String.Format("{0:yy}", exifDate))
            gpxFileName = gpxFileName.Replace("{YYYY}", String.Format("{0:yyyy}", exifDate))

            Try
                ' GetFullPath normalizes the result and throws on invalid characters in the built
                ' name. Those errors are reported and produce Nothing.
                gpxFileName = Path.GetFullPath(gpxFileName)
            Catch ex As Exception
                MsgBox("An error occured while trying to read the track file." & vbCrLf _
                     & "Error: " & ex.Message & vbCrLf _
                     & "File: " & gpxFileName, MsgBoxStyle.Information, "Impossible to load track")
                Return Nothing
            End Try

            ' Both an existing file and an existing folder count as found.
            If File.Exists(gpxFileName) Or IO.Directory.Exists(gpxFileName) Then
                Return gpxFileName
            Else
                If allowMessages Then
                    showMessage(String.Format("The loaded photo does not contain a valid date/time information\n{0}", gpxFileName))
                End If
                Return Nothing
            End If

        Else
            If allowMessages Then
                showMessage("The loaded photo does not contain a valid date/time information")
            End If
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Walks the control tree depth-first, adding each control before its children, so the result
    ''' holds every nested control and not only direct children.
    ''' </summary>
    Public Shared Function findcontrols(ByVal ctrl As Control) As List(Of Control)
        Dim colControls As New List(Of Control)
        For Each c As Control In ctrl.Controls
            colControls.Add(c)
            If c.HasChildren Then colControls.AddRange(findcontrols(c))
        Next
        Return colControls
    End Function

    Public Shared Function getAllowedExtensions() As String()
        ' The resource holds the allowed extensions as one "|"-separated string.
        Return My.Resources.definitions.ALLOWED_EXTENSIONS.Split("|")
    End Function

    ''' <summary>
    ''' Joins the extensions with "|" and adds "Folder" at the end. Substring(1) removes the leading
    ''' "|" that the loop produces.
    ''' </summary>
    Public Shared Function getShellExtensions() As String
        Dim shExtensions As String = ""
        For Each extension As String In getAllowedExtensions()
            shExtensions &= "|" & extension
        Next
        shExtensions &= "|Folder"

        Return shExtensions.Substring(1)
    End Function

    Public Shared Function getFileDialogExtensions() As String
        Dim shExtensions As String = ""
        For Each extension As String In getAllowedExtensions()
            ' Each extension adds an upper- and a lower-case mask, so ".JPG" gives ";*.JPG;*.jpg".
            shExtensions &= ";*" & extension & ";*" & extension.ToLower
        Next
        ' This drops the leading ';', so ".JPG|.PNG" becomes "*.JPG;*.jpg;*.PNG;*.png" (the lower-case
        ' masks for file systems that match case).
        Return shExtensions.Substring(1)
    End Function

    Public Shared Function getAppDataFolder() As String
        ' Returns the all-users application data folder, not the per-user one.
        Return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
    End Function

    ''' <summary>
    ''' Decrypts the stored Maps API key through Crypto.Decrypt into the box, or clears the box when
    ''' no key is saved.
    ''' </summary>
    Public Shared Sub setGoogleApiKeyToTextbox(ByRef txtbox As TextBox)
        If My.Settings.googleMaps_apiKey <> String.Empty Then
            txtbox.Text = Crypto.Decrypt(My.Settings.googleMaps_apiKey, "YOUR_ENCRYPTION_KEY")
        Else
            txtbox.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Same decryption as setGoogleApiKeyToTextbox, but the key is returned as a string; an empty
    ''' setting gives an empty string.
    ''' </summary>
    Public Shared Function getApiKey() As String
        If My.Settings.googleMaps_apiKey.Length > 0 Then
            Return Crypto.Decrypt(My.Settings.googleMaps_apiKey, "YOUR_ENCRYPTION_KEY")
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Upper-cases the whole name so that GetExtension yields, for example, ".JPG". This matches
    ''' only if the definitions list extensions in upper case with a leading dot.
    ''' </summary>
    Public Shared Function isValidImageFile(ByVal filename As String) As Boolean
        filename = filename.ToUpper

        Return getAllowedExtensions.Contains(System.IO.Path.GetExtension(filename))
    End Function

    Private Shared Sub addFileToListIfAllowed(ByVal filename As String, ByVal fileList As List(Of String))
        If isValidImageFile(filename) Then
            fileList.Add(filename)
        End If
    End Sub

    ''' <summary>
    ''' Expands a mixed list of paths, such as dropped items, into image files. Entries without an
    ''' extension are treated as folders and searched recursively; entries with one are kept if
    ''' their extension is allowed. Missing folders are skipped.
    ''' </summary>
    Public Shared Function getCompleteFileList(ByVal files As String()) As List(Of String)
        Dim returnFiles As New List(Of String)

        For Each item As String In files
            If Not Path.HasExtension(item) Then
                'no extension --> search for files in this folder
                If IO.Directory.Exists(item) Then
                    Debug.print("found directory: " & item)
                    ' AllDirectories includes every subfolder, so a large tree can take a long
                    ' time and raises an exception on an inaccessible folder.
                    For Each foundFile As String In IO.Directory.GetFiles(item, "*.*", IO.SearchOption.AllDirectories)
                        If isValidImageFile(foundFile) Then
                            addFileToListIfAllowed(foundFile, returnFiles)
                        End If
                    Next
                End If
            Else
                'has extension - add it to the list
                Debug.print("found file: " & item)
                addFileToListIfAllowed(item, returnFiles)
            End If
        Next

        Return returnFiles
    End Function

    ''' <summary>
    ''' Null or empty text leaves the clipboard unchanged. Clipboard errors, for example when
    ''' another process holds it, are shown as a warning.
    ''' </summary>
    Public Shared Sub copyToClipboard(ByVal text As String)
        Try
            If text IsNot Nothing AndAlso text.Length > 0 Then
                Clipboard.SetText(text)
            End If
        Catch ex As Exception
            MessageBox.Show("An error occured while setting the clipboard: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Callers can write a literal "\n" (backslash and n) in messages; it is turned into a real
    ''' line break here. Null is shown as an empty box.
    ''' </summary>
    Public Shared Sub showMessage(ByVal message As String)
        If message Is Nothing Then message = ""
        message = message.Replace("\n", System.Environment.NewLine)
        MessageBox.Show(message, "Photo GPS Extract", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Public Shared Sub showCoordinatesInGoogleMaps(ByVal location As coordinate)
        If location IsNot Nothing Then
            ' InvariantCulture keeps a '.' decimal separator in the coordinates, so 51.5 never
            ' becomes "51,5" in the URL.
            Dim url As String = String.Format(Globalization.CultureInfo.InvariantCulture, googleMapsURL, location.latitude, location.longitude)
            If url.Length > 0 Then
                openWithDefaultProgram(url)
            Else
                showMessage("Error: the configured Google Maps URL could not be found")
            End If
        Else
            showMessage("Error calling the showCoordinatesInGoogleMaps function: parameter is NULL")
        End If
    End Sub

    ''' <summary>
    ''' Returns the chosen folder through the ByRef argument and True. It first offers a folder path
    ''' found on the clipboard, then falls back to a folder browser preset to the default folder. It
    ''' returns False when the dialog is cancelled.
    ''' </summary>
    Public Shared Function askDataFolder(ByRef folder As String) As Boolean

        Try
            If Clipboard.ContainsText Then
                Dim text As String = Clipboard.GetText()
                ' Any clipboard text naming an existing folder triggers the question; answering No
                ' falls through to the dialog.
                If Directory.Exists(text) AndAlso askYesNoQuestion(String.Format("The clipboard contains a path '{0}. Read the files from this path?", text), "Path detected") Then
                    folder = text
                    Return True
                End If
            End If
        Catch ex As Exception
            'silently ignore exceptions with the clipboard
        End Try

        Using folderDlg As New FolderBrowserDialog
            With folderDlg
                If Directory.Exists(My.Settings.defaultFolder) Then
                    'directory exists - select it
                    .SelectedPath = My.Settings.defaultFolder
                End If
                If .ShowDialog() = DialogResult.OK Then
                    folder = .SelectedPath
                    Return True
                End If
            End With
        End Using
        Return False
    End Function

    ''' <summary>
    ''' The dialog shows Yes, No and Cancel, with Cancel as the default button; only Yes returns
    ''' True.
    ''' </summary>
    Public Shared Function askYesNoQuestion(ByVal message As String, ByVal title As String) As Boolean
        message = message.Replace("\n", System.Environment.NewLine)
        Return MessageBox.Show(message, title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button3) = DialogResult.Yes
    End Function

End Class
