' Stand-in for the ExifWorks EXIF class (a third-party EXIF reader that is not available here).
' It holds only the members PhotoInfo.readFromFile uses and reads the real EXIF and GPS tags of the
' file through System.Drawing PropertyItems. Under Mono only an image loaded from a path
' (Image.FromFile) exposes its PropertyItems, so fastMode reads the file the same way, and
' libgdiplus hands numeric values over in the byte order of the file ("MM" = big-endian) where
' GDI+ on Windows converts them, so that order is read from the file's Exif header.
Imports System.Drawing.Imaging

Public Class ExifWorks
    Implements IDisposable

    Private image As Image
    Private swapBytes As Boolean

    Public Sub New(fileName As String, fastMode As Boolean)
        image = Image.FromFile(fileName)
        swapBytes = Type.GetType("Mono.Runtime") IsNot Nothing AndAlso isBigEndian(fileName)
    End Sub

    ' True when the JPEG's Exif (APP1) block starts with the big-endian marker "MM"
    Private Shared Function isBigEndian(fileName As String) As Boolean
        Using reader As New IO.BinaryReader(IO.File.OpenRead(fileName))
            If reader.ReadByte() <> &HFF OrElse reader.ReadByte() <> &HD8 Then Return False
            Do While reader.BaseStream.Position + 4 <= reader.BaseStream.Length
                Dim marker() As Byte = reader.ReadBytes(4)
                If marker(0) <> &HFF OrElse marker(1) = &HDA Then Return False
                Dim length As Integer = marker(2) * 256 + marker(3)
                Dim segment() As Byte = reader.ReadBytes(length - 2)
                If marker(1) = &HE1 AndAlso segment.Length > 8 AndAlso System.Text.Encoding.ASCII.GetString(segment, 0, 4) = "Exif" Then
                    Return segment(6) = AscW("M"c)
                End If
            Loop
        End Using
        Return False
    End Function

    ' the bytes of one number in the machine's (little-endian) order
    Private Function getBytes(value As Byte(), offset As Integer, count As Integer) As Byte()
        Dim bytes(count - 1) As Byte
        Array.Copy(value, offset, bytes, 0, count)
        If swapBytes Then Array.Reverse(bytes)
        Return bytes
    End Function

    Private Function getItem(id As Integer) As PropertyItem
        If image Is Nothing OrElse Array.IndexOf(image.PropertyIdList, id) < 0 Then Return Nothing
        Return image.GetPropertyItem(id)
    End Function

    Private Function getString(id As Integer) As String
        Dim item = getItem(id)
        If item Is Nothing OrElse item.Value Is Nothing Then Return String.Empty
        Return System.Text.Encoding.ASCII.GetString(item.Value).TrimEnd(Chr(0), " "c)
    End Function

    ' rational n of a tag: unsigned numerator / denominator; 0 when the denominator is 0
    Private Function getRational(item As PropertyItem, n As Integer) As Double
        Dim numerator As UInteger = BitConverter.ToUInt32(getBytes(item.Value, n * 8, 4), 0)
        Dim denominator As UInteger = BitConverter.ToUInt32(getBytes(item.Value, n * 8 + 4, 4), 0)
        If denominator = 0 Then Return 0
        Return numerator / denominator
    End Function

    ' the first rational of a tag; Nothing when the tag is missing
    Private Function getRational(id As Integer) As Double?
        Dim item = getItem(id)
        If item Is Nothing OrElse item.Value.Length < 8 Then Return Nothing
        Return getRational(item, 0)
    End Function

    Private Function getShort(id As Integer) As Integer
        Dim item = getItem(id)
        If item Is Nothing OrElse item.Value.Length < 2 Then Return 0
        Return BitConverter.ToUInt16(getBytes(item.Value, 0, 2), 0)
    End Function

    ' degrees, minutes, seconds to decimal degrees, negative for the reference S or W
    Private Function getCoordinate(refId As Integer, id As Integer, negativeRef As String) As Double?
        Dim item = getItem(id)
        If item Is Nothing OrElse item.Value.Length < 24 Then Return Nothing
        Dim value As Double = getRational(item, 0) + getRational(item, 1) / 60 + getRational(item, 2) / 3600
        If getString(refId).ToUpper = negativeRef Then value = -value
        Return value
    End Function

    Public ReadOnly Property DateTimeOriginal As Date
        Get
            Dim result As Date
            If Date.TryParseExact(getString(&H9003), "yyyy:MM:dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, result) Then Return result
            Return Date.MinValue
        End Get
    End Property

    Public ReadOnly Property Aperture As Double
        Get
            Return getRational(&H829D).GetValueOrDefault() ' FNumber
        End Get
    End Property

    Public ReadOnly Property ISO As Short
        Get
            Return CShort(Math.Min(getShort(&H8827), Short.MaxValue))
        End Get
    End Property

    Public ReadOnly Property ExposureTime As String
        Get
            Dim seconds = getRational(&H829A).GetValueOrDefault()
            If seconds > 0 AndAlso seconds < 1 Then Return "1/" & Math.Round(1 / seconds)
            Return seconds.ToString
        End Get
    End Property

    Public ReadOnly Property FocalLength As Double
        Get
            Return getRational(&H920A).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property equivalentFocalLength As Double
        Get
            Return getShort(&HA405)
        End Get
    End Property

    Public ReadOnly Property Width As Integer
        Get
            Return image.Width
        End Get
    End Property

    Public ReadOnly Property Height As Integer
        Get
            Return image.Height
        End Get
    End Property

    Public ReadOnly Property Latitude As Double?
        Get
            Return getCoordinate(&H1, &H2, "S")
        End Get
    End Property

    Public ReadOnly Property Longitude As Double?
        Get
            Return getCoordinate(&H3, &H4, "W")
        End Get
    End Property

    ' GPSAltitude, negative when GPSAltitudeRef is 1 (below sea level)
    Public ReadOnly Property elevation As Double?
        Get
            Dim altitude = getRational(&H6)
            Dim altitudeRef = getItem(&H5)
            If altitudeRef IsNot Nothing AndAlso altitudeRef.Value.Length > 0 AndAlso altitudeRef.Value(0) = 1 Then Return -altitude
            Return altitude
        End Get
    End Property

    ' GPSImgDirection
    Public ReadOnly Property direction As Double?
        Get
            Return getRational(&H11)
        End Get
    End Property

    Public ReadOnly Property EquipmentMaker As String
        Get
            Return getString(&H10F)
        End Get
    End Property

    Public ReadOnly Property EquipmentModel As String
        Get
            Return getString(&H110)
        End Get
    End Property

    Public ReadOnly Property makernote As Byte()
        Get
            Dim item = getItem(&H927C)
            If item Is Nothing OrElse item.Value Is Nothing Then Return New Byte() {}
            Return item.Value
        End Get
    End Property

    Public Sub closeFile()
        If image IsNot Nothing Then image.Dispose()
        image = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        closeFile()
    End Sub
End Class
