<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalculateSpeed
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalculateSpeed))
        Me.inpDistance = New System.Windows.Forms.TextBox()
        Me.inpTime = New System.Windows.Forms.TextBox()
        Me.cmbDistances = New System.Windows.Forms.ComboBox()
        Me.cmbTimeUnits = New System.Windows.Forms.ComboBox()
        Me.inpFrames = New System.Windows.Forms.TextBox()
        Me.lblAt = New System.Windows.Forms.Label()
        Me.lblFPS = New System.Windows.Forms.Label()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.inpSpeed = New System.Windows.Forms.TextBox()
        Me.cmbSpeeds = New System.Windows.Forms.ComboBox()
        Me.controlGroup = New System.Windows.Forms.GroupBox()
        Me.optSpeed = New System.Windows.Forms.RadioButton()
        Me.optTime = New System.Windows.Forms.RadioButton()
        Me.optDistance = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.mnuClose = New System.Windows.Forms.Button()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.controlGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'inpDistance
        '
        Me.inpDistance.Location = New System.Drawing.Point(87, 74)
        Me.inpDistance.Name = "inpDistance"
        Me.inpDistance.Size = New System.Drawing.Size(89, 20)
        Me.inpDistance.TabIndex = 1
        '
        'inpTime
        '
        Me.inpTime.Location = New System.Drawing.Point(87, 101)
        Me.inpTime.Name = "inpTime"
        Me.inpTime.Size = New System.Drawing.Size(89, 20)
        Me.inpTime.TabIndex = 2
        '
        'cmbDistances
        '
        Me.cmbDistances.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDistances.FormattingEnabled = True
        Me.cmbDistances.Location = New System.Drawing.Point(185, 73)
        Me.cmbDistances.Name = "cmbDistances"
        Me.cmbDistances.Size = New System.Drawing.Size(74, 21)
        Me.cmbDistances.TabIndex = 3
        '
        'cmbTimeUnits
        '
        Me.cmbTimeUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTimeUnits.FormattingEnabled = True
        Me.cmbTimeUnits.Location = New System.Drawing.Point(185, 100)
        Me.cmbTimeUnits.Name = "cmbTimeUnits"
        Me.cmbTimeUnits.Size = New System.Drawing.Size(74, 21)
        Me.cmbTimeUnits.TabIndex = 5
        '
        'inpFrames
        '
        Me.inpFrames.Location = New System.Drawing.Point(87, 127)
        Me.inpFrames.Name = "inpFrames"
        Me.inpFrames.Size = New System.Drawing.Size(89, 20)
        Me.inpFrames.TabIndex = 6
        '
        'lblAt
        '
        Me.lblAt.AutoSize = True
        Me.lblAt.Location = New System.Drawing.Point(24, 130)
        Me.lblAt.Name = "lblAt"
        Me.lblAt.Size = New System.Drawing.Size(57, 13)
        Me.lblAt.TabIndex = 7
        Me.lblAt.Text = "Framerate:"
        '
        'lblFPS
        '
        Me.lblFPS.AutoSize = True
        Me.lblFPS.Location = New System.Drawing.Point(182, 130)
        Me.lblFPS.Name = "lblFPS"
        Me.lblFPS.Size = New System.Drawing.Size(21, 13)
        Me.lblFPS.TabIndex = 8
        Me.lblFPS.Text = "fps"
        '
        'EP
        '
        Me.EP.ContainerControl = Me
        '
        'inpSpeed
        '
        Me.inpSpeed.Location = New System.Drawing.Point(87, 154)
        Me.inpSpeed.Name = "inpSpeed"
        Me.inpSpeed.Size = New System.Drawing.Size(89, 20)
        Me.inpSpeed.TabIndex = 11
        '
        'cmbSpeeds
        '
        Me.cmbSpeeds.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpeeds.FormattingEnabled = True
        Me.cmbSpeeds.Location = New System.Drawing.Point(185, 153)
        Me.cmbSpeeds.Name = "cmbSpeeds"
        Me.cmbSpeeds.Size = New System.Drawing.Size(74, 21)
        Me.cmbSpeeds.TabIndex = 12
        '
        'controlGroup
        '
        Me.controlGroup.Controls.Add(Me.optSpeed)
        Me.controlGroup.Controls.Add(Me.optTime)
        Me.controlGroup.Controls.Add(Me.optDistance)
        Me.controlGroup.Controls.Add(Me.Label4)
        Me.controlGroup.Controls.Add(Me.inpDistance)
        Me.controlGroup.Controls.Add(Me.cmbSpeeds)
        Me.controlGroup.Controls.Add(Me.inpSpeed)
        Me.controlGroup.Controls.Add(Me.inpTime)
        Me.controlGroup.Controls.Add(Me.cmbDistances)
        Me.controlGroup.Controls.Add(Me.lblFPS)
        Me.controlGroup.Controls.Add(Me.cmbTimeUnits)
        Me.controlGroup.Controls.Add(Me.lblAt)
        Me.controlGroup.Controls.Add(Me.inpFrames)
        Me.controlGroup.Location = New System.Drawing.Point(12, 12)
        Me.controlGroup.Name = "controlGroup"
        Me.controlGroup.Size = New System.Drawing.Size(282, 226)
        Me.controlGroup.TabIndex = 13
        Me.controlGroup.TabStop = False
        '
        'optSpeed
        '
        Me.optSpeed.AutoSize = True
        Me.optSpeed.Location = New System.Drawing.Point(6, 156)
        Me.optSpeed.Name = "optSpeed"
        Me.optSpeed.Size = New System.Drawing.Size(59, 17)
        Me.optSpeed.TabIndex = 16
        Me.optSpeed.Text = "Speed:"
        Me.optSpeed.UseVisualStyleBackColor = True
        '
        'optTime
        '
        Me.optTime.AutoSize = True
        Me.optTime.Location = New System.Drawing.Point(6, 104)
        Me.optTime.Name = "optTime"
        Me.optTime.Size = New System.Drawing.Size(51, 17)
        Me.optTime.TabIndex = 15
        Me.optTime.TabStop = True
        Me.optTime.Text = "Time:"
        Me.optTime.UseVisualStyleBackColor = True
        '
        'optDistance
        '
        Me.optDistance.AutoSize = True
        Me.optDistance.Checked = True
        Me.optDistance.Location = New System.Drawing.Point(6, 77)
        Me.optDistance.Name = "optDistance"
        Me.optDistance.Size = New System.Drawing.Size(70, 17)
        Me.optDistance.TabIndex = 14
        Me.optDistance.TabStop = True
        Me.optDistance.Text = "Distance:"
        Me.optDistance.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(253, 33)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Select which field you want to calculate and fill in the other fields."
        '
        'mnuClose
        '
        Me.mnuClose.Location = New System.Drawing.Point(219, 244)
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(75, 23)
        Me.mnuClose.TabIndex = 14
        Me.mnuClose.Text = "&Close"
        Me.mnuClose.UseVisualStyleBackColor = True
        '
        'frmCalculateSpeed
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(303, 276)
        Me.Controls.Add(Me.mnuClose)
        Me.Controls.Add(Me.controlGroup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCalculateSpeed"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Calculate Speed"
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.controlGroup.ResumeLayout(False)
        Me.controlGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents inpDistance As System.Windows.Forms.TextBox
    Friend WithEvents inpTime As System.Windows.Forms.TextBox
    Friend WithEvents cmbDistances As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTimeUnits As System.Windows.Forms.ComboBox
    Friend WithEvents inpFrames As System.Windows.Forms.TextBox
    Friend WithEvents lblAt As System.Windows.Forms.Label
    Friend WithEvents lblFPS As System.Windows.Forms.Label
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents mnuClose As System.Windows.Forms.Button
    Friend WithEvents controlGroup As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbSpeeds As System.Windows.Forms.ComboBox
    Friend WithEvents inpSpeed As System.Windows.Forms.TextBox
    Friend WithEvents optSpeed As System.Windows.Forms.RadioButton
    Friend WithEvents optTime As System.Windows.Forms.RadioButton
    Friend WithEvents optDistance As System.Windows.Forms.RadioButton
End Class
