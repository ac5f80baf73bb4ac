Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuPreviewS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHidePreviewImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents photoExtractor As System.ComponentModel.BackgroundWorker
    Friend WithEvents mnuOpenInImageViewer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdRotateLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdRotateRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MapElementsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPreviewImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDirectionIndication As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdvancedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCloseAllPhotos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdSaveMap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdLoadMap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgListLoader As System.ComponentModel.BackgroundWorker
    Friend WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportAsHTML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportAsCSV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyAsCSV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportAsKML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportGPX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlgFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents mnuClosePhoto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMarker As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCenterOnAllMarkers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCenterOnActiveMarker As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMarkerContext As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents con_CenterHere As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents con_ZoomHere As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents con_CloseMarker As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents con_ShowExif As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCenterAndZoomOnActiveMarker As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCurrentPhoto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLocateExplorer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenDefaultProgram As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyToFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrCheckMap As System.Windows.Forms.Timer
    Friend WithEvents mnuContact As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdOpenPhotoFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdLocatePhotoFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLoadDirectoryClipboard As System.Windows.Forms.ToolStripMenuItem
End Class
