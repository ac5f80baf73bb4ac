' Holds the state shared by the main window's event handlers: map and photo bookkeeping,
' measurement and drag flags, lookup parameters, display constants, and a native hook for
' adjusting a list view's icon spacing. Every member here is a field, constant or external
' declaration, so each value lives as long as the form and starts at its type's default unless it
' is initialised on its own line.
Option Explicit On
Option Strict On
Imports System.IO
Imports System.Globalization
Imports System.IO.Compression
Imports System.ComponentModel
Imports System.Threading
Imports System.Security.AccessControl
Imports System.Runtime.InteropServices
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private frmTracks As frmTrackDatabase
    ''' <summary>
    ''' At class level a bare Dim declares a Private field, so this and the other Dim fields are
    ''' visible only inside frmMain.
    ''' </summary>
    Dim dragboxManager As DraggeablePictureBox
    Private Const MAX_DATABASE_AGE As Integer = 7
    Dim previewTemperature As Double
    Private frm_noDirections As frmNoDirection
    Dim formIsLoaded As Boolean
    Dim useFOV As Boolean
    Dim currentFOV As Double
    Dim currentAngle As Double
    Dim currentMeasuringGUID As String
    Dim doRefreshRequest As Boolean
    Dim dynamicCardIsLoaded As Boolean
    Dim initialTitleText As String
    Dim previewAngleToolsEnabled As Boolean
    Dim angleFOV As Double 'Angle of view
    Dim currentReference As PhotoInfo
    Dim documentPending As Boolean
    Dim loadedPhotoList As List(Of PhotoInfo)
    Dim waitForMarkerID As String
    Dim pageJavaWaiter As Boolean
    Private Const TIMEOUT_MAP_LOADING As Integer = 5000
    Const AVERAGE_HUMAN_HEIGHT As Double = 1.7
    Dim horizonVisible As Boolean
    Dim originalMarkerMovingDirection As Double
    Dim requestLatitude As Double
    Dim requestLongitude As Double
    Dim isRequestedPageLoad As Boolean
    Private Const MAX_LOADED_IMAGES As Integer = 5000
    ''' <summary>
    ''' Multiplying a length in feet by this gives metres, so 1000 ft × 0.3048 = 304.8 m; dividing
    ''' metres by it converts back.
    ''' </summary>
    Private Const METER_PER_FEET As Double = 0.3048
    Dim disableRecentlyFileAdding As Boolean
    ''' <summary>
    ''' As a Const this is fixed at compile time, so changing it means rebuilding rather than
    ''' flipping a runtime setting.
    ''' </summary>
    Private Const ALLOW_ELEVATION_LOOKUP As Boolean = True
    ''' <summary>
    ''' These three fixed texts name a missing location, elevation or direction.
    ''' </summary>
    Private Const NO_LOCATION As String = "Location N/A"
    Private Const NO_ELEVATION As String = "Elevation N/A"
    Private Const NO_DIRECTION As String = "Direction N/A"
    Private Const DEFAULT_DIRECTION As Integer = 0
    Dim loadedFromCmdLine As Boolean
    Dim temporaryAllowAllURLs As Boolean
    Private Const TXT_NO_FILE_LOADED As String = "No photo loaded"
    Private elevationLookupPhoto As PhotoInfo
    Dim temperatureFinderUtcDate As Date
    Dim temperatureFinderFilename As String
    Dim temperatureFinderGUID As String
    Const MIN_VIEWABLE_HORIZON As Double = 0.1
    ''' <summary>
    ''' ListView messages are numbered upward from LVM_FIRST, so LVM_SETICONSPACING works out to
    ''' &amp;H1000 + 53 = &amp;H1035 (4149).
    ''' </summary>
    Private Const LVM_FIRST As Integer = &H1000
    Private Const LVM_SETICONSPACING As Integer = LVM_FIRST + 53
    ''' <summary>
    ''' Both wParam and lParam are Integer, so for LVM_SETICONSPACING the horizontal spacing goes in
    ''' the low word of lParam and the vertical spacing in the high word.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto)>
    Private Shared Function SendMessage(ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function
    Dim selectionChangedFromMap As Boolean
    Dim distanceLineShownFromExplorer As Boolean
    Dim waitsForPhysicalMarker As Boolean
    Dim waitsForDirectionLineChange As Boolean
    Dim physicalMarker As PhotoInfo
    Dim physicalDistance As Double
    Dim previewSize As formats
    Dim oldwidth As Integer
    Dim newwidth As Integer
    Dim temperatureFinderPosition As coordinate
    ''' <summary>
    ''' This is the only Boolean field given an initial value; all the others start False.
    ''' </summary>
    Dim mapLoaderIsAvaiable As Boolean = True
    Dim TrackSelectionMode As Boolean
    Dim currentPhotoGUID As String
    Dim temperatureIsAvailable As Boolean
    Dim dragPoint As Point
    Dim dragging As Boolean
    Dim mouseClicked As Boolean
    ''' <summary>
    ''' The two measurement points are Point structures, so they hold (0,0) rather than Nothing
    ''' until assigned, and the pixel height and width are whole-pixel Integers.
    ''' </summary>
    Dim heightMeasurementClickLevel As Integer
    Dim heightMeasurementPointA As Point
    Dim heightMeasurementPointB As Point
    Dim heightMeasurementPixelHeight As Integer
    Dim heightMeasurementPixelWidth As Integer
    Dim heightMeasurmentClickLock As Boolean
    Dim heightMeasurementLineDraggingA As Boolean
    Dim heightMeasurementLineDraggingB As Boolean
    Dim heightMeasurementToggle As Boolean
    Dim verticalFov As Double
    Dim previewboxWasDragged As Boolean
    Dim extractor_processing_file As FileInfo
    Dim isEnabled As Boolean
    Dim myMeasuringForm As frmMeasuring
    Dim frmHistory As frmHistoryViewer
    Dim filesOrPaths As List(Of String)
    ''' <summary>
    ''' Unlike loadedPhotoList and filesOrPaths, this list is created along with the form, so it is
    ''' not Nothing at first and items can be added without a prior New.
    ''' </summary>
    Dim myPolygon As New List(Of coordinate)
    ''' <summary>
    ''' Container that the designer pattern uses for components that are disposed together with the
    ''' form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these items, and assigning a new object to one of
    ''' these fields moves those handlers onto it.
    ''' </summary>
    Friend WithEvents mnuSelectPhotosByMouse As ToolStripMenuItem
    Friend WithEvents mnuListOfFolders As ToolStripMenuItem
    Friend WithEvents tabOpenPhotoDatabase As ToolStripButton
    Friend WithEvents ToolStripSeparator33 As ToolStripSeparator
    Friend WithEvents mnuShowPlaceHistory As ToolStripMenuItem
    Friend WithEvents mnuExactSpot As ToolStripMenuItem
    Friend WithEvents mnuTrack As ToolStripMenuItem
    Friend WithEvents mnuOpenTrackDatabase As ToolStripMenuItem
    Friend WithEvents mnuLoadTrackToMap As ToolStripMenuItem
    Friend WithEvents mnuClearAllTracks As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As ToolStripSeparator
    Friend WithEvents mnuLocationOptions As ContextMenuStrip
    Friend WithEvents mnuSetCurrentHome As ToolStripMenuItem
    Friend WithEvents mnuUpdateGpxDatabase As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator43 As ToolStripSeparator
    Friend WithEvents TestToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TestToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents mnuPlacePoint As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator46 As ToolStripSeparator
    Friend WithEvents tabGpxDatabase As ToolStripButton
End Class
