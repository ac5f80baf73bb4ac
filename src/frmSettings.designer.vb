Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.helpSystem = New System.Windows.Forms.HelpProvider()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.mTabs = New System.Windows.Forms.TabControl()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkPlayCycleSound = New System.Windows.Forms.CheckBox()
        Me.GroupBox29 = New System.Windows.Forms.GroupBox()
        Me.chkAlwaysShowThumbnail = New System.Windows.Forms.CheckBox()
        Me.chkUsePhotoExplorerThumbnails = New System.Windows.Forms.CheckBox()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.chkWarnActionCompleted = New System.Windows.Forms.CheckBox()
        Me.chkUpdateChecker = New System.Windows.Forms.CheckBox()
        Me.chkUseRecentlyUsedFiles = New System.Windows.Forms.CheckBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.chkRegisterPath = New System.Windows.Forms.CheckBox()
        Me.cmdResetShellText = New System.Windows.Forms.Button()
        Me.inpShellText = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkShellIntegration = New System.Windows.Forms.CheckBox()
        Me.tabHome = New System.Windows.Forms.TabPage()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.cmdSetToCurrentMapCenter = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmdResetHome = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.inpLongitude = New System.Windows.Forms.TextBox()
        Me.inpLatitude = New System.Windows.Forms.TextBox()
        Me.tabMaps = New System.Windows.Forms.TabPage()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.cbGoogleMaps = New System.Windows.Forms.RadioButton()
        Me.cbOSM = New System.Windows.Forms.RadioButton()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.trkZoom = New System.Windows.Forms.TrackBar()
        Me.lblZoom = New System.Windows.Forms.Label()
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.chkRecenterNewZoom = New System.Windows.Forms.RadioButton()
        Me.chkRecenterAll = New System.Windows.Forms.RadioButton()
        Me.chkRecenterNew = New System.Windows.Forms.RadioButton()
        Me.chkKeepCurrent = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkAutoShowFOV = New System.Windows.Forms.CheckBox()
        Me.chkShowDirectionPointer = New System.Windows.Forms.CheckBox()
        Me.chkShowPic = New System.Windows.Forms.CheckBox()
        Me.tabFOV = New System.Windows.Forms.TabPage()
        Me.GroupBox23 = New System.Windows.Forms.GroupBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.inpDefaultDirection = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.inpCropFactor = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cbUseFixedCrop = New System.Windows.Forms.RadioButton()
        Me.cmdDatabase = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cbUseDatabaseFov = New System.Windows.Forms.RadioButton()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cbAutoFOV = New System.Windows.Forms.RadioButton()
        Me.tabUnits = New System.Windows.Forms.TabPage()
        Me.GroupBox31 = New System.Windows.Forms.GroupBox()
        Me.optFarenheit = New System.Windows.Forms.RadioButton()
        Me.optCelcius = New System.Windows.Forms.RadioButton()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.optImperial = New System.Windows.Forms.RadioButton()
        Me.optMetric = New System.Windows.Forms.RadioButton()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.optDirectionFormat2 = New System.Windows.Forms.RadioButton()
        Me.optDirectionFormat1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.optDeg3 = New System.Windows.Forms.RadioButton()
        Me.optDeg2 = New System.Windows.Forms.RadioButton()
        Me.optDeg1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.optFeet = New System.Windows.Forms.RadioButton()
        Me.optMeter = New System.Windows.Forms.RadioButton()
        Me.tabTracks = New System.Windows.Forms.TabPage()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.cbShowOnlyCurrentTrack = New System.Windows.Forms.RadioButton()
        Me.cbShowAllTracks = New System.Windows.Forms.RadioButton()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.chkTracksInPhotoDirectory = New System.Windows.Forms.CheckBox()
        Me.lblSimulation = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblLegenda = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.inpTrackNaming = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.inpBaseTrackFolder = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdBrowseTracks = New System.Windows.Forms.Button()
        Me.chkEnableTrackIntegration = New System.Windows.Forms.CheckBox()
        Me.tabGpxDatabase = New System.Windows.Forms.TabPage()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.chkAllowFileOperations = New System.Windows.Forms.CheckBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblLastGpxWarning = New System.Windows.Forms.Label()
        Me.chkIncludeSubDirectories = New System.Windows.Forms.CheckBox()
        Me.chkUseUTC = New System.Windows.Forms.CheckBox()
        Me.chkEnableTrackDatabase = New System.Windows.Forms.CheckBox()
        Me.cmdUpdateGpxDatabase = New System.Windows.Forms.Button()
        Me.inpBaseTrackFolderForDatabase = New System.Windows.Forms.TextBox()
        Me.cmdFlushDatabase = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmdBrowse2 = New System.Windows.Forms.Button()
        Me.tabAdvanced = New System.Windows.Forms.TabPage()
        Me.GroupBox32 = New System.Windows.Forms.GroupBox()
        Me.chkDecodeDIJ = New System.Windows.Forms.CheckBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.chkHighResolutionCoordinates = New System.Windows.Forms.CheckBox()
        Me.cmbLngRef = New System.Windows.Forms.ComboBox()
        Me.cmbLatRef = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkNoZeroLatLng = New System.Windows.Forms.CheckBox()
        Me.cbUseData = New System.Windows.Forms.RadioButton()
        Me.cbIgnoreInvalidGPS = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabTimeZone = New System.Windows.Forms.TabPage()
        Me.GroupBox26 = New System.Windows.Forms.GroupBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.optWindowsTimeZone = New System.Windows.Forms.RadioButton()
        Me.optAssumeTimeZone = New System.Windows.Forms.RadioButton()
        Me.optAskTimeZone = New System.Windows.Forms.RadioButton()
        Me.cbDefaultTimeZone = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.tabDatabase = New System.Windows.Forms.TabPage()
        Me.GroupBox25 = New System.Windows.Forms.GroupBox()
        Me.cmdDeleteIgnores = New System.Windows.Forms.Button()
        Me.lblLastUpdateWarning = New System.Windows.Forms.Label()
        Me.chkWarnDatabase = New System.Windows.Forms.CheckBox()
        Me.cmdDeleteDatabase = New System.Windows.Forms.Button()
        Me.lblSummary = New System.Windows.Forms.Label()
        Me.cmdUpdateDatabase = New System.Windows.Forms.Button()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.inpPhotoRootFolder = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.chkUseDatabase = New System.Windows.Forms.CheckBox()
        Me.tabExports = New System.Windows.Forms.TabPage()
        Me.GroupBox28 = New System.Windows.Forms.GroupBox()
        Me.cmdExportHtmlOptions = New System.Windows.Forms.Button()
        Me.cmbHtmlEncoding = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.cmbGpxEncoding = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.chkUseGPXtime = New System.Windows.Forms.CheckBox()
        Me.optWayPoints = New System.Windows.Forms.RadioButton()
        Me.optTrackPoints = New System.Windows.Forms.RadioButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.cmbCsvEncoding = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.chkCompatibleGoogleMaps = New System.Windows.Forms.CheckBox()
        Me.cmdSetCVSfields = New System.Windows.Forms.Button()
        Me.chkIncludeHeaders = New System.Windows.Forms.CheckBox()
        Me.chkCSVusesRelativePaths = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.cmbKmlEncoding = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.cmdKMLoptions = New System.Windows.Forms.Button()
        Me.chkJPGlowerCase = New System.Windows.Forms.CheckBox()
        Me.tabConfigFiles = New System.Windows.Forms.TabPage()
        Me.GroupBox33 = New System.Windows.Forms.GroupBox()
        Me.cmdViewFile = New System.Windows.Forms.Button()
        Me.lstConfigFiles = New System.Windows.Forms.ListView()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.dlgBrowser = New System.Windows.Forms.FolderBrowserDialog()
        Me.changeProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.dlgOpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.lstOptions = New System.Windows.Forms.ListBox()
        Me.inpSearchOption = New System.Windows.Forms.TextBox()
        Me.cmdClearSearch = New System.Windows.Forms.Button()
        Me.lblNoSettingsFound = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mTabs.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox29.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.tabHome.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.tabMaps.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.trkZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox19.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tabFOV.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.tabUnits.SuspendLayout()
        Me.GroupBox31.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.tabTracks.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.tabGpxDatabase.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.tabAdvanced.SuspendLayout()
        Me.GroupBox32.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.tabTimeZone.SuspendLayout()
        Me.GroupBox26.SuspendLayout()
        Me.tabDatabase.SuspendLayout()
        Me.GroupBox25.SuspendLayout()
        Me.tabExports.SuspendLayout()
        Me.GroupBox28.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.tabConfigFiles.SuspendLayout()
        Me.GroupBox33.SuspendLayout()
        CType(Me.changeProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(616, 539)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(73, 22)
        Me.cmdOk.TabIndex = 9
        Me.cmdOk.Text = "Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(537, 539)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 22)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'EP
        '
        Me.EP.ContainerControl = Me
        '
        'mTabs
        '
        Me.mTabs.Controls.Add(Me.tabGeneral)
        Me.mTabs.Controls.Add(Me.tabHome)
        Me.mTabs.Controls.Add(Me.tabMaps)
        Me.mTabs.Controls.Add(Me.tabFOV)
        Me.mTabs.Controls.Add(Me.tabUnits)
        Me.mTabs.Controls.Add(Me.tabTracks)
        Me.mTabs.Controls.Add(Me.tabGpxDatabase)
        Me.mTabs.Controls.Add(Me.tabAdvanced)
        Me.mTabs.Controls.Add(Me.tabTimeZone)
        Me.mTabs.Controls.Add(Me.tabDatabase)
        Me.mTabs.Controls.Add(Me.tabExports)
        Me.mTabs.Controls.Add(Me.tabConfigFiles)
        Me.mTabs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mTabs.Location = New System.Drawing.Point(173, 3)
        Me.mTabs.Multiline = True
        Me.mTabs.Name = "mTabs"
        Me.mTabs.Padding = New System.Drawing.Point(0, 0)
        Me.mTabs.SelectedIndex = 0
        Me.mTabs.Size = New System.Drawing.Size(520, 534)
        Me.mTabs.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.mTabs.TabIndex = 4
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.GroupBox1)
        Me.tabGeneral.Controls.Add(Me.GroupBox29)
        Me.tabGeneral.Controls.Add(Me.GroupBox16)
        Me.tabGeneral.Controls.Add(Me.GroupBox9)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 58)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeneral.Size = New System.Drawing.Size(512, 472)
        Me.tabGeneral.TabIndex = 4
        Me.tabGeneral.Text = "General"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkPlayCycleSound)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 290)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(492, 66)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Image Viewer"
        '
        'chkPlayCycleSound
        '
        Me.chkPlayCycleSound.AutoSize = True
        Me.chkPlayCycleSound.Location = New System.Drawing.Point(15, 19)
        Me.chkPlayCycleSound.Name = "chkPlayCycleSound"
        Me.chkPlayCycleSound.Size = New System.Drawing.Size(216, 17)
        Me.chkPlayCycleSound.TabIndex = 2
        Me.chkPlayCycleSound.Text = "Play a sound when all photos are cycled"
        Me.chkPlayCycleSound.UseVisualStyleBackColor = True
        '
        'GroupBox29
        '
        Me.GroupBox29.Controls.Add(Me.chkAlwaysShowThumbnail)
        Me.GroupBox29.Controls.Add(Me.chkUsePhotoExplorerThumbnails)
        Me.GroupBox29.Location = New System.Drawing.Point(10, 99)
        Me.GroupBox29.Name = "GroupBox29"
        Me.GroupBox29.Size = New System.Drawing.Size(492, 81)
        Me.GroupBox29.TabIndex = 3
        Me.GroupBox29.TabStop = False
        Me.GroupBox29.Text = "Photo Navigator"
        '
        'chkAlwaysShowThumbnail
        '
        Me.chkAlwaysShowThumbnail.AutoSize = True
        Me.chkAlwaysShowThumbnail.Location = New System.Drawing.Point(15, 46)
        Me.chkAlwaysShowThumbnail.Name = "chkAlwaysShowThumbnail"
        Me.chkAlwaysShowThumbnail.Size = New System.Drawing.Size(315, 17)
        Me.chkAlwaysShowThumbnail.TabIndex = 5
        Me.chkAlwaysShowThumbnail.Text = "Read full image when Exif doesn't contain any thumbnail data"
        Me.chkAlwaysShowThumbnail.UseVisualStyleBackColor = True
        '
        'chkUsePhotoExplorerThumbnails
        '
        Me.chkUsePhotoExplorerThumbnails.AutoSize = True
        Me.chkUsePhotoExplorerThumbnails.Location = New System.Drawing.Point(15, 23)
        Me.chkUsePhotoExplorerThumbnails.Name = "chkUsePhotoExplorerThumbnails"
        Me.chkUsePhotoExplorerThumbnails.Size = New System.Drawing.Size(110, 17)
        Me.chkUsePhotoExplorerThumbnails.TabIndex = 3
        Me.chkUsePhotoExplorerThumbnails.Text = "Show Thumbnails"
        Me.chkUsePhotoExplorerThumbnails.UseVisualStyleBackColor = True
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.chkWarnActionCompleted)
        Me.GroupBox16.Controls.Add(Me.chkUpdateChecker)
        Me.GroupBox16.Controls.Add(Me.chkUseRecentlyUsedFiles)
        Me.GroupBox16.Location = New System.Drawing.Point(10, 186)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(492, 98)
        Me.GroupBox16.TabIndex = 2
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "General"
        '
        'chkWarnActionCompleted
        '
        Me.chkWarnActionCompleted.AutoSize = True
        Me.chkWarnActionCompleted.Location = New System.Drawing.Point(15, 71)
        Me.chkWarnActionCompleted.Name = "chkWarnActionCompleted"
        Me.chkWarnActionCompleted.Size = New System.Drawing.Size(221, 17)
        Me.chkWarnActionCompleted.TabIndex = 16
        Me.chkWarnActionCompleted.Text = "Show message when large map is loaded"
        Me.chkWarnActionCompleted.UseVisualStyleBackColor = True
        '
        'chkUpdateChecker
        '
        Me.chkUpdateChecker.AutoSize = True
        Me.chkUpdateChecker.Location = New System.Drawing.Point(15, 48)
        Me.chkUpdateChecker.Name = "chkUpdateChecker"
        Me.chkUpdateChecker.Size = New System.Drawing.Size(341, 17)
        Me.chkUpdateChecker.TabIndex = 6
        Me.chkUpdateChecker.Text = "Automatically check for updates (recommended during beta phase)"
        Me.chkUpdateChecker.UseVisualStyleBackColor = True
        '
        'chkUseRecentlyUsedFiles
        '
        Me.chkUseRecentlyUsedFiles.AutoSize = True
        Me.chkUseRecentlyUsedFiles.Location = New System.Drawing.Point(15, 25)
        Me.chkUseRecentlyUsedFiles.Name = "chkUseRecentlyUsedFiles"
        Me.chkUseRecentlyUsedFiles.Size = New System.Drawing.Size(188, 17)
        Me.chkUseRecentlyUsedFiles.TabIndex = 1
        Me.chkUseRecentlyUsedFiles.Text = "Keep list with recently opened files"
        Me.chkUseRecentlyUsedFiles.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.chkRegisterPath)
        Me.GroupBox9.Controls.Add(Me.cmdResetShellText)
        Me.GroupBox9.Controls.Add(Me.inpShellText)
        Me.GroupBox9.Controls.Add(Me.Label2)
        Me.GroupBox9.Controls.Add(Me.chkShellIntegration)
        Me.GroupBox9.Location = New System.Drawing.Point(10, 0)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(492, 93)
        Me.GroupBox9.TabIndex = 0
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Shell Integration"
        '
        'chkRegisterPath
        '
        Me.chkRegisterPath.AutoSize = True
        Me.chkRegisterPath.Location = New System.Drawing.Point(15, 70)
        Me.chkRegisterPath.Name = "chkRegisterPath"
        Me.chkRegisterPath.Size = New System.Drawing.Size(143, 17)
        Me.chkRegisterPath.TabIndex = 5
        Me.chkRegisterPath.Text = "Register application path"
        Me.chkRegisterPath.UseVisualStyleBackColor = True
        '
        'cmdResetShellText
        '
        Me.cmdResetShellText.Location = New System.Drawing.Point(343, 44)
        Me.cmdResetShellText.Name = "cmdResetShellText"
        Me.cmdResetShellText.Size = New System.Drawing.Size(73, 22)
        Me.cmdResetShellText.TabIndex = 4
        Me.cmdResetShellText.Text = "&Reset"
        Me.cmdResetShellText.UseVisualStyleBackColor = True
        '
        'inpShellText
        '
        Me.inpShellText.Location = New System.Drawing.Point(75, 46)
        Me.inpShellText.MaxLength = 50
        Me.inpShellText.Name = "inpShellText"
        Me.inpShellText.Size = New System.Drawing.Size(262, 20)
        Me.inpShellText.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Shell Text:"
        '
        'chkShellIntegration
        '
        Me.chkShellIntegration.AutoSize = True
        Me.chkShellIntegration.Location = New System.Drawing.Point(15, 25)
        Me.chkShellIntegration.Name = "chkShellIntegration"
        Me.chkShellIntegration.Size = New System.Drawing.Size(226, 17)
        Me.chkShellIntegration.TabIndex = 0
        Me.chkShellIntegration.Text = "Enable Windows Explorer Shell Integration"
        Me.chkShellIntegration.UseVisualStyleBackColor = True
        '
        'tabHome
        '
        Me.tabHome.BackColor = System.Drawing.SystemColors.Control
        Me.tabHome.Controls.Add(Me.GroupBox14)
        Me.tabHome.Location = New System.Drawing.Point(4, 58)
        Me.tabHome.Name = "tabHome"
        Me.tabHome.Padding = New System.Windows.Forms.Padding(3)
        Me.tabHome.Size = New System.Drawing.Size(512, 472)
        Me.tabHome.TabIndex = 7
        Me.tabHome.Text = "Home Location"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.cmdSetToCurrentMapCenter)
        Me.GroupBox14.Controls.Add(Me.Label17)
        Me.GroupBox14.Controls.Add(Me.Label16)
        Me.GroupBox14.Controls.Add(Me.cmdResetHome)
        Me.GroupBox14.Controls.Add(Me.Label15)
        Me.GroupBox14.Controls.Add(Me.Label14)
        Me.GroupBox14.Controls.Add(Me.Label13)
        Me.GroupBox14.Controls.Add(Me.inpLongitude)
        Me.GroupBox14.Controls.Add(Me.inpLatitude)
        Me.GroupBox14.Location = New System.Drawing.Point(10, 0)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(492, 221)
        Me.GroupBox14.TabIndex = 0
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Home Location"
        '
        'cmdSetToCurrentMapCenter
        '
        Me.cmdSetToCurrentMapCenter.Location = New System.Drawing.Point(179, 174)
        Me.cmdSetToCurrentMapCenter.Name = "cmdSetToCurrentMapCenter"
        Me.cmdSetToCurrentMapCenter.Size = New System.Drawing.Size(133, 22)
        Me.cmdSetToCurrentMapCenter.TabIndex = 9
        Me.cmdSetToCurrentMapCenter.Text = "Use Map Location"
        Me.cmdSetToCurrentMapCenter.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(246, 129)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(14, 13)
        Me.Label17.TabIndex = 8
        Me.Label17.Text = "E"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(245, 90)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(15, 13)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "N"
        '
        'cmdResetHome
        '
        Me.cmdResetHome.Location = New System.Drawing.Point(40, 174)
        Me.cmdResetHome.Name = "cmdResetHome"
        Me.cmdResetHome.Size = New System.Drawing.Size(133, 22)
        Me.cmdResetHome.TabIndex = 5
        Me.cmdResetHome.Text = "Reset Home Location"
        Me.cmdResetHome.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(23, 28)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(376, 39)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Here you can select the coordinates for your home address. Enter the decimal " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "latitude and lo" & _
    "ngitude. You can also set the address by right-clicking a opened" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "photo on the main screen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(37, 129)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(57, 13)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "Longitude:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(37, 90)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(48, 13)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Latitude:"
        '
        'inpLongitude
        '
        Me.inpLongitude.Location = New System.Drawing.Point(100, 126)
        Me.inpLongitude.Name = "inpLongitude"
        Me.inpLongitude.Size = New System.Drawing.Size(124, 20)
        Me.inpLongitude.TabIndex = 1
        '
        'inpLatitude
        '
        Me.inpLatitude.Location = New System.Drawing.Point(100, 87)
        Me.inpLatitude.Name = "inpLatitude"
        Me.inpLatitude.Size = New System.Drawing.Size(124, 20)
        Me.inpLatitude.TabIndex = 0
        '
        'tabMaps
        '
        Me.tabMaps.Controls.Add(Me.GroupBox10)
        Me.tabMaps.Controls.Add(Me.GroupBox8)
        Me.tabMaps.Controls.Add(Me.GroupBox19)
        Me.tabMaps.Controls.Add(Me.GroupBox3)
        Me.tabMaps.Location = New System.Drawing.Point(4, 58)
        Me.tabMaps.Name = "tabMaps"
        Me.tabMaps.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMaps.Size = New System.Drawing.Size(512, 472)
        Me.tabMaps.TabIndex = 0
        Me.tabMaps.Text = "Map"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.cbGoogleMaps)
        Me.GroupBox10.Controls.Add(Me.cbOSM)
        Me.GroupBox10.Controls.Add(Me.Label23)
        Me.GroupBox10.Location = New System.Drawing.Point(10, 264)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(492, 123)
        Me.GroupBox10.TabIndex = 15
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Map Provider"
        '
        'cbGoogleMaps
        '
        Me.cbGoogleMaps.AutoSize = True
        Me.cbGoogleMaps.Location = New System.Drawing.Point(24, 83)
        Me.cbGoogleMaps.Name = "cbGoogleMaps"
        Me.cbGoogleMaps.Size = New System.Drawing.Size(88, 17)
        Me.cbGoogleMaps.TabIndex = 7
        Me.cbGoogleMaps.TabStop = True
        Me.cbGoogleMaps.Text = "Google Maps"
        Me.cbGoogleMaps.UseVisualStyleBackColor = True
        '
        'cbOSM
        '
        Me.cbOSM.AutoSize = True
        Me.cbOSM.Location = New System.Drawing.Point(24, 60)
        Me.cbOSM.Name = "cbOSM"
        Me.cbOSM.Size = New System.Drawing.Size(111, 17)
        Me.cbOSM.TabIndex = 6
        Me.cbOSM.TabStop = True
        Me.cbOSM.Text = "Open Street Maps"
        Me.cbOSM.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(21, 28)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(199, 13)
        Me.Label23.TabIndex = 5
        Me.Label23.Text = "Please select your desired Map Provider:"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label10)
        Me.GroupBox8.Controls.Add(Me.Label9)
        Me.GroupBox8.Controls.Add(Me.trkZoom)
        Me.GroupBox8.Controls.Add(Me.lblZoom)
        Me.GroupBox8.Location = New System.Drawing.Point(10, 15)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(492, 68)
        Me.GroupBox8.TabIndex = 14
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Default Map Zoom"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(347, 31)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(20, 13)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "IN"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(10, 34)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 13)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "OUT"
        '
        'trkZoom
        '
        Me.trkZoom.AutoSize = False
        Me.trkZoom.BackColor = System.Drawing.SystemColors.Control
        Me.trkZoom.Location = New System.Drawing.Point(49, 31)
        Me.trkZoom.Maximum = 19
        Me.trkZoom.Name = "trkZoom"
        Me.trkZoom.Size = New System.Drawing.Size(292, 31)
        Me.trkZoom.TabIndex = 4
        Me.trkZoom.Value = 15
        '
        'lblZoom
        '
        Me.lblZoom.AutoSize = True
        Me.lblZoom.Location = New System.Drawing.Point(12, 15)
        Me.lblZoom.Name = "lblZoom"
        Me.lblZoom.Size = New System.Drawing.Size(143, 13)
        Me.lblZoom.TabIndex = 5
        Me.lblZoom.Text = "Default zoom level set to: {0}"
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.chkRecenterNewZoom)
        Me.GroupBox19.Controls.Add(Me.chkRecenterAll)
        Me.GroupBox19.Controls.Add(Me.chkRecenterNew)
        Me.GroupBox19.Controls.Add(Me.chkKeepCurrent)
        Me.GroupBox19.Location = New System.Drawing.Point(10, 165)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(492, 93)
        Me.GroupBox19.TabIndex = 12
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "On adding new photo:"
        '
        'chkRecenterNewZoom
        '
        Me.chkRecenterNewZoom.AutoSize = True
        Me.chkRecenterNewZoom.Location = New System.Drawing.Point(206, 54)
        Me.chkRecenterNewZoom.Name = "chkRecenterNewZoom"
        Me.chkRecenterNewZoom.Size = New System.Drawing.Size(191, 17)
        Me.chkRecenterNewZoom.TabIndex = 14
        Me.chkRecenterNewZoom.TabStop = True
        Me.chkRecenterNewZoom.Text = "Recenter and zoom on new marker"
        Me.chkRecenterNewZoom.UseVisualStyleBackColor = True
        '
        'chkRecenterAll
        '
        Me.chkRecenterAll.AutoSize = True
        Me.chkRecenterAll.Location = New System.Drawing.Point(206, 31)
        Me.chkRecenterAll.Name = "chkRecenterAll"
        Me.chkRecenterAll.Size = New System.Drawing.Size(137, 17)
        Me.chkRecenterAll.TabIndex = 13
        Me.chkRecenterAll.TabStop = True
        Me.chkRecenterAll.Text = "Recenter on all markers"
        Me.chkRecenterAll.UseVisualStyleBackColor = True
        '
        'chkRecenterNew
        '
        Me.chkRecenterNew.AutoSize = True
        Me.chkRecenterNew.Location = New System.Drawing.Point(15, 54)
        Me.chkRecenterNew.Name = "chkRecenterNew"
        Me.chkRecenterNew.Size = New System.Drawing.Size(142, 17)
        Me.chkRecenterNew.TabIndex = 12
        Me.chkRecenterNew.TabStop = True
        Me.chkRecenterNew.Text = "Recenter on new marker"
        Me.chkRecenterNew.UseVisualStyleBackColor = True
        '
        'chkKeepCurrent
        '
        Me.chkKeepCurrent.AutoSize = True
        Me.chkKeepCurrent.Location = New System.Drawing.Point(15, 31)
        Me.chkKeepCurrent.Name = "chkKeepCurrent"
        Me.chkKeepCurrent.Size = New System.Drawing.Size(172, 17)
        Me.chkKeepCurrent.TabIndex = 11
        Me.chkKeepCurrent.TabStop = True
        Me.chkKeepCurrent.Text = "Keep position at current marker"
        Me.chkKeepCurrent.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkAutoShowFOV)
        Me.GroupBox3.Controls.Add(Me.chkShowDirectionPointer)
        Me.GroupBox3.Controls.Add(Me.chkShowPic)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 89)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(492, 70)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Map Features"
        '
        'chkAutoShowFOV
        '
        Me.chkAutoShowFOV.AutoSize = True
        Me.chkAutoShowFOV.Location = New System.Drawing.Point(206, 25)
        Me.chkAutoShowFOV.Name = "chkAutoShowFOV"
        Me.chkAutoShowFOV.Size = New System.Drawing.Size(261, 17)
        Me.chkAutoShowFOV.TabIndex = 3
        Me.chkAutoShowFOV.Text = "Auto Show FOV (Field Of View) for selected photo"
        Me.chkAutoShowFOV.UseVisualStyleBackColor = True
        '
        'chkShowDirectionPointer
        '
        Me.chkShowDirectionPointer.AutoSize = True
        Me.chkShowDirectionPointer.Location = New System.Drawing.Point(15, 47)
        Me.chkShowDirectionPointer.Name = "chkShowDirectionPointer"
        Me.chkShowDirectionPointer.Size = New System.Drawing.Size(139, 17)
        Me.chkShowDirectionPointer.TabIndex = 2
        Me.chkShowDirectionPointer.Text = "Show direction indicator"
        Me.chkShowDirectionPointer.UseVisualStyleBackColor = True
        '
        'chkShowPic
        '
        Me.chkShowPic.AutoSize = True
        Me.chkShowPic.Location = New System.Drawing.Point(15, 25)
        Me.chkShowPic.Name = "chkShowPic"
        Me.chkShowPic.Size = New System.Drawing.Size(124, 17)
        Me.chkShowPic.TabIndex = 0
        Me.chkShowPic.Text = "Show preview image"
        Me.chkShowPic.UseVisualStyleBackColor = True
        '
        'tabFOV
        '
        Me.tabFOV.BackColor = System.Drawing.SystemColors.Control
        Me.tabFOV.Controls.Add(Me.GroupBox23)
        Me.tabFOV.Location = New System.Drawing.Point(4, 58)
        Me.tabFOV.Name = "tabFOV"
        Me.tabFOV.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFOV.Size = New System.Drawing.Size(512, 472)
        Me.tabFOV.TabIndex = 9
        Me.tabFOV.Text = "Field-Of-View"
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.Label26)
        Me.GroupBox23.Controls.Add(Me.inpDefaultDirection)
        Me.GroupBox23.Controls.Add(Me.Label25)
        Me.GroupBox23.Controls.Add(Me.Label22)
        Me.GroupBox23.Controls.Add(Me.inpCropFactor)
        Me.GroupBox23.Controls.Add(Me.Label21)
        Me.GroupBox23.Controls.Add(Me.cbUseFixedCrop)
        Me.GroupBox23.Controls.Add(Me.cmdDatabase)
        Me.GroupBox23.Controls.Add(Me.Label20)
        Me.GroupBox23.Controls.Add(Me.cbUseDatabaseFov)
        Me.GroupBox23.Controls.Add(Me.Label19)
        Me.GroupBox23.Controls.Add(Me.Label18)
        Me.GroupBox23.Controls.Add(Me.cbAutoFOV)
        Me.GroupBox23.Location = New System.Drawing.Point(10, 0)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(492, 360)
        Me.GroupBox23.TabIndex = 0
        Me.GroupBox23.TabStop = False
        Me.GroupBox23.Text = "FOV (Field Of View) options"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(127, 322)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(11, 13)
        Me.Label26.TabIndex = 13
        Me.Label26.Text = "°"
        '
        'inpDefaultDirection
        '
        Me.inpDefaultDirection.Location = New System.Drawing.Point(44, 322)
        Me.inpDefaultDirection.Name = "inpDefaultDirection"
        Me.inpDefaultDirection.Size = New System.Drawing.Size(77, 20)
        Me.inpDefaultDirection.TabIndex = 12
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(23, 283)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(457, 26)
        Me.Label25.TabIndex = 10
        Me.Label25.Text = "What direction should be used in case the photo doesn't have a direction? (0° = N" & _
    "orth).  Leave " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "this field blank if you don't want to set a default direction. PGE Won't be" & _
    " able to display a FOV."
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(70, 228)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(62, 13)
        Me.Label22.TabIndex = 9
        Me.Label22.Text = "Crop factor:"
        '
        'inpCropFactor
        '
        Me.inpCropFactor.Location = New System.Drawing.Point(138, 225)
        Me.inpCropFactor.Name = "inpCropFactor"
        Me.inpCropFactor.Size = New System.Drawing.Size(69, 20)
        Me.inpCropFactor.TabIndex = 8
        Me.inpCropFactor.Text = "1.0"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(70, 192)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(403, 26)
        Me.Label21.TabIndex = 7
        Me.Label21.Text = "Set a fixed crop factor (1.0 for full-frame, 1.5 for Nikon DX format).  The FOV o" & _
    "f other" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "cameras will be displayed incorrectly."
        '
        'cbUseFixedCrop
        '
        Me.cbUseFixedCrop.AutoSize = True
        Me.cbUseFixedCrop.Location = New System.Drawing.Point(44, 172)
        Me.cbUseFixedCrop.Name = "cbUseFixedCrop"
        Me.cbUseFixedCrop.Size = New System.Drawing.Size(138, 17)
        Me.cbUseFixedCrop.TabIndex = 6
        Me.cbUseFixedCrop.TabStop = True
        Me.cbUseFixedCrop.Text = "Enter a fixed crop factor"
        Me.cbUseFixedCrop.UseVisualStyleBackColor = True
        '
        'cmdDatabase
        '
        Me.cmdDatabase.Location = New System.Drawing.Point(73, 144)
        Me.cmdDatabase.Name = "cmdDatabase"
        Me.cmdDatabase.Size = New System.Drawing.Size(95, 22)
        Me.cmdDatabase.TabIndex = 5
        Me.cmdDatabase.Text = "&Edit Database"
        Me.cmdDatabase.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(70, 128)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(279, 13)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "The program gets the sensor dimensions from a database."
        '
        'cbUseDatabaseFov
        '
        Me.cbUseDatabaseFov.AutoSize = True
        Me.cbUseDatabaseFov.Location = New System.Drawing.Point(44, 108)
        Me.cbUseDatabaseFov.Name = "cbUseDatabaseFov"
        Me.cbUseDatabaseFov.Size = New System.Drawing.Size(227, 17)
        Me.cbUseDatabaseFov.TabIndex = 3
        Me.cbUseDatabaseFov.TabStop = True
        Me.cbUseDatabaseFov.Text = "From the camera database (recommended)"
        Me.cbUseDatabaseFov.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(70, 78)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(366, 13)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "The program tries to calculate the sensor size by determining the crop factor."
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(23, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(441, 26)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "Before showing the Field Of View, Photo GPS Extract needs to know the physical siz" & _
    "e of" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " your imaging sensor. This information is not in the EXIF. How should this value be" & _
    " retrieved?"
        '
        'cbAutoFOV
        '
        Me.cbAutoFOV.AutoSize = True
        Me.cbAutoFOV.Location = New System.Drawing.Point(44, 58)
        Me.cbAutoFOV.Name = "cbAutoFOV"
        Me.cbAutoFOV.Size = New System.Drawing.Size(87, 17)
        Me.cbAutoFOV.TabIndex = 0
        Me.cbAutoFOV.TabStop = True
        Me.cbAutoFOV.Text = "Automatically"
        Me.cbAutoFOV.UseVisualStyleBackColor = True
        '
        'tabUnits
        '
        Me.tabUnits.Controls.Add(Me.GroupBox31)
        Me.tabUnits.Controls.Add(Me.GroupBox18)
        Me.tabUnits.Controls.Add(Me.GroupBox7)
        Me.tabUnits.Controls.Add(Me.GroupBox2)
        Me.tabUnits.Controls.Add(Me.GroupBox4)
        Me.tabUnits.Location = New System.Drawing.Point(4, 58)
        Me.tabUnits.Name = "tabUnits"
        Me.tabUnits.Padding = New System.Windows.Forms.Padding(3)
        Me.tabUnits.Size = New System.Drawing.Size(512, 472)
        Me.tabUnits.TabIndex = 1
        Me.tabUnits.Text = "Units"
        '
        'GroupBox31
        '
        Me.GroupBox31.Controls.Add(Me.optFarenheit)
        Me.GroupBox31.Controls.Add(Me.optCelcius)
        Me.GroupBox31.Location = New System.Drawing.Point(10, 342)
        Me.GroupBox31.Name = "GroupBox31"
        Me.GroupBox31.Size = New System.Drawing.Size(492, 73)
        Me.GroupBox31.TabIndex = 19
        Me.GroupBox31.TabStop = False
        Me.GroupBox31.Text = "Temperature Unit"
        '
        'optFarenheit
        '
        Me.optFarenheit.AutoSize = True
        Me.optFarenheit.Location = New System.Drawing.Point(15, 47)
        Me.optFarenheit.Name = "optFarenheit"
        Me.optFarenheit.Size = New System.Drawing.Size(69, 17)
        Me.optFarenheit.TabIndex = 13
        Me.optFarenheit.Text = "Farenheit"
        Me.optFarenheit.UseVisualStyleBackColor = True
        '
        'optCelcius
        '
        Me.optCelcius.AutoSize = True
        Me.optCelcius.Location = New System.Drawing.Point(15, 25)
        Me.optCelcius.Name = "optCelcius"
        Me.optCelcius.Size = New System.Drawing.Size(59, 17)
        Me.optCelcius.TabIndex = 12
        Me.optCelcius.Text = "Celcius"
        Me.optCelcius.UseVisualStyleBackColor = True
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.optImperial)
        Me.GroupBox18.Controls.Add(Me.optMetric)
        Me.GroupBox18.Location = New System.Drawing.Point(10, 263)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(492, 73)
        Me.GroupBox18.TabIndex = 18
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Distance Unit"
        '
        'optImperial
        '
        Me.optImperial.AutoSize = True
        Me.optImperial.Location = New System.Drawing.Point(15, 47)
        Me.optImperial.Name = "optImperial"
        Me.optImperial.Size = New System.Drawing.Size(93, 17)
        Me.optImperial.TabIndex = 13
        Me.optImperial.Text = "Imperial (miles)"
        Me.optImperial.UseVisualStyleBackColor = True
        '
        'optMetric
        '
        Me.optMetric.AutoSize = True
        Me.optMetric.Location = New System.Drawing.Point(15, 25)
        Me.optMetric.Name = "optMetric"
        Me.optMetric.Size = New System.Drawing.Size(77, 17)
        Me.optMetric.TabIndex = 12
        Me.optMetric.Text = "Metric (km)"
        Me.optMetric.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.optDirectionFormat2)
        Me.GroupBox7.Controls.Add(Me.optDirectionFormat1)
        Me.GroupBox7.Location = New System.Drawing.Point(10, 182)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(492, 75)
        Me.GroupBox7.TabIndex = 17
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Direction Indication"
        '
        'optDirectionFormat2
        '
        Me.optDirectionFormat2.AutoSize = True
        Me.optDirectionFormat2.Location = New System.Drawing.Point(15, 45)
        Me.optDirectionFormat2.Name = "optDirectionFormat2"
        Me.optDirectionFormat2.Size = New System.Drawing.Size(173, 17)
        Me.optDirectionFormat2.TabIndex = 13
        Me.optDirectionFormat2.Text = "Cardinal Directions (N, E, S, W)"
        Me.optDirectionFormat2.UseVisualStyleBackColor = True
        '
        'optDirectionFormat1
        '
        Me.optDirectionFormat1.AutoSize = True
        Me.optDirectionFormat1.Location = New System.Drawing.Point(15, 25)
        Me.optDirectionFormat1.Name = "optDirectionFormat1"
        Me.optDirectionFormat1.Size = New System.Drawing.Size(107, 17)
        Me.optDirectionFormat1.TabIndex = 12
        Me.optDirectionFormat1.Text = "Numeric Degrees"
        Me.optDirectionFormat1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.optDeg3)
        Me.GroupBox2.Controls.Add(Me.optDeg2)
        Me.GroupBox2.Controls.Add(Me.optDeg1)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 81)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(492, 95)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GPS Format"
        '
        'optDeg3
        '
        Me.optDeg3.AutoSize = True
        Me.optDeg3.Location = New System.Drawing.Point(15, 65)
        Me.optDeg3.Name = "optDeg3"
        Me.optDeg3.Size = New System.Drawing.Size(149, 17)
        Me.optDeg3.TabIndex = 2
        Me.optDeg3.TabStop = True
        Me.optDeg3.Text = "Degrees, Decimal Minutes"
        Me.optDeg3.UseVisualStyleBackColor = True
        '
        'optDeg2
        '
        Me.optDeg2.AutoSize = True
        Me.optDeg2.Location = New System.Drawing.Point(15, 45)
        Me.optDeg2.Name = "optDeg2"
        Me.optDeg2.Size = New System.Drawing.Size(156, 17)
        Me.optDeg2.TabIndex = 1
        Me.optDeg2.TabStop = True
        Me.optDeg2.Text = "Degrees, Minutes, Seconds"
        Me.optDeg2.UseVisualStyleBackColor = True
        '
        'optDeg1
        '
        Me.optDeg1.AutoSize = True
        Me.optDeg1.Location = New System.Drawing.Point(15, 25)
        Me.optDeg1.Name = "optDeg1"
        Me.optDeg1.Size = New System.Drawing.Size(104, 17)
        Me.optDeg1.TabIndex = 0
        Me.optDeg1.TabStop = True
        Me.optDeg1.Text = "Decimal degrees"
        Me.optDeg1.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.optFeet)
        Me.GroupBox4.Controls.Add(Me.optMeter)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(492, 75)
        Me.GroupBox4.TabIndex = 14
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Elevation Unit"
        '
        'optFeet
        '
        Me.optFeet.AutoSize = True
        Me.optFeet.Location = New System.Drawing.Point(15, 45)
        Me.optFeet.Name = "optFeet"
        Me.optFeet.Size = New System.Drawing.Size(43, 17)
        Me.optFeet.TabIndex = 12
        Me.optFeet.Text = "feet"
        Me.optFeet.UseVisualStyleBackColor = True
        '
        'optMeter
        '
        Me.optMeter.AutoSize = True
        Me.optMeter.Location = New System.Drawing.Point(15, 25)
        Me.optMeter.Name = "optMeter"
        Me.optMeter.Size = New System.Drawing.Size(51, 17)
        Me.optMeter.TabIndex = 11
        Me.optMeter.Text = "meter"
        Me.optMeter.UseVisualStyleBackColor = True
        '
        'tabTracks
        '
        Me.tabTracks.Controls.Add(Me.GroupBox17)
        Me.tabTracks.Controls.Add(Me.GroupBox12)
        Me.tabTracks.Location = New System.Drawing.Point(4, 58)
        Me.tabTracks.Name = "tabTracks"
        Me.tabTracks.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTracks.Size = New System.Drawing.Size(512, 472)
        Me.tabTracks.TabIndex = 5
        Me.tabTracks.Text = "GPX Tracks"
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.cbShowOnlyCurrentTrack)
        Me.GroupBox17.Controls.Add(Me.cbShowAllTracks)
        Me.GroupBox17.Location = New System.Drawing.Point(10, 371)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(490, 79)
        Me.GroupBox17.TabIndex = 27
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Display Track"
        '
        'cbShowOnlyCurrentTrack
        '
        Me.cbShowOnlyCurrentTrack.AutoSize = True
        Me.cbShowOnlyCurrentTrack.Location = New System.Drawing.Point(14, 53)
        Me.cbShowOnlyCurrentTrack.Name = "cbShowOnlyCurrentTrack"
        Me.cbShowOnlyCurrentTrack.Size = New System.Drawing.Size(362, 17)
        Me.cbShowOnlyCurrentTrack.TabIndex = 1
        Me.cbShowOnlyCurrentTrack.Text = "Only display track containing the photo timestamp (need timezone input)"
        Me.cbShowOnlyCurrentTrack.UseVisualStyleBackColor = True
        '
        'cbShowAllTracks
        '
        Me.cbShowAllTracks.AutoSize = True
        Me.cbShowAllTracks.Checked = True
        Me.cbShowAllTracks.Location = New System.Drawing.Point(14, 30)
        Me.cbShowAllTracks.Name = "cbShowAllTracks"
        Me.cbShowAllTracks.Size = New System.Drawing.Size(181, 17)
        Me.cbShowAllTracks.TabIndex = 0
        Me.cbShowAllTracks.TabStop = True
        Me.cbShowAllTracks.Text = "Display every track from the GPX"
        Me.cbShowAllTracks.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.chkTracksInPhotoDirectory)
        Me.GroupBox12.Controls.Add(Me.lblSimulation)
        Me.GroupBox12.Controls.Add(Me.Label7)
        Me.GroupBox12.Controls.Add(Me.Label6)
        Me.GroupBox12.Controls.Add(Me.lblLegenda)
        Me.GroupBox12.Controls.Add(Me.Label5)
        Me.GroupBox12.Controls.Add(Me.inpTrackNaming)
        Me.GroupBox12.Controls.Add(Me.Label4)
        Me.GroupBox12.Controls.Add(Me.inpBaseTrackFolder)
        Me.GroupBox12.Controls.Add(Me.Label3)
        Me.GroupBox12.Controls.Add(Me.cmdBrowseTracks)
        Me.GroupBox12.Controls.Add(Me.chkEnableTrackIntegration)
        Me.GroupBox12.Location = New System.Drawing.Point(10, 0)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(492, 365)
        Me.GroupBox12.TabIndex = 26
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Track Integration"
        '
        'chkTracksInPhotoDirectory
        '
        Me.chkTracksInPhotoDirectory.AutoSize = True
        Me.chkTracksInPhotoDirectory.Location = New System.Drawing.Point(15, 297)
        Me.chkTracksInPhotoDirectory.Name = "chkTracksInPhotoDirectory"
        Me.chkTracksInPhotoDirectory.Size = New System.Drawing.Size(237, 17)
        Me.chkTracksInPhotoDirectory.TabIndex = 11
        Me.chkTracksInPhotoDirectory.Text = "Tracks are stored inside the photo's directory"
        Me.chkTracksInPhotoDirectory.UseVisualStyleBackColor = True
        '
        'lblSimulation
        '
        Me.lblSimulation.AutoSize = True
        Me.lblSimulation.ForeColor = System.Drawing.Color.Blue
        Me.lblSimulation.Location = New System.Drawing.Point(12, 198)
        Me.lblSimulation.Name = "lblSimulation"
        Me.lblSimulation.Size = New System.Drawing.Size(65, 13)
        Me.lblSimulation.TabIndex = 10
        Me.lblSimulation.Text = "lblSimulation"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 179)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Simulation:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(222, 198)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(119, 78)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Day" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Day with leading zero" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Month" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Month with lea" & _
            "ding zero" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Year in 2-digit notation" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Year in 4-digit notation"
        '
        'lblLegenda
        '
        Me.lblLegenda.AutoSize = True
        Me.lblLegenda.ForeColor = System.Drawing.Color.Blue
        Me.lblLegenda.Location = New System.Drawing.Point(157, 198)
        Me.lblLegenda.Name = "lblLegenda"
        Me.lblLegenda.Size = New System.Drawing.Size(43, 78)
        Me.lblLegenda.TabIndex = 7
        Me.lblLegenda.Text = "{D}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "{DD}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "{M}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "{MM}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "{YY}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "{Y" & _
            "YYY}"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(157, 179)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Possible Variables:"
        '
        'inpTrackNaming
        '
        Me.inpTrackNaming.Location = New System.Drawing.Point(15, 147)
        Me.inpTrackNaming.MaxLength = 255
        Me.inpTrackNaming.Name = "inpTrackNaming"
        Me.inpTrackNaming.Size = New System.Drawing.Size(339, 20)
        Me.inpTrackNaming.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 131)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Track naming:"
        '
        'inpBaseTrackFolder
        '
        Me.inpBaseTrackFolder.Location = New System.Drawing.Point(15, 108)
        Me.inpBaseTrackFolder.Name = "inpBaseTrackFolder"
        Me.inpBaseTrackFolder.ReadOnly = True
        Me.inpBaseTrackFolder.Size = New System.Drawing.Size(266, 20)
        Me.inpBaseTrackFolder.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Base track folder:"
        '
        'cmdBrowseTracks
        '
        Me.cmdBrowseTracks.Location = New System.Drawing.Point(287, 106)
        Me.cmdBrowseTracks.Name = "cmdBrowseTracks"
        Me.cmdBrowseTracks.Size = New System.Drawing.Size(73, 22)
        Me.cmdBrowseTracks.TabIndex = 1
        Me.cmdBrowseTracks.Text = "Browse..."
        Me.cmdBrowseTracks.UseVisualStyleBackColor = True
        '
        'chkEnableTrackIntegration
        '
        Me.chkEnableTrackIntegration.AutoSize = True
        Me.chkEnableTrackIntegration.Location = New System.Drawing.Point(14, 36)
        Me.chkEnableTrackIntegration.Name = "chkEnableTrackIntegration"
        Me.chkEnableTrackIntegration.Size = New System.Drawing.Size(143, 17)
        Me.chkEnableTrackIntegration.TabIndex = 0
        Me.chkEnableTrackIntegration.Text = "Enable Track Integration"
        Me.chkEnableTrackIntegration.UseVisualStyleBackColor = True
        '
        'tabGpxDatabase
        '
        Me.tabGpxDatabase.Controls.Add(Me.GroupBox15)
        Me.tabGpxDatabase.Location = New System.Drawing.Point(4, 58)
        Me.tabGpxDatabase.Name = "tabGpxDatabase"
        Me.tabGpxDatabase.Size = New System.Drawing.Size(512, 472)
        Me.tabGpxDatabase.TabIndex = 17
        Me.tabGpxDatabase.Text = "GPX Database"
        Me.tabGpxDatabase.UseVisualStyleBackColor = True
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.chkAllowFileOperations)
        Me.GroupBox15.Controls.Add(Me.lblStatus)
        Me.GroupBox15.Controls.Add(Me.lblLastGpxWarning)
        Me.GroupBox15.Controls.Add(Me.chkIncludeSubDirectories)
        Me.GroupBox15.Controls.Add(Me.chkUseUTC)
        Me.GroupBox15.Controls.Add(Me.chkEnableTrackDatabase)
        Me.GroupBox15.Controls.Add(Me.cmdUpdateGpxDatabase)
        Me.GroupBox15.Controls.Add(Me.inpBaseTrackFolderForDatabase)
        Me.GroupBox15.Controls.Add(Me.cmdFlushDatabase)
        Me.GroupBox15.Controls.Add(Me.Label24)
        Me.GroupBox15.Controls.Add(Me.cmdBrowse2)
        Me.GroupBox15.Location = New System.Drawing.Point(10, 0)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(492, 365)
        Me.GroupBox15.TabIndex = 21
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "GPX Database"
        '
        'chkAllowFileOperations
        '
        Me.chkAllowFileOperations.AutoSize = True
        Me.chkAllowFileOperations.Location = New System.Drawing.Point(21, 187)
        Me.chkAllowFileOperations.Name = "chkAllowFileOperations"
        Me.chkAllowFileOperations.Size = New System.Drawing.Size(271, 17)
        Me.chkAllowFileOperations.TabIndex = 25
        Me.chkAllowFileOperations.Text = "Allow file operations (GPX remove, track rename, ...)"
        Me.chkAllowFileOperations.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(18, 214)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(47, 13)
        Me.lblStatus.TabIndex = 24
        Me.lblStatus.Text = "lblStatus"
        '
        'lblLastGpxWarning
        '
        Me.lblLastGpxWarning.AutoSize = True
        Me.lblLastGpxWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastGpxWarning.ForeColor = System.Drawing.Color.Red
        Me.lblLastGpxWarning.Location = New System.Drawing.Point(16, 280)
        Me.lblLastGpxWarning.Name = "lblLastGpxWarning"
        Me.lblLastGpxWarning.Size = New System.Drawing.Size(446, 13)
        Me.lblLastGpxWarning.TabIndex = 23
        Me.lblLastGpxWarning.Text = "Warning: last database update was more than 7 days ago. Click ""index now""."
        '
        'chkIncludeSubDirectories
        '
        Me.chkIncludeSubDirectories.AutoSize = True
        Me.chkIncludeSubDirectories.Location = New System.Drawing.Point(21, 141)
        Me.chkIncludeSubDirectories.Name = "chkIncludeSubDirectories"
        Me.chkIncludeSubDirectories.Size = New System.Drawing.Size(129, 17)
        Me.chkIncludeSubDirectories.TabIndex = 22
        Me.chkIncludeSubDirectories.Text = "Include subdirectories"
        Me.chkIncludeSubDirectories.UseVisualStyleBackColor = True
        '
        'chkUseUTC
        '
        Me.chkUseUTC.AutoSize = True
        Me.chkUseUTC.Checked = True
        Me.chkUseUTC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseUTC.Enabled = False
        Me.chkUseUTC.Location = New System.Drawing.Point(21, 164)
        Me.chkUseUTC.Name = "chkUseUTC"
        Me.chkUseUTC.Size = New System.Drawing.Size(135, 17)
        Me.chkUseUTC.TabIndex = 21
        Me.chkUseUTC.Text = "Always use UTC Times"
        Me.chkUseUTC.UseVisualStyleBackColor = True
        '
        'chkEnableTrackDatabase
        '
        Me.chkEnableTrackDatabase.AutoSize = True
        Me.chkEnableTrackDatabase.Location = New System.Drawing.Point(21, 39)
        Me.chkEnableTrackDatabase.Name = "chkEnableTrackDatabase"
        Me.chkEnableTrackDatabase.Size = New System.Drawing.Size(164, 17)
        Me.chkEnableTrackDatabase.TabIndex = 13
        Me.chkEnableTrackDatabase.Text = "Enable GPX Track Database"
        Me.chkEnableTrackDatabase.UseVisualStyleBackColor = True
        '
        'cmdUpdateGpxDatabase
        '
        Me.cmdUpdateGpxDatabase.Location = New System.Drawing.Point(15, 307)
        Me.cmdUpdateGpxDatabase.Name = "cmdUpdateGpxDatabase"
        Me.cmdUpdateGpxDatabase.Size = New System.Drawing.Size(89, 22)
        Me.cmdUpdateGpxDatabase.TabIndex = 15
        Me.cmdUpdateGpxDatabase.Text = "Index Now"
        Me.cmdUpdateGpxDatabase.UseVisualStyleBackColor = True
        '
        'inpBaseTrackFolderForDatabase
        '
        Me.inpBaseTrackFolderForDatabase.Location = New System.Drawing.Point(21, 105)
        Me.inpBaseTrackFolderForDatabase.Name = "inpBaseTrackFolderForDatabase"
        Me.inpBaseTrackFolderForDatabase.ReadOnly = True
        Me.inpBaseTrackFolderForDatabase.Size = New System.Drawing.Size(266, 20)
        Me.inpBaseTrackFolderForDatabase.TabIndex = 19
        '
        'cmdFlushDatabase
        '
        Me.cmdFlushDatabase.Location = New System.Drawing.Point(110, 307)
        Me.cmdFlushDatabase.Name = "cmdFlushDatabase"
        Me.cmdFlushDatabase.Size = New System.Drawing.Size(89, 22)
        Me.cmdFlushDatabase.TabIndex = 16
        Me.cmdFlushDatabase.Text = "Delete Data"
        Me.cmdFlushDatabase.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(18, 84)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(90, 13)
        Me.Label24.TabIndex = 18
        Me.Label24.Text = "Base track folder:"
        '
        'cmdBrowse2
        '
        Me.cmdBrowse2.Location = New System.Drawing.Point(293, 103)
        Me.cmdBrowse2.Name = "cmdBrowse2"
        Me.cmdBrowse2.Size = New System.Drawing.Size(73, 22)
        Me.cmdBrowse2.TabIndex = 17
        Me.cmdBrowse2.Text = "Browse..."
        Me.cmdBrowse2.UseVisualStyleBackColor = True
        '
        'tabAdvanced
        '
        Me.tabAdvanced.BackColor = System.Drawing.SystemColors.Control
        Me.tabAdvanced.Controls.Add(Me.GroupBox32)
        Me.tabAdvanced.Controls.Add(Me.GroupBox11)
        Me.tabAdvanced.Location = New System.Drawing.Point(4, 58)
        Me.tabAdvanced.Name = "tabAdvanced"
        Me.tabAdvanced.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAdvanced.Size = New System.Drawing.Size(512, 472)
        Me.tabAdvanced.TabIndex = 6
        Me.tabAdvanced.Text = "Advanced"
        '
        'GroupBox32
        '
        Me.GroupBox32.Controls.Add(Me.chkDecodeDIJ)
        Me.GroupBox32.Location = New System.Drawing.Point(10, 300)
        Me.GroupBox32.Name = "GroupBox32"
        Me.GroupBox32.Size = New System.Drawing.Size(492, 50)
        Me.GroupBox32.TabIndex = 2
        Me.GroupBox32.TabStop = False
        Me.GroupBox32.Text = "Makernote Processing"
        '
        'chkDecodeDIJ
        '
        Me.chkDecodeDIJ.AutoSize = True
        Me.chkDecodeDIJ.Location = New System.Drawing.Point(18, 19)
        Me.chkDecodeDIJ.Name = "chkDecodeDIJ"
        Me.chkDecodeDIJ.Size = New System.Drawing.Size(189, 17)
        Me.chkDecodeDIJ.TabIndex = 4
        Me.chkDecodeDIJ.Text = "Try to read direction for DIJ drones"
        Me.chkDecodeDIJ.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.chkHighResolutionCoordinates)
        Me.GroupBox11.Controls.Add(Me.cmbLngRef)
        Me.GroupBox11.Controls.Add(Me.cmbLatRef)
        Me.GroupBox11.Controls.Add(Me.Label12)
        Me.GroupBox11.Controls.Add(Me.Label11)
        Me.GroupBox11.Controls.Add(Me.Label8)
        Me.GroupBox11.Controls.Add(Me.chkNoZeroLatLng)
        Me.GroupBox11.Controls.Add(Me.cbUseData)
        Me.GroupBox11.Controls.Add(Me.cbIgnoreInvalidGPS)
        Me.GroupBox11.Controls.Add(Me.Label1)
        Me.GroupBox11.Location = New System.Drawing.Point(10, 0)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(492, 285)
        Me.GroupBox11.TabIndex = 0
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Advanced Exif Extraction Options"
        '
        'chkHighResolutionCoordinates
        '
        Me.chkHighResolutionCoordinates.AutoSize = True
        Me.chkHighResolutionCoordinates.Location = New System.Drawing.Point(18, 259)
        Me.chkHighResolutionCoordinates.Name = "chkHighResolutionCoordinates"
        Me.chkHighResolutionCoordinates.Size = New System.Drawing.Size(261, 17)
        Me.chkHighResolutionCoordinates.TabIndex = 13
        Me.chkHighResolutionCoordinates.Text = "Extract high-resolution GPS coordinates (14 digits)"
        Me.chkHighResolutionCoordinates.UseVisualStyleBackColor = True
        '
        'cmbLngRef
        '
        Me.cmbLngRef.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLngRef.FormattingEnabled = True
        Me.cmbLngRef.Location = New System.Drawing.Point(187, 145)
        Me.cmbLngRef.Name = "cmbLngRef"
        Me.cmbLngRef.Size = New System.Drawing.Size(99, 21)
        Me.cmbLngRef.TabIndex = 8
        '
        'cmbLatRef
        '
        Me.cmbLatRef.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLatRef.FormattingEnabled = True
        Me.cmbLatRef.Location = New System.Drawing.Point(187, 118)
        Me.cmbLatRef.Name = "cmbLatRef"
        Me.cmbLatRef.Size = New System.Drawing.Size(99, 21)
        Me.cmbLatRef.TabIndex = 7
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(67, 148)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(111, 13)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "Default LongitudeRef:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(67, 121)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(102, 13)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "Default LatitudeRef:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 188)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(437, 26)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Some cameras write a Latitude and Longitude of 0 when the internal GPS  receiver " & _
    "doesn't " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "have a signal. Check the following checkbox to make PGE ignore such data." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'chkNoZeroLatLng
        '
        Me.chkNoZeroLatLng.AutoSize = True
        Me.chkNoZeroLatLng.Location = New System.Drawing.Point(33, 226)
        Me.chkNoZeroLatLng.Name = "chkNoZeroLatLng"
        Me.chkNoZeroLatLng.Size = New System.Drawing.Size(251, 17)
        Me.chkNoZeroLatLng.TabIndex = 3
        Me.chkNoZeroLatLng.Text = "Consider the GPS LatLng location 0,0 as invalid"
        Me.chkNoZeroLatLng.UseVisualStyleBackColor = True
        '
        'cbUseData
        '
        Me.cbUseData.AutoSize = True
        Me.cbUseData.Location = New System.Drawing.Point(33, 94)
        Me.cbUseData.Name = "cbUseData"
        Me.cbUseData.Size = New System.Drawing.Size(153, 17)
        Me.cbUseData.TabIndex = 2
        Me.cbUseData.TabStop = True
        Me.cbUseData.Text = "Try to use the data anyway"
        Me.cbUseData.UseVisualStyleBackColor = True
        '
        'cbIgnoreInvalidGPS
        '
        Me.cbIgnoreInvalidGPS.AutoSize = True
        Me.cbIgnoreInvalidGPS.Location = New System.Drawing.Point(33, 71)
        Me.cbIgnoreInvalidGPS.Name = "cbIgnoreInvalidGPS"
        Me.cbIgnoreInvalidGPS.Size = New System.Drawing.Size(183, 17)
        Me.cbIgnoreInvalidGPS.TabIndex = 1
        Me.cbIgnoreInvalidGPS.TabStop = True
        Me.cbIgnoreInvalidGPS.Text = "Ignore all GPS-data for that photo"
        Me.cbIgnoreInvalidGPS.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(356, 26)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Exif uses 4 tags to represent a GPS-location. What to do when one of the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "tags is invalid or m" & _
    "issing?"
        '
        'tabTimeZone
        '
        Me.tabTimeZone.BackColor = System.Drawing.SystemColors.Control
        Me.tabTimeZone.Controls.Add(Me.GroupBox26)
        Me.tabTimeZone.Location = New System.Drawing.Point(4, 58)
        Me.tabTimeZone.Name = "tabTimeZone"
        Me.tabTimeZone.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTimeZone.Size = New System.Drawing.Size(512, 472)
        Me.tabTimeZone.TabIndex = 12
        Me.tabTimeZone.Text = "Timezone"
        '
        'GroupBox26
        '
        Me.GroupBox26.Controls.Add(Me.Label29)
        Me.GroupBox26.Controls.Add(Me.optWindowsTimeZone)
        Me.GroupBox26.Controls.Add(Me.optAssumeTimeZone)
        Me.GroupBox26.Controls.Add(Me.optAskTimeZone)
        Me.GroupBox26.Controls.Add(Me.cbDefaultTimeZone)
        Me.GroupBox26.Controls.Add(Me.Label31)
        Me.GroupBox26.Location = New System.Drawing.Point(10, 0)
        Me.GroupBox26.Name = "GroupBox26"
        Me.GroupBox26.Size = New System.Drawing.Size(492, 341)
        Me.GroupBox26.TabIndex = 22
        Me.GroupBox26.TabStop = False
        Me.GroupBox26.Text = "Default Timezone"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(17, 251)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(453, 13)
        Me.Label29.TabIndex = 6
        Me.Label29.Text = "Note: if you select ""always ask timezone"" the program might pop up dialog window" & _
    "s very often."
        '
        'optWindowsTimeZone
        '
        Me.optWindowsTimeZone.AutoSize = True
        Me.optWindowsTimeZone.Location = New System.Drawing.Point(20, 82)
        Me.optWindowsTimeZone.Name = "optWindowsTimeZone"
        Me.optWindowsTimeZone.Size = New System.Drawing.Size(170, 17)
        Me.optWindowsTimeZone.TabIndex = 5
        Me.optWindowsTimeZone.TabStop = True
        Me.optWindowsTimeZone.Text = "Always use Windows timezone"
        Me.optWindowsTimeZone.UseVisualStyleBackColor = True
        '
        'optAssumeTimeZone
        '
        Me.optAssumeTimeZone.AutoSize = True
        Me.optAssumeTimeZone.Location = New System.Drawing.Point(20, 151)
        Me.optAssumeTimeZone.Name = "optAssumeTimeZone"
        Me.optAssumeTimeZone.Size = New System.Drawing.Size(164, 17)
        Me.optAssumeTimeZone.TabIndex = 4
        Me.optAssumeTimeZone.TabStop = True
        Me.optAssumeTimeZone.Text = "Always assume this timezone:"
        Me.optAssumeTimeZone.UseVisualStyleBackColor = True
        '
        'optAskTimeZone
        '
        Me.optAskTimeZone.AutoSize = True
        Me.optAskTimeZone.Location = New System.Drawing.Point(20, 116)
        Me.optAskTimeZone.Name = "optAskTimeZone"
        Me.optAskTimeZone.Size = New System.Drawing.Size(123, 17)
        Me.optAskTimeZone.TabIndex = 3
        Me.optAskTimeZone.TabStop = True
        Me.optAskTimeZone.Text = "Always ask timezone"
        Me.optAskTimeZone.UseVisualStyleBackColor = True
        '
        'cbDefaultTimeZone
        '
        Me.cbDefaultTimeZone.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDefaultTimeZone.FormattingEnabled = True
        Me.cbDefaultTimeZone.Location = New System.Drawing.Point(41, 174)
        Me.cbDefaultTimeZone.Name = "cbDefaultTimeZone"
        Me.cbDefaultTimeZone.Size = New System.Drawing.Size(311, 21)
        Me.cbDefaultTimeZone.TabIndex = 1
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(17, 34)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(442, 26)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Some features require to know the timezone the camera was in. How do you want to u" & _
    "se the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " timezone?" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tabDatabase
        '
        Me.tabDatabase.Controls.Add(Me.GroupBox25)
        Me.tabDatabase.Location = New System.Drawing.Point(4, 58)
        Me.tabDatabase.Name = "tabDatabase"
        Me.tabDatabase.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDatabase.Size = New System.Drawing.Size(512, 472)
        Me.tabDatabase.TabIndex = 13
        Me.tabDatabase.Text = "Photo Database"
        Me.tabDatabase.UseVisualStyleBackColor = True
        '
        'GroupBox25
        '
        Me.GroupBox25.Controls.Add(Me.cmdDeleteIgnores)
        Me.GroupBox25.Controls.Add(Me.lblLastUpdateWarning)
        Me.GroupBox25.Controls.Add(Me.chkWarnDatabase)
        Me.GroupBox25.Controls.Add(Me.cmdDeleteDatabase)
        Me.GroupBox25.Controls.Add(Me.lblSummary)
        Me.GroupBox25.Controls.Add(Me.cmdUpdateDatabase)
        Me.GroupBox25.Controls.Add(Me.cmdBrowse)
        Me.GroupBox25.Controls.Add(Me.inpPhotoRootFolder)
        Me.GroupBox25.Controls.Add(Me.Label28)
        Me.GroupBox25.Controls.Add(Me.chkUseDatabase)
        Me.GroupBox25.Location = New System.Drawing.Point(10, 0)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(492, 353)
        Me.GroupBox25.TabIndex = 0
        Me.GroupBox25.TabStop = False
        '
        'cmdDeleteIgnores
        '
        Me.cmdDeleteIgnores.Location = New System.Drawing.Point(361, 316)
        Me.cmdDeleteIgnores.Name = "cmdDeleteIgnores"
        Me.cmdDeleteIgnores.Size = New System.Drawing.Size(116, 22)
        Me.cmdDeleteIgnores.TabIndex = 15
        Me.cmdDeleteIgnores.Text = "Delete Exclusion List"
        Me.cmdDeleteIgnores.UseVisualStyleBackColor = True
        '
        'lblLastUpdateWarning
        '
        Me.lblLastUpdateWarning.AutoSize = True
        Me.lblLastUpdateWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastUpdateWarning.ForeColor = System.Drawing.Color.Red
        Me.lblLastUpdateWarning.Location = New System.Drawing.Point(17, 275)
        Me.lblLastUpdateWarning.Name = "lblLastUpdateWarning"
        Me.lblLastUpdateWarning.Size = New System.Drawing.Size(446, 13)
        Me.lblLastUpdateWarning.TabIndex = 14
        Me.lblLastUpdateWarning.Text = "Warning: last database update was more than 7 days ago. Click ""index now""."
        '
        'chkWarnDatabase
        '
        Me.chkWarnDatabase.AutoSize = True
        Me.chkWarnDatabase.Location = New System.Drawing.Point(20, 53)
        Me.chkWarnDatabase.Name = "chkWarnDatabase"
        Me.chkWarnDatabase.Size = New System.Drawing.Size(198, 17)
        Me.chkWarnDatabase.TabIndex = 13
        Me.chkWarnDatabase.Text = "Warn me to synchronize after 7 days"
        Me.chkWarnDatabase.UseVisualStyleBackColor = True
        '
        'cmdDeleteDatabase
        '
        Me.cmdDeleteDatabase.Location = New System.Drawing.Point(239, 316)
        Me.cmdDeleteDatabase.Name = "cmdDeleteDatabase"
        Me.cmdDeleteDatabase.Size = New System.Drawing.Size(116, 22)
        Me.cmdDeleteDatabase.TabIndex = 12
        Me.cmdDeleteDatabase.Text = "Delete Database File"
        Me.cmdDeleteDatabase.UseVisualStyleBackColor = True
        '
        'lblSummary
        '
        Me.lblSummary.AutoSize = True
        Me.lblSummary.Location = New System.Drawing.Point(17, 160)
        Me.lblSummary.Name = "lblSummary"
        Me.lblSummary.Size = New System.Drawing.Size(133, 91)
        Me.lblSummary.TabIndex = 11
        Me.lblSummary.Text = "Summary:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "##################" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "##################" & _
    Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "##################" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "##################" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
    "##################"
        '
        'cmdUpdateDatabase
        '
        Me.cmdUpdateDatabase.Location = New System.Drawing.Point(20, 316)
        Me.cmdUpdateDatabase.Name = "cmdUpdateDatabase"
        Me.cmdUpdateDatabase.Size = New System.Drawing.Size(116, 22)
        Me.cmdUpdateDatabase.TabIndex = 10
        Me.cmdUpdateDatabase.Text = "Index Now"
        Me.cmdUpdateDatabase.UseVisualStyleBackColor = True
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Location = New System.Drawing.Point(404, 122)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(73, 22)
        Me.cmdBrowse.TabIndex = 8
        Me.cmdBrowse.Text = "&Browse"
        Me.cmdBrowse.UseVisualStyleBackColor = True
        '
        'inpPhotoRootFolder
        '
        Me.inpPhotoRootFolder.Location = New System.Drawing.Point(20, 122)
        Me.inpPhotoRootFolder.Name = "inpPhotoRootFolder"
        Me.inpPhotoRootFolder.ReadOnly = True
        Me.inpPhotoRootFolder.Size = New System.Drawing.Size(376, 20)
        Me.inpPhotoRootFolder.TabIndex = 7
        Me.inpPhotoRootFolder.Text = "D:\To Process\TO-FINISH"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(17, 106)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(70, 13)
        Me.Label28.TabIndex = 6
        Me.Label28.Text = "Photo Folder:"
        '
        'chkUseDatabase
        '
        Me.chkUseDatabase.AutoSize = True
        Me.chkUseDatabase.Location = New System.Drawing.Point(20, 30)
        Me.chkUseDatabase.Name = "chkUseDatabase"
        Me.chkUseDatabase.Size = New System.Drawing.Size(139, 17)
        Me.chkUseDatabase.TabIndex = 0
        Me.chkUseDatabase.Text = "Enable Photo Database"
        Me.chkUseDatabase.UseVisualStyleBackColor = True
        '
        'tabExports
        '
        Me.tabExports.Controls.Add(Me.GroupBox28)
        Me.tabExports.Controls.Add(Me.GroupBox13)
        Me.tabExports.Controls.Add(Me.GroupBox6)
        Me.tabExports.Controls.Add(Me.GroupBox5)
        Me.tabExports.Location = New System.Drawing.Point(4, 58)
        Me.tabExports.Name = "tabExports"
        Me.tabExports.Padding = New System.Windows.Forms.Padding(3)
        Me.tabExports.Size = New System.Drawing.Size(512, 472)
        Me.tabExports.TabIndex = 14
        Me.tabExports.Text = "File Export"
        Me.tabExports.UseVisualStyleBackColor = True
        '
        'GroupBox28
        '
        Me.GroupBox28.Controls.Add(Me.cmdExportHtmlOptions)
        Me.GroupBox28.Controls.Add(Me.cmbHtmlEncoding)
        Me.GroupBox28.Controls.Add(Me.Label33)
        Me.GroupBox28.Location = New System.Drawing.Point(10, 369)
        Me.GroupBox28.Name = "GroupBox28"
        Me.GroupBox28.Size = New System.Drawing.Size(489, 92)
        Me.GroupBox28.TabIndex = 29
        Me.GroupBox28.TabStop = False
        Me.GroupBox28.Text = "HTML File Options"
        '
        'cmdExportHtmlOptions
        '
        Me.cmdExportHtmlOptions.Location = New System.Drawing.Point(388, 22)
        Me.cmdExportHtmlOptions.Name = "cmdExportHtmlOptions"
        Me.cmdExportHtmlOptions.Size = New System.Drawing.Size(95, 21)
        Me.cmdExportHtmlOptions.TabIndex = 21
        Me.cmdExportHtmlOptions.Text = "View options"
        Me.cmdExportHtmlOptions.UseVisualStyleBackColor = True
        '
        'cmbHtmlEncoding
        '
        Me.cmbHtmlEncoding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHtmlEncoding.FormattingEnabled = True
        Me.cmbHtmlEncoding.Location = New System.Drawing.Point(94, 22)
        Me.cmbHtmlEncoding.Name = "cmbHtmlEncoding"
        Me.cmbHtmlEncoding.Size = New System.Drawing.Size(183, 21)
        Me.cmbHtmlEncoding.TabIndex = 14
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(12, 25)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(79, 13)
        Me.Label33.TabIndex = 13
        Me.Label33.Text = "Text Encoding:"
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.cmbGpxEncoding)
        Me.GroupBox13.Controls.Add(Me.Label34)
        Me.GroupBox13.Controls.Add(Me.chkUseGPXtime)
        Me.GroupBox13.Controls.Add(Me.optWayPoints)
        Me.GroupBox13.Controls.Add(Me.optTrackPoints)
        Me.GroupBox13.Location = New System.Drawing.Point(10, 243)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(492, 120)
        Me.GroupBox13.TabIndex = 28
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "GPX File Options"
        '
        'cmbGpxEncoding
        '
        Me.cmbGpxEncoding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGpxEncoding.FormattingEnabled = True
        Me.cmbGpxEncoding.Location = New System.Drawing.Point(97, 83)
        Me.cmbGpxEncoding.Name = "cmbGpxEncoding"
        Me.cmbGpxEncoding.Size = New System.Drawing.Size(180, 21)
        Me.cmbGpxEncoding.TabIndex = 9
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(15, 86)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(79, 13)
        Me.Label34.TabIndex = 8
        Me.Label34.Text = "Text Encoding:"
        '
        'chkUseGPXtime
        '
        Me.chkUseGPXtime.AutoSize = True
        Me.chkUseGPXtime.Location = New System.Drawing.Point(12, 50)
        Me.chkUseGPXtime.Name = "chkUseGPXtime"
        Me.chkUseGPXtime.Size = New System.Drawing.Size(113, 17)
        Me.chkUseGPXtime.TabIndex = 2
        Me.chkUseGPXtime.Text = "Include Time-Data"
        Me.chkUseGPXtime.UseVisualStyleBackColor = True
        '
        'optWayPoints
        '
        Me.optWayPoints.AutoSize = True
        Me.optWayPoints.Location = New System.Drawing.Point(12, 22)
        Me.optWayPoints.Name = "optWayPoints"
        Me.optWayPoints.Size = New System.Drawing.Size(126, 17)
        Me.optWayPoints.TabIndex = 1
        Me.optWayPoints.TabStop = True
        Me.optWayPoints.Text = "Export as Way Points"
        Me.optWayPoints.UseVisualStyleBackColor = True
        '
        'optTrackPoints
        '
        Me.optTrackPoints.AutoSize = True
        Me.optTrackPoints.Location = New System.Drawing.Point(182, 22)
        Me.optTrackPoints.Name = "optTrackPoints"
        Me.optTrackPoints.Size = New System.Drawing.Size(132, 17)
        Me.optTrackPoints.TabIndex = 0
        Me.optTrackPoints.TabStop = True
        Me.optTrackPoints.Text = "Export as Track Points"
        Me.optTrackPoints.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.cmbCsvEncoding)
        Me.GroupBox6.Controls.Add(Me.Label32)
        Me.GroupBox6.Controls.Add(Me.chkCompatibleGoogleMaps)
        Me.GroupBox6.Controls.Add(Me.cmdSetCVSfields)
        Me.GroupBox6.Controls.Add(Me.chkIncludeHeaders)
        Me.GroupBox6.Controls.Add(Me.chkCSVusesRelativePaths)
        Me.GroupBox6.Location = New System.Drawing.Point(10, 105)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(492, 132)
        Me.GroupBox6.TabIndex = 27
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "CSV File Options"
        '
        'cmbCsvEncoding
        '
        Me.cmbCsvEncoding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCsvEncoding.FormattingEnabled = True
        Me.cmbCsvEncoding.Location = New System.Drawing.Point(100, 94)
        Me.cmbCsvEncoding.Name = "cmbCsvEncoding"
        Me.cmbCsvEncoding.Size = New System.Drawing.Size(180, 21)
        Me.cmbCsvEncoding.TabIndex = 22
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(18, 97)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(79, 13)
        Me.Label32.TabIndex = 21
        Me.Label32.Text = "Text Encoding:"
        '
        'chkCompatibleGoogleMaps
        '
        Me.chkCompatibleGoogleMaps.AutoSize = True
        Me.chkCompatibleGoogleMaps.Location = New System.Drawing.Point(15, 45)
        Me.chkCompatibleGoogleMaps.Name = "chkCompatibleGoogleMaps"
        Me.chkCompatibleGoogleMaps.Size = New System.Drawing.Size(230, 17)
        Me.chkCompatibleGoogleMaps.TabIndex = 20
        Me.chkCompatibleGoogleMaps.Text = "Always use comma as the separator symbol"
        Me.chkCompatibleGoogleMaps.UseVisualStyleBackColor = True
        '
        'cmdSetCVSfields
        '
        Me.cmdSetCVSfields.Location = New System.Drawing.Point(391, 17)
        Me.cmdSetCVSfields.Name = "cmdSetCVSfields"
        Me.cmdSetCVSfields.Size = New System.Drawing.Size(95, 21)
        Me.cmdSetCVSfields.TabIndex = 19
        Me.cmdSetCVSfields.Text = "Select Exif fields"
        Me.cmdSetCVSfields.UseVisualStyleBackColor = True
        '
        'chkIncludeHeaders
        '
        Me.chkIncludeHeaders.AutoSize = True
        Me.chkIncludeHeaders.Location = New System.Drawing.Point(15, 65)
        Me.chkIncludeHeaders.Name = "chkIncludeHeaders"
        Me.chkIncludeHeaders.Size = New System.Drawing.Size(102, 17)
        Me.chkIncludeHeaders.TabIndex = 6
        Me.chkIncludeHeaders.Text = "Include headers"
        Me.chkIncludeHeaders.UseVisualStyleBackColor = True
        '
        'chkCSVusesRelativePaths
        '
        Me.chkCSVusesRelativePaths.AutoSize = True
        Me.chkCSVusesRelativePaths.Location = New System.Drawing.Point(15, 25)
        Me.chkCSVusesRelativePaths.Name = "chkCSVusesRelativePaths"
        Me.chkCSVusesRelativePaths.Size = New System.Drawing.Size(158, 17)
        Me.chkCSVusesRelativePaths.TabIndex = 1
        Me.chkCSVusesRelativePaths.Text = "Use relative path to pictures"
        Me.chkCSVusesRelativePaths.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cmbKmlEncoding)
        Me.GroupBox5.Controls.Add(Me.Label35)
        Me.GroupBox5.Controls.Add(Me.cmdKMLoptions)
        Me.GroupBox5.Controls.Add(Me.chkJPGlowerCase)
        Me.GroupBox5.Location = New System.Drawing.Point(10, 0)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(492, 99)
        Me.GroupBox5.TabIndex = 26
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "KML Google Earth File Options"
        '
        'cmbKmlEncoding
        '
        Me.cmbKmlEncoding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKmlEncoding.FormattingEnabled = True
        Me.cmbKmlEncoding.Location = New System.Drawing.Point(97, 56)
        Me.cmbKmlEncoding.Name = "cmbKmlEncoding"
        Me.cmbKmlEncoding.Size = New System.Drawing.Size(180, 21)
        Me.cmbKmlEncoding.TabIndex = 22
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(12, 59)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(79, 13)
        Me.Label35.TabIndex = 21
        Me.Label35.Text = "Text Encoding:"
        '
        'cmdKMLoptions
        '
        Me.cmdKMLoptions.Location = New System.Drawing.Point(391, 17)
        Me.cmdKMLoptions.Name = "cmdKMLoptions"
        Me.cmdKMLoptions.Size = New System.Drawing.Size(95, 21)
        Me.cmdKMLoptions.TabIndex = 20
        Me.cmdKMLoptions.Text = "View options"
        Me.cmdKMLoptions.UseVisualStyleBackColor = True
        '
        'chkJPGlowerCase
        '
        Me.chkJPGlowerCase.AutoSize = True
        Me.chkJPGlowerCase.Location = New System.Drawing.Point(15, 25)
        Me.chkJPGlowerCase.Name = "chkJPGlowerCase"
        Me.chkJPGlowerCase.Size = New System.Drawing.Size(184, 17)
        Me.chkJPGlowerCase.TabIndex = 1
        Me.chkJPGlowerCase.Text = "Set .JPG extensions to lowercase"
        Me.chkJPGlowerCase.UseVisualStyleBackColor = True
        '
        'tabConfigFiles
        '
        Me.tabConfigFiles.Controls.Add(Me.GroupBox33)
        Me.tabConfigFiles.Location = New System.Drawing.Point(4, 58)
        Me.tabConfigFiles.Name = "tabConfigFiles"
        Me.tabConfigFiles.Size = New System.Drawing.Size(512, 472)
        Me.tabConfigFiles.TabIndex = 16
        Me.tabConfigFiles.Text = "Configuration Files"
        Me.tabConfigFiles.UseVisualStyleBackColor = True
        '
        'GroupBox33
        '
        Me.GroupBox33.Controls.Add(Me.cmdViewFile)
        Me.GroupBox33.Controls.Add(Me.lstConfigFiles)
        Me.GroupBox33.Controls.Add(Me.Label42)
        Me.GroupBox33.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox33.Name = "GroupBox33"
        Me.GroupBox33.Size = New System.Drawing.Size(500, 360)
        Me.GroupBox33.TabIndex = 0
        Me.GroupBox33.TabStop = False
        Me.GroupBox33.Text = "Configuration Files"
        '
        'cmdViewFile
        '
        Me.cmdViewFile.Location = New System.Drawing.Point(6, 291)
        Me.cmdViewFile.Name = "cmdViewFile"
        Me.cmdViewFile.Size = New System.Drawing.Size(75, 23)
        Me.cmdViewFile.TabIndex = 2
        Me.cmdViewFile.Text = "&View File"
        Me.cmdViewFile.UseVisualStyleBackColor = True
        '
        'lstConfigFiles
        '
        Me.lstConfigFiles.HideSelection = False
        Me.lstConfigFiles.Location = New System.Drawing.Point(6, 50)
        Me.lstConfigFiles.Name = "lstConfigFiles"
        Me.lstConfigFiles.Size = New System.Drawing.Size(488, 235)
        Me.lstConfigFiles.TabIndex = 1
        Me.lstConfigFiles.UseCompatibleStateImageBehavior = False
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(6, 34)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(454, 13)
        Me.Label42.TabIndex = 0
        Me.Label42.Text = "These files inside this program directory contain settings that can't be modified " & _
    "through the GUI:"
        '
        'changeProvider
        '
        Me.changeProvider.ContainerControl = Me
        '
        'dlgOpenFile
        '
        Me.dlgOpenFile.FileName = "OpenFileDialog1"
        '
        'lstOptions
        '
        Me.lstOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstOptions.FormattingEnabled = True
        Me.lstOptions.ItemHeight = 16
        Me.lstOptions.Location = New System.Drawing.Point(12, 12)
        Me.lstOptions.Name = "lstOptions"
        Me.lstOptions.Size = New System.Drawing.Size(155, 452)
        Me.lstOptions.TabIndex = 12
        '
        'inpSearchOption
        '
        Me.inpSearchOption.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.inpSearchOption.Location = New System.Drawing.Point(12, 470)
        Me.inpSearchOption.Name = "inpSearchOption"
        Me.inpSearchOption.Size = New System.Drawing.Size(123, 26)
        Me.inpSearchOption.TabIndex = 13
        '
        'cmdClearSearch
        '
        Me.cmdClearSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearSearch.Location = New System.Drawing.Point(141, 470)
        Me.cmdClearSearch.Name = "cmdClearSearch"
        Me.cmdClearSearch.Size = New System.Drawing.Size(26, 26)
        Me.cmdClearSearch.TabIndex = 14
        Me.cmdClearSearch.Text = "X"
        Me.cmdClearSearch.UseVisualStyleBackColor = True
        '
        'lblNoSettingsFound
        '
        Me.lblNoSettingsFound.AutoSize = True
        Me.lblNoSettingsFound.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoSettingsFound.Location = New System.Drawing.Point(214, 179)
        Me.lblNoSettingsFound.Name = "lblNoSettingsFound"
        Me.lblNoSettingsFound.Size = New System.Drawing.Size(429, 20)
        Me.lblNoSettingsFound.TabIndex = 15
        Me.lblNoSettingsFound.Text = "There are no settings that match your search criteria"
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(698, 571)
        Me.Controls.Add(Me.cmdClearSearch)
        Me.Controls.Add(Me.inpSearchOption)
        Me.Controls.Add(Me.lstOptions)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.mTabs)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lblNoSettingsFound)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Program Settings"
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mTabs.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox29.ResumeLayout(False)
        Me.GroupBox29.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.tabHome.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.tabMaps.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.trkZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.tabFOV.ResumeLayout(False)
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox23.PerformLayout()
        Me.tabUnits.ResumeLayout(False)
        Me.GroupBox31.ResumeLayout(False)
        Me.GroupBox31.PerformLayout()
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.tabTracks.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.tabGpxDatabase.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.tabAdvanced.ResumeLayout(False)
        Me.GroupBox32.ResumeLayout(False)
        Me.GroupBox32.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.tabTimeZone.ResumeLayout(False)
        Me.GroupBox26.ResumeLayout(False)
        Me.GroupBox26.PerformLayout()
        Me.tabDatabase.ResumeLayout(False)
        Me.GroupBox25.ResumeLayout(False)
        Me.GroupBox25.PerformLayout()
        Me.tabExports.ResumeLayout(False)
        Me.GroupBox28.ResumeLayout(False)
        Me.GroupBox28.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.tabConfigFiles.ResumeLayout(False)
        Me.GroupBox33.ResumeLayout(False)
        Me.GroupBox33.PerformLayout()
        CType(Me.changeProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
