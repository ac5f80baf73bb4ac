Imports System.Text
Imports System.Globalization
Imports System.IO
Imports System.Xml.Linq
Imports System.Math
Imports System.IO.Compression
Imports System.Runtime.InteropServices
Imports System.Collections.ObjectModel
Imports System.Security.Permissions
Imports System.Xml


''' <summary>
''' Works on its own copy of the photo list; the map formats drop photos without a location from
''' that copy before exporting.
''' </summary>
Public Class Exporter

    Enum ExportType
        EXPORT_CSV
        COPY_CSV
        EXPORT_HTML
        EXPORT_KML
        EXPORT_GPX
        EXPORT_KMZ
    End Enum

    Public Property loadedList As New List(Of PhotoInfo)
    Public Property enableGpsDecoder As Boolean = False

    Public Property useFullPath As Boolean
    Private allowExtensionConversion As Boolean = False

    Private Sub removePhotosWithoutCoordinates()
        ' Walks backwards so RemoveAt does not shift entries still to be visited; Nothing entries
        ' are dropped as well.
        For i As Integer = loadedList.Count - 1 To 0 Step -1
            If loadedList(i) IsNot Nothing Then
                If Not loadedList(i).hasLocation Then
                    loadedList.RemoveAt(i)
                End If
            Else
                loadedList.RemoveAt(i)
            End If
        Next
    End Sub

    Private Function exportRequiresGPSLocations([type] As ExportType) As Boolean
        Select Case [type]
            Case ExportType.EXPORT_CSV, ExportType.COPY_CSV
                Return False

            Case ExportType.EXPORT_GPX
                Return True

            Case ExportType.EXPORT_HTML
                Return True

            Case ExportType.EXPORT_KML
                Return True

            Case ExportType.EXPORT_KMZ
                Return True

            Case Else
                print("Unhandled item in exportRequiresGPSLocations")
                Return False
        End Select
    End Function

    Private Function photoCount() As Integer
        If loadedList IsNot Nothing Then
            Return loadedList.Count
        Else
            Return 0
        End If
    End Function

    Private Function dataMatchesRequirements([type] As ExportType) As Boolean
        Dim count As Integer = countImagesWithLocations()
        ' Only CSV and COPY_CSV may export photos without coordinates. Example: with zero located
        ' photos this is True for those two types and False for every other.
        Return count > 0 OrElse (count = 0 AndAlso Not exportRequiresGPSLocations([type]))
    End Function

    Private Function countImagesWithLocations() As Integer
        Dim count As Integer
        If loadedList Is Nothing Then
            count = 0
        Else
            For Each photo In loadedList
                If photo IsNot Nothing AndAlso photo.hasLocation Then
                    count += 1
                End If
            Next
        End If
        Return count
    End Function

    ' Since we want to receive the photos with the corrected GPS coordinates, we ask for the list directly (not using the main GUI)
    Public Sub New(photos As List(Of PhotoInfo))
        ' A new list is built so removePhotosWithoutCoordinates never removes items from the
        ' caller's list.
        loadedList = New List(Of PhotoInfo)
        If photos IsNot Nothing Then
            For Each item In photos
                loadedList.Add(item.clone)
            Next
        End If
    End Sub

    ''' <summary>
    ''' This is the main procedure which asks for a filename (if necessary) and calls
    ''' the necessary export procedure.
    ''' </summary>
    ''' <param name="kindOfExport">Defines what format to export to</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function doExport(kindOfExport As ExportType) As Boolean
        Dim success As Boolean
        ' Make sure we have photos loaded to export
        Dim targetFile As String = String.Empty
        ' The checks and option dialogs come before the save dialog, so a cancelled or impossible
        ' export never asks for a file name. Each Exit Function returns False.
        If photoCount() = 0 Then
            showMessage("Unable to export the data: there are no loaded photos.")
            Return False
        End If
        If My.Settings.useTime AndAlso kindOfExport = ExportType.EXPORT_GPX Then
            ' GPX format: we ask for the timezone first
            Using frm As New frmSetTimeZone
                If frm.ShowDialog <> DialogResult.OK Then
                    Exit Function
                End If
            End Using
        End If

        ' Do we need to look for the GPS data
        If kindOfExport = ExportType.COPY_CSV OrElse kindOfExport = ExportType.EXPORT_CSV Then
            ' no : let's make sure we know what fields must be filled.
            If Not (askDataFieldsIfRequired) Then
                ' nothing will be done
                Exit Function
            End If
        End If

        If Not dataMatchesRequirements(kindOfExport) Then
            MsgBox("Unable to export the data: there aren't any GPS coordinates. Make sure you select photos with GPS coordinates.", vbOKOnly + MsgBoxStyle.Information, "Unable to export")
            Exit Function
        End If

        ' Ask for the exact filename (if necessary)
        If Not askFilename(kindOfExport, targetFile) Then
            Exit Function
        End If

        ' At this stage, export can begin.
        ' Export to the selected format
        Select Case kindOfExport
            Case ExportType.EXPORT_CSV
                success = exportToCSV(targetFile)

            Case ExportType.COPY_CSV
                ' targetFile stays empty for the clipboard, so success is forced to False to skip
                ' the open-file prompt.
                copyToCSV(False)
                success = False

            Case ExportType.EXPORT_GPX
                ' Only the map formats drop photos without a location; CSV keeps them.
                removePhotosWithoutCoordinates()
                success = exportToGPX(targetFile)

            Case ExportType.EXPORT_HTML
                removePhotosWithoutCoordinates()
                success = exportToHTML(targetFile)

            Case ExportType.EXPORT_KML
                removePhotosWithoutCoordinates()
                success = exportToKML(targetFile)

            Case ExportType.EXPORT_KMZ
                removePhotosWithoutCoordinates()
                ' exportToKMZ_ always returns False, so no open-file prompt follows here; the KMZ
                ' work is handed to frmExportKMZ.
                success = exportToKMZ_(targetFile)
        End Select

        If success Then
            ' offer to open this file
            openSavedFile(targetFile)
        End If
        Return success
    End Function


    Public Function askFilename(kindOfExport As ExportType, ByRef filename As String) As Boolean

        ' The clipboard needs no file; filename is left unchanged.
        If kindOfExport = ExportType.COPY_CSV Then Return True

        ' Ask the user to specify the filename
        Using dlg As New SaveFileDialog
            With dlg
                .Title = "Select the desired file to export the data to"
                .OverwritePrompt = True
                .Filter = getDialogFilterForType(kindOfExport)
                ' show dialog
                If dlg.ShowDialog = DialogResult.OK Then
                    filename = .FileName
                    Return True
                Else
                    Return False
                End If
            End With
        End Using
    End Function

    Private Function getDialogFilterForType(kindOfExport As ExportType) As String
        Select Case kindOfExport
            Case ExportType.EXPORT_CSV
                Return "Comma Separated Values File (*.CSV)|*.csv"

            Case ExportType.EXPORT_GPX
                Return "GPS eXchange Format Files (*.GPX)|*.gpx"

            Case ExportType.EXPORT_HTML
                Return "Webpage (*.HTML)|*.html"

            Case ExportType.EXPORT_KML
                Return "Google Earth KML File (*.KML)|*.kml"

            Case ExportType.EXPORT_KMZ
                Return "Google Earth KMZ File (*.KMZ)|*.kmz"

            Case Else
                Return "*.*"
        End Select
    End Function

    ''' <summary>
    ''' Asks if the user wants to open the recently saved file and, if so, launches Windows
    ''' default application to process this file.
    ''' </summary>
    ''' <param name="filename">The full path to the file that was recenty created</param>
    ''' <returns>True if the file was opened, false otherwise</returns>
    ''' <remarks></remarks>
    Public Function openSavedFile(filename As String) As Boolean
        ' DefaultButton3 makes Cancel the default; only Yes opens the file.
        If MsgBox("The data has been exported. Do you want to open the file with its default application?", MsgBoxStyle.Information + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "Open File?") = MsgBoxResult.Yes Then
            Try
                Process.Start(filename)
                Return True
            Catch ex As Exception
                MsgBox("Unable to open the file: " & ex.Message, MsgBoxStyle.Exclamation + vbOKOnly, "Unable to open file")
                Return False
            End Try
        End If
        Return False
    End Function

    Public Function exportToKMZ_(filename As String) As Boolean
        ' Cancelling the batch options dialog skips the KMZ form entirely.
        Using frm As New frmBatchOptions(frmBatchOptions.currentMode.MODE_KMZ)
            If frm.ShowDialog = DialogResult.OK Then
                Using frm2 As New frmExportKMZ(filename, loadedList)
                    frm2.includeTimeStamp = frm.includeTimeStamp
                    frm2.ShowDialog()
                End Using
            End If
        End Using
        Return False
    End Function

    Public Function exportToGPX(filename As String) As Boolean
        Try
            ' 1. load the template from resources
            Dim template As String = getAppPath() & My.Resources.definitions.TEMPLATE_EXPORT_GPX

            ' 2. open the template GPX file (in utf-8)
            Using sourcefile As New StreamReader(template, Encoding.UTF8)
                ' Encoding.UTF8 carries a preamble, so StreamWriter writes a byte-order mark when
                ' that setting is chosen; the template itself is always read as UTF-8.
                Using targetFile As New StreamWriter(filename, False, getEncodingForText(My.Settings.encodingGpx))
                    ' 4. copy all lines as such, except the one containing placeholder variables
                    Do Until sourcefile.EndOfStream
                        ' The placeholder must fill the whole line, without surrounding spaces, to
                        ' be replaced.
                        Dim templateLine As String = sourcefile.ReadLine

                        ' 5. write the content
                        If templateLine = "{CONTENTS}" Then
                            targetFile.WriteLine(getGPXdata)
                        Else
                            targetFile.WriteLine(templateLine)
                        End If

                    Loop
                    targetFile.Close()
                End Using
                sourcefile.Close()
            End Using
            Return True

        Catch ex As Exception
            MsgBox("An error occured while generating a GPX file: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' This only formats; no conversion happens here, so the caller must pass a UTC value for the
    ''' trailing Z to be true.
    ''' </summary>
    Public Function getTimeStamp(localTime As Date) As String
        ' format YYYY-MM-DD T HH:mm:ss Z

        Return String.Format("{0:yyyy-MM-dd}T{0:HH:mm:ss}Z", localTime)
    End Function

    Public Function convertToUTC(localTime As Date, timezone As TimeZoneInfo) As Date
        ' source: http://www.codecodex.com/wiki/Retrieve_a_list_of_time-zones

        localTime = DateTime.SpecifyKind(localTime, DateTimeKind.Unspecified)
        ' Kind is forced to Unspecified first because ConvertTimeToUtc throws for a Local-kind
        ' value paired with a zone other than the local one; the value is then read as wall-clock
        ' time in timezone. Example: 12:00 in a UTC+2 zone gives 10:00. On failure, such as a time
        ' skipped by a daylight-saving change, the unconverted time is returned.
        Try
            Return TimeZoneInfo.ConvertTimeToUtc(localTime, timezone)
        Catch ex As Exception
            print("skipping : local time conversion failed")
            Return localTime
        End Try
    End Function

    ''' <summary>
    ''' The zone is found by its Id (display names repeat under Mono); TimeZoneInfo.Local is
    ''' returned when none match, e.g. for an empty setting.
    ''' </summary>
    Public Function getTimeZoneInfoFromName(name As String) As TimeZoneInfo
        ' default value
        getTimeZoneInfoFromName = TimeZoneInfo.Local

        For Each tmpTz In TimeZoneInfo.GetSystemTimeZones()
            If tmpTz.Id = name Then
                getTimeZoneInfoFromName = tmpTz
            End If
        Next

    End Function

    Private Function getGPXdata() As String
        Dim timeData As String = String.Empty
        Dim buff As New StringBuilder
        Dim tz As TimeZoneInfo

        ' 3. generate the whole body of the gpx file
        If My.Settings.useWindowsTimeZone Then
            tz = TimeZoneInfo.Local
        Else
            tz = getTimeZoneInfoFromName(My.Settings.selectedTimeZone)
        End If

        ' Track points need the trk/trkseg wrapper; waypoints are written without it.
        If Not My.Settings.exportGPXasWayPoints Then
            buff.AppendLine("<trk>")
            buff.AppendLine("<trkseg>")
        End If

        For Each photo In loadedList
            Dim photoLat As String = photo.internalLatitude
            Dim photoLng As String = photo.internalLongitude
            ' Dir returns only the file name, and an empty string when the file no longer exists
            ' on disk. The name is escaped for the XML it goes into.
            Dim filename As String = System.Security.SecurityElement.Escape(Dir(photo.FileName))

            ' The time zone only matters here: exifDate is read as wall-clock time in that zone
            ' and written in UTC.
            If My.Settings.useTime Then
                Dim dt As Date
                dt = photo.exifDate
                dt = convertToUTC(dt, tz)
                timeData = String.Format("<time>{0:yyyy-MM-dd}T{0:HH:mm:ss}Z</time>", dt)
            Else
                timeData = String.Empty
            End If

            If My.Settings.exportGPXasWayPoints Then
                buff.AppendLine(String.Format("<wpt lat=""{0}"" lon=""{1}"">{3}<name>{2}</name></wpt>", photoLat, photoLng, filename, timeData))
            Else
                buff.AppendLine(String.Format("<trkpt lat=""{0}"" lon=""{1}"">{3}<name>{2}</name></trkpt>", photoLat, photoLng, filename, timeData))
            End If

        Next

        If Not My.Settings.exportGPXasWayPoints Then
            buff.AppendLine("</trkseg>")
            buff.AppendLine("</trk>")
        End If

        Return buff.ToString

    End Function

    Public Function copyToCSV(Optional showFullPath As Boolean = False) As Boolean
        Try
            Dim data As New StringBuilder
            Dim tempFile As String

            ' GetTempFileName creates an empty file; exportToCSV overwrites it so the clipboard
            ' gets the same separator and quoting as a saved CSV.
            tempFile = System.IO.Path.GetTempFileName
            Dim copied As Boolean = exportToCSV(tempFile)
            If copied Then
                Using srcFile As New StreamReader(tempFile, getEncodingForText(My.Settings.encodingCsv))
                    While Not srcFile.EndOfStream
                        data.AppendLine(srcFile.ReadLine)
                    End While
                    Clipboard.SetText(data.ToString)

                    MsgBox("The CSV data has been copied to your clipboard.", MsgBoxStyle.Information + vbOKOnly, "CSV Data copied")

                    srcFile.Close()
                End Using
            End If
            If File.Exists(tempFile) Then File.Delete(tempFile)

            Return copied

        Catch ex As Exception
            MsgBox("An error occured while generating the CSV data: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
            Return False
        End Try
    End Function

    Public Shared Function getHtmlCharSet(encoding As String) As String
        ' WebName gives the IANA name, e.g. "utf-8" for UTF-8.
        Return String.Format("<meta charset=""{0}"">", getEncodingForText(encoding).WebName)
    End Function
    Public Shared Function getXmlProlog(encoding As String) As String
        Return String.Format("<?xml version=""1.0"" encoding=""{0}""?>", getEncodingForText(encoding).WebName)
    End Function

    ''' <summary>
    ''' Unknown or empty names fall back to Encoding.Default, the system ANSI code page on .NET
    ''' Framework.
    ''' </summary>
    Public Shared Function getEncodingForText(encodingText As String) As Encoding
        Select Case encodingText
            Case "System Default"
                Return Encoding.Default
            Case "ASCII"
                Return Encoding.ASCII
            Case "UNICODE"
                Return Encoding.Unicode
            Case "UTF-7"
                Return Encoding.UTF7
            Case "UTF-8"
                Return Encoding.UTF8
            Case "UTF-32"
                Return Encoding.UTF32
            Case Else
                Return Encoding.Default
        End Select
    End Function

    Private Function askDataFieldsIfRequired() As Boolean
        ' The field picker appears only when Ctrl is held as the export starts; otherwise the
        ' saved field settings are used as they are.
        If My.Computer.Keyboard.CtrlKeyDown Then
            ' Ctrl key is pressed - let's ask for the fields
            Using frm As New frmCSVfields
                Return (frm.ShowDialog = DialogResult.OK)
            End Using
        Else
            Return True
        End If
    End Function

    Public Function exportToCSV(filename As String) As Boolean
        ' this method writes the CSV data to the given file (also used to copy them to the clipboard)

        Try
            Dim sourceFile As StreamWriter
            sourceFile = New StreamWriter(filename, False, getEncodingForText(My.Settings.encodingCsv))

            ' Write the 1st line only if user wants the headers
            If My.Settings.csvIncludeHeaders Then
                ' Columns must be added in the same order and under the same settings as in the
                ' rows below; any new field needs both places.
                Dim headerList As New Collection
                With headerList
                    ' Fields the user wants to be part of the created CSV file
                    .Add("Filename") ' this one cannot be deselected from the options

                    If My.Settings.csvField_Latitude Then .Add("Latitude")
                    If My.Settings.csvField_Longitude Then .Add("Longitude")
                    If My.Settings.csvField_elevation Then .Add("Elevation")
                    If My.Settings.csvField_direction Then .Add("Direction")
                    If My.Settings.csvField_CaptureDate Then .Add("CaptureDate")
                    If My.Settings.csvField_width Then .Add("Width")
                    If My.Settings.csvField_height Then .Add("Height")
                    If My.Settings.csvField_FocalLength Then .Add("Focal length")
                    If My.Settings.csvField_Shutter Then .Add("Shutter time")
                    If My.Settings.csvField_Aperture Then .Add("Aperture")
                    If My.Settings.csvField_ISO Then .Add("ISO")
                    If My.Settings.csvField_distFromPrevious Then .Add("Dist. from prev")
                End With
                ' and write them in the CSV
                sourceFile.WriteLine(makeCSVline(headerList))
            End If

            Dim previousPhoto As PhotoInfo = Nothing
            For Each photo In loadedList
                Dim newLine As New Collection
                With newLine
                    ' handle the 1st column separately (since it's always present)
                    If useFullPath Then
                        ' file path should be as complete as possible
                        .Add(photo.FileName)
                    Else
                        If My.Settings.csvUsesRelativePaths Then
                            ' only the filename is expected (not the full path)
                            .Add(System.IO.Path.GetFileName(photo.FileName))
                        Else
                            ' whatever was used to add the photo to Photo GPS Extract
                            .Add(photo.FileName)
                        End If

                    End If

                    ' Now handle the optional data (if the user wants them in the resulting CSV)
                    If My.Settings.csvField_Latitude Then .Add(photo.getFormattedLatitude(My.Settings.GPS_Format, True))
                    If My.Settings.csvField_Longitude Then .Add(photo.getFormattedLongitude(My.Settings.GPS_Format, True))
                    If My.Settings.csvField_elevation Then .Add(photo.getFormattedElevation(My.Settings.elevationInMeter, False))
                    If My.Settings.csvField_direction Then
                        ' An empty cell keeps the column count aligned when the photo has no true
                        ' direction.
                        If photo.hasTrueDirection Then
                            .Add(photo.getFormattedDirection(My.Settings.DIRECTION_Format, False))
                        Else
                            .Add("")
                        End If
                    End If
                    If My.Settings.csvField_CaptureDate Then .Add(photo.getIntepretedexifDate)
                    If My.Settings.csvField_width Then .Add(photo.getIntepretedexifWidth)
                    If My.Settings.csvField_height Then .Add(photo.getIntepretedexifHeight)
                    If My.Settings.csvField_FocalLength Then .Add(photo.getIntepretedFocalLength)
                    If My.Settings.csvField_Shutter Then .Add(photo.getIntepretedexposure)
                    If My.Settings.csvField_Aperture Then .Add(photo.getIntepretedaperture)
                    If My.Settings.csvField_ISO Then .Add(photo.getIntepretedISO)
                    If My.Settings.csvField_distFromPrevious Then
                        ' Compute the distance from the previous photo (if any)
                        If previousPhoto Is Nothing Then
                            ' The first row has no predecessor and gets 0.
                            .Add("0")
                        Else
                            ' The distance is treated as kilometres and a missing one becomes 0.
                            ' Example: 0.25 gives "250.000" in metres, or 0.25 × 1000 × 3.28084 =
                            ' "820.210" in feet, written with the current culture's decimal
                            ' separator.
                            Dim g As Double = photo.distanceTo(previousPhoto).GetValueOrDefault
                            ' Three decimals will be provided to the data
                            If My.Settings.unit_metric Then
                                g = g * 1000
                                .Add(g.ToString("0.000"))
                            Else
                                ' convert km into feet
                                g = g * 1000 * 3.28084
                                .Add(g.ToString("0.000"))
                            End If
                        End If

                    End If
                End With

                ' update the reference (to detect moving between photos)
                previousPhoto = photo

                ' write this entry
                sourceFile.WriteLine(makeCSVline(newLine))
            Next

            sourceFile.Close()
            Return True

        Catch ex As Exception
            MsgBox("An error occured while generating the CSV file: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
            Return False
        End Try

    End Function

    Private Function makeCSVline(variables As Collection) As String
        Dim data As String = String.Empty
        Dim FSep As String
        ' csvMaxCompatible forces a comma; otherwise the culture's list separator is used, e.g.
        ' ";" in cultures where the comma is the decimal separator.
        If My.Settings.csvMaxCompatible Then
            FSep = ","
        Else
            FSep = CultureInfo.CurrentCulture.TextInfo.ListSeparator
        End If


        For Each item As String In variables
            If data = String.Empty Then
                data = delimitIfNecessary(item)
            Else
                data = data & FSep & delimitIfNecessary(item)
            End If
        Next

        Return data
    End Function

    Private Function delimitIfNecessary(text As String) As String
        ' Nothing is written as an empty field.
        If text Is Nothing Then text = String.Empty

        ' Each quote is doubled and the whole field wrapped, e.g. a"b becomes "a""b".
        If text.Contains(Chr(34)) Then
            ' double potential double-quotes in the text itself
            text = text.Replace(Chr(34), New String(Chr(34), 2))

            Return betweenQuotes(text)

        ElseIf text.Contains(",") Then
            ' add double quotes arount the text
            Return betweenQuotes(text)

        ElseIf text.Trim <> text Then
            ' Leading or trailing whitespace is quoted so readers that trim fields keep it.
            Return betweenQuotes(text)
        Else
            Return text
        End If
    End Function

    Private Function betweenQuotes(text As String) As String
        Return """" & text & """"
    End Function

    Private Function getHtmlTemplateFile() As String
        If My.Settings.useInternalHtmlTemplate Then
            ' use standard (internal) HTML template
            Return getAppPath() & My.Resources.definitions.TEMPLATE_EXPORT_HTML
        Else
            ' use user-provided (customized) HTML template
            Return My.Settings.externalHtmlTemplate
        End If
    End Function


    Private Sub GenerateHtmlMap(templateFile As String, filename As String, photos As List(Of PhotoInfo))
        Dim mapContents As String = File.ReadAllText(templateFile)
        Dim newMarkers As New Text.StringBuilder
        For Each photo In photos
            ' The template must define map and bounds and contain {MARKERS}. Names are
            ' HTML-encoded for the tooltip and popup markup, then escaped for the single-quoted
            ' JavaScript string. Redeclaring var marker on each pass is valid JavaScript.
            newMarkers.AppendLine(String.Format("var marker = L.marker([{0}, {1}]).addTo(map)
                              .bindTooltip('{2}').openTooltip()
                              .bindPopup('{3}');
                              bounds.push(marker.getLatLng());", photo.getLocation.getLatitudeS(), photo.getLocation.getLongitudeS, toJsString(System.Net.WebUtility.HtmlEncode(photo.getShortFilename)), toJsString(System.Net.WebUtility.HtmlEncode(photo.getShortFilename))))
        Next
        ' Only the {MARKERS} placeholder is replaced; File.WriteAllText writes UTF-8 without a
        ' byte-order mark.
        mapContents = mapContents.Replace("{MARKERS}", newMarkers.ToString)
        File.WriteAllText(filename, mapContents)
    End Sub

    Private Function toJsString(text As String) As String
        If text Is Nothing Then Return String.Empty
        Dim sb As New StringBuilder
        For Each c As Char In text
            Dim code As Integer = AscW(c)
            If c = "\"c OrElse c = "'"c OrElse c = """"c OrElse c = "<"c OrElse c = ">"c OrElse c = "&"c OrElse code < 32 OrElse code = &H2028 OrElse code = &H2029 Then
                sb.Append("\u").Append(code.ToString("x4", CultureInfo.InvariantCulture))
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString
    End Function

    Public Function exportToHTML(targetFile As String) As Boolean
        Try
            Dim templateFile As String = getHtmlTemplateFile()
            GenerateHtmlMap(templateFile, targetFile, loadedList)

            Return True
        Catch ex As Exception
            showMessage(String.Format("An error occured while generate the HTML file: {0}", ex.Message))
            Return False
        End Try
    End Function

    Private Function getVariable(photo As PhotoInfo, itemIndex As Integer) As String
        Dim result As String
        result = My.Settings.htmlTemplateVariable
        ' An empty setting becomes '' so the generated addMarker call still receives a fourth
        ' argument.
        If result = String.Empty Then result = "''"
        ' Longer variables are replaced before their prefixes ($FILE_ABSOLUTE and $FILE_RELATIVE
        ' before $FILE, $LATITUDE before $LAT); reordering would leave fragments such as _ABSOLUTE
        ' behind. Spaces become %20 for use in links.
        result = result.Replace("$FILE_ABSOLUTE", convertToLowerCase(photo.FileName.Replace(" ", "%20")))
        result = result.Replace("$FILE_RELATIVE", Dir(convertToLowerCase(photo.FileName)).Replace(" ", "%20"))
        result = result.Replace("$FILE", convertToLowerCase(photo.FileName.Replace(" ", "%20")))
        result = result.Replace("$LATITUDE", photo.getFormattedLatitude(My.Settings.GPS_Format, False))
        result = result.Replace("$LONGITUDE", photo.getFormattedLongitude(My.Settings.GPS_Format, False))
        result = result.Replace("$LAT", photo.internalLatitude)
        result = result.Replace("$LNG", photo.internalLongitude)
        result = result.Replace("$CAMERA", photo.cameraModel)
        result = result.Replace("$ELEVATION", photo.getFormattedElevation(My.Settings.elevationInMeter, True))
        result = result.Replace("$DIRECTION", photo.getFormattedDirection(My.Settings.DIRECTION_Format, True))
        result = result.Replace("$DATE", photo.getIntepretedexifDate)
        result = result.Replace("$FOCALLENGTH", photo.getIntepretedFocalLength)
        result = result.Replace("$SHUTTER", photo.getIntepretedexposure)
        result = result.Replace("$APERTURE", photo.getIntepretedaperture)
        result = result.Replace("$ISO", photo.getIntepretedISO)
        result = result.Replace("$TRUE_WIDTH", photo.getIntepretedexifWidth)
        result = result.Replace("$TRUE_HEIGHT", photo.getIntepretedexifHeight)
        result = result.Replace("$COMMENT", photo.comment)
        result = result.Replace("$COUNTER", getCounterValue(itemIndex))
        Return result
    End Function

    Private Function getEntriesJScode() As String
        Dim result As New System.Text.StringBuilder

        ' A dot decimal separator is forced so numeric arguments stay valid JavaScript in any
        ' culture.
        Dim numberFormat As New NumberFormatInfo
        numberFormat.NumberDecimalSeparator = "."

        ' The counter is 1-based and feeds $COUNTER through getVariable.
        Dim counter As Integer = 0
        For Each photo In loadedList
            counter = counter + 1
            result.AppendLine(String.Format(numberFormat, "addMarker({0},{1},'{2}',{3});", photo.internalLatitude, photo.internalLongitude, toJsString(System.IO.Path.GetFileName(photo.FileName)), getVariable(photo, counter)))
        Next
        Return result.ToString
    End Function

    Public Function exportToKML(filename As String) As Boolean
        allowExtensionConversion = False
        ' With VB precedence this reads (Not local) Or (local And relative): the check runs unless
        ' the photos are local and linked by full path.
        If Not My.Settings.kmlFilesOnLocalComputer Or My.Settings.kmlFilesOnLocalComputer And My.Settings.kmlUsesRelativePaths Then
            ' Answering Yes sets kmlBugFix and stops further prompts; No leaves it False, so the
            ' question returns on the next KML export; Cancel aborts the export.
            If listContainsUppercaseExtensions() And Not My.Settings.kmlBugFix Then
                ' This dialog must be displayed only once, though. Hence the usage of the kmlBugFix setting
                Dim response As Integer = MsgBox("Photo GPS Extract detected the file extension of some pictures are not completely lowercase (JPG instead of jpg). Google Earth has a bug that prevents it from displaying these pictures correctly." & vbCrLf & vbCrLf &
                                                 "Photo GPS Extract can automatically correct this by converting all file extensions to their lowercase equivalent. This conversion will only be done inside the generated .KML file. The physical .JPG files on your hard disk remain unchanged." & vbCrLf & vbCrLf &
                                                 "Do you want to enable this automatic correction? (recommended)", vbYesNoCancel + vbInformation + vbDefaultButton3, "Important information regarding .jpg extensions")
                If response = vbCancel Then
                    ' skip export
                    Return False
                End If
                ' else, if the user accepted the conversions, then remember this permission
                My.Settings.kmlBugFix = (response = vbYes)
            End If
        End If

        ' Get the placemark options
        Dim frm2 = New frmBatchOptions(frmBatchOptions.currentMode.MODE_KML)
        frm2.addressResolverActive = enableGpsDecoder
        ' Cancel returns False; the dialog's includeTimeStamp decides whether TimeStamp elements
        ' are written.
        If frm2.ShowDialog <> DialogResult.OK Then
            Return False
        Else
            Return writeKMLFile(filename, frm2.includeTimeStamp, False)
        End If
    End Function

    Public Function exportToKMZ(filename As String, includeTimeStamp As Boolean) As Boolean
        Return writeKMLFile(filename, includeTimeStamp, True)
    End Function

    Private Function getCounterValue(currentSequenceNumber As Integer) As String
        Dim masque As String = My.Settings.batchAutoNumMask
        Dim NbDigits As Integer = My.Settings.batchAutoNumDigits
        ' {SEQ} becomes a zero-padded format item. Example: mask "IMG_{SEQ}" with 4 digits and
        ' value 7 gives "IMG_0007"; 0 digits gives plain "7". Any other brace in the mask is read
        ' by String.Format, so literal braces must be doubled.
        Return String.Format(masque.Replace("{SEQ}", "{0:" & New String("0", NbDigits) & "}"), currentSequenceNumber)
    End Function


    Private Function getKmzLink(photo As PhotoInfo) As String
        ' The image is referenced by photo.guid with a .jpg extension, not by its file name.
        Return String.Format("<img src='{0}.jpg' />", photo.guid)
    End Function

    Private Function writeKMLFile(filename As String, includeTimeStamp As Boolean, isKMZ As Boolean) As Boolean
        ' Local is the default; the zone setting is consulted only when timestamps are written.
        Dim tz As TimeZoneInfo = TimeZoneInfo.Local
        If includeTimeStamp Then
            ' get timezone setting
            If My.Settings.useWindowsTimeZone Then
                tz = TimeZoneInfo.Local
            Else
                tz = getTimeZoneInfoFromName(My.Settings.selectedTimeZone)
            End If
        End If

        ' please specify the hosting URL and if files are hosted on local computer.
        Dim kmlHostingURL As String = My.Settings.kmlHostingURL
        Dim kmlHostedLocally As Boolean = My.Settings.kmlFilesOnLocalComputer
        Dim kmlicons As String = My.Settings.googleEarth_placemark_icon

        ' The Placemark templates below use no namespace and are spliced in as text, so they take
        ' this default namespace; added as XElements they would be written with an empty xmlns
        ' instead.
        Dim root As New XElement(XName.Get("kml", "http://earth.google.com/kml/2.0"))
        root.Add(New XAttribute(XName.Get("xmlns", ""), "http://earth.google.com/kml/2.0"))

        root.Add(
                    New XElement(XName.Get("Document", "http://earth.google.com/kml/2.0"),
                        New XElement(XName.Get("name", "http://earth.google.com/kml/2.0"), "Photo GPS Extract - $FILE"),
                        New XElement(XName.Get("open", "http://earth.google.com/kml/2.0"), "1"),
                        New XElement(XName.Get("Style", "http://earth.google.com/kml/2.0"),
                                    New XAttribute(XName.Get("id", ""), "Photo"),
                                    New XElement(XName.Get("geomScale", "http://earth.google.com/kml/2.0"), "1.6"),
                                    New XElement(XName.Get("IconStyle", "http://earth.google.com/kml/2.0"),
                                                New XElement(XName.Get("color", "http://earth.google.com/kml/2.0"), "ff00ffff"),
                                                New XElement(XName.Get("Icon", "http://earth.google.com/kml/2.0"),
                                                            New XElement(XName.Get("href", "http://earth.google.com/kml/2.0"), "$ICON")
                                                            )
                                            )
                                ),
                        New XElement(XName.Get("Folder", "http://earth.google.com/kml/2.0"),
                            New XElement(XName.Get("name", "http://earth.google.com/kml/2.0"), "Photo GPS Extract"),
                            New XElement(XName.Get("open", "http://earth.google.com/kml/2.0"), "Photo GPS Extract"),
                            New XElement(XName.Get("ENTRIES", "http://earth.google.com/kml/2.0"))
                        )
                    )
                )
        ' add the ITEMS template, containing the Placemark definitions
        Dim templateAfterEntries As New XElement(XName.Get("Placemark", ""),
                    New XElement(XName.Get("description", ""), New XCData("$XDATA")),
                    New XElement(XName.Get("Snippet", "")),
                    New XElement(XName.Get("Style", ""),
                                New XElement(XName.Get("IconStyle", ""),
                                    New XElement(XName.Get("heading", ""), "$BEARING")
                                )
                            ),
                    New XElement(XName.Get("styleUrl", ""), "#Photo"),
                    New XElement(XName.Get("name", ""), "$TITLE"),
                    New XElement(XName.Get("Point", ""),
                                New XElement(XName.Get("altitudeMode", ""), "clampedToGround"),
                                New XElement(XName.Get("coordinates", ""), "$LNG,$LAT,0")
                            ),
                    New XElement(XName.Get("TimeData", ""))
                )
        Dim templateafterEntries_timeStamp As New XElement(XName.Get("TimeStamp", ""),
                                       New XElement(XName.Get("when", ""), "$TIMESTAMP")
                                   )

        Dim entriesKML As String = String.Empty
        Try
            Using exportFile As New StreamWriter(filename, False, getEncodingForText(My.Settings.encodingKml))

                ' The counter starts at batchAutoNumStartValue and advances for every photo,
                ' located or not.
                Dim counter As Integer = My.Settings.batchAutoNumStartValue
                For Each photo In loadedList
                    Dim newLine As New Collection
                    newLine.Add(photo.FileName)
                    newLine.Add(photo.getFormattedLatitude(My.Settings.GPS_Format, False))
                    newLine.Add(photo.getFormattedLongitude(My.Settings.GPS_Format, False))


                    If photo.hasLocation Then


                        Dim photoFilename As String = photo.FileName

                        If kmlHostedLocally Then
                            If My.Settings.kmlUsesRelativePaths Then
                                ' Use only the [filename] to display pictures 
                                photoFilename = Dir(photoFilename)
                                If My.Settings.chkExcludeExtension Then
                                    ' for KML, a user might want to skip the extension of the picture file
                                    photoFilename = System.IO.Path.GetFileNameWithoutExtension(photoFilename)
                                End If
                            Else
                                ' the physical (full) path to the photo is used
                                If My.Settings.chkExcludeExtension Then
                                    ' for KML, a user might want to skip the extension of the picture file
                                    photoFilename = System.IO.Path.GetFileNameWithoutExtension(photoFilename)
                                End If
                                photoFilename = String.Format("file:///{0}", photoFilename)

                            End If
                        Else
                            ' use the defined hosting URL
                            photoFilename = Dir(photoFilename)
                            If My.Settings.chkExcludeExtension Then
                                ' for KML, a user might want to skip the extension of the picture file
                                photoFilename = System.IO.Path.GetFileNameWithoutExtension(photoFilename)
                            End If
                            ' and prepend the URL
                            photoFilename = String.Format("{0}{1}", kmlHostingURL, photoFilename)

                        End If

                        Dim rbf As Double
                        If My.Settings.useBatchDirection Then
                            ' Math.Round rounds half to even, e.g. 122.5 gives 122; whole values
                            ' keep rbf.ToString free of a decimal separator. Without a direction,
                            ' or with useBatchDirection off, the heading is 0.
                            If photo.direction.HasValue Then rbf = Round(photo.direction.Value, 0) Else rbf = 0.0
                        Else
                            rbf = 0.0
                        End If

                        Dim absPathLink As String
                        Try
                            Dim fileUri As New Uri(photo.FileName)
                            absPathLink = fileUri.AbsoluteUri

                        Catch ex As Exception
                            absPathLink = String.Empty
                        End Try

                        Dim item = templateAfterEntries.ToString
                        ' $XDATA is replaced first because the placemark text from the settings
                        ' itself holds the other variables, which the replacements below then fill
                        ' in.
                        If isKMZ Then
                            item = item.Replace("$XDATA", My.Settings.kmzPlacemarkText)
                        Else
                            item = item.Replace("$XDATA", My.Settings.googleEarth_placemark_text)
                        End If

                        item = item.Replace("$KMZ_IMAGE", getKmzLink(photo))

                        ' As for HTML, $FILE_ABSOLUTE and $FILE_RELATIVE must be replaced before
                        ' $FILE, and $LATITUDE before $LAT.
                        item = item.Replace("$FILE_ABSOLUTE", convertToLowerCase(absPathLink))
                        item = item.Replace("$FILE_RELATIVE", Dir(convertToLowerCase(photo.FileName)))
                        item = item.Replace("$FILE", convertToLowerCase(photoFilename))
                        item = item.Replace("$LATITUDE", photo.getFormattedLatitude(My.Settings.GPS_Format, False))
                        item = item.Replace("$LONGITUDE", photo.getFormattedLongitude(My.Settings.GPS_Format, False))
                        item = item.Replace("$LAT", photo.internalLatitude)
                        item = item.Replace("$LNG", photo.internalLongitude)
                        item = item.Replace("$ELEVATION", photo.getFormattedElevation(My.Settings.elevationInMeter, True))
                        item = item.Replace("$DIRECTION", photo.getFormattedDirection(My.Settings.DIRECTION_Format, True))

                        item = item.Replace("$BEARING", rbf.ToString)
                        item = item.Replace("$CAMERA", photo.cameraModel)
                        item = item.Replace("$DATE", photo.getIntepretedexifDate)
                        item = item.Replace("$FOCALLENGTH", photo.getIntepretedFocalLength)
                        item = item.Replace("$SHUTTER", photo.getIntepretedexposure)
                        item = item.Replace("$APERTURE", photo.getIntepretedaperture)
                        item = item.Replace("$ISO", photo.getIntepretedISO)
                        item = item.Replace("$TRUE_WIDTH", photo.getIntepretedexifWidth)
                        item = item.Replace("$TRUE_HEIGHT", photo.getIntepretedexifHeight)
                        item = item.Replace("$COMMENT", photo.comment)
                        item = item.Replace("$COUNTER", getCounterValue(counter))
                        ' This relies on XElement.ToString writing the empty element exactly as
                        ' "<TimeData />"; $TIMESTAMP can only be filled after the TimeStamp
                        ' element has been spliced in.
                        If includeTimeStamp Then
                            ' get the timestamp
                            item = item.Replace("<TimeData />", templateafterEntries_timeStamp.ToString)
                            Dim dt As Date
                            dt = photo.exifDate
                            dt = convertToUTC(dt, tz)
                            item = item.Replace("$TIMESTAMP", getTimeStamp(dt))
                        Else
                            item = item.Replace("<TimeData />", String.Empty)
                        End If

                        ' handle the title (which can contain same variables as the Description)
                        Dim displayTitle As String = My.Settings.googleEarth_placemark_title
                        item = item.Replace("$KMZ_IMAGE", getKmzLink(photo))
                        ' "Name of place" style
                        displayTitle = displayTitle.Replace("$FILE_ABSOLUTE", convertToLowerCase(absPathLink))
                        displayTitle = displayTitle.Replace("$FILE_RELATIVE", Dir(convertToLowerCase(photo.FileName)))
                        displayTitle = displayTitle.Replace("$FILE", convertToLowerCase(photoFilename))
                        displayTitle = displayTitle.Replace("$LATITUDE", photo.getFormattedLatitude(My.Settings.GPS_Format, False))
                        displayTitle = displayTitle.Replace("$LONGITUDE", photo.getFormattedLongitude(My.Settings.GPS_Format, False))
                        displayTitle = displayTitle.Replace("$LAT", photo.internalLatitude)
                        displayTitle = displayTitle.Replace("$LNG", photo.internalLongitude)
                        displayTitle = displayTitle.Replace("$ELEVATION", photo.getFormattedElevation(My.Settings.elevationInMeter, True))
                        displayTitle = displayTitle.Replace("$DIRECTION", photo.getFormattedDirection(My.Settings.DIRECTION_Format, True))
                        displayTitle = displayTitle.Replace("$DATE", photo.getIntepretedexifDate)
                        displayTitle = displayTitle.Replace("$CAMERA", photo.cameraModel)
                        displayTitle = displayTitle.Replace("$FOCALLENGTH", photo.getIntepretedFocalLength)
                        displayTitle = displayTitle.Replace("$SHUTTER", photo.getIntepretedexposure)
                        displayTitle = displayTitle.Replace("$APERTURE", photo.getIntepretedaperture)
                        displayTitle = displayTitle.Replace("$ISO", photo.getIntepretedISO)
                        displayTitle = displayTitle.Replace("$TRUE_WIDTH", photo.getIntepretedexifWidth)
                        displayTitle = displayTitle.Replace("$TRUE_HEIGHT", photo.getIntepretedexifHeight)
                        displayTitle = displayTitle.Replace("$COMMENT", photo.comment)
                        displayTitle = displayTitle.Replace("$COUNTER", getCounterValue(counter))

                        ' Only & is escaped here, because the title is spliced into the XML as
                        ' text.
                        displayTitle = displayTitle.Replace("&", "&amp;")
                        ' Update the content
                        item = item.Replace("$TITLE", displayTitle)
                        print("using Title= " & displayTitle)

                        Dim height As Integer
                        Dim width As Integer

                        ' get the true height and width of the image
                        height = photo.height
                        width = photo.width

                        matchImageSize(width, height)

                        item = item.Replace("$HEIGHT", height.ToString)
                        item = item.Replace("$WIDTH", width.ToString)

                        Dim altitudeText As String = String.Empty
                        If photo.hasElevation Then
                            altitudeText = photo.getFormattedElevation(My.Settings.elevationInMeter, True).ToString
                        End If

                        entriesKML &= item

                    End If

                    ' get next line item
                    counter += 1
                Next

                ' Now finish with a suffix that completes this file
                Dim fileBeforeEntries = root.ToString
                ' The StreamWriter has already created the output file, so Dir finds it and yields
                ' its bare name for the document title.
                fileBeforeEntries = fileBeforeEntries.Replace("$FILE", Dir(filename))

                If My.Settings.useBatchDirection Then
                    fileBeforeEntries = fileBeforeEntries.Replace("$ICON", "http://maps.google.com/mapfiles/kml/shapes/track.png")
                Else
                    fileBeforeEntries = fileBeforeEntries.Replace("$ICON", kmlicons)

                End If

                ' Same reliance on the empty-element form "<ENTRIES />"; the entries are plain
                ' text here, so nothing in them is escaped again.
                Dim fullKML = fileBeforeEntries.Replace("<ENTRIES />", entriesKML)

                exportFile.Write(fullKML)
                exportFile.Close()
            End Using

            Return True
        Catch ex As Exception
            MsgBox("An error occured while generating a KML file: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
            Return False
        End Try
    End Function

    Public Function listContainsUppercaseExtensions() As Boolean
        Dim jpgExtensions() As String = {".jpg", ".jpeg"}
        For Each photo In loadedList
            Dim filename As String = photo.FileName
            ' Contains is case-sensitive, so any extension other than exactly ".jpg" or ".jpeg"
            ' counts, including other file types and no extension.
            If Not jpgExtensions.Contains(IO.Path.GetExtension(filename)) Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Function convertToLowerCase(txt As String) As String
        ' Will return the .jpg, .jpeg extension converted into LOWERCASE
        If Not My.Settings.kmlBugFix Then Return txt
        ' Only a trailing .jpg in any letter case is rewritten, e.g. "A.JPG" becomes "A.jpg"; when
        ' kmlBugFix is off, every text passes through unchanged.
        If Right(txt, 4).ToLower = ".jpg" Then
            Return Mid(txt, 1, txt.Length - 4) & ".jpg"
        Else
            Return txt
        End If
    End Function

    Public Sub matchImageSize(ByRef Width As Integer, ByRef height As Integer)

        Const minval As Integer = 100

        Dim maxVal As Integer
        maxVal = minval + 50 * My.Settings.googleEarth_placemark_imageSize
        ' Scales the longer side down to 100 + 50 × googleEarth_placemark_imageSize and keeps the
        ' aspect ratio. Example: size 4 gives 300, so 4000×3000 becomes 300×225. Square images
        ' take the height branch. A zero side gives an infinite or NaN ratio, but the sizes then
        ' stay unchanged or become 0 without an exception.
        Dim tp = Width / height
        If Width > height Then
            If Width > maxVal Then
                ' width too large
                Width = maxVal
                height = CInt(Width / tp)
            End If
        Else
            If height > maxVal Then
                ' height too large
                height = maxVal
                Width = CInt(height * tp)
            End If
        End If
    End Sub

End Class
