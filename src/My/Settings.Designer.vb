Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.9.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property googleMaps_selected_map_type() As Integer
            Get
                Return CType(Me("googleMaps_selected_map_type"),Integer)
            End Get
            Set
                Me("googleMaps_selected_map_type") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property GPS_Format() As Integer
            Get
                Return CType(Me("GPS_Format"),Integer)
            End Get
            Set
                Me("GPS_Format") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property defaultFolder() As String
            Get
                Return CType(Me("defaultFolder"),String)
            End Get
            Set
                Me("defaultFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property elevationInMeter() As Boolean
            Get
                Return CType(Me("elevationInMeter"),Boolean)
            End Get
            Set
                Me("elevationInMeter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property showPicture() As Boolean
            Get
                Return CType(Me("showPicture"),Boolean)
            End Get
            Set
                Me("showPicture") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("800")>  _
        Public Property applicationWidth() As Integer
            Get
                Return CType(Me("applicationWidth"),Integer)
            End Get
            Set
                Me("applicationWidth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("600")>  _
        Public Property applicationHeight() As Integer
            Get
                Return CType(Me("applicationHeight"),Integer)
            End Get
            Set
                Me("applicationHeight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property csvUsesRelativePaths() As Boolean
            Get
                Return CType(Me("csvUsesRelativePaths"),Boolean)
            End Get
            Set
                Me("csvUsesRelativePaths") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property kmlUsesRelativePaths() As Boolean
            Get
                Return CType(Me("kmlUsesRelativePaths"),Boolean)
            End Get
            Set
                Me("kmlUsesRelativePaths") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property preview_locationX() As Integer
            Get
                Return CType(Me("preview_locationX"),Integer)
            End Get
            Set
                Me("preview_locationX") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property preview_locationY() As Integer
            Get
                Return CType(Me("preview_locationY"),Integer)
            End Get
            Set
                Me("preview_locationY") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property DIRECTION_Format() As Integer
            Get
                Return CType(Me("DIRECTION_Format"),Integer)
            End Get
            Set
                Me("DIRECTION_Format") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property showDirection() As Boolean
            Get
                Return CType(Me("showDirection"),Boolean)
            End Get
            Set
                Me("showDirection") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property arrowX() As Integer
            Get
                Return CType(Me("arrowX"),Integer)
            End Get
            Set
                Me("arrowX") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property arrowY() As Integer
            Get
                Return CType(Me("arrowY"),Integer)
            End Get
            Set
                Me("arrowY") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property recentFileList() As String
            Get
                Return CType(Me("recentFileList"),String)
            End Get
            Set
                Me("recentFileList") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property csvField_Latitude() As Boolean
            Get
                Return CType(Me("csvField_Latitude"),Boolean)
            End Get
            Set
                Me("csvField_Latitude") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property csvField_Longitude() As Boolean
            Get
                Return CType(Me("csvField_Longitude"),Boolean)
            End Get
            Set
                Me("csvField_Longitude") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property csvField_CaptureDate() As Boolean
            Get
                Return CType(Me("csvField_CaptureDate"),Boolean)
            End Get
            Set
                Me("csvField_CaptureDate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property csvField_FocalLength() As Boolean
            Get
                Return CType(Me("csvField_FocalLength"),Boolean)
            End Get
            Set
                Me("csvField_FocalLength") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property csvField_Shutter() As Boolean
            Get
                Return CType(Me("csvField_Shutter"),Boolean)
            End Get
            Set
                Me("csvField_Shutter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property csvField_Aperture() As Boolean
            Get
                Return CType(Me("csvField_Aperture"),Boolean)
            End Get
            Set
                Me("csvField_Aperture") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property csvField_ISO() As Boolean
            Get
                Return CType(Me("csvField_ISO"),Boolean)
            End Get
            Set
                Me("csvField_ISO") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property csvField_height() As Boolean
            Get
                Return CType(Me("csvField_height"),Boolean)
            End Get
            Set
                Me("csvField_height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property csvField_width() As Boolean
            Get
                Return CType(Me("csvField_width"),Boolean)
            End Get
            Set
                Me("csvField_width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property csvField_direction() As Boolean
            Get
                Return CType(Me("csvField_direction"),Boolean)
            End Get
            Set
                Me("csvField_direction") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property csvField_elevation() As Boolean
            Get
                Return CType(Me("csvField_elevation"),Boolean)
            End Get
            Set
                Me("csvField_elevation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property csvIncludeHeaders() As Boolean
            Get
                Return CType(Me("csvIncludeHeaders"),Boolean)
            End Get
            Set
                Me("csvIncludeHeaders") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property selectedIndication() As Integer
            Get
                Return CType(Me("selectedIndication"),Integer)
            End Get
            Set
                Me("selectedIndication") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property csvMaxCompatible() As Boolean
            Get
                Return CType(Me("csvMaxCompatible"),Boolean)
            End Get
            Set
                Me("csvMaxCompatible") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property kmlFilesOnLocalComputer() As Boolean
            Get
                Return CType(Me("kmlFilesOnLocalComputer"),Boolean)
            End Get
            Set
                Me("kmlFilesOnLocalComputer") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property kmlHostingURL() As String
            Get
                Return CType(Me("kmlHostingURL"),String)
            End Get
            Set
                Me("kmlHostingURL") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property batchExtractor_scan_subdirectories() As Boolean
            Get
                Return CType(Me("batchExtractor_scan_subdirectories"),Boolean)
            End Get
            Set
                Me("batchExtractor_scan_subdirectories") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://maps.google.com/mapfiles/kml/pushpin/ylw-pushpin.png")>  _
        Public Property googleEarth_placemark_icon() As String
            Get
                Return CType(Me("googleEarth_placemark_icon"),String)
            End Get
            Set
                Me("googleEarth_placemark_icon") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<div>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<p align='center'><img src="&Global.Microsoft.VisualBasic.ChrW(34)&"$FILE_ABSOLUTE"&Global.Microsoft.VisualBasic.ChrW(34)&" height='$HEIGHT' wi"& _ 
            "dth='$WIDTH' border='1'/></p>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<table width"& _ 
            "='370' style='border: 1px solid #bababa'>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<td bg"& _ 
            "color='c3C3C3'><strong>Date</strong></td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<td bgcolor='f0f0f0'>$DATE</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</tr"& _ 
            ">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<td bgcolor='c3C3C3'>Camera</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<td bg"& _ 
            "color='f0f0f0'>$CAMERA</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<tr bgcolor='red'"& _ 
            ">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<td bgcolor='c3C3C3'>Dimensions</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<td bgcolor='f0f0f0'>$WIDTH "& _ 
            "x $HEIGHT</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<"& _ 
            "td bgcolor='c3C3C3'>Exposure</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<td bgcolor='f0f0f0'>$SHUTTER</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<tr "& _ 
            "bgcolor='red'>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<td bgcolor='c3C3C3'>Aperture</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<td bgcolor='f0f0f0'>F"& _ 
            " $APERTURE</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<td bgcolor="& _ 
            "'c3C3C3'>ISO</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<td bgcolor='f0f0f0'>$ISO</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</table>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</div>")>  _
        Public Property googleEarth_placemark_text() As String
            Get
                Return CType(Me("googleEarth_placemark_text"),String)
            End Get
            Set
                Me("googleEarth_placemark_text") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("$FILE_RELATIVE")>  _
        Public Property googleEarth_placemark_title() As String
            Get
                Return CType(Me("googleEarth_placemark_title"),String)
            End Get
            Set
                Me("googleEarth_placemark_title") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("500")>  _
        Public Property googleEarth_placemark_imageSize() As Integer
            Get
                Return CType(Me("googleEarth_placemark_imageSize"),Integer)
            End Get
            Set
                Me("googleEarth_placemark_imageSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property kmlBugFix() As Boolean
            Get
                Return CType(Me("kmlBugFix"),Boolean)
            End Get
            Set
                Me("kmlBugFix") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property general_use_shell_context() As Boolean
            Get
                Return CType(Me("general_use_shell_context"),Boolean)
            End Get
            Set
                Me("general_use_shell_context") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property general_shell_program_id() As String
            Get
                Return CType(Me("general_shell_program_id"),String)
            End Get
            Set
                Me("general_shell_program_id") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Show GPS location on a map")>  _
        Public Property general_shell_text() As String
            Get
                Return CType(Me("general_shell_text"),String)
            End Get
            Set
                Me("general_shell_text") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property gui_keep_recent_files() As Boolean
            Get
                Return CType(Me("gui_keep_recent_files"),Boolean)
            End Get
            Set
                Me("gui_keep_recent_files") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property gpx_track_integration_enabled() As Boolean
            Get
                Return CType(Me("gpx_track_integration_enabled"),Boolean)
            End Get
            Set
                Me("gpx_track_integration_enabled") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\")>  _
        Public Property gpx_track_directory() As String
            Get
                Return CType(Me("gpx_track_directory"),String)
            End Get
            Set
                Me("gpx_track_directory") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("{YYYY}.{MM}.{DD}.gpx")>  _
        Public Property trackNaming() As String
            Get
                Return CType(Me("trackNaming"),String)
            End Get
            Set
                Me("trackNaming") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property tracksWithPictures() As Boolean
            Get
                Return CType(Me("tracksWithPictures"),Boolean)
            End Get
            Set
                Me("tracksWithPictures") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property gpx_track_in_picture_directory() As Boolean
            Get
                Return CType(Me("gpx_track_in_picture_directory"),Boolean)
            End Get
            Set
                Me("gpx_track_in_picture_directory") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("13")>  _
        Public Property defaultZoom() As Integer
            Get
                Return CType(Me("defaultZoom"),Integer)
            End Get
            Set
                Me("defaultZoom") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkNoZeroLatLng() As Boolean
            Get
                Return CType(Me("chkNoZeroLatLng"),Boolean)
            End Get
            Set
                Me("chkNoZeroLatLng") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("North")>  _
        Public Property DefaultLatReference() As String
            Get
                Return CType(Me("DefaultLatReference"),String)
            End Get
            Set
                Me("DefaultLatReference") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("East")>  _
        Public Property DefaultLngReference() As String
            Get
                Return CType(Me("DefaultLngReference"),String)
            End Get
            Set
                Me("DefaultLngReference") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property IgnoreInvalidExif() As Boolean
            Get
                Return CType(Me("IgnoreInvalidExif"),Boolean)
            End Get
            Set
                Me("IgnoreInvalidExif") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property csvField_GEO() As Boolean
            Get
                Return CType(Me("csvField_GEO"),Boolean)
            End Get
            Set
                Me("csvField_GEO") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property allowGeoDecoder() As Boolean
            Get
                Return CType(Me("allowGeoDecoder"),Boolean)
            End Get
            Set
                Me("allowGeoDecoder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property useGeoCache() As Boolean
            Get
                Return CType(Me("useGeoCache"),Boolean)
            End Get
            Set
                Me("useGeoCache") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property geocacheFile() As String
            Get
                Return CType(Me("geocacheFile"),String)
            End Get
            Set
                Me("geocacheFile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property useStreetViewMode() As Boolean
            Get
                Return CType(Me("useStreetViewMode"),Boolean)
            End Get
            Set
                Me("useStreetViewMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property exportGPXasWayPoints() As Boolean
            Get
                Return CType(Me("exportGPXasWayPoints"),Boolean)
            End Get
            Set
                Me("exportGPXasWayPoints") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property batchSize() As Global.System.Drawing.Size
            Get
                Dim d As Object = CType(Me("batchSize"),Object)
                If ((d) Is (Nothing)) Then
                    Return CType(New Global.System.Drawing.Size(Nothing),Global.System.Drawing.Size)
                End If
                Return CType(d,Global.System.Drawing.Size)
            End Get
            Set
                Me("batchSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property unit_metric() As Boolean
            Get
                Return CType(Me("unit_metric"),Boolean)
            End Get
            Set
                Me("unit_metric") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property autoUpdates() As Boolean
            Get
                Return CType(Me("autoUpdates"),Boolean)
            End Get
            Set
                Me("autoUpdates") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("08/16/2015 10:53:00")>  _
        Public Property lastUpdateCheck() As Date
            Get
                Return CType(Me("lastUpdateCheck"),Date)
            End Get
            Set
                Me("lastUpdateCheck") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://pge.updates.example/interface/pge9_last_update.txt")>  _
        Public ReadOnly Property updateCheckUrl() As String
            Get
                Return CType(Me("updateCheckUrl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://pge.updates.example/pge9.php")>  _
        Public ReadOnly Property updateDownloadUrl() As String
            Get
                Return CType(Me("updateDownloadUrl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("51.50853")>  _
        Public Property lastLat() As Double
            Get
                Return CType(Me("lastLat"),Double)
            End Get
            Set
                Me("lastLat") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-0.12574")>  _
        Public Property lastLng() As Double
            Get
                Return CType(Me("lastLng"),Double)
            End Get
            Set
                Me("lastLng") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property googleMaps_addingMode() As Integer
            Get
                Return CType(Me("googleMaps_addingMode"),Integer)
            End Get
            Set
                Me("googleMaps_addingMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property warnLongActionCompleted() As Boolean
            Get
                Return CType(Me("warnLongActionCompleted"),Boolean)
            End Get
            Set
                Me("warnLongActionCompleted") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("51.50853")>  _
        Public Property homeLatitude() As Double
            Get
                Return CType(Me("homeLatitude"),Double)
            End Get
            Set
                Me("homeLatitude") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-0.12574")>  _
        Public Property homeLongitude() As Double
            Get
                Return CType(Me("homeLongitude"),Double)
            End Get
            Set
                Me("homeLongitude") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property useTime() As Boolean
            Get
                Return CType(Me("useTime"),Boolean)
            End Get
            Set
                Me("useTime") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property useWindowsTimeZone() As Boolean
            Get
                Return CType(Me("useWindowsTimeZone"),Boolean)
            End Get
            Set
                Me("useWindowsTimeZone") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property selectedTimeZone() As String
            Get
                Return CType(Me("selectedTimeZone"),String)
            End Get
            Set
                Me("selectedTimeZone") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property applicationTop() As Integer
            Get
                Return CType(Me("applicationTop"),Integer)
            End Get
            Set
                Me("applicationTop") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property applicationLeft() As Integer
            Get
                Return CType(Me("applicationLeft"),Integer)
            End Get
            Set
                Me("applicationLeft") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property applicationIsMaximized() As Boolean
            Get
                Return CType(Me("applicationIsMaximized"),Boolean)
            End Get
            Set
                Me("applicationIsMaximized") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FOV_auto_show() As Boolean
            Get
                Return CType(Me("FOV_auto_show"),Boolean)
            End Get
            Set
                Me("FOV_auto_show") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property FOV_calculation_method() As Integer
            Get
                Return CType(Me("FOV_calculation_method"),Integer)
            End Get
            Set
                Me("FOV_calculation_method") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1.5")>  _
        Public Property cropFactor() As Double
            Get
                Return CType(Me("cropFactor"),Double)
            End Get
            Set
                Me("cropFactor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property exifTool_executable() As String
            Get
                Return CType(Me("exifTool_executable"),String)
            End Get
            Set
                Me("exifTool_executable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property preview_size() As Integer
            Get
                Return CType(Me("preview_size"),Integer)
            End Get
            Set
                Me("preview_size") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property useBatchDirection() As Boolean
            Get
                Return CType(Me("useBatchDirection"),Boolean)
            End Get
            Set
                Me("useBatchDirection") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property advanced_high_res_coordinates() As Boolean
            Get
                Return CType(Me("advanced_high_res_coordinates"),Boolean)
            End Get
            Set
                Me("advanced_high_res_coordinates") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property timeZoneMode() As Integer
            Get
                Return CType(Me("timeZoneMode"),Integer)
            End Get
            Set
                Me("timeZoneMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property defaultTimeZone() As String
            Get
                Return CType(Me("defaultTimeZone"),String)
            End Get
            Set
                Me("defaultTimeZone") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property loadAllGpxTracks() As Boolean
            Get
                Return CType(Me("loadAllGpxTracks"),Boolean)
            End Get
            Set
                Me("loadAllGpxTracks") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property defaultDirection() As Double
            Get
                Return CType(Me("defaultDirection"),Double)
            End Get
            Set
                Me("defaultDirection") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("System Default")>  _
        Public Property encodingCsv() As String
            Get
                Return CType(Me("encodingCsv"),String)
            End Get
            Set
                Me("encodingCsv") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("System Default")>  _
        Public Property encodingHtml() As String
            Get
                Return CType(Me("encodingHtml"),String)
            End Get
            Set
                Me("encodingHtml") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("System Default")>  _
        Public Property encodingGpx() As String
            Get
                Return CType(Me("encodingGpx"),String)
            End Get
            Set
                Me("encodingGpx") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("UTF-8")>  _
        Public Property encodingKml() As String
            Get
                Return CType(Me("encodingKml"),String)
            End Get
            Set
                Me("encodingKml") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkExcludeExtension() As Boolean
            Get
                Return CType(Me("chkExcludeExtension"),Boolean)
            End Get
            Set
                Me("chkExcludeExtension") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("18")>  _
        Public Property defaultFocalLenght() As String
            Get
                Return CType(Me("defaultFocalLenght"),String)
            End Get
            Set
                Me("defaultFocalLenght") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("36")>  _
        Public Property defaultSensorWidth() As String
            Get
                Return CType(Me("defaultSensorWidth"),String)
            End Get
            Set
                Me("defaultSensorWidth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("24")>  _
        Public Property defaultSensorHeight() As String
            Get
                Return CType(Me("defaultSensorHeight"),String)
            End Get
            Set
                Me("defaultSensorHeight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property photodatabase_root() As String
            Get
                Return CType(Me("photodatabase_root"),String)
            End Get
            Set
                Me("photodatabase_root") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property databaseEnable() As Boolean
            Get
                Return CType(Me("databaseEnable"),Boolean)
            End Get
            Set
                Me("databaseEnable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("IMG {SEQ}")>  _
        Public Property batchAutoNumMask() As String
            Get
                Return CType(Me("batchAutoNumMask"),String)
            End Get
            Set
                Me("batchAutoNumMask") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property batchAutoNumStartValue() As Integer
            Get
                Return CType(Me("batchAutoNumStartValue"),Integer)
            End Get
            Set
                Me("batchAutoNumStartValue") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
        Public Property batchAutoNumDigits() As Integer
            Get
                Return CType(Me("batchAutoNumDigits"),Integer)
            End Get
            Set
                Me("batchAutoNumDigits") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property usePreviewTemperature() As Boolean
            Get
                Return CType(Me("usePreviewTemperature"),Boolean)
            End Get
            Set
                Me("usePreviewTemperature") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1900-01-01")>  _
        Public Property photodatabase_last_scan() As Date
            Get
                Return CType(Me("photodatabase_last_scan"),Date)
            End Get
            Set
                Me("photodatabase_last_scan") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property monitorLastDatabaseScan() As Boolean
            Get
                Return CType(Me("monitorLastDatabaseScan"),Boolean)
            End Get
            Set
                Me("monitorLastDatabaseScan") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property useInternalHtmlTemplate() As Boolean
            Get
                Return CType(Me("useInternalHtmlTemplate"),Boolean)
            End Get
            Set
                Me("useInternalHtmlTemplate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property externalHtmlTemplate() As String
            Get
                Return CType(Me("externalHtmlTemplate"),String)
            End Get
            Set
                Me("externalHtmlTemplate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("''")>  _
        Public Property htmlTemplateVariable() As String
            Get
                Return CType(Me("htmlTemplateVariable"),String)
            End Get
            Set
                Me("htmlTemplateVariable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property usePhotoExplorerThumbnails() As Boolean
            Get
                Return CType(Me("usePhotoExplorerThumbnails"),Boolean)
            End Get
            Set
                Me("usePhotoExplorerThumbnails") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property unit_celcius() As Boolean
            Get
                Return CType(Me("unit_celcius"),Boolean)
            End Get
            Set
                Me("unit_celcius") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("m")>  _
        Public Property physicalDistanceUnit() As String
            Get
                Return CType(Me("physicalDistanceUnit"),String)
            End Get
            Set
                Me("physicalDistanceUnit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("m")>  _
        Public Property physicalDistanceReferenceUnit() As String
            Get
                Return CType(Me("physicalDistanceReferenceUnit"),String)
            End Get
            Set
                Me("physicalDistanceReferenceUnit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("m")>  _
        Public Property physicalDistanceReferenceSize() As String
            Get
                Return CType(Me("physicalDistanceReferenceSize"),String)
            End Get
            Set
                Me("physicalDistanceReferenceSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("m")>  _
        Public Property physicalDistanceMeasuringUnit() As String
            Get
                Return CType(Me("physicalDistanceMeasuringUnit"),String)
            End Get
            Set
                Me("physicalDistanceMeasuringUnit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property googleMaps_apiKey() As String
            Get
                Return CType(Me("googleMaps_apiKey"),String)
            End Get
            Set
                Me("googleMaps_apiKey") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property physicalTimeZone() As String
            Get
                Return CType(Me("physicalTimeZone"),String)
            End Get
            Set
                Me("physicalTimeZone") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property physDefaultFovX() As String
            Get
                Return CType(Me("physDefaultFovX"),String)
            End Get
            Set
                Me("physDefaultFovX") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property physDefaultFovY() As String
            Get
                Return CType(Me("physDefaultFovY"),String)
            End Get
            Set
                Me("physDefaultFovY") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property physDefaultCropX() As String
            Get
                Return CType(Me("physDefaultCropX"),String)
            End Get
            Set
                Me("physDefaultCropX") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property physDefaultCropY() As String
            Get
                Return CType(Me("physDefaultCropY"),String)
            End Get
            Set
                Me("physDefaultCropY") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property decodeDIJ() As Boolean
            Get
                Return CType(Me("decodeDIJ"),Boolean)
            End Get
            Set
                Me("decodeDIJ") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<div>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&"<p align='cente"& _ 
            "r'>$KMZ_IMAGE</p>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&"<table width='3"& _ 
            "70' style='border: 1px solid #bababa'>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<td bg"& _ 
            "color='c3C3C3'><strong>Date</strong></td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<td bgcolor='f0f0f0'>$DATE</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)& _ 
            Global.Microsoft.VisualBasic.ChrW(9)&"</tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)& _ 
            "<td bgcolor='c3C3C3'>Camera</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<td bgcolor='f0f0f0'>$CAMERA</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"</tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<t"& _ 
            "r bgcolor='red'>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<td bgcolor='c3C3C3'>Dimensions</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<td b"& _ 
            "gcolor='f0f0f0'>$WIDTH x $HEIGHT</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"</tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<tr>"&Global.Microsoft.VisualBasic.ChrW(13)& _ 
            Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<td bgcolor='c3C3C3'>Exposure</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<td bgcolor='f0f0f0'>$SHUTTER</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"</tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<tr "& _ 
            "bgcolor='red'>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<td bgcolor='c3C3C3'>Aperture</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<td bgcolor='f0f0f0'"& _ 
            ">F $APERTURE</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"</tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<tr>"&Global.Microsoft.VisualBasic.ChrW(13)& _ 
            Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<td bgcolor='c3C3C3'>ISO</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"<td bgcolor='f0f0f0'>$ISO</td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"</tr>"& _ 
            Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&"</table>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</div>")>  _
        Public Property kmzPlacemarkText() As String
            Get
                Return CType(Me("kmzPlacemarkText"),String)
            End Get
            Set
                Me("kmzPlacemarkText") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property alwaysReadThumbnail() As Boolean
            Get
                Return CType(Me("alwaysReadThumbnail"),Boolean)
            End Get
            Set
                Me("alwaysReadThumbnail") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property upgradeRequired() As Boolean
            Get
                Return CType(Me("upgradeRequired"),Boolean)
            End Get
            Set
                Me("upgradeRequired") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property minElevation() As Double
            Get
                Return CType(Me("minElevation"),Double)
            End Get
            Set
                Me("minElevation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property useElevation() As Boolean
            Get
                Return CType(Me("useElevation"),Boolean)
            End Get
            Set
                Me("useElevation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property showPointOfInterests() As Boolean
            Get
                Return CType(Me("showPointOfInterests"),Boolean)
            End Get
            Set
                Me("showPointOfInterests") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("{Filename}")>  _
        Public Property defaultRenamerPattern() As String
            Get
                Return CType(Me("defaultRenamerPattern"),String)
            End Get
            Set
                Me("defaultRenamerPattern") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property registerApplicationPath() As Boolean
            Get
                Return CType(Me("registerApplicationPath"),Boolean)
            End Get
            Set
                Me("registerApplicationPath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property privacyOnlyUseCoordinates() As Boolean
            Get
                Return CType(Me("privacyOnlyUseCoordinates"),Boolean)
            End Get
            Set
                Me("privacyOnlyUseCoordinates") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property disableMapFeatures() As Boolean
            Get
                Return CType(Me("disableMapFeatures"),Boolean)
            End Get
            Set
                Me("disableMapFeatures") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property useGoogleMaps() As Boolean
            Get
                Return CType(Me("useGoogleMaps"),Boolean)
            End Get
            Set
                Me("useGoogleMaps") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property googleMapsAPI() As String
            Get
                Return CType(Me("googleMapsAPI"),String)
            End Get
            Set
                Me("googleMapsAPI") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property showFullPath() As Boolean
            Get
                Return CType(Me("showFullPath"),Boolean)
            End Get
            Set
                Me("showFullPath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property showFullScreenDetails() As Boolean
            Get
                Return CType(Me("showFullScreenDetails"),Boolean)
            End Get
            Set
                Me("showFullScreenDetails") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property historySearchMultiYear() As Boolean
            Get
                Return CType(Me("historySearchMultiYear"),Boolean)
            End Get
            Set
                Me("historySearchMultiYear") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property signalViewerCompleted() As Boolean
            Get
                Return CType(Me("signalViewerCompleted"),Boolean)
            End Get
            Set
                Me("signalViewerCompleted") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property statisticsShowDayCount() As Boolean
            Get
                Return CType(Me("statisticsShowDayCount"),Boolean)
            End Get
            Set
                Me("statisticsShowDayCount") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property csvField_distFromPrevious() As Boolean
            Get
                Return CType(Me("csvField_distFromPrevious"),Boolean)
            End Get
            Set
                Me("csvField_distFromPrevious") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property selectedMapType() As Integer
            Get
                Return CType(Me("selectedMapType"),Integer)
            End Get
            Set
                Me("selectedMapType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property frmFindAutoSelect() As Boolean
            Get
                Return CType(Me("frmFindAutoSelect"),Boolean)
            End Get
            Set
                Me("frmFindAutoSelect") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nominatim.openstreetmap.org/search?format=json&q=")>  _
        Public ReadOnly Property nominatimSearchUrl() As String
            Get
                Return CType(Me("nominatimSearchUrl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("700, 500")>  _
        Public Property trackDatabaseSize() As Global.System.Drawing.Size
            Get
                Dim d As Object = CType(Me("trackDatabaseSize"),Object)
                If ((d) Is (Nothing)) Then
                    Return CType(New Global.System.Drawing.Size(Nothing),Global.System.Drawing.Size)
                End If
                Return CType(d,Global.System.Drawing.Size)
            End Get
            Set
                Me("trackDatabaseSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property trackPointTolerance() As Double
            Get
                Return CType(Me("trackPointTolerance"),Double)
            End Get
            Set
                Me("trackPointTolerance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property useTrackDatabase() As Boolean
            Get
                Return CType(Me("useTrackDatabase"),Boolean)
            End Get
            Set
                Me("useTrackDatabase") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property gpxScanSubdirectories() As Boolean
            Get
                Return CType(Me("gpxScanSubdirectories"),Boolean)
            End Get
            Set
                Me("gpxScanSubdirectories") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property trackAutoFollow() As Boolean
            Get
                Return CType(Me("trackAutoFollow"),Boolean)
            End Get
            Set
                Me("trackAutoFollow") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property baseGpxFolderDatabase() As String
            Get
                Return CType(Me("baseGpxFolderDatabase"),String)
            End Get
            Set
                Me("baseGpxFolderDatabase") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property lastGpxDatabaseUpdate() As Date
            Get
                Return CType(Me("lastGpxDatabaseUpdate"),Date)
            End Get
            Set
                Me("lastGpxDatabaseUpdate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property autoConvertUTC() As Boolean
            Get
                Return CType(Me("autoConvertUTC"),Boolean)
            End Get
            Set
                Me("autoConvertUTC") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property maxElevation() As Double
            Get
                Return CType(Me("maxElevation"),Double)
            End Get
            Set
                Me("maxElevation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property allowFileOperations() As Boolean
            Get
                Return CType(Me("allowFileOperations"),Boolean)
            End Get
            Set
                Me("allowFileOperations") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.PGE.My.MySettings
            Get
                Return Global.PGE.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
