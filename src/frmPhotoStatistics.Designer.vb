<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPhotoStatistics
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPhotoStatistics))
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.myChart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.rbPhotos = New System.Windows.Forms.RadioButton()
        Me.rbDays = New System.Windows.Forms.RadioButton()
        Me.lblSummary = New System.Windows.Forms.Label()
        Me.conCopy = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.myChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.conCopy.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(472, 305)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'myChart
        '
        ChartArea1.Name = "ChartArea1"
        Me.myChart.ChartAreas.Add(ChartArea1)
        Legend1.Name = "Legend1"
        Me.myChart.Legends.Add(Legend1)
        Me.myChart.Location = New System.Drawing.Point(12, 12)
        Me.myChart.Name = "myChart"
        Series1.ChartArea = "ChartArea1"
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Me.myChart.Series.Add(Series1)
        Me.myChart.Size = New System.Drawing.Size(534, 257)
        Me.myChart.TabIndex = 1
        Me.myChart.Text = "Chart1"
        '
        'rbPhotos
        '
        Me.rbPhotos.AutoSize = True
        Me.rbPhotos.Checked = True
        Me.rbPhotos.Location = New System.Drawing.Point(13, 308)
        Me.rbPhotos.Name = "rbPhotos"
        Me.rbPhotos.Size = New System.Drawing.Size(89, 17)
        Me.rbPhotos.TabIndex = 2
        Me.rbPhotos.TabStop = True
        Me.rbPhotos.Text = "Count Photos"
        Me.rbPhotos.UseVisualStyleBackColor = True
        '
        'rbDays
        '
        Me.rbDays.AutoSize = True
        Me.rbDays.Location = New System.Drawing.Point(108, 308)
        Me.rbDays.Name = "rbDays"
        Me.rbDays.Size = New System.Drawing.Size(80, 17)
        Me.rbDays.TabIndex = 3
        Me.rbDays.Text = "Count Visits"
        Me.rbDays.UseVisualStyleBackColor = True
        '
        'lblSummary
        '
        Me.lblSummary.AutoSize = True
        Me.lblSummary.Location = New System.Drawing.Point(9, 282)
        Me.lblSummary.Name = "lblSummary"
        Me.lblSummary.Size = New System.Drawing.Size(60, 13)
        Me.lblSummary.TabIndex = 4
        Me.lblSummary.Text = "lblSummary"
        '
        'conCopy
        '
        Me.conCopy.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopy})
        Me.conCopy.Name = "conCopy"
        Me.conCopy.Size = New System.Drawing.Size(103, 26)
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(102, 22)
        Me.mnuCopy.Text = "&Copy"
        '
        'frmPhotoStatistics
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(559, 340)
        Me.Controls.Add(Me.lblSummary)
        Me.Controls.Add(Me.rbDays)
        Me.Controls.Add(Me.rbPhotos)
        Me.Controls.Add(Me.myChart)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPhotoStatistics"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Photo Statistics"
        CType(Me.myChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.conCopy.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents myChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents rbPhotos As System.Windows.Forms.RadioButton
    Friend WithEvents rbDays As System.Windows.Forms.RadioButton
    Friend WithEvents lblSummary As System.Windows.Forms.Label
    Friend WithEvents conCopy As ContextMenuStrip
    Friend WithEvents mnuCopy As ToolStripMenuItem
End Class
