Imports System.Threading

''' <summary>
''' The photo database: the importer's scan of a photo folder, the data file read back, and the
''' radius search. The program keeps its database file in a fixed data folder, so each test sets
''' any file found there aside and puts it back afterwards.
''' </summary>
Public Class PhotoDatabaseTests
    Implements IDisposable

    Private ReadOnly root As String
    Private ReadOnly dataFile As String
    Private ReadOnly backupFile As String

    Public Sub New()
        root = Path.Combine(Path.GetTempPath(), "pge_photodb_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(root, "sub"))
        Dim source As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "PhotoDatabase")
        File.Copy(Path.Combine(source, "near.jpg"), Path.Combine(root, "near.jpg"))
        File.Copy(Path.Combine(source, "far.jpg"), Path.Combine(root, "C.JPG"))
        File.Copy(Path.Combine(source, "near.jpg"), Path.Combine(root, "sub", "a;b.jpg"))
        File.Copy(Path.Combine(source, "nogps.jpg"), Path.Combine(root, "nogps.jpg"))
        File.Copy(Path.Combine(source, "nodate.jpg"), Path.Combine(root, "sub", "nodate.jpg"))

        Dim db As New PhotoDatabase
        db.checkDataDirectory()
        dataFile = db.getDataFile()
        backupFile = dataFile & ".testbackup"
        If File.Exists(dataFile) Then File.Move(dataFile, backupFile)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If File.Exists(dataFile) Then File.Delete(dataFile)
        If File.Exists(backupFile) Then File.Move(backupFile, dataFile)
        Directory.Delete(root, True)
    End Sub

    Private Function photo(ParamArray parts As String()) As String
        Return Path.Combine({root}.Concat(parts).ToArray())
    End Function

    Private Shared Sub waitFor(condition As Func(Of Boolean))
        Dim timeout As Date = Date.Now.AddSeconds(60)
        Do Until condition()
            Assert.True(Date.Now < timeout, "timed out")
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    Private Shared Function scan(db As PhotoDatabase) As PhotoDatabase
        Dim done As Boolean
        AddHandler db.updateCompleted, Sub(added, removed, skipped, feedback) done = True
        db.updateNow()
        waitFor(Function() done)
        Return db
    End Function

    Private Shared Function loadDatabase() As PhotoDatabase
        Dim db As New PhotoDatabase
        db.loadDatabase()
        waitFor(Function() db.isDatabaseReady())
        Return db
    End Function

    ''' <summary>the files the importer lists with only the given filter ticked</summary>
    Private Shared Function listed(frm As frmDatabaseImporter, filter As CheckBox) As List(Of String)
        For Each chk As CheckBox In {frm.chkAdded, frm.chkRemoved, frm.chkFailed}
            chk.Checked = chk Is filter
        Next
        Dim result As New List(Of String)
        For i As Integer = 0 To frm.lstResults.VirtualListSize - 1
            result.Add(frm.lstResults.Items(i).Text)
        Next
        result.Sort(StringComparer.Ordinal)
        Return result
    End Function

    <Fact>
    Public Sub ImporterListsAddedRemovedAndFailedPhotos()
        Using frm As New frmDatabaseImporter(root)
            frm.mPhotoDatabase = New PhotoDatabase
            frm.Show()

            frm.cmdStart.PerformClick()
            waitFor(Function() frm.cmdStart.Enabled)
            ' subfolders are scanned and the extension is matched in any case
            Assert.Equal({photo("C.JPG"), photo("near.jpg"), photo("sub", "a;b.jpg")}, listed(frm, frm.chkAdded))
            ' skipped for missing GPS data and for a missing date
            Assert.Equal({photo("nogps.jpg"), photo("sub", "nodate.jpg")}, listed(frm, frm.chkFailed))
            Assert.Empty(listed(frm, frm.chkRemoved))

            File.Delete(photo("near.jpg"))
            frm.cmdStart.PerformClick()
            waitFor(Function() frm.cmdStart.Enabled)
            Assert.Equal({photo("near.jpg")}, listed(frm, frm.chkRemoved))
            Assert.Empty(listed(frm, frm.chkAdded))
            Assert.Equal("Import completed. 0 files added, 1 files removed, 2 fails", frm.lblStatus.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DatabaseFileIsReadBack()
        Dim db As PhotoDatabase = New PhotoDatabase
        db.setPhotoRootDirectory(root)
        scan(db)

        Dim entries As List(Of dbEntry) = loadDatabase().getEntries()
        Assert.Equal(3, entries.Count)
        ' a ";" in the name is quoted in the file and read back whole
        Dim entry As dbEntry = entries.Single(Function(x) x.filename = photo("sub", "a;b.jpg"))
        Assert.Equal(New Date(2019, 6, 1, 12, 0, 0), entry.exifDate)
        Assert.Equal(50.85, entry.latitude, 6)
        Assert.Equal(4.35, entry.longitude, 6)
        Assert.Equal(120, entry.elevation, 6)
        ' oldest first
        Assert.Equal(photo("C.JPG"), entries.Last.filename)
    End Sub

    <Fact>
    Public Sub RadiusSearchListsThePhotosInsideTheCircle()
        Dim db As PhotoDatabase = New PhotoDatabase
        db.setPhotoRootDirectory(root)
        scan(db)

        Dim shownOnMap As List(Of coordinate) = Nothing
        Dim circleRadius As Double
        Using frm As New frmDatabase
            frm.mPhotoDatabase = loadDatabase()
            frm.calledFromMainContextMenu = True
            frm.defaultCoordinates = New coordinate(50.85, 4.35)
            frm.defaultZoomKM = 5
            frm.getMapWidth = Function() 100
            frm.activateClutterMap = Sub(list) shownOnMap = list
            AddHandler frm.updateRadiusHandler, Sub(center, radius, resize) circleRadius = radius
            frm.Show()

            ' far.jpg lies about 10 km north of the center
            Assert.Equal(2, frm.lstResults.VirtualListSize)
            Assert.Equal(2, shownOnMap.Count)
            Assert.Equal(5, circleRadius)

            frm.inpRadius.Value = 15
            frm.cmdSearch.PerformClick()
            Assert.Equal(3, frm.lstResults.VirtualListSize)
            Assert.Equal(photo("C.JPG"), frm.lstResults.Items(2).Text)

            ' a narrower search while a row past its count is selected
            frm.lstResults.SelectedIndices.Add(2)
            frm.inpRadius.Value = 1
            frm.cmdSearch.PerformClick()
            Application.DoEvents()
            Assert.Equal(2, frm.lstResults.VirtualListSize)
        End Using
    End Sub

    <Fact>
    Public Sub ViewerListsThePhotosWhoseNameMatches_ABadExpressionIsReported()
        Dim db As PhotoDatabase = New PhotoDatabase
        db.setPhotoRootDirectory(root)
        scan(db)

        Dim reported As String = Nothing
        Using frm As New frmDatabaseViewer, answer As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler answer.Tick, Sub()
                                        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(o) o IsNot frm).ToList
                                            reported = f.Text
                                            f.Close()
                                        Next
                                    End Sub
            answer.Start()
            frm.mDatabase = loadDatabase()
            frm.Show()
            waitFor(Function() frm.lblResults.Text = "3 matches")

            frm.inpSearch.Text = "near"
            frm.cmdSearch.PerformClick()
            waitFor(Function() frm.lblResults.Text = "1 matches")
            Assert.Equal(photo("near.jpg"), frm.lstResults.Items(0).Text)

            frm.chkUseRegEx.Checked = True
            frm.inpSearch.Text = "[near"
            frm.cmdSearch.PerformClick()
            waitFor(Function() reported IsNot Nothing)
            Assert.Equal("Search failed", reported)
        End Using
    End Sub

    <Fact>
    Public Sub PolygonSearchListsThePhotosInsideThePolygon()
        Dim db As PhotoDatabase = New PhotoDatabase
        db.setPhotoRootDirectory(root)
        scan(db)

        Using frm As New frmDatabase
            frm.mPhotoDatabase = loadDatabase()
            frm.calledFromMainContextMenu = True
            frm.usePolygonMode = True
            ' a triangle around far.jpg (50.94, 4.35) only
            frm.polygonPoints = New List(Of coordinate) From {New coordinate(50.9, 4.3), New coordinate(51.0, 4.35), New coordinate(50.9, 4.4)}
            frm.activateClutterMap = Sub(list)
                                     End Sub
            frm.Show()

            Assert.Equal(1, frm.lstResults.VirtualListSize)
            Assert.Equal(photo("C.JPG"), frm.lstResults.Items(0).Text)
        End Using
    End Sub

End Class
