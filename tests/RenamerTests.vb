''' <summary>
''' The Rename Tool on photos in two subfolders: renamed in place, and copied into a folder the
''' pattern names, with the date, the folder name and the counter from the settings.
''' </summary>
Public Class RenamerTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "pge-renamer-" & Guid.NewGuid.ToString("N"))
    Private Shared ReadOnly settings As PGE.My.MySettings = PGE.My.MySettingsProperty.Settings
    Private ReadOnly photos As New List(Of PhotoInfo)

    Public Sub New()
        settings.batchAutoNumMask = "N{SEQ}"
        settings.batchAutoNumStartValue = 10
        settings.batchAutoNumDigits = 3
        For Each name In {"day1", "day2"}
            Dim file As String = Path.Combine(dir, name, "IMG.jpg")
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            Using bmp As New Bitmap(16, 16)
                bmp.Save(file, Imaging.ImageFormat.Jpeg)
            End Using
            photos.Add(New PhotoInfo With {.FileName = file, .exifDate = New Date(2018, 8, 21 + photos.Count, 7, 45, 0)})
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    ' Opens the tool, types the pattern, starts it, answers its questions with Yes/OK and closes it
    ' after the closing message; given a retry, that runs after the first message and starts again.
    Private Sub runRenamer(pattern As String, Optional retry As Action = Nothing)
        Dim started As Date = Now
        Dim timedOut As Boolean = False
        Dim lastMessage As String = Nothing
        Using renamer As New frmRenamer(photos), tmr As New Timer With {.Interval = 100}
            Dim handled As New HashSet(Of Form)
            AddHandler tmr.Tick,
                Sub()
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                        If Now - started > TimeSpan.FromSeconds(60) Then
                            timedOut = True
                            f.Close()
                        ElseIf f.Visible AndAlso handled.Add(f) Then
                            If f Is renamer Then
                                f.BeginInvoke(Sub()
                                                  renamer.inpPattern.Text = pattern
                                                  renamer.cmdExecute.PerformClick()
                                              End Sub)
                            ElseIf f.Text = "Apply rename mask?" Then
                                f.BeginInvoke(Sub() f.DialogResult = DialogResult.Yes)
                            Else
                                lastMessage = f.Text
                                Dim retryNow As Action = retry
                                retry = Nothing
                                f.BeginInvoke(Sub()
                                                  f.DialogResult = DialogResult.OK
                                                  If retryNow Is Nothing Then
                                                      renamer.BeginInvoke(Sub() renamer.Close())
                                                  Else
                                                      retryNow()
                                                      renamer.BeginInvoke(Sub() renamer.cmdExecute.PerformClick())
                                                  End If
                                              End Sub)
                            End If
                        End If
                    Next
                End Sub
            tmr.Start()
            renamer.ShowDialog()
        End Using
        Assert.False(timedOut, "a dialog stayed open")
        Assert.Equal("Rename Finished", lastMessage)
    End Sub

    <Fact>
    Public Sub AppendExtension_ListShowsTheNewNamesAndSettles()
        Using renamer As New frmRenamer(photos)
            ' Rows that ask for themselves again without end would keep the message loop busy:
            ' the list is hidden past a count no settled list reaches.
            Dim asked As Integer
            AddHandler renamer.lstFiles.RetrieveVirtualItem, Sub()
                                                                 asked += 1
                                                                 If asked > 1000 Then renamer.lstFiles.Hide()
                                                             End Sub
            renamer.Show()
            renamer.inpPattern.Text = "{Foldername}"
            renamer.chkAppendExtension.Checked = False
            pump(500)
            renamer.chkAppendExtension.Checked = True
            pump(500)
            renamer.lstFiles.Columns(3).Width += 20
            pump(500)

            Assert.InRange(asked, 1, 200)
            Assert.Equal("day1.jpg", renamer.lstFiles.Items(0).SubItems(3).Text)
        End Using
    End Sub

    Private Shared Sub pump(milliseconds As Integer)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    <Fact>
    Public Sub RenameInPlace_NewNamesOnDiskAndInThePhotoList()
        Dim expected = {Path.Combine(dir, "day1", "2018-08-21_day1_N010.jpg"), Path.Combine(dir, "day2", "2018-08-22_day2_N011.jpg")}
        ' the second name is taken at first; once it is free, a second run renames that photo and
        ' the first run's rename stays
        File.WriteAllText(expected(1), "taken")
        runRenamer("{Year}-{Month}-{Day}_{Foldername}_{$COUNTER}", Sub() File.Delete(expected(1)))

        Assert.Equal(expected, photos.Select(Function(p) p.FileName))
        Assert.All(expected, Sub(f) Assert.True(File.Exists(f), f))
        Assert.False(File.Exists(Path.Combine(dir, "day1", "IMG.jpg")))
    End Sub

    <Fact>
    Public Sub PathInPattern_CopiesIntoThatFolder_SourcesStay()
        Dim target As String = Path.Combine(dir, "out")
        runRenamer(Path.Combine(target, "{Foldername}", "{Year}{Month}{Day}_{$COUNTER}"))

        Assert.Equal({Path.Combine(target, "day1", "20180821_N010.jpg"), Path.Combine(target, "day2", "20180822_N011.jpg")},
                     Directory.GetFiles(target, "*", SearchOption.AllDirectories).OrderBy(Function(f) f))
        Assert.All(photos, Sub(p) Assert.True(File.Exists(p.FileName)))
    End Sub

    <Fact>
    Public Sub CounterMask_ASingleOtherBraceIsRefused_DoubledBracesPreviewAsTheRenamerNames()
        Using frm As New frmConfigCounter
            frm.Show()
            frm.inpMask.Text = "N{SEQ}_{"
            Assert.False(frm.cmdOk.Enabled)
            Assert.NotEmpty(frm.EP.GetError(frm.inpMask))

            frm.inpMask.Text = "N{SEQ}_{{x}}"
            Assert.True(frm.cmdOk.Enabled)
            Assert.Equal("N010_{x}", frm.lstPreview.Items(0).SubItems(1).Text) ' as String.Format makes it for the renamer
        End Using
    End Sub

End Class
