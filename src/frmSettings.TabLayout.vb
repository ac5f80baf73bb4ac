Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

    Public Property initialTab As String

    Public Property databaseWasDeleted As Boolean
    Public WithEvents mPhotoDatabase As PhotoDatabase
    Public Property fovSettingsWereChanged As Boolean

    Private Property originalGoogleMapsSetting As Boolean

    Public ReadOnly Property googleMapsSettingChanged As Boolean
        Get
            ' True when the map provider differs from originalGoogleMapsSetting. That value must
            ' be captured first, otherwise it stays False and any True setting reads as changed.
            Return (My.Settings.useGoogleMaps <> originalGoogleMapsSetting)
        End Get
    End Property

#Region "TabLayout"
    ''' <summary>
    ''' Fills cbDefaultTimeZone with every system zone's Id. Existing items are kept, so
    ''' the box is expected to start empty.
    ''' </summary>
    Private Sub loadTimeZones()
        For Each tz As TimeZoneInfo In TimeZoneInfo.GetSystemTimeZones()
            Me.cbDefaultTimeZone.Items.Add(tz.Id)

        Next

        ' Select the default time zone in the combo box
        For index = 0 To cbDefaultTimeZone.Items.Count - 1
            ' The setting is compared as an exact, case-sensitive zone Id. If nothing matches, no
            ' zone is selected.
            If cbDefaultTimeZone.Items(index).ToString = My.Settings.defaultTimeZone Then
                cbDefaultTimeZone.SelectedIndex = index
            End If
        Next

    End Sub

    ''' <summary>
    ''' Refills cb with the fixed encoding names and selects currentEncoding when it is listed.
    ''' </summary>
    Private Sub loadEncodings(cb As ComboBox, currentEncoding As String)
        ' Encodings - This function supercedes the previous "loadEncodings" and uses individual combo boxes
        With cb
            Dim encodingName As String

            .Items.Clear()

            Dim encodingList() As String = {"System Default", "ASCII", "UTF-7", "UTF-8", "UTF-32"}
            ' This is for backwards compiler compatiblity.  Unicode (UTF-16) will
            ' no longer be listed as an option in the settings form.

            For Each encodingName In encodingList
                .Items.Add(encodingName)
                ' Clear resets the selection, so an empty or unlisted currentEncoding leaves no
                ' item selected. The match is exact and case-sensitive.
                If encodingName = currentEncoding Then
                    ' The index of the item just added, e.g. "UTF-8" gives 3.
                    .SelectedIndex = .Items.Count - 1
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Turns mTabs into header-less pages driven by lstOptions and lists every page title.
    ''' </summary>
    Private Sub doTabLayout()
        Me.mTabs.Appearance = TabAppearance.FlatButtons
        ' A 1-pixel item height with Fixed sizing and flat buttons collapses the tab header strip,
        ' so pages are chosen only through lstOptions.
        Me.mTabs.ItemSize = New Size(0, 1)
        Me.mTabs.SizeMode = TabSizeMode.Fixed

        ' List all the options descriptions
        Me.lstOptions.Items.Clear()
        For Each obj As Object In Me.mTabs.TabPages
            Dim tab As TabPage = CType(obj, TabPage)
            Me.lstOptions.Items.Add(tab.Text)
        Next
        ' The list is fully repopulated, so any earlier no-match message no longer applies.
        Me.lblNoSettingsFound.Visible = False

        ' List entries are added in TabPages order, so a list index equals the tab index it names.
        ' This throws if mTabs has no pages, because the list is then empty.
        Me.lstOptions.SelectedIndex = 0
        Me.lstOptions.DrawMode = DrawMode.OwnerDrawFixed

    End Sub
#End Region

End Class
