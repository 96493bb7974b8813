Imports System.Runtime.InteropServices
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Lifetime

Public Class RemoteConnector
    ''' <summary>
    ''' This holds the tcp channel removed by the last RegisterChannel, so RestoreChannel can put it
    ''' back; each factory call overwrites it, and it is Nothing when no channel was removed.
    ''' </summary>
    Private Shared oPreviousChannel As TcpChannel = Nothing
    Public Shared Function RemoteOperationsFactory() As RemoteOperations
        oPreviousChannel = RegisterChannel()
        ' Activator.GetObject returns a proxy without contacting the server, so Ping is the first
        ' call that can fail.
        Dim o As RemoteOperations = RemoteFactory()
        Try
            o.Ping()
        Catch ex As Exception
            Controller.NotifyQueuer.Notify(MyResources.MSG_PRIVILEGE_ELEVATION)
            ' When the first ping fails, this executable is started again with /LISTENER to host
            ' the service.
            Utility.Shell.ExecuteProcess(Application.ExecutablePath, "/LISTENER", "", FormWindowState.Normal, True, ProcessWindowStyle.Normal)
            o = RemoteFactory()

            ' Up to five pings are tried one second apart; setting i to 5 ends the loop on the
            ' first success.
            Dim i As Integer = 0
            While i < 5
                Try
                    o.Ping()
                    i = 5
                Catch
                    System.Threading.Thread.Sleep(1000)
                    i += 1
                End Try
            End While

            ' This last ping sits outside any handler, so if the listener never answered, its
            ' exception reaches the caller.
            o.Ping()
        End Try
        Return o
    End Function

    ''' <summary>
    ''' Only the first registered "tcp" channel is swapped for the saved one, and nothing happens
    ''' when none was saved.
    ''' </summary>
    Public Shared Sub RestoreChannel()
        If oPreviousChannel IsNot Nothing Then
            For Each c As IChannel In ChannelServices.RegisteredChannels
                If c.ChannelName = "tcp" Then
                    ChannelServices.UnregisterChannel(c)
                    ChannelServices.RegisterChannel(oPreviousChannel, IsSecured(oPreviousChannel))
                    Exit For
                End If
            Next
        End If
    End Sub

    Public Shared Function IsAsListener() As Boolean
        For Each sArg As String In My.Application.CommandLineArgs
            ' The match ignores case, so "/Listener" also counts.
            Select Case sArg.ToLower
                Case "/listener"
                    Return True
            End Select
        Next
        Return False
    End Function

    Private Shared Function RegisterChannel() As IChannel
        Dim oPrevious As TcpChannel = Nothing
        ' Mono's TcpChannel cannot be secured (it has no IsSecured): there it is registered unsecured.
        Dim bSecure As Boolean = GetType(TcpChannel).GetProperty("IsSecured") IsNot Nothing
        For Each c As IChannel In ChannelServices.RegisteredChannels
            ' Only the first tcp channel whose security differs from the wanted setting is
            ' removed, so this client's channel matches the listener's.
            If c.ChannelName = "tcp" AndAlso IsSecured(c) <> bSecure Then
                oPrevious = CType(c, TcpChannel)
                ChannelServices.UnregisterChannel(c)
                Exit For
            End If
        Next

        ' A remaining tcp channel with matching security is reused; otherwise a default TcpChannel
        ' is registered with bSecure.
        Dim bRegistered As Boolean = False
        For Each c As IChannel In ChannelServices.RegisteredChannels
            If c.ChannelName = "tcp" Then
                bRegistered = True
            End If
        Next
        If Not bRegistered Then
            ChannelServices.RegisterChannel(New TcpChannel(), bSecure)
        End If
        Return oPrevious
    End Function

    ''' <summary>
    ''' The channel's IsSecured, read by name because Mono's TcpChannel lacks it (False there).
    ''' </summary>
    Friend Shared Function IsSecured(ByVal c As IChannel) As Boolean
        Dim pi As Reflection.PropertyInfo = c.GetType().GetProperty("IsSecured")
        Return pi IsNot Nothing AndAlso CBool(pi.GetValue(c, Nothing))
    End Function

    Private Shared Function RemoteFactory() As RemoteOperations
        ' The port and the URI match what AdminListener registers, and the type is looked up by
        ' its full name.
        Return CType(Activator.GetObject(Type.GetType("peldeVio.RemoteOperations"), "tcp://localhost:8085/RemoteOperations"), RemoteOperations)
    End Function

End Class
