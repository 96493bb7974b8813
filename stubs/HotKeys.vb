' Stands in for user32's RegisterHotKey and UnregisterHotKey and kernel32's GlobalAddAtom and
' GlobalDeleteAtom, which GlobalHotKey calls. The registrations and the atom names are kept in
' this process. A registered key is also grabbed on the X display's root window
' (stubs/XDisplay.vb), and a press of it reaches the registered window's WndProc as WM_HOTKEY
' with WParam = the id, as Windows sends it. Without a display no key is grabbed.

Namespace Utility
Friend Module HotKeys

    Private Class HotKeyRegistration
        Public Handle As IntPtr
        Public ID As Integer
        Public Modifiers As Integer
        Public Key As Integer
        Public KeyCode As Integer
        Public Mask As Integer
    End Class

    ' The X modifier masks. A key is grabbed also with Caps Lock (Lock) and Num Lock (Mod2) on.
    Private Const ShiftMask As Integer = 1, LockMask As Integer = 2, ControlMask As Integer = 4
    Private Const Mod1Mask As Integer = 8, Mod2Mask As Integer = 16, Mod4Mask As Integer = 64
    Private ReadOnly m_LockMasks() As Integer = {0, LockMask, Mod2Mask, LockMask Or Mod2Mask}
    Private Const GrabModeAsync As Integer = 1
    Private Const KeyPress As Integer = 2
    Private Const WM_HOTKEY As Integer = &H312

    Private Declare Function XKeysymToKeycode Lib "libX11" (ByVal display As IntPtr, ByVal keysym As IntPtr) As Byte
    Private Declare Function XGrabKey Lib "libX11" (ByVal display As IntPtr, ByVal keycode As Integer, ByVal modifiers As Integer, ByVal window As IntPtr, ByVal ownerEvents As Integer, ByVal pointerMode As Integer, ByVal keyboardMode As Integer) As Integer
    Private Declare Function XUngrabKey Lib "libX11" (ByVal display As IntPtr, ByVal keycode As Integer, ByVal modifiers As Integer, ByVal window As IntPtr) As Integer
    Private Declare Function XFlush Lib "libX11" (ByVal display As IntPtr) As Integer
    Private Declare Function XPending Lib "libX11" (ByVal display As IntPtr) As Integer
    Private Declare Function XNextEvent Lib "libX11" (ByVal display As IntPtr, ByVal xevent As IntPtr) As Integer

    ' Reads the display's events on the thread that registered the first key.
    Private WithEvents m_Timer As Timer
    Private ReadOnly m_Event As IntPtr = Runtime.InteropServices.Marshal.AllocHGlobal(192)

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
            Dim oRegistration As New HotKeyRegistration With {.Handle = hwnd, .ID = id, .Modifiers = fsModifiers, .Key = vk}
            If XDisplay.Display <> IntPtr.Zero Then
                ' The keysyms of A-Z are the lower-case letters; those of F1-F12 start at &HFFBE.
                oRegistration.KeyCode = XKeysymToKeycode(XDisplay.Display, New IntPtr(If(vk >= Keys.F1, &HFFBE + vk - Keys.F1, vk + &H20)))
                oRegistration.Mask = If((fsModifiers And 1) <> 0, Mod1Mask, 0) Or If((fsModifiers And 2) <> 0, ControlMask, 0) Or
                    If((fsModifiers And 4) <> 0, ShiftMask, 0) Or If((fsModifiers And 8) <> 0, Mod4Mask, 0)
                For Each nLock As Integer In m_LockMasks
                    XGrabKey(XDisplay.Display, oRegistration.KeyCode, oRegistration.Mask Or nLock, XDefaultRootWindow(XDisplay.Display), 0, GrabModeAsync, GrabModeAsync)
                Next
                XFlush(XDisplay.Display)
                If m_Timer Is Nothing Then
                    m_Timer = New Timer With {.Interval = 50}
                    m_Timer.Start()
                End If
            End If
            m_Registrations.Add(oRegistration)
            Return 1
        End SyncLock
    End Function

    Public Function UnregisterHotKey(ByVal hwnd As IntPtr, ByVal id As Integer) As Integer
        SyncLock m_Registrations
            Dim nIndex As Integer = m_Registrations.FindIndex(Function(r) r.Handle = hwnd AndAlso r.ID = id)
            If nIndex < 0 Then
                Return 0
            End If
            Dim oRegistration As HotKeyRegistration = m_Registrations(nIndex)
            m_Registrations.RemoveAt(nIndex)
            If oRegistration.KeyCode <> 0 Then
                For Each nLock As Integer In m_LockMasks
                    XUngrabKey(XDisplay.Display, oRegistration.KeyCode, oRegistration.Mask Or nLock, XDefaultRootWindow(XDisplay.Display))
                Next
                XFlush(XDisplay.Display)
            End If
            Return 1
        End SyncLock
    End Function

    ''' <summary>
    ''' Hands each press of a grabbed key to its window's WndProc, as Windows posts WM_HOTKEY.
    ''' </summary>
    Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        Do While XPending(XDisplay.Display) > 0
            XNextEvent(XDisplay.Display, m_Event)
            ' On 64-bit, the XKeyEvent's state is at byte 80 and its keycode at byte 84.
            If Runtime.InteropServices.Marshal.ReadInt32(m_Event, 0) <> KeyPress Then
                Continue Do
            End If
            Dim nMask As Integer = Runtime.InteropServices.Marshal.ReadInt32(m_Event, 80) And Not (LockMask Or Mod2Mask)
            Dim nKeyCode As Integer = Runtime.InteropServices.Marshal.ReadInt32(m_Event, 84)
            Dim oRegistration As HotKeyRegistration
            SyncLock m_Registrations
                oRegistration = m_Registrations.Find(Function(r) r.KeyCode = nKeyCode AndAlso r.Mask = nMask)
            End SyncLock
            Dim oWindow As Control = If(oRegistration Is Nothing, Nothing, Control.FromHandle(oRegistration.Handle))
            If oWindow IsNot Nothing Then
                Dim oMessage As System.Windows.Forms.Message = System.Windows.Forms.Message.Create(oRegistration.Handle, WM_HOTKEY, New IntPtr(oRegistration.ID), IntPtr.Zero)
                GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oWindow, New Object() {oMessage})
            End If
        Loop
    End Sub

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
