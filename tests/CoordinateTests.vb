''' <summary>
''' Typed, pasted and command-line coordinates: the parsing that Navigate To Coordinates rests on.
''' </summary>
Public Class CoordinateTests

    <Fact>
    Public Sub DecodedTextBecomesTheLocationToNavigateTo()
        Using frm As New frmEnterCoordinates(True)
            frm.inpFullText.Text = "52.3702, 4.8952"

            Assert.Equal("52.370200", frm.inpLatitude.Text)
            Assert.Equal("4.895200", frm.inpLongitude.Text)
            Assert.True(frm.cmdNavigateTo.Enabled)
            Assert.Equal(52.3702, frm.selectedLocation.latitude, 6)
            Assert.Equal(4.8952, frm.selectedLocation.longitude, 6)
        End Using
    End Sub

    <Fact>
    Public Sub AWrongEntryIsRefused()
        Using frm As New frmEnterCoordinates(True)
            frm.inpLatitude.Text = "91"
            frm.inpLongitude.Text = "4.5"
            Assert.False(frm.cmdNavigateTo.Enabled)
            Assert.False(frm.cmdCopy.Enabled)

            frm.inpFullText.Text = "somewhere"
            Assert.Equal(Color.Coral, frm.inpFullText.BackColor)
            Assert.Equal("", frm.inpLatitude.Text)
        End Using
    End Sub

    <Theory>
    <InlineData("52.3702 4.8952", 52.3702, 4.8952)>
    <InlineData("-33,8688 151,2093", -33.8688, 151.2093)>
    <InlineData("S 33.8688, E 151.2093", -33.8688, 151.2093)>
    <InlineData("33.8688S 70.5W", -33.8688, -70.5)>
    <InlineData("N 52 30 36, W 4 15 0", 52.51, -4.25)>
    <InlineData("52° 30.6' 4° 15'", 52.51, 4.25)>
    Public Sub TheAcceptedNotationsGiveSignedDegrees(text As String, latitude As Double, longitude As Double)
        Dim lat, lng As Double
        Assert.True(coordinate.tryConverseDual(text, lat, lng))
        Assert.Equal(latitude, lat, 6)
        Assert.Equal(longitude, lng, 6)
    End Sub

    <Theory>
    <InlineData("95.1 4.2")>
    <InlineData("52.1 190")>
    <InlineData("52 61 0 4 0 0")>
    <InlineData("52.1 4.2 7")>
    Public Sub OutOfRangeOrIncompleteTextIsNoCoordinate(text As String)
        Dim lat, lng As Double
        Assert.False(coordinate.tryConverseDual(text, lat, lng))
    End Sub

    <Fact>
    Public Sub DistanceAndBearingBetweenTwoPlaces()
        Dim london As New coordinate(51.5074, -0.1278)
        Dim paris As New coordinate(48.8566, 2.3522)

        Assert.Equal(343.9, london.distanceTo(paris), 1)
        Assert.Equal(148.1, london.calcBearingWith(paris), 1)
        Assert.Equal("51.50740000 -0.12780000", london.getSystemLocation)
    End Sub
End Class
