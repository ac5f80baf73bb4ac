''' <summary>
''' Relays measurement data between callers and listeners through events, keeping a copy of the
''' latest angular and distance values. updateAngularMeasuringData and updateDistanceMeasuringData
''' store their arguments, record which kind came last, and at once raise the matching event.
''' sendHeightData adds heights to the stored distance data and raises the distance event again.
''' requestLastMeasurement uses the recorded kind to decide what to replay.
''' </summary>
Public Class MeasuringCommunicator
    Public Event receiveAngleMeasurement(ByVal direction As Double, ByVal FOV As Double, ByVal bearing1 As Double, ByVal bearing2 As Double, ByVal currentDistance As Double)
    Public Event receiveDistanceMeasurement(ByVal distancePA As Double, ByVal distancePB As Double, ByVal distanceAB As Double, ByVal bearingA As Double, ByVal bearingB As Double, ByVal height1 As Double, ByVal height2 As Double)
    Public Event receiveStopMeasurement()

    Public Event receiveFilename(ByVal filename As String)

    Public Event requestAngularInstruction()
    Public Event requestDistanceInstruction()

    Public Property lastWasDistance As Boolean = False
    Public Property lastWasAngular As Boolean = False

    Public Property distancePA As Double ' from 0.1 to 20.0
    Public Property distancePB As Double ' from 0.1 to 20.0

    Private distanceAB As Double ' from 0.1 to 1.0
    Private currentDistance As Double ' from 0.1 to 20.0

    Private bearingA As Double ' from -180 to 180
    Private bearingB As Double ' from -180 to 180

    Private direction As Double ' from 0 to 360
    Private FOV As Double ' from 0 to 360
    Private bearing1 As Double ' from 0 to 360
    Private bearing2 As Double ' from 0 to 360

    Private height1 As Double ' from -1000 to 10000
    Private height2 As Double ' from -1000 to 10000


    Private currentFilename As String


    Sub sendCurrentFilename(ByVal filename As String)
        Debug.print("sending current filename: '" & filename & "'")
        RaiseEvent receiveFilename(filename)
    End Sub


    Sub requestAngularInstructionMessage()
        RaiseEvent requestAngularInstruction()
    End Sub

    Sub requestDistanceInstructionMessage()
        RaiseEvent requestDistanceInstruction()
    End Sub

    ''' <summary>
    ''' The event carries the distance and bearing values last stored by
    ''' updateDistanceMeasuringData, which are zero if it was never called. The lastWas flags are
    ''' left unchanged, so heights alone do not count as a recorded measurement.
    ''' </summary>
    Sub sendHeightData(ByVal height1 As Double, ByVal height2 As Double)
        Me.height1 = height1
        Me.height2 = height2

        sendDistanceMeasurement()
    End Sub

    Sub sendStopMeasurements()
        RaiseEvent receiveStopMeasurement()
    End Sub

    Sub updateDistanceMeasuringData(ByVal distancePA As Double, ByVal distancePB As Double, ByVal distanceAB As Double, ByVal bearingA As Double, ByVal bearingB As Double)
        With Me
            .distancePA = distancePA
            .distancePB = distancePB
            .distanceAB = distanceAB
            .bearingA = bearingA
            .bearingB = bearingB
        End With
        ' The two flags are set as a pair so at most one is True; requestLastMeasurement relies on
        ' this to pick which data to replay.
        lastWasDistance = True : lastWasAngular = False
        sendDistanceMeasurement()
    End Sub

    Sub updateAngularMeasuringData(ByVal direction As Double, ByVal FOV As Double, ByVal bearing1 As Double, ByVal bearing2 As Double, ByVal distance As Double)
        With Me
            .direction = direction
            .FOV = FOV
            .bearing1 = bearing1
            .bearing2 = bearing2
            .currentDistance = distance
        End With
        ' Mirrors the distance update: the angular update becomes the last-recorded kind and the
        ' distance flag is cleared.
        lastWasDistance = False : lastWasAngular = True
        sendAngleMeasurement()
    End Sub

    Sub sendAngleMeasurement()
        RaiseEvent receiveAngleMeasurement(direction, FOV, bearing1, bearing2, currentDistance)
    End Sub

    Sub sendDistanceMeasurement()
        RaiseEvent receiveDistanceMeasurement(distancePA, distancePB, distanceAB, bearingA, bearingB, height1, height2)
    End Sub

    ''' <summary>
    ''' If distance data came last, the stored values, including any heights, are raised again. The
    ''' result is False only when neither update method has been called yet.
    ''' </summary>
    Function requestLastMeasurement() As Boolean
        If lastWasDistance Then
            sendDistanceMeasurement()
            Return True
        ElseIf lastWasAngular Then
            Return True
        End If

        Return False
    End Function

End Class
