Public Class frmAskPhotoCorrections

    '==========================================================================================
    '-----------------------------------Embedded Windows Messages------------------------------
    '==========================================================================================

    '-------------------------------This intercepts windows messages (like key presses)--------
    Dim escapeListener As escapeKeyListener = New escapeKeyListener(Me, True)

    '------------------------------The subprogram will reset this if normal cropping is detected (true)-----
    Public Property photoWasCropped As Boolean = False
    Public Property photoWasResized As Boolean = False
    Public Property photoWasCroppedAndResized As Boolean = False
    Public Property mightBeCropped As Boolean = False
    Public Property imageWidth As Double
    Public Property imageHeight As Double
    ''' <summary>
    ''' Set these before the form loads; left at zero, the width ratio divides by zero, giving
    ''' Infinity or NaN, so the resize branch is skipped.
    ''' </summary>
    Public Property sensorPixelWidth As Integer
    Public Property sensorPixelHeight As Integer
    Private Function isLandscape() As Boolean
        Return (sensorPixelWidth > sensorPixelHeight)
    End Function
    Private Function getAspectRatio(width As Double, height As Double) As Double
        Return width / height
    End Function
    Private Function isBetween(value As Double, min As Double, max As Double) As Boolean
        Return ((value >= min) And (value <= max))
    End Function

    Private Function equalAspectRatios() As Boolean
        ' Sensor aspect divided by image aspect must fall within 5 percent. A 4000x3000 sensor and
        ' a 2000x1500 image give 1.0 and match; a 2000x2000 image gives 1.33 and does not.
        Return isBetween((getAspectRatio(sensorPixelWidth, sensorPixelHeight) / getAspectRatio(imageWidth, imageHeight)), 0.95, 1.05)
    End Function
    Private Function countPixels(width As Double, height As Double) As Double
        Return (width * height)
    End Function
    Private Function isAbsolutelyCropped() As Boolean
        '---------------------If the user cropped width and then cropped the height to extreme lengths, then
        '--------------------their photo will look just like the normal crop at first until you realize that 
        '--------------------the photo width and the sensor width are also the same. Width are the same
        '--------------------That's the only indicator. Unfortunate.
        Return ((imageWidth = sensorPixelWidth) Or (imageHeight = sensorPixelHeight))
    End Function

    '==========================================================================================
    '-----------------------------------Sub and Functions--------------------------------------
    '==========================================================================================
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' Setting DialogResult closes the dialog when it was shown modally.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Exit Sub
    End Sub
    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        ' The three radio buttons share one group box, so at most one flag is set.
        If cbCropped.Checked Then photoWasCropped = True
        If cbResized.Checked Then photoWasResized = True
        If cbCropResized.Checked Then photoWasCroppedAndResized = True


        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Exit Sub
    End Sub

    '==========================================================================================
    '-----------------------------------OnLoad: Configure-------------------------------------------
    '==========================================================================================
    Private Sub frmAskPhotoCorrections_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '-------------------------------------Cropped
        If isAbsolutelyCropped() Then
            ' Exiting here keeps the later resize rules from overriding the cropped choice.
            cbCropped.Checked = True
            Exit Sub
        End If
        '-------------------------------------Resized
        If isBetween(imageWidth / sensorPixelWidth, 0, 0.5) Then
            ' Reached only when the image is at most half the sensor width, e.g. 1600 of 4000
            ' gives 0.4; keeping the sensor's shape means plain resizing.
            If equalAspectRatios() Then
                cbResized.Checked = True
            Else
                cbCropResized.Checked = True
            End If
            Exit Sub
        End If

        '----------------------------------This is. Basically you give it the highest likelihood but conceded by the two higher ones
        If equalAspectRatios() Then
            ' When no rule matches, the designer's default of cbCropped stays checked.
            cbCropped.Checked = True
        End If
    End Sub


End Class
