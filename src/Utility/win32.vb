' Both WindowFromPoint overloads pack the coordinates into a POINTSTRUCT and return the handle
' that _WindowFromPoint gives for it.
Namespace Utility

Public Class Win32
    Public Shared Function [WindowFromPoint](ByVal x As Integer, ByVal y As Integer) As IntPtr
        Dim pt As New POINTSTRUCT(x, y)
        Return _WindowFromPoint(pt)
    End Function

    Public Shared Function [WindowFromPoint](ByVal Location As Point) As IntPtr
        Dim pt As New POINTSTRUCT(Location.X, Location.Y)
        Return _WindowFromPoint(pt)
    End Function

    ''' <summary>
    ''' Two Integer fields in declared order, x then y.
    ''' </summary>
    Private Structure POINTSTRUCT
        Public x As Integer
        Public y As Integer

        Public Sub New(ByVal x As Integer, ByVal y As Integer)
            Me.x = x
            Me.y = y
        End Sub
    End Structure
End Class
End Namespace
