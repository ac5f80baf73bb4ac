' Coordinates single-instance launches over a .NET Remoting IPC channel. The first instance calls
' runIPCserver, which opens a server channel under the port name appID and publishes the
' CommunicationService held in CS at the path appFunction. Later launches build the same ipc URI,
' probe it with isServerRunning and pass their arguments with sendMessage. On the server, a remote
' call raises received on CS, and IPC re-raises it as secondInstanceLaunched.
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Ipc
Imports System.Runtime.Serialization.Formatters
Imports System.Security.Principal

Public Class CommunicationService
    Inherits MarshalByRefObject

    Public Delegate Sub receivedEventHandler(ByVal text As String)
    Public Event received As receivedEventHandler
    ''' <summary>
    ''' Returning Nothing gives the published object an unlimited lease, so remoting does not
    ''' disconnect it while later launches may still call it.
    ''' </summary>
    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function


    ''' <summary>
    ''' Runs in the first instance when a remote client calls it, on the thread that serviced the
    ''' remote call, which need not be the UI thread.
    ''' </summary>
    Public Sub sendMessage(ByVal text As String)
        print("message received: " & text)
        RaiseEvent received(text)
    End Sub

    ''' <summary>
    ''' Answers a later launch that asks whether this first instance is listening.
    ''' </summary>
    Public Function isAlive() As Boolean
        Return True
    End Function

End Class


Public Class IPC
    Inherits MarshalByRefObject

    Private Const appID As String = "PGE8"

    Private Const appFunction As String = "startRequester"


    ''' <summary>
    ''' Set to True only by runIPCserver, after registration and publishing succeed; it stays False
    ''' if any of those steps throws.
    ''' </summary>
    Public Property serverRunning As Boolean = False

    Public Delegate Sub secondInstanceLaunchedEventHandler(ByVal args As String)

    Public Event secondInstanceLaunched As secondInstanceLaunchedEventHandler

    ''' <summary>
    ''' Declared WithEvents so that CS_received handles its received event; runIPCserver publishes
    ''' this same instance.
    ''' </summary>
    Private WithEvents CS As New CommunicationService



    Sub New()

    End Sub

    ''' <summary>
    ''' Any failure, such as no first instance listening, is caught and ignored, so the caller gets
    ''' no sign that the message was lost.
    ''' </summary>
    Public Sub sendMessage(ByVal args As String)
        ' Register the IPC client channel
        Try
            Dim secondInstanceChannel As New IpcClientChannel()
            Dim uri = String.Format("ipc://{0}/{1}", appID, appFunction)
            ' Registering a second channel under an existing name throws, so the Finally blocks
            ' unregister the channel after each call.
            ChannelServices.RegisterChannel(secondInstanceChannel, False)
            Try
                ' Marshal the remote filename to activate
                Dim remote As CommunicationService = Activator.GetObject(GetType(CommunicationService), uri)

                remote.sendMessage(args)
            Finally
                ' Unregister IPC channel
                ChannelServices.UnregisterChannel(secondInstanceChannel)
            End Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' True when a first instance answers on the channel; False when nothing listens there.
    ''' </summary>
    Public Function isServerRunning() As Boolean
        Try
            Dim secondInstanceChannel As New IpcClientChannel()
            ChannelServices.RegisterChannel(secondInstanceChannel, False)
            Try
                Dim remote As CommunicationService = Activator.GetObject(GetType(CommunicationService), String.Format("ipc://{0}/{1}", appID, appFunction))
                Return remote.isAlive()
            Finally
                ChannelServices.UnregisterChannel(secondInstanceChannel)
            End Try
        Catch ex As Exception
            ' Any exception during registration or the probe call counts as no first instance.
            Return False
        End Try
    End Function

    Public Sub runIPCserver()
        Try
            Dim channelProperties As New System.Collections.Hashtable()
            channelProperties("portName") = appID
            ' Only processes running under the current Windows account may connect to the channel.
            channelProperties("authorizedGroup") = WindowsIdentity.GetCurrent().Name
            ' If another instance already owns this port name, registration throws and
            ' serverRunning stays False.
            channelProperties("exclusiveAddressUse") = True
            Dim formatterProvider As New BinaryServerFormatterSinkProvider()
            ' Low restricts server-side deserialization to basic types, which is enough for the
            ' string arguments passed here.
            formatterProvider.TypeFilterLevel = TypeFilterLevel.Low
            ChannelServices.RegisterChannel(New IpcServerChannel(channelProperties, formatterProvider), False)
            RemotingServices.Marshal(CS, appFunction)
            RemotingServices.GetLifetimeService(CS)
            serverRunning = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CS_received(ByVal text As String) Handles CS.received
        RaiseEvent secondInstanceLaunched(text)
    End Sub

End Class
