Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim separator1 As System.Windows.Forms.ToolStripSeparator
        Dim separator2 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator54 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator38 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator39 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator49 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator40 As System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator45 As System.Windows.Forms.ToolStripSeparator
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.menubar = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoadDirectory = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoadDirectoryClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoadFromDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClosePhoto = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCloseAllPhotos = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdSaveMap = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdLoadMap = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveToGoogleEarth = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecentFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearRecentFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExitFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStatistics = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPhotoStatistics = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuListOfFolders = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAltitudeGraph = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNavigateToBrowser = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyMapCenterCoordinates = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNavigateToCoordinates = New System.Windows.Forms.ToolStripMenuItem()
        Me.nuGotoHome = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNavigateToPlaces = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMarker = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCenterOnAllMarkers = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCenterOnActiveMarker = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCenterAndZoomOnActiveMarker = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPhotoTimeLine2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPhotoTimeLineDefault2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPhotoTimeLineTimestamp2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHidePhotoTimeLine2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTracks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearTrack = New System.Windows.Forms.ToolStripMenuItem()
        Me.MapElementsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPreviewImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDirectionIndication = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdvancedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveTemperatureCache = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCurrentPhoto = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLocateExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenDefaultProgram = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowAngleOfView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGoogle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGoogleAsMap = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGoogleAsSatellite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGoogleAsHybrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTrack = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearAllTracks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoadTrackToMap = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOpenTrackDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuUpdateGpxDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBatchExtractor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenTrackLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPhysicalMeasuringTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPhotoGPXlocatorStandAlone = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSelectByPolygon = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectPhotosByMouse = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFullScreenViewer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportAsCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyAsCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportAsKML = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportKMZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportGPX = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportAsHTML = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyToFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSearchDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuActivatePolygonSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHistoryViewer = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdUpdateDatabaseNow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOldDatabaseSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOldDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContact = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrivacy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdatesAreAvailable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGoTodownloadPage = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BatchExtractorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.progressbar = New System.Windows.Forms.ToolStripProgressBar()
        Me.cmdLocation = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdElevation = New System.Windows.Forms.ToolStripDropDownButton()
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.boxPreview = New System.Windows.Forms.PictureBox()
        Me.statusbar = New System.Windows.Forms.StatusStrip()
        Me.lblPhotoCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.mnuPhotoNavigator = New System.Windows.Forms.ToolStripDropDownButton()
        Me.CloseAllOpenFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLocation = New System.Windows.Forms.ToolStripDropDownButton()
        Me.MnuCopyLatitude2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyLongitude = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyCompleteLocation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenInBrowser = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuElevation = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuDirection = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuCopyDirection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExif = New System.Windows.Forms.ToolStripDropDownButton()
        Me.lblExifDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblExifDimensions = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblExifFocalLength = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblExifShutter = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblExifAperture = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblExifISO = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblWarning = New System.Windows.Forms.ToolStripDropDownButton()
        Me.lblKeyNotification = New System.Windows.Forms.ToolStripStatusLabel()
        Me.mnuCopyLatitude = New System.Windows.Forms.ToolStripMenuItem()
        Me.boxDirection = New System.Windows.Forms.PictureBox()
        Me.mnuPreviewPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPreviewL = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPreviewM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPreviewS = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdRotateLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdRotateRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowTemperature = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenInImageViewer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHidePreviewImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.photoExtractor = New System.ComponentModel.BackgroundWorker()
        Me.bgListLoader = New System.ComponentModel.BackgroundWorker()
        Me.dlgFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.mnuMarkerContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.con_ZoomHere = New System.Windows.Forms.ToolStripMenuItem()
        Me.con_CenterHere = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyLocation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenLocationInGoogleMaps = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowFieldOfView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMeasurements = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowSunPosition = New System.Windows.Forms.ToolStripMenuItem()
        Me.con_ShowExif = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDoEV = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGpxTrack = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowGpxTrack = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowMapTrack = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFindTemperature = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPositionLocatorTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPhotoTimeLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPhotoTimeLineDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPhotoTimeLineTimestamp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHidePhotoTimeLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdOpenPhotoFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdLocatePhotoFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator53 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCopyFilename = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator51 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOpenAllFilesFromFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContextDatabaseSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuContextDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSearchSameSpot = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowPlaceHistory = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetAsHome = New System.Windows.Forms.ToolStripMenuItem()
        Me.con_CloseMarker = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrCheckMap = New System.Windows.Forms.Timer(Me.components)
        Me.bgTemperatureLookup = New System.ComponentModel.BackgroundWorker()
        Me.bgTrackLoader = New System.ComponentModel.BackgroundWorker()
        Me.lstPhotoExplorer = New System.Windows.Forms.ListView()
        Me.photoExplorerImages = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tabOpenPhoto = New System.Windows.Forms.ToolStripButton()
        Me.tabOpenDirectory = New System.Windows.Forms.ToolStripButton()
        Me.tabOpenPhotoDatabase = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tabHome = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.tabBatchExtractor = New System.Windows.Forms.ToolStripButton()
        Me.tabPolygonSelection = New System.Windows.Forms.ToolStripButton()
        Me.tabSelectionMode = New System.Windows.Forms.ToolStripButton()
        Me.tabFullScreen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tabSearchDB = New System.Windows.Forms.ToolStripButton()
        Me.tabPolygon = New System.Windows.Forms.ToolStripButton()
        Me.tabHistory = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator46 = New System.Windows.Forms.ToolStripSeparator()
        Me.tabGpxDatabase = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.inpFindCity = New System.Windows.Forms.ToolStripTextBox()
        Me.tabFind = New System.Windows.Forms.ToolStripButton()
        Me.layMain = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GMapControl1 = New GMap.NET.WindowsForms.GMapControl()
        Me.mnuExplorerContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuExplorerListView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExplorerThumbnailView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPhotoNavigatorSelection = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCloseSelectedPhotos = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdZoomToSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCalculateDistanceDifference = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCalculateTimeSpan = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowElevationPlot = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDirectionContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuHideDirection = New System.Windows.Forms.ToolStripMenuItem()
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog()
        Me.bgImageLoader = New System.ComponentModel.BackgroundWorker()
        Me.tmrListSelectionActions = New System.Windows.Forms.Timer(Me.components)
        Me.tmrStopLocator = New System.Windows.Forms.Timer(Me.components)
        Me.conMapOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPlacePoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoomHere = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCopyCoordinatesFromMap = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenPhotoDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExactSpot = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSetAsHomeLocation = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDeleteTracks = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExitContextMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.dragDropDelayer = New System.Windows.Forms.Timer(Me.components)
        Me.bgUpdateChecker = New System.ComponentModel.BackgroundWorker()
        Me.mnuLocationOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSetCurrentHome = New System.Windows.Forms.ToolStripMenuItem()
        separator1 = New System.Windows.Forms.ToolStripSeparator()
        separator2 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator54 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator49 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator()
        Me.menubar.SuspendLayout()
        CType(Me.boxPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.statusbar.SuspendLayout()
        CType(Me.boxDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPreviewPopup.SuspendLayout()
        Me.mnuMarkerContext.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.layMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.mnuExplorerContext.SuspendLayout()
        Me.mnuPhotoNavigatorSelection.SuspendLayout()
        Me.mnuDirectionContext.SuspendLayout()
        Me.conMapOptions.SuspendLayout()
        Me.mnuLocationOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'separator1
        '
        separator1.Name = "separator1"
        separator1.Size = New System.Drawing.Size(136, 6)
        '
        'separator2
        '
        separator2.Name = "separator2"
        separator2.Size = New System.Drawing.Size(136, 6)
        '
        'ToolStripSeparator6
        '
        ToolStripSeparator6.Name = "ToolStripSeparator6"
        ToolStripSeparator6.Size = New System.Drawing.Size(231, 6)
        '
        'ToolStripSeparator17
        '
        ToolStripSeparator17.Name = "ToolStripSeparator17"
        ToolStripSeparator17.Size = New System.Drawing.Size(250, 6)
        '
        'ToolStripSeparator16
        '
        ToolStripSeparator16.Name = "ToolStripSeparator16"
        ToolStripSeparator16.Size = New System.Drawing.Size(279, 6)
        '
        'ToolStripSeparator7
        '
        ToolStripSeparator7.Name = "ToolStripSeparator7"
        ToolStripSeparator7.Size = New System.Drawing.Size(119, 6)
        '
        'ToolStripSeparator8
        '
        ToolStripSeparator8.Name = "ToolStripSeparator8"
        ToolStripSeparator8.Size = New System.Drawing.Size(191, 6)
        '
        'ToolStripSeparator5
        '
        ToolStripSeparator5.Name = "ToolStripSeparator5"
        ToolStripSeparator5.Size = New System.Drawing.Size(206, 6)
        '
        'ToolStripSeparator9
        '
        ToolStripSeparator9.Name = "ToolStripSeparator9"
        ToolStripSeparator9.Size = New System.Drawing.Size(226, 6)
        '
        'ToolStripSeparator10
        '
        ToolStripSeparator10.Name = "ToolStripSeparator10"
        ToolStripSeparator10.Size = New System.Drawing.Size(226, 6)
        '
        'ToolStripSeparator13
        '
        ToolStripSeparator13.Name = "ToolStripSeparator13"
        ToolStripSeparator13.Size = New System.Drawing.Size(278, 6)
        '
        'ToolStripSeparator14
        '
        ToolStripSeparator14.Name = "ToolStripSeparator14"
        ToolStripSeparator14.Size = New System.Drawing.Size(278, 6)
        '
        'ToolStripSeparator15
        '
        ToolStripSeparator15.Name = "ToolStripSeparator15"
        ToolStripSeparator15.Size = New System.Drawing.Size(278, 6)
        '
        'ToolStripSeparator20
        '
        ToolStripSeparator20.Name = "ToolStripSeparator20"
        ToolStripSeparator20.Size = New System.Drawing.Size(166, 6)
        '
        'ToolStripSeparator30
        '
        ToolStripSeparator30.Name = "ToolStripSeparator30"
        ToolStripSeparator30.Size = New System.Drawing.Size(247, 6)
        '
        'ToolStripSeparator31
        '
        ToolStripSeparator31.Name = "ToolStripSeparator31"
        ToolStripSeparator31.Size = New System.Drawing.Size(278, 6)
        '
        'ToolStripSeparator29
        '
        ToolStripSeparator29.Name = "ToolStripSeparator29"
        ToolStripSeparator29.Size = New System.Drawing.Size(278, 6)
        '
        'ToolStripSeparator35
        '
        ToolStripSeparator35.Name = "ToolStripSeparator35"
        ToolStripSeparator35.Size = New System.Drawing.Size(278, 6)
        '
        'ToolStripSeparator25
        '
        ToolStripSeparator25.Name = "ToolStripSeparator25"
        ToolStripSeparator25.Size = New System.Drawing.Size(278, 6)
        '
        'ToolStripSeparator54
        '
        ToolStripSeparator54.Name = "ToolStripSeparator54"
        ToolStripSeparator54.Size = New System.Drawing.Size(279, 6)
        '
        'ToolStripSeparator38
        '
        ToolStripSeparator38.Name = "ToolStripSeparator38"
        ToolStripSeparator38.Size = New System.Drawing.Size(279, 6)
        '
        'ToolStripSeparator39
        '
        ToolStripSeparator39.Name = "ToolStripSeparator39"
        ToolStripSeparator39.Size = New System.Drawing.Size(235, 6)
        '
        'ToolStripSeparator49
        '
        ToolStripSeparator49.Name = "ToolStripSeparator49"
        ToolStripSeparator49.Size = New System.Drawing.Size(278, 6)
        '
        'ToolStripSeparator40
        '
        ToolStripSeparator40.Name = "ToolStripSeparator40"
        ToolStripSeparator40.Size = New System.Drawing.Size(278, 6)
        '
        'ToolStripSeparator45
        '
        ToolStripSeparator45.Name = "ToolStripSeparator45"
        ToolStripSeparator45.Size = New System.Drawing.Size(206, 6)
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(226, 6)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(231, 6)
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(231, 6)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(231, 6)
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(231, 6)
        '
        'ToolStripSeparator44
        '
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(231, 6)
        '
        'menubar
        '
        Me.menubar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView, Me.mnuGoogle, Me.mnuTrack, Me.mnuTools, Me.mnuExport, Me.mnuDatabase, Me.mnuHelp, Me.mnuUpdatesAreAvailable, Me.TestToolStripMenuItem})
        Me.menubar.Location = New System.Drawing.Point(0, 0)
        Me.menubar.Name = "menubar"
        Me.menubar.Size = New System.Drawing.Size(784, 24)
        Me.menubar.TabIndex = 1
        Me.menubar.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenImage, Me.mnuClipboard, Me.mnuLoadDirectory, Me.mnuLoadDirectoryClipboard, Me.ToolStripSeparator44, Me.mnuLoadFromDatabase, Me.ToolStripSeparator37, Me.mnuClosePhoto, Me.mnuCloseAllPhotos, Me.ToolStripSeparator3, Me.cmdSaveMap, Me.cmdLoadMap, Me.mnuSaveToGoogleEarth, Me.ToolStripSeparator11, Me.mnuSettings, Me.ToolStripSeparator4, Me.mnuRecentFiles, ToolStripSeparator6, Me.mnuExitFile})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "File"
        '
        'mnuOpenImage
        '
        Me.mnuOpenImage.Image = My.Resources.Resources.openFile1
        Me.mnuOpenImage.Name = "mnuOpenImage"
        Me.mnuOpenImage.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnuOpenImage.Size = New System.Drawing.Size(234, 22)
        Me.mnuOpenImage.Text = "Load Photo"
        '
        'mnuClipboard
        '
        Me.mnuClipboard.Name = "mnuClipboard"
        Me.mnuClipboard.Size = New System.Drawing.Size(234, 22)
        Me.mnuClipboard.Text = "Load Photo from clipboard"
        '
        'mnuLoadDirectory
        '
        Me.mnuLoadDirectory.Image = My.Resources.Resources.SearchFolderOpened
        Me.mnuLoadDirectory.Name = "mnuLoadDirectory"
        Me.mnuLoadDirectory.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.mnuLoadDirectory.Size = New System.Drawing.Size(234, 22)
        Me.mnuLoadDirectory.Text = "Load directory"
        '
        'mnuLoadDirectoryClipboard
        '
        Me.mnuLoadDirectoryClipboard.Name = "mnuLoadDirectoryClipboard"
        Me.mnuLoadDirectoryClipboard.Size = New System.Drawing.Size(234, 22)
        Me.mnuLoadDirectoryClipboard.Text = "Load directory from clipboard"
        '
        'mnuLoadFromDatabase
        '
        Me.mnuLoadFromDatabase.Image = My.Resources.Resources.database1
        Me.mnuLoadFromDatabase.Name = "mnuLoadFromDatabase"
        Me.mnuLoadFromDatabase.ShortcutKeyDisplayString = "F3"
        Me.mnuLoadFromDatabase.Size = New System.Drawing.Size(234, 22)
        Me.mnuLoadFromDatabase.Text = "Load from Photo Database"
        '
        'mnuClosePhoto
        '
        Me.mnuClosePhoto.Name = "mnuClosePhoto"
        Me.mnuClosePhoto.Size = New System.Drawing.Size(234, 22)
        Me.mnuClosePhoto.Text = "Close selected Photo"
        '
        'mnuCloseAllPhotos
        '
        Me.mnuCloseAllPhotos.Name = "mnuCloseAllPhotos"
        Me.mnuCloseAllPhotos.Size = New System.Drawing.Size(234, 22)
        Me.mnuCloseAllPhotos.Text = "Close all photos"
        '
        'cmdSaveMap
        '
        Me.cmdSaveMap.Image = My.Resources.Resources.SaveAll
        Me.cmdSaveMap.Name = "cmdSaveMap"
        Me.cmdSaveMap.Size = New System.Drawing.Size(234, 22)
        Me.cmdSaveMap.Text = "Save map to disk"
        '
        'cmdLoadMap
        '
        Me.cmdLoadMap.Image = My.Resources.Resources.OpenFile
        Me.cmdLoadMap.Name = "cmdLoadMap"
        Me.cmdLoadMap.Size = New System.Drawing.Size(234, 22)
        Me.cmdLoadMap.Text = "Load map from disk"
        '
        'mnuSaveToGoogleEarth
        '
        Me.mnuSaveToGoogleEarth.Image = CType(resources.GetObject("mnuSaveToGoogleEarth.Image"), System.Drawing.Image)
        Me.mnuSaveToGoogleEarth.Name = "mnuSaveToGoogleEarth"
        Me.mnuSaveToGoogleEarth.Size = New System.Drawing.Size(234, 22)
        Me.mnuSaveToGoogleEarth.Text = "Save As Google Earth KML"
        '
        'mnuSettings
        '
        Me.mnuSettings.Image = CType(resources.GetObject("mnuSettings.Image"), System.Drawing.Image)
        Me.mnuSettings.Name = "mnuSettings"
        Me.mnuSettings.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuSettings.Size = New System.Drawing.Size(234, 22)
        Me.mnuSettings.Text = "Program Settings"
        '
        'mnuRecentFiles
        '
        Me.mnuRecentFiles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {ToolStripSeparator7, Me.mnuClearRecentFiles})
        Me.mnuRecentFiles.Name = "mnuRecentFiles"
        Me.mnuRecentFiles.Size = New System.Drawing.Size(234, 22)
        Me.mnuRecentFiles.Text = "Recent Files"
        '
        'mnuClearRecentFiles
        '
        Me.mnuClearRecentFiles.Name = "mnuClearRecentFiles"
        Me.mnuClearRecentFiles.Size = New System.Drawing.Size(122, 22)
        Me.mnuClearRecentFiles.Text = "Clear List"
        '
        'mnuExitFile
        '
        Me.mnuExitFile.Image = My.Resources.Resources.Close
        Me.mnuExitFile.Name = "mnuExitFile"
        Me.mnuExitFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuExitFile.Size = New System.Drawing.Size(234, 22)
        Me.mnuExitFile.Text = "Exit Application"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStatistics, Me.mnuPhotoStatistics, Me.mnuListOfFolders, Me.mnuAltitudeGraph, ToolStripSeparator54, Me.mnuNavigateToBrowser, Me.mnuCopyMapCenterCoordinates, Me.ToolStripSeparator23, Me.mnuNavigateToCoordinates, Me.nuGotoHome, Me.mnuNavigateToPlaces, ToolStripSeparator38, Me.mnuMarker, Me.mnuPhotoTimeLine2, Me.mnuTracks, Me.MapElementsToolStripMenuItem, Me.AdvancedToolStripMenuItem, ToolStripSeparator16, Me.mnuCurrentPhoto})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(44, 20)
        Me.mnuView.Text = "View"
        '
        'mnuStatistics
        '
        Me.mnuStatistics.Image = My.Resources.Resources.Statistics
        Me.mnuStatistics.Name = "mnuStatistics"
        Me.mnuStatistics.Size = New System.Drawing.Size(282, 22)
        Me.mnuStatistics.Text = "Map Statistics"
        '
        'mnuPhotoStatistics
        '
        Me.mnuPhotoStatistics.Image = My.Resources.Resources.ColumnChart
        Me.mnuPhotoStatistics.Name = "mnuPhotoStatistics"
        Me.mnuPhotoStatistics.Size = New System.Drawing.Size(282, 22)
        Me.mnuPhotoStatistics.Text = "Photo Statistics"
        '
        'mnuListOfFolders
        '
        Me.mnuListOfFolders.Image = CType(resources.GetObject("mnuListOfFolders.Image"), System.Drawing.Image)
        Me.mnuListOfFolders.Name = "mnuListOfFolders"
        Me.mnuListOfFolders.Size = New System.Drawing.Size(282, 22)
        Me.mnuListOfFolders.Text = "List of Folders"
        '
        'mnuAltitudeGraph
        '
        Me.mnuAltitudeGraph.Image = My.Resources.Resources.MountainChart
        Me.mnuAltitudeGraph.Name = "mnuAltitudeGraph"
        Me.mnuAltitudeGraph.Size = New System.Drawing.Size(282, 22)
        Me.mnuAltitudeGraph.Text = "Altitude Graph"
        '
        'mnuNavigateToBrowser
        '
        Me.mnuNavigateToBrowser.Image = My.Resources.Resources.WebBrowserItem
        Me.mnuNavigateToBrowser.Name = "mnuNavigateToBrowser"
        Me.mnuNavigateToBrowser.Size = New System.Drawing.Size(282, 22)
        Me.mnuNavigateToBrowser.Text = "Open Map Coordinates in Web Browser"
        '
        'mnuCopyMapCenterCoordinates
        '
        Me.mnuCopyMapCenterCoordinates.Image = My.Resources.Resources.Copy
        Me.mnuCopyMapCenterCoordinates.Name = "mnuCopyMapCenterCoordinates"
        Me.mnuCopyMapCenterCoordinates.Size = New System.Drawing.Size(282, 22)
        Me.mnuCopyMapCenterCoordinates.Text = "Copy Map Coordinates"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(279, 6)
        '
        'mnuNavigateToCoordinates
        '
        Me.mnuNavigateToCoordinates.Name = "mnuNavigateToCoordinates"
        Me.mnuNavigateToCoordinates.Size = New System.Drawing.Size(282, 22)
        Me.mnuNavigateToCoordinates.Text = "Navigate To Coordinates ..."
        '
        'nuGotoHome
        '
        Me.nuGotoHome.Image = My.Resources.Resources.Home
        Me.nuGotoHome.Name = "nuGotoHome"
        Me.nuGotoHome.Size = New System.Drawing.Size(282, 22)
        Me.nuGotoHome.Text = "Navigate to Home Location"
        '
        'mnuNavigateToPlaces
        '
        Me.mnuNavigateToPlaces.Image = CType(resources.GetObject("mnuNavigateToPlaces.Image"), System.Drawing.Image)
        Me.mnuNavigateToPlaces.Name = "mnuNavigateToPlaces"
        Me.mnuNavigateToPlaces.ShortcutKeyDisplayString = "Ctrl+F"
        Me.mnuNavigateToPlaces.Size = New System.Drawing.Size(282, 22)
        Me.mnuNavigateToPlaces.Text = "Navigate to Places ..."
        '
        'mnuMarker
        '
        Me.mnuMarker.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCenterOnAllMarkers, Me.mnuCenterOnActiveMarker, Me.mnuCenterAndZoomOnActiveMarker})
        Me.mnuMarker.Name = "mnuMarker"
        Me.mnuMarker.Size = New System.Drawing.Size(282, 22)
        Me.mnuMarker.Text = "Marker"
        '
        'mnuCenterOnAllMarkers
        '
        Me.mnuCenterOnAllMarkers.Name = "mnuCenterOnAllMarkers"
        Me.mnuCenterOnAllMarkers.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuCenterOnAllMarkers.Size = New System.Drawing.Size(256, 22)
        Me.mnuCenterOnAllMarkers.Text = "Center on all markers"
        '
        'mnuCenterOnActiveMarker
        '
        Me.mnuCenterOnActiveMarker.Name = "mnuCenterOnActiveMarker"
        Me.mnuCenterOnActiveMarker.Size = New System.Drawing.Size(256, 22)
        Me.mnuCenterOnActiveMarker.Text = "Center on active marker"
        '
        'mnuCenterAndZoomOnActiveMarker
        '
        Me.mnuCenterAndZoomOnActiveMarker.Image = My.Resources.Resources.ZoomToFit
        Me.mnuCenterAndZoomOnActiveMarker.Name = "mnuCenterAndZoomOnActiveMarker"
        Me.mnuCenterAndZoomOnActiveMarker.Size = New System.Drawing.Size(256, 22)
        Me.mnuCenterAndZoomOnActiveMarker.Text = "Center and zoom on active marker"
        '
        'mnuPhotoTimeLine2
        '
        Me.mnuPhotoTimeLine2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPhotoTimeLineDefault2, Me.mnuPhotoTimeLineTimestamp2, Me.ToolStripSeparator42, Me.mnuHidePhotoTimeLine2})
        Me.mnuPhotoTimeLine2.Name = "mnuPhotoTimeLine2"
        Me.mnuPhotoTimeLine2.Size = New System.Drawing.Size(282, 22)
        Me.mnuPhotoTimeLine2.Text = "Photo TimeLine"
        '
        'mnuPhotoTimeLineDefault2
        '
        Me.mnuPhotoTimeLineDefault2.Name = "mnuPhotoTimeLineDefault2"
        Me.mnuPhotoTimeLineDefault2.Size = New System.Drawing.Size(216, 22)
        Me.mnuPhotoTimeLineDefault2.Text = "Show by photo &Order"
        '
        'mnuPhotoTimeLineTimestamp2
        '
        Me.mnuPhotoTimeLineTimestamp2.Name = "mnuPhotoTimeLineTimestamp2"
        Me.mnuPhotoTimeLineTimestamp2.Size = New System.Drawing.Size(216, 22)
        Me.mnuPhotoTimeLineTimestamp2.Text = "Show by photo &Timestamp"
        '
        'ToolStripSeparator42
        '
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(213, 6)
        '
        'mnuHidePhotoTimeLine2
        '
        Me.mnuHidePhotoTimeLine2.Name = "mnuHidePhotoTimeLine2"
        Me.mnuHidePhotoTimeLine2.Size = New System.Drawing.Size(216, 22)
        Me.mnuHidePhotoTimeLine2.Text = "&Hide"
        '
        'mnuTracks
        '
        Me.mnuTracks.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClearTrack})
        Me.mnuTracks.Name = "mnuTracks"
        Me.mnuTracks.Size = New System.Drawing.Size(282, 22)
        Me.mnuTracks.Text = "Tracks"
        '
        'mnuClearTrack
        '
        Me.mnuClearTrack.Name = "mnuClearTrack"
        Me.mnuClearTrack.Size = New System.Drawing.Size(174, 22)
        Me.mnuClearTrack.Text = "&Clear Current Track"
        '
        'MapElementsToolStripMenuItem
        '
        Me.MapElementsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPreviewImage, Me.mnuDirectionIndication})
        Me.MapElementsToolStripMenuItem.Name = "MapElementsToolStripMenuItem"
        Me.MapElementsToolStripMenuItem.Size = New System.Drawing.Size(282, 22)
        Me.MapElementsToolStripMenuItem.Text = "Map Extra's"
        '
        'mnuPreviewImage
        '
        Me.mnuPreviewImage.Name = "mnuPreviewImage"
        Me.mnuPreviewImage.Size = New System.Drawing.Size(178, 22)
        Me.mnuPreviewImage.Text = "Preview Image"
        '
        'mnuDirectionIndication
        '
        Me.mnuDirectionIndication.Name = "mnuDirectionIndication"
        Me.mnuDirectionIndication.Size = New System.Drawing.Size(178, 22)
        Me.mnuDirectionIndication.Text = "Direction Indication"
        '
        'AdvancedToolStripMenuItem
        '
        Me.AdvancedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdReset, Me.mnuRemoveTemperatureCache})
        Me.AdvancedToolStripMenuItem.Name = "AdvancedToolStripMenuItem"
        Me.AdvancedToolStripMenuItem.Size = New System.Drawing.Size(282, 22)
        Me.AdvancedToolStripMenuItem.Text = "Advanced"
        '
        'cmdReset
        '
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(222, 22)
        Me.cmdReset.Text = "Reset all program settings"
        '
        'mnuRemoveTemperatureCache
        '
        Me.mnuRemoveTemperatureCache.Name = "mnuRemoveTemperatureCache"
        Me.mnuRemoveTemperatureCache.Size = New System.Drawing.Size(222, 22)
        Me.mnuRemoveTemperatureCache.Text = "Remove Temperature Cache"
        '
        'mnuCurrentPhoto
        '
        Me.mnuCurrentPhoto.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLocateExplorer, Me.mnuOpenDefaultProgram, Me.mnuShowAngleOfView})
        Me.mnuCurrentPhoto.Name = "mnuCurrentPhoto"
        Me.mnuCurrentPhoto.Size = New System.Drawing.Size(282, 22)
        Me.mnuCurrentPhoto.Text = "Current Photo"
        '
        'mnuLocateExplorer
        '
        Me.mnuLocateExplorer.Name = "mnuLocateExplorer"
        Me.mnuLocateExplorer.Size = New System.Drawing.Size(249, 22)
        Me.mnuLocateExplorer.Text = "Locate in Windows Explorer"
        '
        'mnuOpenDefaultProgram
        '
        Me.mnuOpenDefaultProgram.Name = "mnuOpenDefaultProgram"
        Me.mnuOpenDefaultProgram.Size = New System.Drawing.Size(249, 22)
        Me.mnuOpenDefaultProgram.Text = "Open with the default program"
        '
        'mnuShowAngleOfView
        '
        Me.mnuShowAngleOfView.Name = "mnuShowAngleOfView"
        Me.mnuShowAngleOfView.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuShowAngleOfView.Size = New System.Drawing.Size(249, 22)
        Me.mnuShowAngleOfView.Text = "Show Field Of View"
        '
        'mnuGoogle
        '
        Me.mnuGoogle.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGoogleAsMap, Me.mnuGoogleAsSatellite, Me.mnuGoogleAsHybrid})
        Me.mnuGoogle.Name = "mnuGoogle"
        Me.mnuGoogle.Size = New System.Drawing.Size(86, 20)
        Me.mnuGoogle.Text = "GoogleMaps"
        '
        'mnuGoogleAsMap
        '
        Me.mnuGoogleAsMap.Name = "mnuGoogleAsMap"
        Me.mnuGoogleAsMap.Size = New System.Drawing.Size(115, 22)
        Me.mnuGoogleAsMap.Text = "Map"
        '
        'mnuGoogleAsSatellite
        '
        Me.mnuGoogleAsSatellite.Name = "mnuGoogleAsSatellite"
        Me.mnuGoogleAsSatellite.Size = New System.Drawing.Size(115, 22)
        Me.mnuGoogleAsSatellite.Text = "Satellite"
        '
        'mnuGoogleAsHybrid
        '
        Me.mnuGoogleAsHybrid.Name = "mnuGoogleAsHybrid"
        Me.mnuGoogleAsHybrid.Size = New System.Drawing.Size(115, 22)
        Me.mnuGoogleAsHybrid.Text = "Hybrid"
        '
        'mnuTrack
        '
        Me.mnuTrack.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClearAllTracks, Me.mnuLoadTrackToMap, Me.ToolStripSeparator19, Me.mnuOpenTrackDatabase, Me.ToolStripSeparator43, Me.mnuUpdateGpxDatabase})
        Me.mnuTrack.Name = "mnuTrack"
        Me.mnuTrack.Size = New System.Drawing.Size(51, 20)
        Me.mnuTrack.Text = "Tracks"
        '
        'mnuClearAllTracks
        '
        Me.mnuClearAllTracks.Name = "mnuClearAllTracks"
        Me.mnuClearAllTracks.Size = New System.Drawing.Size(258, 22)
        Me.mnuClearAllTracks.Text = "Clear Tracks"
        '
        'mnuLoadTrackToMap
        '
        Me.mnuLoadTrackToMap.Name = "mnuLoadTrackToMap"
        Me.mnuLoadTrackToMap.Size = New System.Drawing.Size(258, 22)
        Me.mnuLoadTrackToMap.Text = "Load GPX track to the map"
        Me.mnuLoadTrackToMap.Visible = False
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(255, 6)
        '
        'mnuOpenTrackDatabase
        '
        Me.mnuOpenTrackDatabase.Image = CType(resources.GetObject("mnuOpenTrackDatabase.Image"), System.Drawing.Image)
        Me.mnuOpenTrackDatabase.Name = "mnuOpenTrackDatabase"
        Me.mnuOpenTrackDatabase.ShortcutKeyDisplayString = "F11"
        Me.mnuOpenTrackDatabase.Size = New System.Drawing.Size(258, 22)
        Me.mnuOpenTrackDatabase.Text = "&Open GPX Track Database"
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(255, 6)
        '
        'mnuUpdateGpxDatabase
        '
        Me.mnuUpdateGpxDatabase.Image = CType(resources.GetObject("mnuUpdateGpxDatabase.Image"), System.Drawing.Image)
        Me.mnuUpdateGpxDatabase.Name = "mnuUpdateGpxDatabase"
        Me.mnuUpdateGpxDatabase.Size = New System.Drawing.Size(258, 22)
        Me.mnuUpdateGpxDatabase.Text = "Update GPX Track Database Now ..."
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBatchExtractor, Me.mnuOpenTrackLog, ToolStripSeparator30, Me.mnuPhysicalMeasuringTool, Me.mnuPhotoGPXlocatorStandAlone, Me.ToolStripSeparator34, Me.mnuSelectByPolygon, Me.mnuSelectPhotosByMouse, Me.ToolStripSeparator22, Me.mnuFullScreenViewer})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(46, 20)
        Me.mnuTools.Text = "Tools"
        '
        'mnuBatchExtractor
        '
        Me.mnuBatchExtractor.Image = My.Resources.Resources.batch_processing2
        Me.mnuBatchExtractor.Name = "mnuBatchExtractor"
        Me.mnuBatchExtractor.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.mnuBatchExtractor.Size = New System.Drawing.Size(250, 22)
        Me.mnuBatchExtractor.Text = "Batch Extractor"
        '
        'mnuOpenTrackLog
        '
        Me.mnuOpenTrackLog.Image = CType(resources.GetObject("mnuOpenTrackLog.Image"), System.Drawing.Image)
        Me.mnuOpenTrackLog.Name = "mnuOpenTrackLog"
        Me.mnuOpenTrackLog.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.mnuOpenTrackLog.Size = New System.Drawing.Size(250, 22)
        Me.mnuOpenTrackLog.Text = "Open Track Log for Photo"
        Me.mnuOpenTrackLog.Visible = False
        '
        'mnuPhysicalMeasuringTool
        '
        Me.mnuPhysicalMeasuringTool.Image = CType(resources.GetObject("mnuPhysicalMeasuringTool.Image"), System.Drawing.Image)
        Me.mnuPhysicalMeasuringTool.Name = "mnuPhysicalMeasuringTool"
        Me.mnuPhysicalMeasuringTool.Size = New System.Drawing.Size(250, 22)
        Me.mnuPhysicalMeasuringTool.Text = "Perform measurements on Photo"
        '
        'mnuPhotoGPXlocatorStandAlone
        '
        Me.mnuPhotoGPXlocatorStandAlone.Image = CType(resources.GetObject("mnuPhotoGPXlocatorStandAlone.Image"), System.Drawing.Image)
        Me.mnuPhotoGPXlocatorStandAlone.Name = "mnuPhotoGPXlocatorStandAlone"
        Me.mnuPhotoGPXlocatorStandAlone.Size = New System.Drawing.Size(250, 22)
        Me.mnuPhotoGPXlocatorStandAlone.Text = "Locate GPS Positions on photo"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(247, 6)
        '
        'mnuSelectByPolygon
        '
        Me.mnuSelectByPolygon.Image = CType(resources.GetObject("mnuSelectByPolygon.Image"), System.Drawing.Image)
        Me.mnuSelectByPolygon.Name = "mnuSelectByPolygon"
        Me.mnuSelectByPolygon.Size = New System.Drawing.Size(250, 22)
        Me.mnuSelectByPolygon.Text = "Select Photos By Polygon"
        '
        'mnuSelectPhotosByMouse
        '
        Me.mnuSelectPhotosByMouse.Image = CType(resources.GetObject("mnuSelectPhotosByMouse.Image"), System.Drawing.Image)
        Me.mnuSelectPhotosByMouse.Name = "mnuSelectPhotosByMouse"
        Me.mnuSelectPhotosByMouse.Size = New System.Drawing.Size(250, 22)
        Me.mnuSelectPhotosByMouse.Text = "Select Photos By Mouse"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(247, 6)
        '
        'mnuFullScreenViewer
        '
        Me.mnuFullScreenViewer.Image = CType(resources.GetObject("mnuFullScreenViewer.Image"), System.Drawing.Image)
        Me.mnuFullScreenViewer.Name = "mnuFullScreenViewer"
        Me.mnuFullScreenViewer.ShortcutKeyDisplayString = "F5"
        Me.mnuFullScreenViewer.Size = New System.Drawing.Size(250, 22)
        Me.mnuFullScreenViewer.Text = "Full screen viewer"
        '
        'mnuExport
        '
        Me.mnuExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExportAsCSV, Me.mnuCopyAsCSV, Me.mnuExportAsKML, Me.mnuExportKMZ, Me.mnuExportGPX, Me.mnuExportAsHTML, ToolStripSeparator17, Me.mnuCopyToFolder})
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Size = New System.Drawing.Size(53, 20)
        Me.mnuExport.Text = "Export"
        '
        'mnuExportAsCSV
        '
        Me.mnuExportAsCSV.Image = My.Resources.Resources.csv
        Me.mnuExportAsCSV.Name = "mnuExportAsCSV"
        Me.mnuExportAsCSV.Size = New System.Drawing.Size(253, 22)
        Me.mnuExportAsCSV.Text = "Export to CSV File"
        '
        'mnuCopyAsCSV
        '
        Me.mnuCopyAsCSV.Image = CType(resources.GetObject("mnuCopyAsCSV.Image"), System.Drawing.Image)
        Me.mnuCopyAsCSV.Name = "mnuCopyAsCSV"
        Me.mnuCopyAsCSV.Size = New System.Drawing.Size(253, 22)
        Me.mnuCopyAsCSV.Text = "Copy as CSV data to clipboard"
        '
        'mnuExportAsKML
        '
        Me.mnuExportAsKML.Image = My.Resources.Resources.kml
        Me.mnuExportAsKML.Name = "mnuExportAsKML"
        Me.mnuExportAsKML.Size = New System.Drawing.Size(253, 22)
        Me.mnuExportAsKML.Text = "Export to Google Earth KML File"
        '
        'mnuExportKMZ
        '
        Me.mnuExportKMZ.Image = My.Resources.Resources.kmz
        Me.mnuExportKMZ.Name = "mnuExportKMZ"
        Me.mnuExportKMZ.Size = New System.Drawing.Size(253, 22)
        Me.mnuExportKMZ.Text = "Export to Google Earth KMZ File"
        '
        'mnuExportGPX
        '
        Me.mnuExportGPX.Image = CType(resources.GetObject("mnuExportGPX.Image"), System.Drawing.Image)
        Me.mnuExportGPX.Name = "mnuExportGPX"
        Me.mnuExportGPX.Size = New System.Drawing.Size(253, 22)
        Me.mnuExportGPX.Text = "Export to GPX File"
        '
        'mnuExportAsHTML
        '
        Me.mnuExportAsHTML.Image = CType(resources.GetObject("mnuExportAsHTML.Image"), System.Drawing.Image)
        Me.mnuExportAsHTML.Name = "mnuExportAsHTML"
        Me.mnuExportAsHTML.Size = New System.Drawing.Size(253, 22)
        Me.mnuExportAsHTML.Text = "Export to HTML page"
        '
        'mnuCopyToFolder
        '
        Me.mnuCopyToFolder.Image = My.Resources.Resources.Copy
        Me.mnuCopyToFolder.Name = "mnuCopyToFolder"
        Me.mnuCopyToFolder.Size = New System.Drawing.Size(253, 22)
        Me.mnuCopyToFolder.Text = "Copy all loaded photos to a folder"
        '
        'mnuDatabase
        '
        Me.mnuDatabase.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSearchDatabase, Me.mnuActivatePolygonSearch, Me.mnuHistoryViewer, ToolStripSeparator39, Me.cmdUpdateDatabaseNow, Me.mnuOldDatabaseSeparator, Me.mnuOldDatabase})
        Me.mnuDatabase.Name = "mnuDatabase"
        Me.mnuDatabase.Size = New System.Drawing.Size(67, 20)
        Me.mnuDatabase.Text = "&Database"
        '
        'mnuSearchDatabase
        '
        Me.mnuSearchDatabase.Image = CType(resources.GetObject("mnuSearchDatabase.Image"), System.Drawing.Image)
        Me.mnuSearchDatabase.Name = "mnuSearchDatabase"
        Me.mnuSearchDatabase.ShortcutKeyDisplayString = "F12"
        Me.mnuSearchDatabase.Size = New System.Drawing.Size(238, 22)
        Me.mnuSearchDatabase.Text = "&Search Database (Radius)"
        '
        'mnuActivatePolygonSearch
        '
        Me.mnuActivatePolygonSearch.Image = CType(resources.GetObject("mnuActivatePolygonSearch.Image"), System.Drawing.Image)
        Me.mnuActivatePolygonSearch.Name = "mnuActivatePolygonSearch"
        Me.mnuActivatePolygonSearch.Size = New System.Drawing.Size(238, 22)
        Me.mnuActivatePolygonSearch.Text = "Search Database (Polygon)"
        '
        'mnuHistoryViewer
        '
        Me.mnuHistoryViewer.Image = CType(resources.GetObject("mnuHistoryViewer.Image"), System.Drawing.Image)
        Me.mnuHistoryViewer.Name = "mnuHistoryViewer"
        Me.mnuHistoryViewer.Size = New System.Drawing.Size(238, 22)
        Me.mnuHistoryViewer.Text = "History TimeLine Viewer"
        '
        'cmdUpdateDatabaseNow
        '
        Me.cmdUpdateDatabaseNow.Image = CType(resources.GetObject("cmdUpdateDatabaseNow.Image"), System.Drawing.Image)
        Me.cmdUpdateDatabaseNow.Name = "cmdUpdateDatabaseNow"
        Me.cmdUpdateDatabaseNow.Size = New System.Drawing.Size(238, 22)
        Me.cmdUpdateDatabaseNow.Text = "Update Photo Database Now ..."
        '
        'mnuOldDatabaseSeparator
        '
        Me.mnuOldDatabaseSeparator.Name = "mnuOldDatabaseSeparator"
        Me.mnuOldDatabaseSeparator.Size = New System.Drawing.Size(235, 6)
        '
        'mnuOldDatabase
        '
        Me.mnuOldDatabase.Enabled = False
        Me.mnuOldDatabase.Name = "mnuOldDatabase"
        Me.mnuOldDatabase.Size = New System.Drawing.Size(238, 22)
        Me.mnuOldDatabase.Text = "Database is too old !"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuContact, Me.mnuPrivacy, ToolStripSeparator20, Me.mnuAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "Help"
        '
        'mnuContact
        '
        Me.mnuContact.Image = CType(resources.GetObject("mnuContact.Image"), System.Drawing.Image)
        Me.mnuContact.Name = "mnuContact"
        Me.mnuContact.Size = New System.Drawing.Size(169, 22)
        Me.mnuContact.Text = "Contact author"
        '
        'mnuPrivacy
        '
        Me.mnuPrivacy.Name = "mnuPrivacy"
        Me.mnuPrivacy.Size = New System.Drawing.Size(169, 22)
        Me.mnuPrivacy.Text = "Privacy Statement"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(169, 22)
        Me.mnuAbout.Text = "About"
        '
        'mnuUpdatesAreAvailable
        '
        Me.mnuUpdatesAreAvailable.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.mnuUpdatesAreAvailable.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGoTodownloadPage})
        Me.mnuUpdatesAreAvailable.Name = "mnuUpdatesAreAvailable"
        Me.mnuUpdatesAreAvailable.Size = New System.Drawing.Size(111, 20)
        Me.mnuUpdatesAreAvailable.Text = "Update Available!"
        '
        'mnuGoTodownloadPage
        '
        Me.mnuGoTodownloadPage.Name = "mnuGoTodownloadPage"
        Me.mnuGoTodownloadPage.Size = New System.Drawing.Size(185, 22)
        Me.mnuGoTodownloadPage.Text = "Goto download page"
        '
        'TestToolStripMenuItem
        '
        Me.TestToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TestToolStripMenuItem1})
        Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
        Me.TestToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.TestToolStripMenuItem.Text = "Test"
        Me.TestToolStripMenuItem.Visible = False
        '
        'TestToolStripMenuItem1
        '
        Me.TestToolStripMenuItem1.Name = "TestToolStripMenuItem1"
        Me.TestToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.TestToolStripMenuItem1.Text = "test"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenFile, separator1, Me.mnuSetup, separator2, Me.mnuExit})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'mnuOpenFile
        '
        Me.mnuOpenFile.Name = "mnuOpenFile"
        Me.mnuOpenFile.Size = New System.Drawing.Size(139, 22)
        Me.mnuOpenFile.Text = "Open Image"
        '
        'mnuSetup
        '
        Me.mnuSetup.Name = "mnuSetup"
        Me.mnuSetup.Size = New System.Drawing.Size(139, 22)
        Me.mnuSetup.Text = "Setup"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(139, 22)
        Me.mnuExit.Text = "Exit"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BatchExtractorToolStripMenuItem, Me.ToolStripSeparator2})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'BatchExtractorToolStripMenuItem
        '
        Me.BatchExtractorToolStripMenuItem.Name = "BatchExtractorToolStripMenuItem"
        Me.BatchExtractorToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.BatchExtractorToolStripMenuItem.Text = "Batch Extractor"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(151, 6)
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'progressbar
        '
        Me.progressbar.MarqueeAnimationSpeed = 10
        Me.progressbar.Name = "progressbar"
        Me.progressbar.Size = New System.Drawing.Size(100, 16)
        '
        'cmdLocation
        '
        Me.cmdLocation.Name = "cmdLocation"
        Me.cmdLocation.Size = New System.Drawing.Size(23, 23)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(203, 6)
        '
        'cmdElevation
        '
        Me.cmdElevation.BackColor = System.Drawing.Color.Silver
        Me.cmdElevation.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cmdElevation.Image = CType(resources.GetObject("cmdElevation.Image"), System.Drawing.Image)
        Me.cmdElevation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdElevation.Name = "cmdElevation"
        Me.cmdElevation.Size = New System.Drawing.Size(62, 20)
        Me.cmdElevation.Text = "######"
        '
        'dlgOpen
        '
        Me.dlgOpen.FileName = "OFD"
        '
        'boxPreview
        '
        Me.boxPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.boxPreview.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.boxPreview.Location = New System.Drawing.Point(207, 40)
        Me.boxPreview.Name = "boxPreview"
        Me.boxPreview.Size = New System.Drawing.Size(240, 150)
        Me.boxPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.boxPreview.TabIndex = 3
        Me.boxPreview.TabStop = False
        Me.boxPreview.Visible = False
        '
        'statusbar
        '
        Me.statusbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblPhotoCount, Me.mnuPhotoNavigator, Me.mnuLocation, Me.mnuElevation, Me.mnuDirection, Me.mnuExif, Me.lblWarning, Me.lblKeyNotification})
        Me.statusbar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.statusbar.Location = New System.Drawing.Point(0, 520)
        Me.statusbar.Name = "statusbar"
        Me.statusbar.Size = New System.Drawing.Size(784, 41)
        Me.statusbar.TabIndex = 4
        Me.statusbar.Text = "StatusStrip1"
        '
        'lblPhotoCount
        '
        Me.lblPhotoCount.AutoSize = False
        Me.lblPhotoCount.BackColor = System.Drawing.Color.DarkGray
        Me.lblPhotoCount.Name = "lblPhotoCount"
        Me.lblPhotoCount.Size = New System.Drawing.Size(154, 15)
        Me.lblPhotoCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuPhotoNavigator
        '
        Me.mnuPhotoNavigator.BackColor = System.Drawing.Color.Black
        Me.mnuPhotoNavigator.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuPhotoNavigator.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {ToolStripSeparator8, Me.CloseAllOpenFilesToolStripMenuItem})
        Me.mnuPhotoNavigator.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuPhotoNavigator.ForeColor = System.Drawing.Color.White
        Me.mnuPhotoNavigator.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnuPhotoNavigator.Name = "mnuPhotoNavigator"
        Me.mnuPhotoNavigator.Size = New System.Drawing.Size(97, 19)
        Me.mnuPhotoNavigator.Text = "No file loaded"
        '
        'CloseAllOpenFilesToolStripMenuItem
        '
        Me.CloseAllOpenFilesToolStripMenuItem.Name = "CloseAllOpenFilesToolStripMenuItem"
        Me.CloseAllOpenFilesToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CloseAllOpenFilesToolStripMenuItem.Text = "Close All Open Photos"
        '
        'mnuLocation
        '
        Me.mnuLocation.BackColor = System.Drawing.Color.Silver
        Me.mnuLocation.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuLocation.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuCopyLatitude2, Me.mnuCopyLongitude, ToolStripSeparator5, Me.mnuCopyCompleteLocation, Me.mnuOpenInBrowser})
        Me.mnuLocation.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuLocation.Image = CType(resources.GetObject("mnuLocation.Image"), System.Drawing.Image)
        Me.mnuLocation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuLocation.Name = "mnuLocation"
        Me.mnuLocation.Size = New System.Drawing.Size(104, 19)
        Me.mnuLocation.Text = "############"
        '
        'MnuCopyLatitude2
        '
        Me.MnuCopyLatitude2.Name = "MnuCopyLatitude2"
        Me.MnuCopyLatitude2.Size = New System.Drawing.Size(209, 22)
        Me.MnuCopyLatitude2.Text = "Copy Latitude"
        '
        'mnuCopyLongitude
        '
        Me.mnuCopyLongitude.Name = "mnuCopyLongitude"
        Me.mnuCopyLongitude.Size = New System.Drawing.Size(209, 22)
        Me.mnuCopyLongitude.Text = "Copy Longitude"
        '
        'mnuCopyCompleteLocation
        '
        Me.mnuCopyCompleteLocation.Name = "mnuCopyCompleteLocation"
        Me.mnuCopyCompleteLocation.Size = New System.Drawing.Size(209, 22)
        Me.mnuCopyCompleteLocation.Text = "Copy  Complete Location"
        '
        'mnuOpenInBrowser
        '
        Me.mnuOpenInBrowser.Name = "mnuOpenInBrowser"
        Me.mnuOpenInBrowser.Size = New System.Drawing.Size(209, 22)
        Me.mnuOpenInBrowser.Text = "Show location in Browser"
        '
        'mnuElevation
        '
        Me.mnuElevation.BackColor = System.Drawing.Color.Silver
        Me.mnuElevation.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuElevation.Enabled = False
        Me.mnuElevation.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuElevation.Image = CType(resources.GetObject("mnuElevation.Image"), System.Drawing.Image)
        Me.mnuElevation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuElevation.Name = "mnuElevation"
        Me.mnuElevation.Size = New System.Drawing.Size(83, 19)
        Me.mnuElevation.Text = "#########"
        '
        'mnuDirection
        '
        Me.mnuDirection.BackColor = System.Drawing.Color.Silver
        Me.mnuDirection.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuDirection.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyDirection})
        Me.mnuDirection.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuDirection.Name = "mnuDirection"
        Me.mnuDirection.Size = New System.Drawing.Size(97, 19)
        Me.mnuDirection.Text = "###########"
        '
        'mnuCopyDirection
        '
        Me.mnuCopyDirection.Name = "mnuCopyDirection"
        Me.mnuCopyDirection.Size = New System.Drawing.Size(153, 22)
        Me.mnuCopyDirection.Text = "Copy Direction"
        '
        'mnuExif
        '
        Me.mnuExif.BackColor = System.Drawing.Color.Silver
        Me.mnuExif.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuExif.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblExifDate, Me.lblExifDimensions, Me.lblExifFocalLength, Me.lblExifShutter, Me.lblExifAperture, Me.lblExifISO})
        Me.mnuExif.Image = CType(resources.GetObject("mnuExif.Image"), System.Drawing.Image)
        Me.mnuExif.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuExif.Name = "mnuExif"
        Me.mnuExif.Size = New System.Drawing.Size(67, 19)
        Me.mnuExif.Text = "View Exif"
        '
        'lblExifDate
        '
        Me.lblExifDate.Name = "lblExifDate"
        Me.lblExifDate.Size = New System.Drawing.Size(151, 22)
        Me.lblExifDate.Text = "Capture date:"
        '
        'lblExifDimensions
        '
        Me.lblExifDimensions.Name = "lblExifDimensions"
        Me.lblExifDimensions.Size = New System.Drawing.Size(151, 22)
        Me.lblExifDimensions.Text = "Width:"
        '
        'lblExifFocalLength
        '
        Me.lblExifFocalLength.Name = "lblExifFocalLength"
        Me.lblExifFocalLength.Size = New System.Drawing.Size(151, 22)
        Me.lblExifFocalLength.Text = "Focal Length:"
        '
        'lblExifShutter
        '
        Me.lblExifShutter.Name = "lblExifShutter"
        Me.lblExifShutter.Size = New System.Drawing.Size(151, 22)
        Me.lblExifShutter.Text = "Shutter Time:"
        '
        'lblExifAperture
        '
        Me.lblExifAperture.Name = "lblExifAperture"
        Me.lblExifAperture.Size = New System.Drawing.Size(151, 22)
        Me.lblExifAperture.Text = "Aperture:"
        '
        'lblExifISO
        '
        Me.lblExifISO.Name = "lblExifISO"
        Me.lblExifISO.Size = New System.Drawing.Size(151, 22)
        Me.lblExifISO.Text = "ISO Sensitivity:"
        '
        'lblWarning
        '
        Me.lblWarning.BackColor = System.Drawing.Color.Red
        Me.lblWarning.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarning.ForeColor = System.Drawing.Color.White
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(67, 19)
        Me.lblWarning.Text = "Warning"
        '
        'lblKeyNotification
        '
        Me.lblKeyNotification.BackColor = System.Drawing.Color.Yellow
        Me.lblKeyNotification.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeyNotification.Name = "lblKeyNotification"
        Me.lblKeyNotification.Size = New System.Drawing.Size(128, 15)
        Me.lblKeyNotification.Text = "ToolStripStatusLabel1"
        '
        'mnuCopyLatitude
        '
        Me.mnuCopyLatitude.Name = "mnuCopyLatitude"
        Me.mnuCopyLatitude.Size = New System.Drawing.Size(206, 22)
        Me.mnuCopyLatitude.Text = "Copy Latitude"
        '
        'boxDirection
        '
        Me.boxDirection.BackColor = System.Drawing.Color.White
        Me.boxDirection.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.boxDirection.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.boxDirection.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.boxDirection.Image = My.Resources.Resources.redArrowt
        Me.boxDirection.InitialImage = CType(resources.GetObject("boxDirection.InitialImage"), System.Drawing.Image)
        Me.boxDirection.Location = New System.Drawing.Point(36, 20)
        Me.boxDirection.Name = "boxDirection"
        Me.boxDirection.Size = New System.Drawing.Size(100, 100)
        Me.boxDirection.TabIndex = 5
        Me.boxDirection.TabStop = False
        '
        'mnuPreviewPopup
        '
        Me.mnuPreviewPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPreviewL, Me.mnuPreviewM, Me.mnuPreviewS, ToolStripSeparator9, Me.cmdRotateLeft, Me.cmdRotateRight, Me.ToolStripSeparator33, Me.mnuShowTemperature, ToolStripSeparator10, Me.mnuOpenInImageViewer, Me.mnuHidePreviewImage})
        Me.mnuPreviewPopup.Name = "mnuPopup"
        Me.mnuPreviewPopup.Size = New System.Drawing.Size(230, 198)
        '
        'mnuPreviewL
        '
        Me.mnuPreviewL.Name = "mnuPreviewL"
        Me.mnuPreviewL.Size = New System.Drawing.Size(229, 22)
        Me.mnuPreviewL.Tag = "L"
        Me.mnuPreviewL.Text = "Large Image"
        '
        'mnuPreviewM
        '
        Me.mnuPreviewM.Name = "mnuPreviewM"
        Me.mnuPreviewM.Size = New System.Drawing.Size(229, 22)
        Me.mnuPreviewM.Tag = "M"
        Me.mnuPreviewM.Text = "Medium Image"
        '
        'mnuPreviewS
        '
        Me.mnuPreviewS.Name = "mnuPreviewS"
        Me.mnuPreviewS.Size = New System.Drawing.Size(229, 22)
        Me.mnuPreviewS.Tag = "S"
        Me.mnuPreviewS.Text = "Small Image"
        '
        'cmdRotateLeft
        '
        Me.cmdRotateLeft.Name = "cmdRotateLeft"
        Me.cmdRotateLeft.Size = New System.Drawing.Size(229, 22)
        Me.cmdRotateLeft.Text = "Rotate clockwise"
        '
        'cmdRotateRight
        '
        Me.cmdRotateRight.Name = "cmdRotateRight"
        Me.cmdRotateRight.Size = New System.Drawing.Size(229, 22)
        Me.cmdRotateRight.Text = "Rotate counterclockwise"
        '
        'mnuShowTemperature
        '
        Me.mnuShowTemperature.Name = "mnuShowTemperature"
        Me.mnuShowTemperature.Size = New System.Drawing.Size(229, 22)
        Me.mnuShowTemperature.Text = "Show Temperature"
        '
        'mnuOpenInImageViewer
        '
        Me.mnuOpenInImageViewer.Name = "mnuOpenInImageViewer"
        Me.mnuOpenInImageViewer.Size = New System.Drawing.Size(229, 22)
        Me.mnuOpenInImageViewer.Text = "Open in default image viewer"
        '
        'mnuHidePreviewImage
        '
        Me.mnuHidePreviewImage.Name = "mnuHidePreviewImage"
        Me.mnuHidePreviewImage.Size = New System.Drawing.Size(229, 22)
        Me.mnuHidePreviewImage.Text = "Hide Preview Image"
        '
        'bgListLoader
        '
        Me.bgListLoader.WorkerReportsProgress = True
        Me.bgListLoader.WorkerSupportsCancellation = True
        '
        'mnuMarkerContext
        '
        Me.mnuMarkerContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.con_ZoomHere, Me.con_CenterHere, Me.mnuPopup, ToolStripSeparator49, Me.mnuCopyLocation, Me.mnuOpenLocationInGoogleMaps, ToolStripSeparator31, Me.mnuShowFieldOfView, Me.mnuMeasurements, ToolStripSeparator29, Me.mnuShowSunPosition, ToolStripSeparator13, Me.con_ShowExif, Me.mnuDoEV, ToolStripSeparator35, Me.mnuGpxTrack, Me.mnuPositionLocatorTool, ToolStripSeparator40, Me.mnuPhotoTimeLine, ToolStripSeparator25, Me.ToolStripMenuItem2, Me.mnuContextDatabaseSeparator, Me.mnuContextDatabase, Me.mnuSearchSameSpot, Me.mnuShowPlaceHistory, ToolStripSeparator15, Me.mnuSetAsHome, ToolStripSeparator14, Me.con_CloseMarker})
        Me.mnuMarkerContext.Name = "ContextMenuStrip1"
        Me.mnuMarkerContext.Size = New System.Drawing.Size(282, 482)
        '
        'con_ZoomHere
        '
        Me.con_ZoomHere.Image = My.Resources.Resources.ZoomIn
        Me.con_ZoomHere.Name = "con_ZoomHere"
        Me.con_ZoomHere.Size = New System.Drawing.Size(281, 22)
        Me.con_ZoomHere.Text = "Zoom Here"
        '
        'con_CenterHere
        '
        Me.con_CenterHere.Image = My.Resources.Resources.ZoomToFit
        Me.con_CenterHere.Name = "con_CenterHere"
        Me.con_CenterHere.Size = New System.Drawing.Size(281, 22)
        Me.con_CenterHere.Text = "Center Here"
        '
        'mnuPopup
        '
        Me.mnuPopup.Image = My.Resources.Resources.ShowPropertiesOnTop
        Me.mnuPopup.Name = "mnuPopup"
        Me.mnuPopup.Size = New System.Drawing.Size(281, 22)
        Me.mnuPopup.Text = "Show Marker Popup"
        '
        'mnuCopyLocation
        '
        Me.mnuCopyLocation.Image = My.Resources.Resources.Copy
        Me.mnuCopyLocation.Name = "mnuCopyLocation"
        Me.mnuCopyLocation.Size = New System.Drawing.Size(281, 22)
        Me.mnuCopyLocation.Text = "&Copy Location"
        '
        'mnuOpenLocationInGoogleMaps
        '
        Me.mnuOpenLocationInGoogleMaps.Image = My.Resources.Resources.WebBrowserItem
        Me.mnuOpenLocationInGoogleMaps.Name = "mnuOpenLocationInGoogleMaps"
        Me.mnuOpenLocationInGoogleMaps.Size = New System.Drawing.Size(281, 22)
        Me.mnuOpenLocationInGoogleMaps.Text = "Show Location in Webbrowser"
        '
        'mnuShowFieldOfView
        '
        Me.mnuShowFieldOfView.Image = CType(resources.GetObject("mnuShowFieldOfView.Image"), System.Drawing.Image)
        Me.mnuShowFieldOfView.Name = "mnuShowFieldOfView"
        Me.mnuShowFieldOfView.Size = New System.Drawing.Size(281, 22)
        Me.mnuShowFieldOfView.Text = "Show Field Of View"
        '
        'mnuMeasurements
        '
        Me.mnuMeasurements.Image = CType(resources.GetObject("mnuMeasurements.Image"), System.Drawing.Image)
        Me.mnuMeasurements.Name = "mnuMeasurements"
        Me.mnuMeasurements.Size = New System.Drawing.Size(281, 22)
        Me.mnuMeasurements.Text = "Make mesurements on photo"
        '
        'mnuShowSunPosition
        '
        Me.mnuShowSunPosition.Image = CType(resources.GetObject("mnuShowSunPosition.Image"), System.Drawing.Image)
        Me.mnuShowSunPosition.Name = "mnuShowSunPosition"
        Me.mnuShowSunPosition.Size = New System.Drawing.Size(281, 22)
        Me.mnuShowSunPosition.Text = "Show position of the sun"
        '
        'con_ShowExif
        '
        Me.con_ShowExif.Name = "con_ShowExif"
        Me.con_ShowExif.Size = New System.Drawing.Size(281, 22)
        Me.con_ShowExif.Text = "Show Exif"
        '
        'mnuDoEV
        '
        Me.mnuDoEV.Name = "mnuDoEV"
        Me.mnuDoEV.Size = New System.Drawing.Size(281, 22)
        Me.mnuDoEV.Text = "Show Photo EV"
        '
        'mnuGpxTrack
        '
        Me.mnuGpxTrack.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowGpxTrack, Me.mnuShowMapTrack, Me.ToolStripSeparator36, Me.mnuFindTemperature})
        Me.mnuGpxTrack.Name = "mnuGpxTrack"
        Me.mnuGpxTrack.Size = New System.Drawing.Size(281, 22)
        Me.mnuGpxTrack.Text = "GPX Track"
        '
        'mnuShowGpxTrack
        '
        Me.mnuShowGpxTrack.Name = "mnuShowGpxTrack"
        Me.mnuShowGpxTrack.Size = New System.Drawing.Size(279, 22)
        Me.mnuShowGpxTrack.Text = "Open GPX File with its default program"
        '
        'mnuShowMapTrack
        '
        Me.mnuShowMapTrack.Image = CType(resources.GetObject("mnuShowMapTrack.Image"), System.Drawing.Image)
        Me.mnuShowMapTrack.Name = "mnuShowMapTrack"
        Me.mnuShowMapTrack.Size = New System.Drawing.Size(279, 22)
        Me.mnuShowMapTrack.Text = "Show track on the map"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(276, 6)
        '
        'mnuFindTemperature
        '
        Me.mnuFindTemperature.Image = CType(resources.GetObject("mnuFindTemperature.Image"), System.Drawing.Image)
        Me.mnuFindTemperature.Name = "mnuFindTemperature"
        Me.mnuFindTemperature.Size = New System.Drawing.Size(279, 22)
        Me.mnuFindTemperature.Text = "Find temperature"
        '
        'mnuPositionLocatorTool
        '
        Me.mnuPositionLocatorTool.Image = CType(resources.GetObject("mnuPositionLocatorTool.Image"), System.Drawing.Image)
        Me.mnuPositionLocatorTool.Name = "mnuPositionLocatorTool"
        Me.mnuPositionLocatorTool.Size = New System.Drawing.Size(281, 22)
        Me.mnuPositionLocatorTool.Text = "Locate GPS positions on photo"
        '
        'mnuPhotoTimeLine
        '
        Me.mnuPhotoTimeLine.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPhotoTimeLineDefault, Me.mnuPhotoTimeLineTimestamp, Me.ToolStripSeparator41, Me.mnuHidePhotoTimeLine})
        Me.mnuPhotoTimeLine.Name = "mnuPhotoTimeLine"
        Me.mnuPhotoTimeLine.Size = New System.Drawing.Size(281, 22)
        Me.mnuPhotoTimeLine.Text = "Photo TimeLine"
        '
        'mnuPhotoTimeLineDefault
        '
        Me.mnuPhotoTimeLineDefault.Name = "mnuPhotoTimeLineDefault"
        Me.mnuPhotoTimeLineDefault.Size = New System.Drawing.Size(216, 22)
        Me.mnuPhotoTimeLineDefault.Text = "Show by photo &Order"
        '
        'mnuPhotoTimeLineTimestamp
        '
        Me.mnuPhotoTimeLineTimestamp.Name = "mnuPhotoTimeLineTimestamp"
        Me.mnuPhotoTimeLineTimestamp.Size = New System.Drawing.Size(216, 22)
        Me.mnuPhotoTimeLineTimestamp.Text = "Show by photo &Timestamp"
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(213, 6)
        '
        'mnuHidePhotoTimeLine
        '
        Me.mnuHidePhotoTimeLine.Image = My.Resources.Resources.Close
        Me.mnuHidePhotoTimeLine.Name = "mnuHidePhotoTimeLine"
        Me.mnuHidePhotoTimeLine.Size = New System.Drawing.Size(216, 22)
        Me.mnuHidePhotoTimeLine.Text = "&Hide"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdOpenPhotoFile, Me.cmdLocatePhotoFile, Me.ToolStripSeparator53, Me.mnuCopyFilename, Me.ToolStripSeparator51, Me.mnuOpenAllFilesFromFolder})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(281, 22)
        Me.ToolStripMenuItem2.Text = "Photo File"
        '
        'cmdOpenPhotoFile
        '
        Me.cmdOpenPhotoFile.Name = "cmdOpenPhotoFile"
        Me.cmdOpenPhotoFile.Size = New System.Drawing.Size(243, 22)
        Me.cmdOpenPhotoFile.Text = "&Open with default application"
        '
        'cmdLocatePhotoFile
        '
        Me.cmdLocatePhotoFile.Image = My.Resources.Resources.ShowOrHideFolder
        Me.cmdLocatePhotoFile.Name = "cmdLocatePhotoFile"
        Me.cmdLocatePhotoFile.Size = New System.Drawing.Size(243, 22)
        Me.cmdLocatePhotoFile.Text = "&Locate in Windows Explorer"
        '
        'ToolStripSeparator53
        '
        Me.ToolStripSeparator53.Name = "ToolStripSeparator53"
        Me.ToolStripSeparator53.Size = New System.Drawing.Size(240, 6)
        '
        'mnuCopyFilename
        '
        Me.mnuCopyFilename.Image = My.Resources.Resources.Copy
        Me.mnuCopyFilename.Name = "mnuCopyFilename"
        Me.mnuCopyFilename.Size = New System.Drawing.Size(243, 22)
        Me.mnuCopyFilename.Text = "Copy Full Filename"
        '
        'ToolStripSeparator51
        '
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        Me.ToolStripSeparator51.Size = New System.Drawing.Size(240, 6)
        '
        'mnuOpenAllFilesFromFolder
        '
        Me.mnuOpenAllFilesFromFolder.Name = "mnuOpenAllFilesFromFolder"
        Me.mnuOpenAllFilesFromFolder.Size = New System.Drawing.Size(243, 22)
        Me.mnuOpenAllFilesFromFolder.Text = "Open all photos from this folder"
        '
        'mnuContextDatabaseSeparator
        '
        Me.mnuContextDatabaseSeparator.Name = "mnuContextDatabaseSeparator"
        Me.mnuContextDatabaseSeparator.Size = New System.Drawing.Size(278, 6)
        '
        'mnuContextDatabase
        '
        Me.mnuContextDatabase.Image = CType(resources.GetObject("mnuContextDatabase.Image"), System.Drawing.Image)
        Me.mnuContextDatabase.Name = "mnuContextDatabase"
        Me.mnuContextDatabase.Size = New System.Drawing.Size(281, 22)
        Me.mnuContextDatabase.Text = "Search nearby photos in database"
        '
        'mnuSearchSameSpot
        '
        Me.mnuSearchSameSpot.Name = "mnuSearchSameSpot"
        Me.mnuSearchSameSpot.Size = New System.Drawing.Size(281, 22)
        Me.mnuSearchSameSpot.Text = "Search all photos from exact same spot"
        '
        'mnuShowPlaceHistory
        '
        Me.mnuShowPlaceHistory.Image = CType(resources.GetObject("mnuShowPlaceHistory.Image"), System.Drawing.Image)
        Me.mnuShowPlaceHistory.Name = "mnuShowPlaceHistory"
        Me.mnuShowPlaceHistory.Size = New System.Drawing.Size(281, 22)
        Me.mnuShowPlaceHistory.Text = "Show visiting history for this location"
        '
        'mnuSetAsHome
        '
        Me.mnuSetAsHome.Image = My.Resources.Resources.Home
        Me.mnuSetAsHome.Name = "mnuSetAsHome"
        Me.mnuSetAsHome.Size = New System.Drawing.Size(281, 22)
        Me.mnuSetAsHome.Text = "Set as Home Location"
        '
        'con_CloseMarker
        '
        Me.con_CloseMarker.Image = My.Resources.Resources.Close
        Me.con_CloseMarker.Name = "con_CloseMarker"
        Me.con_CloseMarker.Size = New System.Drawing.Size(281, 22)
        Me.con_CloseMarker.Text = "Close Photo"
        '
        'tmrCheckMap
        '
        Me.tmrCheckMap.Interval = 5000
        '
        'lstPhotoExplorer
        '
        Me.lstPhotoExplorer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPhotoExplorer.HideSelection = False
        Me.lstPhotoExplorer.LargeImageList = Me.photoExplorerImages
        Me.lstPhotoExplorer.Location = New System.Drawing.Point(3, 3)
        Me.lstPhotoExplorer.Name = "lstPhotoExplorer"
        Me.lstPhotoExplorer.OwnerDraw = True
        Me.lstPhotoExplorer.Size = New System.Drawing.Size(154, 465)
        Me.lstPhotoExplorer.TabIndex = 7
        Me.lstPhotoExplorer.TileSize = New System.Drawing.Size(100, 100)
        Me.lstPhotoExplorer.UseCompatibleStateImageBehavior = False
        Me.lstPhotoExplorer.View = System.Windows.Forms.View.Tile
        '
        'photoExplorerImages
        '
        Me.photoExplorerImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.photoExplorerImages.ImageSize = New System.Drawing.Size(125, 125)
        Me.photoExplorerImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tabOpenPhoto, Me.tabOpenDirectory, Me.tabOpenPhotoDatabase, Me.ToolStripSeparator24, Me.tabHome, Me.ToolStripSeparator28, Me.tabBatchExtractor, Me.tabPolygonSelection, Me.tabSelectionMode, Me.tabFullScreen, Me.ToolStripSeparator26, Me.tabSearchDB, Me.tabPolygon, Me.tabHistory, Me.ToolStripSeparator46, Me.tabGpxDatabase, Me.ToolStripSeparator27, Me.inpFindCity, Me.tabFind})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(784, 25)
        Me.ToolStrip1.TabIndex = 10
        Me.ToolStrip1.Text = "Find Place ..."
        '
        'tabOpenPhoto
        '
        Me.tabOpenPhoto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tabOpenPhoto.Image = CType(resources.GetObject("tabOpenPhoto.Image"), System.Drawing.Image)
        Me.tabOpenPhoto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tabOpenPhoto.Name = "tabOpenPhoto"
        Me.tabOpenPhoto.Size = New System.Drawing.Size(23, 22)
        Me.tabOpenPhoto.Text = "Open Photo"
        '
        'tabOpenDirectory
        '
        Me.tabOpenDirectory.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tabOpenDirectory.Image = My.Resources.Resources.SearchFolderOpened
        Me.tabOpenDirectory.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tabOpenDirectory.Name = "tabOpenDirectory"
        Me.tabOpenDirectory.Size = New System.Drawing.Size(23, 22)
        Me.tabOpenDirectory.Text = "Open Directory"
        '
        'tabOpenPhotoDatabase
        '
        Me.tabOpenPhotoDatabase.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tabOpenPhotoDatabase.Image = My.Resources.Resources.database1
        Me.tabOpenPhotoDatabase.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tabOpenPhotoDatabase.Name = "tabOpenPhotoDatabase"
        Me.tabOpenPhotoDatabase.Size = New System.Drawing.Size(23, 22)
        Me.tabOpenPhotoDatabase.Text = "Open Photo Database"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(6, 25)
        '
        'tabHome
        '
        Me.tabHome.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tabHome.Image = My.Resources.Resources.Home
        Me.tabHome.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tabHome.Name = "tabHome"
        Me.tabHome.Size = New System.Drawing.Size(23, 22)
        Me.tabHome.Text = "Goto Home Location"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(6, 25)
        '
        'tabBatchExtractor
        '
        Me.tabBatchExtractor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tabBatchExtractor.Image = My.Resources.Resources.batch_processing2
        Me.tabBatchExtractor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tabBatchExtractor.Name = "tabBatchExtractor"
        Me.tabBatchExtractor.Size = New System.Drawing.Size(23, 22)
        Me.tabBatchExtractor.Text = "Batch Extractor"
        '
        'tabPolygonSelection
        '
        Me.tabPolygonSelection.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tabPolygonSelection.Image = CType(resources.GetObject("tabPolygonSelection.Image"), System.Drawing.Image)
        Me.tabPolygonSelection.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tabPolygonSelection.Name = "tabPolygonSelection"
        Me.tabPolygonSelection.Size = New System.Drawing.Size(23, 22)
        Me.tabPolygonSelection.Text = "Select Photos by Polygon"
        '
        'tabSelectionMode
        '
        Me.tabSelectionMode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tabSelectionMode.Image = CType(resources.GetObject("tabSelectionMode.Image"), System.Drawing.Image)
        Me.tabSelectionMode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tabSelectionMode.Name = "tabSelectionMode"
        Me.tabSelectionMode.Size = New System.Drawing.Size(23, 22)
        Me.tabSelectionMode.Text = "Select objects with the mouse"
        '
        'tabFullScreen
        '
        Me.tabFullScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tabFullScreen.Image = CType(resources.GetObject("tabFullScreen.Image"), System.Drawing.Image)
        Me.tabFullScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tabFullScreen.Name = "tabFullScreen"
        Me.tabFullScreen.Size = New System.Drawing.Size(23, 22)
        Me.tabFullScreen.Text = "Full Screen Viewer"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 25)
        '
        'tabSearchDB
        '
        Me.tabSearchDB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tabSearchDB.Image = CType(resources.GetObject("tabSearchDB.Image"), System.Drawing.Image)
        Me.tabSearchDB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tabSearchDB.Name = "tabSearchDB"
        Me.tabSearchDB.Size = New System.Drawing.Size(23, 22)
        Me.tabSearchDB.Text = "Search Database by Radius"
        '
        'tabPolygon
        '
        Me.tabPolygon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tabPolygon.Image = CType(resources.GetObject("tabPolygon.Image"), System.Drawing.Image)
        Me.tabPolygon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tabPolygon.Name = "tabPolygon"
        Me.tabPolygon.Size = New System.Drawing.Size(23, 22)
        Me.tabPolygon.Text = "Search Database By Polygon"
        '
        'tabHistory
        '
        Me.tabHistory.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tabHistory.Image = CType(resources.GetObject("tabHistory.Image"), System.Drawing.Image)
        Me.tabHistory.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tabHistory.Name = "tabHistory"
        Me.tabHistory.Size = New System.Drawing.Size(23, 22)
        Me.tabHistory.Text = "History TimeLine Viewer"
        '
        'ToolStripSeparator46
        '
        Me.ToolStripSeparator46.Name = "ToolStripSeparator46"
        Me.ToolStripSeparator46.Size = New System.Drawing.Size(6, 25)
        '
        'tabGpxDatabase
        '
        Me.tabGpxDatabase.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tabGpxDatabase.Image = CType(resources.GetObject("tabGpxDatabase.Image"), System.Drawing.Image)
        Me.tabGpxDatabase.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tabGpxDatabase.Name = "tabGpxDatabase"
        Me.tabGpxDatabase.Size = New System.Drawing.Size(23, 22)
        Me.tabGpxDatabase.Text = "&Open GPX Track Database"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(6, 25)
        '
        'inpFindCity
        '
        Me.inpFindCity.AutoSize = False
        Me.inpFindCity.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.inpFindCity.Name = "inpFindCity"
        Me.inpFindCity.Size = New System.Drawing.Size(180, 25)
        '
        'tabFind
        '
        Me.tabFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tabFind.Image = CType(resources.GetObject("tabFind.Image"), System.Drawing.Image)
        Me.tabFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tabFind.Name = "tabFind"
        Me.tabFind.Size = New System.Drawing.Size(23, 22)
        Me.tabFind.Text = "Find Place ..."
        '
        'layMain
        '
        Me.layMain.ColumnCount = 2
        Me.layMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.layMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.layMain.Controls.Add(Me.lstPhotoExplorer, 0, 0)
        Me.layMain.Controls.Add(Me.Panel1, 1, 0)
        Me.layMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layMain.Location = New System.Drawing.Point(0, 49)
        Me.layMain.Name = "layMain"
        Me.layMain.RowCount = 1
        Me.layMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.layMain.Size = New System.Drawing.Size(784, 471)
        Me.layMain.TabIndex = 8
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.boxDirection)
        Me.Panel1.Controls.Add(Me.boxPreview)
        Me.Panel1.Controls.Add(Me.GMapControl1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(163, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(618, 465)
        Me.Panel1.TabIndex = 8
        '
        'GMapControl1
        '
        Me.GMapControl1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.GMapControl1.Bearing = 0!
        Me.GMapControl1.CanDragMap = True
        Me.GMapControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GMapControl1.EmptyTileColor = System.Drawing.Color.Navy
        Me.GMapControl1.GrayScaleMode = False
        Me.GMapControl1.HelperLineOption = GMap.NET.WindowsForms.HelperLineOptions.DontShow
        Me.GMapControl1.LevelsKeepInMemory = 5
        Me.GMapControl1.Location = New System.Drawing.Point(0, 0)
        Me.GMapControl1.MarkersEnabled = True
        Me.GMapControl1.MaxZoom = 2
        Me.GMapControl1.MinZoom = 2
        Me.GMapControl1.MouseWheelZoomEnabled = True
        Me.GMapControl1.MouseWheelZoomType = GMap.NET.MouseWheelZoomType.MousePositionAndCenter
        Me.GMapControl1.Name = "GMapControl1"
        Me.GMapControl1.NegativeMode = False
        Me.GMapControl1.PolygonsEnabled = True
        Me.GMapControl1.RetryLoadTile = 0
        Me.GMapControl1.RoutesEnabled = True
        Me.GMapControl1.ScaleMode = GMap.NET.WindowsForms.ScaleModes.[Integer]
        Me.GMapControl1.SelectedAreaFillColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GMapControl1.ShowTileGridLines = False
        Me.GMapControl1.Size = New System.Drawing.Size(618, 465)
        Me.GMapControl1.TabIndex = 11
        Me.GMapControl1.Zoom = 0R
        '
        'mnuExplorerContext
        '
        Me.mnuExplorerContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExplorerListView, Me.mnuExplorerThumbnailView})
        Me.mnuExplorerContext.Name = "mnuExplorerContext"
        Me.mnuExplorerContext.Size = New System.Drawing.Size(160, 48)
        '
        'mnuExplorerListView
        '
        Me.mnuExplorerListView.Name = "mnuExplorerListView"
        Me.mnuExplorerListView.Size = New System.Drawing.Size(159, 22)
        Me.mnuExplorerListView.Text = "&List View"
        '
        'mnuExplorerThumbnailView
        '
        Me.mnuExplorerThumbnailView.Name = "mnuExplorerThumbnailView"
        Me.mnuExplorerThumbnailView.Size = New System.Drawing.Size(159, 22)
        Me.mnuExplorerThumbnailView.Text = "&Thumbnail View"
        '
        'mnuPhotoNavigatorSelection
        '
        Me.mnuPhotoNavigatorSelection.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCloseSelectedPhotos, Me.cmdZoomToSelected, ToolStripSeparator45, Me.mnuCalculateDistanceDifference, Me.mnuCalculateTimeSpan, Me.mnuShowElevationPlot})
        Me.mnuPhotoNavigatorSelection.Name = "mnuPhotoNavigatorSelection"
        Me.mnuPhotoNavigatorSelection.Size = New System.Drawing.Size(210, 120)
        '
        'mnuCloseSelectedPhotos
        '
        Me.mnuCloseSelectedPhotos.Name = "mnuCloseSelectedPhotos"
        Me.mnuCloseSelectedPhotos.Size = New System.Drawing.Size(209, 22)
        Me.mnuCloseSelectedPhotos.Text = "&Close Selected Photos"
        '
        'cmdZoomToSelected
        '
        Me.cmdZoomToSelected.Name = "cmdZoomToSelected"
        Me.cmdZoomToSelected.Size = New System.Drawing.Size(209, 22)
        Me.cmdZoomToSelected.Text = "Zoom To ..."
        '
        'mnuCalculateDistanceDifference
        '
        Me.mnuCalculateDistanceDifference.Name = "mnuCalculateDistanceDifference"
        Me.mnuCalculateDistanceDifference.Size = New System.Drawing.Size(209, 22)
        Me.mnuCalculateDistanceDifference.Text = "&Show Distance Difference"
        '
        'mnuCalculateTimeSpan
        '
        Me.mnuCalculateTimeSpan.Name = "mnuCalculateTimeSpan"
        Me.mnuCalculateTimeSpan.Size = New System.Drawing.Size(209, 22)
        Me.mnuCalculateTimeSpan.Text = "&Calculate Total Time Span"
        '
        'mnuShowElevationPlot
        '
        Me.mnuShowElevationPlot.Name = "mnuShowElevationPlot"
        Me.mnuShowElevationPlot.Size = New System.Drawing.Size(209, 22)
        Me.mnuShowElevationPlot.Text = "&Show Elevation Plot"
        '
        'mnuDirectionContext
        '
        Me.mnuDirectionContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHideDirection})
        Me.mnuDirectionContext.Name = "mnuDirectionContext"
        Me.mnuDirectionContext.Size = New System.Drawing.Size(100, 26)
        '
        'mnuHideDirection
        '
        Me.mnuHideDirection.Name = "mnuHideDirection"
        Me.mnuHideDirection.Size = New System.Drawing.Size(99, 22)
        Me.mnuHideDirection.Text = "&Hide"
        '
        'tmrListSelectionActions
        '
        Me.tmrListSelectionActions.Interval = 50
        '
        'tmrStopLocator
        '
        Me.tmrStopLocator.Interval = 350
        '
        'conMapOptions
        '
        Me.conMapOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPlacePoint, Me.mnuZoomHere, Me.ToolStripSeparator21, Me.mnuCopyCoordinatesFromMap, Me.mnuOpenPhotoDatabase, Me.mnuExactSpot, Me.ToolStripSeparator32, Me.mnuSetAsHomeLocation, Me.ToolStripSeparator18, Me.mnuDeleteTracks, Me.ToolStripSeparator12, Me.mnuExitContextMenu})
        Me.conMapOptions.Name = "conMapOptions"
        Me.conMapOptions.Size = New System.Drawing.Size(270, 204)
        '
        'mnuPlacePoint
        '
        Me.mnuPlacePoint.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.mnuPlacePoint.Name = "mnuPlacePoint"
        Me.mnuPlacePoint.Size = New System.Drawing.Size(269, 22)
        Me.mnuPlacePoint.Text = "Place Search Point"
        '
        'mnuZoomHere
        '
        Me.mnuZoomHere.Image = CType(resources.GetObject("mnuZoomHere.Image"), System.Drawing.Image)
        Me.mnuZoomHere.Name = "mnuZoomHere"
        Me.mnuZoomHere.Size = New System.Drawing.Size(269, 22)
        Me.mnuZoomHere.Text = "Zoom Here ..."
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(266, 6)
        '
        'mnuCopyCoordinatesFromMap
        '
        Me.mnuCopyCoordinatesFromMap.Image = CType(resources.GetObject("mnuCopyCoordinatesFromMap.Image"), System.Drawing.Image)
        Me.mnuCopyCoordinatesFromMap.Name = "mnuCopyCoordinatesFromMap"
        Me.mnuCopyCoordinatesFromMap.Size = New System.Drawing.Size(269, 22)
        Me.mnuCopyCoordinatesFromMap.Text = "Copy Coordinates"
        '
        'mnuOpenPhotoDatabase
        '
        Me.mnuOpenPhotoDatabase.Image = CType(resources.GetObject("mnuOpenPhotoDatabase.Image"), System.Drawing.Image)
        Me.mnuOpenPhotoDatabase.Name = "mnuOpenPhotoDatabase"
        Me.mnuOpenPhotoDatabase.Size = New System.Drawing.Size(269, 22)
        Me.mnuOpenPhotoDatabase.Text = "Open Photo Database"
        '
        'mnuExactSpot
        '
        Me.mnuExactSpot.Image = CType(resources.GetObject("mnuExactSpot.Image"), System.Drawing.Image)
        Me.mnuExactSpot.Name = "mnuExactSpot"
        Me.mnuExactSpot.Size = New System.Drawing.Size(269, 22)
        Me.mnuExactSpot.Text = "Show visiting history for this location"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(266, 6)
        '
        'mnuSetAsHomeLocation
        '
        Me.mnuSetAsHomeLocation.Image = My.Resources.Resources.Home
        Me.mnuSetAsHomeLocation.Name = "mnuSetAsHomeLocation"
        Me.mnuSetAsHomeLocation.Size = New System.Drawing.Size(269, 22)
        Me.mnuSetAsHomeLocation.Text = "Set As Home Location"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(266, 6)
        '
        'mnuDeleteTracks
        '
        Me.mnuDeleteTracks.Name = "mnuDeleteTracks"
        Me.mnuDeleteTracks.Size = New System.Drawing.Size(269, 22)
        Me.mnuDeleteTracks.Text = "Hide Tracks"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(266, 6)
        '
        'mnuExitContextMenu
        '
        Me.mnuExitContextMenu.Image = My.Resources.Resources.Close
        Me.mnuExitContextMenu.Name = "mnuExitContextMenu"
        Me.mnuExitContextMenu.Size = New System.Drawing.Size(269, 22)
        Me.mnuExitContextMenu.Text = "Exit menu"
        '
        'dragDropDelayer
        '
        Me.dragDropDelayer.Interval = 10
        '
        'mnuLocationOptions
        '
        Me.mnuLocationOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSetCurrentHome})
        Me.mnuLocationOptions.Name = "mnuLocationOptions"
        Me.mnuLocationOptions.Size = New System.Drawing.Size(253, 26)
        '
        'mnuSetCurrentHome
        '
        Me.mnuSetCurrentHome.Name = "mnuSetCurrentHome"
        Me.mnuSetCurrentHome.Size = New System.Drawing.Size(252, 22)
        Me.mnuSetCurrentHome.Text = "Set current map position as home"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.layMain)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.statusbar)
        Me.Controls.Add(Me.menubar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.menubar
        Me.MinimumSize = New System.Drawing.Size(450, 450)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = " Photo GPS Extract 9.0"
        Me.menubar.ResumeLayout(False)
        Me.menubar.PerformLayout()
        CType(Me.boxPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.statusbar.ResumeLayout(False)
        Me.statusbar.PerformLayout()
        CType(Me.boxDirection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPreviewPopup.ResumeLayout(False)
        Me.mnuMarkerContext.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.layMain.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.mnuExplorerContext.ResumeLayout(False)
        Me.mnuPhotoNavigatorSelection.ResumeLayout(False)
        Me.mnuDirectionContext.ResumeLayout(False)
        Me.conMapOptions.ResumeLayout(False)
        Me.mnuLocationOptions.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
