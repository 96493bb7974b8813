' Registers system-wide hotkeys for the window handle passed to the constructor, using a newly
' added global atom as each hotkey's ID. RegisterGlobalHotKey returns that atom, and passing it to
' UnregisterGlobalHotKey releases both the hotkey and the atom.
Imports System.Runtime.InteropServices

Namespace Utility
Public Class GlobalHotKey

    ''' <summary>
    ''' Flags combine by addition: SHIFT_CONTROL is SHIFT 4 plus CONTROL 2.
    ''' </summary>
    Public Enum KeyModifiers
        ALT = 1
        CONTROL = 2
        CONTROL_ALT = 3
        SHIFT = 4
        SHIFT_ALT = 5
        SHIFT_CONTROL = 6
        SHIFT_CONTROL_ALT = 7
        WIN = 8
    End Enum

    Private m_Handle As IntPtr

    Public Sub New(ByVal Handle As IntPtr)
        m_Handle = Handle
    End Sub

    Public Function RegisterGlobalHotKey(ByVal hotkey As Keys, ByVal modifiers As KeyModifiers) As Short
        Dim atom As Short = 0
        Try
            ' A fresh GUID name gives each call its own atom.
            Dim atomGuid As Guid = Guid.NewGuid()
            atom = GlobalAddAtom(atomGuid.ToString())
            If atom = 0 Then
                Throw New Exception("Unable to generate unique hotkey ID. Error code: " & Marshal.GetLastWin32Error().ToString())
            End If
            UnregisterHotKey(m_Handle, atom)
            If RegisterHotKey(m_Handle, atom, modifiers, hotkey) = 0 Then
                Throw New Exception("Unable to register hotkey. Error code: " & Marshal.GetLastWin32Error().ToString())
            End If
        Catch e As Exception
            Message.WriteError(e)
            ' Undoes any partial work; an atom of 0 makes this a no-op.
            Call UnregisterGlobalHotKey(atom)
            Throw e
        End Try

        Return atom
    End Function

    Public Sub UnregisterGlobalHotKey(ByVal hotKeyID As Short)
        If hotKeyID = 0 Then
            Return
        End If
        UnregisterHotKey(m_Handle, hotKeyID)
        GlobalDeleteAtom(hotKeyID)
    End Sub

    Private Declare Function LoadLibrary Lib "kernel32" (ByVal lpFileName As String) As IntPtr
End Class
End Namespace
