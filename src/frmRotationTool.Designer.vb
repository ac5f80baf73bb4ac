<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRotationTool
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cbAdjustToYellow = New System.Windows.Forms.RadioButton()
        Me.cbAdjustToBlue = New System.Windows.Forms.RadioButton()
        Me.cbRotateClockWise = New System.Windows.Forms.RadioButton()
        Me.cbRotateCounterClockwise = New System.Windows.Forms.RadioButton()
        Me.cbFineTune = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cbFineTune)
        Me.GroupBox1.Controls.Add(Me.cbRotateCounterClockwise)
        Me.GroupBox1.Controls.Add(Me.cbRotateClockWise)
        Me.GroupBox1.Controls.Add(Me.cbAdjustToBlue)
        Me.GroupBox1.Controls.Add(Me.cbAdjustToYellow)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(471, 257)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(440, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Photo GPS Extract will use the measured data to rotate the photo. What do you wan" & _
    "t to do?"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(287, 271)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(92, 36)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(385, 271)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(92, 36)
        Me.cmdOk.TabIndex = 2
        Me.cmdOk.Text = "&Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cbAdjustToYellow
        '
        Me.cbAdjustToYellow.AutoSize = True
        Me.cbAdjustToYellow.Location = New System.Drawing.Point(19, 51)
        Me.cbAdjustToYellow.Name = "cbAdjustToYellow"
        Me.cbAdjustToYellow.Size = New System.Drawing.Size(180, 17)
        Me.cbAdjustToYellow.TabIndex = 3
        Me.cbAdjustToYellow.TabStop = True
        Me.cbAdjustToYellow.Text = "Set photo direction to yellow line."
        Me.cbAdjustToYellow.UseVisualStyleBackColor = True
        '
        'cbAdjustToBlue
        '
        Me.cbAdjustToBlue.AutoSize = True
        Me.cbAdjustToBlue.Location = New System.Drawing.Point(19, 83)
        Me.cbAdjustToBlue.Name = "cbAdjustToBlue"
        Me.cbAdjustToBlue.Size = New System.Drawing.Size(172, 17)
        Me.cbAdjustToBlue.TabIndex = 4
        Me.cbAdjustToBlue.TabStop = True
        Me.cbAdjustToBlue.Text = "Set Photo direction to blue line."
        Me.cbAdjustToBlue.UseVisualStyleBackColor = True
        '
        'cbRotateClockWise
        '
        Me.cbRotateClockWise.AutoSize = True
        Me.cbRotateClockWise.Location = New System.Drawing.Point(19, 116)
        Me.cbRotateClockWise.Name = "cbRotateClockWise"
        Me.cbRotateClockWise.Size = New System.Drawing.Size(211, 17)
        Me.cbRotateClockWise.TabIndex = 5
        Me.cbRotateClockWise.TabStop = True
        Me.cbRotateClockWise.Text = "Rotate direction {0} degrees clockwise."
        Me.cbRotateClockWise.UseVisualStyleBackColor = True
        '
        'cbRotateCounterClockwise
        '
        Me.cbRotateCounterClockwise.AutoSize = True
        Me.cbRotateCounterClockwise.Location = New System.Drawing.Point(19, 151)
        Me.cbRotateCounterClockwise.Name = "cbRotateCounterClockwise"
        Me.cbRotateCounterClockwise.Size = New System.Drawing.Size(231, 17)
        Me.cbRotateCounterClockwise.TabIndex = 6
        Me.cbRotateCounterClockwise.TabStop = True
        Me.cbRotateCounterClockwise.Text = "Rotate direction {0} degrees anti clockwise."
        Me.cbRotateCounterClockwise.UseVisualStyleBackColor = True
        '
        'cbFineTune
        '
        Me.cbFineTune.AutoSize = True
        Me.cbFineTune.Location = New System.Drawing.Point(19, 185)
        Me.cbFineTune.Name = "cbFineTune"
        Me.cbFineTune.Size = New System.Drawing.Size(323, 17)
        Me.cbFineTune.TabIndex = 7
        Me.cbFineTune.TabStop = True
        Me.cbFineTune.Text = "Fine-tune direction using landmarks on map and preview photo."
        Me.cbFineTune.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.DarkGoldenrod
        Me.Label2.Location = New System.Drawing.Point(46, 205)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(235, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Set yellow line to a known landmark on the map."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(46, 227)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(317, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Set blue line to the corresponding landmark on the preview photo."
        '
        'frmRotationTool
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 318)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRotationTool"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Photo direction rotation tool"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbFineTune As System.Windows.Forms.RadioButton
    Friend WithEvents cbRotateCounterClockwise As System.Windows.Forms.RadioButton
    Friend WithEvents cbRotateClockWise As System.Windows.Forms.RadioButton
    Friend WithEvents cbAdjustToBlue As System.Windows.Forms.RadioButton
    Friend WithEvents cbAdjustToYellow As System.Windows.Forms.RadioButton
End Class
