' Lets the user choose between the built-in HTML export template and an external template file,
' and edit a quoted custom string that may hold $-placeholders picked from a context menu. On load
' it restores three values from My.Settings, fills the menu from the placeholder list and sets the
' edit link's state. On OK it validates the inputs and writes the settings back only if they pass.
' Browsing to a file that doesn't exist yet copies the built-in template there, so the edit link
' opens a real file.
Imports System.Windows.Forms
Imports System.IO
Imports System.Text.RegularExpressions

Public Class frmExportHTML

    Dim escapeListener As New escapeKeyListener(Me, True)

    ''' <summary>
    ''' Holds the Parameter objects filled by loadVariables and searched by the menu click handler,
    ''' so both see the same placeholder list.
    ''' </summary>
    Dim variables As New Collection

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdOk_Click(sender As System.Object, e As System.EventArgs) Handles cmdOk.Click
        ' This notice is informational only and does not stop the OK path.
        If Tools.getApiKey.Length = 0 Then MessageBox.Show("You didn't define a Google Maps API key in the program settings." & _
                                                           "Without API key the generate page with Google Maps won't be fully functional. You can define a key under the program settings dialog.", "No API Key", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Settings are saved only when validation passes. Otherwise DialogResult stays unset, so
        ' the dialog remains open for correction.
        If inputsAreValid() Then
            saveSettings()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MessageBox.Show("One or more input fields are invalid. Please correct them first", "Invalid fields", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub loadVariables()
        Debug.print("called loadVariables")
        With variables
            .Add(New Parameter("Filename", "$FILE"))
            .Add(New Parameter("Counter", "$COUNTER"))
            .Add(New Parameter("Absolute Filename", "$FILE_ABSOLUTE"))
            .Add(New Parameter("Relative Filename", "$FILE_RELATIVE"))
            .Add(New Parameter("GPS Latitude", "$LATITUDE"))
            .Add(New Parameter("GPS Longitude", "$LONGITUDE"))
            .Add(New Parameter("GPS Elevation", "$ELEVATION"))
            .Add(New Parameter("GPS Direction", "$DIRECTION"))
            .Add(New Parameter("Camera Model", "$CAMERA"))
            .Add(New Parameter("Image Capture Date", "$DATE"))
            .Add(New Parameter("Image Focal Length", "$FOCALLENGTH"))
            .Add(New Parameter("Image Shutter Time", "$SHUTTER"))
            .Add(New Parameter("Image Aperture", "$APERTURE"))
            .Add(New Parameter("Image ISO Sensitivity", "$ISO"))
            .Add(New Parameter("Image Resized Height", "$HEIGHT"))
            .Add(New Parameter("Image Resized  Width", "$WIDTH"))
            .Add(New Parameter("Image True Height", "$TRUE_HEIGHT"))
            .Add(New Parameter("Image True Width", "$TRUE_WIDTH"))
        End With
        ' One menu item is added per placeholder, in the order above. The click handler compares
        ' the clicked item's text with each Parameter's name, so the ToString text must equal that
        ' name for insertion to happen.
        For Each p As Parameter In variables
            conRightClick.Items.Add(p.ToString)
        Next
    End Sub

    Private Sub enableEditButton()
        ' The link is enabled whenever the path box is non-empty, even if the file is missing. The
        ' click handler checks for the file itself.
        cmdEditFile.Enabled = (Not inpTemplateFile.text = String.Empty)
    End Sub

    Private Sub frmExportHTML_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Settings load before enableEditButton so the restored path decides the link state.
        loadsettings()
        loadVariables()
        enableEditButton()
    End Sub

    Private Function inputsAreValid() As Boolean
        ' verify file name input if custom file is selected
        EP.Clear()
        ' err starts False, and every check runs rather than stopping at the first, so each bad
        ' field gets marked in one pass.
        Dim err As Boolean
        ' The path is only checked when the custom option is selected. Choosing the built-in
        ' template ignores whatever path is typed.
        If optCustomDataFile.Checked AndAlso Not File.Exists(inpTemplateFile.Text) Then
            EP.SetError(inpTemplateFile, "File not found")
            err = True
        End If
        ' verify custom string data
        If inpCustomString.Text.Contains(vbCr & vbLf) Then
            EP.SetError(inpCustomString, "Custom string may not contain new lines (ENTER)")
            err = True
        End If

        ' verify that the string starts and ends with " ' " characters
        If Not Regex.IsMatch(inpCustomString.Text, "^'.*'$") Then
            ' The pattern needs a quote as both first and last character. For example, 'photo
            ' #$COUNTER' passes, while photo #1 or a lone ' fails.
            EP.SetError(inpCustomString, "Custom string must be inside two quotes characters. Example:  'my custom string'")
            err = True
        End If
        Return Not err
    End Function

    Private Sub saveSettings()
        With My.Settings
            My.Settings.useInternalHtmlTemplate = optDefaultDataFile.Checked
            My.Settings.externalHtmlTemplate = inpTemplateFile.Text
            My.Settings.htmlTemplateVariable = inpCustomString.Text
        End With
    End Sub

    Private Sub loadsettings()
        If My.Settings.useInternalHtmlTemplate Then
            optDefaultDataFile.Checked = True
        Else
            optCustomDataFile.Checked = True
        End If
        inpTemplateFile.Text = My.Settings.externalHtmlTemplate
        inpCustomString.Text = My.Settings.htmlTemplateVariable
    End Sub

    Private Function getInternalFilename() As String
        ' The result is the app path with the resource value appended directly. No separator is
        ' added here.
        Return Tools.getAppPath() & My.Resources.definitions.TEMPLATE_EXPORT_HTML
    End Function

    Private Sub createNewTemplateFile(filename As String)
        Try
            ' The copy is made without overwrite, so it fails if the target exists; the browse
            ' handler checks for that first. On failure the text box still holds the new path.
            File.Copy(getInternalFilename(), filename)
        Catch ex As Exception
            MessageBox.Show("Unable to copy the template file: " & ex.Message, "File copy error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdBrowse_Click(sender As System.Object, e As System.EventArgs) Handles cmdBrowse.Click
        With dlgSaveFile
            .Filter = "(HTML Files)|*.html;*.htm"
            .Title = "Select the template file to use or enter a new file"
            If File.Exists(inpTemplateFile.Text) Then .FileName = inpTemplateFile.Text
            .CheckPathExists = True
            ' Allowing a non-existent name is what lets the user create a fresh template copy.
            .CheckFileExists = False
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                inpTemplateFile.Text = .FileName

                ' creates a new copy of the template file
                If Not File.Exists(.FileName) Then
                    createNewTemplateFile(.FileName)
                End If

                ' selects the custom file radio button
                optCustomDataFile.Checked = True

                enableEditButton()
            End If
        End With
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        conRightClick.Show(Button1, New Point(40, 10))
    End Sub


    Private Sub rightClickMenu_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles conRightClick.ItemClicked
        ' Mid is 1-based. For text 'ab' with the caret at 2 and $FILE chosen: Mid(s,1,2)="'a",
        ' then $FILE, then Mid(s,3)="b'", giving 'a$FILEb' with the caret at 7. With a selection,
        ' the selected characters are replaced and the inserted text is left selected.
        Dim sel As Integer = inpCustomString.SelectionStart
        Dim selLength As Integer = inpCustomString.SelectionLength
        Dim s As String = inpCustomString.Text
        Dim t As String = e.ClickedItem.ToString
        For Each p As Parameter In variables
            If t = p.name Then
                ' no text is selected
                If selLength = 0 Then
                    ' cursor at the start
                    If sel = 0 Then
                        inpCustomString.Text = p.value & s
                        inpCustomString.SelectionStart = p.value.length
                    Else
                        inpCustomString.Text = Mid(s, 1, sel) & p.value & Mid(s, sel + 1)
                        inpCustomString.SelectionStart = sel + p.value.length
                    End If
                Else
                    inpCustomString.Text = Mid(s, 1, sel) & p.value & Mid(s, sel + selLength + 1)
                    inpCustomString.SelectionStart = sel
                    inpCustomString.SelectionLength = p.value.length
                End If
            End If
            ' Select runs on every loop pass, matched or not, and returns focus to the text box.
            inpCustomString.Select()
        Next
    End Sub

    Private Sub cmdEditFile_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles cmdEditFile.LinkClicked
        If File.Exists(inpTemplateFile.Text) Then
            Try
                ' The file opens in Notepad. A failure to start it is shown to the user rather
                ' than thrown.
                Process.Start("notepad.exe", inpTemplateFile.Text)
            Catch ex As Exception
                MessageBox.Show("The file could not be opened: " & ex.Message, "File not found", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            MessageBox.Show("The specified file does not exists", "File not found", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub cmdDefineCounter_Click(sender As System.Object, e As System.EventArgs) Handles cmdDefineCounter.Click
        ' Using disposes the counter dialog afterwards. Its result is not read here.
        Using f As New frmConfigCounter
            f.ShowDialog()
        End Using
    End Sub

    Private Sub cmdDefault_Click(sender As System.Object, e As System.EventArgs) Handles cmdDefault.Click
        ' Resets the field to a default that already satisfies the quote rule in inputsAreValid.
        inpCustomString.Text = "'photo #$COUNTER'"
    End Sub

End Class
