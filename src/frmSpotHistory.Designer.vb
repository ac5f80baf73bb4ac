<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpotHistory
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSpotHistory))
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lstResults = New System.Windows.Forms.ListView()
        Me.bgSearch = New System.ComponentModel.BackgroundWorker()
        Me.cmdCopyTable = New System.Windows.Forms.Button()
        Me.conOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenPathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.conOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(658, 218)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lstResults
        '
        Me.lstResults.HideSelection = False
        Me.lstResults.Location = New System.Drawing.Point(12, 12)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(721, 200)
        Me.lstResults.TabIndex = 1
        Me.lstResults.UseCompatibleStateImageBehavior = False
        '
        'bgSearch
        '
        '
        'cmdCopyTable
        '
        Me.cmdCopyTable.Location = New System.Drawing.Point(12, 218)
        Me.cmdCopyTable.Name = "cmdCopyTable"
        Me.cmdCopyTable.Size = New System.Drawing.Size(75, 23)
        Me.cmdCopyTable.TabIndex = 2
        Me.cmdCopyTable.Text = "&Copy"
        Me.cmdCopyTable.UseVisualStyleBackColor = True
        '
        'conOptions
        '
        Me.conOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenPathToolStripMenuItem})
        Me.conOptions.Name = "ContextMenuStrip1"
        Me.conOptions.Size = New System.Drawing.Size(181, 48)
        '
        'OpenPathToolStripMenuItem
        '
        Me.OpenPathToolStripMenuItem.Name = "OpenPathToolStripMenuItem"
        Me.OpenPathToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.OpenPathToolStripMenuItem.Text = "&Open Path"
        '
        'frmSpotHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(754, 255)
        Me.Controls.Add(Me.cmdCopyTable)
        Me.Controls.Add(Me.lstResults)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSpotHistory"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Visiting history for this location"
        Me.conOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lstResults As System.Windows.Forms.ListView
    Friend WithEvents bgSearch As System.ComponentModel.BackgroundWorker
    Friend WithEvents cmdCopyTable As System.Windows.Forms.Button
    Friend WithEvents conOptions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenPathToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
