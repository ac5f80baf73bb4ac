<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHistoryViewer
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdOpenWithBatchExtractor = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.monthsBox = New System.Windows.Forms.FlowLayoutPanel()
        Me.tmrMapChangeRequest = New System.Windows.Forms.Timer(Me.components)
        Me.conButtonOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectOnlyThis = New System.Windows.Forms.ToolStripMenuItem()
        Me.statusbar = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.yearBox = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkUseMultiSelection = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dayBox = New System.Windows.Forms.FlowLayoutPanel()
        Me.conButtonOptions.SuspendLayout()
        Me.statusbar.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOpenWithBatchExtractor
        '
        Me.cmdOpenWithBatchExtractor.Location = New System.Drawing.Point(235, 275)
        Me.cmdOpenWithBatchExtractor.Name = "cmdOpenWithBatchExtractor"
        Me.cmdOpenWithBatchExtractor.Size = New System.Drawing.Size(159, 23)
        Me.cmdOpenWithBatchExtractor.TabIndex = 2
        Me.cmdOpenWithBatchExtractor.Text = "Open with &Batch Extractor"
        Me.cmdOpenWithBatchExtractor.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(400, 275)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 3
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'monthsBox
        '
        Me.monthsBox.Location = New System.Drawing.Point(12, 144)
        Me.monthsBox.Name = "monthsBox"
        Me.monthsBox.Size = New System.Drawing.Size(463, 36)
        Me.monthsBox.TabIndex = 6
        '
        'tmrMapChangeRequest
        '
        Me.tmrMapChangeRequest.Interval = 1000
        '
        'conButtonOptions
        '
        Me.conButtonOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectAll, Me.mnuSelectOnlyThis})
        Me.conButtonOptions.Name = "conMonthOptions"
        Me.conButtonOptions.Size = New System.Drawing.Size(154, 48)
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.Size = New System.Drawing.Size(153, 22)
        Me.mnuSelectAll.Text = "Select All"
        '
        'mnuSelectOnlyThis
        '
        Me.mnuSelectOnlyThis.Name = "mnuSelectOnlyThis"
        Me.mnuSelectOnlyThis.Size = New System.Drawing.Size(153, 22)
        Me.mnuSelectOnlyThis.Text = "Select only this"
        '
        'statusbar
        '
        Me.statusbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.statusbar.Location = New System.Drawing.Point(0, 318)
        Me.statusbar.Name = "statusbar"
        Me.statusbar.Size = New System.Drawing.Size(490, 22)
        Me.statusbar.TabIndex = 7
        Me.statusbar.Text = "StatusStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(52, 17)
        Me.lblStatus.Text = "lblStatus"
        '
        'yearBox
        '
        Me.yearBox.Location = New System.Drawing.Point(12, 27)
        Me.yearBox.Name = "yearBox"
        Me.yearBox.Size = New System.Drawing.Size(463, 76)
        Me.yearBox.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Year:"
        '
        'chkUseMultiSelection
        '
        Me.chkUseMultiSelection.AutoSize = True
        Me.chkUseMultiSelection.Location = New System.Drawing.Point(361, 10)
        Me.chkUseMultiSelection.Name = "chkUseMultiSelection"
        Me.chkUseMultiSelection.Size = New System.Drawing.Size(114, 17)
        Me.chkUseMultiSelection.TabIndex = 10
        Me.chkUseMultiSelection.Text = "Use multi selection"
        Me.chkUseMultiSelection.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 128)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Month:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 199)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Weekday:"
        '
        'dayBox
        '
        Me.dayBox.Location = New System.Drawing.Point(12, 215)
        Me.dayBox.Name = "dayBox"
        Me.dayBox.Size = New System.Drawing.Size(463, 36)
        Me.dayBox.TabIndex = 13
        '
        'frmHistoryViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(490, 340)
        Me.Controls.Add(Me.dayBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkUseMultiSelection)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.yearBox)
        Me.Controls.Add(Me.statusbar)
        Me.Controls.Add(Me.monthsBox)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdOpenWithBatchExtractor)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHistoryViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "History Viewer"
        Me.conButtonOptions.ResumeLayout(False)
        Me.statusbar.ResumeLayout(False)
        Me.statusbar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents cmdOpenWithBatchExtractor As Button
    Friend WithEvents cmdClose As Button
    Friend WithEvents monthsBox As FlowLayoutPanel
    Friend WithEvents tmrMapChangeRequest As Timer
    Friend WithEvents conButtonOptions As ContextMenuStrip
    Friend WithEvents mnuSelectAll As ToolStripMenuItem
    Friend WithEvents mnuSelectOnlyThis As ToolStripMenuItem
    Friend WithEvents statusbar As StatusStrip
    Friend WithEvents lblStatus As ToolStripStatusLabel
    Friend WithEvents yearBox As FlowLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents chkUseMultiSelection As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents dayBox As FlowLayoutPanel
End Class
