<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdateMultipleExif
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
        Me.lstResults = New System.Windows.Forms.ListBox()
        Me.prgbar = New System.Windows.Forms.ProgressBar()
        Me.txtOutput = New System.Windows.Forms.Label()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.tmrSchedule = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lstResults
        '
        Me.lstResults.FormattingEnabled = True
        Me.lstResults.Location = New System.Drawing.Point(6, 75)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(608, 199)
        Me.lstResults.TabIndex = 0
        '
        'prgbar
        '
        Me.prgbar.Location = New System.Drawing.Point(6, 30)
        Me.prgbar.Name = "prgbar"
        Me.prgbar.Size = New System.Drawing.Size(609, 26)
        Me.prgbar.TabIndex = 1
        '
        'txtOutput
        '
        Me.txtOutput.AutoSize = True
        Me.txtOutput.Location = New System.Drawing.Point(4, 14)
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.Size = New System.Drawing.Size(103, 13)
        Me.txtOutput.TabIndex = 2
        Me.txtOutput.Text = "Updating photo 0/0:"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(514, 295)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(100, 35)
        Me.cmdClose.TabIndex = 3
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'tmrSchedule
        '
        Me.tmrSchedule.Interval = 250
        '
        'frmUpdateMultipleExif
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(621, 347)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.txtOutput)
        Me.Controls.Add(Me.prgbar)
        Me.Controls.Add(Me.lstResults)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUpdateMultipleExif"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Exif Batch Update"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstResults As System.Windows.Forms.ListBox
    Friend WithEvents prgbar As System.Windows.Forms.ProgressBar
    Friend WithEvents txtOutput As System.Windows.Forms.Label
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents tmrSchedule As System.Windows.Forms.Timer
End Class
