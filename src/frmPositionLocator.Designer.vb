<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPositionLocator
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
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.cmdPlaces = New System.Windows.Forms.Button()
        Me.lblFOV = New System.Windows.Forms.Label()
        Me.lblSelected = New System.Windows.Forms.Label()
        Me.imgPhoto = New System.Windows.Forms.PictureBox()
        Me.pnlTop.SuspendLayout()
        CType(Me.imgPhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.cmdPlaces)
        Me.pnlTop.Controls.Add(Me.lblFOV)
        Me.pnlTop.Controls.Add(Me.lblSelected)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(884, 48)
        '
        'cmdPlaces
        '
        Me.cmdPlaces.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPlaces.Location = New System.Drawing.Point(757, 12)
        Me.cmdPlaces.Name = "cmdPlaces"
        Me.cmdPlaces.Size = New System.Drawing.Size(115, 23)
        Me.cmdPlaces.TabIndex = 0
        Me.cmdPlaces.Text = "&Places..."
        Me.cmdPlaces.UseVisualStyleBackColor = True
        '
        'lblFOV
        '
        Me.lblFOV.AutoSize = True
        Me.lblFOV.Location = New System.Drawing.Point(12, 7)
        Me.lblFOV.Name = "lblFOV"
        Me.lblFOV.Size = New System.Drawing.Size(30, 13)
        '
        'lblSelected
        '
        Me.lblSelected.AutoSize = True
        Me.lblSelected.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblSelected.Location = New System.Drawing.Point(12, 27)
        Me.lblSelected.Name = "lblSelected"
        Me.lblSelected.Size = New System.Drawing.Size(30, 13)
        '
        'imgPhoto
        '
        Me.imgPhoto.BackColor = System.Drawing.Color.Black
        Me.imgPhoto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgPhoto.Location = New System.Drawing.Point(0, 48)
        Me.imgPhoto.Name = "imgPhoto"
        Me.imgPhoto.Size = New System.Drawing.Size(884, 513)
        Me.imgPhoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        '
        'frmPositionLocator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 561)
        Me.Controls.Add(Me.imgPhoto)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmPositionLocator"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Locate GPS positions on photo"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        CType(Me.imgPhoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents cmdPlaces As System.Windows.Forms.Button
    Friend WithEvents lblFOV As System.Windows.Forms.Label
    Friend WithEvents lblSelected As System.Windows.Forms.Label
    Friend WithEvents imgPhoto As System.Windows.Forms.PictureBox
End Class
