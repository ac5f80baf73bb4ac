''' <summary>
''' Holds a camera's manufacturer, model, sensor size and pixel size as settable properties, with no
''' validation. The two getPixel methods turn the pixel values into display text through getValue,
''' so an unset or non-positive dimension shows as an empty string instead of 0.
''' </summary>
Public Class CameraSensorInfo
    Private _cameraManufacturer As String
    Private _cameraModel As String
    Private _sensorWidth As Double
    Private _sensorHeight As Double
    Private _pixelWidth As Double
    Private _pixelHeight As Double

    Public Property cameraManufacturer As String
        Get
            Return _cameraManufacturer
        End Get
        Set(value As String)
            _cameraManufacturer = value
        End Set
    End Property

    Public Property cameraModel As String
        Get
            Return _cameraModel
        End Get
        Set(value As String)
            _cameraModel = value
        End Set
    End Property

    Public Property sensorWidth As Double
        Get
            Return _sensorWidth
        End Get
        Set(value As Double)
            _sensorWidth = value
        End Set
    End Property

    Public Property sensorHeight As Double
        Get
            Return _sensorHeight
        End Get
        Set(value As Double)
            _sensorHeight = value
        End Set
    End Property

    Public Property pixelWidth As Double
        Get
            Return _pixelWidth
        End Get
        Set(value As Double)
            _pixelWidth = value
        End Set
    End Property

    Public Property pixelHeight As Double
        Get
            Return _pixelHeight
        End Get
        Set(value As Double)
            _pixelHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Only values above zero are formatted. Zero, negatives and NaN (where the comparison is
    ''' False) all return String.Empty. ToString follows the current culture, so 3.75 may print as
    ''' 3,75.
    ''' </summary>
    Private Function getValue(dValue As Double) As String
        If dValue > 0 Then
            Return dValue.ToString
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' A pixelWidth that was never set keeps the Double default of 0, so this returns an empty
    ''' string.
    ''' </summary>
    Public Function getPixelWidth() As String
        Return getValue(Me.pixelWidth)
    End Function

    Public Function getPixelHeight() As String
        Return getValue(Me.pixelHeight)
    End Function

End Class
