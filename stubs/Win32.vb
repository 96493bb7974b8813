' Stands in for user32's WindowFromPoint, which Win32.WindowFromPoint called. There are no
' native windows to look up here, so no window is ever found at a point.

Namespace Utility

Partial Public Class Win32
    Private Shared Function _WindowFromPoint(ByVal pt As POINTSTRUCT) As System.IntPtr
        Return IntPtr.Zero
    End Function
End Class
End Namespace
