''' <summary>
''' An implementation of a standard SI unit (base class meter)
''' </summary>
Public Class Unit


    ''' <summary>
    ''' Always in meters for distances, meters per second for speeds and degrees Celsius for
    ''' temperatures; every conversion below starts from it.
    ''' </summary>
    Public Property baseValue As Double
    Public Const METER_TO_MILE As Double = 0.000621371192
    Public Const METER_TO_YARD As Double = 1.0936133
    Public Const METER_TO_FEET As Double = 3.2808399
    ''' <summary>
    ''' Holds the same codes that decode accepts and toNamedUnit returns values for.
    ''' </summary>
    Public Shared Property allowedUnits As String() = New String() {"KM", "CM", "MI", "FT", "YD", "M"}

    ''' <summary>
    ''' Creates a unit from a SI base value (meter, meter per second, ...)
    ''' Only works for the base value of the radix unit
    ''' </summary>
    ''' <param name="SI_base">The base value of the SI unit</param>
    Public Sub New(ByVal SI_base As Double)
        baseValue = SI_base
    End Sub

    Public Shared Function feetToMeter(ByVal feetValue As Double) As Double
        Return feetValue * 0.3048
    End Function

    Public Shared Function meterToFeet(ByVal meterValue As Double) As Double
        Return meterValue * 3.28084
    End Function

    ''' <summary>
    ''' Creates a unit from a number and a unit string
    ''' </summary>
    ''' <param name="value">The number to define the unit object</param>
    ''' <param name="unit">The unit of the number (Metric only)</param>
    Public Sub New(ByVal value As String, ByVal unit As String)
        decode(value, unit)
    End Sub

    ''' <summary>
    ''' Creates a unit from a complete string encoded value
    ''' </summary>
    ''' <param name="encoded">The string encoded value</param>
    Public Sub New(ByVal encoded As String)

        ' Lets a comma decimal separator work, since decode parses with "." only. Example: "5,5
        ' km" becomes "5.5 km", which gives 5500 m.
        encoded = encoded.Replace(",", ".")

        ' Splits on single spaces, so "5  km" with two spaces gives three parts and throws.
        Dim elements() As String = encoded.Trim.Split(" "c)

        If elements.Count = 2 Then
            decode(elements(0), elements(1))
        Else
            Throw New ArgumentException("The encoded value doesn't have the expected format")
        End If

    End Sub

    ''' <summary>
    ''' Decodes a number and a unit
    ''' </summary>
    ''' <param name="value">The unit value</param>
    ''' <param name="unit">The value unit</param>
    Private Sub decode(ByVal value As String, ByVal unit As String)

        Dim fmt As New System.Globalization.NumberFormatInfo
        fmt.NumberDecimalSeparator = "."

        Dim baseNumber As Double
        ' AllowDecimalPoint alone rejects a sign, thousands separators, an exponent and
        ' surrounding spaces, so "-5" or "1,000" throws. The two-argument constructor does not
        ' swap commas for dots.
        If Double.TryParse(value, Globalization.NumberStyles.AllowDecimalPoint, fmt, baseNumber) Then

            ' Unit codes are case-insensitive and may have spaces around them. Example: 2 FT gives
            ' 2 / 3.2808399, about 0.61 m.
            Select Case unit.ToUpper.Trim
                Case "CM"
                    baseValue = baseNumber / 100
                Case "M"
                    baseValue = baseNumber
                Case "KM"
                    baseValue = 1000 * baseNumber
                Case "YD"
                    baseValue = baseNumber / METER_TO_YARD
                Case "FT"
                    baseValue = baseNumber / METER_TO_FEET
                Case "MI"
                    baseValue = baseNumber / METER_TO_MILE
                Case Else
                    Throw New ArgumentException(String.Format("Invalid Unit detected ({0})", unit))

            End Select
        Else
            Throw New ArgumentException("The encoded value doesn't have the expected format")
        End If

    End Sub

    ''' <summary>
    ''' Get the conversion based on the unit preselection
    ''' </summary>
    ''' <param name="digits">The number of digits that should be respected</param>
    ''' <returns>The conversion as a string</returns>
    Public Function getConversion(ByVal digits As Integer) As String
        ' Distances use the yard or mile switch; heights use getHeightConversion, which gives
        ' feet.
        If My.Settings.unit_metric Then
            Return getMetric(digits)
        Else
            Return getImperialDistance(digits)
        End If


    End Function

    ''' <summary>
    ''' Returns the base value in foot
    ''' </summary>
    ''' <param name="digits">Number of digits to round the result</param>
    ''' <returns>Value in foot</returns>
    Public Function toFeet(ByVal digits As Integer) As Double
        Return Math.Round(baseValue * METER_TO_FEET, digits)
    End Function

    ''' <summary>
    ''' Returns the base value in yards
    ''' </summary>
    ''' <param name="digits">Number of digits to round the result</param>
    ''' <returns>Value in yards</returns>
    Public Function toYards(ByVal digits As Integer) As Double
        Return Math.Round(baseValue * METER_TO_YARD, digits)
    End Function

    ''' <summary>
    ''' Returns the base value in miles
    ''' </summary>
    ''' <param name="digits">Number of digits to round the result</param>
    ''' <returns>Value in miles</returns>
    Public Function toMiles(ByVal digits As Integer) As Double
        Return Math.Round(baseValue * METER_TO_MILE, digits)
    End Function

    ''' <summary>
    ''' Returns the base value in meters
    ''' </summary>
    ''' <param name="digits">Number of digits to round the result</param>
    ''' <returns>Value in meters</returns>
    Public Function toMeters(ByVal digits As Integer) As Double
        Return Math.Round(baseValue, digits)
    End Function

    ''' <summary>
    ''' Returns the base value in centimeters
    ''' </summary>
    ''' <param name="digits">Number of digits to round the result</param>
    ''' <returns>Value in centimeters</returns>
    Public Function toCentimeters(ByVal digits As Integer) As Double
        Return Math.Round(baseValue * 100, digits)
    End Function

    ''' <summary>
    ''' Returns the base value in Kilometers
    ''' </summary>
    ''' <param name="digits">Number of digits to round the result</param>
    ''' <returns>Value in Kilometers</returns>
    Public Function toKilometers(ByVal digits As Integer) As Double
        Return Math.Round(baseValue / 1000, digits)
    End Function

    ''' <summary>
    ''' Returns the conversion to a certain unit that is given by name
    ''' </summary>
    ''' <param name="name">The name of the unit</param>
    ''' <param name="digits">The number of digits to be included in the number</param>
    ''' <returns>The value as a double</returns>
    Public Function toNamedUnit(ByVal name As String, ByVal digits As Integer) As Double

        name = name.Trim.ToUpper
        Dim result As Double

        Select Case name
            Case "CM"
                result = toCentimeters(digits)
            Case "M"
                result = toMeters(digits)
            Case "KM"
                result = toKilometers(digits)
            Case "MI"
                result = toMiles(digits)
            Case "YD"
                result = toYards(digits)
            Case "FT"
                result = toFeet(digits)
            Case Else
                ' An unknown name gives 0 instead of throwing, unlike decode.
                result = 0
        End Select
        Return result

    End Function

    Public Function getTemperatureConversion(ByVal digits As Integer) As String
        If My.Settings.unit_celcius Then
            Return String.Format("{0} °C", Math.Round(baseValue, digits))
        Else
            ' Reads baseValue as Celsius. Example: 20 gives 1.8 * 20 + 32 = 68 °F.
            Return String.Format("{0} °F", Math.Round(1.8 * baseValue + 32, digits))
        End If
    End Function

    ''' <summary>
    ''' Reads baseValue as meters per second. Example: 10 gives 36 km/h or 22.37 mph.
    ''' </summary>
    Public Function getSpeedConversion(ByVal digits As Integer) As String
        If My.Settings.unit_metric Then
            Return String.Format("{0} km/h", Math.Round(baseValue * 3.6, digits))
        Else
            Return String.Format("{0} mph", Math.Round(baseValue * 2.236936, digits))
        End If
    End Function

    Public Function getHeightConversion(ByVal digits As Integer) As String
        If My.Settings.unit_metric Then
            Return getMetric(digits)
        Else
            Return getImperialHeight(digits)
        End If
    End Function

    Public Function getImperialDistance(ByVal digits As Integer) As String
        ' Below 1760 yd, which is one mile, the value is shown in yards, and from there on in
        ' miles. The check uses the rounded yards. Example: 2000 m is about 2187 yd, so it shows
        ' 1.24 mi with two digits.
        If toYards(digits) < 1760 Then
            Return String.Format("{0} yd", Math.Round(toYards(digits), digits))
        Else
            Return String.Format("{0} mi", Math.Round(toMiles(digits), digits))
        End If
    End Function

    ''' <summary>
    ''' Always shows feet, however large the value is.
    ''' </summary>
    Public Function getImperialHeight(ByVal digits As Integer) As String
        Return String.Format("{0} ft", Math.Round(baseValue * METER_TO_FEET, digits))
    End Function

    Public Function getMetric(ByVal digits As Integer) As String
        ' Example: 950 gives "950 m" and 1500 gives "1.5 km".
        If baseValue < 1000 Then
            Return String.Format("{0} m", Math.Round(baseValue, digits))
        Else
            Return String.Format("{0} km", Math.Round(baseValue / 1000, digits))
        End If
    End Function



End Class
