<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomFov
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomFov))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.inpFov = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.inpFocalLength = New System.Windows.Forms.TextBox()
        Me.cbSpecifyFocalLength = New System.Windows.Forms.RadioButton()
        Me.cbSpecifyAngle = New System.Windows.Forms.RadioButton()
        Me.cbcalculateFov = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblCustomFOV = New System.Windows.Forms.Label()
        Me.lblTrueFOV = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.inpFov)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.inpFocalLength)
        Me.GroupBox1.Controls.Add(Me.cbSpecifyFocalLength)
        Me.GroupBox1.Controls.Add(Me.cbSpecifyAngle)
        Me.GroupBox1.Controls.Add(Me.cbcalculateFov)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(471, 228)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(142, 119)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(11, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "°"
        '
        'inpFov
        '
        Me.inpFov.Location = New System.Drawing.Point(50, 116)
        Me.inpFov.Name = "inpFov"
        Me.inpFov.Size = New System.Drawing.Size(62, 20)
        Me.inpFov.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(142, 181)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "mm"
        '
        'inpFocalLength
        '
        Me.inpFocalLength.Location = New System.Drawing.Point(50, 178)
        Me.inpFocalLength.Name = "inpFocalLength"
        Me.inpFocalLength.Size = New System.Drawing.Size(62, 20)
        Me.inpFocalLength.TabIndex = 4
        '
        'cbSpecifyFocalLength
        '
        Me.cbSpecifyFocalLength.AutoSize = True
        Me.cbSpecifyFocalLength.Location = New System.Drawing.Point(28, 155)
        Me.cbSpecifyFocalLength.Name = "cbSpecifyFocalLength"
        Me.cbSpecifyFocalLength.Size = New System.Drawing.Size(125, 17)
        Me.cbSpecifyFocalLength.TabIndex = 3
        Me.cbSpecifyFocalLength.Text = "Specify Focal Length"
        Me.cbSpecifyFocalLength.UseVisualStyleBackColor = True
        '
        'cbSpecifyAngle
        '
        Me.cbSpecifyAngle.AutoSize = True
        Me.cbSpecifyAngle.Location = New System.Drawing.Point(28, 93)
        Me.cbSpecifyAngle.Name = "cbSpecifyAngle"
        Me.cbSpecifyAngle.Size = New System.Drawing.Size(84, 17)
        Me.cbSpecifyAngle.TabIndex = 2
        Me.cbSpecifyAngle.Text = "Specify FOV"
        Me.cbSpecifyAngle.UseVisualStyleBackColor = True
        '
        'cbcalculateFov
        '
        Me.cbcalculateFov.AutoSize = True
        Me.cbcalculateFov.Checked = True
        Me.cbcalculateFov.Location = New System.Drawing.Point(28, 56)
        Me.cbcalculateFov.Name = "cbcalculateFov"
        Me.cbcalculateFov.Size = New System.Drawing.Size(185, 17)
        Me.cbcalculateFov.TabIndex = 1
        Me.cbcalculateFov.TabStop = True
        Me.cbcalculateFov.Text = "Calculate true FOV from the photo"
        Me.cbcalculateFov.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(454, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "How do you want to calculate the FOV ? This setting only affects the currently di" & _
    "splayed photo."
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(406, 334)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(73, 22)
        Me.cmdOk.TabIndex = 1
        Me.cmdOk.Text = "&Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(327, 334)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(73, 22)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblCustomFOV)
        Me.GroupBox2.Controls.Add(Me.lblTrueFOV)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 249)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(471, 79)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'lblCustomFOV
        '
        Me.lblCustomFOV.AutoSize = True
        Me.lblCustomFOV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCustomFOV.Location = New System.Drawing.Point(146, 47)
        Me.lblCustomFOV.Name = "lblCustomFOV"
        Me.lblCustomFOV.Size = New System.Drawing.Size(39, 13)
        Me.lblCustomFOV.TabIndex = 3
        Me.lblCustomFOV.Text = "Label7"
        '
        'lblTrueFOV
        '
        Me.lblTrueFOV.AutoSize = True
        Me.lblTrueFOV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTrueFOV.Location = New System.Drawing.Point(146, 16)
        Me.lblTrueFOV.Name = "lblTrueFOV"
        Me.lblTrueFOV.Size = New System.Drawing.Size(39, 13)
        Me.lblTrueFOV.TabIndex = 2
        Me.lblTrueFOV.Text = "Label6"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(26, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Custom Field Of View:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(26, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "True Field Of View:"
        '
        'EP
        '
        Me.EP.ContainerControl = Me
        '
        'frmCustomFov
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(485, 370)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomFov"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set custom field of view"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents inpFov As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents inpFocalLength As System.Windows.Forms.TextBox
    Friend WithEvents cbSpecifyFocalLength As System.Windows.Forms.RadioButton
    Friend WithEvents cbSpecifyAngle As System.Windows.Forms.RadioButton
    Friend WithEvents cbcalculateFov As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblCustomFOV As System.Windows.Forms.Label
    Friend WithEvents lblTrueFOV As System.Windows.Forms.Label
End Class
