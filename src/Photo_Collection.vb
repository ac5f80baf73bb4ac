''' <summary>
''' Keeps an ordered list of PhotoInfo entries plus a current selection, answers lookups by GUID,
''' index or filename, and derives summary strings such as the elevation range, the widest pairwise
''' distance and the longest time span. Changes go through the add, update, select and close
''' methods, which edit the list and raise photo_collection_changed. The private call_ helpers rerun
''' the public method with skip set to True and then raise the specific event; in closeAll and
''' closePhoto, skip stops that rerun from calling the helper again. isSynchronized, mainFormData
''' and batchFormData are shared by every instance, so synchronizeToBatch and dataIsSynchronized can
''' read the main-form list from the batch instance.
''' </summary>
Public Class Photo_Collection

    ''' <summary>
    ''' Backing list in insertion order; the indexes used by getIndex, getPhoto and closePhoto are
    ''' positions in it.
    ''' </summary>
    Public Property mapData As List(Of PhotoInfo) = New List(Of PhotoInfo)
    Public Property isMainForm As Boolean = False
    Public Property isBatchForm As Boolean = False

    ''' <summary>
    ''' Shared, so setting it on one instance changes it for every Photo_Collection;
    ''' requiresSynchronization reads it together with bothReferencesSet.
    ''' </summary>
    Public Shared Property isSynchronized As Boolean

    ''' <summary>
    ''' When True, requiresSynchronization returns False whatever isSynchronized holds.
    ''' </summary>
    Private isStandAlone As Boolean = False

    ''' <summary>
    ''' Shared references to the main-form and batch-form collections; bothReferencesSet needs both
    ''' to be non-Nothing.
    ''' </summary>
    Private Shared Property mainFormData As Photo_Collection
    Private Shared Property batchFormData As Photo_Collection

    ''' <summary>
    ''' Set by setSelected or synchronizeToBatch; it need not be an entry of mapData, because
    ''' setSelected does no membership check.
    ''' </summary>
    Public Property currentPhoto As PhotoInfo

#Region "Events"

    'photo added event
    Public Event photo_Added(f As PhotoInfo)
    'photo removed event
    Public Event photo_Closed(index As Integer, f As PhotoInfo)
    'photo selected event
    Public Event photo_Selected(f As PhotoInfo)
    'all photos removed/closed event
    Public Event photo_ClosedAll()
    'photo was updated
    Public Event photo_Updated(f As PhotoInfo)

    'event for checking if num of photos changed
    Public Event photo_collection_changed()

#End Region


#Region "Getter"

    ''' <summary>
    ''' Returns the live list, not a copy, so callers that add or remove through it bypass all
    ''' events.
    ''' </summary>
    Public Function getPhotoObjects() As List(Of PhotoInfo)
        Return mapData
    End Function

    Public Function getAllFilenames() As List(Of String)
        Return mapData.Select(Function(mPhoto) mPhoto.FileName).ToList()
    End Function

    Public Function getMinElevation() As String
        ' Double.MaxValue is a sentinel: if no photo has an elevation it survives the loop and N/A
        ' is returned. Example: elevations 12.3456 and 5 give "5 m" in metric mode; with
        ' elevationInMeter off, the value goes through PGE.Unit.toFeet(3).
        Dim minElevation As Double = Double.MaxValue

        For Each mPhoto In mapData
            If mPhoto.hasElevation Then
                If mPhoto.elevation < minElevation Then
                    minElevation = mPhoto.elevation
                End If
            End If
        Next

        If minElevation < Double.MaxValue Then
            If My.Settings.elevationInMeter Then
                Return Math.Round(minElevation, 3) & " m"
            Else
                Dim unit As PGE.Unit = New PGE.Unit(minElevation)
                Return unit.toFeet(3) & " ft"
            End If
        End If

        Return "N/A"
    End Function

    Public Function getMaxElevation() As String
        ' Mirror of getMinElevation with Double.MinValue as the sentinel; an empty list, or one
        ' without elevations, yields N/A.
        Dim maxElevation As Double = Double.MinValue

        For Each mPhoto In mapData
            If mPhoto.hasElevation Then
                If mPhoto.elevation > maxElevation Then
                    maxElevation = mPhoto.elevation
                End If
            End If
        Next

        If maxElevation > Double.MinValue Then
            If My.Settings.elevationInMeter Then
                Return Math.Round(maxElevation, 3) & " m"
            Else
                Dim unit As PGE.Unit = New PGE.Unit(maxElevation)
                Return unit.toFeet(3) & " ft"
            End If
        End If

        Return "N/A"
    End Function

    Public Function getMaxDistance() As String
        ' Compares every ordered pair, each photo with itself included, so cost grows with the
        ' square of the count. Pairs where distanceTo returns Nothing are skipped, and maxDist
        ' stays 0 for an empty list.
        Dim maxDist As Double

        For Each p1 In mapData
            For Each p2 In mapData
                Dim dist = p1.distanceTo(p2)
                If dist IsNot Nothing Then
                    If dist > maxDist Then
                        maxDist = dist
                    End If
                End If
            Next
        Next

        ' Only the unit label follows unit_metric; the number is used as distanceTo returned it,
        ' rounded to two places.
        If My.Settings.unit_metric Then
            Return Math.Round(maxDist, 2) & " " & "km"
        Else
            Return Math.Round(maxDist, 2) & " " & "mi"
        End If
    End Function

    Public Function getMaxTimeSpan() As String
        Dim maxTime As System.TimeSpan = New System.TimeSpan()
        Dim tmpTime As System.TimeSpan

        For Each p1 In mapData
            For Each p2 In mapData
                If p1.hasValidDate AndAlso p2.hasValidDate Then
                    ' Across all ordered pairs, the largest positive p2 minus p1 is the latest
                    ' valid date minus the earliest; negative differences never beat the zero
                    ' starting value.
                    tmpTime = p2.exifDate - p1.exifDate

                    If tmpTime.TotalSeconds > maxTime.TotalSeconds Then
                        maxTime = tmpTime
                    End If
                End If
            Next
        Next

        ' Example: 1 day, 2 h, 3 min and 4 s formats as "1 days, 02:03:04"; with no dated photos
        ' or only one distinct date, the result is "0 days, 00:00:00".
        Return String.Format("{0} days, {1:00}:{2:00}:{3:00}",
                             maxTime.Days, maxTime.Hours, maxTime.Minutes, maxTime.Seconds)
    End Function
    Public Sub setStandAlone(enable As Boolean)
        isStandAlone = enable
    End Sub

    ''' <summary>
    ''' Empty string rather than Nothing when no photo is selected.
    ''' </summary>
    Public ReadOnly Property currentFile As String
        Get
            If currentPhoto IsNot Nothing Then
                Return currentPhoto.FileName
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property count As Integer
        Get
            Return mapData.Count
        End Get
    End Property

    Public Function getPhotoByGUID(guid As String) As PhotoInfo
        For Each photo As PhotoInfo In mapData
            If photo.guid = guid Then
                Return photo
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Matches ignoring case with ordinal rules and returns the first hit, or Nothing.
    ''' </summary>
    Public Function getPhotoByFilename(filename As String) As PhotoInfo
        For Each photo As PhotoInfo In mapData
            If String.Equals(photo.FileName, filename, StringComparison.OrdinalIgnoreCase) Then
                Return photo
            End If
        Next

        Return Nothing
    End Function

    Public Function containsFile(filename As String) As Boolean
        Return mapData.Any(Function(photo) String.Equals(photo.FileName, filename, StringComparison.OrdinalIgnoreCase))
    End Function


    ''' <summary>
    ''' True only when both shared references are set, the counts match, and no position holds
    ''' Equals-equal photos whose comment or elevation differ. Positions whose photos are not Equals
    ''' are not compared further.
    ''' </summary>
    Public Function dataIsSynchronized() As Boolean
        If bothReferencesSet() Then
            If mainFormData.count = batchFormData.count Then
                Dim photos1 As List(Of PhotoInfo) = mainFormData.getPhotos()
                Dim photos2 As List(Of PhotoInfo) = batchFormData.getPhotos()

                For i = 0 To photos1.Count - 1
                    If photos1(i).Equals(photos2(i)) Then
                        ' Both elevations are held as Double?. If either is Nothing, the =
                        ' comparison yields Nothing, which If treats as False, so only the comment
                        ' can cause a mismatch for that pair.
                        Dim elev1 As Double? = photos1(i).elevation
                        Dim elev2 As Double? = photos2(i).elevation
                        If Not photos1(i).comment = photos2(i).comment OrElse
                           Not elev1 = elev2 Then
                            Return False
                        End If
                    End If

                Next

                Return True

            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Public Sub showDebugInfo()
    End Sub

#End Region

#Region "Setter"

    ''' <summary>
    ''' Writes the shared flag; a batch-form instance that enables it refills itself from the main
    ''' form at once.
    ''' </summary>
    Public Sub setSynchronized(enable As Boolean)
        isSynchronized = enable

        If enable And isBatchForm Then
            synchronizeToBatch()
        End If
    End Sub

    ''' <summary>
    ''' Replaces this list with clones of the main form's photos and mirrors its selection.
    ''' mainFormData must be set, otherwise getPhotos is called on Nothing. No events are raised
    ''' here.
    ''' </summary>
    Public Sub synchronizeToBatch()
        Dim photos As List(Of PhotoInfo) = mainFormData.getPhotos()

        mapData.Clear()
        For Each photo In photos
            mapData.Add(photo.clone)
        Next

        If mainFormData.currentPhoto IsNot Nothing Then
            currentPhoto = mainFormData.currentPhoto.clone
        Else
            currentPhoto = Nothing
        End If
    End Sub

    Private Function bothReferencesSet() As Boolean
        Return mainFormData IsNot Nothing And batchFormData IsNot Nothing
    End Function

    ''' <summary>
    ''' Standalone instances never synchronize; other instances need the shared flag and both form
    ''' references.
    ''' </summary>
    Private Function requiresSynchronization() As Boolean
        If isStandAlone Then
            Return False
        End If

        If isSynchronized And bothReferencesSet() Then
            Return True
        End If

        Return False
    End Function

    Public Function containsGUID(guid As String) As Boolean
        Return getPhoto(guid) IsNot Nothing
    End Function

    Public Function containsFileName(filename As String) As Boolean
        ' Uses VB = for the comparison, which follows the project's Option Compare setting,
        ' whereas containsFile and getPhotoByFilename ignore case explicitly.
        For Each photo In getPhotos()
            If photo.FileName = filename Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Zero-based position of the first entry with this GUID, or -1; with duplicate GUIDs, later
    ''' entries are never reported.
    ''' </summary>
    Public Function getIndex(guid As String) As Integer
        Dim index As Integer
        Dim counter As Integer = 0

        For Each photo In mapData
            If photo.guid = guid Then
                index = counter
                Return index
            Else
                counter += 1
            End If
        Next

        index = -1
        Return index
    End Function

    ''' <summary>
    ''' Same search keyed on photo.guid; photo must not be Nothing.
    ''' </summary>
    Public Function getIndex(photo As PhotoInfo) As Integer
        Dim index As Integer
        Dim counter As Integer = 0

        For Each p In mapData
            If p.guid = photo.guid Then
                index = counter
                Return index
            Else
                counter += 1
            End If
        Next

        index = -1
        Return index
    End Function

    Private Function isValidIndex(index As Integer) As Boolean
        ' Valid range is 0 to Count - 1, so an empty list makes every index invalid.
        Return index > -1 And index < mapData.Count
    End Function

    Public Function getPhoto(index As Integer) As PhotoInfo
        If isValidIndex(index) Then
            Return mapData(index)
        End If

        Return Nothing
    End Function

    Public Function getPhoto(guid As String) As PhotoInfo
        For Each photo In mapData
            If photo.guid = guid Then
                Return photo
            End If
        Next

        Return Nothing
    End Function

    Public Function getPhotos() As List(Of PhotoInfo)
        Return mapData
    End Function

    Public Function countExifFilesToUpdate() As Integer
        Dim count As Integer = 0
        For Each photo In getPhotos()
            If photo.photoWasChanged Then
                count += 1
            End If
        Next

        Return count
    End Function

    ''' <summary>
    ''' The list gets a clone while the event handlers receive the original object. updatePhoto also
    ''' raises photo_collection_changed, so listeners see it twice.
    ''' </summary>
    Public Sub call_photoUpdated(photo As PhotoInfo)
        updatePhoto(photo.clone, True)
        RaiseEvent photo_Updated(photo)
        RaiseEvent photo_collection_changed()
    End Sub

    Public Sub updatePhoto(photo As PhotoInfo,
                           Optional skip As Boolean = False)
        ' Looks the stored entry up by GUID, then copies comment, elevation and direction into
        ' every list entry Equals to it; the other fields stay as they were. What counts as equal
        ' depends on PhotoInfo.Equals.
        Dim mapObj As PhotoInfo = getPhoto(photo.guid)
        Dim counter As Integer

        For counter = 0 To mapData.Count - 1
            If mapData(counter).Equals(mapObj) Then
                mapData(counter).comment = photo.comment
                mapData(counter).elevation = photo.elevation
                mapData(counter).direction = photo.direction
            End If
        Next

        RaiseEvent photo_collection_changed()
    End Sub

#End Region

#Region "Adder"

    Private Sub call_photoAdded(photo As PhotoInfo)
        addPhoto(photo.clone, True)

        RaiseEvent photo_Added(photo)
        RaiseEvent photo_collection_changed()
    End Sub

    ''' <summary>
    ''' Appends with no duplicate check, so the same file or GUID can appear twice, and lookups then
    ''' return the first one.
    ''' </summary>
    Public Sub addPhoto(photo As PhotoInfo,
                        Optional skip As Boolean = False)
        mapData.Add(photo)

        RaiseEvent photo_collection_changed()
    End Sub

#End Region

#Region "Closer"

    Private Sub call_allClosed()
        closeAll(True)

        RaiseEvent photo_ClosedAll()
        RaiseEvent photo_collection_changed()
    End Sub

    Public Sub closeAll(Optional skip As Boolean = False)
        ' With skip False and a non-empty list, call_allClosed runs closeAll(True), which clears
        ' the list, and then raises photo_ClosedAll. The clear below then runs on an already empty
        ' list, and photo_collection_changed fires again.
        If Not skip AndAlso mapData.Count > 0 Then call_allClosed()
        mapData.Clear()

        RaiseEvent photo_collection_changed()
    End Sub

#End Region

#Region "Selection"

    Private Sub call_photoSelected(photo As PhotoInfo)
        setSelected(photo.clone, True)

        RaiseEvent photo_Selected(photo)
        RaiseEvent photo_collection_changed()
    End Sub

    ''' <summary>
    ''' Raises photo_Selected; call_photoSelected raises it a second time after calling this.
    ''' </summary>
    Public Sub setSelected(photo As PhotoInfo, Optional skip As Boolean = False)
        currentPhoto = photo

        RaiseEvent photo_Selected(photo)
    End Sub

#End Region

#Region "Remove/close Photo"

    Private Sub call_photoClosed(index As Integer, photo As PhotoInfo)
        closePhoto(photo, True)

        RaiseEvent photo_Closed(index, photo)
        RaiseEvent photo_collection_changed()
    End Sub

    Public Sub closePhotoByID(id As Integer)
        ' id is a list position, not a GUID.
        If id > -1 And id < mapData.Count Then
            Dim photo As PhotoInfo = getPhoto(id)
            If photo IsNot Nothing Then
                closePhoto(photo)
            End If
        End If
    End Sub

    Public Sub closePhoto(guid As String,
                          Optional skip As Boolean = False)
        ' Builds a PhotoInfo carrying only the GUID, since the object overload locates entries by
        ' GUID alone.
        Dim p As New PhotoInfo
        p.guid = guid
        closePhoto(p, skip)
    End Sub

    Public Sub closePhoto(index As Integer,
                          Optional skip As Boolean = False)
        If isValidIndex(index) Then
            Dim pInfo As PhotoInfo = mapData(index)
            closePhoto(pInfo, skip)
        End If
    End Sub

    Public Sub closePhoto(photo As PhotoInfo,
                          Optional skip As Boolean = False)
        If photo Is Nothing Then
            Exit Sub
        End If

        ' Only the first entry with this GUID is removed here.
        Dim idx As Integer = getIndex(photo.guid)

        If idx > -1 Then
            mapData.RemoveAt(idx)
            ' photo_Closed reports the position before removal. call_photoClosed reruns closePhoto
            ' with skip True, which finds nothing unless a second entry shares the GUID; in that
            ' case it removes that entry too, without another photo_Closed.
            If Not skip Then call_photoClosed(idx, photo)
        End If

        RaiseEvent photo_collection_changed()

    End Sub


#End Region

#Region "List2Map list-checker"

    ''' <summary>
    ''' True if any photo lacks valid coordinates; the loop scans the whole list, and an empty list
    ''' gives False.
    ''' </summary>
    Public Shared Function hasInvalidEntries(Photos As List(Of PhotoInfo)) As Boolean
        Dim issues As Boolean = False
        For Each photo In Photos
            If Not photo.hasValidCoordinates Then
                issues = True
            End If
        Next

        Return issues

    End Function

    Public Shared Sub cleanInvalidEntries(ByRef fileList As List(Of PhotoInfo))
        If fileList IsNot Nothing Then
            ' Walks backwards so that RemoveAt does not shift entries not yet visited.
            For i As Integer = fileList.Count - 1 To 0 Step -1
                If fileList(i).hasLocation = False Then
                    fileList.RemoveAt(i)
                Else
                    ' if both values are zero, remove file from fileList
                    If My.Settings.IgnoreInvalidExif = False AndAlso fileList(i).latitude = 0 AndAlso fileList(i).longitude = 0 Then
                        ' Entries at exactly 0, 0 are dropped only while IgnoreInvalidExif is
                        ' False; when it is True they stay.
                        fileList.RemoveAt(i)
                    End If
                End If
            Next
        End If
    End Sub


#End Region

End Class
