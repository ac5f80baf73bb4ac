' Declares a Windows Forms window, a partial class, with controls for speed ranges, dates, a
' track-point list with tolerance, filters and file menus, plus the events, delegates and state it
' uses. The controls are declared WithEvents so that handlers in other parts of the class can
' attach to them with Handles clauses. The form reaches outward in two ways: through its public
' events, which a subscriber handles, and through two public delegate fields, which the owner must
' assign before they are called. The sort and hover fields start at -1, so the list begins
' unsorted and with nothing hovered.
Imports PGE.SearchResult

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmTrackDatabase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the form's non-visual components; it stays Nothing until something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents chkAutoFollowSelection As System.Windows.Forms.CheckBox
    Friend WithEvents chkSynMainScreen As System.Windows.Forms.CheckBox
    Friend WithEvents tabSpeed As System.Windows.Forms.TabPage
    Friend WithEvents rbMaxSpeed As System.Windows.Forms.RadioButton
    Friend WithEvents rbAverageSpeed As System.Windows.Forms.RadioButton
    Friend WithEvents lblSpeed As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents inpTrackMaxSpeed As System.Windows.Forms.TextBox
    Friend WithEvents inpTrackMinSpeed As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkNot As System.Windows.Forms.CheckBox
    Friend WithEvents mnuList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkUseFilter As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSetDate2 As System.Windows.Forms.Button
    Friend WithEvents cmdSetDate1 As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tabTrackPoints As System.Windows.Forms.TabPage
    Friend WithEvents lblToleranceUnit As System.Windows.Forms.Label
    Friend WithEvents inpTolerance As System.Windows.Forms.TextBox
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdDown As System.Windows.Forms.Button
    Friend WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lstTrackPoints As System.Windows.Forms.ListView
    Friend WithEvents rbSelectAny As System.Windows.Forms.RadioButton
    Friend WithEvents chkExactOrder As System.Windows.Forms.CheckBox
    Friend WithEvents cmdDeleteAll As System.Windows.Forms.Button
    Friend WithEvents lblManual As System.Windows.Forms.Label
    Friend WithEvents mnuStatistics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLocateGpxInBrowser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenGpxWithDefaultProgram As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShowFilenames As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkFirstRoutePointIsStart As System.Windows.Forms.CheckBox
    Friend WithEvents conCoordinateListOptions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCopyCoordinates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lnkInsertHomeLocation As System.Windows.Forms.LinkLabel
    Friend WithEvents mnuZoomTo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdReverse As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCopyItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents inpTestInterval As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdHelpMe As System.Windows.Forms.Button
    Friend WithEvents mnuSaveFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLoadFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuDebug As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkUseInterpolation As System.Windows.Forms.CheckBox
    Friend WithEvents mnuDebugger As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowTrackPoints As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowTrackOnMap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMaxAccuracy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAddLocationFromPhoto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrRefreshList As System.Windows.Forms.Timer
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoConvertUTC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents conDateOptions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdFilters As System.Windows.Forms.Button
    Friend WithEvents mnuZoom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoomCompleteTrack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoomStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents muZoomEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator

    ''' <summary>
    ''' These are caption texts, one to start a search and one to cancel it; the "F8" is only text
    ''' in the caption and binds no key.
    ''' </summary>
    Private Const TXT_FIND As String = "Search Now ...  F8"
    Private Const TXT_CANCEL As String = "Cancel Search ..."


#Region "Form events"

    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached, so the form works even if nobody
    ''' subscribes to these events.
    ''' </summary>
    Public Event passFocusToMainForm As passFocusToMainFormEventHandler
    Public Event zoomTo As zoomToEventHandler
    Public Event quickLoaderRequest As quickLoaderRequestEventHandler
    Public Event loadPhotoLoader As loadPhotoLoaderEventHandler
    ''' <summary>
    ''' This is a plain delegate field, not an event, so only one target is held; calling it while
    ''' it is still Nothing throws a NullReferenceException.
    ''' </summary>
    Public getBounds As getMapBoundDelegate
    Public Event showTrackData As showTrackDataEventHandler
    Public Event removeTrackData As removeTrackDataEventHandler
    Public Event zoomToArea As zoomToAreaEventHandler
    Public Event updateTrackPointsOnTheMap As updateTrackPointsOnTheMapEventHandler
    Public Event useTrackPointSelectionMode As useTrackPointSelectionModeEventHandler
    Public Event centerTo As centerToEventHandler
    ''' <summary>
    ''' Like getBounds, the owner must assign this delegate before the form invokes it, or the call
    ''' fails with a NullReferenceException.
    ''' </summary>
    Public MapCanLoadItems As MapCanLoadItemsDelegate
    ''' <summary>
    ''' This Integer sets the upper limit for the test interval, so any comparison against it works
    ''' in whole numbers only.
    ''' </summary>
    Private Const MAX_TEST_INTERVAL As Integer = 300

    ''' <summary>
    ''' This is the upper limit for tolerance, declared as Double so it can be compared directly
    ''' with parsed decimal input.
    ''' </summary>
    Private Const MAX_TOLERANCE As Double = 5000

    ''' <summary>
    ''' These are two header texts for the time column, so the same column can be labelled as UTC or
    ''' as local time.
    ''' </summary>
    Private Const LBL_COL_UTC As String = "UTC Time"
    Private Const LBL_COL_LOCAL As String = "Time"
    ''' <summary>
    ''' This flag defaults to False until code sets it.
    ''' </summary>
    Private _internalRequest As Boolean
    ''' <summary>
    ''' A class-level Dim is Private; the field stays Nothing until a reader window is created and
    ''' assigned.
    ''' </summary>
    Dim frmProgress As frmGpxReader = Nothing
    ''' <summary>
    ''' -1 means no column is sorted, because column indices start at 0 and a valid index can't be
    ''' confused with this sentinel.
    ''' </summary>
    Private curSortColumn As Integer = -1
    ''' <summary>
    ''' This starts as None, which pairs with curSortColumn = -1 so the first sort has no earlier
    ''' state to reverse.
    ''' </summary>
    Private curSortMethod As ListViewExtensions.SortOrder = ListViewExtensions.SortOrder.None
    ''' <summary>
    ''' -1 marks that no list item is hovered; any real ListView index is 0 or greater.
    ''' </summary>
    Private lastHoveredIndex As Integer = -1

    ''' <summary>
    ''' InitializeComponent must run first, because every WithEvents control field is Nothing until
    ''' it creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region


    ''' <summary>
    ''' The list is created when the field is initialized, so code can read Count or loop over it
    ''' before anything is added without checking for Nothing.
    ''' </summary>
    Private currentTrackPointLocations As New List(Of coordinate)


End Class
