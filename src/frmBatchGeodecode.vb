''' <summary>
''' Geodecodes a batch of coordinate lines typed into inpCoordinates, one "latitude;longitude" pair
''' per line, by running GeoDecoder.decodeSync on a worker thread, then writes one result per input
''' line into txtOutput. Requests run one at a time, with a one-second pause after each.
''' </summary>
Public Class frmBatchGeodecode
    Private Async Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Disabled while the loop awaits, so a second click cannot start an overlapping run.
        Button1.Enabled = False
        Dim inp As String = inpCoordinates.Text
        Dim lines() As String = inp.Split(vbCrLf)
        ' There is one slot per input line, and cnt advances for every line, so a line without
        ' exactly one ';' keeps a Nothing slot and shows as an empty output line.
        Dim output(UBound(lines)) As String
        Dim pieces() As String
        Dim tmp As String
        Dim curLat, curLon As Decimal
        Dim geordecoder As New GeoDecoder
        Dim cnt As Integer = 0

        For Each line As String In lines
            tmp = line
            pieces = tmp.Split(";")
            If UBound(pieces) = 1 Then
                If Decimal.TryParse(pieces(0), curLat) And Decimal.TryParse(pieces(1), curLon) Then
                    output(cnt) = Await Threading.Tasks.Task.Run(Function() geordecoder.decodeSync(curLat, curLon))
                    Await Threading.Tasks.Task.Delay(1000)
                Else
                    output(cnt) = "INVALID"
                End If
            End If
            cnt += 1
        Next
        txtOutput.Text = String.Empty
        Button1.Enabled = True

        Dim firstLine As Boolean = True
        For Each line As String In output
            If firstLine Then
                txtOutput.Text = line
                firstLine = False
            Else
                txtOutput.Text &= vbCrLf & line
            End If
        Next


    End Sub
End Class
