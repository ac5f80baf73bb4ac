''' <summary>
''' Draws a draggable marker line over the image in a PictureBox and reports drags and hovers
''' through events. The line's position is a fraction from 0 to 1 of the image height (horizontal)
''' or width (vertical). It handles the owner's mouse events. Mouse down on a visible, moveable line
''' takes the shared clickLocked slot. Mouse move then recomputes and clamps percentage, raises
''' lineMoving and invalidates the owner. Mouse up raises lineMovingEnd and releases the lock. The
''' owner's Paint code must call draw, which paints the line and stores its pixel position in X or
''' Y. isAboveLine reads that position, so hit tests follow the last paint.
''' </summary>
Public Class MeasuringLine
    ''' <summary>
    ''' Hit tolerance in pixels, compared with a strict less-than: a line at Y = 50 accepts cursor Y
    ''' values from 41 to 59.
    ''' </summary>
    Public Const DISTANCE_TRESHOLD As Integer = 10
    ''' <summary>
    ''' Shared by every instance, so at most one line is being dragged at a time, even across
    ''' different PictureBoxes; Nothing means no drag is in progress.
    ''' </summary>
    Public Shared clickLocked As MeasuringLine = Nothing
    Public WithEvents owner As PictureBox
    Public Event mouseHovering(ByVal sender As Object, orientation As MeasuringLine.ORIENTATIONS)
    Public Event lineMoving(ByVal sender As Object, percentage As Double)
    Public Event lineMovingEnd(ByVal sender As Object, percentage As Double)
    Public Event mouseHoveringEnd(ByVal sender As Object, e As MouseEventArgs)
    Public Event mouseDown(ByVal sender As Object, e As MouseEventArgs)
    Public Event mouseUp(ByVal sender As Object, e As MouseEventArgs)
    Public Property color As Color
    Public Property orientation As ORIENTATIONS
    Public Enum ORIENTATIONS
        HORIZONTAL
        VERTICAL
    End Enum
    Property visible As Boolean = True
    Property moveable As Boolean = True
    Property percentage As Double
    ''' <summary>
    ''' Pixel row of a horizontal line in image coordinates; it is written only by draw and read by
    ''' isAboveLine.
    ''' </summary>
    Property Y As Double
    Property X As Double
    Public Function getVisible() As Boolean
        Return visible
    End Function
    ''' <summary>
    ''' Only the coordinate across the line is compared, so the line's length is ignored; Max minus
    ''' Min gives the absolute distance, and an invisible line never reports a hit.
    ''' </summary>
    Public Function isAboveLine(ByVal cursorLocation As Point) As Boolean
        If visible Then

            If (orientation = ORIENTATIONS.HORIZONTAL) Then
                Return (Math.Max(cursorLocation.Y, Y) - Math.Min(cursorLocation.Y, Y) < DISTANCE_TRESHOLD)
            End If
            If (orientation = ORIENTATIONS.VERTICAL) Then
                Return (Math.Max(cursorLocation.X, X) - Math.Min(cursorLocation.X, X) < DISTANCE_TRESHOLD)
            End If
        End If
        Return False
    End Function
    Private Sub owner_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles owner.MouseDown
        ' When two lines lie within the tolerance, the one whose handler runs first takes the lock
        ' and the other ignores the press.
        If (isAboveLine(e.Location) AndAlso moveable And clickLocked Is Nothing) Then
            clickLocked = Me
            RaiseEvent mouseDown(Me, e)
        End If
    End Sub
    Private Sub owner_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles owner.MouseUp
        If (clickLocked IsNot Nothing AndAlso Object.ReferenceEquals(clickLocked, Me)) Then
            RaiseEvent lineMovingEnd(Me, percentage)
            ' Only the line that holds the lock clears it, so a line handled before it still lets
            ' it end its drag.
            clickLocked = Nothing
        End If
        ' Every line raises mouseUp on every release, whether or not it was the one being dragged.
        RaiseEvent mouseUp(Me, e)
    End Sub
    Private Sub picbox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles owner.MouseMove

        ' Only the line holding the lock moves; every other line falls through to hover detection.
        If (clickLocked IsNot Nothing AndAlso Object.ReferenceEquals(clickLocked, Me)) Then
            percentage = calcNewPercentage(e.Location)
            ' Clamping keeps the line on the image when the cursor leaves it: a cursor at Y = -20
            ' gives 0.
            If (percentage < 0) Then
                percentage = 0
            End If
            If (percentage > 1) Then
                percentage = 1
            End If
            RaiseEvent lineMoving(Me, percentage)
            ' The repaint runs draw, which refreshes X or Y so hit testing matches the new
            ' position.
            owner.Invalidate()
        Else
            ' Hover events repeat on every mouse move, so mouseHoveringEnd fires continuously
            ' while the cursor is away from the line.
            If (moveable) Then
                If isAboveLine(e.Location) Then
                    RaiseEvent mouseHovering(Me, orientation)
                Else
                    RaiseEvent mouseHoveringEnd(Me, e)
                End If
            End If
        End If
    End Sub
    Private Function getImageDimensions() As Point
        If owner.Image Is Nothing Then
            Return New Point(0, 0)
        Else
            Return New Point(owner.Image.Width, owner.Image.Height)
        End If
    End Function
    ''' <summary>
    ''' Divides the cursor coordinate by the image's own pixel size: cursor Y = 150 over a
    ''' 600-pixel-high image gives 0.25. With no image it returns 0 instead of dividing by zero.
    ''' </summary>
    Public Function calcNewPercentage(ByVal location As Point) As Double
        Dim imgDim As Point = getImageDimensions()
        Select Case orientation
            Case ORIENTATIONS.HORIZONTAL
                If imgDim.Y = 0 Then
                    Return 0
                Else
                    Return location.Y / imgDim.Y
                End If
            Case ORIENTATIONS.VERTICAL
                If imgDim.X = 0 Then
                    Return 0
                Else
                    Return location.X / imgDim.X
                End If
        End Select
        Return 0
    End Function
    Public Sub draw(ByVal e As PaintEventArgs)
        Dim imgDim As Point = getImageDimensions()
        Dim actualImageHeight As Integer = If(owner.Image IsNot Nothing, owner.Image.Height, 0)
        Dim actualImageWidth As Integer = If(owner.Image IsNot Nothing, owner.Image.Width, 0)
        If visible Then
            Using markerPen As Pen = New System.Drawing.Pen(Me.color, 2)
                Select Case orientation
                    Case ORIENTATIONS.HORIZONTAL
                        ' The line spans the full image width; with percentage 0.25 and height 600
                        ' it is drawn at y = 150, and CInt rounds that value before it is stored
                        ' in Y.
                        e.Graphics.DrawLine(markerPen, 0, CInt(percentage * imgDim.Y), imgDim.X, CInt(percentage * imgDim.Y))
                        Y = CInt(percentage * imgDim.Y)
                    Case ORIENTATIONS.VERTICAL
                        e.Graphics.DrawLine(markerPen, CInt(percentage * imgDim.X), 0, CInt(percentage * imgDim.X), imgDim.Y)
                        X = CInt(percentage * imgDim.X)
                End Select
            End Using
        End If
    End Sub
End Class
