Imports System.Threading
Imports System.IO
Imports System.Drawing.Drawing2D
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Properties"
    Private Property useFilteredPolygonMode As Boolean = False

    Private Property databaseWindowIsLoaded As Boolean
    Private WithEvents polygonProcessor As frmPolygon = Nothing 'pointer to the polygon form when it is open
    Private Property currentVersion As Date = New DateTime(2024, 4, 1)
    Private WithEvents OSM As New MapControl 'online map control
    Private Property tmpStopTriggeringListSelectionActions As Boolean = False 'helper variable to ignore processing of item selection events
    Private boxPreviewDimensions As New Size(0, 0) 'the size of the preview image
    Private Property formWasMaximized As Boolean

    Private mPhotoDatabase As New PhotoDatabase 'the photo database with an open validation and which includes time-offset and sharpness values

    Private WithEvents mapData As New Photo_Collection 'here goes the database with opened photos

    Private photoListService As New PhotoListActions(mapData.getPhotos)

    Private Property quickLoaderEnabled As Boolean

    Private Property fovGUID As String = "" 'this pointer holds the ID of the Field Of View polygon which is now on the map
    Private previewFileName As String = String.Empty 'filename of the image shown in the preview window
    Private lastBearing1 As Double = -1
    Private lastBearing2 As Double = -1
    Private loadedFromShell As Boolean = True
    Private previewGUID As String = String.Empty
    Private readDirectory As New List(Of PhotoInfo)
    Private loadedThumbs As New Generic.Dictionary(Of String, Image)
    Private WithEvents simComm As New SimulationCommunicator
    Private cameraSimulationState As SIMULATE_CAMERA = SIMULATE_CAMERA.IDLE
    Private horizonGUID As String = ""

    Private MarkerMovingGUID As String = "" 'holds the Marker ID of a marker that was moved while the map is loading
    Private recentlyUsedFiles As New RecentFiles
    Private batchExtractorFolder As String = String.Empty
    Private WithEvents IP As IPC = New IPC
    Private currentSelectedShape As Integer = -1 'the number of the currently selected shape in the shapes data reader
    Private gpxTrackFilename As String = String.Empty
    Private gpxTrackUtcTime As New Date(0)

    'thumbnail loading lists
    Private activeThumbnails As New Dictionary(Of String, Integer) 'GUID, index
    Private currentThumbNailRequests As New List(Of String) 'array containing those GUIDs that are currently being loaded by the thread (a GUID is deleted from the list when the BGW calls back)
    Private pendingThumbnailRequests As New List(Of String) 'array containing GUIDs that are queued to be loaded once the BGW is idle

    'autocrash reporting
    Private errorStatistics As New List(Of Date) 'new crash reporting

    ''' <summary>
    ''' A fixed "." separator keeps coordinate text independent of the user's regional number
    ''' format.
    ''' </summary>
    Dim GPSdecSeparator As New System.Globalization.NumberFormatInfo

    Private Property lastPhotoAdded As PhotoInfo = Nothing

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Function passExternalData() As List(Of PhotoInfo)
        Return mapData.getPhotos
    End Function

    Public Function passSelectedPhoto() As PhotoInfo
        Return mapData.currentPhoto
    End Function

    Private Sub setContextMenuOptions()
        mnuGpxTrack.Visible = My.Settings.gpx_track_integration_enabled
    End Sub

    Private Sub setMainMenuOptions()
        mnuDirectionIndication.Checked = My.Settings.showDirection
        mnuPreviewImage.Checked = My.Settings.showPicture
        ToolStripSeparator33.Visible = My.Settings.gpx_track_integration_enabled
        mnuShowTemperature.Visible = My.Settings.gpx_track_integration_enabled
        mnuOpenTrackLog.Enabled = My.Settings.gpx_track_integration_enabled
    End Sub

    ''' <summary>
    ''' The maximized state is stored before Save so loadFormLocation can restore it on the next
    ''' start.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Debug.print("Form closing event generated")
        My.Settings.applicationIsMaximized = (Me.WindowState = FormWindowState.Maximized)
        My.Settings.Save()
        closeGMap()
    End Sub

    Private Sub initShell()
        'initialize the shell integration
        Dim SH As New ShellIntegration("PGE")
        SH.extensions = getShellExtensions()
        ' Extensions are always disabled first and re-enabled only when the setting is on.
        If My.Settings.general_use_shell_context Then
            SH.disableAllShellExtensions()
            SH.enableAllShellExtensions()
        Else
            SH.disableAllShellExtensions()
        End If
    End Sub

    ''' <summary>
    ''' ByRef clamps the caller's variable itself, e.g. -5 becomes 0. Zero and positive values are
    ''' kept.
    ''' </summary>
    Private Sub higherThanZero(ByRef value As Integer)
        value = Math.Max(value, 0)
    End Sub

    Private Sub loadFormLocation()
        With My.Settings
            Dim top = .applicationTop
            Dim left = .applicationLeft
            Dim width = .applicationWidth
            Dim height = .applicationHeight

            'assert to have higher than zero values
            higherThanZero(top)
            higherThanZero(left)
            higherThanZero(width)
            higherThanZero(height)

            If top > My.Computer.Screen.WorkingArea.Height Then
                top = 0
            End If
            If left > My.Computer.Screen.WorkingArea.Width Then left = 0

            'assign the new values
            Me.Width = width
            Me.Height = height
            Me.Top = top
            Me.Left = left

            'initialize the Anchor functionality which stretches the objects in form
            oldwidth = Me.Width 'store old form size
            newwidth = Me.Width 'do the same for the new form size

            'maximize the application if applicable
            If My.Settings.applicationIsMaximized Then Me.WindowState = FormWindowState.Maximized
        End With
    End Sub

    ''' <summary>
    ''' Checks if the configured ExifTool executable has a valid name and extension
    ''' </summary>
    ''' <remarks></remarks>
    Private Function checkExifTools() As Boolean
        'check if the filename has the correct extension and a valid name
        Dim filename = My.Settings.exifTool_executable.Trim.ToUpper
        ' Contains is case-sensitive, so both parts are compared in upper case. A path such as
        ' C:\Tools\ExifTools.exe passes.
        If Path.GetFileName(filename).Contains("EXIFTOOLS") And Path.GetExtension(filename).ToUpper = ".EXE" Then
            Return True
        Else
            Return False 'we have to download/select the correct version
        End If
    End Function

    Private Sub setPhotoDatabase()
        With mPhotoDatabase
            'initialize the photo database
            mPhotoDatabase.setPhotoRootDirectory(My.Settings.photodatabase_root)
            mPhotoDatabase.loadDatabase()
        End With
    End Sub

    'add handlers to parts of the forms
    Private Sub addHandlers()
        AddHandler mnuPreviewS.Click, AddressOf imageSizePopupHandler 'add a handler to change the quality of the preview image
        AddHandler mnuPreviewM.Click, AddressOf imageSizePopupHandler
        AddHandler mnuPreviewL.Click, AddressOf imageSizePopupHandler
    End Sub

    Private Sub setStatusBarMenus()
        mnuLocation.Text = NO_LOCATION
        mnuLocation.Enabled = False
        mnuElevation.Text = NO_ELEVATION
        mnuElevation.Enabled = False
        mnuDirection.Enabled = False
        mnuDirection.Text = NO_DIRECTION
        mnuExif.Enabled = False
        lblWarning.Text = String.Empty
        clearWarning()
        lblKeyNotification.Visible = False
    End Sub

    Private Sub setFormProperties()
        'set the form properties
        Me.KeyPreview = True
        Me.Text = String.Format("Photo GPS Extract")
        initialTitleText = Me.Text
    End Sub

    Private Sub registerSingleInstanceListener()
        'start the listener to see if other instances of PGE are launched
        IP.runIPCserver()
    End Sub

    Private Sub setupPreviewBox()
        'set the displayed image size from the parameters
        previewSize = My.Settings.preview_size

        'hide the preview components
        boxDirection.Visible = False
        boxPreview.Visible = False

        'set the last known position
        boxPreview.Left = My.Settings.preview_locationX
        boxPreview.Top = My.Settings.preview_locationY

        mnuShowTemperature.Checked = My.Settings.usePreviewTemperature
        ' This runs once per load. A second call would attach each preview size handler again, so
        ' every click would run it twice.
        addHandlers()
    End Sub

    Private Sub setupPhotoNavigator()
        'manipulate the photo_nav window
        mnuPhotoNavigator.Text = TXT_NO_FILE_LOADED
        mnuPhotoNavigator.Enabled = False
        mnuCloseAllPhotos.Enabled = False
    End Sub

    Private Sub longOperationStarted(enable As Boolean)
        If enable Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Else
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub initializePhotoExplorer()
        'configure the listview
        With lstPhotoExplorer
            .View = View.LargeIcon
            .GridLines = True
            .HideSelection = False
            .FullRowSelect = True
            ' The single column spans the current client width.
            .Columns.Add(String.Empty, lstPhotoExplorer.ClientSize.Width, HorizontalAlignment.Left) 'a single column
            ' In virtual mode the list view shows no items of its own. A size of 0 keeps it empty
            ' until a count is set.
            .VirtualMode = True
            .VirtualListSize = 0
        End With

        'clear the active thumbnails
        activeThumbnails.Clear()

        'clear the thumbmails
        photoExplorerImages.Images.Clear()
        ' After Clear the count is always zero, so the cancel image always lands at index 0.
        If photoExplorerImages.Images.Count = 0 Then
            photoExplorerImages.Images.Add(My.Resources.cancel)
        End If

        'set the photoExplorerSpacing
        setPhotoExplorerSpacing()
    End Sub

    Private Sub configurePhotoViewer()
        ' Calls from another thread are marshalled to the UI thread. Invoke blocks until the
        ' configuration has run there.
        If Me.InvokeRequired Then
            Dim d As Action = AddressOf configurePhotoViewer
            Me.Invoke(d)
        Else
            If My.Settings.usePhotoExplorerThumbnails Then 'show the PhotoViewer image
                lstPhotoExplorer.View = View.LargeIcon
                mnuExplorerListView.Checked = False
                mnuExplorerThumbnailView.Checked = True
            Else 'hide the PhotoViewer image
                lstPhotoExplorer.View = View.Details
                mnuExplorerListView.Checked = True
                mnuExplorerThumbnailView.Checked = False
            End If

            'make the explorer window visible (last element so the rest will be configured while waiting for the user to see this window)
            layMain.ColumnStyles.Item(0).Width = 160
            lstPhotoExplorer.Visible = True
        End If
    End Sub

    'handles upgrade of the settings of a previous version
    Private Sub checkApplicationSettings()
        With My.Settings
            ' The flag is cleared after Upgrade, which copies the previous version's values, and
            ' is then saved so the migration runs once.
            If .upgradeRequired Then
                Debug.print("Upgraded all program settings")
                'auto upgrade
                My.Settings.Upgrade()
                .upgradeRequired = False
                .Save()
            End If
        End With
    End Sub

    Private Sub updatePhotoCount()
        'set the photo count
        lblPhotoCount.Text = String.Format("Opened: {0}", mapData.getPhotos.Count)
    End Sub

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'force preview box invisible
        boxDirection.Visible = False
        boxPreview.Visible = False
        mnuUpdatesAreAvailable.Visible = False

        'initialize the draggeable box (to drag on the map with the measuring function)
        dragboxManager = New DraggeablePictureBox(Panel1)

        'allow dropping events
        Me.AllowDrop = True

        'needed for searching on Openstreetmap and making a Web-request
        GPSdecSeparator.NumberDecimalSeparator = "."

        Tools.SetCueText(inpFindCity, "find location, city, ...")

        ' Settings are upgraded first so every later step reads the migrated values.
        checkApplicationSettings()
        setFormProperties()
        registerSingleInstanceListener()
        initShell()
        readRecentFiles()
        setStatusBarMenus()
        loadFormLocation()
        setPhotoDatabase()
        setupPhotoNavigator()          'done here because the form and controls should be present
        setMainMenuOptions()
        setContextMenuOptions()
        initializePhotoExplorer()          'start dot net data listview here
        configurePhotoViewer()

        'setup the preview image box
        setupPreviewBox()
        setPreviewImagesMenuItems()
        updatePhotoCount()

        WindowActivator.setTitle(Me.Text)

        'get the HGT data file
        SensorDatabase.getFile()

        'sort the windows
        Me.boxPreview.BringToFront()

        'initialize the online map
        OSM.initialize(GMapControl1)
        setGoogleMapOptions()

        'check for updates if enabled
        testUpdatesIfNecessary()
    End Sub

    Private Sub setGoogleMapOptions()
        If My.Settings.useGoogleMaps Then
            mnuGoogle.Visible = True
        Else
            mnuGoogle.Visible = False
        End If
    End Sub

    Private Sub testUpdatesIfNecessary()
        If My.Settings.autoUpdates Then
            'verify the date
            With My.Settings.lastUpdateCheck
                ' Subtracting raw ticks gives the time since the last check, e.g. 8 days ago gives
                ' 8.0 and starts the worker. A lastUpdateCheck in the future gives a negative
                ' span, so no check runs.
                Dim datediff As New TimeSpan(Date.Now.Ticks - .Ticks)
                If datediff.TotalDays >= 7 Then
                    bgUpdateChecker.RunWorkerAsync()
                End If
            End With
        End If
    End Sub

    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        'this event is triggered when the form is shown

        'mark the form as loaded
        formIsLoaded = True

        'read the commandline
        Dim cmdLine As String = getCommandLine().Trim
        ' Debug output is only enabled when "/DEBUG" is the whole command line.
        If cmdLine.ToUpper.Trim = "/DEBUG" Then
            Debug.print("Enabling DEBUG Writer")
            Debug.externalSave = True
            Debug.doInitialize()
        End If
        Dim cleanString = cmdLine.ToUpper
        Dim latitude As Double = 0
        Dim longitude As Double = 0
        ' The command line is tried as a coordinate pair first. The file and folder checks below
        ' still run afterwards.
        If coordinate.tryConverseDual(cleanString, latitude, longitude) Then
            'show the coordinates in the enter-coordinates dialog
            Using frm As New frmEnterCoordinates(False)
                frm.defaultText = cmdLine.ToUpper
                frm.ShowDialog()
                If frm.selectedLocation IsNot Nothing Then navigateToCoordinates(frm.selectedLocation, True)
            End Using
        End If

        'the commandline is a generic one
        If Not My.Settings.disableMapFeatures Then
            'check if the google-maps default function is enabled (skip in case of an cmndline import)
            If cmdLine = String.Empty And My.Settings.autoUpdates Then
                'if updates have been checked anytime after today minus 7 days, skip the check
                Dim testDate = My.Settings.lastUpdateCheck()
                ' Math.Abs makes a stored date more than 168 hours in either direction count as
                ' stale. Form_Load has already run testUpdatesIfNecessary against the old date, so
                ' stamping Now here only affects the next start.
                If Math.Abs(DateDiff("h", testDate, Date.Now)) > 7 * 24 Then
                    'there will be an update check if possible
                    My.Settings.lastUpdateCheck = Date.Now
                End If
            End If

            'test for opening the application with an external image
            If File.Exists(cmdLine) Then
                ' A project file replaces everything already open, so all datasets are closed
                ' before loading. The batch loader only runs when loadMapXML returns a list.
                If Path.GetExtension(cmdLine.ToUpper.Trim) = ".PGE9" Then
                    'load project file from disk
                    'open the project
                    closeAllOpenFiles(False) ''close all GPS datasets

                    Dim photos = loadMapXML(cmdLine)
                    If photos IsNot Nothing Then
                        'start downloading the files
                        googleMapsBatchLoader(photos)
                    End If
                Else
                    'open the file as a coordinate
                    loadedFromCmdLine = True 'tell the system to read wait for all actions to finish, then write out the location to the default starting location
                    showLocationOnMap(cmdLine, False)
                End If
            ElseIf Directory.Exists(cmdLine) Then
                runBatchForFolder(cmdLine)
            End If
        End If
    End Sub

    Public Sub externalLoader(cmdLineArg As String)
        'processes the input and performs the opening of an image, map or batch process
        cmdLineArg = cmdLineArg.Trim
        If File.Exists(cmdLineArg) AndAlso Path.GetExtension(cmdLineArg.ToUpper) = ".PGE9" Then
            'the name belongs to a map file, which replaces the photos that are open
            closeAllOpenFiles(False)
            Dim photos = loadMapXML(cmdLineArg)
            If photos IsNot Nothing Then googleMapsBatchLoader(photos)
        ElseIf File.Exists(cmdLineArg) Then
            'the name belongs to an existing file, open an image
            loadedFromCmdLine = True 'tell the system to wait for all actions to finish, then write out the location to the default starting location
            showLocationOnMap(cmdLineArg, False)
        ElseIf Directory.Exists(cmdLineArg) Then
            ' Only Yes opens the batch extractor. No and Cancel leave the folder unopened.
            If MsgBox("Do you want to analyze this folder with the Exif Batch Extractor?", vbDefaultButton3 + vbQuestion + vbYesNoCancel, "Open Folder?") = vbYes Then
                ' The folder is stored before the dialog opens.
                batchExtractorFolder = cmdLineArg
                Using FRMbatchExtractor As New frmBatchExtractor
                    FRMbatchExtractor.defaultDirectory = batchExtractorFolder
                    FRMbatchExtractor.ShowDialog()
                End Using
            End If
        End If
    End Sub

    Private Sub writeRecentFiles()
        My.Settings.recentFileList = recentlyUsedFiles.getFileList
    End Sub

    Private Sub readRecentFiles()
        mnuRecentFiles.Enabled = My.Settings.gui_keep_recent_files
        Dim filelist As String = My.Settings.recentFileList
        recentlyUsedFiles.deleteAll()
        recentlyUsedFiles.setFileList(filelist)
        'fill the menu
        fillRecentlyFilesMenu()
    End Sub

    Public Sub fillRecentlyFilesMenu()
        mnuRecentFiles.DropDownItems.Clear()

        Dim files() As String = recentlyUsedFiles.getFiles

        Dim itemCount As Integer = 0
        For Each file As String In files
            itemCount += 1
            ' The "{0:00}. " prefix is what recentlyMenuItemClick reads back as the entry number
            ' from the first two characters. Changing this format breaks that parsing, and two
            ' digits allow at most 99 entries.
            mnuRecentFiles.DropDownItems.Add(String.Format("{0:00}. {1}", itemCount, recentlyUsedFiles.getCompactFileName(file)), Nothing, AddressOf recentlyMenuItemClick)
        Next
        mnuRecentFiles.DropDownItems.Add(New ToolStripSeparator)
        mnuRecentFiles.DropDownItems.Add("Clear List", Nothing, AddressOf clearMenuClick)
        ' The last item is always "Clear List", so it is disabled when there are no files to
        ' clear.
        If itemCount = 0 Then
            mnuRecentFiles.DropDownItems(mnuRecentFiles.DropDownItems.Count - 1).Enabled = False
        End If
    End Sub

    Private Sub recentlyMenuItemClick(sender As Object, e As EventArgs)
        Try
            ' Val of the two-digit prefix gives a 1-based number, e.g. "03. photo.jpg" gives 3.
            ' getFile and setFirstFile receive this number as is, while deleteAt below receives
            ' number - 1.
            Dim number As Integer = Val(Mid(CType(sender, ToolStripMenuItem).Text, 1, 2))
            Dim filename As String = recentlyUsedFiles.getFile(number)
            If File.Exists(filename) Then
                'shift the recently used files again
                recentlyUsedFiles.setFirstFile(number)

                'write the result to disk
                writeRecentFiles()
                fillRecentlyFilesMenu()

                'open the recently used file
                disableRecentlyFileAdding = True
                showLocationOnMap(filename, False)
            Else
                ' A missing file is only removed from the list when the user answers Yes.
                If MsgBox("The specified file does not exist any more! Delete it from the list?", vbDefaultButton3 + vbQuestion + vbYesNoCancel, "File doesn't exist. Delete it?") = vbYes Then
                    'the file has to be deleted from the recent file list
                    recentlyUsedFiles.deleteAt(number - 1)

                    'save and update the change
                    writeRecentFiles()
                    fillRecentlyFilesMenu()
                End If
            End If
        Catch ex As Exception
            MsgBox("An error occured while loading the file: " & ex.Message, vbCritical, "Unable to load file")
        End Try
    End Sub

    Private Sub clearMenuClick(sender As Object, e As EventArgs)
        If MsgBox("Are you sure you want to clear the list with all recenty used files?", vbDefaultButton3 + vbQuestion + vbYesNoCancel, "Clear all recently used files?") = vbYes Then
            'clear all the files
            recentlyUsedFiles.deleteAll()

            'save the changed files
            writeRecentFiles()

            'update and recreate the labels
            readRecentFiles()
            fillRecentlyFilesMenu()
        End If
    End Sub

    ''' <summary>
    ''' GetProcessesByName includes this process, so UBound &gt; 0 means at least two processes
    ''' share this name.
    ''' </summary>
    Function PrevInstance() As Boolean
        'option 1, returns True
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            PrevInstance = True
        Else
            PrevInstance = False
        End If
    End Function

    ''' <summary>
    ''' Requires d.ToString to have a fractional part after a period. For 2.5 the buffer is 10 and
    ''' the decimal part 5, their greatest common divisor is 5, and the result is "2 1/2". For 0.125
    ''' it is "0 1/8".
    ''' </summary>
    Function GetFraction(d As Double) As String
        Dim MyDecBuffer As Integer = 1 * 10 ^ (d.ToString.Split(".")(1).Length)
        Dim MyDecPart As Integer = CInt(d.ToString.Split(".")(1))

        'reduce fraction using Euclid's algorithm
        Dim t1 As Integer = MyDecPart
        Dim t2 As Integer = MyDecBuffer
        ' Euclid's loop leaves the greatest common divisor of the decimal part and the buffer in
        ' t1.
        While t2 <> 0
            Dim t3 As Integer = t2
            t2 = t1 Mod t2
            t1 = t3
        End While

        Dim MyIntPart As String = d.ToString.Split(".")(0)

        Return MyIntPart & " " & (MyDecPart / t1) & "/" & (MyDecBuffer / t1)
    End Function

    'conver decimal into a fraction
    Function Dec2Frac(f As Double) As String
        Dim top As Long = 1
        Dim bot As Long = 1
        Dim v As Double = top / bot

        ' The fraction is searched by stepping top and bot until their quotient equals f exactly.
        ' For f = 0.75 it ends at "3/4" after bot reaches 4 and top is reset to CLng(0.75 * 4) =
        ' 3.
        While v <> f
            If v < f Then
                'increase top
                top = top + 1
            Else
                'increase bottom
                bot = bot + 1
                ' Optimise next step
                'correct to integer part of f*bot
                top = CLng(f * bot)
            End If
            v = top / bot
        End While
        Dec2Frac = CStr(top) & "/" & CStr(bot)
    End Function

    ''' <summary>
    ''' Each argument is prefixed with a space, so callers trim the result. A path split into
    ''' several arguments is rejoined with single spaces.
    ''' </summary>
    Private Function getCommandLine() As String
        'retrieve the commandline of PGE
        Dim commandline As String = String.Empty
        For Each i As String In My.Application.CommandLineArgs
            commandline &= " " & i
        Next
        Return commandline
    End Function

    Public Sub activateMainForm()
        'shows the main form
        If Not Me.Visible Then
            Me.Visible = True
        End If

        'restore minimized window
        If Me.WindowState = FormWindowState.Minimized Then
            ' formWasMaximized decides whether a minimized window comes back maximized or normal.
            If formWasMaximized Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal
            End If
        End If

        Me.Activate() 'focus the main window
        WindowActivator.activateMe()
    End Sub

    ''' <summary>
    ''' loads an image for the database as file
    ''' </summary>
    Private Sub mnuOpenImage_Click(sender As Object, e As EventArgs) Handles mnuOpenImage.Click, tabOpenPhoto.Click
        ' Create an instance of the OpenFileDialog class
        Using opnDialog = New OpenFileDialog()

            With opnDialog
                ' Set the OpenFileDialog properties
                .FileName = String.Empty ' Clear the filename (for the dialog)
                .CheckFileExists = True
                .CheckPathExists = True
                .Multiselect = True
                .Filter = "Image Files|" & Tools.getFileDialogExtensions()

                ' Show the OpenFileDialog and check if a file was selected
                If .ShowDialog() = DialogResult.OK Then
                    ' A count of 0 matches no case, so nothing is opened.
                    Select Case .FileNames().Count
                        Case 1
                            'open the file as normal
                            loadedFromCmdLine = False 'do not wait to finish adding the file, continue with the next image
                            showLocationOnMap(.FileName, False)
                        Case Is > 1
                            'there are multiple files selected, bind the batch extractor to the default app if the user allows this
                            runBatchForFileList(.FileNames.ToList)
                    End Select
                End If
            End With
        End Using
    End Sub

    Private Sub mnuAbout_Click(sender As Object, e As EventArgs) Handles mnuAbout.Click
        'open the About form
        Using frmAbout As New frmAbout(currentVersion)
            frmAbout.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Requires mapData.currentPhoto to be set. Clipboard.SetText throws on an empty string.
    ''' </summary>
    Private Sub cmdCopyLatitude_Click(sender As Object, e As EventArgs) Handles mnuCopyLatitude.Click, MnuCopyLatitude2.Click
        'place the formatted latitude coordinates on the clipboard as text
        My.Computer.Clipboard.SetText(mapData.currentPhoto.getFormattedLatitude(My.Settings.GPS_Format, False))
    End Sub

    ''' <summary>
    ''' Requires mapData.currentPhoto to be set. Clipboard.SetText throws on an empty string.
    ''' </summary>
    Private Sub cmdCopyLongitude_Click(sender As Object, e As EventArgs) Handles cmdCopyLongitude.Click, mnuCopyLongitude.Click
        'place the formatted longitude coordinates on the clipboard as text
        My.Computer.Clipboard.SetText(mapData.currentPhoto.getFormattedLongitude(My.Settings.GPS_Format, False))
    End Sub
End Class
