<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHorizonCalculator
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdLookup = New System.Windows.Forms.LinkLabel()
        Me.lblFOVhorizontal = New System.Windows.Forms.Label()
        Me.lblElevation = New System.Windows.Forms.Label()
        Me.lblLng = New System.Windows.Forms.Label()
        Me.lblLat = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblCustomHorizonDistance = New System.Windows.Forms.Label()
        Me.lblHorizonDistance = New System.Windows.Forms.Label()
        Me.lblCustomWidth = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblHorizonWidth = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.trkDistance = New System.Windows.Forms.TrackBar()
        Me.mnuClose = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkIgnoreGroundLevel = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTotalElevation = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtGpsElevation = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblSetDistance = New System.Windows.Forms.Label()
        Me.txtOffset = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.bgElevationDownloader = New System.ComponentModel.BackgroundWorker()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.trkDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdLookup)
        Me.GroupBox1.Controls.Add(Me.lblFOVhorizontal)
        Me.GroupBox1.Controls.Add(Me.lblElevation)
        Me.GroupBox1.Controls.Add(Me.lblLng)
        Me.GroupBox1.Controls.Add(Me.lblLat)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(429, 123)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Information from photo"
        '
        'cmdLookup
        '
        Me.cmdLookup.AutoSize = True
        Me.cmdLookup.Location = New System.Drawing.Point(200, 53)
        Me.cmdLookup.Name = "cmdLookup"
        Me.cmdLookup.Size = New System.Drawing.Size(124, 13)
        Me.cmdLookup.TabIndex = 4
        Me.cmdLookup.TabStop = True
        Me.cmdLookup.Text = "Lookup from coordinates"
        '
        'lblFOVhorizontal
        '
        Me.lblFOVhorizontal.AutoSize = True
        Me.lblFOVhorizontal.Location = New System.Drawing.Point(25, 79)
        Me.lblFOVhorizontal.Name = "lblFOVhorizontal"
        Me.lblFOVhorizontal.Size = New System.Drawing.Size(81, 13)
        Me.lblFOVhorizontal.TabIndex = 3
        Me.lblFOVhorizontal.Text = "FOV Horizontal:"
        '
        'lblElevation
        '
        Me.lblElevation.AutoSize = True
        Me.lblElevation.Location = New System.Drawing.Point(25, 53)
        Me.lblElevation.Name = "lblElevation"
        Me.lblElevation.Size = New System.Drawing.Size(54, 13)
        Me.lblElevation.TabIndex = 2
        Me.lblElevation.Text = "Elevation:"
        '
        'lblLng
        '
        Me.lblLng.AutoSize = True
        Me.lblLng.Location = New System.Drawing.Point(200, 30)
        Me.lblLng.Name = "lblLng"
        Me.lblLng.Size = New System.Drawing.Size(57, 13)
        Me.lblLng.TabIndex = 1
        Me.lblLng.Text = "Longitude:"
        '
        'lblLat
        '
        Me.lblLat.AutoSize = True
        Me.lblLat.Location = New System.Drawing.Point(25, 30)
        Me.lblLat.Name = "lblLat"
        Me.lblLat.Size = New System.Drawing.Size(48, 13)
        Me.lblLat.TabIndex = 0
        Me.lblLat.Text = "Latitude:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblCustomHorizonDistance)
        Me.GroupBox2.Controls.Add(Me.lblHorizonDistance)
        Me.GroupBox2.Controls.Add(Me.lblCustomWidth)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.lblHorizonWidth)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 354)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(429, 120)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Calculated Information"
        '
        'lblCustomHorizonDistance
        '
        Me.lblCustomHorizonDistance.AutoSize = True
        Me.lblCustomHorizonDistance.Location = New System.Drawing.Point(200, 83)
        Me.lblCustomHorizonDistance.Name = "lblCustomHorizonDistance"
        Me.lblCustomHorizonDistance.Size = New System.Drawing.Size(90, 13)
        Me.lblCustomHorizonDistance.TabIndex = 10
        Me.lblCustomHorizonDistance.Text = "Custom Distance:"
        '
        'lblHorizonDistance
        '
        Me.lblHorizonDistance.AutoSize = True
        Me.lblHorizonDistance.Location = New System.Drawing.Point(24, 83)
        Me.lblHorizonDistance.Name = "lblHorizonDistance"
        Me.lblHorizonDistance.Size = New System.Drawing.Size(91, 13)
        Me.lblHorizonDistance.TabIndex = 9
        Me.lblHorizonDistance.Text = "Horizon Distance:"
        '
        'lblCustomWidth
        '
        Me.lblCustomWidth.AutoSize = True
        Me.lblCustomWidth.Location = New System.Drawing.Point(200, 58)
        Me.lblCustomWidth.Name = "lblCustomWidth"
        Me.lblCustomWidth.Size = New System.Drawing.Size(67, 13)
        Me.lblCustomWidth.TabIndex = 4
        Me.lblCustomWidth.Text = "Image width:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(200, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(119, 13)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "At custom distance:"
        '
        'lblHorizonWidth
        '
        Me.lblHorizonWidth.AutoSize = True
        Me.lblHorizonWidth.Location = New System.Drawing.Point(24, 58)
        Me.lblHorizonWidth.Name = "lblHorizonWidth"
        Me.lblHorizonWidth.Size = New System.Drawing.Size(67, 13)
        Me.lblHorizonWidth.TabIndex = 1
        Me.lblHorizonWidth.Text = "Image width:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(24, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "At horizon:"
        '
        'trkDistance
        '
        Me.trkDistance.Location = New System.Drawing.Point(203, 118)
        Me.trkDistance.Name = "trkDistance"
        Me.trkDistance.Size = New System.Drawing.Size(151, 45)
        Me.trkDistance.TabIndex = 7
        Me.trkDistance.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'mnuClose
        '
        Me.mnuClose.Location = New System.Drawing.Point(346, 480)
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(90, 29)
        Me.mnuClose.TabIndex = 7
        Me.mnuClose.Text = "Close"
        Me.mnuClose.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkIgnoreGroundLevel)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.txtTotalElevation)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtGpsElevation)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.lblSetDistance)
        Me.GroupBox3.Controls.Add(Me.txtOffset)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.trkDistance)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 147)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(429, 190)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Your own information:"
        '
        'chkIgnoreGroundLevel
        '
        Me.chkIgnoreGroundLevel.AutoSize = True
        Me.chkIgnoreGroundLevel.Location = New System.Drawing.Point(28, 157)
        Me.chkIgnoreGroundLevel.Name = "chkIgnoreGroundLevel"
        Me.chkIgnoreGroundLevel.Size = New System.Drawing.Size(310, 17)
        Me.chkIgnoreGroundLevel.TabIndex = 17
        Me.chkIgnoreGroundLevel.Text = "Ignore GPS elevation (Use when you are at a large flat area)"
        Me.chkIgnoreGroundLevel.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(286, 83)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "meter"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(286, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(33, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "meter"
        '
        'txtTotalElevation
        '
        Me.txtTotalElevation.Location = New System.Drawing.Point(203, 80)
        Me.txtTotalElevation.Name = "txtTotalElevation"
        Me.txtTotalElevation.ReadOnly = True
        Me.txtTotalElevation.Size = New System.Drawing.Size(69, 20)
        Me.txtTotalElevation.TabIndex = 14
        Me.txtTotalElevation.Text = "0"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(25, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Total elevation:"
        '
        'txtGpsElevation
        '
        Me.txtGpsElevation.Location = New System.Drawing.Point(203, 27)
        Me.txtGpsElevation.Name = "txtGpsElevation"
        Me.txtGpsElevation.ReadOnly = True
        Me.txtGpsElevation.Size = New System.Drawing.Size(69, 20)
        Me.txtGpsElevation.TabIndex = 12
        Me.txtGpsElevation.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Photo elevation:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(286, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "meter"
        '
        'lblSetDistance
        '
        Me.lblSetDistance.AutoSize = True
        Me.lblSetDistance.Location = New System.Drawing.Point(360, 118)
        Me.lblSetDistance.Name = "lblSetDistance"
        Me.lblSetDistance.Size = New System.Drawing.Size(39, 13)
        Me.lblSetDistance.TabIndex = 9
        Me.lblSetDistance.Text = "Label4"
        '
        'txtOffset
        '
        Me.txtOffset.Location = New System.Drawing.Point(203, 53)
        Me.txtOffset.Name = "txtOffset"
        Me.txtOffset.Size = New System.Drawing.Size(69, 20)
        Me.txtOffset.TabIndex = 8
        Me.txtOffset.Text = "0"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 118)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Viewing distance:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Offset (camera/eye height):"
        '
        'EP
        '
        Me.EP.ContainerControl = Me
        '
        'bgElevationDownloader
        '
        '
        'frmHorizonCalculator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(445, 521)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.mnuClose)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHorizonCalculator"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Horizon Calculator"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.trkDistance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFOVhorizontal As System.Windows.Forms.Label
    Friend WithEvents lblElevation As System.Windows.Forms.Label
    Friend WithEvents lblLng As System.Windows.Forms.Label
    Friend WithEvents lblLat As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCustomWidth As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblHorizonWidth As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents mnuClose As System.Windows.Forms.Button
    Friend WithEvents trkDistance As System.Windows.Forms.TrackBar
    Friend WithEvents lblHorizonDistance As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblSetDistance As System.Windows.Forms.Label
    Friend WithEvents txtOffset As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCustomHorizonDistance As System.Windows.Forms.Label
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmdLookup As System.Windows.Forms.LinkLabel
    Friend WithEvents chkIgnoreGroundLevel As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTotalElevation As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtGpsElevation As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bgElevationDownloader As System.ComponentModel.BackgroundWorker
End Class
