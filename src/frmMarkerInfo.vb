Option Explicit On
Public Class frmMarkerInfo

    Private curPhoto As PhotoInfo = Nothing

    'event used to send filename to load
    Public Event loadPhoto(ByVal filename As String)
    'event used to send directory to load
    Public Event loadDirectory(ByVal directoryName As String)

    'can this form popup the main form and load picture
    Private _canLoad As Boolean
    Public Property canLoad() As Boolean
        Get
            Return (_canLoad)
        End Get
        Set(ByVal value As Boolean)
            _canLoad = value
        End Set
    End Property

    Public Sub New(ByVal curPhoto As PhotoInfo)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.curPhoto = curPhoto

    End Sub

    Public Sub New(ByVal filename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.curPhoto = PhotoInfo.readFromFile(filename, PhotoInfo.exceptionHandler.INTERNAL_MESSAGE, True)

    End Sub


    Private Sub initializeList()
        Dim curList As ListView = Me.lstProperties
        ' This adds columns on every call, so it must run only once, as Load does.
        With curList
            .View = View.Details
            .GridLines = True
            .HideSelection = False
            .FullRowSelect = True
            .Columns.Add("Property", 100, HorizontalAlignment.Left)
            .Columns.Add("Value", 300, HorizontalAlignment.Left)
            .MultiSelect = False
        End With
    End Sub

    Private Sub addListProperty(ByVal caption As String, ByVal value As String)
        'add property to list
        Dim li As ListViewItem
        li = New ListViewItem
        li.Text = caption
        ' The value goes in SubItems(1), which the right-click copy reads back.
        li.SubItems.Add(value)
        Me.lstProperties.Items.Add(li)
    End Sub

    Private Function getParentDirectory() As String
        'return parent directory
        Try
            Dim fInfo As IO.FileInfo
            fInfo = New IO.FileInfo(curPhoto.FileName)
            ' Only the folder's own name is returned, not its full path, e.g. a photo in
            ' C:\Trips\Rome gives "Rome".
            Return (fInfo.Directory.Name)
        Catch ex As Exception
            ' Any failure, including a Nothing curPhoto or a malformed path, shows "N/A" instead
            ' of raising.
            Return "N/A"
        End Try
    End Function

    Private Sub showPhotoProperties()

        'first, clear existing list
        Me.lstProperties.Items.Clear()

        'exit if no info
        If Me.curPhoto Is Nothing Then Exit Sub

        'add properties to listbox
        Me.addListProperty("Filename", System.IO.Path.GetFileName(Me.curPhoto.FileName))
        Me.addListProperty("Directory", getParentDirectory())
        Me.addListProperty("Date", Me.curPhoto.exifDate.ToLongDateString & " " & Me.curPhoto.exifDate.ToLongTimeString)
        Me.addListProperty("Camera", Me.curPhoto.cameraModel)
        Me.addListProperty("Dimensions", Me.curPhoto.width & " x " & Me.curPhoto.height)
        Me.addListProperty("Exposure", Me.curPhoto.getIntepretedexposure)
        ' A value of 2.8 is shown as "F2.8".
        Me.addListProperty("Aperture", String.Format("F{0}", Me.curPhoto.getIntepretedaperture))
        Me.addListProperty("ISO", Me.curPhoto.getIntepretedISO)

    End Sub

    Private Sub frmMarkerInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        'load picture only if the file exists
        If Me.curPhoto IsNot Nothing AndAlso System.IO.File.Exists(Me.curPhoto.FileName) Then
            Me.picBox.SizeMode = PictureBoxSizeMode.Zoom
            ' LoadAsync lets the dialog appear without waiting for the image, and Zoom keeps its
            ' aspect ratio inside the box.
            Me.picBox.LoadAsync(Me.curPhoto.FileName)
        End If

        ' canLoad is read only here, so it must be set before the form is shown.
        Me.cmdLoad.Visible = Me.canLoad

        'initialize listview
        initializeList()

        'show photo properties
        showPhotoProperties()

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmMarkerInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' This works because KeyPreview is on, so the form sees Escape before the focused
                ' control.
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Select
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        runOpenPhoto()
    End Sub

    Private Sub picBox_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picBox.MouseDoubleClick
        'open photo on double click
        runOpenPhoto()

    End Sub

    Private Sub runOpenPhoto()
        Tools.openPhotoInfoFile(curPhoto)
    End Sub

    Private Sub cmdLoad_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdLoad.MouseDown
        ' The button opens the options menu at the cursor on mouse-down instead of acting on
        ' click.
        Me.conOptions.Show(cmdLoad, e.Location)
    End Sub

    Private Sub mnuLoadPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoadPicture.Click
        'send filename to load by parent
        If Me.curPhoto Is Nothing Then Exit Sub
        RaiseEvent loadPhoto(Me.curPhoto.FileName)
    End Sub

    Private Sub mnuLoadFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoadFolder.Click
        'send directory name to parent
        If Me.curPhoto Is Nothing Then Exit Sub
        Dim parentDir As String = System.IO.Path.GetDirectoryName(Me.curPhoto.FileName)

        'make sure directory exists
        If System.IO.Directory.Exists(parentDir) Then
            RaiseEvent loadDirectory(parentDir)
        End If

    End Sub

    Private Sub lstProperties_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstProperties.MouseDown
        Dim index As Integer

        'exit if not right click
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub

        'get index
        index = Tools.getSelectedIndex(Me.lstProperties)

        'exit if nothing selected
        If index <= -1 Then Exit Sub

        'show right click menu
        Me.conRightClick.Tag = Me.lstProperties.Items(index).SubItems(1).Text
        ' Tag holds the value text at the moment of the right-click, so mnuCopy copies that value
        ' even if the selection changes while the menu is open.
        Me.conRightClick.Show(CType(sender, Control), e.Location)

    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click

        ' DirectCast needs Tag to be a String, and only lstProperties_MouseDown sets it, before
        ' the menu is shown.
        Tools.copyToClipboard(DirectCast(Me.conRightClick.Tag, String))

    End Sub
End Class
