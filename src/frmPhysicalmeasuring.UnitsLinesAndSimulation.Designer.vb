Imports System.Windows.Forms.DataVisualization.Charting

Partial Class frmPhysicalmeasuring
    Inherits System.Windows.Forms.Form


    Friend WithEvents mnuFitScreen As ToolStripMenuItem
    Friend WithEvents EP As ErrorProvider
    Friend WithEvents chkLink As CheckBox
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents mnuShowHorizon As ToolStripMenuItem
    Friend WithEvents lblLinkDistance As LinkLabel
    Friend WithEvents lblLinkDistanceReference As LinkLabel
    Friend WithEvents lblLinkObjectSize As LinkLabel
    Friend WithEvents conDistanceOptions As ContextMenuStrip
    Friend WithEvents MetermToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents FootftToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MilesmiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents YardyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents infoPanel As Panel
    Friend WithEvents lblHorizonInfo As Label

    Friend WithEvents mnurunanimation As ToolStripMenuItem
    Friend WithEvents tmrRunAnimation As Timer
    Friend WithEvents picHidePlane As PictureBox
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents mnuSimulation As ToolStripMenuItem
    Friend WithEvents cmdCenter As Button
    Friend WithEvents mToolTip As ToolTip
    Friend WithEvents cmdHelp As Button
    Friend WithEvents cmdOpenCameraDatabase As Button
    Friend WithEvents conDbOptions As ContextMenuStrip
    Friend WithEvents mnuSensorDatabase As ToolStripMenuItem
    Friend WithEvents mnuReadSensorDatabase As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents mnuSettings As ToolStripMenuItem
    Friend WithEvents tmrUpdateFigure As Timer
    Friend WithEvents lblWaitEnter As Label
    Friend WithEvents lblWaitEnterMarker As Label
    Friend WithEvents cmdSimulation As Button
    Friend WithEvents vZoom As VScrollBar
    Friend WithEvents cmdCalculateDistance As Button
    Friend WithEvents lblMeasuringUnit As LinkLabel
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents conLineOptions As ContextMenuStrip
    Friend WithEvents AbsolutePositionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuSetAbsolutePercentage As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents mnuToggle As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents mnuMoveLinePercentage As ToolStripMenuItem
    Friend WithEvents mnuMoveLineDegrees As ToolStripMenuItem
    Friend WithEvents mnuLoadPhotoFromClipboard As ToolStripMenuItem
    Friend WithEvents chkEnableSpeed As CheckBox
    Friend WithEvents lblSpeedCalculations As Label
End Class
