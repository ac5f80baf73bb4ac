Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents menubar As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnuOpenFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents progressbar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents cmdLocation As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents cmdCopyLatitude As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdCopyLongitude As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdCopyLocation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BatchExtractorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents boxPreview As System.Windows.Forms.PictureBox
    Friend WithEvents cmdElevation As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents cmdMeters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdFeet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBatchExtractor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExitFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents statusbar As System.Windows.Forms.StatusStrip

    Friend WithEvents mnuLocation As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuElevation As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuCopyLatitude As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyLongitude As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuCopyLatitude2 As ToolStripMenuItem
    Friend WithEvents mnuCopyCompleteLocation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDirection As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents boxDirection As System.Windows.Forms.PictureBox
    Friend WithEvents mnuCopyDirection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecentFiles As ToolStripMenuItem
    Friend WithEvents mnuClearRecentFiles As ToolStripMenuItem
    Friend WithEvents mnuExif As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents lblExifDate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblExifDimensions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblExifFocalLength As ToolStripMenuItem
    Friend WithEvents lblExifShutter As ToolStripMenuItem
    Friend WithEvents lblExifAperture As ToolStripMenuItem
    Friend WithEvents lblExifISO As ToolStripMenuItem
    Friend WithEvents mnuOpenTrackLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPhotoNavigator As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents CloseAllOpenFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPreviewL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPreviewM As System.Windows.Forms.ToolStripMenuItem

End Class
