''' <summary>
''' Holds the MeasuringLines of one picture box. The lines are drawn on the owner's Paint, in the
''' order they were added, and their moves and right clicks are passed on with the line's index
''' (the add order).
''' </summary>
Public Class LineCollection
    Public Event lineMoved(sender As MeasuringLine, index As Integer, percentage As Double)
    Public Event lineMouseRightDown(sender As MeasuringLine, index As Integer, percentage As Double)

    Public Property lines As New List(Of MeasuringLine)

    ''' <summary>
    ''' Set before lines are added; every line added afterwards gets the same owner.
    ''' </summary>
    Public WithEvents owner As PictureBox

    Public Sub add(line As MeasuringLine)
        line.owner = owner
        AddHandler line.lineMoving, AddressOf line_moved
        AddHandler line.lineMovingEnd, AddressOf line_moved
        AddHandler line.mouseDown, AddressOf line_mouseDown
        AddHandler line.mouseHovering, AddressOf line_mouseHovering
        AddHandler line.mouseHoveringEnd, AddressOf line_mouseHoveringEnd
        lines.Add(line)
    End Sub

    Public Sub setVisible(index As Integer, visible As Boolean)
        lines(index).visible = visible
        owner.Invalidate()
    End Sub

    Public Function getPercentage(index As Integer) As Double
        Return lines(index).percentage
    End Function

    Private Sub owner_Paint(sender As Object, e As PaintEventArgs) Handles owner.Paint
        ' Drawing also stores each line's pixel position, which its hit test uses.
        For Each line As MeasuringLine In lines
            line.draw(e)
        Next
    End Sub

    Private Sub line_moved(sender As Object, percentage As Double)
        Dim line As MeasuringLine = CType(sender, MeasuringLine)
        RaiseEvent lineMoved(line, lines.IndexOf(line), percentage)
    End Sub

    Private Sub line_mouseDown(sender As Object, e As MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            Dim line As MeasuringLine = CType(sender, MeasuringLine)
            ' The context menu takes the mouse-up, so the line would keep following the mouse.
            MeasuringLine.clickLocked = Nothing
            RaiseEvent lineMouseRightDown(line, lines.IndexOf(line), line.percentage)
        End If
    End Sub

    Private Sub line_mouseHovering(sender As Object, orientation As MeasuringLine.ORIENTATIONS)
        owner.Cursor = If(orientation = MeasuringLine.ORIENTATIONS.HORIZONTAL, Cursors.SizeNS, Cursors.SizeWE)
    End Sub

    Private Sub line_mouseHoveringEnd(sender As Object, e As MouseEventArgs)
        ' Every line reports on every move; the cursor is reset only when no line is under it.
        For Each line As MeasuringLine In lines
            If line.moveable AndAlso line.isAboveLine(e.Location) Then Exit Sub
        Next
        owner.Cursor = Cursors.Default
    End Sub
End Class
