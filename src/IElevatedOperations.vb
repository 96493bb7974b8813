''' <summary>
''' Operations needing elevated rights: starting a process, changing an extension's user choice,
''' deleting a registry subkey tree, and terminating.
''' </summary>
Public Interface IElevatedOperations
    Function ExecuteProcess(ByVal Exedir As String, ByVal Parameter As String, ByVal WorkDir As String, Optional ByVal WindowState As FormWindowState = FormWindowState.Normal) As Boolean

    Function ChangeUserChoice(ByVal ext As String, ByVal value As String) As Boolean

    Sub SilentDeleteSubKeyTree(ByVal sKeyDestination As String)

    Sub Terminate()

End Interface
