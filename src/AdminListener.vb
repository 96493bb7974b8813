Imports System.Collections
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting

Public Class AdminListener

    Public Sub New()

        'Required by the Windows Form Designer
        InitializeComponent()

        ' register the remote operations service
        Dim props As New Hashtable()
        ' The channel listens on port 8085, and the client URL in RemoteConnector uses the same
        ' port; rejectRemoteRequests limits callers to the local machine.
        props("port") = 8085
        props("rejectRemoteRequests") = True
        props("secure") = True
        Dim ch As New TcpChannel(props, Nothing, Nothing)
        ' The secure flag passed here is read from the channel itself, so it is False wherever
        ' TcpChannel has no IsSecured property.
        ChannelServices.RegisterChannel(ch, RemoteConnector.IsSecured(ch))

        ' SingleCall creates a new RemoteOperations for every call.
        RemotingConfiguration.RegisterWellKnownServiceType _
            (GetType(RemoteOperations), "RemoteOperations", _
                WellKnownObjectMode.SingleCall)


    End Sub

    Private Sub AdminListener_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The form is hidden at once, and the process keeps serving remote calls.
        Me.Hide()
    End Sub
End Class
