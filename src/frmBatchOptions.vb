' Options dialog for exporting a batch of photos as placemarks in a KML or KMZ file. It fills its
' controls from the saved settings, lets the user edit a placemark title and an HTML body that may
' contain $-variables, and writes most settings back only after every check in the OK handler
' passes. The mode passed to the constructor decides which saved placemark text is edited, whether
' $KMZ_IMAGE is offered, and whether the image-source group can be used. The Load handler fills
' the icon list before it reselects the saved icon, and it sets formIsLoaded last, so the warnings
' about conflicting variables stay silent while values are being restored. With preview switched
' on, choosing an icon passes its URL to a BackgroundWorker through urlToDownload; the worker puts
' the fetched picture in previewImage, and the completion handler shows it.
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Xml

Public Class frmBatchOptions

    Private escapeListener As New escapeKeyListener(Me, True)
    ''' <summary>
    ''' Backing field of selectedIcon. cmdOk_Click saves the chosen icon from cmbIcon.Text into
    ''' My.Settings and never reads or writes this field.
    ''' </summary>
    Private _selectedIcon As String
    ''' <summary>
    ''' Holds one Parameter per placemark variable, each pairing a menu caption with its
    ''' $-placeholder. Load fills it in a fixed order, and rightClickMenu_ItemClicked looks up the
    ''' clicked entry by its caption, so each caption must be unique and must match the menu text.
    ''' </summary>
    Private variables As New Collection
    ''' <summary>
    ''' Passes the icon URL from the UI thread to downloader_DoWork. It is assigned just before
    ''' RunWorkerAsync and only while the worker is idle, so the worker never sees it change
    ''' mid-download.
    ''' </summary>
    Private urlToDownload As String
    ''' <summary>
    ''' Written by downloader_DoWork on the worker thread and read by downloader_RunWorkerCompleted
    ''' on the UI thread. It holds Nothing whenever the download failed.
    ''' </summary>
    Private previewImage As Image
    ''' <summary>
    ''' Stays False while Load pushes saved values into the controls. Assigning Checked or Text
    ''' there raises the change handlers, and they skip their conflict prompts until this becomes
    ''' True.
    ''' </summary>
    Private formIsLoaded As Boolean = False
    ''' <summary>
    ''' Backing field of addressResolverActive. The form never assigns it itself; cmdOk_Click only
    ''' reads it, to decide whether the $ADDRESS warning is needed.
    ''' </summary>
    Private _addressResolverActive As Boolean
    ''' <summary>
    ''' Backing field of includeTimeStamp. cmdOk_Click copies chkUseTime into it on the success path
    ''' only.
    ''' </summary>
    Private _includeTimeStamp As Boolean
    ''' <summary>
    ''' Set by the constructor before InitializeComponent. Load, cmdOk_Click and cmdReset_Click
    ''' branch on it to pick the settings key for the placemark text, and Load also uses it for the
    ''' variable list and the window layout.
    ''' </summary>
    Public operatingMode As currentMode

    ''' <summary>
    ''' Only these two values are tested anywhere in the form. MODE_KML is the zero value, so it is
    ''' also what an unassigned field of this type holds.
    ''' </summary>
    Enum currentMode
        MODE_KML = 0
        MODE_KMZ = 1
    End Enum

    Property selectedIcon() As String
        Get
            Return Me._selectedIcon
        End Get
        Set(ByVal value As String)
            Me._selectedIcon = value
        End Set
    End Property

    ''' <summary>
    ''' The form reads this only in cmdOk_Click. When True, OK warns if neither the title nor the
    ''' placemark text uses $ADDRESS.
    ''' </summary>
    Property addressResolverActive() As Boolean
        Get
            Return Me._addressResolverActive
        End Get
        Set(ByVal value As Boolean)
            Me._addressResolverActive = value
        End Set
    End Property

    ''' <summary>
    ''' On OK this mirrors chkUseTime. Unlike the other options, it is kept on the form rather than
    ''' in My.Settings.
    ''' </summary>
    Property includeTimeStamp() As Boolean
        Get
            Return Me._includeTimeStamp
        End Get
        Set(ByVal value As Boolean)
            Me._includeTimeStamp = value
        End Set
    End Property


    ''' <summary>
    ''' The mode is stored first, so it is already in place when Load runs after
    ''' InitializeComponent. Load, not this constructor, reads the settings into the controls.
    ''' </summary>
    Public Sub New(ByVal operatingMode As currentMode)
        Me.operatingMode = operatingMode
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Closes without touching DialogResult or any setting. Everything typed in the form is
    ''' discarded.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs its gates in a fixed order (HTML check, $ADDRESS check, hosting URL, icon choice, time
    ''' zone), and any refusal returns before the bulk of the settings is written. Only the icon
    ''' setting is saved earlier, just before the time-zone dialog. On full success it writes the
    ''' settings, sets DialogResult to OK and closes.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        Dim errormessage As String = String.Empty
        ' The parser message is collected but not shown here; only cmdValidate_Click displays it.
        If Not validateHTML(errormessage) Then
            Dim result As Integer = MsgBox("Your placemark contents seems to be invalid: Please make sure you've entered valid HTML code. You can continue but your KML file could be unreadable by Google Earth. Do you want to continue?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Invalid HTML detected")

            ' OK goes on despite the parse failure; Cancel returns before anything is saved.
            If result = MsgBoxResult.Ok Then
            Else
                Exit Sub
            End If
        End If

        'check if there are variable set !!
        If addressResolverActive Then
            ' Both texts are upper-cased so the test ignores case: "$address" in the title counts
            ' as a use of the field.
            Dim inpTitleText As String = Me.inpTitle.Text.ToUpper
            Dim placeholderText As String = Me.txtPlacemarkText.Text.ToUpper

            ' The warning appears only when the field is missing from both the title and the text.
            ' Having it in either one is enough.
            If (Not inpTitleText.Contains("$ADDRESS")) And (Not placeholderText.Contains("$ADDRESS")) Then
                Dim result As Integer = MsgBox("You have enabled the option to search the street addresses for each location, but the address-field is not included in your placemark text. You can include it by inserting the $ADDRESS field into the placemark text." & vbNewLine & vbNewLine & _
                                               "Do you want to continue without adding the address field?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "Address info is unused")
                ' Only Yes continues. No and Cancel, the default button, both leave the dialog
                ' open.
                If result = MsgBoxResult.Yes Then
                Else
                    Exit Sub
                End If
            End If
        End If


        ' The hosting URL is checked only for the remote-image option, so a bad leftover value is
        ' accepted while local images are selected.
        If cmbRemoteImages.Checked = True Then
            If Regex.IsMatch(Me.inpHosting.Text.Trim.ToLower, "^(http|https)://.+/$") = False Then
                MsgBox("Error: the given URL doesn't have the right format. It should start with http:// or https:// and have a backslash at the end. For example: http://www.photohost.example/." & vbNewLine & vbNewLine & "The URL should point to the directory where your images are stored.", MsgBoxStyle.Information, "incorrect URL")
                Exit Sub
            End If
        End If
        ' -1 means no list entry is chosen. This happens when the saved icon matched nothing in
        ' loadSelectedItem and the user has not picked one since.
        If Me.cmbIcon.SelectedIndex = -1 Then
            MsgBox("Please select a valid placemark icon", MsgBoxStyle.Exclamation, "Placemark icon is misssing")
            Exit Sub
        End If
        ' This is written before the time-zone dialog, so it stays saved even if that dialog is
        ' cancelled and OK returns early.
        My.Settings.googleEarth_placemark_icon = cmbIcon.Text

        'check if the time is included, and if so ask what timezone should be used
        If chkUseTime.Checked = True Then
            ' Shown only when timestamps are wanted. Any result other than OK aborts the whole
            ' save, with the form left open.
            Dim frm As New frmSetTimeZone
            Dim res As DialogResult = frm.ShowDialog
            ' A form shown with ShowDialog is not disposed when it closes. The result is already
            ' held in res, so disposing here is safe.
            frm.Dispose()
            If res <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
        End If


        ' Stores the raw slider position (0 to 18), not a pixel size. Load turns it back into
        ' pixels with 100 + 50 * value.
        My.Settings.googleEarth_placemark_imageSize = Me.barSize.Value
        My.Settings.useBatchDirection = Me.chkDirection.Checked
        'add escape characters to the title

        inpTitle.Text = inpTitle.Text.Replace("<", "&lt;")
        ' Angle brackets in the title become entities so the title cannot add markup. Running this
        ' again on saved text changes nothing: "a<b" becomes "a&lt;b", and "&lt;" contains no
        ' bracket.
        inpTitle.Text = inpTitle.Text.Replace(">", "&gt;")

        ' The title is stored after the angle brackets have been turned into entities.
        My.Settings.googleEarth_placemark_title = inpTitle.Text
        My.Settings.chkExcludeExtension = Me.chkExcludeExtension.Checked
        My.Settings.kmlFilesOnLocalComputer = Me.cmbLocalImages.Checked
        ' This value lives on the form, not in My.Settings, so it lasts only as long as this form
        ' instance.
        Me.includeTimeStamp = chkUseTime.Checked
        My.Settings.kmlUsesRelativePaths = Me.chkUseRelativePaths.Checked
        My.Settings.kmlHostingURL = Me.inpHosting.Text
        ' KML and KMZ keep separate placemark texts. The key chosen here must match the one Load
        ' read from, or the edit would land in the other mode's text.
        If Me.operatingMode = currentMode.MODE_KML Then
            My.Settings.googleEarth_placemark_text = Me.txtPlacemarkText.Text
        Else
            My.Settings.kmzPlacemarkText = Me.txtPlacemarkText.Text
        End If
        ' DialogResult is set before Close, so the form closes with an OK result. This is the only
        ' place where the form sets it.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Turns on popup help for the control through the HelpSystem provider and gives it the text to
    ''' show.
    ''' </summary>
    Private Sub addHelp(ByVal component As Control, ByVal helpString As String)
        Me.HelpSystem.SetShowHelp(component, True)
        Me.HelpSystem.SetHelpString(component, helpString)
    End Sub

    ''' <summary>
    ''' Attaches a help string to each main control through addHelp. Its only effect is on the help
    ''' the provider shows for these controls.
    ''' </summary>
    Private Sub loadHelpSystem()
        addHelp(Me.cmbLocalImages, "Indicate the photos are stored on your local computer: PGE will create a .KML file with local links to them. You can either choose to create absolute or relative links to the photos")
        addHelp(Me.chkUseRelativePaths, "Indicate you want to use relative paths to your pictures. Doing so the .KML file must be stored in the same folder as the .JPG files. This allows a distribution on a CD-ROM, ...")
        addHelp(Me.cmbRemoteImages, "Indicate the photos are stored on an online webhost: PGE will create a .KML file with hyperlinks to them. When opening the Google Earth file, the images will be downloaded from the specified URL.")
        addHelp(Me.inpHosting, "Select the website that hosts the files, like http://www.photohost.example/ (it is important to include the final backslash). ")

        addHelp(Me.cmbIcon, "Select a custom icon for your placemarks.")
        addHelp(Me.chkPreview, "Preview the selected icon. Use with care: each time the icon is downloaded from the Internet.")
        addHelp(Me.inpTitle, "Select a title for each placemark. Optionally you can use variables.")
        addHelp(Me.barSize, "Select the longest length (expressed in pixels) for the shown JPG file.")
        addHelp(Me.txtPlacemarkText, "Enter a text to be shown in your placemark. You should use well formatted HTML code.")
        addHelp(Me.cmdDataFields, "Get a list with the possible variables you can use in your placemark text and/or title.")
        addHelp(Me.cmdValidate, "Validate the placemark text to make sure it contains correct HTML code.")
        addHelp(Me.cmdReset, "Resets the placemark text to the default setting.")
        addHelp(Me.cmdOk, "Save all settings and close the options window")
        addHelp(Me.cmdCancel, "Close the options window without saving the settings")
    End Sub

    ''' <summary>
    ''' Runs only when cmbLocalImages changes, but it reads both options. The relative-path box
    ''' follows the local option and the hosting field follows the remote one, so switching between
    ''' them updates both controls.
    ''' </summary>
    Private Sub cmbLocalImages_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLocalImages.CheckedChanged
        chkUseRelativePaths.Enabled = Me.cmbLocalImages.Checked
        inpHosting.Enabled = Me.cmbRemoteImages.Checked
    End Sub

    ''' <summary>
    ''' The order matters. Plain settings come first, then the variable list and its menu, then the
    ''' icon list, and only then the saved icon lookup, which needs the list to be filled.
    ''' formIsLoaded is set after the placemark text is loaded, so the conflict prompts stay silent
    ''' during restore.
    ''' </summary>
    Private Sub frmBatchOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Exactly one source option is checked, with matching enabled states. These assignments
        ' can raise CheckedChanged, which is harmless here because formIsLoaded is still False.
        If My.Settings.kmlFilesOnLocalComputer = True Then
            cmbLocalImages.Checked = True
            chkUseRelativePaths.Enabled = True
            inpHosting.Enabled = False
        Else
            cmbRemoteImages.Checked = True
            chkUseRelativePaths.Enabled = False
            inpHosting.Enabled = True
        End If

        ' Setting chkUseRelativePaths.Checked here raises its CheckedChanged handler, but that
        ' handler does nothing until formIsLoaded is True.
        chkExcludeExtension.Checked = My.Settings.chkExcludeExtension
        chkUseRelativePaths.Checked = My.Settings.kmlUsesRelativePaths
        inpHosting.Text = My.Settings.kmlHostingURL

        chkDirection.Checked = My.Settings.useBatchDirection
        inpTitle.Text = My.Settings.googleEarth_placemark_title

        ' Each Parameter pairs a caption shown in the menu with the placeholder text inserted into
        ' the placemark. The order of the Add calls is the order of the menu items.
        With variables
            .Add(New Parameter("Filename", "$FILE"))
            .Add(New Parameter("Counter", "$COUNTER"))

            ' The KMZ image link is offered only in KMZ mode, so in KML mode it cannot be picked
            ' from the menu.
            If Me.operatingMode = currentMode.MODE_KMZ Then
                .Add(New Parameter("Link to image inside KMZ", "$KMZ_IMAGE"))
            End If


            ' Absolute and relative file variables are listed here. The CheckedChanged handlers
            ' for relative paths and remote images offer to rewrite them to $FILE.
            .Add(New Parameter("Absolute Filename", "$FILE_ABSOLUTE"))
            .Add(New Parameter("Relative Filename", "$FILE_RELATIVE"))
            .Add(New Parameter("GPS Latitude", "$LATITUDE"))
            .Add(New Parameter("GPS Longitude", "$LONGITUDE"))
            .Add(New Parameter("GPS Elevation", "$ELEVATION"))
            .Add(New Parameter("GPS Direction", "$DIRECTION"))
            .Add(New Parameter("Camera Model", "$CAMERA"))
            .Add(New Parameter("Image Capture Date", "$DATE"))
            .Add(New Parameter("Image Focal Length", "$FOCALLENGTH"))
            .Add(New Parameter("Image Shutter Time", "$SHUTTER"))
            .Add(New Parameter("Image Aperture", "$APERTURE"))
            .Add(New Parameter("Image ISO Sensitivity", "$ISO"))
            .Add(New Parameter("Image Resized Height", "$HEIGHT"))
            .Add(New Parameter("Image Resized  Width", "$WIDTH"))
            .Add(New Parameter("Image True Height", "$TRUE_HEIGHT"))
            .Add(New Parameter("Image True Width", "$TRUE_WIDTH"))
            .Add(New Parameter("Your Comment", "$COMMENT"))
            .Add(New Parameter("Distance to Reference", "$DIST_TO_REF"))
            .Add(New Parameter("Adres Information", "$ADDRESS"))

        End With

        ' Each menu item's text comes from Parameter.ToString. rightClickMenu_ItemClicked matches
        ' the clicked text against Parameter.name, so the two must produce the same string.
        For Each variable As Parameter In variables
            rightClickMenu.Items.Add(variable.ToString)
        Next
        ' The icon list must be filled before loadSelectedItem runs, because it searches the
        ' combo's items.
        loadURLs()
        ' Selecting the saved icon raises cmbIcon_SelectedIndexChanged. If the preview box is
        ' already checked, this starts a download at once.
        loadSelectedItem()
        'load placemark text
        If operatingMode = currentMode.MODE_KML Then
            ' The mode decides which saved text is edited. cmdOk_Click writes back to the same
            ' key.
            Me.txtPlacemarkText.Text = My.Settings.googleEarth_placemark_text
        Else
            Me.txtPlacemarkText.Text = My.Settings.kmzPlacemarkText
        End If
        ' From here on, user changes to the source options can prompt about conflicting variables.
        formIsLoaded = True  'flag to indicate the form is fully loaded

        'load the size of the image from the applications settings
        If My.Settings.googleEarth_placemark_imageSize >= 0 And My.Settings.googleEarth_placemark_imageSize <= 18 Then
            ' A stored value outside 0 to 18 is ignored, and the slider keeps its designer value.
            ' This guards against an assignment outside the slider's allowed range.
            barSize.Value = My.Settings.googleEarth_placemark_imageSize
        End If

        ' The label shows the pixel size 100 + 50 * position. Position 0 gives 100 px, 8 gives 500
        ' px, and 18 gives 1000 px.
        lblImageSize.Text = "Resize largest side of image to: " & (100 + 50 * barSize.Value) & " px"

        ' KMZ mode disables the whole image-source group and shows lblKMZ, so the local/remote
        ' choice cannot be changed there. KML mode shows the group enabled and hides lblKMZ.
        Select Case Me.operatingMode
            Case currentMode.MODE_KML
                lblKMZ.Visible = False
                Me.grpSourceOptions.Enabled = True
                Me.Text = "Google Earth - KML File Options"

            Case currentMode.MODE_KMZ
                lblKMZ.Visible = True
                Me.grpSourceOptions.Enabled = False

                Me.Text = "Google Earth - KMZ File Options"

        End Select

    End Sub

    ''' <summary>
    ''' Fills the icon combo with a fixed list of icon image URLs in display order. loadSelectedItem
    ''' compares the saved icon string with these entries exactly, so a saved value that differs in
    ''' any character is not reselected.
    ''' </summary>
    Private Sub loadURLs()
        With Me.cmbIcon.Items
            .Add("http://maps.google.com/mapfiles/kml/shapes/bars.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/broken_link.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/bus.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/cabs.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/camera.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/campfire.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/campground.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/capital_big.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/capital_big_highlight.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/capital_small.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/capital_small_highlight.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/caution.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/church.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/coffee.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/convenience.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/cross-hairs.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/cross-hairs_highlight.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/cycling.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/dining.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/dollar.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/donut.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/earthquake.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/electronics.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/euro.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/falling_rocks.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/ferry.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/firedept.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/fishing.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/flag.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/forbidden.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/gas_stations.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/golf.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/grocery.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/heliport.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/highway.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/hiker.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/homegardenbusiness.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/horsebackriding.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/hospitals.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/info-i.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/info.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/info_circle.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/lodging.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/man.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/marina.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/mechanic.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/motorcycling.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/mountains.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/movies.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/open-diamond.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/parking_lot.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/parks.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/pharmacy_rx.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/phone.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/picnic.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/placemark_circle.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/placemark_circle_highlight.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/placemark_square.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/placemark_square_highlight.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/play.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/poi.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/police.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/polygon.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/post_office.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/rail.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/ranger_station.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/realestate.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/road_shield1.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/road_shield2.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/road_shield3.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/ruler.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/sailing.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/salon.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/schools.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/shaded_dot.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/shopping.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/ski.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/snack_bar.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/square.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/star.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/subway.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/swimming.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/target.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/terrain.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/toilets.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/trail.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/tram.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/triangle.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/truck.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/volcano.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/water.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/webcam.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/wheel_chair_accessible.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/woman.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/yen.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/sunny.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/partly_cloudy.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/snowflake_simple.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/rainy.png")
            .Add("http://maps.google.com/mapfiles/kml/shapes/thunderstorm.png")
            .Add("http://maps.google.com/mapfiles/kml/pushpin/blue-pushpin.png")
            .Add("http://maps.google.com/mapfiles/kml/pushpin/grn-pushpin.png")
            .Add("http://maps.google.com/mapfiles/kml/pushpin/ltblu-pushpin.png")
            .Add("http://maps.google.com/mapfiles/kml/pushpin/pink-pushpin.png")
            .Add("http://maps.google.com/mapfiles/kml/pushpin/purple-pushpin.png")
            .Add("http://maps.google.com/mapfiles/kml/pushpin/red-pushpin.png")
            .Add("http://maps.google.com/mapfiles/kml/pushpin/wht-pushpin.png")
            .Add("http://maps.google.com/mapfiles/kml/pushpin/ylw-pushpin.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/1-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/1.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/2-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/2.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/3-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/3.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/4-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/4.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/5-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/5.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/6-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/6.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/7-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/7.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/8-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/8.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/9-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/9.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/10-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/10.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/A.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/B.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/C.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/D.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/E.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/F.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/G.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/H.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/I.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/J.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/K.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/L.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/M.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/N.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/O.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/P.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/Q.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/R.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/S.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/T.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/U.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/V.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/W.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/X.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/Y.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/Z.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/blu-blank-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/blu-blank.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/blu-circle-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/blu-circle.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/blu-diamond-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/blu-diamond.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/blu-square-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/blu-square.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/blu-stars-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/blu-stars.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/go-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/go.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/grn-blank-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/grn-blank.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/grn-circle-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/grn-circle.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/grn-diamond-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/grn-diamond.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/grn-square-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/grn-square.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/grn-stars-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/grn-stars.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/ltblu-blank.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/ltblu-circle.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/ltblu-diamond.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/ltblu-square.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/ltblu-stars.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/pause-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/pause.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/pink-blank.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/pink-circle.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/pink-diamond.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/pink-square.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/pink-stars.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/purple-circle-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/purple-circle.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/purple-diamond-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/purple-diamond.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/purple-square-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/purple-square.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/purple-stars-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/purple-stars.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/red-circle-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/red-circle.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/red-diamond-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/red-diamond.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/red-square-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/red-square.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/red-stars-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/red-stars.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/route.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/stop-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/stop.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/wht-blank-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/wht-blank.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/wht-circle-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/wht-circle.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/wht-diamond-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/wht-diamond.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/wht-square-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/wht-square.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/wht-stars-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/wht-stars.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/ylw-blank-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/ylw-blank.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/ylw-circle-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/ylw-circle.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/ylw-diamond-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/ylw-diamond.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/ylw-square-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/ylw-square.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/ylw-stars-lv.png")
            .Add("http://maps.google.com/mapfiles/kml/paddle/ylw-stars.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon0.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon1.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon10.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon11.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon12.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon13.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon14.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon15.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon16.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon17.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon18.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon19.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon2.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon20.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon21.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon22.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon23.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon24.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon25.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon26.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon27.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon28.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon29.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon3.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon30.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon31.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon32.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon33.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon34.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon35.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon36.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon37.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon38.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon39.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon4.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon40.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon41.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon42.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon43.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon44.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon45.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon46.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon47.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon48.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon49.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon5.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon50.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon51.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon52.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon53.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon54.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon55.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon56.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon57.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon58.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon59.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon6.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon60.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon61.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon62.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon63.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon7.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon8.png")
            .Add("http://maps.google.com/mapfiles/kml/pal2/icon9.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon0.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon1.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon10.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon11.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon12.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon13.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon14.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon15.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon16.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon17.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon18.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon19.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon2.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon20.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon21.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon22.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon23.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon24.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon25.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon26.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon27.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon28.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon29.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon3.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon30.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon31.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon32.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon33.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon34.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon35.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon36.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon37.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon38.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon39.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon4.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon40.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon41.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon42.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon43.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon44.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon45.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon46.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon47.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon48.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon49.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon5.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon50.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon51.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon52.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon53.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon54.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon55.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon56.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon57.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon58.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon59.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon6.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon60.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon61.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon62.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon63.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon7.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon8.png")
            .Add("http://maps.google.com/mapfiles/kml/pal3/icon9.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon0.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon1.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon10.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon11.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon12.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon13.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon14.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon15.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon16.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon17.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon18.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon19.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon2.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon20.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon21.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon22.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon23.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon24.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon25.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon26.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon27.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon28.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon29.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon3.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon30.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon31.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon32.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon33.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon34.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon35.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon36.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon37.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon38.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon39.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon4.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon40.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon41.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon42.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon43.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon44.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon45.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon46.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon47.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon48.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon49.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon5.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon50.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon51.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon52.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon53.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon54.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon55.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon56.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon57.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon58.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon59.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon6.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon60.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon61.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon62.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon63.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon7.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon8.png")
            .Add("http://maps.google.com/mapfiles/kml/pal4/icon9.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon0.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon0l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon1.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon10.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon11.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon12.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon13.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon14.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon15.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon16.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon16l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon17.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon17l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon18.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon18l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon19.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon19l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon1l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon2.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon20.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon20l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon21.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon21l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon22.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon22l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon23.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon23l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon24.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon24l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon25.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon25l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon26.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon26l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon27.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon27l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon28.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon28l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon29.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon29l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon3.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon30.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon30l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon31.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon31l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon32.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon32l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon33.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon33l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon34.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon34l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon35.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon35l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon36.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon36l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon37.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon37l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon38.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon38l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon39.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon39l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon4.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon40.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon40l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon41.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon41l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon42.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon42l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon43.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon43l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon44.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon44l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon45.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon45l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon46.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon46l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon47.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon47l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon48.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon48l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon49.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon49l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon5.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon50.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon50l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon51.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon51l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon52.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon52l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon53.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon53l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon54.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon54l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon55.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon55l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon56.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon56l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon57.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon57l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon58.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon58l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon59.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon59l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon6.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon60.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon60l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon61.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon61l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon62.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon62l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon63.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon63l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon7.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon8.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon8l.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon9.png")
            .Add("http://maps.google.com/mapfiles/kml/pal5/icon9l.png")
            .Add("http://www.google.com/mapfiles/arrow.png")
            .Add("http://www.google.com/mapfiles/arrowshadow.png")
            .Add("http://labs.google.com/ridefinder/images/mm_20_purple.png")
            .Add("http://labs.google.com/ridefinder/images/mm_20_orange.png")
            .Add("http://www.google.com/mapfiles/traffic.png")
            .Add("http://www.google.com/mapfiles/show-arrow.png")
            .Add("http://www.google.com/mapfiles/hide-arrow.png")
            .Add("http://maps.google.com/mapfiles/dir_0.png")
            .Add("http://maps.google.com/mapfiles/dir_3.png")
            .Add("http://maps.google.com/mapfiles/dir_6.png")
            .Add("http://maps.google.com/mapfiles/dir_9.png")
            .Add("http://maps.google.com/mapfiles/dir_12.png")
            .Add("http://maps.google.com/mapfiles/dir_15.png")
            .Add("http://maps.google.com/mapfiles/dir_18.png")
            .Add("http://maps.google.com/mapfiles/dir_21.png")
            .Add("http://maps.google.com/mapfiles/dir_24.png")
            .Add("http://maps.google.com/mapfiles/dir_27.png")
            .Add("http://maps.google.com/mapfiles/dir_30.png")
            .Add("http://maps.google.com/mapfiles/dir_33.png")
            .Add("http://maps.google.com/mapfiles/dir_36.png")
            .Add("http://maps.google.com/mapfiles/dir_39.png")
            .Add("http://maps.google.com/mapfiles/dir_42.png")
            .Add("http://maps.google.com/mapfiles/dir_45.png")
            .Add("http://maps.google.com/mapfiles/dir_48.png")
            .Add("http://maps.google.com/mapfiles/dir_51.png")
            .Add("http://maps.google.com/mapfiles/dir_54.png")
            .Add("http://maps.google.com/mapfiles/dir_57.png")
            .Add("http://maps.google.com/mapfiles/dir_60.png")
            .Add("http://maps.google.com/mapfiles/dir_63.png")
            .Add("http://maps.google.com/mapfiles/dir_66.png")
            .Add("http://maps.google.com/mapfiles/dir_69.png")
            .Add("http://maps.google.com/mapfiles/dir_72.png")
            .Add("http://maps.google.com/mapfiles/dir_75.png")
            .Add("http://maps.google.com/mapfiles/dir_78.png")
            .Add("http://maps.google.com/mapfiles/dir_81.png")
            .Add("http://maps.google.com/mapfiles/dir_84.png")
            .Add("http://maps.google.com/mapfiles/dir_87.png")
            .Add("http://maps.google.com/mapfiles/dir_90.png")
            .Add("http://maps.google.com/mapfiles/dir_93.png")
            .Add("http://maps.google.com/mapfiles/dir_96.png")
            .Add("http://maps.google.com/mapfiles/dir_99.png")
            .Add("http://maps.google.com/mapfiles/dir_102.png")
            .Add("http://maps.google.com/mapfiles/dir_105.png")
            .Add("http://maps.google.com/mapfiles/dir_108.png")
            .Add("http://maps.google.com/mapfiles/dir_111.png")
            .Add("http://maps.google.com/mapfiles/dir_114.png")
            .Add("http://maps.google.com/mapfiles/dir_117.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_0.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_3.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_6.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_9.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_12.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_15.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_18.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_21.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_24.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_27.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_30.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_33.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_36.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_39.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_42.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_45.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_48.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_51.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_54.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_57.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_60.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_63.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_66.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_69.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_72.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_75.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_78.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_81.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_84.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_87.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_90.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_93.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_96.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_99.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_102.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_105.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_108.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_111.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_114.png")
            .Add("http://maps.google.com/mapfiles/dir_walk_117.png")
        End With

    End Sub

    ''' <summary>
    ''' Looks for the saved icon among the combo's items by exact string comparison. The loop does
    ''' not stop at the first hit, so with duplicate entries the last match wins. With no match,
    ''' SelectedIndex stays -1, and OK then asks for an icon.
    ''' </summary>
    Private Sub loadSelectedItem()
        Dim userIcon As String = My.Settings.googleEarth_placemark_icon
        For i As Integer = 0 To Me.cmbIcon.Items.Count - 1
            ' The comparison is ordinal and case-sensitive. An http/https or letter-case
            ' difference counts as no match.
            If Me.cmbIcon.Items(i).ToString = userIcon Then
                Me.cmbIcon.SelectedIndex = i
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True when the placemark text parses as XML once it is wrapped in a single root
    ''' element. Otherwise it returns False and puts the parser message in emsg, leaving emsg
    ''' untouched on success.
    ''' </summary>
    Private Function validateHTML(ByRef emsg As String) As Boolean
        Dim doc As XmlDocument = New XmlDocument()
        Try
            ' The wrapper root lets the text hold several top-level elements or bare text:
            ' "<b>a</b><br />" parses, while a lone "<br>" fails as an unclosed tag. The text is
            ' lower-cased first, so "<B>x</b>" passes. Every "&" is removed first, so entities
            ' such as "&nbsp;" become plain text and do not fail as undefined.
            doc.LoadXml("<PGE1893-24ACV-BVH>" & txtPlacemarkText.Text.ToLower.Replace("&", String.Empty) & "</PGE1893-24ACV-BVH>")
        Catch ex As Exception
            ' The message can name the wrapper element. cleanMSG swaps that name for "PLACEMARK"
            ' before the user sees it.
            emsg = ex.Message
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Replaces every occurrence of the wrapper element name used by validateHTML with "PLACEMARK",
    ''' so parser messages refer to the placemark and not to the internal wrapper.
    ''' </summary>
    Private Function cleanMSG(ByVal msg As String) As String
        Return msg.Replace("PGE1893-24ACV-BVH", "PLACEMARK")
    End Function

    ''' <summary>
    ''' Runs the same check as the OK button, but shows the cleaned parser message and some tips,
    ''' and it never closes the form or saves anything.
    ''' </summary>
    Private Sub cmdValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValidate.Click

        Dim errormessage As String = String.Empty
        If Not validateHTML(errormessage) Then
            ' emsg is filled only when validation fails, so this branch always has a message to
            ' clean.
            MsgBox("Your HTML-code contains some errors which prevents it from being validated: " & cleanMSG(errormessage) & vbNewLine & vbNewLine & _
                   "Some useful tips:" & vbNewLine & _
                   "1) Don't omit closing tags (use <br /> instead of <br>)" & vbNewLine & _
                   "2) Don't use any reserved characters as text (like < or >: Use &lt; and &gt; instead)", MsgBoxStyle.Information, "Invalid HTML-code detected")
            Exit Sub
        End If
        MsgBox("This HTML-code seems to be correct!", MsgBoxStyle.Information, "HTML validated")

    End Sub

    ''' <summary>
    ''' Shows the variable menu anchored to the button, offset 40 px right and 10 px down from its
    ''' top-left corner.
    ''' </summary>
    Private Sub cmdDataFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDataFields.Click
        rightClickMenu.Show(cmdDataFields, New Point(40, 10))
    End Sub


    ''' <summary>
    ''' Puts the clicked variable's placeholder at the caret, or in place of the selected text, by
    ''' rebuilding the whole Text string with Mid. Mid is 1-based while SelectionStart is 0-based,
    ''' so Mid(text, 1, point) takes exactly the characters before the caret.
    ''' </summary>
    Private Sub rightClickMenu_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles rightClickMenu.ItemClicked
        'get the selected text in the textbox 
        Dim point As Integer = txtPlacemarkText.SelectionStart
        ' A length of 0 means nothing is selected, so the variable is inserted; a non-zero length
        ' means the selection is replaced.
        Dim length As Integer = txtPlacemarkText.SelectionLength

        'get current text
        Dim currentText As String = txtPlacemarkText.Text

        'get the selected item
        Dim selectedItem As String = e.ClickedItem.ToString


        'there should be a nicer approach to this, with binding. But the Textbox.databindings items are only updated
        'when the controls looses its focus (which is a Windows rule of OLE).
        For Each variable As Parameter In variables
            ' The clicked item's text is compared with each Parameter's name. Only the matching
            ' entry changes the text.
            If selectedItem = variable.name Then
                'you need to insert text
                If length = 0 Then
                    'no text selected
                    If point = 0 Then
                        'insert at the beginning of text box
                        txtPlacemarkText.Text = variable.value & currentText
                        'reposition
                        txtPlacemarkText.SelectionStart = variable.value.Length

                    Else
                        ' With "abcdef" and the caret at 3, Mid(text, 1, 3) gives "abc" and
                        ' Mid(text, 4) gives "def", so inserting "$FILE" yields "abc$FILEdef" and
                        ' the caret lands at 3 + 5 = 8, just after the placeholder.
                        txtPlacemarkText.Text = Mid(currentText, 1, point) & variable.value & Mid(currentText, point + 1)

                        'reposition
                        txtPlacemarkText.SelectionStart = point + variable.value.Length
                    End If
                Else
                    'replace selected text
                    txtPlacemarkText.Text = Mid(currentText, 1, point) & variable.value & Mid(currentText, point + length + 1)
                    ' With "abcdef", a selection start of 1 and a length of 2, the code keeps "a"
                    ' and "def" and joins them around "$FILE". The result is "a$FILEdef", and the
                    ' new placeholder is left selected (start 1, length 5).
                    txtPlacemarkText.SelectionStart = point 'reposition
                    ' Selecting the inserted placeholder means another menu pick replaces it
                    ' rather than adding next to it.
                    txtPlacemarkText.SelectionLength = variable.value.Length
                End If
            End If
            ' Gives focus back to the text box, so the repositioned caret or selection is visible
            ' after the menu closes.
            txtPlacemarkText.Select()
        Next


    End Sub

    ''' <summary>
    ''' Turning relative paths on while the text uses $FILE_ABSOLUTE offers to swap it for $FILE.
    ''' This happens only after Load has finished, and only on a switch to checked.
    ''' </summary>
    Private Sub chkUseRelativePaths_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseRelativePaths.CheckedChanged
        If formIsLoaded Then
            If Me.chkUseRelativePaths.Checked = True Then
                ' The search is done on upper-cased text, so it ignores case.
                If Me.txtPlacemarkText.Text.ToUpper.Contains("$FILE_ABSOLUTE") Then
                    Dim result As Integer = MsgBox("You specified you want to use relative paths but your placemark text contains the $FILE_ABSOLUTE variable. You should use the $FILE variable instead. Otherwise setting the option 'Use Relative Paths' won't have any effect. Do you want to correct this automatically?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "Conflicting setting detected")

                    If result = MsgBoxResult.Yes Then
                        ' Only Yes rewrites the text. Each exact "$FILE_ABSOLUTE" becomes "$FILE",
                        ' and "$FILE_RELATIVE" is left as it is.
                        Me.txtPlacemarkText.Text = Me.txtPlacemarkText.Text.Replace("$FILE_ABSOLUTE", "$FILE")
                    End If
                End If


            End If
        End If

    End Sub

    ''' <summary>
    ''' Keeps the pixel label in step with the slider, using the same 100 + 50 * position formula as
    ''' Load: position 4 shows 300 px.
    ''' </summary>
    Private Sub barSize_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles barSize.Scroll
        lblImageSize.Text = "Resize largest side of image to: " & (100 + 50 * barSize.Value) & " px"
    End Sub

    ''' <summary>
    ''' Switching to remote images while the text uses $FILE_ABSOLUTE or $FILE_RELATIVE offers to
    ''' replace both with $FILE. This happens only after Load and only when the option becomes
    ''' checked.
    ''' </summary>
    Private Sub cmbRemoteImages_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRemoteImages.CheckedChanged
        If formIsLoaded And Me.cmbRemoteImages.Checked Then
            ' Either variable, in any case, triggers the prompt.
            If Me.txtPlacemarkText.Text.ToUpper.Contains("$FILE_ABSOLUTE") Or Me.txtPlacemarkText.Text.ToUpper.Contains("$FILE_RELATIVE") Then
                Dim result As Integer = MsgBox("You specified you want to use images that are hosted online, but you used the $FILE_ABSOLUTE or $FILE_RELATIVE variables. You should use the $FILE variable instead. Otherwise the generated KML file won't contain the correct link to your online images. Do you want to correct this automatically?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "Conflicting setting detected")

                If result = MsgBoxResult.Yes Then
                    ' The absolute form is replaced before the relative one. Each exact occurrence
                    ' of either becomes "$FILE".
                    Me.txtPlacemarkText.Text = Me.txtPlacemarkText.Text.Replace("$FILE_ABSOLUTE", "$FILE")
                    Me.txtPlacemarkText.Text = Me.txtPlacemarkText.Text.Replace("$FILE_RELATIVE", "$FILE")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' After a Yes, restores the placemark text from the settings' default for the current mode and
    ''' resets the title. No and Cancel, the default button, change nothing.
    ''' </summary>
    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        ' The default comes from the settings property metadata, not from the saved value, so the
        ' user's saved text stays in place until OK is pressed.
        If MsgBox("Are you sure you want to reset the placemark text to the original contents?", MsgBoxStyle.Information + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "Reset placemark text?") = MsgBoxResult.Yes Then
            If Me.operatingMode = currentMode.MODE_KML Then
                ' The title is reset to "$FILE_RELATIVE" in both modes, right after the text is
                ' restored.
                txtPlacemarkText.Text = CType(My.Settings.Properties("googleEarth_placemark_text").DefaultValue, String)
            Else
                txtPlacemarkText.Text = CType(My.Settings.Properties("kmzPlacemarkText").DefaultValue, String)
            End If
            'also reset title
            Me.inpTitle.Text = "$FILE_RELATIVE"
        End If

    End Sub

    ''' <summary>
    ''' With preview on, starts a background download of the chosen icon; with preview off, clears
    ''' the picture. While a download is still running, a new selection starts nothing, so the
    ''' picture can keep showing the earlier icon until the preview is toggled or the icon is picked
    ''' again.
    ''' </summary>
    Private Sub cmbIcon_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbIcon.SelectedIndexChanged

        If chkPreview.Checked = True Then
            ' A BackgroundWorker throws if RunWorkerAsync is called while it is busy, so the call
            ' is skipped in that case.
            If Not downloader.IsBusy Then
                Debug.Print("entering")
                ' The URL is copied into the shared field before the worker starts, because DoWork
                ' reads it there.
                urlToDownload = Me.cmbIcon.Text

                Me.downloader.RunWorkerAsync()
            End If
        Else
            'image is to be hidden
            Me.PictureBox1.Image = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Fetches the URL with a GET request and decodes the response body as an image. It returns
    ''' Nothing on any failure, whether a network error, a timeout, or data that is not an image. It
    ''' logs the exception to the console instead of throwing.
    ''' </summary>
    Public Function DownloadImage(ByVal _URL As String) As Image
        Dim _tmpImage As Image = Nothing

        Try
            Debug.Print("downloading")
            ' Open a connection
            Dim _HttpWebRequest As HttpWebRequest = CType(HttpWebRequest.Create(_URL), HttpWebRequest)
            ' A custom user agent and referer are sent with the request.
            _HttpWebRequest.AllowWriteStreamBuffering = True

            ' You can also specify additional header values like the user agent or the referer: (Optional)
            _HttpWebRequest.UserAgent = "Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 5.1)"
            _HttpWebRequest.Referer = "http://www.google.com/"

            ' set timeout for 20 seconds (Optional)
            _HttpWebRequest.Timeout = 20000

            ' Request response:
            Using _WebResponse As WebResponse = _HttpWebRequest.GetResponse()

                ' Open data stream:
                _tmpImage = Image.FromStream(_WebResponse.GetResponseStream())
            End Using

        Catch _Exception As Exception
            ' error handling
            Console.WriteLine("Exception caught in process: {0}", _Exception.ToString())

            ' Returning Nothing here means callers only ever have to check for Nothing and never
            ' need to catch an exception.
            Return Nothing
        End Try

        ' Reached only when the response was read and decoded without an exception.
        Return _tmpImage
    End Function

    ''' <summary>
    ''' Runs on a worker thread, so it only writes the previewImage field and never touches a
    ''' control. The picture is shown later by RunWorkerCompleted on the UI thread.
    ''' </summary>
    Private Sub downloader_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles downloader.DoWork

        Debug.Print("entered")
        Try
            ' DownloadImage already catches its own errors, and this outer Try makes sure any
            ' remaining exception still leaves previewImage as Nothing.
            previewImage = DownloadImage(urlToDownload)
        Catch ex As Exception
            previewImage = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread once DoWork has finished, and shows the fetched picture or clears the
    ''' box. The result is read from previewImage, not from e.Result.
    ''' </summary>
    Private Sub downloader_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles downloader.RunWorkerCompleted
        Try
            ' A failed download leaves the box empty, so it shows no stale icon.
            If previewImage Is Nothing Then
                PictureBox1.Image = Nothing
            Else
                PictureBox1.Image = previewImage
            End If
        Catch ex As Exception
            PictureBox1.Image = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Unchecking clears the picture at once. Checking starts a download of the current icon, so
    ''' the preview catches up without the user having to pick the icon again.
    ''' </summary>
    Private Sub chkPreview_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPreview.CheckedChanged
        If chkPreview.Checked = False Then
            PictureBox1.Image = Nothing
            Exit Sub
        End If

        ' As in cmbIcon_SelectedIndexChanged, nothing starts while the worker is busy. The running
        ' download's result is shown when it completes.
        If Not downloader.IsBusy Then
            Debug.Print("entering")
            urlToDownload = Me.cmbIcon.Text

            Me.downloader.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Opens the counter settings dialog modally. Its result is not used here, and this form
    ''' changes nothing based on it.
    ''' </summary>
    Private Sub mnuConfigCounter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConfigCounter.Click
        Dim frm As New frmConfigCounter()
        frm.ShowDialog()
    End Sub

End Class
