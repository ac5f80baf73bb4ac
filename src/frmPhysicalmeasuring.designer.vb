Partial Class frmPhysicalmeasuring
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Label15 As System.Windows.Forms.Label
        Dim Label14 As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Dim Label2 As System.Windows.Forms.Label
        Dim Label1 As System.Windows.Forms.Label
        Dim Label21 As System.Windows.Forms.Label
        Dim Label20 As System.Windows.Forms.Label
        Dim Label18 As System.Windows.Forms.Label
        Dim Label17 As System.Windows.Forms.Label
        Dim Label12 As System.Windows.Forms.Label
        Dim Label11 As System.Windows.Forms.Label
        Dim Label10 As System.Windows.Forms.Label
        Dim Label6 As System.Windows.Forms.Label
        Dim Label5 As System.Windows.Forms.Label
        Dim Label4 As System.Windows.Forms.Label
        Dim Label30 As System.Windows.Forms.Label
        Dim Label13 As System.Windows.Forms.Label
        Dim Label19 As System.Windows.Forms.Label
        Dim Label27 As System.Windows.Forms.Label
        Dim Label28 As System.Windows.Forms.Label
        Dim Label29 As System.Windows.Forms.Label
        Dim Label31 As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPhysicalmeasuring))
        Me.imgPreview = New System.Windows.Forms.PictureBox()
        Me.grpFOV = New System.Windows.Forms.GroupBox()
        Me.lnkSaveDefault = New System.Windows.Forms.LinkLabel()
        Me.inpVerticalCrop = New System.Windows.Forms.TextBox()
        Me.inpHorizontalCrop = New System.Windows.Forms.TextBox()
        Me.conSetDefault = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSetDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.inpDirection = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cbLandscape = New System.Windows.Forms.RadioButton()
        Me.cbPortrait = New System.Windows.Forms.RadioButton()
        Me.inpVerticalFOV = New System.Windows.Forms.TextBox()
        Me.inpHorizontalFOV = New System.Windows.Forms.TextBox()
        Me.inpDistance = New System.Windows.Forms.TextBox()
        Me.conDistanceHorizon = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDistanceToHorizon = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpCameraData = New System.Windows.Forms.GroupBox()
        Me.cmdOpenCameraDatabase = New System.Windows.Forms.Button()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.inp35mmEquivalent = New System.Windows.Forms.TextBox()
        Me.inpFocalLength = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmdCalculateFOV = New System.Windows.Forms.Button()
        Me.inpSensorPixelsY = New System.Windows.Forms.TextBox()
        Me.inpSensorPixelsX = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.inpSensorY = New System.Windows.Forms.TextBox()
        Me.inpSensorX = New System.Windows.Forms.TextBox()
        Me.lblModel = New System.Windows.Forms.Label()
        Me.lblManufacturer = New System.Windows.Forms.Label()
        Me.optHorizontal = New System.Windows.Forms.RadioButton()
        Me.optVertical = New System.Windows.Forms.RadioButton()
        Me.grpMeasurements = New System.Windows.Forms.GroupBox()
        Me.cmdCalculateSpeed = New System.Windows.Forms.Button()
        Me.chkEnableSpeed = New System.Windows.Forms.CheckBox()
        Me.lblMeasuringUnit = New System.Windows.Forms.LinkLabel()
        Me.cmdCalculateDistance = New System.Windows.Forms.Button()
        Me.lblWaitEnterMarker = New System.Windows.Forms.Label()
        Me.lblLinkDistance = New System.Windows.Forms.LinkLabel()
        Me.chkLink = New System.Windows.Forms.CheckBox()
        Me.chkMeasureBetweenlines = New System.Windows.Forms.CheckBox()
        Me.cbReferences = New System.Windows.Forms.ComboBox()
        Me.inpReferenceHeight = New System.Windows.Forms.TextBox()
        Me.inpReferenceWidth = New System.Windows.Forms.TextBox()
        Me.chkDrawReferenceObject = New System.Windows.Forms.CheckBox()
        Me.layoutMain = New System.Windows.Forms.TableLayoutPanel()
        Me.layoutPanelBottom = New System.Windows.Forms.Panel()
        Me.grpReferenceObjects = New System.Windows.Forms.GroupBox()
        Me.cmdSimulation = New System.Windows.Forms.Button()
        Me.lblWaitEnter = New System.Windows.Forms.Label()
        Me.cmdCenter = New System.Windows.Forms.Button()
        Me.lblLinkDistanceReference = New System.Windows.Forms.LinkLabel()
        Me.lblLinkObjectSize = New System.Windows.Forms.LinkLabel()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.inpReferenceDistance = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.layoutPanelTop = New System.Windows.Forms.Panel()
        Me.vZoom = New System.Windows.Forms.VScrollBar()
        Me.picHidePlane = New System.Windows.Forms.PictureBox()
        Me.imgReference = New System.Windows.Forms.PictureBox()
        Me.infoPanel = New System.Windows.Forms.Panel()
        Me.lblSun = New System.Windows.Forms.Label()
        Me.lblSpeedCalculations = New System.Windows.Forms.Label()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.lblHorizonInfo = New System.Windows.Forms.Label()
        Me.lblMarkerDistance = New System.Windows.Forms.Label()
        Me.bgLoader = New System.ComponentModel.BackgroundWorker()
        Me.conReferenceOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.IncreaseDistanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DecreaseDistanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnurunanimation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShadowSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShowShadow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoadPhoto = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoadPhotoFromClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFitScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShowHorizon = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSimulation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSun = New System.Windows.Forms.ToolStripMenuItem()
        Me.dlgOpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.conDistanceOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MetermToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.FootftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MilesmiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.YardyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrRunAnimation = New System.Windows.Forms.Timer(Me.components)
        Me.mToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.conDbOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSensorDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReadSensorDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrUpdateFigure = New System.Windows.Forms.Timer(Me.components)
        Me.conLineOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.AbsolutePositionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetAbsolutePercentage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveLinePercentage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveLineDegrees = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveLineDistance = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToggle = New System.Windows.Forms.ToolStripMenuItem()
        Label15 = New System.Windows.Forms.Label()
        Label14 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        Label21 = New System.Windows.Forms.Label()
        Label20 = New System.Windows.Forms.Label()
        Label18 = New System.Windows.Forms.Label()
        Label17 = New System.Windows.Forms.Label()
        Label12 = New System.Windows.Forms.Label()
        Label11 = New System.Windows.Forms.Label()
        Label10 = New System.Windows.Forms.Label()
        Label6 = New System.Windows.Forms.Label()
        Label5 = New System.Windows.Forms.Label()
        Label4 = New System.Windows.Forms.Label()
        Label30 = New System.Windows.Forms.Label()
        Label13 = New System.Windows.Forms.Label()
        Label19 = New System.Windows.Forms.Label()
        Label27 = New System.Windows.Forms.Label()
        Label28 = New System.Windows.Forms.Label()
        Label29 = New System.Windows.Forms.Label()
        Label31 = New System.Windows.Forms.Label()
        CType(Me.imgPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFOV.SuspendLayout()
        Me.conSetDefault.SuspendLayout()
        Me.conDistanceHorizon.SuspendLayout()
        Me.grpCameraData.SuspendLayout()
        Me.grpMeasurements.SuspendLayout()
        Me.layoutMain.SuspendLayout()
        Me.layoutPanelBottom.SuspendLayout()
        Me.grpReferenceObjects.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.layoutPanelTop.SuspendLayout()
        CType(Me.picHidePlane, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgReference, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.infoPanel.SuspendLayout()
        Me.conReferenceOptions.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.conDistanceOptions.SuspendLayout()
        Me.conDbOptions.SuspendLayout()
        Me.conLineOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label15
        '
        Label15.AutoSize = True
        Label15.Location = New System.Drawing.Point(193, 59)
        Label15.Name = "Label15"
        Label15.Size = New System.Drawing.Size(11, 13)
        Label15.TabIndex = 14
        Label15.Text = "°"
        '
        'Label14
        '
        Label14.AutoSize = True
        Label14.Location = New System.Drawing.Point(193, 35)
        Label14.Name = "Label14"
        Label14.Size = New System.Drawing.Size(11, 13)
        Label14.TabIndex = 13
        Label14.Text = "°"
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.Location = New System.Drawing.Point(23, 59)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(69, 13)
        Label3.TabIndex = 4
        Label3.Text = "Vertical FOV:"
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.Location = New System.Drawing.Point(23, 35)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(81, 13)
        Label2.TabIndex = 3
        Label2.Text = "Horizontal FOV:"
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(17, 152)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(52, 13)
        Label1.TabIndex = 1
        Label1.Text = "Distance:"
        '
        'Label21
        '
        Label21.AutoSize = True
        Label21.Location = New System.Drawing.Point(190, 197)
        Label21.Name = "Label21"
        Label21.Size = New System.Drawing.Size(23, 13)
        Label21.TabIndex = 23
        Label21.Text = "mm"
        '
        'Label20
        '
        Label20.AutoSize = True
        Label20.Location = New System.Drawing.Point(18, 197)
        Label20.Name = "Label20"
        Label20.Size = New System.Drawing.Size(90, 13)
        Label20.TabIndex = 21
        Label20.Text = "35 mm equivalent"
        '
        'Label18
        '
        Label18.AutoSize = True
        Label18.Location = New System.Drawing.Point(190, 168)
        Label18.Name = "Label18"
        Label18.Size = New System.Drawing.Size(23, 13)
        Label18.TabIndex = 20
        Label18.Text = "mm"
        '
        'Label17
        '
        Label17.AutoSize = True
        Label17.Location = New System.Drawing.Point(17, 168)
        Label17.Name = "Label17"
        Label17.Size = New System.Drawing.Size(95, 13)
        Label17.TabIndex = 18
        Label17.Text = "EXIF Focal Length"
        '
        'Label12
        '
        Label12.AutoSize = True
        Label12.Location = New System.Drawing.Point(196, 129)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(18, 13)
        Label12.TabIndex = 14
        Label12.Text = "px"
        '
        'Label11
        '
        Label11.AutoSize = True
        Label11.Location = New System.Drawing.Point(196, 104)
        Label11.Name = "Label11"
        Label11.Size = New System.Drawing.Size(23, 13)
        Label11.TabIndex = 11
        Label11.Text = "mm"
        '
        'Label10
        '
        Label10.AutoSize = True
        Label10.Location = New System.Drawing.Point(17, 129)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(34, 13)
        Label10.TabIndex = 10
        Label10.Text = "Pixels"
        '
        'Label6
        '
        Label6.AutoSize = True
        Label6.Location = New System.Drawing.Point(17, 104)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(50, 13)
        Label6.TabIndex = 4
        Label6.Text = "True size"
        '
        'Label5
        '
        Label5.AutoSize = True
        Label5.Location = New System.Drawing.Point(18, 44)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(36, 13)
        Label5.TabIndex = 3
        Label5.Text = "Model"
        '
        'Label4
        '
        Label4.AutoSize = True
        Label4.Location = New System.Drawing.Point(18, 31)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(70, 13)
        Label4.TabIndex = 2
        Label4.Text = "Manufacturer"
        '
        'Label30
        '
        Label30.AutoSize = True
        Label30.Location = New System.Drawing.Point(18, 73)
        Label30.Name = "Label30"
        Label30.Size = New System.Drawing.Size(159, 13)
        Label30.TabIndex = 24
        Label30.Text = "Enter your sensor specifications:"
        '
        'Label13
        '
        Label13.AutoSize = True
        Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label13.Location = New System.Drawing.Point(17, 126)
        Label13.Name = "Label13"
        Label13.Size = New System.Drawing.Size(195, 13)
        Label13.TabIndex = 24
        Label13.Text = "Distance between camera and markers:"
        '
        'Label19
        '
        Label19.AutoSize = True
        Label19.Location = New System.Drawing.Point(16, 180)
        Label19.Name = "Label19"
        Label19.Size = New System.Drawing.Size(81, 13)
        Label19.TabIndex = 30
        Label19.Text = "Measuring Unit:"
        '
        'Label27
        '
        Label27.AutoSize = True
        Label27.Location = New System.Drawing.Point(23, 91)
        Label27.Name = "Label27"
        Label27.Size = New System.Drawing.Size(81, 13)
        Label27.TabIndex = 32
        Label27.Text = "Horizontal crop:"
        '
        'Label28
        '
        Label28.AutoSize = True
        Label28.Location = New System.Drawing.Point(23, 113)
        Label28.Name = "Label28"
        Label28.Size = New System.Drawing.Size(69, 13)
        Label28.TabIndex = 34
        Label28.Text = "Vertical crop:"
        '
        'Label29
        '
        Label29.AutoSize = True
        Label29.Location = New System.Drawing.Point(193, 87)
        Label29.Name = "Label29"
        Label29.Size = New System.Drawing.Size(15, 13)
        Label29.TabIndex = 36
        Label29.Text = "%"
        '
        'Label31
        '
        Label31.AutoSize = True
        Label31.Location = New System.Drawing.Point(193, 112)
        Label31.Name = "Label31"
        Label31.Size = New System.Drawing.Size(15, 13)
        Label31.TabIndex = 37
        Label31.Text = "%"
        '
        'imgPreview
        '
        Me.imgPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgPreview.Location = New System.Drawing.Point(0, 0)
        Me.imgPreview.Name = "imgPreview"
        Me.imgPreview.Size = New System.Drawing.Size(1007, 381)
        Me.imgPreview.TabIndex = 0
        Me.imgPreview.TabStop = False
        '
        'grpFOV
        '
        Me.grpFOV.Controls.Add(Me.lnkSaveDefault)
        Me.grpFOV.Controls.Add(Label31)
        Me.grpFOV.Controls.Add(Label29)
        Me.grpFOV.Controls.Add(Me.inpVerticalCrop)
        Me.grpFOV.Controls.Add(Label28)
        Me.grpFOV.Controls.Add(Me.inpHorizontalCrop)
        Me.grpFOV.Controls.Add(Label27)
        Me.grpFOV.Controls.Add(Me.Label25)
        Me.grpFOV.Controls.Add(Me.inpDirection)
        Me.grpFOV.Controls.Add(Me.Label26)
        Me.grpFOV.Controls.Add(Me.cbLandscape)
        Me.grpFOV.Controls.Add(Me.cbPortrait)
        Me.grpFOV.Controls.Add(Label15)
        Me.grpFOV.Controls.Add(Label14)
        Me.grpFOV.Controls.Add(Me.inpVerticalFOV)
        Me.grpFOV.Controls.Add(Label3)
        Me.grpFOV.Controls.Add(Label2)
        Me.grpFOV.Controls.Add(Me.inpHorizontalFOV)
        Me.grpFOV.Location = New System.Drawing.Point(249, 5)
        Me.grpFOV.Name = "grpFOV"
        Me.grpFOV.Size = New System.Drawing.Size(240, 270)
        Me.grpFOV.TabIndex = 1
        Me.grpFOV.TabStop = False
        Me.grpFOV.Text = "Lens Field Of View (FOV)"
        '
        'lnkSaveDefault
        '
        Me.lnkSaveDefault.AutoSize = True
        Me.lnkSaveDefault.Location = New System.Drawing.Point(23, 144)
        Me.lnkSaveDefault.Name = "lnkSaveDefault"
        Me.lnkSaveDefault.Size = New System.Drawing.Size(197, 13)
        Me.lnkSaveDefault.TabIndex = 38
        Me.lnkSaveDefault.TabStop = True
        Me.lnkSaveDefault.Text = "Save As Default for photos without EXIF"
        '
        'inpVerticalCrop
        '
        Me.inpVerticalCrop.Location = New System.Drawing.Point(130, 109)
        Me.inpVerticalCrop.Name = "inpVerticalCrop"
        Me.inpVerticalCrop.ShortcutsEnabled = False
        Me.inpVerticalCrop.Size = New System.Drawing.Size(57, 20)
        Me.inpVerticalCrop.TabIndex = 35
        Me.inpVerticalCrop.Text = "0"
        '
        'inpHorizontalCrop
        '
        Me.inpHorizontalCrop.ContextMenuStrip = Me.conSetDefault
        Me.inpHorizontalCrop.Location = New System.Drawing.Point(130, 84)
        Me.inpHorizontalCrop.Name = "inpHorizontalCrop"
        Me.inpHorizontalCrop.ShortcutsEnabled = False
        Me.inpHorizontalCrop.Size = New System.Drawing.Size(57, 20)
        Me.inpHorizontalCrop.TabIndex = 33
        Me.inpHorizontalCrop.Text = "0"
        '
        'conSetDefault
        '
        Me.conSetDefault.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSetDefault})
        Me.conSetDefault.Name = "conSetDefault"
        Me.conSetDefault.Size = New System.Drawing.Size(277, 26)
        '
        'mnuSetDefault
        '
        Me.mnuSetDefault.Name = "mnuSetDefault"
        Me.mnuSetDefault.Size = New System.Drawing.Size(276, 22)
        Me.mnuSetDefault.Text = "Set as default for pictures without EXIF"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(23, 224)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(83, 13)
        Me.Label25.TabIndex = 31
        Me.Label25.Text = "Photo Direction:"
        '
        'inpDirection
        '
        Me.inpDirection.Location = New System.Drawing.Point(130, 221)
        Me.inpDirection.Name = "inpDirection"
        Me.inpDirection.Size = New System.Drawing.Size(57, 20)
        Me.inpDirection.TabIndex = 30
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(23, 165)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(89, 13)
        Me.Label26.TabIndex = 18
        Me.Label26.Text = "Photo Orientation"
        '
        'cbLandscape
        '
        Me.cbLandscape.AutoSize = True
        Me.cbLandscape.Enabled = False
        Me.cbLandscape.Location = New System.Drawing.Point(109, 181)
        Me.cbLandscape.Name = "cbLandscape"
        Me.cbLandscape.Size = New System.Drawing.Size(78, 17)
        Me.cbLandscape.TabIndex = 16
        Me.cbLandscape.Text = "Landscape"
        Me.cbLandscape.UseVisualStyleBackColor = True
        '
        'cbPortrait
        '
        Me.cbPortrait.AutoSize = True
        Me.cbPortrait.Checked = True
        Me.cbPortrait.Enabled = False
        Me.cbPortrait.Location = New System.Drawing.Point(26, 181)
        Me.cbPortrait.Name = "cbPortrait"
        Me.cbPortrait.Size = New System.Drawing.Size(58, 17)
        Me.cbPortrait.TabIndex = 15
        Me.cbPortrait.TabStop = True
        Me.cbPortrait.Text = "Portrait"
        Me.cbPortrait.UseVisualStyleBackColor = True
        '
        'inpVerticalFOV
        '
        Me.inpVerticalFOV.ContextMenuStrip = Me.conSetDefault
        Me.inpVerticalFOV.Location = New System.Drawing.Point(130, 56)
        Me.inpVerticalFOV.Name = "inpVerticalFOV"
        Me.inpVerticalFOV.ShortcutsEnabled = False
        Me.inpVerticalFOV.Size = New System.Drawing.Size(57, 20)
        Me.inpVerticalFOV.TabIndex = 5
        Me.inpVerticalFOV.Text = "0"
        '
        'inpHorizontalFOV
        '
        Me.inpHorizontalFOV.ContextMenuStrip = Me.conSetDefault
        Me.inpHorizontalFOV.Location = New System.Drawing.Point(130, 32)
        Me.inpHorizontalFOV.Name = "inpHorizontalFOV"
        Me.inpHorizontalFOV.ShortcutsEnabled = False
        Me.inpHorizontalFOV.Size = New System.Drawing.Size(57, 20)
        Me.inpHorizontalFOV.TabIndex = 2
        Me.inpHorizontalFOV.Text = "0"
        '
        'inpDistance
        '
        Me.inpDistance.ContextMenuStrip = Me.conDistanceHorizon
        Me.inpDistance.Location = New System.Drawing.Point(106, 150)
        Me.inpDistance.Name = "inpDistance"
        Me.inpDistance.Size = New System.Drawing.Size(96, 20)
        Me.inpDistance.TabIndex = 0
        Me.inpDistance.Text = "300"
        '
        'conDistanceHorizon
        '
        Me.conDistanceHorizon.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDistanceToHorizon})
        Me.conDistanceHorizon.Name = "ContextMenuStrip1"
        Me.conDistanceHorizon.Size = New System.Drawing.Size(148, 26)
        '
        'mnuDistanceToHorizon
        '
        Me.mnuDistanceToHorizon.Name = "mnuDistanceToHorizon"
        Me.mnuDistanceToHorizon.Size = New System.Drawing.Size(147, 22)
        Me.mnuDistanceToHorizon.Text = "&Set to horizon"
        '
        'grpCameraData
        '
        Me.grpCameraData.Controls.Add(Me.cmdOpenCameraDatabase)
        Me.grpCameraData.Controls.Add(Me.cmdHelp)
        Me.grpCameraData.Controls.Add(Label30)
        Me.grpCameraData.Controls.Add(Label21)
        Me.grpCameraData.Controls.Add(Me.inp35mmEquivalent)
        Me.grpCameraData.Controls.Add(Label20)
        Me.grpCameraData.Controls.Add(Label18)
        Me.grpCameraData.Controls.Add(Me.inpFocalLength)
        Me.grpCameraData.Controls.Add(Label17)
        Me.grpCameraData.Controls.Add(Me.Label16)
        Me.grpCameraData.Controls.Add(Me.cmdCalculateFOV)
        Me.grpCameraData.Controls.Add(Label12)
        Me.grpCameraData.Controls.Add(Me.inpSensorPixelsY)
        Me.grpCameraData.Controls.Add(Me.inpSensorPixelsX)
        Me.grpCameraData.Controls.Add(Label11)
        Me.grpCameraData.Controls.Add(Label10)
        Me.grpCameraData.Controls.Add(Me.Label9)
        Me.grpCameraData.Controls.Add(Me.inpSensorY)
        Me.grpCameraData.Controls.Add(Me.inpSensorX)
        Me.grpCameraData.Controls.Add(Me.lblModel)
        Me.grpCameraData.Controls.Add(Me.lblManufacturer)
        Me.grpCameraData.Controls.Add(Label6)
        Me.grpCameraData.Controls.Add(Label5)
        Me.grpCameraData.Controls.Add(Label4)
        Me.grpCameraData.Location = New System.Drawing.Point(3, 5)
        Me.grpCameraData.Name = "grpCameraData"
        Me.grpCameraData.Size = New System.Drawing.Size(240, 270)
        Me.grpCameraData.TabIndex = 2
        Me.grpCameraData.TabStop = False
        Me.grpCameraData.Text = "Camera Data"
        '
        'cmdOpenCameraDatabase
        '
        Me.cmdOpenCameraDatabase.Image = Global.PGE.My.Resources.Resources.database
        Me.cmdOpenCameraDatabase.Location = New System.Drawing.Point(48, 224)
        Me.cmdOpenCameraDatabase.Name = "cmdOpenCameraDatabase"
        Me.cmdOpenCameraDatabase.Size = New System.Drawing.Size(40, 40)
        Me.cmdOpenCameraDatabase.TabIndex = 28
        Me.cmdOpenCameraDatabase.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me.cmdHelp.Image = Global.PGE.My.Resources.Resources.help
        Me.cmdHelp.Location = New System.Drawing.Point(6, 224)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(40, 40)
        Me.cmdHelp.TabIndex = 27
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'inp35mmEquivalent
        '
        Me.inp35mmEquivalent.Location = New System.Drawing.Point(137, 194)
        Me.inp35mmEquivalent.Name = "inp35mmEquivalent"
        Me.inp35mmEquivalent.Size = New System.Drawing.Size(53, 20)
        Me.inp35mmEquivalent.TabIndex = 22
        '
        'inpFocalLength
        '
        Me.inpFocalLength.Location = New System.Drawing.Point(137, 165)
        Me.inpFocalLength.Name = "inpFocalLength"
        Me.inpFocalLength.Size = New System.Drawing.Size(53, 20)
        Me.inpFocalLength.TabIndex = 19
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(124, 129)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(12, 13)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "X"
        '
        'cmdCalculateFOV
        '
        Me.cmdCalculateFOV.Image = Global.PGE.My.Resources.Resources.calculator
        Me.cmdCalculateFOV.Location = New System.Drawing.Point(193, 224)
        Me.cmdCalculateFOV.Name = "cmdCalculateFOV"
        Me.cmdCalculateFOV.Size = New System.Drawing.Size(40, 40)
        Me.cmdCalculateFOV.TabIndex = 15
        Me.cmdCalculateFOV.UseVisualStyleBackColor = True
        '
        'inpSensorPixelsY
        '
        Me.inpSensorPixelsY.Location = New System.Drawing.Point(137, 126)
        Me.inpSensorPixelsY.Name = "inpSensorPixelsY"
        Me.inpSensorPixelsY.Size = New System.Drawing.Size(53, 20)
        Me.inpSensorPixelsY.TabIndex = 13
        '
        'inpSensorPixelsX
        '
        Me.inpSensorPixelsX.Location = New System.Drawing.Point(73, 126)
        Me.inpSensorPixelsX.Name = "inpSensorPixelsX"
        Me.inpSensorPixelsX.Size = New System.Drawing.Size(49, 20)
        Me.inpSensorPixelsX.TabIndex = 12
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(124, 104)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(12, 13)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "X"
        '
        'inpSensorY
        '
        Me.inpSensorY.Location = New System.Drawing.Point(137, 101)
        Me.inpSensorY.Name = "inpSensorY"
        Me.inpSensorY.Size = New System.Drawing.Size(53, 20)
        Me.inpSensorY.TabIndex = 8
        '
        'inpSensorX
        '
        Me.inpSensorX.Location = New System.Drawing.Point(73, 101)
        Me.inpSensorX.Name = "inpSensorX"
        Me.inpSensorX.Size = New System.Drawing.Size(49, 20)
        Me.inpSensorX.TabIndex = 7
        '
        'lblModel
        '
        Me.lblModel.AutoSize = True
        Me.lblModel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModel.Location = New System.Drawing.Point(94, 44)
        Me.lblModel.Name = "lblModel"
        Me.lblModel.Size = New System.Drawing.Size(31, 13)
        Me.lblModel.TabIndex = 6
        Me.lblModel.Text = "###"
        '
        'lblManufacturer
        '
        Me.lblManufacturer.AutoSize = True
        Me.lblManufacturer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblManufacturer.Location = New System.Drawing.Point(94, 31)
        Me.lblManufacturer.Name = "lblManufacturer"
        Me.lblManufacturer.Size = New System.Drawing.Size(31, 13)
        Me.lblManufacturer.TabIndex = 5
        Me.lblManufacturer.Text = "###"
        '
        'optHorizontal
        '
        Me.optHorizontal.AutoSize = True
        Me.optHorizontal.Checked = True
        Me.optHorizontal.Location = New System.Drawing.Point(52, 61)
        Me.optHorizontal.Name = "optHorizontal"
        Me.optHorizontal.Size = New System.Drawing.Size(109, 17)
        Me.optHorizontal.TabIndex = 4
        Me.optHorizontal.TabStop = True
        Me.optHorizontal.Text = "Horizontal (Width)"
        Me.optHorizontal.UseVisualStyleBackColor = True
        '
        'optVertical
        '
        Me.optVertical.AutoSize = True
        Me.optVertical.Location = New System.Drawing.Point(52, 84)
        Me.optVertical.Name = "optVertical"
        Me.optVertical.Size = New System.Drawing.Size(100, 17)
        Me.optVertical.TabIndex = 5
        Me.optVertical.Text = "Vertical (Height)"
        Me.optVertical.UseVisualStyleBackColor = True
        '
        'grpMeasurements
        '
        Me.grpMeasurements.Controls.Add(Me.cmdCalculateSpeed)
        Me.grpMeasurements.Controls.Add(Me.chkEnableSpeed)
        Me.grpMeasurements.Controls.Add(Me.lblMeasuringUnit)
        Me.grpMeasurements.Controls.Add(Label19)
        Me.grpMeasurements.Controls.Add(Me.cmdCalculateDistance)
        Me.grpMeasurements.Controls.Add(Me.lblWaitEnterMarker)
        Me.grpMeasurements.Controls.Add(Label13)
        Me.grpMeasurements.Controls.Add(Me.lblLinkDistance)
        Me.grpMeasurements.Controls.Add(Me.chkLink)
        Me.grpMeasurements.Controls.Add(Me.chkMeasureBetweenlines)
        Me.grpMeasurements.Controls.Add(Me.optHorizontal)
        Me.grpMeasurements.Controls.Add(Me.optVertical)
        Me.grpMeasurements.Controls.Add(Me.inpDistance)
        Me.grpMeasurements.Controls.Add(Label1)
        Me.grpMeasurements.Location = New System.Drawing.Point(495, 5)
        Me.grpMeasurements.Name = "grpMeasurements"
        Me.grpMeasurements.Size = New System.Drawing.Size(240, 270)
        Me.grpMeasurements.TabIndex = 6
        Me.grpMeasurements.TabStop = False
        Me.grpMeasurements.Text = "Marker Measurement"
        '
        'cmdCalculateSpeed
        '
        Me.cmdCalculateSpeed.Image = Global.PGE.My.Resources.Resources.calculator
        Me.cmdCalculateSpeed.Location = New System.Drawing.Point(58, 224)
        Me.cmdCalculateSpeed.Name = "cmdCalculateSpeed"
        Me.cmdCalculateSpeed.Size = New System.Drawing.Size(40, 40)
        Me.cmdCalculateSpeed.TabIndex = 34
        Me.cmdCalculateSpeed.UseVisualStyleBackColor = True
        '
        'chkEnableSpeed
        '
        Me.chkEnableSpeed.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkEnableSpeed.Image = Global.PGE.My.Resources.Resources.speed1
        Me.chkEnableSpeed.Location = New System.Drawing.Point(104, 224)
        Me.chkEnableSpeed.Name = "chkEnableSpeed"
        Me.chkEnableSpeed.Size = New System.Drawing.Size(40, 40)
        Me.chkEnableSpeed.TabIndex = 33
        Me.chkEnableSpeed.UseVisualStyleBackColor = True
        '
        'lblMeasuringUnit
        '
        Me.lblMeasuringUnit.AutoSize = True
        Me.lblMeasuringUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeasuringUnit.Location = New System.Drawing.Point(102, 172)
        Me.lblMeasuringUnit.Name = "lblMeasuringUnit"
        Me.lblMeasuringUnit.Size = New System.Drawing.Size(26, 24)
        Me.lblMeasuringUnit.TabIndex = 31
        Me.lblMeasuringUnit.TabStop = True
        Me.lblMeasuringUnit.Text = "m"
        '
        'cmdCalculateDistance
        '
        Me.cmdCalculateDistance.Image = Global.PGE.My.Resources.Resources.distance
        Me.cmdCalculateDistance.Location = New System.Drawing.Point(148, 224)
        Me.cmdCalculateDistance.Name = "cmdCalculateDistance"
        Me.cmdCalculateDistance.Size = New System.Drawing.Size(40, 40)
        Me.cmdCalculateDistance.TabIndex = 29
        Me.cmdCalculateDistance.UseVisualStyleBackColor = True
        '
        'lblWaitEnterMarker
        '
        Me.lblWaitEnterMarker.AutoSize = True
        Me.lblWaitEnterMarker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWaitEnterMarker.ForeColor = System.Drawing.Color.Red
        Me.lblWaitEnterMarker.Location = New System.Drawing.Point(16, 201)
        Me.lblWaitEnterMarker.Name = "lblWaitEnterMarker"
        Me.lblWaitEnterMarker.Size = New System.Drawing.Size(188, 13)
        Me.lblWaitEnterMarker.TabIndex = 28
        Me.lblWaitEnterMarker.Text = "Press ENTER or wait 3 seconds"
        '
        'lblLinkDistance
        '
        Me.lblLinkDistance.AutoSize = True
        Me.lblLinkDistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLinkDistance.Location = New System.Drawing.Point(208, 144)
        Me.lblLinkDistance.Name = "lblLinkDistance"
        Me.lblLinkDistance.Size = New System.Drawing.Size(26, 24)
        Me.lblLinkDistance.TabIndex = 23
        Me.lblLinkDistance.TabStop = True
        Me.lblLinkDistance.Text = "m"
        '
        'chkLink
        '
        Me.chkLink.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkLink.Image = Global.PGE.My.Resources.Resources.chain
        Me.chkLink.Location = New System.Drawing.Point(194, 224)
        Me.chkLink.Name = "chkLink"
        Me.chkLink.Size = New System.Drawing.Size(40, 40)
        Me.chkLink.TabIndex = 22
        Me.mToolTip.SetToolTip(Me.chkLink, "Synchronize the distances of the marker measurement and the reference object")
        Me.chkLink.UseVisualStyleBackColor = True
        '
        'chkMeasureBetweenlines
        '
        Me.chkMeasureBetweenlines.AutoSize = True
        Me.chkMeasureBetweenlines.Location = New System.Drawing.Point(20, 31)
        Me.chkMeasureBetweenlines.Name = "chkMeasureBetweenlines"
        Me.chkMeasureBetweenlines.Size = New System.Drawing.Size(135, 17)
        Me.chkMeasureBetweenlines.TabIndex = 6
        Me.chkMeasureBetweenlines.Text = "Measure between lines"
        Me.chkMeasureBetweenlines.UseVisualStyleBackColor = True
        '
        'cbReferences
        '
        Me.cbReferences.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbReferences.FormattingEnabled = True
        Me.cbReferences.Location = New System.Drawing.Point(15, 73)
        Me.cbReferences.Name = "cbReferences"
        Me.cbReferences.Size = New System.Drawing.Size(174, 21)
        Me.cbReferences.TabIndex = 11
        '
        'inpReferenceHeight
        '
        Me.inpReferenceHeight.Location = New System.Drawing.Point(145, 122)
        Me.inpReferenceHeight.Name = "inpReferenceHeight"
        Me.inpReferenceHeight.Size = New System.Drawing.Size(44, 20)
        Me.inpReferenceHeight.TabIndex = 9
        Me.inpReferenceHeight.Text = "100"
        Me.mToolTip.SetToolTip(Me.inpReferenceHeight, "Object height")
        '
        'inpReferenceWidth
        '
        Me.inpReferenceWidth.Location = New System.Drawing.Point(82, 122)
        Me.inpReferenceWidth.Name = "inpReferenceWidth"
        Me.inpReferenceWidth.Size = New System.Drawing.Size(44, 20)
        Me.inpReferenceWidth.TabIndex = 8
        Me.inpReferenceWidth.Text = "100"
        Me.mToolTip.SetToolTip(Me.inpReferenceWidth, "Object width")
        '
        'chkDrawReferenceObject
        '
        Me.chkDrawReferenceObject.AutoSize = True
        Me.chkDrawReferenceObject.Location = New System.Drawing.Point(15, 31)
        Me.chkDrawReferenceObject.Name = "chkDrawReferenceObject"
        Me.chkDrawReferenceObject.Size = New System.Drawing.Size(140, 17)
        Me.chkDrawReferenceObject.TabIndex = 7
        Me.chkDrawReferenceObject.Text = "Show Reference Object"
        Me.chkDrawReferenceObject.UseVisualStyleBackColor = True
        '
        'layoutMain
        '
        Me.layoutMain.ColumnCount = 1
        Me.layoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.layoutMain.Controls.Add(Me.layoutPanelBottom, 0, 1)
        Me.layoutMain.Controls.Add(Me.TableLayoutPanel1, 0, 0)
        Me.layoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutMain.Location = New System.Drawing.Point(0, 24)
        Me.layoutMain.Name = "layoutMain"
        Me.layoutMain.RowCount = 2
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 300.0!))
        Me.layoutMain.Size = New System.Drawing.Size(1019, 768)
        Me.layoutMain.TabIndex = 7
        '
        'layoutPanelBottom
        '
        Me.layoutPanelBottom.Controls.Add(Me.grpReferenceObjects)
        Me.layoutPanelBottom.Controls.Add(Me.grpFOV)
        Me.layoutPanelBottom.Controls.Add(Me.grpMeasurements)
        Me.layoutPanelBottom.Controls.Add(Me.grpCameraData)
        Me.layoutPanelBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutPanelBottom.Location = New System.Drawing.Point(3, 471)
        Me.layoutPanelBottom.Name = "layoutPanelBottom"
        Me.layoutPanelBottom.Size = New System.Drawing.Size(1013, 294)
        Me.layoutPanelBottom.TabIndex = 0
        '
        'grpReferenceObjects
        '
        Me.grpReferenceObjects.BackColor = System.Drawing.SystemColors.Control
        Me.grpReferenceObjects.Controls.Add(Me.cmdSimulation)
        Me.grpReferenceObjects.Controls.Add(Me.lblWaitEnter)
        Me.grpReferenceObjects.Controls.Add(Me.cmdCenter)
        Me.grpReferenceObjects.Controls.Add(Me.lblLinkDistanceReference)
        Me.grpReferenceObjects.Controls.Add(Me.lblLinkObjectSize)
        Me.grpReferenceObjects.Controls.Add(Me.Label24)
        Me.grpReferenceObjects.Controls.Add(Me.Label23)
        Me.grpReferenceObjects.Controls.Add(Me.Label22)
        Me.grpReferenceObjects.Controls.Add(Me.inpReferenceDistance)
        Me.grpReferenceObjects.Controls.Add(Me.chkDrawReferenceObject)
        Me.grpReferenceObjects.Controls.Add(Me.cbReferences)
        Me.grpReferenceObjects.Controls.Add(Me.inpReferenceWidth)
        Me.grpReferenceObjects.Controls.Add(Me.inpReferenceHeight)
        Me.grpReferenceObjects.Location = New System.Drawing.Point(741, 5)
        Me.grpReferenceObjects.Name = "grpReferenceObjects"
        Me.grpReferenceObjects.Size = New System.Drawing.Size(240, 270)
        Me.grpReferenceObjects.TabIndex = 7
        Me.grpReferenceObjects.TabStop = False
        Me.grpReferenceObjects.Text = "Reference Object"
        '
        'cmdSimulation
        '
        Me.cmdSimulation.Image = Global.PGE.My.Resources.Resources.simulation
        Me.cmdSimulation.Location = New System.Drawing.Point(149, 224)
        Me.cmdSimulation.Name = "cmdSimulation"
        Me.cmdSimulation.Size = New System.Drawing.Size(40, 40)
        Me.cmdSimulation.TabIndex = 28
        Me.cmdSimulation.UseVisualStyleBackColor = True
        '
        'lblWaitEnter
        '
        Me.lblWaitEnter.AutoSize = True
        Me.lblWaitEnter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWaitEnter.ForeColor = System.Drawing.Color.Red
        Me.lblWaitEnter.Location = New System.Drawing.Point(13, 208)
        Me.lblWaitEnter.Name = "lblWaitEnter"
        Me.lblWaitEnter.Size = New System.Drawing.Size(188, 13)
        Me.lblWaitEnter.TabIndex = 27
        Me.lblWaitEnter.Text = "Press ENTER or wait 3 seconds"
        '
        'cmdCenter
        '
        Me.cmdCenter.Image = Global.PGE.My.Resources.Resources.center
        Me.cmdCenter.Location = New System.Drawing.Point(194, 224)
        Me.cmdCenter.Name = "cmdCenter"
        Me.cmdCenter.Size = New System.Drawing.Size(40, 40)
        Me.cmdCenter.TabIndex = 26
        Me.cmdCenter.UseVisualStyleBackColor = True
        '
        'lblLinkDistanceReference
        '
        Me.lblLinkDistanceReference.AutoSize = True
        Me.lblLinkDistanceReference.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLinkDistanceReference.Location = New System.Drawing.Point(195, 145)
        Me.lblLinkDistanceReference.Name = "lblLinkDistanceReference"
        Me.lblLinkDistanceReference.Size = New System.Drawing.Size(26, 24)
        Me.lblLinkDistanceReference.TabIndex = 25
        Me.lblLinkDistanceReference.TabStop = True
        Me.lblLinkDistanceReference.Text = "m"
        '
        'lblLinkObjectSize
        '
        Me.lblLinkObjectSize.AutoSize = True
        Me.lblLinkObjectSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLinkObjectSize.Location = New System.Drawing.Point(195, 118)
        Me.lblLinkObjectSize.Name = "lblLinkObjectSize"
        Me.lblLinkObjectSize.Size = New System.Drawing.Size(26, 24)
        Me.lblLinkObjectSize.TabIndex = 24
        Me.lblLinkObjectSize.TabStop = True
        Me.lblLinkObjectSize.Text = "m"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(132, 126)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(12, 13)
        Me.Label24.TabIndex = 17
        Me.Label24.Text = "x"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(12, 126)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(62, 13)
        Me.Label23.TabIndex = 16
        Me.Label23.Text = "Object size:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(13, 152)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(52, 13)
        Me.Label22.TabIndex = 15
        Me.Label22.Text = "Distance:"
        '
        'inpReferenceDistance
        '
        Me.inpReferenceDistance.ContextMenuStrip = Me.conDistanceHorizon
        Me.inpReferenceDistance.Location = New System.Drawing.Point(82, 149)
        Me.inpReferenceDistance.Name = "inpReferenceDistance"
        Me.inpReferenceDistance.Size = New System.Drawing.Size(107, 20)
        Me.inpReferenceDistance.TabIndex = 14
        Me.inpReferenceDistance.Text = "300"
        Me.mToolTip.SetToolTip(Me.inpReferenceDistance, "distance to object")
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.layoutPanelTop, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.infoPanel, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1013, 462)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'layoutPanelTop
        '
        Me.layoutPanelTop.Controls.Add(Me.vZoom)
        Me.layoutPanelTop.Controls.Add(Me.picHidePlane)
        Me.layoutPanelTop.Controls.Add(Me.imgReference)
        Me.layoutPanelTop.Controls.Add(Me.imgPreview)
        Me.layoutPanelTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutPanelTop.Location = New System.Drawing.Point(3, 78)
        Me.layoutPanelTop.Name = "layoutPanelTop"
        Me.layoutPanelTop.Size = New System.Drawing.Size(1007, 381)
        Me.layoutPanelTop.TabIndex = 1
        '
        'vZoom
        '
        Me.vZoom.Location = New System.Drawing.Point(572, 3)
        Me.vZoom.Maximum = 5000
        Me.vZoom.Name = "vZoom"
        Me.vZoom.Size = New System.Drawing.Size(23, 355)
        Me.vZoom.TabIndex = 3
        '
        'picHidePlane
        '
        Me.picHidePlane.Location = New System.Drawing.Point(572, 3)
        Me.picHidePlane.Name = "picHidePlane"
        Me.picHidePlane.Size = New System.Drawing.Size(377, 355)
        Me.picHidePlane.TabIndex = 2
        Me.picHidePlane.TabStop = False
        '
        'imgReference
        '
        Me.imgReference.BackColor = System.Drawing.Color.Red
        Me.imgReference.Location = New System.Drawing.Point(0, 0)
        Me.imgReference.Name = "imgReference"
        Me.imgReference.Size = New System.Drawing.Size(100, 100)
        Me.imgReference.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgReference.TabIndex = 1
        Me.imgReference.TabStop = False
        '
        'infoPanel
        '
        Me.infoPanel.BackColor = System.Drawing.Color.Silver
        Me.infoPanel.Controls.Add(Me.lblSun)
        Me.infoPanel.Controls.Add(Me.lblSpeedCalculations)
        Me.infoPanel.Controls.Add(Me.lblWarning)
        Me.infoPanel.Controls.Add(Me.lblHorizonInfo)
        Me.infoPanel.Controls.Add(Me.lblMarkerDistance)
        Me.infoPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.infoPanel.Location = New System.Drawing.Point(3, 3)
        Me.infoPanel.Name = "infoPanel"
        Me.infoPanel.Size = New System.Drawing.Size(1007, 69)
        Me.infoPanel.TabIndex = 2
        '
        'lblSun
        '
        Me.lblSun.AutoSize = True
        Me.lblSun.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSun.Location = New System.Drawing.Point(542, 0)
        Me.lblSun.Name = "lblSun"
        Me.lblSun.Size = New System.Drawing.Size(32, 15)
        Me.lblSun.TabIndex = 4
        Me.lblSun.Text = "Sun:"
        '
        'lblSpeedCalculations
        '
        Me.lblSpeedCalculations.AutoSize = True
        Me.lblSpeedCalculations.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpeedCalculations.Location = New System.Drawing.Point(17, 32)
        Me.lblSpeedCalculations.Name = "lblSpeedCalculations"
        Me.lblSpeedCalculations.Size = New System.Drawing.Size(372, 15)
        Me.lblSpeedCalculations.TabIndex = 3
        Me.lblSpeedCalculations.Text = "Speed calculations:  A → B: 10 seconds     camera → distance: 20 s"
        '
        'lblWarning
        '
        Me.lblWarning.AutoSize = True
        Me.lblWarning.BackColor = System.Drawing.Color.Gray
        Me.lblWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Location = New System.Drawing.Point(17, 0)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(57, 16)
        Me.lblWarning.TabIndex = 2
        Me.lblWarning.Text = "Warning"
        '
        'lblHorizonInfo
        '
        Me.lblHorizonInfo.AutoSize = True
        Me.lblHorizonInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHorizonInfo.Location = New System.Drawing.Point(17, 16)
        Me.lblHorizonInfo.Name = "lblHorizonInfo"
        Me.lblHorizonInfo.Size = New System.Drawing.Size(89, 15)
        Me.lblHorizonInfo.TabIndex = 1
        Me.lblHorizonInfo.Text = "Above Horizon:"
        '
        'lblMarkerDistance
        '
        Me.lblMarkerDistance.AutoSize = True
        Me.lblMarkerDistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMarkerDistance.Location = New System.Drawing.Point(17, 0)
        Me.lblMarkerDistance.Name = "lblMarkerDistance"
        Me.lblMarkerDistance.Size = New System.Drawing.Size(71, 15)
        Me.lblMarkerDistance.TabIndex = 0
        Me.lblMarkerDistance.Text = "Marker A-B:"
        '
        'bgLoader
        '
        '
        'conReferenceOptions
        '
        Me.conReferenceOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IncreaseDistanceToolStripMenuItem, Me.DecreaseDistanceToolStripMenuItem, Me.ToolStripSeparator4, Me.mnurunanimation, Me.mnuShadowSeparator, Me.mnuShowShadow})
        Me.conReferenceOptions.Name = "conReferenceOptions"
        Me.conReferenceOptions.Size = New System.Drawing.Size(175, 104)
        '
        'IncreaseDistanceToolStripMenuItem
        '
        Me.IncreaseDistanceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.IncreaseDistanceToolStripMenuItem.Name = "IncreaseDistanceToolStripMenuItem"
        Me.IncreaseDistanceToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.IncreaseDistanceToolStripMenuItem.Text = "&Increase Distance"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(100, 22)
        Me.ToolStripMenuItem1.Text = "50 m"
        '
        'DecreaseDistanceToolStripMenuItem
        '
        Me.DecreaseDistanceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MToolStripMenuItem4})
        Me.DecreaseDistanceToolStripMenuItem.Name = "DecreaseDistanceToolStripMenuItem"
        Me.DecreaseDistanceToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.DecreaseDistanceToolStripMenuItem.Text = "&Decrease Distance"
        '
        'MToolStripMenuItem4
        '
        Me.MToolStripMenuItem4.Name = "MToolStripMenuItem4"
        Me.MToolStripMenuItem4.Size = New System.Drawing.Size(100, 22)
        Me.MToolStripMenuItem4.Text = "50 m"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(171, 6)
        '
        'mnurunanimation
        '
        Me.mnurunanimation.Name = "mnurunanimation"
        Me.mnurunanimation.Size = New System.Drawing.Size(174, 22)
        Me.mnurunanimation.Text = "Run Simulation"
        '
        'mnuShadowSeparator
        '
        Me.mnuShadowSeparator.Name = "mnuShadowSeparator"
        Me.mnuShadowSeparator.Size = New System.Drawing.Size(171, 6)
        '
        'mnuShowShadow
        '
        Me.mnuShowShadow.Name = "mnuShowShadow"
        Me.mnuShowShadow.Size = New System.Drawing.Size(174, 22)
        Me.mnuShowShadow.Text = "Shadow by the sun"
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.mnuTools})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(1019, 24)
        Me.mnuMain.TabIndex = 8
        Me.mnuMain.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLoadPhoto, Me.mnuLoadPhotoFromClipboard, Me.ToolStripSeparator1, Me.mnuExit})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'mnuLoadPhoto
        '
        Me.mnuLoadPhoto.Name = "mnuLoadPhoto"
        Me.mnuLoadPhoto.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnuLoadPhoto.Size = New System.Drawing.Size(263, 22)
        Me.mnuLoadPhoto.Text = "&Load Photo"
        '
        'mnuLoadPhotoFromClipboard
        '
        Me.mnuLoadPhotoFromClipboard.Name = "mnuLoadPhotoFromClipboard"
        Me.mnuLoadPhotoFromClipboard.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.mnuLoadPhotoFromClipboard.Size = New System.Drawing.Size(263, 22)
        Me.mnuLoadPhotoFromClipboard.Text = "Load Image From &Clipboard"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(260, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(263, 22)
        Me.mnuExit.Text = "&Exit"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFitScreen, Me.ToolStripSeparator2, Me.mnuShowHorizon, Me.ToolStripSeparator5, Me.mnuSimulation, Me.mnuSun})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(46, 20)
        Me.mnuTools.Text = "&Tools"
        '
        'mnuFitScreen
        '
        Me.mnuFitScreen.Name = "mnuFitScreen"
        Me.mnuFitScreen.Size = New System.Drawing.Size(214, 22)
        Me.mnuFitScreen.Text = "&Enlarge image to fit screen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(211, 6)
        '
        'mnuShowHorizon
        '
        Me.mnuShowHorizon.Name = "mnuShowHorizon"
        Me.mnuShowHorizon.Size = New System.Drawing.Size(214, 22)
        Me.mnuShowHorizon.Text = "Show Horizon"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(211, 6)
        '
        'mnuSimulation
        '
        Me.mnuSimulation.Name = "mnuSimulation"
        Me.mnuSimulation.Size = New System.Drawing.Size(214, 22)
        Me.mnuSimulation.Text = "&Simulation"
        '
        'mnuSun
        '
        Me.mnuSun.Name = "mnuSun"
        Me.mnuSun.Size = New System.Drawing.Size(214, 22)
        Me.mnuSun.Text = "&Sun Calculator"
        '
        'dlgOpenFile
        '
        Me.dlgOpenFile.FileName = "OpenFileDialog1"
        '
        'EP
        '
        Me.EP.ContainerControl = Me
        '
        'conDistanceOptions
        '
        Me.conDistanceOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MetermToolStripMenuItem, Me.ToolStripMenuItem2, Me.ToolStripMenuItem4, Me.ToolStripSeparator3, Me.FootftToolStripMenuItem, Me.MilesmiToolStripMenuItem, Me.YardyToolStripMenuItem})
        Me.conDistanceOptions.Name = "ContextMenuStrip1"
        Me.conDistanceOptions.Size = New System.Drawing.Size(162, 142)
        '
        'MetermToolStripMenuItem
        '
        Me.MetermToolStripMenuItem.Checked = True
        Me.MetermToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MetermToolStripMenuItem.Name = "MetermToolStripMenuItem"
        Me.MetermToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.MetermToolStripMenuItem.Text = "&Meter (m)"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(161, 22)
        Me.ToolStripMenuItem2.Text = "Kilometer (km)"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(161, 22)
        Me.ToolStripMenuItem4.Text = "Centimeter (cm)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(158, 6)
        '
        'FootftToolStripMenuItem
        '
        Me.FootftToolStripMenuItem.Name = "FootftToolStripMenuItem"
        Me.FootftToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.FootftToolStripMenuItem.Text = "&Foot (ft)"
        '
        'MilesmiToolStripMenuItem
        '
        Me.MilesmiToolStripMenuItem.Name = "MilesmiToolStripMenuItem"
        Me.MilesmiToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.MilesmiToolStripMenuItem.Text = "Miles (mi)"
        '
        'YardyToolStripMenuItem
        '
        Me.YardyToolStripMenuItem.Name = "YardyToolStripMenuItem"
        Me.YardyToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.YardyToolStripMenuItem.Text = "&Yard (yd)"
        '
        'tmrRunAnimation
        '
        Me.tmrRunAnimation.Interval = 1000
        '
        'conDbOptions
        '
        Me.conDbOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSensorDatabase, Me.mnuReadSensorDatabase, Me.ToolStripSeparator6, Me.mnuSettings})
        Me.conDbOptions.Name = "conDbOptions"
        Me.conDbOptions.Size = New System.Drawing.Size(234, 76)
        '
        'mnuSensorDatabase
        '
        Me.mnuSensorDatabase.Name = "mnuSensorDatabase"
        Me.mnuSensorDatabase.Size = New System.Drawing.Size(233, 22)
        Me.mnuSensorDatabase.Text = "&Open Sensor Database"
        '
        'mnuReadSensorDatabase
        '
        Me.mnuReadSensorDatabase.Name = "mnuReadSensorDatabase"
        Me.mnuReadSensorDatabase.Size = New System.Drawing.Size(233, 22)
        Me.mnuReadSensorDatabase.Text = "&Refresh From Sensor Database"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(230, 6)
        '
        'mnuSettings
        '
        Me.mnuSettings.Name = "mnuSettings"
        Me.mnuSettings.Size = New System.Drawing.Size(233, 22)
        Me.mnuSettings.Text = "&Settings"
        '
        'tmrUpdateFigure
        '
        '
        'conLineOptions
        '
        Me.conLineOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.AbsolutePositionToolStripMenuItem, Me.ToolStripMenuItem3, Me.ToolStripSeparator8, Me.mnuToggle})
        Me.conLineOptions.Name = "conLineOptions"
        Me.conLineOptions.Size = New System.Drawing.Size(211, 82)
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(207, 6)
        '
        'AbsolutePositionToolStripMenuItem
        '
        Me.AbsolutePositionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSetAbsolutePercentage})
        Me.AbsolutePositionToolStripMenuItem.Name = "AbsolutePositionToolStripMenuItem"
        Me.AbsolutePositionToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.AbsolutePositionToolStripMenuItem.Text = "&Absolute Position"
        '
        'mnuSetAbsolutePercentage
        '
        Me.mnuSetAbsolutePercentage.Name = "mnuSetAbsolutePercentage"
        Me.mnuSetAbsolutePercentage.Size = New System.Drawing.Size(217, 22)
        Me.mnuSetAbsolutePercentage.Text = "&Set to Percentage of screen"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMoveLinePercentage, Me.mnuMoveLineDegrees, Me.mnuMoveLineDistance})
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(210, 22)
        Me.ToolStripMenuItem3.Text = "Relative Position"
        '
        'mnuMoveLinePercentage
        '
        Me.mnuMoveLinePercentage.Name = "mnuMoveLinePercentage"
        Me.mnuMoveLinePercentage.Size = New System.Drawing.Size(218, 22)
        Me.mnuMoveLinePercentage.Text = "Percentage from other Line"
        '
        'mnuMoveLineDegrees
        '
        Me.mnuMoveLineDegrees.Name = "mnuMoveLineDegrees"
        Me.mnuMoveLineDegrees.Size = New System.Drawing.Size(218, 22)
        Me.mnuMoveLineDegrees.Text = "Degrees from other Line"
        '
        'mnuMoveLineDistance
        '
        Me.mnuMoveLineDistance.Name = "mnuMoveLineDistance"
        Me.mnuMoveLineDistance.Size = New System.Drawing.Size(218, 22)
        Me.mnuMoveLineDistance.Text = "Distance from other Line"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(207, 6)
        '
        'mnuToggle
        '
        Me.mnuToggle.Name = "mnuToggle"
        Me.mnuToggle.Size = New System.Drawing.Size(210, 22)
        Me.mnuToggle.Text = "&Toggle Horizontal/Vertical"
        '
        'frmPhysicalmeasuring
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1019, 792)
        Me.Controls.Add(Me.layoutMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(1020, 500)
        Me.Name = "frmPhysicalmeasuring"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Perform measurements on photo"
        CType(Me.imgPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFOV.ResumeLayout(False)
        Me.grpFOV.PerformLayout()
        Me.conSetDefault.ResumeLayout(False)
        Me.conDistanceHorizon.ResumeLayout(False)
        Me.grpCameraData.ResumeLayout(False)
        Me.grpCameraData.PerformLayout()
        Me.grpMeasurements.ResumeLayout(False)
        Me.grpMeasurements.PerformLayout()
        Me.layoutMain.ResumeLayout(False)
        Me.layoutPanelBottom.ResumeLayout(False)
        Me.grpReferenceObjects.ResumeLayout(False)
        Me.grpReferenceObjects.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.layoutPanelTop.ResumeLayout(False)
        CType(Me.picHidePlane, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgReference, System.ComponentModel.ISupportInitialize).EndInit()
        Me.infoPanel.ResumeLayout(False)
        Me.infoPanel.PerformLayout()
        Me.conReferenceOptions.ResumeLayout(False)
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.conDistanceOptions.ResumeLayout(False)
        Me.conDbOptions.ResumeLayout(False)
        Me.conLineOptions.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
