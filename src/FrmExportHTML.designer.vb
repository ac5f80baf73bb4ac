<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportHTML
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExportHTML))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdEditFile = New System.Windows.Forms.LinkLabel()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.inpTemplateFile = New System.Windows.Forms.TextBox()
        Me.optCustomDataFile = New System.Windows.Forms.RadioButton()
        Me.optDefaultDataFile = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmdDefault = New System.Windows.Forms.Button()
        Me.cmdDefineCounter = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.inpCustomString = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.dlgSaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.conRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdEditFile)
        Me.GroupBox1.Controls.Add(Me.cmdBrowse)
        Me.GroupBox1.Controls.Add(Me.inpTemplateFile)
        Me.GroupBox1.Controls.Add(Me.optCustomDataFile)
        Me.GroupBox1.Controls.Add(Me.optDefaultDataFile)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 17)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(504, 109)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Template File"
        '
        'cmdEditFile
        '
        Me.cmdEditFile.AutoSize = True
        Me.cmdEditFile.Location = New System.Drawing.Point(42, 88)
        Me.cmdEditFile.Name = "cmdEditFile"
        Me.cmdEditFile.Size = New System.Drawing.Size(105, 13)
        Me.cmdEditFile.TabIndex = 4
        Me.cmdEditFile.TabStop = True
        Me.cmdEditFile.Text = "&Edit file with notepad"
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Location = New System.Drawing.Point(425, 66)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(57, 19)
        Me.cmdBrowse.TabIndex = 3
        Me.cmdBrowse.Text = "Browse"
        Me.cmdBrowse.UseVisualStyleBackColor = True
        '
        'inpTemplateFile
        '
        Me.inpTemplateFile.Location = New System.Drawing.Point(45, 65)
        Me.inpTemplateFile.Name = "inpTemplateFile"
        Me.inpTemplateFile.ReadOnly = True
        Me.inpTemplateFile.Size = New System.Drawing.Size(365, 20)
        Me.inpTemplateFile.TabIndex = 2
        '
        'optCustomDataFile
        '
        Me.optCustomDataFile.AutoSize = True
        Me.optCustomDataFile.Location = New System.Drawing.Point(35, 42)
        Me.optCustomDataFile.Name = "optCustomDataFile"
        Me.optCustomDataFile.Size = New System.Drawing.Size(60, 17)
        Me.optCustomDataFile.TabIndex = 1
        Me.optCustomDataFile.Text = "Custom"
        Me.optCustomDataFile.UseVisualStyleBackColor = True
        '
        'optDefaultDataFile
        '
        Me.optDefaultDataFile.AutoSize = True
        Me.optDefaultDataFile.Checked = True
        Me.optDefaultDataFile.Location = New System.Drawing.Point(35, 19)
        Me.optDefaultDataFile.Name = "optDefaultDataFile"
        Me.optDefaultDataFile.Size = New System.Drawing.Size(59, 17)
        Me.optDefaultDataFile.TabIndex = 0
        Me.optDefaultDataFile.TabStop = True
        Me.optDefaultDataFile.Text = "Default"
        Me.optDefaultDataFile.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdDefault)
        Me.GroupBox2.Controls.Add(Me.cmdDefineCounter)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.inpCustomString)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 132)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(506, 320)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Javascript Interface"
        '
        'cmdDefault
        '
        Me.cmdDefault.Location = New System.Drawing.Point(372, 278)
        Me.cmdDefault.Name = "cmdDefault"
        Me.cmdDefault.Size = New System.Drawing.Size(112, 22)
        Me.cmdDefault.TabIndex = 6
        Me.cmdDefault.Text = "Restore Default"
        Me.cmdDefault.UseVisualStyleBackColor = True
        '
        'cmdDefineCounter
        '
        Me.cmdDefineCounter.Location = New System.Drawing.Point(135, 278)
        Me.cmdDefineCounter.Name = "cmdDefineCounter"
        Me.cmdDefineCounter.Size = New System.Drawing.Size(112, 22)
        Me.cmdDefineCounter.TabIndex = 5
        Me.cmdDefineCounter.Text = "&Define $COUNTER"
        Me.cmdDefineCounter.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(17, 278)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(112, 22)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "&Fields"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 124)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(300, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Enter what data to include for the CUSTOM STRING variable:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(459, 39)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'inpCustomString
        '
        Me.inpCustomString.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.inpCustomString.Location = New System.Drawing.Point(17, 140)
        Me.inpCustomString.Multiline = True
        Me.inpCustomString.Name = "inpCustomString"
        Me.inpCustomString.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.inpCustomString.Size = New System.Drawing.Size(467, 132)
        Me.inpCustomString.TabIndex = 1
        Me.inpCustomString.Text = "''"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(34, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(343, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "addMarker(latitude, longitude, filename, CUSTOM STRING)"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(445, 467)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(73, 22)
        Me.cmdOk.TabIndex = 2
        Me.cmdOk.Text = "&Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(366, 467)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 22)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'EP
        '
        Me.EP.ContainerControl = Me
        '
        'conRightClick
        '
        Me.conRightClick.Name = "conRightClick"
        Me.conRightClick.Size = New System.Drawing.Size(61, 4)
        '
        'frmExportHTML
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(538, 510)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExportHTML"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Advanced HTML Options"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents inpTemplateFile As System.Windows.Forms.TextBox
    Friend WithEvents optCustomDataFile As System.Windows.Forms.RadioButton
    Friend WithEvents optDefaultDataFile As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents inpCustomString As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents dlgSaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents conRightClick As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmdEditFile As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdDefineCounter As System.Windows.Forms.Button
    Friend WithEvents cmdDefault As System.Windows.Forms.Button
End Class
