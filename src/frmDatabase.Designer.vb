<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabase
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
        Me.grpArea = New System.Windows.Forms.GroupBox()
        Me.lblPolygon = New System.Windows.Forms.Label()
        Me.lblCenter = New System.Windows.Forms.Label()
        Me.inpLatitude = New System.Windows.Forms.TextBox()
        Me.inpLongitude = New System.Windows.Forms.TextBox()
        Me.lblRadius = New System.Windows.Forms.Label()
        Me.inpRadius = New System.Windows.Forms.NumericUpDown()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.cmdFilterDate = New System.Windows.Forms.Button()
        Me.cmdFilterElevation = New System.Windows.Forms.Button()
        Me.cmdStatistics = New System.Windows.Forms.Button()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.lstResults = New System.Windows.Forms.ListView()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.cmdLoadSelected = New System.Windows.Forms.Button()
        Me.cmdLoadAll = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.grpArea.SuspendLayout()
        CType(Me.inpRadius, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpArea
        '
        Me.grpArea.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpArea.Controls.Add(Me.lblPolygon)
        Me.grpArea.Controls.Add(Me.lblCenter)
        Me.grpArea.Controls.Add(Me.inpLatitude)
        Me.grpArea.Controls.Add(Me.inpLongitude)
        Me.grpArea.Controls.Add(Me.lblRadius)
        Me.grpArea.Controls.Add(Me.inpRadius)
        Me.grpArea.Controls.Add(Me.cmdSearch)
        Me.grpArea.Location = New System.Drawing.Point(12, 12)
        Me.grpArea.Name = "grpArea"
        Me.grpArea.Size = New System.Drawing.Size(660, 56)
        Me.grpArea.TabIndex = 0
        Me.grpArea.TabStop = False
        Me.grpArea.Text = "Search Area"
        '
        'lblPolygon
        '
        Me.lblPolygon.AutoSize = True
        Me.lblPolygon.Location = New System.Drawing.Point(10, 25)
        Me.lblPolygon.Name = "lblPolygon"
        Me.lblPolygon.Size = New System.Drawing.Size(180, 13)
        Me.lblPolygon.TabIndex = 6
        Me.lblPolygon.Text = "Photos inside the selected polygon"
        Me.lblPolygon.Visible = False
        '
        'lblCenter
        '
        Me.lblCenter.AutoSize = True
        Me.lblCenter.Location = New System.Drawing.Point(10, 25)
        Me.lblCenter.Name = "lblCenter"
        Me.lblCenter.Size = New System.Drawing.Size(90, 13)
        Me.lblCenter.TabIndex = 0
        Me.lblCenter.Text = "Center (lat, lng):"
        '
        'inpLatitude
        '
        Me.inpLatitude.Location = New System.Drawing.Point(105, 22)
        Me.inpLatitude.Name = "inpLatitude"
        Me.inpLatitude.Size = New System.Drawing.Size(100, 20)
        Me.inpLatitude.TabIndex = 1
        '
        'inpLongitude
        '
        Me.inpLongitude.Location = New System.Drawing.Point(211, 22)
        Me.inpLongitude.Name = "inpLongitude"
        Me.inpLongitude.Size = New System.Drawing.Size(100, 20)
        Me.inpLongitude.TabIndex = 2
        '
        'lblRadius
        '
        Me.lblRadius.AutoSize = True
        Me.lblRadius.Location = New System.Drawing.Point(330, 25)
        Me.lblRadius.Name = "lblRadius"
        Me.lblRadius.Size = New System.Drawing.Size(66, 13)
        Me.lblRadius.TabIndex = 3
        Me.lblRadius.Text = "Radius (km):"
        '
        'inpRadius
        '
        Me.inpRadius.DecimalPlaces = 2
        Me.inpRadius.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.inpRadius.Location = New System.Drawing.Point(402, 22)
        Me.inpRadius.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.inpRadius.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.inpRadius.Name = "inpRadius"
        Me.inpRadius.Size = New System.Drawing.Size(80, 20)
        Me.inpRadius.TabIndex = 4
        Me.inpRadius.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cmdSearch
        '
        Me.cmdSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSearch.Location = New System.Drawing.Point(569, 20)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(80, 23)
        Me.cmdSearch.TabIndex = 5
        Me.cmdSearch.Text = "&Search"
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'cmdFilterDate
        '
        Me.cmdFilterDate.Location = New System.Drawing.Point(12, 76)
        Me.cmdFilterDate.Name = "cmdFilterDate"
        Me.cmdFilterDate.Size = New System.Drawing.Size(100, 23)
        Me.cmdFilterDate.TabIndex = 1
        Me.cmdFilterDate.Text = "&Date Filter ..."
        Me.cmdFilterDate.UseVisualStyleBackColor = True
        '
        'cmdFilterElevation
        '
        Me.cmdFilterElevation.Location = New System.Drawing.Point(118, 76)
        Me.cmdFilterElevation.Name = "cmdFilterElevation"
        Me.cmdFilterElevation.Size = New System.Drawing.Size(110, 23)
        Me.cmdFilterElevation.TabIndex = 2
        Me.cmdFilterElevation.Text = "&Elevation Filter ..."
        Me.cmdFilterElevation.UseVisualStyleBackColor = True
        '
        'cmdStatistics
        '
        Me.cmdStatistics.Location = New System.Drawing.Point(234, 76)
        Me.cmdStatistics.Name = "cmdStatistics"
        Me.cmdStatistics.Size = New System.Drawing.Size(80, 23)
        Me.cmdStatistics.TabIndex = 3
        Me.cmdStatistics.Text = "S&tatistics"
        Me.cmdStatistics.UseVisualStyleBackColor = True
        '
        'lblFilter
        '
        Me.lblFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFilter.Location = New System.Drawing.Point(320, 81)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(352, 13)
        Me.lblFilter.TabIndex = 4
        Me.lblFilter.Text = "No filters"
        '
        'lstResults
        '
        Me.lstResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstResults.HideSelection = False
        Me.lstResults.Location = New System.Drawing.Point(12, 107)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(660, 300)
        Me.lstResults.TabIndex = 5
        Me.lstResults.UseCompatibleStateImageBehavior = False
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.Location = New System.Drawing.Point(12, 420)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(330, 13)
        Me.lblStatus.TabIndex = 6
        '
        'cmdLoadSelected
        '
        Me.cmdLoadSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLoadSelected.Location = New System.Drawing.Point(348, 415)
        Me.cmdLoadSelected.Name = "cmdLoadSelected"
        Me.cmdLoadSelected.Size = New System.Drawing.Size(110, 23)
        Me.cmdLoadSelected.TabIndex = 7
        Me.cmdLoadSelected.Text = "&Load Selected"
        Me.cmdLoadSelected.UseVisualStyleBackColor = True
        '
        'cmdLoadAll
        '
        Me.cmdLoadAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLoadAll.Location = New System.Drawing.Point(464, 415)
        Me.cmdLoadAll.Name = "cmdLoadAll"
        Me.cmdLoadAll.Size = New System.Drawing.Size(110, 23)
        Me.cmdLoadAll.TabIndex = 8
        Me.cmdLoadAll.Text = "Load &All"
        Me.cmdLoadAll.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(580, 415)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(92, 23)
        Me.cmdClose.TabIndex = 9
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmDatabase
        '
        Me.AcceptButton = Me.cmdSearch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(684, 450)
        Me.Controls.Add(Me.grpArea)
        Me.Controls.Add(Me.cmdFilterDate)
        Me.Controls.Add(Me.cmdFilterElevation)
        Me.Controls.Add(Me.cmdStatistics)
        Me.Controls.Add(Me.lblFilter)
        Me.Controls.Add(Me.lstResults)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cmdLoadSelected)
        Me.Controls.Add(Me.cmdLoadAll)
        Me.Controls.Add(Me.cmdClose)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(600, 300)
        Me.Name = "frmDatabase"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Search Photo Database"
        Me.grpArea.ResumeLayout(False)
        Me.grpArea.PerformLayout()
        CType(Me.inpRadius, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpArea As System.Windows.Forms.GroupBox
    Friend WithEvents lblPolygon As System.Windows.Forms.Label
    Friend WithEvents lblCenter As System.Windows.Forms.Label
    Friend WithEvents inpLatitude As System.Windows.Forms.TextBox
    Friend WithEvents inpLongitude As System.Windows.Forms.TextBox
    Friend WithEvents lblRadius As System.Windows.Forms.Label
    Friend WithEvents inpRadius As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents cmdFilterDate As System.Windows.Forms.Button
    Friend WithEvents cmdFilterElevation As System.Windows.Forms.Button
    Friend WithEvents cmdStatistics As System.Windows.Forms.Button
    Friend WithEvents lblFilter As System.Windows.Forms.Label
    Friend WithEvents lstResults As System.Windows.Forms.ListView
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents cmdLoadSelected As System.Windows.Forms.Button
    Friend WithEvents cmdLoadAll As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
