' Stands in for user32's WindowFromPoint, which Win32.WindowFromPoint called. It answers the
' deepest X window that holds the point, going down from the root window (stubs/XDisplay.vb);
' without a display no window is found.

Namespace Utility

Partial Public Class Win32
    Private Declare Function XTranslateCoordinates Lib "libX11" (ByVal display As IntPtr, ByVal src As IntPtr, ByVal dest As IntPtr, ByVal x As Integer, ByVal y As Integer, ByRef destX As Integer, ByRef destY As Integer, ByRef child As IntPtr) As Integer

    Private Shared Function _WindowFromPoint(ByVal pt As POINTSTRUCT) As System.IntPtr
        Dim pDisplay As IntPtr = XDisplay.Display
        If pDisplay = IntPtr.Zero Then
            Return IntPtr.Zero
        End If
        Dim hRoot As IntPtr = XDefaultRootWindow(pDisplay)
        Dim hWindow As IntPtr = hRoot
        Dim hChild As IntPtr = hRoot
        Dim x, y As Integer
        ' Each call gives the child of hWindow that holds the point, until there is none.
        Do
            hWindow = hChild
            hChild = IntPtr.Zero
            XTranslateCoordinates(pDisplay, hRoot, hWindow, pt.x, pt.y, x, y, hChild)
        Loop While hChild <> IntPtr.Zero
        Return hWindow
    End Function
End Class
End Namespace
