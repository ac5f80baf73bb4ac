''' <summary>
''' Reads a thumbnail of one photo on a worker thread (Thread start: doProcess or doProcessGUID)
''' and hands it to the feedback delegate, or Nothing when the file can't be read. The delegate is
''' called on the worker thread; the receiver marshals to the UI thread.
''' </summary>
Public Class bgImageReader

    Public feedback As Action(Of Integer, String, Image)
    Public feedbackGUID As Action(Of String, String, Image)
    Public guid As String

    Private index As Integer
    Private filename As String
    Private size As Size

    Public Sub New(index As Integer, filename As String, size As Size)
        Me.index = index
        Me.filename = filename
        Me.size = size
    End Sub

    ''' <summary>
    ''' The photo scaled into size (aspect ratio kept, centred on a transparent background).
    ''' </summary>
    Private Function readThumbnail() As Image
        Try
            Using photo As Image = Image.FromFile(filename)
                Dim scale As Double = Math.Min(size.Width / photo.Width, size.Height / photo.Height)
                Dim w As Integer = Math.Max(1, CInt(photo.Width * scale))
                Dim h As Integer = Math.Max(1, CInt(photo.Height * scale))
                Dim thumbnail As New Bitmap(size.Width, size.Height)
                Using g As Graphics = Graphics.FromImage(thumbnail)
                    g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    g.DrawImage(photo, (size.Width - w) \ 2, (size.Height - h) \ 2, w, h)
                End Using
                Return thumbnail
            End Using
        Catch ex As Exception
            Debug.print("Unable to read thumbnail of " & filename & ": " & ex.Message)
            Return Nothing
        End Try
    End Function

    Public Sub doProcess()
        feedback(index, filename, readThumbnail())
    End Sub

    Public Sub doProcessGUID()
        feedbackGUID(guid, filename, readThumbnail())
    End Sub

End Class
