' Part of the measuring form: it loads reference objects from an XML file into the reference combo
' box, sets up the form when it opens, and runs the unit drop-down menus on the distance and size
' link labels. On load the form creates the measuring lines, fills in default distances, restores
' each unit label from the settings and disables the input frames. Clicking a unit label first
' saves its current unit in the label's Tag and the label itself in the menu's Tag. Choosing a
' menu item then reads both back, changes the label, saves the setting, converts the reference
' sizes if needed and asks for a recalculation.
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports System.IO
Imports System.Xml
Imports System.Drawing.Drawing2D
Imports System.Text.RegularExpressions
Imports GMap.NET.WindowsForms.Markers

Partial Public Class frmPhysicalmeasuring
    Inherits System.Windows.Forms.Form

#Region "events"

    ''' <summary>
    ''' Set by the caller before the form loads: a non-empty filename starts the background loader,
    ''' and a positive distance fills both distance boxes.
    ''' </summary>
    Public Property mPhotoDatabase As PhotoDatabase
    Public Property filename As String
    Public Property distance As Double

    Private Sub setInfo(message As String)
        lblWarning.Text = message
    End Sub

    ''' <summary>
    ''' Only the box for the requested orientation is set to checked; the other box is not changed
    ''' here.
    ''' </summary>
    Private Sub setLandscape(isLandscape As Boolean)
        If isLandscape Then
            cbLandscape.Checked = True
        Else
            cbPortrait.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' The comparison ignores case and surrounding spaces, so " Unit " matches "unit"; a Nothing
    ''' node gives False.
    ''' </summary>
    Private Function childhasAttribute(child As XmlNode, attribute As String) As Boolean
        attribute = attribute.ToUpper().Trim()
        If Not child Is Nothing Then
            For Each att As XmlAttribute In child.Attributes
                If att.Name.ToUpper().Trim() = attribute Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Creates references to the reference objects in the database subject to save as default value.
    ''' </summary>
    ''' <param name="filename">The filename of the reference database</param>
    ''' <returns>A list of references</returns>
    Private Function getReferencesFromDatabase(filename As String) As List(Of ReferenceObject)
        Dim out As New List(Of ReferenceObject)
        Try
            Dim doc As New XmlDocument
            ' Turning off the resolver keeps the load from fetching external DTDs or entities
            ' named in the file.
            doc.XmlResolver = Nothing
            doc.Load(filename)
            ' Only direct children of the root element named "object" are read.
            Dim objects As XmlNodeList = doc.DocumentElement.SelectNodes("object")
            For Each child As XmlNode In objects
                Try
                    ' Each recognised field adds one to this counter, and an object is kept only
                    ' when the total is exactly 4. A repeated field also counts, so two name
                    ' elements with filename and width reach 4 even with no height.
                    Dim amount As Integer = 0
                    Dim ref As New ReferenceObject
                    For Each parameter As XmlNode In child.ChildNodes
                        Debug.Print(parameter.Name & " " & childhasAttribute(parameter, "unit"))
                        Select Case parameter.Name
                            Case "name"
                                ref.name = parameter.InnerText
                                amount += 1
                            Case "filename"
                                ref.filename = parameter.InnerText
                                amount += 1
                            Case "width"
                                Dim val As Double
                                ' A width is counted only when its text parses as a number and the
                                ' element has a unit attribute; otherwise it is silently skipped.
                                If Double.TryParse(parameter.InnerText, val) AndAlso childhasAttribute(parameter, "unit") Then
                                    ' Builds text such as "20 cm" for Unit and stores its
                                    ' baseValue, so widths in different units end up on one common
                                    ' scale.
                                    Dim valUnit As New Unit(val & " " & parameter.Attributes("unit").InnerText)
                                    ref.width = valUnit.baseValue
                                    amount += 1
                                End If
                            Case "height"
                                Dim val As Double
                                If Double.TryParse(parameter.InnerText, val) AndAlso childhasAttribute(parameter, "unit") Then
                                    Dim valUnit As New Unit(val & " " & parameter.Attributes("unit").InnerText)
                                    ref.height = valUnit.baseValue
                                    amount += 1
                                End If
                        End Select
                    Next
                    ' For example, an object with a height that has no unit attribute reaches only
                    ' 3 and is left out of the list.
                    If amount = 4 Then
                        out.Add(ref)
                    Else
                        Debug.Print("incorrect field count detected: ignoring " & amount)
                    End If
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception
            ' If the file can't be loaded or queried, the user sees this message and gets back
            ' whatever was gathered, which is an empty list when loading fails. Errors inside one
            ' object are caught by the inner handler, so only that object is dropped.
            MessageBox.Show("An error occured while reading the references database: " & ex.Message, "Error while reading XML file", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
        Return out
    End Function

    Private Sub loadReferenceObjects()
        referenceObjects.Clear()
        ' The file is looked for in the application folder. If it is missing, the list stays empty
        ' and the combo box offers only the custom rectangle.
        Dim filename As String = Tools.getAppPath() & My.Resources.definitions.REFERENCE_DATABASE
        If File.Exists(filename) Then
            referenceObjects = getReferencesFromDatabase(filename)
        End If
        cbReferences.Items.Clear()
        ' The custom entry always takes index 0, so the reference at list index i appears at combo
        ' index i + 1.
        cbReferences.Items.Add(CUSTOM_RECTANGLE_TEXT)
        For Each ref As ReferenceObject In referenceObjects
            cbReferences.Items.Add(ref.name)
        Next
        cbReferences.SelectedIndex = 0
    End Sub

#End Region

    Private Sub frmPhysicalmeasuring_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        vZoom.Visible = False
        vZoom.Minimum = 0
        vZoom.Maximum = 1000
        lblHorizonInfo.Text = String.Empty
        lnkSaveDefault.Visible = False
        lblManufacturer.Text = "N/A"
        lblModel.Text = "N/A"
        Dim conMenu As New ContextMenuStrip
        inpDistance.ContextMenuStrip = conMenu
        inpReferenceDistance.ContextMenuStrip = conMenu
        inpHorizontalFOV.ContextMenuStrip = conMenu
        inpVerticalFOV.ContextMenuStrip = conMenu
        inpHorizontalCrop.ContextMenuStrip = conMenu
        inpVerticalCrop.ContextMenuStrip = conMenu
        ' The background loader starts only when a filename was supplied.
        If Not filename = String.Empty Then
            bgLoader.RunWorkerAsync()
        End If
        oldCenterPoint = New Point(0, 0)
        ' Making the preview the parent makes the reference image's position relative to the
        ' preview, so it is drawn on top of it.
        imgReference.Parent = imgPreview
        imgReference.Visible = chkDrawReferenceObject.Checked
        setInfo(String.Empty)
        ' A known distance is rounded to whole units before it is shown (312.6 becomes "313");
        ' otherwise both boxes start at 300.
        If distance > 0 Then
            setTextBoxvalue(inpDistance, Math.Round(distance, 0).ToString())
            setTextBoxvalue(inpReferenceDistance, Math.Round(distance, 0).ToString())
        Else
            setTextBoxvalue(inpDistance, "300")
            inpReferenceDistance.Text = "300"
        End If

        myLines.owner = imgPreview
        Dim hline1 As New MeasuringLine
        Dim hline2 As New MeasuringLine
        Dim vline1 As New MeasuringLine
        Dim vline2 As New MeasuringLine
        sunTop = New MeasuringLine
        sunLeft = New MeasuringLine
        virtualHorizon = New MeasuringLine
        ' Percentages are fractions of the preview size, so 0.33 puts this line a third of the way
        ' across.
        With hline1
            .orientation = MeasuringLine.ORIENTATIONS.HORIZONTAL
            .color = Color.Red
            .percentage = 0.33
        End With
        With hline2
            .orientation = MeasuringLine.ORIENTATIONS.HORIZONTAL
            .color = Color.Red
            .percentage = 0.66
        End With
        With vline1
            .orientation = MeasuringLine.ORIENTATIONS.VERTICAL
            .color = Color.Blue
            .percentage = 0.2
        End With
        With vline2
            .orientation = MeasuringLine.ORIENTATIONS.VERTICAL
            .color = Color.Blue
            .percentage = 0.8
        End With
        With virtualHorizon
            .orientation = MeasuringLine.ORIENTATIONS.HORIZONTAL
            .color = Color.Purple
            .percentage = 0.5
            .visible = False
        End With
        ' The two sun lines start hidden and can't be dragged; only code can place them.
        With sunTop
            .orientation = MeasuringLine.ORIENTATIONS.HORIZONTAL
            .color = Color.Yellow
            .percentage = 0
            .visible = False
            .moveable = False
        End With
        With sunLeft
            .orientation = MeasuringLine.ORIENTATIONS.VERTICAL
            .color = Color.Yellow
            .percentage = 0.5
            .visible = False
            .moveable = False
        End With


        myLines.add(hline1)
        myLines.add(hline2)
        myLines.add(vline1)
        myLines.add(vline2)
        myLines.add(virtualHorizon)
        myLines.add(sunTop)
        myLines.add(sunLeft)
        chkMeasureBetweenlines.Checked = True
        showLines(viewModes.VERTICAL)
        lblWaitEnter.Visible = False
        lblWaitEnterMarker.Visible = False
        fillContextMenus()
        loadReferenceObjects()
        Tools.SetCueText(inpSensorPixelsX, "optional")
        Tools.SetCueText(inpSensorPixelsY, "optional")
        ' The Tag set here is replaced by the label's text the first time the link is clicked.
        lblLinkDistance.Tag = inpDistance
        addDistanceDropDownMenu(lblLinkDistance)
        addDistanceDropDownMenu(lblLinkDistanceReference)
        addDistanceDropDownMenu(lblLinkObjectSize)
        addDistanceDropDownMenu(lblMeasuringUnit)

        ' Each item in the unit menu gets its click handler here, once per load.
        registerDropDownDistances()
        lblMarkerDistance.Text = String.Empty
        cmdCalculateSpeed.Visible = chkEnableSpeed.Checked
        lblSun.Visible = False
        lblSpeedCalculations.Visible = False
        ' Labels take their last chosen units from the user settings.
        lblLinkDistance.Text = My.Settings.physicalDistanceUnit
        lblLinkDistanceReference.Text = My.Settings.physicalDistanceReferenceUnit
        lblLinkObjectSize.Text = My.Settings.physicalDistanceReferenceSize
        lblMeasuringUnit.Text = My.Settings.physicalDistanceMeasuringUnit
        ' Frames and map menus start disabled.
        enableFrames(False)
    End Sub

#Region "dropdownmenu for distances"

    Private Sub enableFrames(enable As Boolean)
        ' Only GroupBox controls placed directly in the bottom panel are switched; other controls
        ' there stay as they are.
        For Each ctrl As Control In layoutPanelBottom.Controls
            If TypeOf (ctrl) Is GroupBox Then
                ctrl.Enabled = enable
            End If
        Next
        mnuFitScreen.Enabled = enable
        mnuSun.Enabled = enable
        mnuShowHorizon.Enabled = enable
        mnuSimulation.Enabled = enable
    End Sub

    ''' <summary>
    ''' Each call adds another handler, so a second call would run distanceContextClicked twice for
    ''' each click.
    ''' </summary>
    Private Sub registerDropDownDistances()
        For Each item As ToolStripItem In conDistanceOptions.Items
            If TypeOf (item) Is ToolStripMenuItem Then
                AddHandler CType(item, ToolStripMenuItem).Click, AddressOf distanceContextClicked
            End If
        Next
    End Sub

    Private Sub addDistanceDropDownMenu(control As LinkLabel)
        AddHandler control.LinkClicked, AddressOf lblDistanceClicked_LinkClicked
    End Sub

    Private Sub lblDistanceClicked_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        Dim clickedLabel As LinkLabel = CType(sender, LinkLabel)
        ' The unit shown before the menu opens is kept in Tag; distanceContextClicked reads it as
        ' the unit to convert from.
        clickedLabel.Tag = clickedLabel.Text
        selectActiveDistanceUnit(clickedLabel.Text)
        ' The menu remembers which label opened it, because one menu serves all four labels.
        conDistanceOptions.Tag = sender
        ' The menu opens at the top-left corner of the label that was clicked.
        conDistanceOptions.Show(CType(sender, Control), 0, 0)
    End Sub

    Private Sub selectActiveDistanceUnit(currentUnit As String)
        For Each item As ToolStripItem In conDistanceOptions.Items
            If TypeOf (item) Is ToolStripMenuItem Then
                With CType(item, ToolStripMenuItem)
                    ' The parentheses make the test exact per unit, so the current unit "m" checks
                    ' an item containing "(m)" but not one containing "(mi)".
                    .Checked = .Text.Contains(String.Format("({0})", currentUnit))
                End With
            End If
        Next
    End Sub

    Public Function get_SI_value(ctrl As Control, currentUnit As String, newUnit As String) As Double
        ' The control's text is read as a value in currentUnit, then converted to newUnit, with
        ' these arguments passed per unit: 2 for cm, m and mi, 0 for ft, 1 for km and yd.
        Dim u As New Unit(ctrl.Text, currentUnit)
        Select Case newUnit
            Case "cm"
                Return u.toCentimeters(2)
            Case "m"
                Return u.toMeters(2)
            Case "mi"
                Return u.toMiles(2)
            Case "ft"
                Return u.toFeet(0)
            Case "km"
                Return u.toKilometers(1)
            Case "yd"
                Return u.toYards(1)
            Case Else
                ' Any unit not listed gives 0.
                Return 0
        End Select
    End Function

    Private Sub distanceContextClicked(sender As Object, e As EventArgs)
        Dim menu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim clickedLabel As LinkLabel = CType(conDistanceOptions.Tag, LinkLabel)
        Dim currentUnit As String = DirectCast(clickedLabel.Tag, String)

        ' The greedy pattern takes everything between the first "(" and the last ")", so a menu
        ' text like "Feet (ft)" gives "ft".
        Dim rx As New Regex("\((?<unit>.+)\)")
        Dim unitMatch As Match = rx.Match(menu.Text)
        ' When the text has no unit in parentheses, no label or setting changes, but the
        ' recalculation below still runs.
        If unitMatch.Success Then
            clickedLabel.Text = unitMatch.Groups("unit").ToString()
            If clickedLabel Is lblLinkDistance Then
                My.Settings.physicalDistanceUnit = clickedLabel.Text
                ' With the link box checked, the distance and reference distance labels are kept
                ' on the same unit, whichever of the two was changed.
                If chkLink.Checked Then
                    lblLinkDistanceReference.Text = clickedLabel.Text
                End If
            End If
            If clickedLabel Is lblLinkDistanceReference Then
                My.Settings.physicalDistanceReferenceUnit = clickedLabel.Text
                If chkLink.Checked Then
                    lblLinkDistance.Text = lblLinkDistanceReference.Text
                End If
            End If
            If clickedLabel Is lblLinkObjectSize Then
                My.Settings.physicalDistanceReferenceSize = clickedLabel.Text
                'convert numeric values and replace
                inpReferenceWidth.Text = get_SI_value(inpReferenceWidth, currentUnit, clickedLabel.Text).ToString
                inpReferenceHeight.Text = get_SI_value(inpReferenceHeight, currentUnit, clickedLabel.Text).ToString
            End If
            If clickedLabel Is lblMeasuringUnit Then
                My.Settings.physicalDistanceMeasuringUnit = clickedLabel.Text
            End If
        End If
        ' Called after every menu click so results reflect the newly chosen units.
        recalculateInputsIfAllowed()
    End Sub
#End Region

End Class
