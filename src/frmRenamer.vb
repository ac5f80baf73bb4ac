' Lets the user build a naming pattern from {Token} or {Token:N} placeholders, previews the
' resulting name for every photo, then renames or copies the files on a BackgroundWorker. Load
' gives each PhotoInfo a fresh RenameCommand, registers the variables and sets up a virtual list
' whose rows are built on demand by processVariables and kept in itemCache. Each pattern edit
' recolours the placeholders and restarts a short timer whose tick empties the cache and redraws
' the list. Execute validates the pattern, fills source and destination in each command, rejects
' duplicate targets and starts the worker, whose results live in the shared commands. Closing
' saves the pattern and writes successful renames back into sourceData.
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions

Public Class frmRenamer
    ''' <summary>
    ''' Upper bound for the digit count from getPattern: {Latitude:15} is clamped to
    ''' "{0:0.0000000000}", ten decimals.
    ''' </summary>
    Private Const MAX_VARIABLE_DIGITS As Integer = 10
    ''' <summary>
    ''' Registry filled once by loadVariables; its order sets both the context-menu order and which
    ''' entry getVariable finds first.
    ''' </summary>
    Private variables As New List(Of Variable)
    Property mDatabase As PhotoDatabase
    Property sourceData As New List(Of PhotoInfo)
    ''' <summary>
    ''' Built list rows keyed by row index; tmrUpdater_Tick and bgw_ProgressChanged empty it so that
    ''' rows are rebuilt from current names and results.
    ''' </summary>
    Private Property itemCache As New Dictionary(Of Integer, ListViewItem)
    ''' <summary>
    ''' Taken from rbCopy just before the duplicate check; read by getTargetPath and by the worker
    ''' thread to choose between copy and rename.
    ''' </summary>
    Private copyMode As Boolean
    Private initialReference As String

    ''' <summary>
    ''' name is the menu caption, defaultValue is the placeholder token that getVariable matches,
    ''' and dlg turns a photo into the replacement text.
    ''' </summary>
    Private Sub addVariable(name As String, defaultValue As String, dlg As Variable.delegateFunction)
        Dim newVariable As New Variable(name, defaultValue, dlg)
        variables.Add(newVariable)
    End Sub

    Private Const CMD_CANCEL = "&Cancel"
    Private Const CMD_START_RENAME = "&Rename Now"
    Private Const CMD_START_COPY = "&Copy Now"

    ''' <summary>
    ''' Keeps a reference to the caller's list, not a copy, so the file names written back on
    ''' closing reach the caller's PhotoInfo objects.
    ''' </summary>
    Public Sub New(sourceData As List(Of PhotoInfo))
        InitializeComponent()
        Me.sourceData = sourceData
    End Sub

    ''' <summary>
    ''' The second argument is the token typed between braces; "$COUNTER" carries a '$', which the
    ''' placeholder regex in processVariables accepts.
    ''' </summary>
    Private Sub loadVariables()
        addVariable("Filename", "Filename", AddressOf getFilename)
        addVariable("Foldername", "Foldername", AddressOf getFoldername)
        addVariable("Exif Day", "Day", AddressOf getDay)
        addVariable("Exif Month", "Month", AddressOf getMonth)
        addVariable("Exif Year", "Year", AddressOf getYear)
        addVariable("Exif Hour", "Hour", AddressOf getHour)
        addVariable("Exif Minute", "Minute", AddressOf getMinute)
        addVariable("Exif Second", "Second", AddressOf getSecond)
        addVariable("Elevation", "Elevation", AddressOf getElevation)
        addVariable("Direction", "Direction", AddressOf getDirection)
        addVariable("Focal Length", "FocalLength", AddressOf getFocalLength)
        addVariable("Aperture", "Aperture", AddressOf getAperture)
        addVariable("ISO", "ISO", AddressOf getISO)
        addVariable("Latitude", "Latitude", AddressOf getLatitude)
        addVariable("Longitude", "Longitude", AddressOf getLongitude)
        addVariable("Distance From Home", "distanceFromHome", AddressOf getDistanceFromHome)
        addVariable("Sequence Number", "$COUNTER", AddressOf getCounter)


    End Sub
    ''' <summary>
    ''' Builds a composite format string for String.Format; numOfDigits is -1 when the token has no
    ''' ":N". Example: (-1, 2, False) gives "{0:00}", so day 5 becomes "05"; (3, 5, True) gives
    ''' "{0:0.000}", so 48.12345 becomes "48.123". For integers the zeros only pad: {Year:2} formats
    ''' 2018 as "2018".
    ''' </summary>
    Private Function getPattern(numOfDigits As Integer, defaultDigits As Integer, isDoubleDataType As Boolean) As String

        ' Ist numOfdigits -1, wird die Anzahl der Default-Digits genutzt (mehr als 10 Stellen hingegen werden abgeschnitten)
        Dim NumDigits As Integer
        If numOfDigits = -1 Then
            NumDigits = defaultDigits
        Else
            NumDigits = numOfDigits
        End If
        ' Clamped after the default is chosen, so the limit applies to both explicit and default
        ' digit counts.
        If NumDigits > MAX_VARIABLE_DIGITS Then NumDigits = MAX_VARIABLE_DIGITS

        If isDoubleDataType Then
            ' The braces are passed in as arguments, because literal braces in the outer format
            ' string would have to be escaped.
            Return String.Format("{0}0:0.{1}{2}", "{", New String("0", NumDigits), "}")
        Else
            ' Rückgabebeispiel: {0:000}
            Return String.Format("{0}0:{1}{2}", "{", New String("0", NumDigits), "}")
        End If
    End Function

    ''' <summary>
    ''' numOfDigits is ignored; the extension is removed here and added back only when
    ''' chkAppendExtension is checked.
    ''' </summary>
    Private Function getFilename(itemIndex As Integer, mPhoto As PhotoInfo, numOfDigits As Integer) As String
        Return Path.GetFileNameWithoutExtension(mPhoto.FileName)
    End Function

    ''' <summary>
    ''' Here the ":N" suffix means folder levels above the file. For "C:\Photos\2018\Trip\a.jpg" the
    ''' parts are C:, Photos, 2018, Trip: {Foldername} gives "Trip", {Foldername:1} gives "2018",
    ''' {Foldername:3} gives "C" after the colon is removed, and {Foldername:5} points before the
    ''' first part and falls back to "Trip".
    ''' </summary>
    Private Function getFoldername(itemIndex As Integer, mPhoto As PhotoInfo, numOfDigits As Integer) As String
        Dim folderName As String
        Dim folders() As String = Path.GetDirectoryName(mPhoto.FileName).Split(Path.DirectorySeparatorChar)
        If folders.Count > 0 Then
            If numOfDigits = -1 Then
                folderName = folders(folders.Count - 1).Replace(":", String.Empty)
            Else
                Dim levelUp As Integer = numOfDigits
                Dim index = UBound(folders) - levelUp
                If index >= 0 Then
                    folderName = folders(index).Replace(":", String.Empty)
                Else
                    ' Path is shorter:
                    folderName = folders(folders.Count - 1).Replace(":", String.Empty)
                End If
            End If
        Else
            folderName = String.Empty
        End If
        Return folderName
    End Function

    ''' <summary>
    ''' Yields an empty string when the photo has no elevation, so the placeholder disappears from
    ''' the name; with no ":N" the value has no decimals.
    ''' </summary>
    Private Function getElevation(itemIndex As Integer, mPhoto As PhotoInfo, numOfDigits As Integer) As String
        If mPhoto.hasElevation Then
            Return String.Format(getPattern(numOfDigits, 0, True), mPhoto.elevation)
        Else
            Return String.Empty
        End If
    End Function

    Private Function getDirection(itemIndex As Integer, mPhoto As PhotoInfo, numOfDigits As Integer) As String
        If mPhoto.hasDirection() Then
            Return String.Format(getPattern(numOfDigits, 0, True), mPhoto.direction)
        Else
            Return String.Empty
        End If
    End Function
    ''' <summary>
    ''' The date and time getters pad to two digits by default (the year to four) and read exifDate
    ''' directly, without a presence check like elevation has.
    ''' </summary>
    Private Function getDay(itemIndex As Integer, mPhoto As PhotoInfo, numOfDigits As Integer) As String
        Return String.Format(getPattern(numOfDigits, 2, False), mPhoto.exifDate.Day)
    End Function
    Private Function getMonth(itemIndex As Integer, mPhoto As PhotoInfo, numOfDigits As Integer) As String
        Return String.Format(getPattern(numOfDigits, 2, False), mPhoto.exifDate.Month)
    End Function
    Private Function getYear(itemIndex As Integer, mPhoto As PhotoInfo, numOfDigits As Integer) As String
        Return String.Format(getPattern(numOfDigits, 4, False), mPhoto.exifDate.Year)
    End Function
    Private Function getHour(itemIndex As Integer, mPhoto As PhotoInfo, numOfDigits As Integer) As String
        Return String.Format(getPattern(numOfDigits, 2, False), mPhoto.exifDate.Hour)
    End Function
    Private Function getMinute(itemIndex As Integer, mPhoto As PhotoInfo, numOfDigits As Integer) As String
        Return String.Format(getPattern(numOfDigits, 2, False), mPhoto.exifDate.Minute)
    End Function
    Private Function getSecond(itemIndex As Integer, mPhoto As PhotoInfo, numOfDigits As Integer) As String
        Return String.Format(getPattern(numOfDigits, 2, False), mPhoto.exifDate.Second)
    End Function
    ''' <summary>
    ''' Formatted as an integer pattern with a default width of two digits.
    ''' </summary>
    Private Function getFocalLength(itemIndex As Integer, mPhoto As PhotoInfo, numOfDigits As Integer) As String
        Return String.Format(getPattern(numOfDigits, 2, False), mPhoto.focalLength)
    End Function
    Private Function getAperture(itemIndex As Integer, mPhoto As PhotoInfo, numOfDigits As Integer) As String
        ' The "F" is a literal in front of the placeholder, so an aperture of 2.8 with the default
        ' one decimal becomes "F2.8".
        Return String.Format("F" + getPattern(numOfDigits, 1, True), mPhoto.aperture)
    End Function
    Private Function getISO(itemIndex As Integer, mPhoto As PhotoInfo, numOfDigits As Integer) As String
        Return String.Format(getPattern(numOfDigits, 0, False), mPhoto.ISO)
    End Function
    ''' <summary>
    ''' Coordinates default to five decimals; {Latitude:2} shortens that to two.
    ''' </summary>
    Private Function getLatitude(itemIndex As Integer, mPhoto As PhotoInfo, numOfDigits As Integer) As String
        Return String.Format(getPattern(numOfDigits, 5, True), mPhoto.latitude)
    End Function
    Private Function getLongitude(itemIndex As Integer, mPhoto As PhotoInfo, numOfDigits As Integer) As String
        Return String.Format(getPattern(numOfDigits, 5, True), mPhoto.longitude)
    End Function
    ''' <summary>
    ''' itemIndex already includes batchAutoNumStartValue, added by the callers. The ":N" suffix is
    ''' ignored; width and mask come from settings. Example: mask "IMG_{SEQ}", 3 digits, itemIndex 7
    ''' gives "IMG_007".
    ''' </summary>
    Private Function getCounter(itemIndex As Integer, mPhoto As PhotoInfo, numOfDigits As Integer) As String
        Dim batchAutoNumMask As String = My.Settings.batchAutoNumMask
        Dim batchAutoNumDigits As Integer = My.Settings.batchAutoNumDigits
        Return String.Format(batchAutoNumMask.Replace("{SEQ}", "{0:" + New String("0", batchAutoNumDigits) + "}"), itemIndex)
    End Function
    ''' <summary>
    ''' Builds the home coordinate from settings on every call. In metric mode the distanceTo value
    ''' is written with three default decimals; otherwise it is multiplied by 1000, wrapped in Unit
    ''' and converted with toMiles before formatting.
    ''' </summary>
    Private Function getDistanceFromHome(itemIndex As Integer, mPhoto As PhotoInfo, numOfDigits As Integer) As String
        Dim homeLocation As New coordinate(My.Settings.homeLatitude, My.Settings.homeLongitude)
        If My.Settings.unit_metric Then
            Return String.Format(getPattern(numOfDigits, 3, True), homeLocation.distanceTo(mPhoto.getLocation))
        Else
            Dim mDistance As New Unit(homeLocation.distanceTo(mPhoto.getLocation) * 1000)
            Return String.Format(getPattern(numOfDigits, 3, True), mDistance.toMiles(8))
        End If
    End Function

    ''' <summary>
    ''' Menu items carry only the display name; conVariables_ItemClicked maps a click back to its
    ''' variable by comparing that text.
    ''' </summary>
    Private Sub loadContextMenu()
        For Each mVariable As Variable In variables
            conVariables.Items.Add(mVariable.name)
        Next
    End Sub

    ''' <summary>
    ''' In virtual mode the list stores no items; every row comes from lstFiles_RetrieveVirtualItem,
    ''' and the row count follows sourceData, or 0 when it is Nothing. Column 1 width feeds
    ''' getCompactFileName and column 4 holds the error text used for colouring.
    ''' </summary>
    Private Sub initializeList()
        With lstFiles
            .View = View.Details
            .GridLines = True
            .HideSelection = False
            .FullRowSelect = True
            .Columns.Add(String.Empty, 25)
            .Columns.Add("Full Path", 350, HorizontalAlignment.Left)
            .Columns.Add("Filename", 150, HorizontalAlignment.Left)
            .Columns.Add("New Filename", 150, HorizontalAlignment.Left)
            .Columns.Add("Result", 150, HorizontalAlignment.Left)

            .MultiSelect = False
            .VirtualMode = True
            .VirtualListSize = If(sourceData?.Count, 0)
        End With
    End Sub

    ''' <summary>
    ''' A user close is refused while the worker runs; other close reasons, and any close when idle,
    ''' save the pattern and write back renamed names.
    ''' </summary>
    Private Sub frmRenamer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing AndAlso bgw.IsBusy Then
            MessageBox.Show("You can't close the form because it is currently renaming files", "Rename in progress", MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Cancel = True
        Else
            My.Settings.defaultRenamerPattern = inpPattern.Text
            updateFilenamesInMapCollection()
        End If
    End Sub

    ''' <summary>
    ''' Only RENAME_SUCCESS changes FileName; copies leave the photo pointing at its source. A
    ''' rename destination is a bare name, hence the join with the original folder. Any exception
    ''' for one file is swallowed and the loop goes on.
    ''' </summary>
    Private Sub updateFilenamesInMapCollection()
        ' Update file names in the source data (and therefore also the view)
        For Each mFile In sourceData
            Try
                Dim answer = mFile.getRenameObject().userstate
                If answer = RenameCommand.userStates.RENAME_SUCCESS Then
                    ' Only single Filenames are allowed to change, directories are not supported by this form:
                    mFile.FileName = Path.Combine(Path.GetDirectoryName(mFile.FileName), mFile.getRenameObject.destination)
                End If
            Catch ex As Exception
                ' OperationAborted ignorieren -> kein Rename

            End Try
        Next mFile
    End Sub
    ''' <summary>
    ''' Replaces any command a photo already had, so each opening of the form starts with no renamed
    ''' or failed files.
    ''' </summary>
    Private Sub initializeRenameCommands()
        For Each mFile In sourceData
            mFile.setRenameObject(New RenameCommand)
        Next

    End Sub

    ''' <summary>
    ''' Commands must exist before enableInputs and the list read them, and variables before the
    ''' context menu is filled.
    ''' </summary>
    Private Sub frmRenamer_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' default pattern: 20180827_074555
        inpPattern.Text = My.Settings.defaultRenamerPattern
        ' set Cursor to the end
        inpPattern.SelectionStart = inpPattern.Text.Length
        initializeRenameCommands()
        loadVariables()
        loadContextMenu()
        initializeList()
        showProgressControls(False)
        enableInputs(True)
        cmdExecute.Text = CMD_START_RENAME

    End Sub

    ''' <summary>
    ''' Passes the width and font of the "Full Path" column so the shown path fits that column.
    ''' </summary>
    Public Function getCompactFileName(filename As String) As String
        Return Tools.CompactString(filename, lstFiles.Columns(1).Width, lstFiles.Font, TextFormatFlags.PathEllipsis).ToString()
    End Function

    ''' <summary>
    ''' Compares against the token (defaultValue), not the menu caption, ignoring case, so {year}
    ''' finds "Year"; returns Nothing for unknown tokens.
    ''' </summary>
    Private Function getVariable(name As String) As Variable
        For Each mVariable In variables
            If mVariable.defaultValue.ToUpper = name.ToUpper Then
                Return mVariable
            End If
        Next mVariable
        Return Nothing
    End Function

    ''' <summary>
    ''' Expands the pattern only for the first photo with counter 0 and checks that result, so
    ''' sourceData must hold at least one photo. The checks run in order and only the first failing
    ''' one is reported.
    ''' </summary>
    Private Function validPattern() As Boolean
        Dim isError As Boolean = True

        Dim ErrMsg As String
        Dim Pattern As String = inpPattern.Text.Trim

        'Fehlermeldungen bei Ungültigkeit

        ErrMsg = processVariables(0, sourceData(0), Pattern)
        Dim foundInvalidChar As Boolean
        For Each tmpChar As Char In Path.GetInvalidPathChars
            If ErrMsg.Contains(tmpChar) Then foundInvalidChar = True
        Next
        If foundInvalidChar = True Then

            Tools.showInfoMessage("Your pattern contains invalid characters!")
        ElseIf inpPattern.Text.Contains("\\") Then
            ' only single backslashes are allowed!

            Tools.showInfoMessage("Your pattern contains double backslashes (\\). This is not allowed.")

        ElseIf inpPattern.Text.Contains(Path.DirectorySeparatorChar) AndAlso Not hasValidRootDirectory(ErrMsg) Then
            ' relative path could be hereby allowed, but we think that in an error message is better to be passed.
            Tools.showInfoMessage("Your path must contain a valid drive letter:  A:\ to Z:\")

        Else
            isError = False
        End If

        Return Not isError
    End Function

    Private Function hasValidRootDirectory(path As String) As Boolean
        ' Case-sensitive. Only an uppercase drive letter followed by ":\" passes, so "c:\" is
        ' rejected. Where "/" separates folders, any rooted path passes.
        Return If(IO.Path.DirectorySeparatorChar = "\"c, Regex.IsMatch(path, "^[A-Z]:\\"), IO.Path.IsPathRooted(path))
    End Function
    ''' <summary>
    ''' Ersetzt die Variablen im Pattern
    ''' </summary>
    ''' <param name="itemIndex"></param>
    ''' <param name="currentPhoto"></param>
    ''' <param name="pattern"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function processVariables(itemIndex As Integer, currentPhoto As PhotoInfo, pattern As String) As String
        ' Tokens are matched by a case-insensitive regex without spaces. Example:
        ' "{Year}{Month}{Day}_{Filename}" for IMG_1.jpg taken 2018-08-27 gives "20180827_IMG_1".
        ' Unknown tokens, tokens with more than one colon, or a non-numeric suffix stay in the
        ' text as written.
        Dim link As String = pattern
        Dim FileExt As String = Path.GetExtension(currentPhoto.FileName)

        ' String.Replace swaps every occurrence of the token text, so a token written twice is
        ' resolved once for both.
        Dim mCols As MatchCollection = Regex.Matches(pattern, "{[$A-Z0-9:]+}", RegexOptions.IgnoreCase)
        For Each m As Match In mCols
            If m.Success Then

                'Zuerst wird geprüft ob eine maximale Stellenzahl vorhanden ist
                Dim varString As String = m.Value.Substring(1, m.Value.Length - 2)
                If varString.Contains(":") Then
                    Dim spl = varString.Split(":")
                    If spl.Count = 2 Then
                        Dim tmpVariable = getVariable(spl(0))
                        Dim numOfDigits As Integer
                        If tmpVariable IsNot Nothing AndAlso Integer.TryParse(spl(1), numOfDigits) Then
                            ' Changes are applied to link, so later tokens operate on the partly
                            ' expanded text.
                            link = link.Replace(m.Value, tmpVariable.dlg(itemIndex, currentPhoto, numOfDigits))
                        End If

                    End If

                Else
                    Dim tmpVariable = getVariable(varString)
                    If tmpVariable IsNot Nothing Then
                        ' -1 tells the getter that no digit count was given, so its default
                        ' applies.
                        link = link.Replace(m.Value, tmpVariable.dlg(itemIndex, currentPhoto, -1))
                    End If

                End If
            End If
        Next

        'Add file extension, if desired by the user:
        If chkAppendExtension.Checked Then
            ' The extension, dot included, comes from the current file name and is added after all
            ' tokens are expanded.
            Return link & FileExt
        Else
            Return link
        End If
    End Function

    ''' <summary>
    ''' Inserts "{token}" at the cursor or replaces the selection. Mid is 1-based, so Mid(pattern,
    ''' 1, cursorPosition) is the text before the cursor: "AB" with the cursor at 1 and Year gives
    ''' "A{Year}B" and leaves the cursor at 7. Setting Text fires inpPattern_TextChanged, which
    ''' recolours and schedules a refresh.
    ''' </summary>
    Private Sub conVariables_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles conVariables.ItemClicked
        Dim mnuItem As ToolStripItem = e.ClickedItem
        Dim cursorPosition As Integer = inpPattern.SelectionStart
        Dim selectionLength As Integer = inpPattern.SelectionLength
        Dim pattern As String = inpPattern.Text

        Dim menuname As String = e.ClickedItem.ToString
        For Each mVariable In variables
            If menuname = mVariable.name Then

                Dim tmpDefault As String = String.Format("{{{0}}}", mVariable.defaultValue)

                ' No selection:
                If selectionLength = 0 Then

                    If cursorPosition = 0 Then
                        inpPattern.Text = tmpDefault & pattern
                        inpPattern.SelectionStart = tmpDefault.Length
                    Else
                        inpPattern.Text = Mid(pattern, 1, cursorPosition) & tmpDefault & Mid(pattern, cursorPosition + 1)
                        inpPattern.SelectionStart = cursorPosition + tmpDefault.Length
                    End If

                    ' Something is selected:
                Else
                    inpPattern.Text = Mid(pattern, 1, cursorPosition) & tmpDefault & Mid(pattern, cursorPosition + selectionLength + 1)
                    inpPattern.SelectionStart = cursorPosition
                    ' With a replaced selection the new token stays selected, so the next menu
                    ' click replaces it again.
                    inpPattern.SelectionLength = tmpDefault.Length
                End If

            End If
            ' Runs once per registered variable, not only for the match; it returns focus to the
            ' pattern box.
            inpPattern.Select()
        Next mVariable
    End Sub

    ''' <summary>
    ''' Rebuilds the previews after the dialog because getCounter reads its mask and digit count
    ''' from settings.
    ''' </summary>
    Private Sub cmdDefineCounter_Click(sender As Object, e As EventArgs) Handles cmdDefineCounter.Click
        Using mFrm As New frmConfigCounter
            mFrm.ShowDialog()
            updateList()
        End Using

    End Sub


    ''' <summary>
    ''' Subitems follow the column order: empty, compact path, current name, preview, error. The
    ''' counter uses itemIndex + batchAutoNumStartValue, the same formula as
    ''' initiateRenamingProcess, so the preview matches the executed name; with start value 1, row 0
    ''' shows counter 1.
    ''' </summary>
    Private Function createListViewItem(itemIndex As Integer) As ListViewItem


        Dim mItem As New ListViewItem With {
            .Text = String.Empty
        }
        mItem.SubItems.Add(getCompactFileName(sourceData(itemIndex).FileName))
        mItem.SubItems.Add(Path.GetFileName(sourceData(itemIndex).FileName))
        mItem.SubItems.Add(processVariables(itemIndex + My.Settings.batchAutoNumStartValue, sourceData(itemIndex), inpPattern.Text))
        mItem.SubItems.Add(getError(itemIndex))

        Return mItem
    End Function


    ''' <summary>
    ''' Opens the options menu only when a row is selected; destination entries are enabled only
    ''' after a successful copy, and locating the source only otherwise.
    ''' </summary>
    Private Sub lstFiles_MouseDown(sender As Object, e As MouseEventArgs) Handles lstFiles.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim selIndex As Integer = getSelectedIndex(lstFiles)

            If selIndex > -1 Then
                Dim renameObject As RenameCommand = getRenameCommandForItem(selIndex)

                ' Enable Menu items:
                mnuLocateSourceFile.Enabled = (renameObject.userstate <> RenameCommand.userStates.COPY_SUCCESS)

                mnuLocateDestinationFile.Enabled = (renameObject.userstate = RenameCommand.userStates.COPY_SUCCESS)
                mnuOpenDestinationFolder.Enabled = (renameObject.userstate = RenameCommand.userStates.COPY_SUCCESS)

                conOptions.Show(lstFiles, e.Location)
            End If
        End If
    End Sub

    ''' <summary>
    ''' MultiSelect is off, so at most one index exists; -1 means none.
    ''' </summary>
    Private Function getSelectedIndex(lst As ListView) As Integer
        ' get list index of selected item:
        If lst.SelectedIndices.Count > 0 Then
            Return lst.SelectedIndices(0)
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' A non-empty result marks the row in red in lstFiles_RetrieveVirtualItem.
    ''' </summary>
    Private Function getError(itemIndex As Integer) As String
        Dim renameObject As RenameCommand = sourceData(itemIndex).getRenameObject()
        If renameObject Is Nothing OrElse renameObject.error Is Nothing Then
            Return String.Empty

        Else
            Return renameObject.error.Message
        End If
    End Function

    ''' <summary>
    ''' Must always set e.Item. Indexes beyond sourceData get a blank row with the same five columns
    ''' so that SubItems(4) exists for the colour check.
    ''' </summary>
    Private Sub lstFiles_RetrieveVirtualItem(sender As Object, e As RetrieveVirtualItemEventArgs) Handles lstFiles.RetrieveVirtualItem
        Dim lstItem As ListViewItem


        If e.ItemIndex < sourceData.Count Then


            ' A cached row is returned before the colour check, keeping the colour set when it was
            ' built.
            If itemCache.ContainsKey(e.ItemIndex) Then
                ' A cached row is handed back as it is: under Mono each write to a shown row makes
                ' the list ask for it again. The cache is emptied whenever names or results change.
                e.Item = itemCache(e.ItemIndex)
                Return

            Else
                lstItem = createListViewItem(e.ItemIndex)
                ' Each row is built once per cache generation.
                itemCache.Add(e.ItemIndex, lstItem)
            End If
            lstItem.StateImageIndex = -1

        Else


            lstItem = New ListViewItem(String.Empty)
            lstItem.SubItems.Add(String.Empty)
            lstItem.SubItems.Add(String.Empty)
            lstItem.SubItems.Add(String.Empty)
            lstItem.SubItems.Add(String.Empty)
        End If

        ' OrangeRed marks rows whose command holds an error.
        If Not lstItem.SubItems(4).Text = String.Empty Then
            lstItem.BackColor = Color.OrangeRed
        Else
            lstItem.BackColor = SystemColors.Window
        End If

        e.Item = lstItem

    End Sub

    ''' <summary>
    ''' A left click opens the variable menu at the click point.
    ''' </summary>
    Private Sub cmdVariables_MouseDown1(sender As Object, e As MouseEventArgs) Handles cmdVariables.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            conVariables.Show(cmdVariables, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Toggling the extension changes every preview, so the list is redrawn.
    ''' </summary>
    Private Sub chkAppendExtension_CheckedChanged(sender As Object, e As EventArgs) Handles chkAppendExtension.CheckedChanged
        updateList()
    End Sub

    Private Sub setButtons()

        ' Any folder separator (a backslash on Windows) makes the pattern a path and switches to
        ' copy mode. The radio buttons are disabled, so they only show the mode.
        If inpPattern.Text.Contains(Path.DirectorySeparatorChar) Then
            rbCopy.Checked = True
            cmdExecute.Text = CMD_START_COPY
        Else
            rbRename.Checked = True
            cmdExecute.Text = CMD_START_RENAME
        End If
    End Sub

    ''' <summary>
    ''' Saves the selection first, because SelectAll and Select below move it. Every character is
    ''' reset to black, then each {…} match is painted blue, and the cursor and selection are
    ''' restored. This regex also accepts spaces, so "{Exif Day}" is painted blue yet left unchanged
    ''' by processVariables.
    ''' </summary>
    Private Sub inpPattern_TextChanged(sender As Object, e As EventArgs) Handles inpPattern.TextChanged
        ' Cursor-Position zwischenspeichern:

        Dim cursorPosition As Integer = inpPattern.SelectionStart
        Dim selectionLength As Integer = inpPattern.SelectionLength

        'then reset the selection and color:
        setButtons()
        inpPattern.SelectAll()
        inpPattern.SelectionColor = Color.Black
        inpPattern.SelectionBackColor = Color.White

        'start matched rules formatting
        Dim reg As New Regex("\{[$A-Z0-9: ]+\}", RegexOptions.IgnoreCase)
        Dim mCols As MatchCollection = reg.Matches(inpPattern.Text)

        If mCols.Count > 0 Then
            For Each m As Match In mCols
                inpPattern.Select(m.Index, m.Length)
                inpPattern.SelectionColor = Color.Blue
                inpPattern.SelectionBackColor = Color.White
            Next
        End If
        ' Set location of current cursor position
        inpPattern.SelectionStart = cursorPosition
        inpPattern.SelectionLength = selectionLength

        updateList()


    End Sub

    ''' <summary>
    ''' Debounces refreshes: Stop then Start restarts the 10 ms countdown, so a burst of keystrokes
    ''' yields one redraw.
    ''' </summary>
    Private Sub updateList()

        tmrUpdater.Interval = 10
        tmrUpdater.Stop()
        tmrUpdater.Start()
    End Sub

    ''' <summary>
    ''' Needs source, destination and copyMode set by initiateRenamingProcess. In copy mode the
    ''' destination is used as expanded; a rename joins it with the source folder, so "C:\A\x.jpg"
    ''' to "y.jpg" targets "C:\A\y.jpg".
    ''' </summary>
    Private Function getTargetPath(itemIndex As Integer) As String
        Dim renameObject As RenameCommand = sourceData(itemIndex).getRenameObject
        If copyMode Then Return renameObject.destination
        Return Path.Combine(Path.GetDirectoryName(renameObject.source), renameObject.destination)
    End Function

    ''' <summary>
    ''' Compares every ordered pair, about n² target computations, so 1000 photos mean nearly a
    ''' million comparisons. Photos skipped as already done keep their old commands and are still
    ''' compared; files already on disk are not consulted.
    ''' </summary>
    Private Function containsDuplicates() As Boolean
        For i = 0 To sourceData.Count - 1
            For j = 0 To sourceData.Count - 1
                If i <> j Then
                    If getTargetPath(i) = getTargetPath(j) Then
                        Return True
                    End If
                End If
            Next j
        Next i

        Return False
    End Function

    ''' <summary>
    ''' Only rename mode asks for confirmation, since a rename cannot be undone; copy mode proceeds
    ''' without asking.
    ''' </summary>
    Private Function userWantsToRename() As Boolean
        If rbRename.Checked Then
            Return MsgBox("Are you sure you want to rename the files according to the defined pattern? You cannot undo the changes.", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, "Apply rename mask?") = MsgBoxResult.Yes
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Cancellation is only requested; the worker finishes the current file and stops at its next
    ''' CancellationPending check.
    ''' </summary>
    Private Sub askUserWantsToQuit()
        If MsgBox("Are you sure to cancel the current renaming process? This might lead to a mix of original and renamed filenames.", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, "Cancel Rename?") = MsgBoxResult.Yes Then
            bgw.CancelAsync()
        End If
    End Sub

    ''' <summary>
    ''' Refills the command of every photo not yet done with counter i + batchAutoNumStartValue and
    ''' resets its state, so failures from an earlier run are retried. Nothing runs when two targets
    ''' collide.
    ''' </summary>
    Private Sub initiateRenamingProcess()

        For i = 0 To sourceData.Count - 1
            ' Ziel- und Quell-File festsetzen:

            Dim tmpFile As PhotoInfo = sourceData(i)
            ' A file renamed or copied in an earlier run keeps its command and state.
            If tmpFile.getRenameObject.operationSucceeded Then Continue For
            Dim pattern As String = inpPattern.Text.Trim
            Dim src As String = tmpFile.FileName
            Dim dest As String = processVariables(i + My.Settings.batchAutoNumStartValue, tmpFile, pattern)

            With tmpFile.getRenameObject
                .source = src
                .destination = dest
                .userstate = RenameCommand.userStates.NOT_RENAMED
            End With

        Next i

        ' Only start the process if no duplicates were found:

        copyMode = rbCopy.Checked
        ' copyMode must already be set here, because getTargetPath reads it.
        If containsDuplicates() Then

            MessageBox.Show("After applying your rename task there would be some files with an identical filename. Please make sure you enter a rename mask that wouldn't result in identical filenames. You can add the {$COUNTER} variable to append a sequence number.", "Unable to apply mask", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else

            launchRenamer()

        End If

    End Sub

    ''' <summary>
    ''' The same button starts the run and, while the worker is busy and labelled Cancel, asks to
    ''' cancel it.
    ''' </summary>
    Private Sub mnuExecute_Click(sender As Object, e As EventArgs) Handles cmdExecute.Click

        If bgw.IsBusy Then
            ' Handle as BreakCommand

            askUserWantsToQuit()
            Return

        End If


        If validPattern() AndAlso userWantsToRename() Then
            ' Equal counts mean every command has already succeeded.
            If countRenamedFiles() = sourceData.Count Then
                MessageBox.Show("There is nothing to rename: You already renamed all files.", "Rename Finished", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            initiateRenamingProcess()

        End If
    End Sub



    ''' <summary>
    ''' The bar maximum is the file count, because the worker reports the number of files handled
    ''' rather than a percentage.
    ''' </summary>
    Private Sub launchRenamer()
        cmdExecute.Text = CMD_CANCEL

        mProgress.Minimum = 0
        mProgress.Maximum = sourceData.Count

        bgw.WorkerSupportsCancellation = True
        bgw.WorkerReportsProgress = True

        updateProgressStatus(0, "Executing rename command ...")
        showProgressControls(True)
        enableInputs(False)
        bgw.RunWorkerAsync()
    End Sub

    Private Sub showProgressControls(visible As Boolean)
        mProgress.Visible = visible
        lblRenameStatus.Visible = visible
    End Sub

    ''' <summary>
    ''' percentage is a file count between 0 and the count set in launchRenamer; ProgressBar.Value
    ''' throws for values outside Minimum..Maximum.
    ''' </summary>
    Private Sub updateProgressStatus(percentage As Integer, message As String)
        mProgress.Value = percentage
        lblRenameStatus.Text = message
    End Sub

    ''' <summary>
    ''' Once any file has been renamed or copied, the pattern, counter and variable controls stay
    ''' disabled for this form, whatever the argument says.
    ''' </summary>
    Private Sub enableInputs(enable As Boolean)
        If countRenamedFiles() > 0 Then enable = False
        inpPattern.Enabled = enable
        cmdDefineCounter.Enabled = enable
        cmdVariables.Enabled = enable
    End Sub

    ''' <summary>
    ''' Emptying the cache before Refresh makes RetrieveVirtualItem rebuild the visible rows; the
    ''' timer stops itself so each updateList yields one redraw.
    ''' </summary>
    Private Sub tmrUpdater_Tick(sender As Object, e As EventArgs) Handles tmrUpdater.Tick
        itemCache.Clear()
        lstFiles.Refresh()
        tmrUpdater.Stop()

    End Sub

    ''' <summary>
    ''' Checks the name part against invalid file-name characters and the folder part against
    ''' invalid path characters; the first hit returns False.
    ''' </summary>
    Public Shared Function FilenameIsOK(fileNameAndPath As String) As Boolean
        Dim FileName As String = Path.GetFileName(fileNameAndPath)
        Dim filePath As String = Path.GetDirectoryName(fileNameAndPath)
        ' Existierende Dateiname-Begrenzer prüfen:
        For Each tmpChar As Char In Path.GetInvalidFileNameChars
            If FileName.Contains(tmpChar) Then
                Return False
            End If
        Next tmpChar

        ' Existente Verzeichnis-Begrenzer prüfen:
        For Each tmpChar As Char In Path.GetInvalidPathChars
            If filePath.Contains(tmpChar) Then
                Return False
            End If
        Next tmpChar

        Return True

    End Function

    ''' <summary>
    ''' The function name serves as the accumulator, starting at 0, counting commands whose
    ''' operation succeeded.
    ''' </summary>
    Private Function countRenamedFiles() As Integer
        For Each f In sourceData
            If f.getRenameObject.operationSucceeded Then
                countRenamedFiles += 1
            End If
        Next
    End Function

    ''' <summary>
    ''' Runs on a worker thread: it touches no controls and reports only through ReportProgress and
    ''' e.Result. Each file's exception is caught and stored in its command, so one failure doesn't
    ''' stop the rest; cancellation is checked after each file.
    ''' </summary>
    Private Sub bgW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgw.DoWork

        Dim failedCopies As Integer


        Dim i As Integer
        Dim tmpCmd As RenameCommand

        For i = 0 To sourceData.Count - 1
            tmpCmd = sourceData(i).getRenameObject


            Try
                ' Pre-Check if operation is needed (source and destination differ)
                ' Furthermore skip if the operation already failed before.

                If tmpCmd.isUnthreathed Then
                    Dim source As String = tmpCmd.source
                    Dim destination As String = tmpCmd.destination

                    Dim outputDirectory = Path.GetDirectoryName(destination)

                    ' A folder separator in the pattern turns on copy mode. RenameFile accepts only a
                    ' bare new name, so path targets are always copied, never renamed.
                    If copyMode Then
                        ' CreateDirectory also creates any missing parent folders of the target.
                        If Directory.Exists(outputDirectory) = False Then
                            My.Computer.FileSystem.CreateDirectory(outputDirectory)
                        End If

                        ' CopyFile without the overwrite flag throws when the target exists; that
                        ' lands in the Catch and marks the file failed.
                        My.Computer.FileSystem.CopyFile(source, destination)
                        tmpCmd.userstate = RenameCommand.userStates.COPY_SUCCESS

                    Else
                        ' rename:
                        My.Computer.FileSystem.RenameFile(source, destination)
                        tmpCmd.userstate = RenameCommand.userStates.RENAME_SUCCESS
                    End If

                    ' Set only after the file operation returned without an exception.
                    tmpCmd.success = True

                End If

            Catch ex As Exception
                ' The stored exception is shown in the Result column through getError.
                tmpCmd.error = ex
                tmpCmd.userstate = RenameCommand.userStates.ACTION_FAILED
                failedCopies += 1
            End Try

            ' Has the user Clicked the Abort Button?
            If bgw.CancellationPending Then

                e.Cancel = True
                Exit For
            Else

                ' Reports the count of files handled, e.g. 3 after the third file, which matches
                ' the bar maximum.
                bgw.ReportProgress(i + 1, Nothing)

            End If
        Next

        ' Only exceptions count as failures; files skipped by the isUnthreathed check count as
        ' successful in the completion message.
        e.Result = failedCopies

    End Sub

    Private Function getRenameCommandForItem(itemIndex As Integer) As RenameCommand
        Return sourceData(itemIndex).getRenameObject
    End Function

    ''' <summary>
    ''' Runs on the UI thread. The reported count p is also the index of the next file, so with 10
    ''' files, after the fourth one, row 4 is selected and scrolled into view. The final report (p =
    ''' count) skips this because no such row exists.
    ''' </summary>
    Private Sub bgw_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgw.ProgressChanged
        ' progressChanged Event
        Dim percent As Integer = e.ProgressPercentage
        updateProgressStatus(percent, "Executing rename command ...")
        If percent < sourceData.Count Then
            ' The item was already renamed, update the list and scroll to the next item:
            itemCache.Clear()
            lstFiles.Refresh()
            With lstFiles
                .SelectedIndices.Clear()
                .SelectedIndices.Add(e.ProgressPercentage)
                .EnsureVisible(e.ProgressPercentage)
            End With


        End If
    End Sub

    ''' <summary>
    ''' e.Result is read only when not cancelled, because reading it after cancellation throws.
    ''' </summary>
    Private Sub bgW_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgw.RunWorkerCompleted
        ' background Worker Worker Completed Event


        If e.Cancelled Then
            MessageBox.Show("The renaming operation was cancelled", "Rename Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else
            Dim failedRenames As Integer = CType(e.Result, Integer)
            Dim title As String = "renaming"
            If rbCopy.Checked Then
                title = "copy"
            End If
            MessageBox.Show(String.Format("The {2} operation was finished. {0}/{1} files could be renamed.",
                                          sourceData.Count - failedRenames,
                                          sourceData.Count,
                                          title
                                          ), "Rename Finished", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ' Restores the button caption from Cancel to Rename or Copy; the list is redrawn to show
        ' results, and inputs stay disabled if any file succeeded.
        setButtons()
        updateList()
        showProgressControls(False)
        enableInputs(True)

    End Sub

    ''' <summary>
    ''' Focuses the pattern box once the form is visible.
    ''' </summary>
    Private Sub frmRenamer_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        inpPattern.Select()
    End Sub

    ''' <summary>
    ''' Checks that the folder exists before opening it and warns otherwise.
    ''' </summary>
    Private Sub mnuOpenSourceFolder_Click(sender As Object, e As EventArgs) Handles mnuOpenSourceFolder.Click
        ' Open Folder in which the selected item is located:
        Dim selIndex As Integer = getSelectedIndex(lstFiles)

        If selIndex > -1 Then
            Dim folder As String = Path.GetDirectoryName(sourceData(selIndex).FileName)
            If Directory.Exists(folder) Then
                Tools.openFolderInExplorer(folder)
            Else
                Tools.showWarningMessage("The directory does not exist")
            End If
        End If
    End Sub

    Private Sub mnuLocateSourceFile_Click(sender As Object, e As EventArgs) Handles mnuLocateSourceFile.Click
        ' locate the selected file in Windows Explorer to allow users to copy it and paste it somewhere else:

        Dim selIndex As Integer = getSelectedIndex(lstFiles)

        If selIndex > -1 Then
            Dim filePath As String = sourceData(selIndex).FileName

            If File.Exists(filePath) Then

                Tools.selectFileInWindowsExplorer(filePath)

            Else


                Tools.showWarningMessage("The source file does not exist")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The destination is a full path only for copies, which is why this entry is enabled only
    ''' after COPY_SUCCESS.
    ''' </summary>
    Private Sub mnuLocateDestinationFile_Click(sender As Object, e As EventArgs) Handles mnuLocateDestinationFile.Click
        ' locate the copy in Windows Explorer to allow users to copy it and paste it somewhere else:

        Dim selIndex As Integer = getSelectedIndex(lstFiles)

        If selIndex > -1 Then
            Dim renameObject As RenameCommand = getRenameCommandForItem(selIndex)

            Dim filePath As String = renameObject.destination
            If File.Exists(filePath) Then

                Tools.selectFileInWindowsExplorer(filePath)


            Else
                Tools.showWarningMessage("The destination file does not exist")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the folder of the copy, taken from the command's destination path.
    ''' </summary>
    Private Sub mnuOpenDestinationFolder_Click(sender As Object, e As EventArgs) Handles mnuOpenDestinationFolder.Click
        ' Open Folder in which the selected item is located:

        Dim selIndex As Integer = getSelectedIndex(lstFiles)

        If selIndex > -1 Then
            Dim folder As String = Path.GetDirectoryName(getRenameCommandForItem(selIndex).destination)
            If Directory.Exists(folder) Then
                Tools.openFolderInExplorer(folder)
            Else
                Tools.showWarningMessage("The directory does not exist")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting Text fires inpPattern_TextChanged, which recolours the box and refreshes the
    ''' previews.
    ''' </summary>
    Private Sub mnuRestoreDefault_Click(sender As Object, e As EventArgs) Handles mnuRestoreDefault.Click
        inpPattern.Text = "{Filename}"
    End Sub


    ''' <summary>
    ''' A right click on the pattern box opens the name options menu at the click point.
    ''' </summary>
    Private Sub inpPattern_MouseDown(sender As Object, e As MouseEventArgs) Handles inpPattern.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            conNameOptions.Show(inpPattern, e.Location)
        End If
    End Sub
End Class
