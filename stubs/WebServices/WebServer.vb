' A stand-in for the web services the program calls, listening on 127.0.0.1 only:
' - the Nominatim place search: /search?format=json&q=... answers from a places file
'   (name;latitude;longitude), every word of the query must be found in the name;
' - the update server: every other path serves the file of that path inside a folder
'   (interface/pge9_last_update.txt holds the date of the latest version as yyyyMMdd).
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web.Script.Serialization

Public Class WebServer
    Private ReadOnly listener As New HttpListener()
    Private ReadOnly rootFolder As String
    Private ReadOnly placesFile As String

    Public Sub New(port As Integer, rootFolder As String, placesFile As String)
        Me.rootFolder = Path.GetFullPath(rootFolder)
        Me.placesFile = placesFile
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
    End Sub

    Public Sub Start()
        listener.Start()
        listener.BeginGetContext(AddressOf onRequest, Nothing)
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    Private Sub onRequest(result As IAsyncResult)
        Dim context As HttpListenerContext
        Try
            context = listener.EndGetContext(result)
        Catch
            ' the listener was closed
            Return
        End Try
        listener.BeginGetContext(AddressOf onRequest, Nothing)

        Dim request = context.Request
        Dim status As Integer = 200
        Dim contentType As String = "application/octet-stream"
        Dim body As Byte()
        Try
            If request.Url.AbsolutePath = "/search" Then
                contentType = "application/json; charset=utf-8"
                body = Encoding.UTF8.GetBytes(search(If(request.QueryString("q"), "")))
            Else
                Dim file As String = Path.GetFullPath(Path.Combine(rootFolder, Uri.UnescapeDataString(request.Url.AbsolutePath).TrimStart("/"c)))
                If file.StartsWith(rootFolder) AndAlso IO.File.Exists(file) Then
                    If file.EndsWith(".txt") Then contentType = "text/plain"
                    body = IO.File.ReadAllBytes(file)
                Else
                    status = 404
                    contentType = "text/plain"
                    body = Encoding.UTF8.GetBytes("Not found")
                End If
            End If
        Catch ex As Exception
            status = 500
            contentType = "text/plain"
            body = Encoding.UTF8.GetBytes(ex.Message)
        End Try
        Console.WriteLine("{0} {1} -> {2}", request.HttpMethod, request.Url.PathAndQuery, status)

        With context.Response
            .StatusCode = status
            .ContentType = contentType
            .ContentLength64 = body.Length
            .OutputStream.Write(body, 0, body.Length)
            .Close()
        End With
    End Sub

    ''' <summary>
    ''' The places whose name holds every word of the query (case ignored), as a JSON array of
    ''' objects with display_name, lat and lon (the two numbers as strings with a decimal point).
    ''' </summary>
    Private Function search(query As String) As String
        Dim words = query.Split(New Char() {" "c, ","c}, StringSplitOptions.RemoveEmptyEntries)
        Dim found As New List(Of Dictionary(Of String, String))
        For Each line As String In IO.File.ReadAllLines(placesFile, Encoding.UTF8)
            Dim fields = line.Split(";"c)
            If line.StartsWith("#") OrElse fields.Length < 3 Then Continue For
            Dim name As String = fields(0).Trim()
            If words.Length > 0 AndAlso words.All(Function(w) name.IndexOf(w, StringComparison.OrdinalIgnoreCase) >= 0) Then
                found.Add(New Dictionary(Of String, String) From {
                    {"display_name", name}, {"lat", fields(1).Trim()}, {"lon", fields(2).Trim()}})
            End If
        Next
        Return New JavaScriptSerializer().Serialize(found)
    End Function
End Class
