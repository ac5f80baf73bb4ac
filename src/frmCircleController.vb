''' <summary>
''' Turns user input into requests for a circle to move or zoom, without changing anything itself.
''' Arrow keys and the four direction buttons raise requestCircleChange with a directions value. The
''' plus and minus keys raise requestZoomPercentage with a signed step, and whatever subscribes to
''' these events does the actual work. Keys are caught in ProcessCmdKey before a focused button can
''' use them, and the Close button ends the dialog with Cancel.
''' </summary>
Public Class frmCircleController
    Event requestCircleChange(ByVal desiredDirection As directions)
    ''' <summary>
    ''' Signed step in percent: 5 from the plus key, -5 from the minus key.
    ''' </summary>
    Event requestZoomPercentage(ByVal zoomPercentage As Integer)
    ''' <summary>
    ''' Direction values carried by requestCircleChange; what each one does is up to the listener.
    ''' </summary>
    Enum directions
        UP
        DOWN
        LEFT
        RIGHT
    End Enum
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' When the form is shown with ShowDialog, setting DialogResult closes it and hands Cancel
        ' back to the caller; no other result is set anywhere in this form.
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmCircleController_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown


    End Sub
    ''' <summary>
    ''' Arrow keys would otherwise move focus between the buttons, so they are caught here first,
    ''' and returning True consumes the key. keyData includes modifiers, so Shift+Up and similar
    ''' combinations fall through to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = System.Windows.Forms.Keys.Up Then
            Debug.print("UP")
            RaiseEvent requestCircleChange(directions.UP)
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.Down Then
            Debug.print("DOWN")
            RaiseEvent requestCircleChange(directions.DOWN)
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.Left Then
            Debug.print("LEFT")
            RaiseEvent requestCircleChange(directions.LEFT)
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.Right Then
            Debug.print("RIGHT")
            RaiseEvent requestCircleChange(directions.RIGHT)
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.Add OrElse keyData = System.Windows.Forms.Keys.Oemplus OrElse keyData = (System.Windows.Forms.Keys.Oemplus Or System.Windows.Forms.Keys.Shift) Then
            RaiseEvent requestZoomPercentage(5)
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.Subtract OrElse keyData = System.Windows.Forms.Keys.OemMinus Then
            RaiseEvent requestZoomPercentage(-5)
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub frmCircleController_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' KeyPreview lets the form see key events before the focused control does.
        Me.KeyPreview = True
        Me.Focus()
    End Sub

    Private Sub frmCircleController_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
        ' KeyCode strips modifiers, so unlike the exact keyData tests in ProcessCmdKey, Shift or
        ' Ctrl with an arrow still matches here; any other key is ignored.
        Select Case e.KeyCode
            Case Keys.Up
                RaiseEvent requestCircleChange(directions.UP)
            Case Keys.Down
                RaiseEvent requestCircleChange(directions.DOWN)
            Case Keys.Left
                RaiseEvent requestCircleChange(directions.LEFT)
            Case Keys.Right
                RaiseEvent requestCircleChange(directions.RIGHT)

        End Select
    End Sub

    ''' <summary>
    ''' The four buttons raise the same events as the arrow keys, so a listener cannot tell mouse
    ''' input from keyboard input.
    ''' </summary>
    Private Sub cmdLeft_Click(sender As Object, e As EventArgs) Handles cmdLeft.Click
        RaiseEvent requestCircleChange(directions.LEFT)
    End Sub

    Private Sub cmdRight_Click(sender As Object, e As EventArgs) Handles cmdRight.Click
        RaiseEvent requestCircleChange(directions.RIGHT)
    End Sub

    Private Sub cmdUp_Click(sender As Object, e As EventArgs) Handles cmdUp.Click
        RaiseEvent requestCircleChange(directions.UP)
    End Sub

    Private Sub cmdDOwn_Click(sender As Object, e As EventArgs) Handles cmdDown.Click
        RaiseEvent requestCircleChange(directions.DOWN)
    End Sub
End Class
