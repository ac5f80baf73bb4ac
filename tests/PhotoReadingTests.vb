''' <summary>
''' Reading a photo's GPS and Exif data through PhotoInfo.readFromFile, the path of every job that
''' opens a photo, and the close events the main window's markers follow. The photos under
''' Data/Photo were made with exiftool: gps_south_east.jpg (big-endian Exif) at 33.8568 S,
''' 151.2153 E, 12.5 m below sea level, direction 271.5, taken 2021-06-15 14:30:45; no_gps.jpg
''' holds only a date and the camera.
''' </summary>
Public Class PhotoReadingTests

    Private Shared Function dataFile(name As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "Photo", name)
    End Function

    <Fact>
    Public Sub ReadsLocationElevationDirectionAndDateOfAJpeg()
        ' one argument, as the batch extractor calls it
        Dim photo As PhotoInfo = PhotoInfo.readFromFile(dataFile("gps_south_east.jpg"))

        Assert.True(photo.hasLocation)
        Assert.Equal(-33.8568, photo.latitude.Value, 6)
        Assert.Equal(151.2153, photo.longitude.Value, 6)
        Assert.Equal(-12.5, photo.elevation.Value, 6)
        Assert.Equal(271.5, photo.direction.Value, 6)
        Assert.Equal(New Date(2021, 6, 15, 14, 30, 45), photo.exifDate)
        Assert.Equal("TestMaker", photo.cameraManufacturer)
        Assert.Equal("TM-1", photo.cameraModel)
        Assert.Equal(2.8, photo.aperture, 6)
        Assert.Equal(CShort(200), photo.ISO)
        Assert.Equal("1/250", photo.exposure)
        Assert.Equal(26.0, photo.focalLength35)
    End Sub

    <Fact>
    Public Sub PhotoWithoutGpsHasNoLocationAndAnUnreadableFileGivesNothing()
        Dim photo As PhotoInfo = PhotoInfo.readFromFile(dataFile("no_gps.jpg"), PhotoInfo.exceptionHandler.RETHROW)

        Assert.False(photo.hasLocation)
        Assert.Null(photo.latitude)
        Assert.Null(photo.longitude)
        Assert.Null(photo.elevation)
        Assert.Null(photo.direction)
        Assert.Equal(New Date(2020, 1, 2, 3, 4, 5), photo.exifDate)

        ' with decoding of DJI drone directions on, a photo without any direction still has none
        Dim decodeDIJ As Boolean = Global.PGE.My.Settings.decodeDIJ
        Try
            Global.PGE.My.Settings.decodeDIJ = True
            Assert.Null(PhotoInfo.readFromFile(dataFile("no_gps.jpg"), PhotoInfo.exceptionHandler.RETHROW).direction)
        Finally
            Global.PGE.My.Settings.decodeDIJ = decodeDIJ
        End Try

        Dim notAPhoto As String = Path.GetTempFileName()
        Try
            File.WriteAllText(notAPhoto, "not a jpeg")
            Assert.Null(PhotoInfo.readFromFile(notAPhoto))
        Finally
            File.Delete(notAPhoto)
        End Try
    End Sub

    <Fact>
    Public Sub ClosingPhotosRaisesTheCloseEvents()
        Dim photos As New Photo_Collection
        Dim first As New PhotoInfo With {.guid = "a", .FileName = "a.jpg"}
        Dim second As New PhotoInfo With {.guid = "b", .FileName = "b.jpg"}
        photos.addPhoto(first)
        photos.addPhoto(second)
        Dim closed As New List(Of String)
        Dim allClosed As Integer = 0
        AddHandler photos.photo_Closed, Sub(index, f) closed.Add(index & ":" & f.guid)
        AddHandler photos.photo_ClosedAll, Sub() allClosed += 1

        photos.closePhoto(second)
        photos.closeAll()
        photos.closeAll()

        Assert.Equal({"1:b"}, closed)
        Assert.Equal(1, allClosed)
        Assert.Equal(0, photos.count)
    End Sub

End Class
