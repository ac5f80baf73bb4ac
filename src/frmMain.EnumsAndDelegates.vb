' Declares the delegate signatures and small integer enumerations used by the frmMain partial
' class for bounds and text callbacks, camera simulation states, size formats, warnings, lookup
' sources and kinds of change.
Imports System.Threading.CancellationTokenSource
Imports System.Windows.Forms.LinkLabel
Imports System.Math
Imports System.IO.Compression
Imports System.Xml.XPath
Imports System.Net.Sockets
Imports System.Web.Script.Serialization
Imports System.Collections.Concurrent
Imports System.Data.SQLite
Imports GMap.NET, GMap.NET.MapProviders, GMap.NET.WindowsForms


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A callback with no arguments that yields a tuple of two coordinate values, so a caller gets
    ''' both bounds from one call.
    ''' </summary>
    Public Delegate Function GetBoundsDelegate() As (coordinate, coordinate)

    Private Enum SIMULATE_CAMERA As Integer
        IDLE = 0
        WAIT_FOR_CAMERA = 1  ' direction must match
        WAIT_FOR_SUBJECT = 2
        LOADED = 3
    End Enum

    ''' <summary>
    ''' Values start at 1, so an Integer left at its default of 0 matches none of these members.
    ''' </summary>
    Private Enum formats As Integer
        SMALL = 1
        MEDIUM = 2
        LARGE = 3
    End Enum

    Public Delegate Sub SetTextCallback(ByVal [text] As String)


    ''' <summary>
    ''' WARNING_NONE is 0, so a field of this type that was never assigned reads as no warning.
    ''' </summary>
    Private Enum warnings As Integer
        WARNING_NONE = 0
        WARNING_DIRECTION = 1
        WARNING_FOV = 2
    End Enum


    Private Enum temperatureLookupSource As Integer
        USER_MENU = 0
        PREVIEW_IMAGE = 1
    End Enum

    Private Enum changeType As Integer
        DELETE_ALL = 0
        DELETE_ONE = 1
        ADD_ONE = 2
        ADD_MULTIPLE = 3
        MODIFY = 4
        SELECTION_CHANGED = 5
        REFERENCE_CHANGED = 6
    End Enum
End Class
