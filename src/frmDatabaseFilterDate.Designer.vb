<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabaseFilterDate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatabaseFilterDate))
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdSetTo = New System.Windows.Forms.Button()
        Me.cmdSetFrom = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.inpTo = New System.Windows.Forms.TextBox()
        Me.inpFrom = New System.Windows.Forms.TextBox()
        Me.cmbDefaults = New System.Windows.Forms.ComboBox()
        Me.chkUseFiltering = New System.Windows.Forms.CheckBox()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(399, 166)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(73, 22)
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "&Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(320, 166)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 22)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdSetTo)
        Me.GroupBox1.Controls.Add(Me.cmdSetFrom)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.inpTo)
        Me.GroupBox1.Controls.Add(Me.inpFrom)
        Me.GroupBox1.Controls.Add(Me.cmbDefaults)
        Me.GroupBox1.Controls.Add(Me.chkUseFiltering)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(460, 148)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'cmdSetTo
        '
        Me.cmdSetTo.Location = New System.Drawing.Point(401, 84)
        Me.cmdSetTo.Name = "cmdSetTo"
        Me.cmdSetTo.Size = New System.Drawing.Size(38, 20)
        Me.cmdSetTo.TabIndex = 7
        Me.cmdSetTo.Text = "Set"
        Me.cmdSetTo.UseVisualStyleBackColor = True
        '
        'cmdSetFrom
        '
        Me.cmdSetFrom.Location = New System.Drawing.Point(186, 83)
        Me.cmdSetFrom.Name = "cmdSetFrom"
        Me.cmdSetFrom.Size = New System.Drawing.Size(38, 20)
        Me.cmdSetFrom.TabIndex = 6
        Me.cmdSetFrom.Text = "Set"
        Me.cmdSetFrom.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(242, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "To:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 86)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "From:"
        '
        'inpTo
        '
        Me.inpTo.Location = New System.Drawing.Point(281, 84)
        Me.inpTo.Name = "inpTo"
        Me.inpTo.Size = New System.Drawing.Size(114, 20)
        Me.inpTo.TabIndex = 3
        '
        'inpFrom
        '
        Me.inpFrom.Location = New System.Drawing.Point(64, 83)
        Me.inpFrom.Name = "inpFrom"
        Me.inpFrom.Size = New System.Drawing.Size(114, 20)
        Me.inpFrom.TabIndex = 2
        '
        'cmbDefaults
        '
        Me.cmbDefaults.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDefaults.FormattingEnabled = True
        Me.cmbDefaults.Location = New System.Drawing.Point(34, 42)
        Me.cmbDefaults.Name = "cmbDefaults"
        Me.cmbDefaults.Size = New System.Drawing.Size(198, 21)
        Me.cmbDefaults.TabIndex = 1
        '
        'chkUseFiltering
        '
        Me.chkUseFiltering.AutoSize = True
        Me.chkUseFiltering.Location = New System.Drawing.Point(16, 19)
        Me.chkUseFiltering.Name = "chkUseFiltering"
        Me.chkUseFiltering.Size = New System.Drawing.Size(120, 17)
        Me.chkUseFiltering.TabIndex = 0
        Me.chkUseFiltering.Text = "Filter results on date"
        Me.chkUseFiltering.UseVisualStyleBackColor = True
        '
        'EP
        '
        Me.EP.ContainerControl = Me
        '
        'frmDatabaseFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 197)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatabaseFilter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set Filter"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmdOk As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cmdSetTo As Button
    Friend WithEvents cmdSetFrom As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents inpTo As TextBox
    Friend WithEvents inpFrom As TextBox
    Friend WithEvents cmbDefaults As ComboBox
    Friend WithEvents chkUseFiltering As CheckBox
    Friend WithEvents EP As ErrorProvider
End Class
