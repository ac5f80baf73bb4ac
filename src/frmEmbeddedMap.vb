' Builds an HTML iframe snippet that embeds a map centred on a photo's coordinates, sized by the
' width and height the user types, and lets the user copy it to the clipboard. On load, the
' photo's coordinates fill the latitude and longitude boxes, or errors are flagged and copying is
' disabled. Each size box re-validates itself, and the snippet is rebuilt only when neither size
' box shows an error.
Imports System.Globalization

Public Class frmEmbeddedMap
    Public Property currentLocation As PhotoInfo
    ''' <summary>
    ''' Set once at load when the photo has no coordinates, so later valid size edits still keep
    ''' copying disabled.
    ''' </summary>
    Private initialError As Boolean = False

    ''' <summary>
    ''' The placeholders $WIDTH, $HEIGHT, $LAT and $LNG are filled by updateiFrame, which also turns
    ''' these single quotes into double quotes.
    ''' </summary>
    Private IFRAME As String = "<iframe width='$WIDTH' height='$HEIGHT' frameborder='0' scrolling='no' marginheight='0' marginwidth='0' src='https://maps.google.com/maps?f=q&amp;source=s_q&amp;hl=en&amp;geocode=&amp;q=$LAT+$LNG&amp;aq=&amp;sll=77.255859,42.228517&amp;sspn=29.27329,171.5625&amp;ie=UTF8&amp;t=m&amp;z=14&amp;ll=$LAT,$LNG&amp;output=embed'></iframe>"

    Private Sub frmEmbeddedMap_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        If Me.currentLocation IsNot Nothing Then
            If Me.currentLocation.hasLocation Then
                Me.inpLat.Text = Mid(currentLocation.latitude, 1, 8)
                Me.inpLng.Text = Mid(currentLocation.longitude, 1, 8)


                ' fix the decimal seperator
                Dim ni As New NumberFormatInfo
                ' A fixed dot separator keeps a latitude of 52.5 as "52.500000" under a comma
                ' culture, so it cannot clash with the comma that separates latitude and longitude
                ' in the ll parameter.
                ni.NumberDecimalSeparator = "."

                Me.inpLat.Text = String.Format(ni, "{0:0.000000}", currentLocation.latitude)
                Me.inpLng.Text = String.Format(ni, "{0:0.000000}", currentLocation.longitude)
            Else
                EP.SetError(inpLat, "There are no coordinates available")
                EP.SetError(inpLng, "There are no coordinates available")
                cmdCopy.Enabled = False
                initialError = True
            End If
        End If
        ' Runs even without coordinates, so the snippet box is never left empty.
        updateiFrame()
    End Sub


    Private Sub inpWidth_TextChanged(sender As System.Object, e As System.EventArgs) Handles inpWidth.TextChanged
        Dim value As Integer = Integer.MinValue

        If Integer.TryParse(inpWidth.Text, value) Then
            ' The check is strict, so 100 itself is rejected and 101 is the smallest accepted
            ' size.
            If value > 100 Then
                EP.SetError(inpWidth, String.Empty)
                ' Rebuilding waits until the height box is also free of errors, so the snippet
                ' never carries an invalid size.
                If EP.GetError(inpHeight) = String.Empty Then
                    updateiFrame()
                    cmdCopy.Enabled = Not initialError
                End If
            Else
                EP.SetError(inpWidth, "Please enter a number larger than 100 pixels")
                cmdCopy.Enabled = False
            End If
        Else
            EP.SetError(inpWidth, "Please enter a valid number")
            cmdCopy.Enabled = False
        End If
    End Sub

    Private Sub inpHeight_TextChanged(sender As System.Object, e As System.EventArgs) Handles inpHeight.TextChanged
        Dim value As Integer = Integer.MinValue

        If Integer.TryParse(inpHeight.Text, value) Then
            If value > 100 Then
                EP.SetError(inpHeight, String.Empty)
                ' Mirrors the width handler, so the snippet is rebuilt only once both dimensions
                ' are valid.
                If EP.GetError(inpWidth) = String.Empty Then
                    updateiFrame()
                    cmdCopy.Enabled = Not initialError
                End If
            Else
                EP.SetError(inpHeight, "Please enter a number larger than 100 pixels")
                cmdCopy.Enabled = False
            End If
        Else
            EP.SetError(inpHeight, "Please enter a valid number")
            cmdCopy.Enabled = False
        End If
    End Sub

    Private Sub updateiFrame()
        txtIframe.Text = Me.IFRAME.Replace("'", ControlChars.Quote).Replace("$LAT", Me.inpLat.Text).Replace("$LNG", Me.inpLng.Text).Replace("$WIDTH", Me.inpWidth.Text).Replace("$HEIGHT", Me.inpHeight.Text)

    End Sub

    Private Sub cmdCopy_Click(sender As System.Object, e As System.EventArgs) Handles cmdCopy.Click
        Clipboard.SetText(txtIframe.Text)
    End Sub

    Private Sub Button1_Click(sender As Object, e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
