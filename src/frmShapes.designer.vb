<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShapes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShapes))
        Me.browser = New System.Windows.Forms.WebBrowser()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblStrip = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblSelectedPhotos = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblUnselectedPhotos = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.SelectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearAllSelections = New System.Windows.Forms.ToolStripMenuItem()
        Me.delayedUpdater = New System.Windows.Forms.Timer(Me.components)
        Me.mnuRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDeleteSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteAllSelections = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuConvertType = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.mnuRightClick.SuspendLayout()
        Me.SuspendLayout()
        '
        'browser
        '
        Me.browser.Location = New System.Drawing.Point(12, 27)
        Me.browser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.browser.Name = "browser"
        Me.browser.ScrollBarsEnabled = False
        Me.browser.Size = New System.Drawing.Size(733, 414)
        Me.browser.TabIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStrip, Me.lblSelectedPhotos, Me.lblUnselectedPhotos})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 485)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(757, 24)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblStrip
        '
        Me.lblStrip.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblStrip.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblStrip.Name = "lblStrip"
        Me.lblStrip.Size = New System.Drawing.Size(86, 19)
        Me.lblStrip.Text = "numOfShapes"
        '
        'lblSelectedPhotos
        '
        Me.lblSelectedPhotos.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblSelectedPhotos.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblSelectedPhotos.Name = "lblSelectedPhotos"
        Me.lblSelectedPhotos.Size = New System.Drawing.Size(91, 19)
        Me.lblSelectedPhotos.Text = "selectedPhotos"
        '
        'lblUnselectedPhotos
        '
        Me.lblUnselectedPhotos.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblUnselectedPhotos.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblUnselectedPhotos.Name = "lblUnselectedPhotos"
        Me.lblUnselectedPhotos.Size = New System.Drawing.Size(105, 19)
        Me.lblUnselectedPhotos.Text = "unselectedPhotos"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(635, 447)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(110, 30)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(519, 447)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(110, 30)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectionToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(757, 24)
        Me.MenuStrip1.TabIndex = 6
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'SelectionToolStripMenuItem
        '
        Me.SelectionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClearAllSelections})
        Me.SelectionToolStripMenuItem.Name = "SelectionToolStripMenuItem"
        Me.SelectionToolStripMenuItem.Size = New System.Drawing.Size(67, 20)
        Me.SelectionToolStripMenuItem.Text = "Selection"
        '
        'mnuClearAllSelections
        '
        Me.mnuClearAllSelections.Name = "mnuClearAllSelections"
        Me.mnuClearAllSelections.Size = New System.Drawing.Size(166, 22)
        Me.mnuClearAllSelections.Text = "&Clear all selection"
        '
        'delayedUpdater
        '
        Me.delayedUpdater.Interval = 250
        '
        'mnuRightClick
        '
        Me.mnuRightClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDeleteSelection, Me.mnuDeleteAllSelections, Me.ToolStripSeparator1, Me.mnuConvertType})
        Me.mnuRightClick.Name = "ContextMenuStrip1"
        Me.mnuRightClick.Size = New System.Drawing.Size(193, 76)
        '
        'mnuDeleteSelection
        '
        Me.mnuDeleteSelection.Name = "mnuDeleteSelection"
        Me.mnuDeleteSelection.Size = New System.Drawing.Size(192, 22)
        Me.mnuDeleteSelection.Text = "Delete selection"
        '
        'mnuDeleteAllSelections
        '
        Me.mnuDeleteAllSelections.Name = "mnuDeleteAllSelections"
        Me.mnuDeleteAllSelections.Size = New System.Drawing.Size(192, 22)
        Me.mnuDeleteAllSelections.Text = "Delete all selections"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(189, 6)
        '
        'mnuConvertType
        '
        Me.mnuConvertType.Name = "mnuConvertType"
        Me.mnuConvertType.Size = New System.Drawing.Size(192, 22)
        Me.mnuConvertType.Text = "Convert selection type"
        '
        'frmShapes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(757, 509)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.browser)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShapes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Shape Selection Tool"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.mnuRightClick.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents browser As System.Windows.Forms.WebBrowser
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStrip As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents SelectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClearAllSelections As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblSelectedPhotos As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblUnselectedPhotos As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents delayedUpdater As System.Windows.Forms.Timer
    Friend WithEvents mnuRightClick As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDeleteSelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConvertType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteAllSelections As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
