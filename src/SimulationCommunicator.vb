''' <summary>
''' Relays notifications between parts of the program that hold a shared instance: each public
''' method raises the one event that matches it and passes its arguments through unchanged. No state
''' is kept, so calls can come in any order. Handlers attached through WithEvents or AddHandler run
''' synchronously inside the call, and a call with no handlers attached does nothing.
''' </summary>
Public Class SimulationCommunicator

    Event _receivedFeedback(cameraLatitute As Double, cameraLongitude As Double, subjectLatitude As Double, subjectLongitud As Double, bearing As Double, distance As Double)
    Event _solarRequest(azimuth As Double)
    Event _showFOV(angle As Double)
    Event _closeCameraTools()

    Public Sub closeCameraTools()
        RaiseEvent _closeCameraTools()
    End Sub

    Public Sub showFOv(angle As Double)
        RaiseEvent _showFOV(angle)
    End Sub

    Public Sub sendSolarRequest(azimuth As Double)
        RaiseEvent _solarRequest(azimuth)
    End Sub

    Public Sub receivedFeedback(cameraLatitude As Double, cameraLongitude As Double, subjectLatitude As Double, subjectLongitude As Double, bearing As Double, distance As Double)
        RaiseEvent _receivedFeedback(cameraLatitude, cameraLongitude, subjectLatitude, subjectLongitude, bearing, distance)
    End Sub

End Class
