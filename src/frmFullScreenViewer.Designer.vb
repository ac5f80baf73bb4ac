<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFullScreenViewer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.picBox = New System.Windows.Forms.PictureBox()
        Me.conOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuShowExif = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExitPhotoViewer = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblPhoto = New System.Windows.Forms.Label()
        Me.backgroundFetcher = New System.ComponentModel.BackgroundWorker()
        Me.retryTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.picBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.conOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'picBox
        '
        Me.picBox.Location = New System.Drawing.Point(16, 53)
        Me.picBox.Name = "picBox"
        Me.picBox.Size = New System.Drawing.Size(38, 58)
        Me.picBox.TabIndex = 0
        Me.picBox.TabStop = False
        '
        'conOptions
        '
        Me.conOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowExif, Me.ToolStripSeparator1, Me.mnuExitPhotoViewer})
        Me.conOptions.Name = "conOptions"
        Me.conOptions.Size = New System.Drawing.Size(166, 54)
        '
        'mnuShowExif
        '
        Me.mnuShowExif.Name = "mnuShowExif"
        Me.mnuShowExif.Size = New System.Drawing.Size(165, 22)
        Me.mnuShowExif.Text = "Show Details"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(162, 6)
        '
        'mnuExitPhotoViewer
        '
        Me.mnuExitPhotoViewer.Name = "mnuExitPhotoViewer"
        Me.mnuExitPhotoViewer.Size = New System.Drawing.Size(165, 22)
        Me.mnuExitPhotoViewer.Text = "&Exit photo viewer"
        '
        'lblPhoto
        '
        Me.lblPhoto.AutoSize = True
        Me.lblPhoto.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhoto.ForeColor = System.Drawing.Color.Lime
        Me.lblPhoto.Location = New System.Drawing.Point(12, 9)
        Me.lblPhoto.Name = "lblPhoto"
        Me.lblPhoto.Size = New System.Drawing.Size(56, 20)
        Me.lblPhoto.TabIndex = 2
        Me.lblPhoto.Text = "Photo"
        '
        'backgroundFetcher
        '
        '
        'retryTimer
        '
        '
        'frmFullScreenViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(890, 514)
        Me.Controls.Add(Me.lblPhoto)
        Me.Controls.Add(Me.picBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFullScreenViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmFullScreenViewer"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.picBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.conOptions.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picBox As System.Windows.Forms.PictureBox
    Friend WithEvents conOptions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuExitPhotoViewer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblPhoto As System.Windows.Forms.Label
    Friend WithEvents backgroundFetcher As System.ComponentModel.BackgroundWorker
    Friend WithEvents retryTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShowExif As System.Windows.Forms.ToolStripMenuItem
End Class
