' The X display that the stand-ins of user32's WindowFromPoint (stubs/Win32.vb) and
' RegisterHotKey (stubs/HotKeys.vb) work on: one connection of this process to the default
' display, through libX11. Under Mono on Linux a control's Handle is its X window's id.

Namespace Utility
Friend Module XDisplay

    Private m_Display As IntPtr
    Private m_Opened As Boolean

    Private Declare Function XOpenDisplay Lib "libX11" (ByVal name As IntPtr) As IntPtr
    Friend Declare Function XDefaultRootWindow Lib "libX11" (ByVal display As IntPtr) As IntPtr

    ''' <summary>
    ''' The connection, opened on first use; IntPtr.Zero when there is no display.
    ''' </summary>
    Friend ReadOnly Property Display() As IntPtr
        Get
            If Not m_Opened Then
                m_Opened = True
                m_Display = XOpenDisplay(IntPtr.Zero)
            End If
            Return m_Display
        End Get
    End Property

End Module
End Namespace
