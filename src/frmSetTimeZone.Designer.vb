<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetTimeZone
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
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.optWindowsTimeZone = New System.Windows.Forms.RadioButton()
        Me.optSelectedTimeZone = New System.Windows.Forms.RadioButton()
        Me.cmbTimeZone = New System.Windows.Forms.ComboBox()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(12, 9)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(400, 32)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "In which time zone were the photos taken? The capture times are converted from this zone to UTC."
        '
        'optWindowsTimeZone
        '
        Me.optWindowsTimeZone.AutoSize = True
        Me.optWindowsTimeZone.Location = New System.Drawing.Point(15, 48)
        Me.optWindowsTimeZone.Name = "optWindowsTimeZone"
        Me.optWindowsTimeZone.Size = New System.Drawing.Size(200, 17)
        Me.optWindowsTimeZone.TabIndex = 1
        Me.optWindowsTimeZone.Text = "Use the time zone of this computer"
        Me.optWindowsTimeZone.UseVisualStyleBackColor = True
        '
        'optSelectedTimeZone
        '
        Me.optSelectedTimeZone.AutoSize = True
        Me.optSelectedTimeZone.Location = New System.Drawing.Point(15, 72)
        Me.optSelectedTimeZone.Name = "optSelectedTimeZone"
        Me.optSelectedTimeZone.Size = New System.Drawing.Size(150, 17)
        Me.optSelectedTimeZone.TabIndex = 2
        Me.optSelectedTimeZone.Text = "Use this time zone:"
        Me.optSelectedTimeZone.UseVisualStyleBackColor = True
        '
        'cmbTimeZone
        '
        Me.cmbTimeZone.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTimeZone.FormattingEnabled = True
        Me.cmbTimeZone.Location = New System.Drawing.Point(33, 95)
        Me.cmbTimeZone.Name = "cmbTimeZone"
        Me.cmbTimeZone.Size = New System.Drawing.Size(379, 21)
        Me.cmbTimeZone.TabIndex = 3
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(339, 130)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(73, 22)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(260, 130)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 22)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmSetTimeZone
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 164)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmbTimeZone)
        Me.Controls.Add(Me.optSelectedTimeZone)
        Me.Controls.Add(Me.optWindowsTimeZone)
        Me.Controls.Add(Me.lblInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetTimeZone"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select the time zone"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents optWindowsTimeZone As System.Windows.Forms.RadioButton
    Friend WithEvents optSelectedTimeZone As System.Windows.Forms.RadioButton
    Friend WithEvents cmbTimeZone As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
