' Stands in for kernel32's QueryDosDevice, which SubstController calls to find the folder
' behind a substituted drive. No DOS device is mapped here, so every query fails.

Namespace Controller
Friend Module DosDevices

    ''' <summary>
    ''' Returns 0, the failure result, and leaves lpTargetPath empty.
    ''' </summary>
    Public Function QueryDosDevice(ByVal lpDeviceName As String, ByVal lpTargetPath As System.Text.StringBuilder, ByVal ucchMax As Integer) As Integer
        Return 0
    End Function

End Module
End Namespace
