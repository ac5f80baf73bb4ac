Partial Class frmPhysicalmeasuring
    Inherits System.Windows.Forms.Form

    Friend WithEvents imgPreview As System.Windows.Forms.PictureBox
    Friend WithEvents grpFOV As System.Windows.Forms.GroupBox
    Friend WithEvents inpVerticalFOV As System.Windows.Forms.TextBox
    Friend WithEvents inpHorizontalFOV As System.Windows.Forms.TextBox
    Friend WithEvents inpDistance As System.Windows.Forms.TextBox
    Friend WithEvents grpCameraData As System.Windows.Forms.GroupBox
    Friend WithEvents inpFocalLength As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmdCalculateFOV As System.Windows.Forms.Button
    Friend WithEvents inpSensorPixelsY As System.Windows.Forms.TextBox
    Friend WithEvents inpSensorPixelsX As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents inpSensorY As System.Windows.Forms.TextBox
    Friend WithEvents inpSensorX As System.Windows.Forms.TextBox
    Friend WithEvents lblModel As System.Windows.Forms.Label
    Friend WithEvents lblManufacturer As System.Windows.Forms.Label
    Friend WithEvents inp35mmEquivalent As System.Windows.Forms.TextBox
    Friend WithEvents optHorizontal As System.Windows.Forms.RadioButton
    Friend WithEvents optVertical As System.Windows.Forms.RadioButton
    Friend WithEvents grpMeasurements As System.Windows.Forms.GroupBox
    Friend WithEvents layoutMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents layoutPanelBottom As System.Windows.Forms.Panel
    Friend WithEvents cbLandscape As System.Windows.Forms.RadioButton
    Friend WithEvents cbPortrait As System.Windows.Forms.RadioButton
    Friend WithEvents cbReferences As System.Windows.Forms.ComboBox
    Friend WithEvents inpReferenceHeight As System.Windows.Forms.TextBox
    Friend WithEvents inpReferenceWidth As System.Windows.Forms.TextBox
    Friend WithEvents chkDrawReferenceObject As System.Windows.Forms.CheckBox
    Friend WithEvents chkMeasureBetweenlines As System.Windows.Forms.CheckBox
    Friend WithEvents bgLoader As System.ComponentModel.BackgroundWorker
    Friend WithEvents layoutPanelTop As System.Windows.Forms.Panel
    Friend WithEvents imgReference As System.Windows.Forms.PictureBox
    Friend WithEvents grpReferenceObjects As System.Windows.Forms.GroupBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents inpReferenceDistance As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents conReferenceOptions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents IncreaseDistanceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DecreaseDistanceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLoadPhoto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents dlgOpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem

End Class
