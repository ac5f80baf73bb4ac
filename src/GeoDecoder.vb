' Turns latitude/longitude pairs into street addresses through a reverse-geocoding web service,
' with a shared in-memory cache backed by a UTF-8 file. Callers either call decodeSync, which
' returns the address or throws, or call decodeAsync, which runs the same lookup on a
' BackgroundWorker and reports through events. Both paths check getFromCache first, and only call
' the service on a miss. On a successful or empty result they call addToCache, which appends the
' entry and rewrites the whole file. The cache list and its file are shared by every instance, and
' all reads and writes go through cacheLock.
Imports System.Net
Imports System.Text
Imports System.Xml
Imports System.IO

Public Class GeoDecoder
    ' http://maps.googleapis.com/maps/api/geocode/xml?latlng=40.714224,-73.961452&sensor=false
    ' http://maps.google.com/maps/geo?q=40.714224,-73.961452&output=xml&oe=utf8&sensor=false&key=your_api_key
    ' http://maps.google.com/maps/geo?q=38.907952,-77.036415&output=csv&sensor=false&key=your_api_key
    ' 200,8,38.907961,-77.036413,The White House,1600 Pennsylvania Avenue Northwest, Washington, DC 20500, USA
    ' 200,8,51.500332,-0.127392,"Westminster - Westminster Abbey, Victoria Tower Gardens, London SW1P 3JY, UK"
    Private WithEvents bgw As ComponentModel.BackgroundWorker = New ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Each coordinate is formatted with six decimals, using a format provider whose separator is
    ''' "." so the query looks the same in every culture: 40.714224 and -73.961452 give
    ''' latlng=40.714224,-73.961452.
    ''' </summary>
    Private Const URL As String = "http://maps.googleapis.com/maps/api/geocode/xml?latlng={0:0.000000},{1:0.000000}&sensor=false"
    ''' <summary>
    ''' Set by decodeAsync and read later by the worker and completion handlers, so they belong to
    ''' the single lookup that may run at a time.
    ''' </summary>
    Private latitude As Double
    Private longitude As Double
    ''' <summary>
    ''' Shared by all instances; loadCacheFile replaces the whole list on first use.
    ''' </summary>
    Public Shared Property cache As New List(Of GeoCache)
    Public Shared Property cacheIsLoaded As Boolean = False
    ''' <summary>
    ''' True when the last decodeSync was answered from the cache; it is shared, so another
    ''' instance's call overwrites it.
    ''' </summary>
    Public Shared lastState As Boolean
    ''' <summary>
    ''' Guards the cache list, the loaded flag and the file rewrite, since lookups can run on
    ''' several worker threads at once.
    ''' </summary>
    Private Shared ReadOnly cacheLock As New Object

    ' Events!


    Public Event traceReceived(latitude As Double, longitude As Double, geoDecoded As String)
    ''' <summary>
    ''' Also raised from the completion handler with the exception message when the worker threw.
    ''' </summary>
    Public Event traceError(latitude As Double, longitude As Double, description As String)
    Public Event traceBusyError()
    ''' <summary>
    ''' Raised after every background lookup, success or failure, so a handler may start the next
    ''' decodeAsync.
    ''' </summary>
    Public Event readyForNext()

    Public Shared Function getCacheFile() As String
        Dim myAppData As String = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Return myAppData & "\milabex.be\pge_addressCache.dat"
    End Function

    ''' <summary>
    ''' Keys are compared as strings after rounding to six decimals, so 40.7142241 and 40.714224 hit
    ''' the same entry. Returns Nothing on a miss; an empty string means the service found nothing
    ''' for that point.
    ''' </summary>
    Public Shared Function getFromCache(latitude As Double, longitude As Double) As String
        ' convert latitude/longitude to string
        Dim nfi = New System.Globalization.NumberFormatInfo
        nfi.NumberDecimalSeparator = "."
        Dim latitudeKey As String = String.Format(nfi, "{0:0.000000}", latitude)
        Dim longitudeKey As String = String.Format(nfi, "{0:0.000000}", longitude)

        ' check if cache is already loaded:

        SyncLock GeoDecoder.cacheLock
            ' The file is loaded lazily on the first lookup. The flag is set even when caching is
            ' disabled or loading fails, so loading is tried only once per process.
            If Not cacheIsLoaded Then
                loadCacheFile()
                cacheIsLoaded = True
            End If

            For Each cacheEntry As GeoCache In cache
                If cacheEntry.latitude = latitudeKey And cacheEntry.longitude = longitudeKey Then
                    Return cacheEntry.address
                End If
            Next
        End SyncLock
        Return Nothing
    End Function

    ''' <summary>
    ''' Entries are not checked for duplicates. Both decode paths call getFromCache first, so the
    ''' file is already loaded before this rewrites it.
    ''' </summary>
    Public Shared Sub addToCache(latitude As Double, longitude As Double, address As String)
        Debug.print("new cache added to memory banks", Nothing)
        ' convert latitude/longitude to string
        Dim nfi = New System.Globalization.NumberFormatInfo
        nfi.NumberDecimalSeparator = "."
        Dim latitudeKey As String = String.Format(nfi, "{0:0.000000}", latitude)
        Dim longitudeKey As String = String.Format(nfi, "{0:0.000000}", longitude)

        SyncLock GeoDecoder.cacheLock
            GeoDecoder.cache.Add(New GeoCache(latitudeKey, longitudeKey, address))
            GeoDecoder.writeCache()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Rewrites the whole file from the list, one "latitude@longitude@address" line per entry.
    ''' Write failures are only logged, so the in-memory cache stays usable.
    ''' </summary>
    Private Shared Sub writeCache()
        If My.Settings.useGeoCache = True Then
            Dim cacheFile = GeoDecoder.getCacheFile()
            Try
                Using outputFile As New StreamWriter(cacheFile, False, System.Text.Encoding.UTF8)
                    For Each cacheEntry As GeoCache In cache
                        outputFile.WriteLine(String.Format("{0}@{1}@{2}", cacheEntry.latitude, cacheEntry.longitude, cacheEntry.address))
                    Next
                    outputFile.Close()
                End Using
            Catch ex As System.Exception
                Debug.print("An error occured while writing the cachefile " & cacheFile & ": " & ex.Message, Nothing)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Called only under cacheLock. When the setting is off or the file is absent, the cache starts
    ''' empty.
    ''' </summary>
    Private Shared Sub loadCacheFile()
        If My.Settings.useGeoCache = True Then
            Dim cacheFile = GeoDecoder.getCacheFile()
            Debug.print("intializing cacheFile: " & cacheFile, Nothing)

            If File.Exists(cacheFile) Then
                cache = New List(Of GeoCache)
                Dim nfi = New System.Globalization.NumberFormatInfo
                nfi.NumberDecimalSeparator = "."
                Try
                    Using inputFile As New StreamReader(cacheFile, System.Text.Encoding.UTF8)
                        Dim line As String
                        Dim settings As String()
                        While Not inputFile.EndOfStream
                            line = inputFile.ReadLine()
                            settings = line.Split("@"c)
                            ' Lines that do not split into exactly three parts are skipped.
                            If settings.Count = 3 Then
                                Dim cacheElement As New GeoCache
                                With cacheElement
                                    .latitude = settings(0)
                                    .longitude = settings(1)
                                    .address = settings(2)
                                End With
                                cache.Add(cacheElement)
                            End If
                        End While
                        inputFile.Close()
                    End Using
                Catch ex As System.Exception
                    ' Entries read before the error stay in the list.
                    My.Settings.geocacheFile = String.Empty
                End Try
            Else
                cache = New List(Of GeoCache)
            End If
        Else
            cache = New List(Of GeoCache)
        End If
    End Sub

    ''' <summary>
    ''' Returns False without queuing anything when a lookup is already running; the caller must
    ''' wait for readyForNext and call again.
    ''' </summary>
    Public Function decodeAsync(latitude As Double, longitude As Double) As Boolean
        If bgw.IsBusy Then
            Return False
        End If
        Me.latitude = latitude
        Me.longitude = longitude

        bgw.RunWorkerAsync()
        Return True
    End Function

    Public Function gotLastResultFromCache() As Boolean
        Return GeoDecoder.lastState
    End Function

    ''' <summary>
    ''' Runs on the caller's thread. Download and XML errors propagate to the caller.
    ''' </summary>
    Public Function decodeSync(latitude As Double, longitude As Double) As String
        ' check if in cache
        If GeoDecoder.getFromCache(latitude, longitude) IsNot Nothing Then
            Debug.print("is in cache", Nothing)
            GeoDecoder.lastState = True
            Return GeoDecoder.getFromCache(latitude, longitude)
        Else
            GeoDecoder.lastState = False
        End If
        Dim nfi = New System.Globalization.NumberFormatInfo
        nfi.NumberDecimalSeparator = "."

        ' https://maps.googleapis.com/maps/api/geocode/xml?latlng=40.714224,-73.961452&sensor=false
        Dim xmlData As String
        ' The format provider keeps the "." separator whatever the current culture.
        Dim searchUrl As String = String.Format(nfi, GeoDecoder.URL, latitude, longitude)
        Using wClient As New WebClient
            wClient.Encoding = Encoding.UTF8

            xmlData = wClient.DownloadString(searchUrl)
        End Using

        Dim xmlResponse As New XmlDocument
        ' With no resolver, the parser does not fetch external resources referenced by the
        ' response.
        xmlResponse.XmlResolver = Nothing
        xmlResponse.LoadXml(xmlData)

        Dim statusResponse = xmlResponse.SelectSingleNode("//GeocodeResponse/status").InnerText
        Select Case statusResponse
            Case "OK"
                ' Only the first formatted_address is used.
                Dim mainAddress As String = xmlResponse.GetElementsByTagName("formatted_address").Item(0).InnerText
                GeoDecoder.addToCache(latitude, longitude, mainAddress)
                Return mainAddress
            Case "ZERO_RESULTS"
                ' Caching an empty address stops the same point being queried again. Later hits
                ' return "" and, in the background path, raise traceError.
                GeoDecoder.addToCache(latitude, longitude, String.Empty)
                Return String.Empty
            ' Error statuses are thrown with the status text as the message and are not cached, so
            ' the same point is queried again next time.
            Case "OVER_QUERY_LIMIT"
                Throw New Exception(statusResponse)
            Case "REQUEST_DENIED"
                Throw New Exception(statusResponse)
            Case "INVALID_REQUEST"
                Throw New Exception(statusResponse)
            Case "UNKNOWN_ERROR"
                Throw New Exception(statusResponse)
            Case Else
                Throw New Exception(statusResponse)
        End Select
    End Function

    ''' <summary>
    ''' This runs on a worker thread, so the events raised here reach handlers off the UI thread. A
    ''' download or parse exception ends the work and is reported through traceError on completion.
    ''' </summary>
    Private Sub bgw_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgw.DoWork
        ' check if in cache
        Dim cachedAddress As String = GeoDecoder.getFromCache(latitude, longitude)
        ' An empty cached address is a remembered ZERO_RESULTS answer, so it is reported as an
        ' error rather than as an address.
        If cachedAddress IsNot Nothing Then
            Debug.print("is in cache", Nothing)
            If cachedAddress = String.Empty Then
                RaiseEvent traceError(latitude, longitude, "NO RESULTS")
            Else
                RaiseEvent traceReceived(latitude, longitude, cachedAddress)
            End If
            ' Skips the web request; RunWorkerCompleted still raises readyForNext.
            GoTo nextPhotoAddress
        Else
            Debug.print("is not in cache", Nothing)
        End If
        Dim nfi = New System.Globalization.NumberFormatInfo
        nfi.NumberDecimalSeparator = "."

        ' https://maps.googleapis.com/maps/api/geocode/xml?latlng=40.714224,-73.961452&sensor=false
        Dim xmlData As String
        Dim searchUrl As String = String.Format(nfi, GeoDecoder.URL, latitude, longitude)
        Using wClient As New WebClient
            wClient.Encoding = Encoding.UTF8

            xmlData = wClient.DownloadString(searchUrl)
        End Using

        Dim xmlResponse As New XmlDocument
        xmlResponse.XmlResolver = Nothing
        xmlResponse.LoadXml(xmlData)

        Dim statusResponse = xmlResponse.SelectSingleNode("//GeocodeResponse/status").InnerText
        Select Case statusResponse
            Case "OK"
                Dim mainAddress As String = xmlResponse.GetElementsByTagName("formatted_address").Item(0).InnerText
                GeoDecoder.addToCache(latitude, longitude, mainAddress)
                RaiseEvent traceReceived(latitude, longitude, xmlResponse.GetElementsByTagName("formatted_address").Item(0).InnerText)
            Case "ZERO_RESULTS"
                GeoDecoder.addToCache(latitude, longitude, String.Empty)
                RaiseEvent traceError(latitude, longitude, "NO RESULTS")
            ' These statuses are not cached, so the point will be retried on a later call.
            Case "OVER_QUERY_LIMIT"
                RaiseEvent traceError(latitude, longitude, "DAILY QUERIES EXCEEDED")
            Case "REQUEST_DENIED"
                RaiseEvent traceError(latitude, longitude, "REQUEST DENIED")
            Case "INVALID_REQUEST"
                RaiseEvent traceError(latitude, longitude, "INVALID REQUEST")
            Case "UNKNOWN_ERROR"
                RaiseEvent traceError(latitude, longitude, "UNKNOWN ERROR")
            Case Else
                RaiseEvent traceError(latitude, longitude, "UNKNOWN WEBRESPONSE")
        End Select
nextPhotoAddress:
    End Sub

    ''' <summary>
    ''' An exception thrown in DoWork arrives here in e.Error and is turned into traceError.
    ''' readyForNext follows in every case.
    ''' </summary>
    Private Sub bgw_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            RaiseEvent traceError(latitude, longitude, e.Error.Message)
        End If
        RaiseEvent readyForNext()
    End Sub

End Class
