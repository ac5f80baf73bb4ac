' Shows a photo's coordinates and elevation, and works out how far the horizon is and how wide a
' strip the photo's horizontal field of view covers there. The total elevation is the ground
' elevation plus an offset, or the offset alone when ground level is ignored; editing the offset,
' toggling that box or scrolling the track bar all recompute through doCalculations. A link starts
' a BackgroundWorker that downloads elevation XML for the photo's coordinates into the shared
' XMLresponse field. The completion handler then parses it on the UI thread, stores the rounded
' elevation in myPhoto and refreshes the display.
Imports System.Web
Imports System.Xml
Imports System.Net
Imports System.Globalization

Public Class frmHorizonCalculator
    ''' <summary>
    ''' Must be set before the form loads, since the Load handler reads it without checking for
    ''' Nothing.
    ''' </summary>
    Public myPhoto As PhotoInfo
    Dim percentage As Double = 0 ' Async elev downloader

    Private Const ELEVATION_URL As String = "http://maps.googleapis.com/maps/api/elevation/xml?locations={0},{1}&sensor=true"

    '<summary>
    '   http://www.sunearthtools.com/dp/tools/distance_sun.php?lang=EN
    '</summary>
    Shared Function maxHorizon(ByVal elevation As Double) As Double
        ' Straight-line distance to the horizon, sqrt((R+h)^2 - R^2) with R = 6378137 m, converted
        ' to km; for h = 100 m the radicand is 1275637400, giving about 35.716 km.
        Dim distance As Double = (Math.Sqrt((6378137 + elevation) ^ 2 - (6378137 ^ 2)) / 1000) ' in km
        ' A negative elevation makes the radicand negative and Sqrt return NaN, so anything below
        ' the reference radius reports a horizon of 0.
        If Double.IsInfinity(distance) Or Double.IsNaN(distance) Then Return 0
        Return distance
    End Function

    Private Sub updateElevation()
        lblElevation.Text = String.Format("Elevation: {0} m", myPhoto.elevation)
        txtGpsElevation.Text = myPhoto.elevation
        updateTotalElevation()
    End Sub

    Private Sub updateTotalElevation()
        Dim offsetValue As Double
        ' If the offset is not a number the total box keeps whatever it held before.
        If Double.TryParse(txtOffset.Text, offsetValue) Then
            If Not chkIgnoreGroundLevel.Checked Then
                txtTotalElevation.Text = myPhoto.elevation + offsetValue
            Else
                txtTotalElevation.Text = offsetValue
            End If
        End If
    End Sub

    Private Sub frmHorizonCalculator_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frmHorizonCalculator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblLat.Text = String.Format("Latitude: {0}", myPhoto.internalLatitude)
        lblLng.Text = String.Format("Longitude: {0}", myPhoto.internalLongitude)
        updateElevation()

        lblFOVhorizontal.Text = String.Format("Field Of View: {0}°", myPhoto.FOV)

        trkDistance.Value = 0
        lblSetDistance.Text = "0 km"

        ' Uses the ground elevation only; doCalculations on the next lines replaces this label
        ' with the value for the total elevation, formatted to three decimals.
        Dim alt As Double = myPhoto.elevation
        Dim maxDist As Double = maxHorizon(alt)

        lblHorizonDistance.Text = String.Format("Horizon Distance: {0} km", maxDist)
        doCalculations()
    End Sub

    Private Function calcWidth(ByVal horizontalFOV As Double, ByVal horizonDistance As Double) As Double
        ' Width = 2·tan(FOV/2)·distance, with the FOV converted from degrees to radians; a 90° FOV
        ' at 10 km gives 2·1·10 = 20 km.
        Return 2 * Math.Tan(Math.PI / 180 * (horizontalFOV / 2)) * horizonDistance
    End Function

    Private Sub doCalculations()

        If myPhoto Is Nothing Then Exit Sub

        updateTotalElevation()

        ' Reads back the total that updateTotalElevation just wrote, so it includes the offset
        ' unless ground level is ignored.
        Dim eleValue As Double = txtTotalElevation.Text
        Dim offsetValue As Double

        EP.Clear()

        ' The offset must parse and be at least -10000 and below 10000 metres; otherwise the error
        ' provider flags the box and the labels keep their last values.
        If Double.TryParse(txtOffset.Text, offsetValue) AndAlso offsetValue >= -10000 And offsetValue < 10000 Then

            ' the total elevation already includes the offset
            Dim maxDist As Double = maxHorizon(eleValue)
            lblHorizonDistance.Text = String.Format("Horizon Distance: {0:0.000} km", maxDist)

            trkDistance.Minimum = 0
            ' The track bar works in metres (35.716 km gives a Maximum of 35716). The value is
            ' clamped first so it never lies outside the range when Maximum is lowered.
            If trkDistance.Value > maxDist * 1000 Then trkDistance.Value = maxDist * 1000
            trkDistance.Maximum = maxDist * 1000

            ' Converts the track bar's metres back to km for the custom distance and width.
            lblCustomHorizonDistance.Text = String.Format("Custom Distance: {0:0.000} km", trkDistance.Value / 1000)
            lblHorizonWidth.Text = String.Format("Horizon Width: {0:0.000} km", calcWidth(myPhoto.FOV, maxDist))
            lblCustomWidth.Text = String.Format("Horizon Width: {0:0.000} km", calcWidth(myPhoto.FOV, trkDistance.Value / 1000))
        Else
            EP.SetError(txtOffset, "Enter a valid elevation between -10 and +10 km")
        End If

    End Sub

    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOffset.TextChanged
        doCalculations()
    End Sub

    Private Sub trkDistance_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkDistance.Scroll
        lblSetDistance.Text = String.Format("{0:0.00} km", trkDistance.Value / 1000)
        doCalculations()
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    '// On click event to download the elevation from the Internet
    Private Sub cmdLookup_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles cmdLookup.LinkClicked
        ' Only one download runs at a time, because its result is shared through the XMLresponse
        ' field.
        If Not bgElevationDownloader.IsBusy Then
            ' DoWork passes every error on to the completed handler through e.Error, which
            ' reports it.
            XMLresponse = String.Empty ' reset result
            ' The completed handler restores the default cursor, whether the download succeeded or
            ' failed.
            Me.Cursor = Cursors.WaitCursor ' set cursor
            bgElevationDownloader.RunWorkerAsync() ' start background worker
        Else
            MsgBox("There is already a location search in progress!", MsgBoxStyle.Information, "Program Busy")
        End If
    End Sub


    '// Background worker to download the XML response for the elevation
    Dim XMLresponse As String 'XML response is stored here
    ''' <summary>
    ''' This runs on a background thread. The result is passed back through XMLresponse, which
    ''' RunWorkerCompleted reads on the UI thread; errors reach it through e.Error.
    ''' </summary>
    Private Sub bgElevationDownloader_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgElevationDownloader.DoWork
        'init web client
        Using wc As New WebClient()

            'get URL
            Dim fetchURL As String = String.Format(ELEVATION_URL, myPhoto.internalLatitude, myPhoto.internalLongitude)

            'get the document into a string
            XMLresponse = wc.DownloadString(fetchURL)
        End Using
    End Sub


    '// When the download is completed we need to check the result and take appropriate action
    Private Sub downloadThread_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgElevationDownloader.RunWorkerCompleted
        Me.Cursor = Cursors.Default

        Try

            ' Rethrowing the worker's error sends it into the same Catch that reports parse
            ' failures.
            If e.Error IsNot Nothing Then Throw e.Error

            'parse response
            Dim XMLdata As New XmlDocument()
            ' With no resolver, loading the response does not fetch any external resources it
            ' references.
            XMLdata.XmlResolver = Nothing
            XMLdata.LoadXml(XMLresponse)

            'display result if valid
            If Me.getXMLproperty(XMLdata, "status").ToString().ToUpper.Trim() = "OK" Then
                Dim ellValue As Double
                ' getXMLproperty gives an empty string when the element is absent or repeated,
                ' which then fails TryParse and shows the invalid-value message.
                Dim eleString As String = getXMLproperty(XMLdata, "elevation").ToString()

                ' Invariant culture makes "." the decimal separator whatever the user's regional
                ' settings.
                If Double.TryParse(eleString, NumberStyles.Float, CultureInfo.InvariantCulture, ellValue) Then
                    ' For example, 123.456 is stored as 123.5; updateElevation then refreshes the
                    ' labels and the total elevation.
                    myPhoto.elevation = Math.Round(ellValue, 1) ' Round to one decimal (0.1 meters)
                    updateElevation()

                    MsgBox(String.Format("The elevation at this location is {0} m.", _
                        myPhoto.elevation), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Found elevation information")
                Else
                    MsgBox("Unable to get the elevation: The Google website returned an invalid value.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Unable to get the elevation")
                End If
            Else
                MsgBox("Unable to get the elevation: The Google website returned an incorrect status response.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Unable to get the elevation")
            End If
        Catch ex As Exception
            MsgBox(String.Format("Unable to get the elevation: an error occured.{0}{1}", Environment.NewLine, ex.Message), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Unable to get the elevation")
        End Try

    End Sub


    '// Helper function for XML
    Public Function getXMLproperty(ByVal xmlString As XmlDocument, ByVal element As String)
        ' Matches every element with that name anywhere in the document; only a single match
        ' yields a value, trimmed and upper-cased, and zero or several give an empty string.
        Dim xmlNode As XmlNodeList = xmlString.GetElementsByTagName(element)
        If xmlNode.Count = 1 Then
            Return xmlNode.Item(0).InnerText.Trim().ToUpper()
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Refreshes the total before recalculating, so the horizon switches immediately between the
    ''' offset alone and ground plus offset.
    ''' </summary>
    Private Sub chkIgnoreGroundLevel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIgnoreGroundLevel.CheckedChanged
        updateTotalElevation()
        doCalculations()
    End Sub
End Class
