<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSunCalculator
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.inpLatitude = New System.Windows.Forms.TextBox()
        Me.inpLongitude = New System.Windows.Forms.TextBox()
        Me.dtpTime = New System.Windows.Forms.DateTimePicker()
        Me.lblTimeZone = New System.Windows.Forms.Label()
        Me.lblUtc = New System.Windows.Forms.Label()
        Me.lblAzimuth = New System.Windows.Forms.Label()
        Me.lblAltitude = New System.Windows.Forms.Label()
        Me.lblView = New System.Windows.Forms.Label()
        Me.chkShowSun = New System.Windows.Forms.CheckBox()
        Me.chkShowHorizon = New System.Windows.Forms.CheckBox()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.Text = "Latitude:"
        '
        'inpLatitude
        '
        Me.inpLatitude.Location = New System.Drawing.Point(100, 12)
        Me.inpLatitude.Name = "inpLatitude"
        Me.inpLatitude.Size = New System.Drawing.Size(150, 20)
        Me.inpLatitude.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.Text = "Longitude:"
        '
        'inpLongitude
        '
        Me.inpLongitude.Location = New System.Drawing.Point(100, 38)
        Me.inpLongitude.Name = "inpLongitude"
        Me.inpLongitude.Size = New System.Drawing.Size(150, 20)
        Me.inpLongitude.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.Text = "Photo time:"
        '
        'dtpTime
        '
        Me.dtpTime.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.dtpTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTime.Location = New System.Drawing.Point(100, 64)
        Me.dtpTime.Name = "dtpTime"
        Me.dtpTime.Size = New System.Drawing.Size(150, 20)
        Me.dtpTime.TabIndex = 2
        '
        'lblTimeZone
        '
        Me.lblTimeZone.Location = New System.Drawing.Point(12, 92)
        Me.lblTimeZone.Name = "lblTimeZone"
        Me.lblTimeZone.Size = New System.Drawing.Size(330, 13)
        '
        'lblUtc
        '
        Me.lblUtc.Location = New System.Drawing.Point(12, 110)
        Me.lblUtc.Name = "lblUtc"
        Me.lblUtc.Size = New System.Drawing.Size(330, 13)
        '
        'lblAzimuth
        '
        Me.lblAzimuth.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblAzimuth.Location = New System.Drawing.Point(12, 134)
        Me.lblAzimuth.Name = "lblAzimuth"
        Me.lblAzimuth.Size = New System.Drawing.Size(330, 18)
        '
        'lblAltitude
        '
        Me.lblAltitude.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblAltitude.Location = New System.Drawing.Point(12, 154)
        Me.lblAltitude.Name = "lblAltitude"
        Me.lblAltitude.Size = New System.Drawing.Size(330, 18)
        '
        'lblView
        '
        Me.lblView.Location = New System.Drawing.Point(12, 178)
        Me.lblView.Name = "lblView"
        Me.lblView.Size = New System.Drawing.Size(330, 13)
        '
        'chkShowSun
        '
        Me.chkShowSun.AutoSize = True
        Me.chkShowSun.Checked = True
        Me.chkShowSun.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowSun.Location = New System.Drawing.Point(15, 200)
        Me.chkShowSun.Name = "chkShowSun"
        Me.chkShowSun.Size = New System.Drawing.Size(160, 17)
        Me.chkShowSun.TabIndex = 3
        Me.chkShowSun.Text = "Show the sun on the photo"
        Me.chkShowSun.UseVisualStyleBackColor = True
        '
        'chkShowHorizon
        '
        Me.chkShowHorizon.AutoSize = True
        Me.chkShowHorizon.Location = New System.Drawing.Point(15, 223)
        Me.chkShowHorizon.Name = "chkShowHorizon"
        Me.chkShowHorizon.Size = New System.Drawing.Size(160, 17)
        Me.chkShowHorizon.TabIndex = 4
        Me.chkShowHorizon.Text = "Show the virtual horizon"
        Me.chkShowHorizon.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(267, 220)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 5
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmSunCalculator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(354, 255)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.inpLatitude)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.inpLongitude)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dtpTime)
        Me.Controls.Add(Me.lblTimeZone)
        Me.Controls.Add(Me.lblUtc)
        Me.Controls.Add(Me.lblAzimuth)
        Me.Controls.Add(Me.lblAltitude)
        Me.Controls.Add(Me.lblView)
        Me.Controls.Add(Me.chkShowSun)
        Me.Controls.Add(Me.chkShowHorizon)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSunCalculator"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Position of the sun"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents inpLatitude As System.Windows.Forms.TextBox
    Friend WithEvents inpLongitude As System.Windows.Forms.TextBox
    Friend WithEvents dtpTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTimeZone As System.Windows.Forms.Label
    Friend WithEvents lblUtc As System.Windows.Forms.Label
    Friend WithEvents lblAzimuth As System.Windows.Forms.Label
    Friend WithEvents lblAltitude As System.Windows.Forms.Label
    Friend WithEvents lblView As System.Windows.Forms.Label
    Friend WithEvents chkShowSun As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowHorizon As System.Windows.Forms.CheckBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
