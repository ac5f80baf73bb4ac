<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabaseFilterElevation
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
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.inpMinElevation = New System.Windows.Forms.TextBox()
        Me.inpMaxElevation = New System.Windows.Forms.TextBox()
        Me.lblUnit = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkUseElevation = New System.Windows.Forms.CheckBox()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(257, 140)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "&Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(176, 140)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'inpMinElevation
        '
        Me.inpMinElevation.Location = New System.Drawing.Point(30, 64)
        Me.inpMinElevation.Name = "inpMinElevation"
        Me.inpMinElevation.Size = New System.Drawing.Size(100, 20)
        Me.inpMinElevation.TabIndex = 4
        '
        'inpMaxElevation
        '
        Me.inpMaxElevation.Location = New System.Drawing.Point(211, 64)
        Me.inpMaxElevation.Name = "inpMaxElevation"
        Me.inpMaxElevation.Size = New System.Drawing.Size(100, 20)
        Me.inpMaxElevation.TabIndex = 5
        '
        'lblUnit
        '
        Me.lblUnit.AutoSize = True
        Me.lblUnit.Location = New System.Drawing.Point(317, 67)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(15, 13)
        Me.lblUnit.TabIndex = 7
        Me.lblUnit.Text = "m"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(157, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(25, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "and"
        '
        'chkUseElevation
        '
        Me.chkUseElevation.AutoSize = True
        Me.chkUseElevation.Location = New System.Drawing.Point(29, 22)
        Me.chkUseElevation.Name = "chkUseElevation"
        Me.chkUseElevation.Size = New System.Drawing.Size(227, 17)
        Me.chkUseElevation.TabIndex = 9
        Me.chkUseElevation.Text = "Show only photo's with elevation between:"
        Me.chkUseElevation.UseVisualStyleBackColor = True
        '
        'EP
        '
        Me.EP.ContainerControl = Me
        '
        'frmDatabaseFilterElevation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(349, 196)
        Me.Controls.Add(Me.chkUseElevation)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.inpMaxElevation)
        Me.Controls.Add(Me.inpMinElevation)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatabaseFilterElevation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set Elevation"
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdOk As Windows.Forms.Button
    Friend WithEvents cmdCancel As Windows.Forms.Button
    Friend WithEvents inpMinElevation As Windows.Forms.TextBox
    Friend WithEvents inpMaxElevation As Windows.Forms.TextBox
    Friend WithEvents lblUnit As Windows.Forms.Label
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents chkUseElevation As Windows.Forms.CheckBox
    Friend WithEvents EP As Windows.Forms.ErrorProvider
End Class
