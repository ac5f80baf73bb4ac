<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExtractorEngine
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtractorEngine))
        Me.prgbar = New System.Windows.Forms.ProgressBar()
        Me.lblStatusMessage = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.importTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'prgbar
        '
        Me.prgbar.Location = New System.Drawing.Point(23, 43)
        Me.prgbar.Name = "prgbar"
        Me.prgbar.Size = New System.Drawing.Size(280, 16)
        Me.prgbar.TabIndex = 0
        '
        'lblStatusMessage
        '
        Me.lblStatusMessage.AutoSize = True
        Me.lblStatusMessage.Location = New System.Drawing.Point(20, 18)
        Me.lblStatusMessage.Name = "lblStatusMessage"
        Me.lblStatusMessage.Size = New System.Drawing.Size(39, 13)
        Me.lblStatusMessage.TabIndex = 1
        Me.lblStatusMessage.Text = "Label1"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(228, 78)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'importTimer
        '
        '
        'frmExtractorEngine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(322, 115)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblStatusMessage)
        Me.Controls.Add(Me.prgbar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExtractorEngine"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Reading Images ..."
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub

    Friend WithEvents prgbar As ProgressBar
    Friend WithEvents lblStatusMessage As Label
    Friend WithEvents cmdCancel As Button
    Friend WithEvents importTimer As Timer
End Class
