Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' The camera sensor database: one CameraSensorInfo per camera make and model, kept as XML in the
''' file definitions.CAMERA_DATABASE_FILE beside the executable. It is read on first use. The
''' ignore list (cameras the user chose not to enter) lasts for this session only.
''' </summary>
Public Class SensorDatabase

    Private Shared _database As List(Of CameraSensorInfo)
    Private Shared ignoreList As New List(Of String)

    Public Shared ReadOnly Property database As List(Of CameraSensorInfo)
        Get
            If _database Is Nothing Then getFile()
            Return _database
        End Get
    End Property

    Private Shared Function getFilename() As String
        Return Tools.getDataFile(My.Resources.definitions.CAMERA_DATABASE_FILE)
    End Function

    ''' <summary>
    ''' Reads the database file; a missing or unreadable file gives an empty database.
    ''' </summary>
    Public Shared Sub getFile()
        _database = New List(Of CameraSensorInfo)
        Try
            If File.Exists(getFilename()) Then
                Using reader As New StreamReader(getFilename())
                    _database = CType(New XmlSerializer(GetType(List(Of CameraSensorInfo))).Deserialize(reader), List(Of CameraSensorInfo))
                End Using
            End If
        Catch ex As Exception
            Debug.print("Unable to read the camera database: " & ex.Message)
        End Try
    End Sub

    Public Shared Sub writeToFile()
        Try
            Using writer As New StreamWriter(getFilename())
                Dim serializer As New XmlSerializer(GetType(List(Of CameraSensorInfo)))
                serializer.Serialize(writer, database)
            End Using
        Catch ex As Exception
            Tools.showMessage("Unable to write the camera database: " & ex.Message)
        End Try
    End Sub

    Public Shared Function findCamera(manufacturer As String, model As String) As CameraSensorInfo
        For Each camera As CameraSensorInfo In database
            If camera.cameraManufacturer = manufacturer AndAlso camera.cameraModel = model Then Return camera
        Next
        Return Nothing
    End Function

    Public Shared Sub addToDatabase(sensor As CameraSensorInfo)
        database.Add(sensor)
    End Sub

    Public Shared Function isOnIgnoreList(manufacturer As String, model As String) As Boolean
        Return ignoreList.Contains(manufacturer & vbTab & model)
    End Function

    Public Shared Sub addToIgnoreList(manufacturer As String, model As String)
        If Not isOnIgnoreList(manufacturer, model) Then ignoreList.Add(manufacturer & vbTab & model)
    End Sub

End Class
