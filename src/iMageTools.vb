Imports System.Drawing.Drawing2D

''' <summary>
''' Image helpers. Safe to call from worker threads: every call works on its own objects.
''' </summary>
Public Class ImageTools

    ''' <summary>
    ''' Returns a new image of the given size. With preserveAspectRatio the image fits inside the
    ''' size without being distorted.
    ''' </summary>
    Public Shared Function ResizeImage(img As Image, size As Size, preserveAspectRatio As Boolean) As Image
        Dim newWidth As Integer = size.Width
        Dim newHeight As Integer = size.Height
        If preserveAspectRatio Then
            Dim ratio As Double = Math.Min(size.Width / img.Width, size.Height / img.Height)
            newWidth = CInt(img.Width * ratio)
            newHeight = CInt(img.Height * ratio)
        End If
        Dim result As New Bitmap(Math.Max(1, newWidth), Math.Max(1, newHeight))
        Using g As Graphics = Graphics.FromImage(result)
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.DrawImage(img, 0, 0, result.Width, result.Height)
        End Using
        Return result
    End Function
End Class
