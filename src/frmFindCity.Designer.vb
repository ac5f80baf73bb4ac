<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFindCity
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFindCity))
        Me.inpSearch = New System.Windows.Forms.TextBox()
        Me.cmdFind = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lstResults = New System.Windows.Forms.ListView()
        Me.cmdCenterMapTo = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.conFindOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyCoordinatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCenterMapTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExpandMapView = New System.Windows.Forms.ToolStripMenuItem()
        Me.bgw = New System.ComponentModel.BackgroundWorker()
        Me.chkAutoSelect = New System.Windows.Forms.CheckBox()
        Me.conFindOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'inpSearch
        '
        Me.inpSearch.Location = New System.Drawing.Point(22, 25)
        Me.inpSearch.Name = "inpSearch"
        Me.inpSearch.Size = New System.Drawing.Size(338, 20)
        Me.inpSearch.TabIndex = 0
        '
        'cmdFind
        '
        Me.cmdFind.Location = New System.Drawing.Point(376, 23)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(75, 23)
        Me.cmdFind.TabIndex = 1
        Me.cmdFind.Text = "Search"
        Me.cmdFind.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(237, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Specify the location you want to find on the map:"
        '
        'lstResults
        '
        Me.lstResults.HideSelection = False
        Me.lstResults.Location = New System.Drawing.Point(22, 51)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(672, 306)
        Me.lstResults.TabIndex = 3
        Me.lstResults.UseCompatibleStateImageBehavior = False
        '
        'cmdCenterMapTo
        '
        Me.cmdCenterMapTo.Location = New System.Drawing.Point(590, 373)
        Me.cmdCenterMapTo.Name = "cmdCenterMapTo"
        Me.cmdCenterMapTo.Size = New System.Drawing.Size(104, 23)
        Me.cmdCenterMapTo.TabIndex = 4
        Me.cmdCenterMapTo.Text = "Center Map To ..."
        Me.cmdCenterMapTo.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(480, 373)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(104, 23)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'conFindOptions
        '
        Me.conFindOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyCoordinatesToolStripMenuItem, Me.mnuCenterMapTo, Me.ToolStripSeparator1, Me.mnuExpandMapView})
        Me.conFindOptions.Name = "conFindOptions"
        Me.conFindOptions.Size = New System.Drawing.Size(170, 76)
        '
        'CopyCoordinatesToolStripMenuItem
        '
        Me.CopyCoordinatesToolStripMenuItem.Name = "CopyCoordinatesToolStripMenuItem"
        Me.CopyCoordinatesToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.CopyCoordinatesToolStripMenuItem.Text = "&Copy Coordinates"
        '
        'mnuCenterMapTo
        '
        Me.mnuCenterMapTo.Name = "mnuCenterMapTo"
        Me.mnuCenterMapTo.Size = New System.Drawing.Size(169, 22)
        Me.mnuCenterMapTo.Text = "&Center Map To ..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(166, 6)
        '
        'mnuExpandMapView
        '
        Me.mnuExpandMapView.Name = "mnuExpandMapView"
        Me.mnuExpandMapView.Size = New System.Drawing.Size(169, 22)
        Me.mnuExpandMapView.Text = "Expand map view"
        '
        'bgw
        '
        '
        'chkAutoSelect
        '
        Me.chkAutoSelect.AutoSize = True
        Me.chkAutoSelect.Location = New System.Drawing.Point(22, 377)
        Me.chkAutoSelect.Name = "chkAutoSelect"
        Me.chkAutoSelect.Size = New System.Drawing.Size(183, 17)
        Me.chkAutoSelect.TabIndex = 6
        Me.chkAutoSelect.Text = "Change map location to selection"
        Me.chkAutoSelect.UseVisualStyleBackColor = True
        '
        'frmFindCity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(707, 411)
        Me.Controls.Add(Me.chkAutoSelect)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdCenterMapTo)
        Me.Controls.Add(Me.lstResults)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdFind)
        Me.Controls.Add(Me.inpSearch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFindCity"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Navigate To Places"
        Me.conFindOptions.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents inpSearch As TextBox
    Friend WithEvents cmdFind As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents lstResults As ListView
    Friend WithEvents cmdCenterMapTo As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents conFindOptions As ContextMenuStrip
    Friend WithEvents CopyCoordinatesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuCenterMapTo As ToolStripMenuItem
    Friend WithEvents bgw As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mnuExpandMapView As ToolStripMenuItem
    Friend WithEvents chkAutoSelect As CheckBox
End Class
