Imports System.Data.SqlClient
Imports System.Data.SQLite


Partial Public Class frmTrackDatabase
    Inherits System.Windows.Forms.Form

    Private Property helpsystem As HelpSystem
    Private Property currentFilename As String
    ''' <summary>
    ''' This starts False, so anything gated on it stays off until it is set.
    ''' </summary>
    Private Property allowInputEvents As Boolean
    ''' <summary>
    ''' This starts as an empty list until a search assigns it.
    ''' </summary>
    Private Property currentSearchResults As List(Of SearchResult) = New List(Of SearchResult)
    ''' <summary>
    ''' This starts at 0 until it is assigned.
    ''' </summary>
    Private Property firstResults As Integer
    ''' <summary>
    ''' This is public so the owning form can supply the photo database. It stays Nothing until
    ''' assigned.
    ''' </summary>
    Public Property pdb As PhotoDatabase
    Private Property isUsingMetricUnit As Boolean

End Class
