''' <summary>
''' Entry point for the operations that need administrator rights. The first use connects to the
''' listener copy of the program (started with /LISTENER if it does not answer) over .NET Remoting.
''' </summary>
Public Class ElevatedOperations

    Private Shared m_Istance As IElevatedOperations

    Private Sub New()

    End Sub

    Public Shared ReadOnly Property Istance() As IElevatedOperations
        Get
            If m_Istance Is Nothing Then
                m_Istance = RemoteConnector.RemoteOperationsFactory()
            End If
            Return m_Istance
        End Get
    End Property

    ''' <summary>
    ''' Ends the listener, if one was reached, and gives back the channel in use before it.
    ''' </summary>
    Public Shared Sub Terminate()
        If m_Istance IsNot Nothing Then
            Try
                m_Istance.Terminate()
            Catch ex As Exception
                ' The listener may close the connection while it exits.
            End Try
            m_Istance = Nothing
            RemoteConnector.RestoreChannel()
        End If
    End Sub

End Class
