' Stands in for user32's RegisterHotKey and UnregisterHotKey and kernel32's GlobalAddAtom and
' GlobalDeleteAtom, which GlobalHotKey calls. The registrations and the atom names are kept in
' this process only; no WM_HOTKEY message is ever sent.

Namespace Utility
Friend Module HotKeys

    Private Class HotKeyRegistration
        Public Handle As IntPtr
        Public ID As Integer
        Public Modifiers As Integer
        Public Key As Integer
    End Class

    Private m_Registrations As New List(Of HotKeyRegistration)

    ' Atom N is the entry N - &HC000, the range Windows gives string atoms. A deleted entry is
    ' Nothing and is reused.
    Private m_AtomNames As New List(Of String)
    Private m_AtomCounts As New List(Of Integer)

    ''' <summary>
    ''' Returns 0 when the same modifiers and key are already registered, by any window.
    ''' </summary>
    Public Function RegisterHotKey(ByVal hwnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Integer
        SyncLock m_Registrations
            If m_Registrations.Exists(Function(r) r.Modifiers = fsModifiers AndAlso r.Key = vk) Then
                Return 0
            End If
            m_Registrations.Add(New HotKeyRegistration With {.Handle = hwnd, .ID = id, .Modifiers = fsModifiers, .Key = vk})
            Return 1
        End SyncLock
    End Function

    Public Function UnregisterHotKey(ByVal hwnd As IntPtr, ByVal id As Integer) As Integer
        SyncLock m_Registrations
            Dim nIndex As Integer = m_Registrations.FindIndex(Function(r) r.Handle = hwnd AndAlso r.ID = id)
            If nIndex < 0 Then
                Return 0
            End If
            m_Registrations.RemoveAt(nIndex)
            Return 1
        End SyncLock
    End Function

    ''' <summary>
    ''' The same name, in any letter case, gives the same atom and counts one more reference.
    ''' </summary>
    Public Function GlobalAddAtom(ByVal lpString As String) As Short
        SyncLock m_AtomNames
            Dim nIndex As Integer = m_AtomNames.FindIndex(Function(s) String.Equals(s, lpString, StringComparison.OrdinalIgnoreCase))
            If nIndex < 0 Then
                nIndex = m_AtomNames.IndexOf(Nothing)
                If nIndex < 0 Then
                    m_AtomNames.Add(lpString)
                    m_AtomCounts.Add(0)
                    nIndex = m_AtomNames.Count - 1
                Else
                    m_AtomNames(nIndex) = lpString
                End If
            End If
            m_AtomCounts(nIndex) += 1
            Return CShort(&HC000 + nIndex - &H10000)
        End SyncLock
    End Function

    ''' <summary>
    ''' Returns 0 on success and the atom itself when it does not exist. The name goes when its
    ''' last reference is deleted.
    ''' </summary>
    Public Function GlobalDeleteAtom(ByVal nAtom As Short) As Short
        SyncLock m_AtomNames
            Dim nIndex As Integer = (nAtom And &HFFFF) - &HC000
            If nIndex < 0 OrElse nIndex >= m_AtomNames.Count OrElse m_AtomNames(nIndex) Is Nothing Then
                Return nAtom
            End If
            m_AtomCounts(nIndex) -= 1
            If m_AtomCounts(nIndex) = 0 Then
                m_AtomNames(nIndex) = Nothing
            End If
            Return 0
        End SyncLock
    End Function

End Module
End Namespace
