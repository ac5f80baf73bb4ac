''' <summary>
''' A full-screen photo viewer that steps through a list of photo entries with the arrow keys,
''' showing one image in Picbox and an optional details label over it. A BackgroundWorker preloads
''' the photos on either side of the current one into nextImage and prevImage. When the requested
''' index matches a preloaded slot, refreshPhoto swaps that image in at once. Otherwise Picbox loads
''' the file asynchronously, and its LoadCompleted handler finishes the label, layout and next
''' prefetch. The worker thread reads and replaces photoList entries under syncObj, and images are
''' released through disposeIfUnused only once no holder still references them.
''' </summary>
Public Class frmFullScreenViewer
    ''' <summary>
    ''' Shared by every instance of the form, so the lock also spans viewers open at the same time;
    ''' it guards photoList between the UI thread and the worker.
    ''' </summary>
    Shared syncObj As Object = New Object

    ''' <summary>
    ''' Used at Load only when it lies in 0..Count-1, otherwise the viewer starts at 0;
    ''' testLoopCompleted also compares against it to signal a full lap.
    ''' </summary>
    Public Property desiredStartIndex As Integer = 0 'defines where we start out when loading the photo viewer ... otherwise it will default to the first entry in the list'

    Private Property photoList As New List(Of PhotoInfo) 'of descriptive file information'
    Private Property currentViewedPhoto As Integer = 0 'scratch marker to handle delays'
    ''' <summary>
    ''' Written by the worker thread in DoWork and read on the UI thread, so refreshPhoto only uses
    ''' these slots while the worker is idle.
    ''' </summary>
    Private Property nextImage As Image = Nothing
    Private Property prevImage As Image = Nothing
    ''' <summary>
    ''' The indices the two prefetch slots were loaded for; refreshPhoto matches the requested index
    ''' against them.
    ''' </summary>
    Private Property nextImagePointer As Integer
    Private Property prevImagePointer As Integer
    ''' <summary>
    ''' Allows only one pending retry while the worker is busy; reset each time a fetch actually
    ''' starts.
    ''' </summary>
    Private Property hasRetried As Boolean
    ''' <summary>
    ''' True only after the file-name constructor, whose entries start without EXIF data and are
    ''' filled in lazily.
    ''' </summary>
    Private Property moreExifDataRequired As Boolean
    Private Property isFirstPhoto As Boolean = True
    ''' <summary>
    ''' Lets showLabel trigger at most one extra refreshPhoto over the form's lifetime when EXIF
    ''' data is missing.
    ''' </summary>
    Dim alreadyTried As Boolean = False
    ''' <summary>
    ''' Keeps the Tick handler attached only once; without it each retry would add another handler
    ''' and run prefetchImages several times per tick.
    ''' </summary>
    Private retryHandlerAdded As Boolean = False

    ReadOnly Property lastViewedPhotoPath As String
        Get
            ' List.Item throws if the list is empty.
            Return photoList.Item(currentViewedPhoto).FileName
        End Get
    End Property

    Public Sub prefetchImages()

        Debug.print("called prefetchImages")
        'now run a new background worker '
        'load next and previous images'
        'load them from file, so there is no lag in switching photo '
        If (backgroundFetcher.IsBusy = False) Then
            Debug.print("Engine is not busy")
            hasRetried = False
            ' Neighbours wrap around the list ends; see getNextPhotoPointer and
            ' getPrevPhotoPointer.
            nextImagePointer = getNextPhotoPointer()
            prevImagePointer = getPrevPhotoPointer()
            ' The indices go to the worker as an argument so DoWork does not read fields the UI
            ' thread may change meanwhile.
            Dim workerArgs = New Tuple(Of Integer, Integer)(nextImagePointer, prevImagePointer)
            Dim oldNext As Image = nextImage
            Dim oldPrev As Image = prevImage
            ' The fields are cleared before disposal so disposeIfUnused does not treat them as
            ' still referenced. An old slot that Picbox is now showing is kept: after moving
            ' right, Picbox shows the former nextImage, so oldNext is Picbox.Image and survives.
            nextImage = Nothing
            prevImage = Nothing
            disposeIfUnused(oldNext)
            disposeIfUnused(oldPrev)
            backgroundFetcher.RunWorkerAsync(workerArgs)
        Else
            'wait a few seconds and launch another background thread'
            If hasRetried = False Then
                hasRetried = True

                ' Load sets the interval to 1500 ms, so retryTimer_Tick calls prefetchImages again
                ' about 1.5 seconds later.
                retryTimer.Start()
                If retryHandlerAdded = False Then
                    retryHandlerAdded = True
                    AddHandler RetryTimer.Tick, AddressOf retryTimer_Tick
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs on the worker thread and returns the decoded image, or Nothing when the file is missing
    ''' or any exception occurs. In lazy-EXIF mode it first replaces a bare entry with a fully read
    ''' PhotoInfo so showLabel can show details later.
    ''' </summary>
    Private Function loadPhotoFromPointer(ByVal pointer As Integer) As Image

        Dim photoFilename As String
        Dim exifIsAvailable As Boolean
        ' Only the name and flag are copied under the lock; file reading happens outside it so the
        ' UI thread is not held up.
        SyncLock syncObj

            photoFilename = photoList.Item(pointer).FileName
            exifIsAvailable = photoList.Item(pointer).exifIsAvailable

        End SyncLock

        Debug.print("loading photo from pointer: " & pointer & " " & photoFilename)

        If System.IO.File.Exists(photoFilename) Then


            Try
                If moreExifDataRequired Then
                    If (exifIsAvailable = False) Then
                        Dim replacementPhoto As PhotoInfo = PhotoInfo.readFromFile(photoFilename, PhotoInfo.exceptionHandler.IGNORE, True)
                        replacementPhoto.exifIsAvailable = True

                        SyncLock syncObj
                            photoList.Item(pointer) = replacementPhoto
                        End SyncLock

                    Else
                        debug.print("exif is already available")
                    End If
                Else
                    debug.print("no more exif data is required")
                End If

                ' Image.FromFile keeps the file open until the image is disposed, which is one
                ' reason old images are disposed explicitly.
                Return Image.FromFile(photoFilename)

            Catch ex As Exception
                Debug.print("Error reading loadPhotoFromPointer " & ex.Message)
            End Try


        Else
            Debug.print("file was not found")
        End If

        Return Nothing 'failed to read file

    End Function

    Private Sub backgroundFetcher_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles backgroundFetcher.DoWork


        Debug.Print("backgroundFetcher_DoWork")
        Dim args As Tuple(Of Integer, Integer) = e.Argument
        Dim nextImagePointer As Integer = args.Item1
        Dim prevImagePointer As Integer = args.Item2

        ' Assigns the shared fields straight from the worker thread, next before previous.
        nextImage = loadPhotoFromPointer(nextImagePointer)
        prevImage = loadPhotoFromPointer(prevImagePointer)

    End Sub

    ''' <summary>
    ''' Builds placeholder entries holding only the file name and enables lazy EXIF reading.
    ''' </summary>
    Public Sub New(ByVal photoList As List(Of String))

        ' This call is required by the designer.
        InitializeComponent()

        Me.photoList.Clear()
        For Each filename As String In photoList
            Dim newPhoto As New PhotoInfo
            newPhoto.FileName = filename
            newPhoto.exifIsAvailable = False
            Me.photoList.Add(newPhoto)
        Next
        moreExifDataRequired = True
    End Sub

    Public Sub New(ByVal photoList As List(Of PhotoInfo))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.photoList = photoList
    End Sub

    ''' <summary>
    ''' Wraps past the end: with 5 photos and index 4 it returns 0. With an empty list, 1 &gt; -1
    ''' also gives 0.
    ''' </summary>
    Public Function getNextPhotoPointer() As Integer

        Dim desiredPhotoToLoad As Integer = currentViewedPhoto + 1
        SyncLock syncObj
            If desiredPhotoToLoad > photoList.Count - 1 Then
                desiredPhotoToLoad = 0
            End If
        End SyncLock
        Return desiredPhotoToLoad

    End Function

    ''' <summary>
    ''' Wraps before the start: with 5 photos and index 0 it returns 4.
    ''' </summary>
    Public Function getPrevPhotoPointer() As Integer

        Dim desiredPhotoToLoad As Integer = currentViewedPhoto - 1
        SyncLock syncObj
            If desiredPhotoToLoad < 0 Then
                desiredPhotoToLoad = photoList.Count - 1
            End If
        End SyncLock

        Return desiredPhotoToLoad

    End Function

    Private Sub frmFullScreenViewer_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown


        Dim photoCount As Integer
        SyncLock syncObj
            photoCount = photoList.Count
        End SyncLock


        Select Case e.KeyCode

            Case Keys.Enter, Keys.Escape
                ' Setting DialogResult on a modally shown form closes it.
                DialogResult = Windows.Forms.DialogResult.Cancel

            Case Keys.Left
                Debug.print("LEFT CLICK")
                ' Left from index 0 with 3 photos gives -1, wrapped to 2.
                currentViewedPhoto -= 1
                If currentViewedPhoto < 0 Then
                    currentViewedPhoto = photoCount - 1
                End If

                refreshPhoto()

            Case Keys.Right
                Debug.print("RIGHT CLICK")
                currentViewedPhoto += 1

                If currentViewedPhoto > photoCount - 1 Then
                    currentViewedPhoto = 0
                End If

                refreshPhoto()


        End Select

    End Sub

    ''' <summary>
    ''' Moves the label to the top-left corner of the drawn image, found from the size mode. Under
    ''' Zoom, a 2000x500 image in a 1000x500 box gives scale min(0.5, 1) = 0.5 and a drawn size of
    ''' 1000x250, so yOffset is 125. Under CenterImage, a larger image gives negative offsets,
    ''' placing the label beyond the box's edge.
    ''' </summary>
    Private Sub PositionLabelAtImageStart(ByVal pictureBox As PictureBox,
                                      ByVal label As Label)

        Dim img As Image = pictureBox.Image
        If img Is Nothing Then Exit Sub

        Dim xOffset As Integer = 0
        Dim yOffset As Integer = 0

        Select Case pictureBox.SizeMode
            Case PictureBoxSizeMode.Normal, PictureBoxSizeMode.AutoSize
                xOffset = 0
                yOffset = 0

            Case PictureBoxSizeMode.CenterImage
                xOffset = (pictureBox.Width - img.Width) / 2.0
                yOffset = (pictureBox.Height - img.Height) / 2.0

            Case PictureBoxSizeMode.StretchImage
                ' WYSIWYG: The drawing fills the control exactly.
                xOffset = 0
                yOffset = 0

            Case PictureBoxSizeMode.Zoom
                ' Compute scale-to-fit factor
                Dim scale As Double = Math.Min(
                    CDbl(pictureBox.Width) / img.Width,
                    CDbl(pictureBox.Height) / img.Height)

                Dim drawnWidth As Integer = CInt(img.Width * scale)
                Dim drawnHeight As Integer = CInt(img.Height * scale)
                xOffset = (pictureBox.Width - drawnWidth) / 2.0
                yOffset = (pictureBox.Height - drawnHeight) / 2.0

        End Select

        ' Move label so its top-left aligns to (xOffset, yOffset)
        label.Location = New Point(pictureBox.Location.X + xOffset, pictureBox.Location.Y + yOffset)

    End Sub

    Private Sub frmFullScreenViewer_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Picbox.Dock = DockStyle.Fill

        If (desiredStartIndex > -1) AndAlso (desiredStartIndex < photoList.Count) Then
            currentViewedPhoto = desiredStartIndex
        Else
            currentViewedPhoto = 0
        End If

        retryTimer.Enabled = False
        retryTimer.Interval = 1500

        mnuShowExif.Checked = My.Settings.showFullScreenDetails

        ' The prefetch starts before refreshPhoto. If the worker is still running when
        ' refreshPhoto checks, the first photo is loaded through LoadAsync instead.
        prefetchImages()
        refreshPhoto()

        Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub loadPhotoAsync(ByVal filename As String)
        ' The old image is captured first. disposeIfUnused keeps it if Picbox still shows it while
        ' the asynchronous load is pending.
        Dim shownBefore As Image = Picbox.Image
        If System.IO.File.Exists(filename) Then
            Picbox.LoadAsync(filename)
        Else
            Picbox.Image = Nothing
        End If
        disposeIfUnused(shownBefore)
    End Sub

    ''' <summary>
    ''' Beeps, when the setting is on, each time navigation returns to the starting photo.
    ''' </summary>
    Private Sub testLoopCompleted(ByVal currentIndex As Integer)
        'useful call to determine when the loop is complete'
        If (currentIndex = desiredStartIndex) Then
            If My.Settings.signalViewerCompleted = True Then
                Beep()
            End If
        End If
    End Sub

    Sub refreshPhoto()

        ' Static, so it persists across calls; it is set False at the end of every call.
        ' runloadCompleted therefore runs from here only if the very first call takes a prefetched
        ' branch.
        Static inLoadCompleted As Boolean = True

        Dim desiredPhotoToLoad As Integer
        desiredPhotoToLoad = currentViewedPhoto
        Debug.print("running refresh photo")

        If moreExifDataRequired Then
            ' The first photo's EXIF data is read synchronously on the UI thread, so its label can
            ' show details at once.
            If isFirstPhoto Then
                isFirstPhoto = False
                Dim filename As String
                SyncLock syncObj
                    filename = photoList.Item(desiredPhotoToLoad).FileName
                End SyncLock
                Dim replacementPhoto As PhotoInfo = PhotoInfo.readFromFile(filename, PhotoInfo.exceptionHandler.IGNORE, True)
                replacementPhoto.exifIsAvailable = True

                SyncLock syncObj
                    photoList.Item(desiredPhotoToLoad) = replacementPhoto
                End SyncLock
            End If
        End If

        'doublecheck to see if we have it already loaded'
        If backgroundFetcher.IsBusy = False Then

            ' Moving right from 3 to 4: nextImagePointer is 4, so nextImage is shown.
            ' prefetchImages then targets 5 and 3, disposing the old previous image (2) but
            ' keeping the displayed one.
            If desiredPhotoToLoad = nextImagePointer Then
                Dim shownBefore As Image = Picbox.Image
                Picbox.Image = nextImage
                disposeIfUnused(shownBefore)
                applySizeMode()
                PositionLabelAtImageStart(Picbox, lblPhoto)
                Debug.print("showLabel from refreshPhoto.  Not backgroundFetcher.IsBusy")
                showLabel()
                testLoopCompleted(desiredPhotoToLoad)
                prefetchImages()

                If inLoadCompleted Then
                    runloadCompleted()
                End If

            ElseIf desiredPhotoToLoad = prevImagePointer Then
                Dim shownBefore As Image = Picbox.Image
                Picbox.Image = prevImage
                disposeIfUnused(shownBefore)
                applySizeMode()
                PositionLabelAtImageStart(Picbox, lblPhoto)
                Debug.print("showLabel from refreshPhoto. desiredPhotoToLoad = prevImagePointer")
                showLabel()
                testLoopCompleted(desiredPhotoToLoad)
                prefetchImages()

                If inLoadCompleted Then
                    runloadCompleted()
                End If

            Else  'not prefetched, load it now '
                Debug.print("new pointer detected. Else")
                Dim filename As String
                SyncLock syncObj
                    filename = photoList.Item(desiredPhotoToLoad).FileName
                End SyncLock
                ' LoadCompleted then drives runloadCompleted, which updates the label and starts
                ' the next prefetch.
                loadPhotoAsync(filename)
            End If

        Else
            'load the current image locally since the fetcher is busy'
            Debug.print("fetcher busy. load locally")

            Dim filename As String
            SyncLock syncObj
                filename = photoList.Item(currentViewedPhoto).FileName
            End SyncLock
            loadPhotoAsync(filename)
        End If

        inLoadCompleted = False

    End Sub

    ''' <summary>
    ''' Builds the multi-line details text. When EXIF data is missing, only the position and file
    ''' lines appear, and a single refreshPhoto retry is made per form lifetime.
    ''' </summary>
    Private Sub showLabel()
        'lblPhoto'
        If My.Settings.showFullScreenDetails = True Then

            Dim sb As New System.Text.StringBuilder
            ' Read without syncObj, unlike the worker's accesses.
            Dim photo As PhotoInfo = photoList.Item(currentViewedPhoto)

            sb.AppendLine(String.Format("Photo: {0}/{1}", currentViewedPhoto + 1, photoList.Count))
            sb.AppendLine(String.Format("File: {0}", IO.Path.GetFileName(photo.FileName)))
            If photo.exifIsAvailable Then
                sb.AppendLine(String.Format("Date: {0} {1}", photo.exifDate.ToLongDateString, photo.exifDate.ToLongTimeString))
                sb.AppendLine(String.Format("GPS: {0} {1}", photo.getFormattedLatitude(My.Settings.GPS_Format, False), photo.getFormattedLongitude(My.Settings.GPS_Format, False)))
                sb.AppendLine(String.Format("Camera: {0}", photo.cameraModel))
                sb.AppendLine(String.Format("Dimensions: {0} x {1}", photo.width, photo.height))
                sb.AppendLine(String.Format("Exposure: {0}", photo.getIntepretedexposure))
                sb.AppendLine(String.Format("ISO {0}", photo.getIntepretedISO))
            Else
                If alreadyTried = False Then
                    alreadyTried = True
                    refreshPhoto()
                End If
            End If
            lblPhoto.Text = sb.ToString
            lblPhoto.Visible = True
        Else
            lblPhoto.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Shared finishing step for LoadAsync and the first prefetched display. It sizes the image,
    ''' fills or replaces the label text, positions the label, then prefetches around the current
    ''' index.
    ''' </summary>
    Private Sub runloadCompleted()

        If Picbox.Image IsNot Nothing Then
            applySizeMode()

            showLabel()
        Else
            lblPhoto.Text = "Photo not found ..."
        End If

        PositionLabelAtImageStart(Picbox, lblPhoto)

        prefetchImages()

    End Sub

    ''' <summary>
    ''' Zoom only when the image exceeds the box in either dimension. A 4000x3000 image in a
    ''' 1920x1080 box zooms; a smaller image is drawn at native size from the top-left corner.
    ''' </summary>
    Private Sub applySizeMode()
        If Picbox.Image IsNot Nothing Then
            If Picbox.Image.Width > Picbox.Width OrElse Picbox.Image.Height > Picbox.Height Then
                Picbox.SizeMode = PictureBoxSizeMode.Zoom
            Else
                Picbox.SizeMode = PictureBoxSizeMode.Normal
            End If
        End If
    End Sub

    ''' <summary>
    ''' Disposes only when no holder references the image: the picture box, either prefetch slot, or
    ''' the picture box's error and initial placeholder images.
    ''' </summary>
    Private Sub disposeIfUnused(ByVal img As Image)
        If img IsNot Nothing AndAlso img IsNot Picbox.Image AndAlso img IsNot nextImage AndAlso img IsNot prevImage _
            AndAlso img IsNot Picbox.ErrorImage AndAlso img IsNot Picbox.InitialImage Then
            img.Dispose()
        End If
    End Sub

    Private Sub picBox_LoadCompleted(sender As System.Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles picBox.LoadCompleted

        runloadCompleted()

    End Sub

    Private Sub picBox_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picBox.MouseDown, lblPhoto.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The menu opens at the click point relative to whichever control, picture or label,
            ' was clicked.
            conOptions.Show(CType(sender, Control), e.Location)
        End If
    End Sub

    Private Sub mnuExitPhotoViewer_Click(sender As Object, e As System.EventArgs) Handles mnuExitPhotoViewer.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub mnuShowExif_Click(sender As Object, e As System.EventArgs) Handles mnuShowExif.Click
        mnuShowExif.Checked = Not mnuShowExif.Checked
        ' The setting is updated before showLabel because showLabel reads the setting, not the
        ' menu; it is saved afterwards.
        My.Settings.showFullScreenDetails = mnuShowExif.Checked
        showLabel()
        My.Settings.Save()

    End Sub

    Private Sub frmFullScreenViewer_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim shownImage As Image = picBox.Image
        Dim oldNext As Image = nextImage
        Dim oldPrev As Image = prevImage
        ' References are cleared before disposal, so disposeIfUnused no longer sees any of the
        ' three as in use.
        picBox.Image = Nothing
        nextImage = Nothing
        prevImage = Nothing
        disposeIfUnused(shownImage)
        disposeIfUnused(oldNext)
        disposeIfUnused(oldPrev)
    End Sub

    Private Sub retryTimer_Tick()

        Debug.print("engine is busy. Waiting a few moments ...")

        ' Stopped so each scheduled retry fires once. If the worker is still busy, hasRetried is
        ' still True and no further retry is queued.
        retryTimer.Stop()
        prefetchImages()
    End Sub
End Class
