Partial Class frmTrackDatabase
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTrackDatabase))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabSearch = New System.Windows.Forms.TabPage()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.rbSelectAny = New System.Windows.Forms.RadioButton()
        Me.rbSelectEndPoint = New System.Windows.Forms.RadioButton()
        Me.rbSelectStartPoint = New System.Windows.Forms.RadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.rbSelectWholeRoute = New System.Windows.Forms.RadioButton()
        Me.tabTrackType = New System.Windows.Forms.TabPage()
        Me.rbAny = New System.Windows.Forms.RadioButton()
        Me.rbStraightLine = New System.Windows.Forms.RadioButton()
        Me.rbLoop = New System.Windows.Forms.RadioButton()
        Me.lblTrackType = New System.Windows.Forms.Label()
        Me.tabTrackLength = New System.Windows.Forms.TabPage()
        Me.lblDistanceUnit = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.inpMaxLength = New System.Windows.Forms.TextBox()
        Me.inpMinLength = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tabTrackDate = New System.Windows.Forms.TabPage()
        Me.cmdFilters = New System.Windows.Forms.Button()
        Me.cmdSetDate2 = New System.Windows.Forms.Button()
        Me.cmdSetDate1 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.inpMaxDate = New System.Windows.Forms.TextBox()
        Me.inpMinDate = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tabSpeed = New System.Windows.Forms.TabPage()
        Me.rbMaxSpeed = New System.Windows.Forms.RadioButton()
        Me.rbAverageSpeed = New System.Windows.Forms.RadioButton()
        Me.lblSpeed = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.inpTrackMaxSpeed = New System.Windows.Forms.TextBox()
        Me.inpTrackMinSpeed = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tabTrackName = New System.Windows.Forms.TabPage()
        Me.chkNot = New System.Windows.Forms.CheckBox()
        Me.inpTrackName = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tabTrackPoints = New System.Windows.Forms.TabPage()
        Me.chkUseInterpolation = New System.Windows.Forms.CheckBox()
        Me.cmdHelpMe = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.inpTestInterval = New System.Windows.Forms.TextBox()
        Me.cmdReverse = New System.Windows.Forms.Button()
        Me.lnkInsertHomeLocation = New System.Windows.Forms.LinkLabel()
        Me.chkFirstRoutePointIsStart = New System.Windows.Forms.CheckBox()
        Me.lblManual = New System.Windows.Forms.Label()
        Me.cmdDeleteAll = New System.Windows.Forms.Button()
        Me.chkExactOrder = New System.Windows.Forms.CheckBox()
        Me.lstTrackPoints = New System.Windows.Forms.ListView()
        Me.lblToleranceUnit = New System.Windows.Forms.Label()
        Me.inpTolerance = New System.Windows.Forms.TextBox()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.cmdUp = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkUseFilter = New System.Windows.Forms.CheckBox()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lstFilterOptions = New System.Windows.Forms.CheckedListBox()
        Me.lstTracks = New System.Windows.Forms.ListView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkAutoFollowSelection = New System.Windows.Forms.CheckBox()
        Me.chkSynMainScreen = New System.Windows.Forms.CheckBox()
        Me.bgDatabaseSearcher = New System.ComponentModel.BackgroundWorker()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.conOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuShowTrackOnMap = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoom = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoomCompleteTrack = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoomStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.muZoomEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSearchSimilar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSearchSameDay = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCopyItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDebug = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLocateGpxInBrowser = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenGpxWithDefaultProgram = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDeleteFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOpenPhotos = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.PropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoadFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloseWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearFilters = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStatistics = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShowFilenames = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoConvertUTC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDebugger = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowTrackPoints = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaxAccuracy = New System.Windows.Forms.ToolStripMenuItem()
        Me.dlgOpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.conCoordinateListOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopyCoordinates = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoomTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAddLocationFromPhoto = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog()
        Me.tmrRefreshList = New System.Windows.Forms.Timer(Me.components)
        Me.conDateOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabSearch.SuspendLayout()
        Me.tabTrackType.SuspendLayout()
        Me.tabTrackLength.SuspendLayout()
        Me.tabTrackDate.SuspendLayout()
        Me.tabSpeed.SuspendLayout()
        Me.tabTrackName.SuspendLayout()
        Me.tabTrackPoints.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.conOptions.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.conCoordinateListOptions.SuspendLayout()
        Me.conDateOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lstTracks, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 24)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 280.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(684, 415)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TabControl1)
        Me.Panel1.Controls.Add(Me.chkUseFilter)
        Me.Panel1.Controls.Add(Me.cmdSearch)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lstFilterOptions)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(678, 274)
        Me.Panel1.TabIndex = 1
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabSearch)
        Me.TabControl1.Controls.Add(Me.tabTrackType)
        Me.TabControl1.Controls.Add(Me.tabTrackLength)
        Me.TabControl1.Controls.Add(Me.tabTrackDate)
        Me.TabControl1.Controls.Add(Me.tabSpeed)
        Me.TabControl1.Controls.Add(Me.tabTrackName)
        Me.TabControl1.Controls.Add(Me.tabTrackPoints)
        Me.TabControl1.Location = New System.Drawing.Point(167, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(497, 251)
        Me.TabControl1.TabIndex = 5
        '
        'tabSearch
        '
        Me.tabSearch.Controls.Add(Me.lblWarning)
        Me.tabSearch.Controls.Add(Me.rbSelectAny)
        Me.tabSearch.Controls.Add(Me.rbSelectEndPoint)
        Me.tabSearch.Controls.Add(Me.rbSelectStartPoint)
        Me.tabSearch.Controls.Add(Me.Label8)
        Me.tabSearch.Controls.Add(Me.rbSelectWholeRoute)
        Me.tabSearch.Location = New System.Drawing.Point(4, 22)
        Me.tabSearch.Name = "tabSearch"
        Me.tabSearch.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSearch.Size = New System.Drawing.Size(489, 225)
        Me.tabSearch.TabIndex = 0
        Me.tabSearch.Text = "Search Area"
        Me.tabSearch.UseVisualStyleBackColor = True
        '
        'lblWarning
        '
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Location = New System.Drawing.Point(40, 130)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(411, 42)
        Me.lblWarning.TabIndex = 5
        Me.lblWarning.Text = resources.GetString("lblWarning.Text")
        '
        'rbSelectAny
        '
        Me.rbSelectAny.AutoSize = True
        Me.rbSelectAny.Checked = True
        Me.rbSelectAny.Location = New System.Drawing.Point(6, 101)
        Me.rbSelectAny.Name = "rbSelectAny"
        Me.rbSelectAny.Size = New System.Drawing.Size(200, 17)
        Me.rbSelectAny.TabIndex = 4
        Me.rbSelectAny.TabStop = True
        Me.rbSelectAny.Text = "Display any route (not recommended)"
        Me.rbSelectAny.UseVisualStyleBackColor = True
        '
        'rbSelectEndPoint
        '
        Me.rbSelectEndPoint.AutoSize = True
        Me.rbSelectEndPoint.Location = New System.Drawing.Point(6, 78)
        Me.rbSelectEndPoint.Name = "rbSelectEndPoint"
        Me.rbSelectEndPoint.Size = New System.Drawing.Size(184, 17)
        Me.rbSelectEndPoint.TabIndex = 3
        Me.rbSelectEndPoint.Text = "Displayed map contains end point"
        Me.rbSelectEndPoint.UseVisualStyleBackColor = True
        '
        'rbSelectStartPoint
        '
        Me.rbSelectStartPoint.AutoSize = True
        Me.rbSelectStartPoint.Location = New System.Drawing.Point(6, 55)
        Me.rbSelectStartPoint.Name = "rbSelectStartPoint"
        Me.rbSelectStartPoint.Size = New System.Drawing.Size(186, 17)
        Me.rbSelectStartPoint.TabIndex = 2
        Me.rbSelectStartPoint.Text = "Displayed map contains start point"
        Me.rbSelectStartPoint.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(9, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Filter mode:"
        '
        'rbSelectWholeRoute
        '
        Me.rbSelectWholeRoute.AutoSize = True
        Me.rbSelectWholeRoute.Checked = True
        Me.rbSelectWholeRoute.Location = New System.Drawing.Point(6, 32)
        Me.rbSelectWholeRoute.Name = "rbSelectWholeRoute"
        Me.rbSelectWholeRoute.Size = New System.Drawing.Size(195, 17)
        Me.rbSelectWholeRoute.TabIndex = 0
        Me.rbSelectWholeRoute.TabStop = True
        Me.rbSelectWholeRoute.Text = "Displayed map contains whole route"
        Me.rbSelectWholeRoute.UseVisualStyleBackColor = True
        '
        'tabTrackType
        '
        Me.tabTrackType.Controls.Add(Me.rbAny)
        Me.tabTrackType.Controls.Add(Me.rbStraightLine)
        Me.tabTrackType.Controls.Add(Me.rbLoop)
        Me.tabTrackType.Controls.Add(Me.lblTrackType)
        Me.tabTrackType.Location = New System.Drawing.Point(4, 22)
        Me.tabTrackType.Name = "tabTrackType"
        Me.tabTrackType.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTrackType.Size = New System.Drawing.Size(489, 225)
        Me.tabTrackType.TabIndex = 1
        Me.tabTrackType.Text = "Track Type"
        Me.tabTrackType.UseVisualStyleBackColor = True
        '
        'rbAny
        '
        Me.rbAny.AutoSize = True
        Me.rbAny.Checked = True
        Me.rbAny.Location = New System.Drawing.Point(9, 83)
        Me.rbAny.Name = "rbAny"
        Me.rbAny.Size = New System.Drawing.Size(43, 17)
        Me.rbAny.TabIndex = 3
        Me.rbAny.TabStop = True
        Me.rbAny.Text = "Any"
        Me.rbAny.UseVisualStyleBackColor = True
        '
        'rbStraightLine
        '
        Me.rbStraightLine.AutoSize = True
        Me.rbStraightLine.Location = New System.Drawing.Point(9, 60)
        Me.rbStraightLine.Name = "rbStraightLine"
        Me.rbStraightLine.Size = New System.Drawing.Size(84, 17)
        Me.rbStraightLine.TabIndex = 2
        Me.rbStraightLine.Text = "Straight Line"
        Me.rbStraightLine.UseVisualStyleBackColor = True
        '
        'rbLoop
        '
        Me.rbLoop.AutoSize = True
        Me.rbLoop.Location = New System.Drawing.Point(9, 37)
        Me.rbLoop.Name = "rbLoop"
        Me.rbLoop.Size = New System.Drawing.Size(49, 17)
        Me.rbLoop.TabIndex = 1
        Me.rbLoop.Text = "Loop"
        Me.rbLoop.UseVisualStyleBackColor = True
        '
        'lblTrackType
        '
        Me.lblTrackType.AutoSize = True
        Me.lblTrackType.Location = New System.Drawing.Point(6, 5)
        Me.lblTrackType.Name = "lblTrackType"
        Me.lblTrackType.Size = New System.Drawing.Size(65, 13)
        Me.lblTrackType.TabIndex = 0
        Me.lblTrackType.Text = "Track Type:"
        '
        'tabTrackLength
        '
        Me.tabTrackLength.Controls.Add(Me.lblDistanceUnit)
        Me.tabTrackLength.Controls.Add(Me.Label3)
        Me.tabTrackLength.Controls.Add(Me.inpMaxLength)
        Me.tabTrackLength.Controls.Add(Me.inpMinLength)
        Me.tabTrackLength.Controls.Add(Me.Label2)
        Me.tabTrackLength.Location = New System.Drawing.Point(4, 22)
        Me.tabTrackLength.Name = "tabTrackLength"
        Me.tabTrackLength.Size = New System.Drawing.Size(489, 225)
        Me.tabTrackLength.TabIndex = 2
        Me.tabTrackLength.Text = "Track Length"
        Me.tabTrackLength.UseVisualStyleBackColor = True
        '
        'lblDistanceUnit
        '
        Me.lblDistanceUnit.AutoSize = True
        Me.lblDistanceUnit.Location = New System.Drawing.Point(297, 50)
        Me.lblDistanceUnit.Name = "lblDistanceUnit"
        Me.lblDistanceUnit.Size = New System.Drawing.Size(21, 13)
        Me.lblDistanceUnit.TabIndex = 5
        Me.lblDistanceUnit.Text = "km"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(137, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(25, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "and"
        '
        'inpMaxLength
        '
        Me.inpMaxLength.Location = New System.Drawing.Point(179, 43)
        Me.inpMaxLength.Name = "inpMaxLength"
        Me.inpMaxLength.Size = New System.Drawing.Size(100, 20)
        Me.inpMaxLength.TabIndex = 3
        '
        'inpMinLength
        '
        Me.inpMinLength.Location = New System.Drawing.Point(21, 43)
        Me.inpMinLength.Name = "inpMinLength"
        Me.inpMinLength.Size = New System.Drawing.Size(100, 20)
        Me.inpMinLength.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Track length is between:"
        '
        'tabTrackDate
        '
        Me.tabTrackDate.Controls.Add(Me.cmdFilters)
        Me.tabTrackDate.Controls.Add(Me.cmdSetDate2)
        Me.tabTrackDate.Controls.Add(Me.cmdSetDate1)
        Me.tabTrackDate.Controls.Add(Me.Label6)
        Me.tabTrackDate.Controls.Add(Me.inpMaxDate)
        Me.tabTrackDate.Controls.Add(Me.inpMinDate)
        Me.tabTrackDate.Controls.Add(Me.Label7)
        Me.tabTrackDate.Location = New System.Drawing.Point(4, 22)
        Me.tabTrackDate.Name = "tabTrackDate"
        Me.tabTrackDate.Size = New System.Drawing.Size(489, 225)
        Me.tabTrackDate.TabIndex = 3
        Me.tabTrackDate.Text = "Track Date"
        Me.tabTrackDate.UseVisualStyleBackColor = True
        '
        'cmdFilters
        '
        Me.cmdFilters.Location = New System.Drawing.Point(22, 102)
        Me.cmdFilters.Name = "cmdFilters"
        Me.cmdFilters.Size = New System.Drawing.Size(86, 23)
        Me.cmdFilters.TabIndex = 12
        Me.cmdFilters.Text = "Predefined ..."
        Me.cmdFilters.UseVisualStyleBackColor = True
        '
        'cmdSetDate2
        '
        Me.cmdSetDate2.Location = New System.Drawing.Point(326, 47)
        Me.cmdSetDate2.Name = "cmdSetDate2"
        Me.cmdSetDate2.Size = New System.Drawing.Size(40, 20)
        Me.cmdSetDate2.TabIndex = 11
        Me.cmdSetDate2.Text = "Pick"
        Me.cmdSetDate2.UseVisualStyleBackColor = True
        '
        'cmdSetDate1
        '
        Me.cmdSetDate1.Location = New System.Drawing.Point(126, 46)
        Me.cmdSetDate1.Name = "cmdSetDate1"
        Me.cmdSetDate1.Size = New System.Drawing.Size(40, 20)
        Me.cmdSetDate1.TabIndex = 10
        Me.cmdSetDate1.Text = "Pick"
        Me.cmdSetDate1.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(180, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(25, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "and"
        '
        'inpMaxDate
        '
        Me.inpMaxDate.Location = New System.Drawing.Point(220, 47)
        Me.inpMaxDate.Name = "inpMaxDate"
        Me.inpMaxDate.Size = New System.Drawing.Size(100, 20)
        Me.inpMaxDate.TabIndex = 8
        '
        'inpMinDate
        '
        Me.inpMinDate.Location = New System.Drawing.Point(22, 47)
        Me.inpMinDate.Name = "inpMinDate"
        Me.inpMinDate.Size = New System.Drawing.Size(100, 20)
        Me.inpMinDate.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(19, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(141, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Track UTC date is between:"
        '
        'tabSpeed
        '
        Me.tabSpeed.Controls.Add(Me.rbMaxSpeed)
        Me.tabSpeed.Controls.Add(Me.rbAverageSpeed)
        Me.tabSpeed.Controls.Add(Me.lblSpeed)
        Me.tabSpeed.Controls.Add(Me.Label4)
        Me.tabSpeed.Controls.Add(Me.inpTrackMaxSpeed)
        Me.tabSpeed.Controls.Add(Me.inpTrackMinSpeed)
        Me.tabSpeed.Controls.Add(Me.Label9)
        Me.tabSpeed.Location = New System.Drawing.Point(4, 22)
        Me.tabSpeed.Name = "tabSpeed"
        Me.tabSpeed.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSpeed.Size = New System.Drawing.Size(489, 225)
        Me.tabSpeed.TabIndex = 5
        Me.tabSpeed.Text = "Track Speed"
        Me.tabSpeed.UseVisualStyleBackColor = True
        '
        'rbMaxSpeed
        '
        Me.rbMaxSpeed.AutoSize = True
        Me.rbMaxSpeed.Location = New System.Drawing.Point(134, 84)
        Me.rbMaxSpeed.Name = "rbMaxSpeed"
        Me.rbMaxSpeed.Size = New System.Drawing.Size(79, 17)
        Me.rbMaxSpeed.TabIndex = 16
        Me.rbMaxSpeed.Text = "Max Speed"
        Me.rbMaxSpeed.UseVisualStyleBackColor = True
        '
        'rbAverageSpeed
        '
        Me.rbAverageSpeed.AutoSize = True
        Me.rbAverageSpeed.Checked = True
        Me.rbAverageSpeed.Location = New System.Drawing.Point(9, 84)
        Me.rbAverageSpeed.Name = "rbAverageSpeed"
        Me.rbAverageSpeed.Size = New System.Drawing.Size(99, 17)
        Me.rbAverageSpeed.TabIndex = 15
        Me.rbAverageSpeed.TabStop = True
        Me.rbAverageSpeed.Text = "Average Speed"
        Me.rbAverageSpeed.UseVisualStyleBackColor = True
        '
        'lblSpeed
        '
        Me.lblSpeed.AutoSize = True
        Me.lblSpeed.Location = New System.Drawing.Point(275, 37)
        Me.lblSpeed.Name = "lblSpeed"
        Me.lblSpeed.Size = New System.Drawing.Size(32, 13)
        Me.lblSpeed.TabIndex = 14
        Me.lblSpeed.Text = "km/h"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(115, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(25, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "and"
        '
        'inpTrackMaxSpeed
        '
        Me.inpTrackMaxSpeed.Location = New System.Drawing.Point(155, 34)
        Me.inpTrackMaxSpeed.Name = "inpTrackMaxSpeed"
        Me.inpTrackMaxSpeed.Size = New System.Drawing.Size(100, 20)
        Me.inpTrackMaxSpeed.TabIndex = 12
        '
        'inpTrackMinSpeed
        '
        Me.inpTrackMinSpeed.Location = New System.Drawing.Point(9, 34)
        Me.inpTrackMinSpeed.Name = "inpTrackMinSpeed"
        Me.inpTrackMinSpeed.Size = New System.Drawing.Size(100, 20)
        Me.inpTrackMinSpeed.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(124, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Track speed is between:"
        '
        'tabTrackName
        '
        Me.tabTrackName.Controls.Add(Me.chkNot)
        Me.tabTrackName.Controls.Add(Me.inpTrackName)
        Me.tabTrackName.Controls.Add(Me.Label5)
        Me.tabTrackName.Location = New System.Drawing.Point(4, 22)
        Me.tabTrackName.Name = "tabTrackName"
        Me.tabTrackName.Size = New System.Drawing.Size(489, 225)
        Me.tabTrackName.TabIndex = 4
        Me.tabTrackName.Text = "Track Name"
        Me.tabTrackName.UseVisualStyleBackColor = True
        '
        'chkNot
        '
        Me.chkNot.AutoSize = True
        Me.chkNot.Location = New System.Drawing.Point(16, 74)
        Me.chkNot.Name = "chkNot"
        Me.chkNot.Size = New System.Drawing.Size(49, 17)
        Me.chkNot.TabIndex = 9
        Me.chkNot.Text = "NOT"
        Me.chkNot.UseVisualStyleBackColor = True
        '
        'inpTrackName
        '
        Me.inpTrackName.Location = New System.Drawing.Point(16, 31)
        Me.inpTrackName.Name = "inpTrackName"
        Me.inpTrackName.Size = New System.Drawing.Size(277, 20)
        Me.inpTrackName.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Track name contains:"
        '
        'tabTrackPoints
        '
        Me.tabTrackPoints.Controls.Add(Me.chkUseInterpolation)
        Me.tabTrackPoints.Controls.Add(Me.cmdHelpMe)
        Me.tabTrackPoints.Controls.Add(Me.Label11)
        Me.tabTrackPoints.Controls.Add(Me.inpTestInterval)
        Me.tabTrackPoints.Controls.Add(Me.cmdReverse)
        Me.tabTrackPoints.Controls.Add(Me.lnkInsertHomeLocation)
        Me.tabTrackPoints.Controls.Add(Me.chkFirstRoutePointIsStart)
        Me.tabTrackPoints.Controls.Add(Me.lblManual)
        Me.tabTrackPoints.Controls.Add(Me.cmdDeleteAll)
        Me.tabTrackPoints.Controls.Add(Me.chkExactOrder)
        Me.tabTrackPoints.Controls.Add(Me.lstTrackPoints)
        Me.tabTrackPoints.Controls.Add(Me.lblToleranceUnit)
        Me.tabTrackPoints.Controls.Add(Me.inpTolerance)
        Me.tabTrackPoints.Controls.Add(Me.cmdDelete)
        Me.tabTrackPoints.Controls.Add(Me.cmdDown)
        Me.tabTrackPoints.Controls.Add(Me.cmdUp)
        Me.tabTrackPoints.Controls.Add(Me.Label10)
        Me.tabTrackPoints.Location = New System.Drawing.Point(4, 22)
        Me.tabTrackPoints.Name = "tabTrackPoints"
        Me.tabTrackPoints.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTrackPoints.Size = New System.Drawing.Size(489, 225)
        Me.tabTrackPoints.TabIndex = 6
        Me.tabTrackPoints.Text = "Track Points"
        Me.tabTrackPoints.UseVisualStyleBackColor = True
        '
        'chkUseInterpolation
        '
        Me.chkUseInterpolation.AutoSize = True
        Me.chkUseInterpolation.Location = New System.Drawing.Point(15, 205)
        Me.chkUseInterpolation.Name = "chkUseInterpolation"
        Me.chkUseInterpolation.Size = New System.Drawing.Size(158, 17)
        Me.chkUseInterpolation.TabIndex = 19
        Me.chkUseInterpolation.Text = "Use track point interpolation"
        Me.chkUseInterpolation.UseVisualStyleBackColor = True
        '
        'cmdHelpMe
        '
        Me.cmdHelpMe.Location = New System.Drawing.Point(444, 146)
        Me.cmdHelpMe.Name = "cmdHelpMe"
        Me.cmdHelpMe.Size = New System.Drawing.Size(24, 20)
        Me.cmdHelpMe.TabIndex = 18
        Me.cmdHelpMe.Text = "?"
        Me.cmdHelpMe.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(335, 130)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(127, 13)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "Check interval (seconds):"
        '
        'inpTestInterval
        '
        Me.inpTestInterval.Location = New System.Drawing.Point(338, 146)
        Me.inpTestInterval.Name = "inpTestInterval"
        Me.inpTestInterval.Size = New System.Drawing.Size(100, 20)
        Me.inpTestInterval.TabIndex = 15
        Me.inpTestInterval.Text = "10"
        Me.ToolTip1.SetToolTip(Me.inpTestInterval, resources.GetString("inpTestInterval.ToolTip"))
        '
        'cmdReverse
        '
        Me.cmdReverse.Location = New System.Drawing.Point(253, 143)
        Me.cmdReverse.Name = "cmdReverse"
        Me.cmdReverse.Size = New System.Drawing.Size(75, 23)
        Me.cmdReverse.TabIndex = 14
        Me.cmdReverse.Text = "Reverse"
        Me.cmdReverse.UseVisualStyleBackColor = True
        '
        'lnkInsertHomeLocation
        '
        Me.lnkInsertHomeLocation.AutoSize = True
        Me.lnkInsertHomeLocation.Location = New System.Drawing.Point(250, 188)
        Me.lnkInsertHomeLocation.Name = "lnkInsertHomeLocation"
        Me.lnkInsertHomeLocation.Size = New System.Drawing.Size(188, 13)
        Me.lnkInsertHomeLocation.TabIndex = 13
        Me.lnkInsertHomeLocation.TabStop = True
        Me.lnkInsertHomeLocation.Text = "Insert home location as first coordinate"
        '
        'chkFirstRoutePointIsStart
        '
        Me.chkFirstRoutePointIsStart.AutoSize = True
        Me.chkFirstRoutePointIsStart.Location = New System.Drawing.Point(15, 188)
        Me.chkFirstRoutePointIsStart.Name = "chkFirstRoutePointIsStart"
        Me.chkFirstRoutePointIsStart.Size = New System.Drawing.Size(237, 17)
        Me.chkFirstRoutePointIsStart.TabIndex = 12
        Me.chkFirstRoutePointIsStart.Text = "First point is start of the route (recommended)"
        Me.chkFirstRoutePointIsStart.UseVisualStyleBackColor = True
        '
        'lblManual
        '
        Me.lblManual.ForeColor = System.Drawing.Color.Red
        Me.lblManual.Location = New System.Drawing.Point(332, 19)
        Me.lblManual.Name = "lblManual"
        Me.lblManual.Size = New System.Drawing.Size(154, 52)
        Me.lblManual.TabIndex = 11
        Me.lblManual.Text = "Usage:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CTRL-click the map to append new track points to the lis" &
    "t."
        '
        'cmdDeleteAll
        '
        Me.cmdDeleteAll.Location = New System.Drawing.Point(253, 114)
        Me.cmdDeleteAll.Name = "cmdDeleteAll"
        Me.cmdDeleteAll.Size = New System.Drawing.Size(75, 23)
        Me.cmdDeleteAll.TabIndex = 10
        Me.cmdDeleteAll.Text = "Delete All"
        Me.cmdDeleteAll.UseVisualStyleBackColor = True
        '
        'chkExactOrder
        '
        Me.chkExactOrder.AutoSize = True
        Me.chkExactOrder.Checked = True
        Me.chkExactOrder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExactOrder.Location = New System.Drawing.Point(15, 173)
        Me.chkExactOrder.Name = "chkExactOrder"
        Me.chkExactOrder.Size = New System.Drawing.Size(196, 17)
        Me.chkExactOrder.TabIndex = 9
        Me.chkExactOrder.Text = "Points must occur in this exact order"
        Me.chkExactOrder.UseVisualStyleBackColor = True
        '
        'lstTrackPoints
        '
        Me.lstTrackPoints.AllowDrop = True
        Me.lstTrackPoints.HideSelection = False
        Me.lstTrackPoints.Location = New System.Drawing.Point(15, 19)
        Me.lstTrackPoints.Name = "lstTrackPoints"
        Me.lstTrackPoints.Size = New System.Drawing.Size(212, 148)
        Me.lstTrackPoints.TabIndex = 8
        Me.lstTrackPoints.UseCompatibleStateImageBehavior = False
        '
        'lblToleranceUnit
        '
        Me.lblToleranceUnit.AutoSize = True
        Me.lblToleranceUnit.Location = New System.Drawing.Point(335, 83)
        Me.lblToleranceUnit.Name = "lblToleranceUnit"
        Me.lblToleranceUnit.Size = New System.Drawing.Size(105, 13)
        Me.lblToleranceUnit.TabIndex = 7
        Me.lblToleranceUnit.Text = "Point Radius (meter):"
        '
        'inpTolerance
        '
        Me.inpTolerance.Location = New System.Drawing.Point(338, 99)
        Me.inpTolerance.Name = "inpTolerance"
        Me.inpTolerance.Size = New System.Drawing.Size(100, 20)
        Me.inpTolerance.TabIndex = 6
        Me.inpTolerance.Text = "100"
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(253, 85)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelete.TabIndex = 5
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdDown
        '
        Me.cmdDown.Location = New System.Drawing.Point(253, 47)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(75, 23)
        Me.cmdDown.TabIndex = 4
        Me.cmdDown.Text = "Down"
        Me.cmdDown.UseVisualStyleBackColor = True
        '
        'cmdUp
        '
        Me.cmdUp.Location = New System.Drawing.Point(253, 18)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(75, 23)
        Me.cmdUp.TabIndex = 3
        Me.cmdUp.Text = "Up"
        Me.cmdUp.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(166, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Tracks must contain these points:"
        '
        'chkUseFilter
        '
        Me.chkUseFilter.AutoSize = True
        Me.chkUseFilter.Location = New System.Drawing.Point(171, 199)
        Me.chkUseFilter.Name = "chkUseFilter"
        Me.chkUseFilter.Size = New System.Drawing.Size(70, 17)
        Me.chkUseFilter.TabIndex = 10
        Me.chkUseFilter.Text = "Use Filter"
        Me.chkUseFilter.UseVisualStyleBackColor = True
        '
        'cmdSearch
        '
        Me.cmdSearch.Location = New System.Drawing.Point(9, 188)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(152, 36)
        Me.cmdSearch.TabIndex = 6
        Me.cmdSearch.Text = TXT_FIND
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Activate additional filters:"
        '
        'lstFilterOptions
        '
        Me.lstFilterOptions.FormattingEnabled = True
        Me.lstFilterOptions.Location = New System.Drawing.Point(9, 28)
        Me.lstFilterOptions.Name = "lstFilterOptions"
        Me.lstFilterOptions.Size = New System.Drawing.Size(152, 154)
        Me.lstFilterOptions.TabIndex = 3
        '
        'lstTracks
        '
        Me.lstTracks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTracks.HideSelection = False
        Me.lstTracks.Location = New System.Drawing.Point(3, 283)
        Me.lstTracks.Name = "lstTracks"
        Me.lstTracks.OwnerDraw = True
        Me.lstTracks.Size = New System.Drawing.Size(678, 99)
        Me.lstTracks.TabIndex = 0
        Me.lstTracks.UseCompatibleStateImageBehavior = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.chkAutoFollowSelection)
        Me.Panel2.Controls.Add(Me.chkSynMainScreen)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 388)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(678, 24)
        Me.Panel2.TabIndex = 2
        '
        'chkAutoFollowSelection
        '
        Me.chkAutoFollowSelection.AutoSize = True
        Me.chkAutoFollowSelection.Location = New System.Drawing.Point(183, 3)
        Me.chkAutoFollowSelection.Name = "chkAutoFollowSelection"
        Me.chkAutoFollowSelection.Size = New System.Drawing.Size(149, 17)
        Me.chkAutoFollowSelection.TabIndex = 3
        Me.chkAutoFollowSelection.Text = "Auto Follow Selection (F3)"
        Me.chkAutoFollowSelection.UseVisualStyleBackColor = True
        '
        'chkSynMainScreen
        '
        Me.chkSynMainScreen.AutoSize = True
        Me.chkSynMainScreen.Checked = True
        Me.chkSynMainScreen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSynMainScreen.Location = New System.Drawing.Point(12, 3)
        Me.chkSynMainScreen.Name = "chkSynMainScreen"
        Me.chkSynMainScreen.Size = New System.Drawing.Size(159, 17)
        Me.chkSynMainScreen.TabIndex = 4
        Me.chkSynMainScreen.Text = "Sync With Main Screen (F2)"
        Me.chkSynMainScreen.UseVisualStyleBackColor = True
        '
        'bgDatabaseSearcher
        '
        Me.bgDatabaseSearcher.WorkerReportsProgress = True
        Me.bgDatabaseSearcher.WorkerSupportsCancellation = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 439)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(684, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(28, 17)
        Me.lblStatus.Text = "###"
        '
        'conOptions
        '
        Me.conOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowTrackOnMap, Me.mnuZoom, Me.ToolStripSeparator6, Me.mnuSearchSimilar, Me.mnuSearchSameDay, Me.ToolStripSeparator4, Me.mnuCopyItem, Me.ToolStripSeparator2, Me.mnuDebug, Me.mnuFile, Me.ToolStripSeparator1, Me.mnuOpenPhotos, Me.ToolStripSeparator8, Me.PropertiesToolStripMenuItem})
        Me.conOptions.Name = "conOptions"
        Me.conOptions.Size = New System.Drawing.Size(246, 232)
        '
        'mnuShowTrackOnMap
        '
        Me.mnuShowTrackOnMap.Name = "mnuShowTrackOnMap"
        Me.mnuShowTrackOnMap.Size = New System.Drawing.Size(245, 22)
        Me.mnuShowTrackOnMap.Text = "Show Track On The Map"
        '
        'mnuZoom
        '
        Me.mnuZoom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuZoomCompleteTrack, Me.mnuZoomStart, Me.muZoomEnd})
        Me.mnuZoom.Name = "mnuZoom"
        Me.mnuZoom.Size = New System.Drawing.Size(245, 22)
        Me.mnuZoom.Text = "Zoom To ..."
        '
        'mnuZoomCompleteTrack
        '
        Me.mnuZoomCompleteTrack.Name = "mnuZoomCompleteTrack"
        Me.mnuZoomCompleteTrack.Size = New System.Drawing.Size(239, 22)
        Me.mnuZoomCompleteTrack.Text = "Zoom to complete track area ..."
        '
        'mnuZoomStart
        '
        Me.mnuZoomStart.Name = "mnuZoomStart"
        Me.mnuZoomStart.Size = New System.Drawing.Size(239, 22)
        Me.mnuZoomStart.Text = "Zoom to start point"
        '
        'muZoomEnd
        '
        Me.muZoomEnd.Name = "muZoomEnd"
        Me.muZoomEnd.Size = New System.Drawing.Size(239, 22)
        Me.muZoomEnd.Text = "Zoom to end point"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(242, 6)
        '
        'mnuSearchSimilar
        '
        Me.mnuSearchSimilar.Name = "mnuSearchSimilar"
        Me.mnuSearchSimilar.Size = New System.Drawing.Size(245, 22)
        Me.mnuSearchSimilar.Text = "Search For Similar Track"
        '
        'mnuSearchSameDay
        '
        Me.mnuSearchSameDay.Name = "mnuSearchSameDay"
        Me.mnuSearchSameDay.Size = New System.Drawing.Size(245, 22)
        Me.mnuSearchSameDay.Text = "Search all tracks of the same day"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(242, 6)
        '
        'mnuCopyItem
        '
        Me.mnuCopyItem.Name = "mnuCopyItem"
        Me.mnuCopyItem.Size = New System.Drawing.Size(245, 22)
        Me.mnuCopyItem.Text = "Copy"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(242, 6)
        '
        'mnuDebug
        '
        Me.mnuDebug.Name = "mnuDebug"
        Me.mnuDebug.Size = New System.Drawing.Size(245, 22)
        Me.mnuDebug.Text = "Debug"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLocateGpxInBrowser, Me.mnuOpenGpxWithDefaultProgram, Me.ToolStripSeparator9, Me.mnuDeleteFile})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(245, 22)
        Me.mnuFile.Text = "GPX File ..."
        '
        'mnuLocateGpxInBrowser
        '
        Me.mnuLocateGpxInBrowser.Name = "mnuLocateGpxInBrowser"
        Me.mnuLocateGpxInBrowser.Size = New System.Drawing.Size(218, 22)
        Me.mnuLocateGpxInBrowser.Text = "&Locate in browser"
        '
        'mnuOpenGpxWithDefaultProgram
        '
        Me.mnuOpenGpxWithDefaultProgram.Name = "mnuOpenGpxWithDefaultProgram"
        Me.mnuOpenGpxWithDefaultProgram.Size = New System.Drawing.Size(218, 22)
        Me.mnuOpenGpxWithDefaultProgram.Text = "&Open with default program"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(215, 6)
        '
        'mnuDeleteFile
        '
        Me.mnuDeleteFile.Name = "mnuDeleteFile"
        Me.mnuDeleteFile.Size = New System.Drawing.Size(218, 22)
        Me.mnuDeleteFile.Text = "Delete GPX from your disk"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(242, 6)
        '
        'mnuOpenPhotos
        '
        Me.mnuOpenPhotos.Name = "mnuOpenPhotos"
        Me.mnuOpenPhotos.Size = New System.Drawing.Size(245, 22)
        Me.mnuOpenPhotos.Text = "Open photos for this track date"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(242, 6)
        '
        'PropertiesToolStripMenuItem
        '
        Me.PropertiesToolStripMenuItem.Name = "PropertiesToolStripMenuItem"
        Me.PropertiesToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.PropertiesToolStripMenuItem.Text = "Properties"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.FilterToolStripMenuItem, Me.mnuList, Me.mnuDebugger})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(684, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSaveFilter, Me.mnuLoadFilter, Me.ToolStripSeparator5, Me.CloseWindowToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'mnuSaveFilter
        '
        Me.mnuSaveFilter.Name = "mnuSaveFilter"
        Me.mnuSaveFilter.ShortcutKeyDisplayString = "Ctrl+S"
        Me.mnuSaveFilter.Size = New System.Drawing.Size(169, 22)
        Me.mnuSaveFilter.Text = "Save Filter"
        '
        'mnuLoadFilter
        '
        Me.mnuLoadFilter.Name = "mnuLoadFilter"
        Me.mnuLoadFilter.ShortcutKeyDisplayString = "Ctrl+L"
        Me.mnuLoadFilter.Size = New System.Drawing.Size(169, 22)
        Me.mnuLoadFilter.Text = "Load Filter"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(166, 6)
        '
        'CloseWindowToolStripMenuItem
        '
        Me.CloseWindowToolStripMenuItem.Name = "CloseWindowToolStripMenuItem"
        Me.CloseWindowToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.CloseWindowToolStripMenuItem.Text = "&Close Window"
        '
        'FilterToolStripMenuItem
        '
        Me.FilterToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClearFilters})
        Me.FilterToolStripMenuItem.Name = "FilterToolStripMenuItem"
        Me.FilterToolStripMenuItem.Size = New System.Drawing.Size(45, 20)
        Me.FilterToolStripMenuItem.Text = "Filter"
        '
        'mnuClearFilters
        '
        Me.mnuClearFilters.Name = "mnuClearFilters"
        Me.mnuClearFilters.Size = New System.Drawing.Size(148, 22)
        Me.mnuClearFilters.Text = "Clear all filters"
        '
        'mnuList
        '
        Me.mnuList.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyTable, Me.mnuStatistics, Me.ToolStripSeparator3, Me.mnuShowFilenames, Me.mnuAutoConvertUTC})
        Me.mnuList.Name = "mnuList"
        Me.mnuList.Size = New System.Drawing.Size(37, 20)
        Me.mnuList.Text = "List"
        '
        'mnuCopyTable
        '
        Me.mnuCopyTable.Name = "mnuCopyTable"
        Me.mnuCopyTable.Size = New System.Drawing.Size(279, 22)
        Me.mnuCopyTable.Text = "Copy Table"
        '
        'mnuStatistics
        '
        Me.mnuStatistics.Name = "mnuStatistics"
        Me.mnuStatistics.Size = New System.Drawing.Size(279, 22)
        Me.mnuStatistics.Text = "Statistics"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(276, 6)
        '
        'mnuShowFilenames
        '
        Me.mnuShowFilenames.Name = "mnuShowFilenames"
        Me.mnuShowFilenames.Size = New System.Drawing.Size(279, 22)
        Me.mnuShowFilenames.Text = "Show filenames instead of track names"
        '
        'mnuAutoConvertUTC
        '
        Me.mnuAutoConvertUTC.Name = "mnuAutoConvertUTC"
        Me.mnuAutoConvertUTC.Size = New System.Drawing.Size(279, 22)
        Me.mnuAutoConvertUTC.Text = "Convert UTC to Local Computer Time"
        '
        'mnuDebugger
        '
        Me.mnuDebugger.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowTrackPoints, Me.mnuMaxAccuracy})
        Me.mnuDebugger.Name = "mnuDebugger"
        Me.mnuDebugger.Size = New System.Drawing.Size(54, 20)
        Me.mnuDebugger.Text = "Debug"
        '
        'mnuShowTrackPoints
        '
        Me.mnuShowTrackPoints.Name = "mnuShowTrackPoints"
        Me.mnuShowTrackPoints.Size = New System.Drawing.Size(233, 22)
        Me.mnuShowTrackPoints.Text = "Show Track Points Only"
        '
        'mnuMaxAccuracy
        '
        Me.mnuMaxAccuracy.Name = "mnuMaxAccuracy"
        Me.mnuMaxAccuracy.Size = New System.Drawing.Size(233, 22)
        Me.mnuMaxAccuracy.Text = "Disable Track Point algorithms"
        '
        'dlgOpenFile
        '
        Me.dlgOpenFile.FileName = "OpenFileDialog1"
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.EP.ContainerControl = Me
        '
        'conCoordinateListOptions
        '
        Me.conCoordinateListOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyCoordinates, Me.mnuZoomTo, Me.ToolStripSeparator7, Me.mnuAddLocationFromPhoto})
        Me.conCoordinateListOptions.Name = "conCoordinateListOptions"
        Me.conCoordinateListOptions.Size = New System.Drawing.Size(207, 76)
        '
        'mnuCopyCoordinates
        '
        Me.mnuCopyCoordinates.Name = "mnuCopyCoordinates"
        Me.mnuCopyCoordinates.Size = New System.Drawing.Size(206, 22)
        Me.mnuCopyCoordinates.Text = "&Copy Coordinates"
        '
        'mnuZoomTo
        '
        Me.mnuZoomTo.Name = "mnuZoomTo"
        Me.mnuZoomTo.Size = New System.Drawing.Size(206, 22)
        Me.mnuZoomTo.Text = "Center Map To ..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(203, 6)
        '
        'mnuAddLocationFromPhoto
        '
        Me.mnuAddLocationFromPhoto.Name = "mnuAddLocationFromPhoto"
        Me.mnuAddLocationFromPhoto.Size = New System.Drawing.Size(206, 22)
        Me.mnuAddLocationFromPhoto.Text = "Add location from photo"
        '
        'dlgOpen
        '
        Me.dlgOpen.FileName = "OpenFileDialog1"
        '
        'conDateOptions
        '
        Me.conDateOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TestToolStripMenuItem})
        Me.conDateOptions.Name = "conDateOptions"
        Me.conDateOptions.Size = New System.Drawing.Size(95, 26)
        '
        'TestToolStripMenuItem
        '
        Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
        Me.TestToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.TestToolStripMenuItem.Text = "Test"
        '
        'frmTrackDatabase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 461)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(700, 500)
        Me.Name = "frmTrackDatabase"
        Me.Text = "GPX Track Database"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tabSearch.ResumeLayout(False)
        Me.tabSearch.PerformLayout()
        Me.tabTrackType.ResumeLayout(False)
        Me.tabTrackType.PerformLayout()
        Me.tabTrackLength.ResumeLayout(False)
        Me.tabTrackLength.PerformLayout()
        Me.tabTrackDate.ResumeLayout(False)
        Me.tabTrackDate.PerformLayout()
        Me.tabSpeed.ResumeLayout(False)
        Me.tabSpeed.PerformLayout()
        Me.tabTrackName.ResumeLayout(False)
        Me.tabTrackName.PerformLayout()
        Me.tabTrackPoints.ResumeLayout(False)
        Me.tabTrackPoints.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.conOptions.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.conCoordinateListOptions.ResumeLayout(False)
        Me.conDateOptions.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
