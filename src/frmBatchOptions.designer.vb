<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBatchOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBatchOptions))
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.rightClickMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.downloader = New System.ComponentModel.BackgroundWorker
        Me.HelpSystem = New System.Windows.Forms.HelpProvider
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPlacemarkText = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbIcon = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.inpTitle = New System.Windows.Forms.TextBox
        Me.cmdDataFields = New System.Windows.Forms.Button
        Me.cmdReset = New System.Windows.Forms.Button
        Me.cmdValidate = New System.Windows.Forms.Button
        Me.lblImageSize = New System.Windows.Forms.Label
        Me.barSize = New System.Windows.Forms.TrackBar
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.chkPreview = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.mnuConfigCounter = New System.Windows.Forms.Button
        Me.chkDirection = New System.Windows.Forms.CheckBox
        Me.chkUseTime = New System.Windows.Forms.CheckBox
        Me.cmbLocalImages = New System.Windows.Forms.RadioButton
        Me.cmbRemoteImages = New System.Windows.Forms.RadioButton
        Me.inpHosting = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkUseRelativePaths = New System.Windows.Forms.CheckBox
        Me.grpSourceOptions = New System.Windows.Forms.GroupBox
        Me.lblKMZ = New System.Windows.Forms.Label
        Me.chkExcludeExtension = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.barSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.grpSourceOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(466, 571)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(73, 22)
        Me.cmdOk.TabIndex = 2
        Me.cmdOk.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.cmdOk, "Confirms and closes the Window")
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(387, 571)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 22)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Closes the window without saving the changes")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'rightClickMenu
        '
        Me.rightClickMenu.Name = "rightClickMenu"
        Me.rightClickMenu.Size = New System.Drawing.Size(61, 4)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 144)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(117, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Set placemark content:"
        '
        'txtPlacemarkText
        '
        Me.txtPlacemarkText.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPlacemarkText.HideSelection = False
        Me.txtPlacemarkText.Location = New System.Drawing.Point(21, 163)
        Me.txtPlacemarkText.Multiline = True
        Me.txtPlacemarkText.Name = "txtPlacemarkText"
        Me.txtPlacemarkText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtPlacemarkText.Size = New System.Drawing.Size(501, 128)
        Me.txtPlacemarkText.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtPlacemarkText, "Set the text for the Google Earth marker. This should be valid HTML ! ")
        Me.txtPlacemarkText.WordWrap = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Icon:"
        '
        'cmbIcon
        '
        Me.cmbIcon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIcon.FormattingEnabled = True
        Me.cmbIcon.Location = New System.Drawing.Point(21, 39)
        Me.cmbIcon.Name = "cmbIcon"
        Me.cmbIcon.Size = New System.Drawing.Size(431, 21)
        Me.cmbIcon.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cmbIcon, "Select the icon for your Google Earth image")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(21, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Set placemark title:"
        '
        'inpTitle
        '
        Me.inpTitle.Location = New System.Drawing.Point(24, 112)
        Me.inpTitle.Name = "inpTitle"
        Me.inpTitle.Size = New System.Drawing.Size(250, 20)
        Me.inpTitle.TabIndex = 5
        Me.inpTitle.Text = "$FILE_RELATIVE"
        Me.ToolTip1.SetToolTip(Me.inpTitle, "Set a title for the Google Earth placemark")
        '
        'cmdDataFields
        '
        Me.cmdDataFields.Location = New System.Drawing.Point(23, 297)
        Me.cmdDataFields.Name = "cmdDataFields"
        Me.cmdDataFields.Size = New System.Drawing.Size(103, 22)
        Me.cmdDataFields.TabIndex = 6
        Me.cmdDataFields.Text = "&Insert Field"
        Me.ToolTip1.SetToolTip(Me.cmdDataFields, "Insert one of the possible variables")
        Me.cmdDataFields.UseVisualStyleBackColor = True
        '
        'cmdReset
        '
        Me.cmdReset.Location = New System.Drawing.Point(420, 297)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(102, 22)
        Me.cmdReset.TabIndex = 7
        Me.cmdReset.Text = "&Reset"
        Me.ToolTip1.SetToolTip(Me.cmdReset, "Reset the placemark contents to the default code")
        Me.cmdReset.UseVisualStyleBackColor = True
        '
        'cmdValidate
        '
        Me.cmdValidate.Location = New System.Drawing.Point(132, 297)
        Me.cmdValidate.Name = "cmdValidate"
        Me.cmdValidate.Size = New System.Drawing.Size(102, 22)
        Me.cmdValidate.TabIndex = 8
        Me.cmdValidate.Text = "&Validate"
        Me.ToolTip1.SetToolTip(Me.cmdValidate, "Validate if the current code is valid HTML")
        Me.cmdValidate.UseVisualStyleBackColor = True
        '
        'lblImageSize
        '
        Me.lblImageSize.AutoSize = True
        Me.lblImageSize.Location = New System.Drawing.Point(284, 96)
        Me.lblImageSize.Name = "lblImageSize"
        Me.lblImageSize.Size = New System.Drawing.Size(153, 13)
        Me.lblImageSize.TabIndex = 9
        Me.lblImageSize.Text = "Resize largest side of image to:"
        '
        'barSize
        '
        Me.barSize.LargeChange = 1
        Me.barSize.Location = New System.Drawing.Point(277, 112)
        Me.barSize.Maximum = 18
        Me.barSize.Name = "barSize"
        Me.barSize.Size = New System.Drawing.Size(242, 45)
        Me.barSize.TabIndex = 10
        Me.barSize.TickFrequency = 250
        Me.ToolTip1.SetToolTip(Me.barSize, "Set the desired size for the displayed images")
        Me.barSize.Value = 5
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(462, 24)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(57, 64)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 12
        Me.PictureBox1.TabStop = False
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(40, 66)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(130, 17)
        Me.chkPreview.TabIndex = 13
        Me.chkPreview.Text = "Preview selected icon"
        Me.ToolTip1.SetToolTip(Me.chkPreview, "Enable the preview of images")
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.mnuConfigCounter)
        Me.GroupBox2.Controls.Add(Me.chkDirection)
        Me.GroupBox2.Controls.Add(Me.chkUseTime)
        Me.GroupBox2.Controls.Add(Me.chkPreview)
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Controls.Add(Me.barSize)
        Me.GroupBox2.Controls.Add(Me.lblImageSize)
        Me.GroupBox2.Controls.Add(Me.cmdValidate)
        Me.GroupBox2.Controls.Add(Me.cmdReset)
        Me.GroupBox2.Controls.Add(Me.cmdDataFields)
        Me.GroupBox2.Controls.Add(Me.inpTitle)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.cmbIcon)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtPlacemarkText)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 207)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(536, 358)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Placemarks"
        '
        'mnuConfigCounter
        '
        Me.mnuConfigCounter.Location = New System.Drawing.Point(266, 297)
        Me.mnuConfigCounter.Name = "mnuConfigCounter"
        Me.mnuConfigCounter.Size = New System.Drawing.Size(110, 22)
        Me.mnuConfigCounter.TabIndex = 15
        Me.mnuConfigCounter.Text = "Config $COUNTER"
        Me.ToolTip1.SetToolTip(Me.mnuConfigCounter, "configure the $COUNTER variable. This can be used to show a sequence number")
        Me.mnuConfigCounter.UseVisualStyleBackColor = True
        '
        'chkDirection
        '
        Me.chkDirection.AutoSize = True
        Me.chkDirection.Location = New System.Drawing.Point(192, 66)
        Me.chkDirection.Name = "chkDirection"
        Me.chkDirection.Size = New System.Drawing.Size(134, 17)
        Me.chkDirection.TabIndex = 14
        Me.chkDirection.Text = "Show Direction Pointer"
        Me.ToolTip1.SetToolTip(Me.chkDirection, "Rotate the marker on the Google Map according to the direction of the picture")
        Me.chkDirection.UseVisualStyleBackColor = True
        '
        'chkUseTime
        '
        Me.chkUseTime.Location = New System.Drawing.Point(21, 331)
        Me.chkUseTime.Name = "chkUseTime"
        Me.chkUseTime.Size = New System.Drawing.Size(184, 17)
        Me.chkUseTime.TabIndex = 0
        Me.chkUseTime.Text = "Include Exif-Time into placemark"
        Me.ToolTip1.SetToolTip(Me.chkUseTime, "Includes the Exif time to the Google Earth file so it can animate over time.")
        Me.chkUseTime.UseVisualStyleBackColor = True
        '
        'cmbLocalImages
        '
        Me.cmbLocalImages.AutoSize = True
        Me.cmbLocalImages.Location = New System.Drawing.Point(21, 30)
        Me.cmbLocalImages.Name = "cmbLocalImages"
        Me.cmbLocalImages.Size = New System.Drawing.Size(205, 17)
        Me.cmbLocalImages.TabIndex = 1
        Me.cmbLocalImages.TabStop = True
        Me.cmbLocalImages.Text = "The pictures are on my local computer"
        Me.cmbLocalImages.UseVisualStyleBackColor = True
        '
        'cmbRemoteImages
        '
        Me.cmbRemoteImages.AutoSize = True
        Me.cmbRemoteImages.Location = New System.Drawing.Point(21, 76)
        Me.cmbRemoteImages.Name = "cmbRemoteImages"
        Me.cmbRemoteImages.Size = New System.Drawing.Size(237, 17)
        Me.cmbRemoteImages.TabIndex = 2
        Me.cmbRemoteImages.TabStop = True
        Me.cmbRemoteImages.Text = "The pictures are hosted in an online directory"
        Me.cmbRemoteImages.UseVisualStyleBackColor = True
        '
        'inpHosting
        '
        Me.inpHosting.Location = New System.Drawing.Point(51, 112)
        Me.inpHosting.Name = "inpHosting"
        Me.inpHosting.Size = New System.Drawing.Size(468, 20)
        Me.inpHosting.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(48, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(211, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "URL of the directory containing the images:"
        '
        'chkUseRelativePaths
        '
        Me.chkUseRelativePaths.AutoSize = True
        Me.chkUseRelativePaths.Location = New System.Drawing.Point(51, 53)
        Me.chkUseRelativePaths.Name = "chkUseRelativePaths"
        Me.chkUseRelativePaths.Size = New System.Drawing.Size(111, 17)
        Me.chkUseRelativePaths.TabIndex = 5
        Me.chkUseRelativePaths.Text = "Use relative paths"
        Me.chkUseRelativePaths.UseVisualStyleBackColor = True
        '
        'grpSourceOptions
        '
        Me.grpSourceOptions.Controls.Add(Me.lblKMZ)
        Me.grpSourceOptions.Controls.Add(Me.chkExcludeExtension)
        Me.grpSourceOptions.Controls.Add(Me.chkUseRelativePaths)
        Me.grpSourceOptions.Controls.Add(Me.Label2)
        Me.grpSourceOptions.Controls.Add(Me.inpHosting)
        Me.grpSourceOptions.Controls.Add(Me.cmbRemoteImages)
        Me.grpSourceOptions.Controls.Add(Me.cmbLocalImages)
        Me.grpSourceOptions.Location = New System.Drawing.Point(4, 3)
        Me.grpSourceOptions.Name = "grpSourceOptions"
        Me.grpSourceOptions.Size = New System.Drawing.Size(536, 198)
        Me.grpSourceOptions.TabIndex = 0
        Me.grpSourceOptions.TabStop = False
        Me.grpSourceOptions.Text = "Image Source"
        '
        'lblKMZ
        '
        Me.lblKMZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKMZ.Location = New System.Drawing.Point(18, 27)
        Me.lblKMZ.Name = "lblKMZ"
        Me.lblKMZ.Size = New System.Drawing.Size(504, 168)
        Me.lblKMZ.TabIndex = 7
        Me.lblKMZ.Text = resources.GetString("lblKMZ.Text")
        '
        'chkExcludeExtension
        '
        Me.chkExcludeExtension.AutoSize = True
        Me.chkExcludeExtension.Location = New System.Drawing.Point(21, 165)
        Me.chkExcludeExtension.Name = "chkExcludeExtension"
        Me.chkExcludeExtension.Size = New System.Drawing.Size(190, 17)
        Me.chkExcludeExtension.TabIndex = 2
        Me.chkExcludeExtension.Text = "Do not include image file extension"
        Me.chkExcludeExtension.UseVisualStyleBackColor = True
        '
        'frmBatchOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(552, 620)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.grpSourceOptions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBatchOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Google Earth - KML File Options"
        CType(Me.barSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpSourceOptions.ResumeLayout(False)
        Me.grpSourceOptions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpSystem As System.Windows.Forms.HelpProvider
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents rightClickMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents downloader As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPlacemarkText As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbIcon As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents inpTitle As System.Windows.Forms.TextBox
    Friend WithEvents cmdDataFields As System.Windows.Forms.Button
    Friend WithEvents cmdReset As System.Windows.Forms.Button
    Friend WithEvents cmdValidate As System.Windows.Forms.Button
    Friend WithEvents lblImageSize As System.Windows.Forms.Label
    Friend WithEvents barSize As System.Windows.Forms.TrackBar
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkPreview As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkUseTime As System.Windows.Forms.CheckBox
    Friend WithEvents cmbLocalImages As System.Windows.Forms.RadioButton
    Friend WithEvents cmbRemoteImages As System.Windows.Forms.RadioButton
    Friend WithEvents inpHosting As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkUseRelativePaths As System.Windows.Forms.CheckBox
    Friend WithEvents grpSourceOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkDirection As System.Windows.Forms.CheckBox
    Friend WithEvents chkExcludeExtension As System.Windows.Forms.CheckBox
    Friend WithEvents mnuConfigCounter As System.Windows.Forms.Button
    Friend WithEvents lblKMZ As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
