<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCities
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
        Me.lstResults = New System.Windows.Forms.ListView()
        Me.inpFind = New System.Windows.Forms.TextBox()
        Me.cmdFind = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblFOV = New System.Windows.Forms.ToolStripStatusLabel()
        Me.chkVisibleOnly = New System.Windows.Forms.CheckBox()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstResults
        '
        Me.lstResults.HideSelection = False
        Me.lstResults.Location = New System.Drawing.Point(3, 42)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(563, 289)
        Me.lstResults.TabIndex = 0
        Me.lstResults.UseCompatibleStateImageBehavior = False
        '
        'inpFind
        '
        Me.inpFind.Location = New System.Drawing.Point(3, 12)
        Me.inpFind.Name = "inpFind"
        Me.inpFind.Size = New System.Drawing.Size(489, 20)
        Me.inpFind.TabIndex = 1
        '
        'cmdFind
        '
        Me.cmdFind.Location = New System.Drawing.Point(498, 12)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(68, 20)
        Me.cmdFind.TabIndex = 2
        Me.cmdFind.Text = "&Find"
        Me.cmdFind.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblFOV})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 368)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(570, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblFOV
        '
        Me.lblFOV.Name = "lblFOV"
        Me.lblFOV.Size = New System.Drawing.Size(119, 17)
        Me.lblFOV.Text = "ToolStripStatusLabel1"
        '
        'chkVisibleOnly
        '
        Me.chkVisibleOnly.AutoSize = True
        Me.chkVisibleOnly.Location = New System.Drawing.Point(3, 337)
        Me.chkVisibleOnly.Name = "chkVisibleOnly"
        Me.chkVisibleOnly.Size = New System.Drawing.Size(134, 17)
        Me.chkVisibleOnly.TabIndex = 4
        Me.chkVisibleOnly.Text = "Show only visible cities"
        Me.chkVisibleOnly.UseVisualStyleBackColor = True
        '
        'frmCities
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(570, 390)
        Me.Controls.Add(Me.chkVisibleOnly)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.cmdFind)
        Me.Controls.Add(Me.inpFind)
        Me.Controls.Add(Me.lstResults)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCities"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Defined Cities"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstResults As System.Windows.Forms.ListView
    Friend WithEvents inpFind As System.Windows.Forms.TextBox
    Friend WithEvents cmdFind As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblFOV As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents chkVisibleOnly As System.Windows.Forms.CheckBox
End Class
