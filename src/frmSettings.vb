' Declares the fields of a designer-built settings window that derives from Form: grouped option
' controls, tab pages, buttons, a list view and a background worker, plus a few private values and
' a public delegate. Every control is declared WithEvents, so event handlers elsewhere in the
' partial class can attach to them with Handles clauses. The designer part of the class creates
' and lays out these controls, and the remaining fields keep values between calls on the same form
' instance.
Imports System.ComponentModel
Imports Microsoft.Win32
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmSettings
    Inherits Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend access lets other code in the same assembly read or set these controls directly, not
    ''' only code in this form.
    ''' </summary>
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbGpxEncoding As System.Windows.Forms.ComboBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents chkUseGPXtime As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Radio buttons that share a parent container are mutually exclusive, so checking one of these
    ''' clears the other.
    ''' </summary>
    Friend WithEvents optWayPoints As System.Windows.Forms.RadioButton
    Friend WithEvents optTrackPoints As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbCsvEncoding As System.Windows.Forms.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents chkCompatibleGoogleMaps As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSetCVSfields As System.Windows.Forms.Button
    Friend WithEvents chkIncludeHeaders As System.Windows.Forms.CheckBox
    Friend WithEvents chkCSVusesRelativePaths As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbKmlEncoding As System.Windows.Forms.ComboBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents cmdKMLoptions As System.Windows.Forms.Button
    Friend WithEvents chkJPGlowerCase As System.Windows.Forms.CheckBox
    Friend WithEvents inpSearchOption As System.Windows.Forms.TextBox
    Friend WithEvents cmdClearSearch As System.Windows.Forms.Button
    Friend WithEvents lblNoSettingsFound As System.Windows.Forms.Label
    Friend WithEvents GroupBox29 As System.Windows.Forms.GroupBox
    Friend WithEvents chkUsePhotoExplorerThumbnails As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox31 As System.Windows.Forms.GroupBox
    Friend WithEvents optFarenheit As System.Windows.Forms.RadioButton
    Friend WithEvents optCelcius As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox32 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDecodeDIJ As System.Windows.Forms.CheckBox
    Friend WithEvents tabConfigFiles As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox33 As System.Windows.Forms.GroupBox
    Friend WithEvents lstConfigFiles As System.Windows.Forms.ListView
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents cmdViewFile As System.Windows.Forms.Button
    ''' <summary>
    ''' The field is declared as a RadioButton, so it takes part in its container's mutual exclusion
    ''' rather than toggling on its own.
    ''' </summary>
    Friend WithEvents chkRecenterNewZoom As System.Windows.Forms.RadioButton
    Friend WithEvents chkAlwaysShowThumbnail As System.Windows.Forms.CheckBox
    Friend WithEvents chkRegisterPath As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkPlayCycleSound As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These two radio buttons exclude each other only if they sit in the same container.
    ''' </summary>
    Friend WithEvents cbGoogleMaps As System.Windows.Forms.RadioButton
    Friend WithEvents cbOSM As System.Windows.Forms.RadioButton
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents tabGpxDatabase As System.Windows.Forms.TabPage
    Friend WithEvents inpBaseTrackFolderForDatabase As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cmdBrowse2 As System.Windows.Forms.Button
    Friend WithEvents cmdFlushDatabase As System.Windows.Forms.Button
    Friend WithEvents cmdUpdateGpxDatabase As System.Windows.Forms.Button
    Friend WithEvents chkEnableTrackDatabase As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents chkUseUTC As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeSubDirectories As System.Windows.Forms.CheckBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblLastGpxWarning As System.Windows.Forms.Label
    Friend WithEvents chkAllowFileOperations As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' DoWork runs on a worker thread and must not touch controls directly. ProgressChanged and
    ''' RunWorkerCompleted come back on the UI thread when the worker is started from it.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' As a Shared field it holds one value for all instances and keeps it after the form closes
    ''' for as long as the process runs.
    ''' </summary>
    Public Shared previousSetting As String
    ''' <summary>
    ''' These per-instance values start as False or 0 until they are assigned, so reading them
    ''' before that gives the defaults.
    ''' </summary>
    Private originalMapFeatureState As Boolean
    Private origJPG As Boolean
    Private origJPEG As Boolean
    Private initialMapType As Integer


    Private initialFovSetting As Integer

    ''' <summary>
    ''' The field is Nothing until outside code assigns it, and invoking it while Nothing throws a
    ''' NullReferenceException.
    ''' </summary>
    Public getMapCenterCoordinates As getMapCenterCoordinatesDelegate

End Class
