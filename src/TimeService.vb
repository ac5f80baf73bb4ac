Imports System.Web.Script.Serialization
Imports System.Net

''' <summary>
''' Shared helpers that choose a time zone, convert between UTC and zone-local times, and ask the
''' Google time zone web service for a location's offsets.
''' </summary>
Public Class TimeService

    Public Shared Function getLocalTimeZoneInfo() As TimeZoneInfo
        Return TimeZoneInfo.Local
    End Function

    Public Shared Function getTimeZoneInfoFromName(name As String) As TimeZoneInfo

        Dim result As TimeZoneInfo = Nothing

        ' Every system zone is compared by Id, so a name that matches no zone leaves the result as
        ' Nothing, and callers must check for that.
        For Each tz In TimeZoneInfo.GetSystemTimeZones()
            If tz.Id = name Then
                result = tz
            End If
        Next

        Return result

    End Function

    Public Shared Function getTimeZone(localTime As DateTime) As TimeZoneInfo

        ' The timeZoneMode setting picks the source: 0 uses the machine zone, 1 asks the user in
        ' frmSetTimeZone, and 2 looks up the defaultTimeZone Id; any other value returns Nothing.
        Select Case My.Settings.timeZoneMode
            Case 0 'computer
                Return TimeZoneInfo.Local
            Case 1 'sundial
                Using tzf As New frmSetTimeZone
                    tzf.sunDialog = True
                    ' Cancelling the dialog returns Nothing, and Using disposes the form on either
                    ' return.
                    If tzf.ShowDialog() = DialogResult.OK Then

                        Return tzf.timeZone

                    Else

                        Return Nothing

                    End If
                End Using
            Case 2 'process default
                ' This returns Nothing when the stored Id names no system zone.
                Return TimeService.getTimeZoneInfoFromName(My.Settings.defaultTimeZone)
            Case Else
                Debug.print("this should not happen")
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' returns the local time of the provided timezone
    ''' </summary>
    ''' <param name="utcTime">time in UTC</param>
    ''' <param name="timeZone"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function convertFromUTC(utcTime As DateTime, timeZone As TimeZoneInfo) As DateTime

        'convert to proper utc DateTime interpretation
        utcTime = DateTime.SpecifyKind(utcTime, DateTimeKind.Utc)

        ' ConvertTimeFromUtc rejects a value whose Kind is Local, and forcing Kind to Utc above
        ' avoids that; for example, 12:00 with a fixed UTC+2 zone gives 14:00.
        Return TimeZoneInfo.ConvertTimeFromUtc(utcTime, timeZone)

    End Function

    ''' <summary>
    ''' returns a UTC time after adjusting for a local time zone
    ''' </summary>
    ''' <param name="localTime"></param>
    ''' <param name="timezone">the timezone in which the localtime should be interpreted</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function convertToUTC(localTime As DateTime, timezone As TimeZoneInfo) As DateTime

        'force to something is not utc
        localTime = DateTime.SpecifyKind(localTime, DateTimeKind.Unspecified)
        ' With Kind set to Unspecified, the value is read as a time in timezone, so 14:00 in a
        ' UTC+2 zone gives 12:00; a time skipped by a daylight saving change throws
        ' ArgumentException.
        Return TimeZoneInfo.ConvertTimeToUtc(localTime, timezone)

    End Function

    ''' <summary>
    ''' Builds one GET request for a location and timestamp and parses the JSON reply into a
    ''' Google_Response. Any failure, including a non-OK status, surfaces as an exception whose
    ''' message starts with Google Error.
    ''' </summary>
    Public Shared Function getGoogleTime(location As coordinate, localTime As DateTime, APIkey As String) As Google_Response

        Dim result As Google_Response = Nothing

        'http://stackoverflow.com/questions/6695535/what-is-the-right-way-to-convert-a-datetime-to-utc-and-set-kind-correctly

        Dim secsSince1970Utc As Long = (localTime - New DateTime(1970, 1, 1, 0, 0, 0)).TotalSeconds

        ' Passing this format provider to String.Format writes coordinates as 48.85 rather than
        ' 48,85 under comma cultures, which keeps the query string valid.
        Dim nfi As New System.Globalization.NumberFormatInfo
        nfi.NumberDecimalSeparator = "."

        Dim apiString As String = "https://maps.googleapis.com/maps/api/timezone/json?location={0},{1}&timestamp={2}&sensor=false"
        ' The key parameter is added only when a key is supplied.
        If APIkey <> String.Empty Then apiString = apiString & "&key=" & APIkey 'now includes the key

        Try

            'creat eht request
            Dim req = CType(WebRequest.Create(String.Format(nfi, apiString, location.latitude, location.longitude, secsSince1970Utc)), HttpWebRequest)
            req.Method = "GET"
            Dim resp = CType(req.GetResponse(), HttpWebResponse)
            Dim sr = resp.GetResponseStream()

            Dim str As String = String.Empty
            Dim sRead = New System.IO.StreamReader(sr)
            ' ReadToEnd consumes the whole body on the first pass, so the loop runs at most once,
            ' and an empty body leaves str empty.
            Do While sRead.Peek >= 0

                str = sRead.ReadToEnd()

            Loop
            resp.Close()
            sr.Close()

            Dim ser = New JavaScriptSerializer
            ' A key missing from the reply makes the lookups below throw KeyNotFoundException,
            ' which the Catch rewraps.
            Dim returnValues As Dictionary(Of String, Object) = ser.DeserializeObject(str)

            'send back a google Response class
            result = New Google_Response
            With result

                .status = returnValues("status").ToString()
                ' Because any status other than OK throws, a caller never receives a partly filled
                ' result.
                If .status <> "OK" Then

                    Debug.print("Error: " & .status)
                    Throw New Exception(.status)

                End If

                .timeZoneName = returnValues("timeZoneName").ToString()
                .timeZoneId = returnValues("timeZoneId").ToString()
                ' Both offsets are in seconds: rawOffset is the standard offset and dstOffset the
                ' added daylight shift, so 3600 plus 3600 means UTC+2.
                .rawOffset = CLng(returnValues("rawOffset"))
                .dstOffset = CLng(returnValues("dstOffset"))

            End With

        Catch ex As Exception

            ' Only the message of the original exception is carried over into the new one.
            Throw New Exception("Google Error (" & ex.Message & ")")

        End Try

        Return result

    End Function

End Class
