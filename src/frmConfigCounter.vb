''' <summary>
''' Edits the batch auto-numbering mask, start value and digit count kept in My.Settings. Load
''' copies the settings into the text boxes, and each change to any of the three boxes revalidates,
''' enables OK only when valid, and rebuilds a 100-row preview. OK validates again and writes back
''' before closing with OK, while Cancel sets a Cancel result without saving.
''' </summary>
Public Class frmConfigCounter
    Private Sub saveSettings()
        My.Settings.batchAutoNumMask = inpMask.Text
        ' Parse throws on bad text, so this is only called after inputsAreValid succeeds.
        My.Settings.batchAutoNumStartValue = Int32.Parse(inpStartValue.Text)
        My.Settings.batchAutoNumDigits = Int32.Parse(inpNumDigits.Text)
    End Sub
    Private Sub loadSettings()
        inpMask.Text = My.Settings.batchAutoNumMask
        inpStartValue.Text = My.Settings.batchAutoNumStartValue.ToString()
        inpNumDigits.Text = My.Settings.batchAutoNumDigits.ToString()
    End Sub
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        If inputsAreValid() Then
            saveSettings()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Function inputsAreValid() As Boolean
        Dim ret As Boolean = True
        EP.Clear()
        ' The mask must contain the {SEQ} placeholder, which getCounterValue turns into the
        ' number.
        If inpMask.Text.Contains("{SEQ}") = False Then
            EP.SetError(inpMask, "You didn't specify the {SEQ}  sequence-identifier")
            ret = False
        End If
        Dim tmpPrs As Integer
        ' Accepts 0 through Integer.MaxValue - 1.
        If Integer.TryParse(inpStartValue.Text, tmpPrs) = False OrElse tmpPrs < 0 OrElse tmpPrs >= Integer.MaxValue Then
            EP.SetError(inpStartValue, "Specify a valid sequence start number that is higher than 0")
            ret = False
        End If
        ' Accepts 1 through 9 digits.
        If Integer.TryParse(inpNumDigits.Text, tmpPrs) = False OrElse tmpPrs <= 0 OrElse tmpPrs >= 10 Then
            EP.SetError(inpNumDigits, "Specify a valid number of digits, between 1 and 10")
            ret = False
        End If
        ' The format check waits until the other checks pass because getCounterValue parses the
        ' digit count and would throw on bad input.
        If ret Then
            Try
                ' String.Format throws FormatException when the mask has an unpaired brace other
                ' than {SEQ}.
                getCounterValue(0)
            Catch ex As FormatException
                EP.SetError(inpMask, "Other braces must be doubled: {{ or }}")
                ret = False
            End Try
        End If
        Return ret
    End Function

    Private Sub frmConfigCounter_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub frmConfigCounter_Load(sender As Object, e As EventArgs) Handles Me.Load
        loadSettings()
        initializeList()
    End Sub

    Private Sub initializeList()
        With lstPreview
            .View = View.Details
            .GridLines = True
            .HideSelection = False
            .FullRowSelect = True
            .Columns.Add("Before", 65, HorizontalAlignment.Left)
            .Columns.Add("After", 160, HorizontalAlignment.Left)
            .MultiSelect = False
        End With
    End Sub

    Dim escapeListener As New escapeKeyListener(Me, True)

    Private Function getCounterValue(currentSequenceNumber As Integer) As String
        Dim theMask As String = inpMask.Text
        Dim numDigits As Integer = Int32.Parse(inpNumDigits.Text)
        ' For mask "IMG_{SEQ}" with 4 digits, this builds "IMG_{0:0000}", so 7 formats as
        ' "IMG_0007", and 12345 stays "12345" rather than being cut.
        Dim counterStr As String = theMask.Replace("{SEQ}", "{0:" + New String("0"c, numDigits) + "}")
        Return String.Format(counterStr, currentSequenceNumber)
    End Function

    Private Sub dopreview()
        Dim startValue As Integer = Int32.Parse(inpStartValue.Text)
        lstPreview.Items.Clear()
        For i As Integer = 1 To 100
            Dim li As New ListViewItem()
            li.Text = "Photo " & i
            li.SubItems.Add(getCounterValue(startValue))
            lstPreview.Items.Add(li)
            ' Stopping at MaxValue avoids the overflow that incrementing past it would raise.
            If startValue = Integer.MaxValue Then Exit For
            startValue += 1
        Next
    End Sub

    Private Sub inpMask_TextChanged(sender As Object, e As EventArgs) Handles inpMask.TextChanged, inpNumDigits.TextChanged, inpStartValue.TextChanged
        cmdOk.Enabled = inputsAreValid()
        ' The preview is only rebuilt on valid input because dopreview parses the start value.
        If inputsAreValid() Then
            dopreview()
        End If
    End Sub

End Class
