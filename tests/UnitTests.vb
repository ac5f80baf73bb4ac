''' <summary>
''' Unit: the lengths typed with their unit in the measuring tools, and their conversions.
''' </summary>
Public Class UnitTests

    <Theory>
    <InlineData("150 cm", 1.5)>
    <InlineData("2,5 km", 2500.0)>
    <InlineData("10 FT", 3.048)>
    <InlineData("1 mi", 1609.344)>
    <InlineData("3 yd", 2.7432)>
    Public Sub AnEncodedLengthIsReadInMetres(encoded As String, metres As Double)
        Assert.Equal(metres, New Unit(encoded).baseValue, 3)
    End Sub

    <Fact>
    Public Sub ConversionsRoundToTheAskedDigits()
        Dim u As New Unit(1000)
        Assert.Equal(3280.84, u.toFeet(2), 2)
        Assert.Equal(0.62, u.toMiles(2), 2)
        Assert.Equal(1.0, u.toNamedUnit("KM", 1), 1)
        Assert.Equal(100000.0, u.toNamedUnit("cm", 0), 0)
    End Sub

    <Theory>
    <InlineData("5 parsec")>
    <InlineData("-5 m")>
    <InlineData("5  m")>
    <InlineData("five m")>
    Public Sub AWrongLengthThrows(encoded As String)
        Assert.Throws(Of ArgumentException)(Function() New Unit(encoded))
    End Sub
End Class
