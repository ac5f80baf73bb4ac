Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuShowAngleOfView As ToolStripMenuItem
    Friend WithEvents mnuShowFieldOfView As ToolStripMenuItem
    Friend WithEvents mnuDoEV As ToolStripMenuItem
    Friend WithEvents mnuShowSunPosition As ToolStripMenuItem
    Friend WithEvents mnuGpxTrack As ToolStripMenuItem
    Friend WithEvents mnuShowGpxTrack As ToolStripMenuItem
    Friend WithEvents mnuShowMapTrack As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator36 As ToolStripSeparator
    Friend WithEvents mnuFindTemperature As ToolStripMenuItem
    Friend WithEvents mnuTracks As ToolStripMenuItem
    Friend WithEvents mnuClearTrack As ToolStripMenuItem
    Friend WithEvents bgTemperatureLookup As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgTrackLoader As ComponentModel.BackgroundWorker
    Friend WithEvents lblWarning As ToolStripDropDownButton
    Friend WithEvents mnuPositionLocatorTool As ToolStripMenuItem
    Friend WithEvents mnuPhotoGPXlocatorStandAlone As ToolStripMenuItem
    Friend WithEvents mnuShowTemperature As ToolStripMenuItem
    Friend WithEvents mnuDatabase As ToolStripMenuItem
    Friend WithEvents mnuSearchDatabase As ToolStripMenuItem
    Friend WithEvents mnuContextDatabase As ToolStripMenuItem
    Friend WithEvents cmdUpdateDatabaseNow As ToolStripMenuItem
    Friend WithEvents mnuPhotoTimeLine As ToolStripMenuItem
    Friend WithEvents mnuPhotoTimeLineDefault As ToolStripMenuItem
    Friend WithEvents mnuPhotoTimeLineTimestamp As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator41 As ToolStripSeparator
    Friend WithEvents mnuHidePhotoTimeLine As ToolStripMenuItem
    Friend WithEvents mnuPhysicalMeasuringTool As ToolStripMenuItem
    Friend WithEvents mnuPhotoTimeLine2 As ToolStripMenuItem
    Friend WithEvents mnuPhotoTimeLineDefault2 As ToolStripMenuItem
    Friend WithEvents mnuPhotoTimeLineTimestamp2 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator42 As ToolStripSeparator
    Friend WithEvents mnuHidePhotoTimeLine2 As ToolStripMenuItem
    Friend WithEvents lstPhotoExplorer As ListView
    Friend WithEvents photoExplorerImages As ImageList
    Friend WithEvents layMain As TableLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents mnuExplorerContext As ContextMenuStrip
    Friend WithEvents mnuExplorerListView As ToolStripMenuItem
    Friend WithEvents mnuExplorerThumbnailView As ToolStripMenuItem
End Class
