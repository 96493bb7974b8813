Imports peldeVio.Data.Config
Imports peldeVio.Data.Mnu
Imports peldeVio.Utility

Namespace Controller
    Public Class ProcessGlobalHotKey
        Implements IMenuExplorer
        ''' <summary>
        ''' Root of the menu tree. RegisterAll walks it from depth 0 with this object as the
        ''' visitor, so EntryOnLeaf below sees each leaf.
        ''' </summary>
        Private m_MenuTree As MenuComponent

        Private m_GlobalKey As GlobalHotKey
        ''' <summary>
        ''' Maps the ID returned by RegisterGlobalHotKey to the entry it was made from. RetrieveItem
        ''' uses this map to turn a received hot key ID back into its menu item.
        ''' </summary>
        Private m_RegisteredHotKeys As Dictionary(Of Short, HotKeyEntry)

        Sub New(ByVal MenuTree As MenuComponent, ByVal form As Form)
            m_MenuTree = MenuTree
            m_GlobalKey = New GlobalHotKey(form.Handle)
            m_RegisteredHotKeys = New Dictionary(Of Short, HotKeyEntry)
        End Sub

        ''' <summary>
        ''' Holds one menu item together with its hot key, already converted to Windows Forms key
        ''' and modifier values.
        ''' </summary>
        Private Class HotKeyEntry
            Private m_hotKeyID As Short
            Private m_hotkey As System.Windows.Forms.Keys
            Private m_modifiers As GlobalHotKey.KeyModifiers
            Private m_MenuItem As MenuItem

            Public Sub New(ByVal oMenuItem As MenuItem)
                MenuItem = oMenuItem
            End Sub

            Public Property MenuItem() As MenuItem
                Get
                    Return m_MenuItem
                End Get
                Set(ByVal value As MenuItem)
                    ' Setting the item recomputes both converted values at once. A modifier with
                    ' no mapping therefore throws here, while the entry is being built and before
                    ' anything is registered.
                    m_MenuItem = value
                    m_modifiers = CnvHotKeyModifier(value)
                    m_hotkey = CnvHotKeyCode(value)
                End Set
            End Property

            Public ReadOnly Property Modifiers() As GlobalHotKey.KeyModifiers
                Get
                    Return m_modifiers
                End Get
            End Property

            Public ReadOnly Property Hotkey() As System.Windows.Forms.Keys
                Get
                    Return m_hotkey
                End Get
            End Property

            Public Property HotKeyID() As Short
                Get
                    Return m_hotKeyID
                End Get
                Set(ByVal value As Short)
                    m_hotKeyID = value
                End Set
            End Property

            Private Shared Function CnvHotKeyModifier(ByVal item As MenuItem) As GlobalHotKey.KeyModifiers
                Select Case item.HotKeyModifier
                    Case MenuHotKeyModifier.Alt
                        Return GlobalHotKey.KeyModifiers.ALT
                    Case MenuHotKeyModifier.Ctrl
                        Return GlobalHotKey.KeyModifiers.CONTROL
                    Case MenuHotKeyModifier.Shift
                        Return GlobalHotKey.KeyModifiers.SHIFT
                    Case MenuHotKeyModifier.ShiftAlt
                        Return GlobalHotKey.KeyModifiers.SHIFT_ALT
                    Case MenuHotKeyModifier.ShiftCtrl
                        Return GlobalHotKey.KeyModifiers.SHIFT_CONTROL
                    Case MenuHotKeyModifier.ShiftCtrlAlt
                        Return GlobalHotKey.KeyModifiers.SHIFT_CONTROL_ALT
                    Case MenuHotKeyModifier.CtrkAlt
                        Return GlobalHotKey.KeyModifiers.CONTROL_ALT
                    Case Else
                        Throw New ApplicationException("Invalid HotKeyModifier")
                End Select
            End Function

            Private Shared Function CnvHotKeyCode(ByVal item As MenuItem) As System.Windows.Forms.Keys
                Dim value As Integer

                ' A code outside both ranges leaves value at 0, which converts to Keys.None.
                Select Case item.HotKeyCode
                    Case MenuHotKeyCode.KEY_A To MenuHotKeyCode.KEY_Z
                        ' The raw enum value is added to Keys.A, so a code whose value is 2 gives
                        ' Keys.A + 2, which is Keys.C.
                        value = Keys.A + CInt(item.HotKeyCode)
                    Case MenuHotKeyCode.F1 To MenuHotKeyCode.F12
                        ' This uses the distance from F1, so a code two steps past
                        ' MenuHotKeyCode.F1 gives Keys.F1 + 2, which is Keys.F3, since F1 to F12
                        ' are consecutive in Keys.
                        value = Keys.F1 + (CInt(item.HotKeyCode) - CInt(MenuHotKeyCode.F1))
                End Select

                Return CType(value, System.Windows.Forms.Keys)
            End Function
        End Class

#Region "Interface"

        Private Delegate Sub RegisterAll_Callback()
        Private RegisterAllCallBack As New RegisterAll_Callback(AddressOf RegisterAll)

        Public Sub thRegisterAll()
            ' BeginInvoke queues RegisterAll on the thread that owns frmMain and returns at once,
            ' so a caller on another thread never changes the registrations itself.
            frmMain.BeginInvoke(RegisterAllCallBack)
        End Sub

        Public Sub RegisterAll()
            If IsFirstInstance() Then
                ' Clearing first keeps a repeated call from registering the same keys twice. When
                ' ActiveHotKey is off, the method leaves nothing registered.
                UnregisterAll()

                If COptions.ActiveHotKey Then
                    ' Explore calls EntryOnLeaf for each leaf, and EntryOnLeaf calls Register for
                    ' items that have a hot key.
                    m_MenuTree.Explore(0, Me)
                End If
            End If
        End Sub

        Private Sub Register(ByVal item As MenuItem)
            'Falso errore... il codice puo' essere invocato anche in frmProperties

            Try
                ' An unmapped modifier in HotKeyEntry and a duplicate ID in Dictionary.Add both
                ' throw here. Either one ends in the error message below instead of stopping the
                ' tree walk.
                Dim hotKey As New HotKeyEntry(item)

                Dim hotKeyID As Short = m_GlobalKey.RegisterGlobalHotKey(hotKey.Hotkey, hotKey.Modifiers)

                If hotKeyID <> 0 Then
                    'm_globalKey: valid hotkeyID: 1(first code) - 0 error.
                    m_RegisteredHotKeys.Add(hotKeyID, hotKey)
                End If
            Catch ex As Exception
                Message.MsgBoxError(MyResources.MSG_ErrorOnRegisterHotKey, ex)
            End Try
        End Sub

        Public Sub Unregister(ByVal item As MenuItem)
            For Each kvpHotkeyEntry As KeyValuePair(Of Short, HotKeyEntry) In m_RegisteredHotKeys
                ' Items are matched by reference, so only the same MenuItem object is found, and
                ' only the first match is removed.
                If kvpHotkeyEntry.Value.MenuItem Is item Then
                    m_GlobalKey.UnregisterGlobalHotKey(kvpHotkeyEntry.Key)
                    ' Returning right after Remove keeps the loop valid, because a Dictionary
                    ' changed during For Each would fail on the next step.
                    m_RegisteredHotKeys.Remove(kvpHotkeyEntry.Key)

                    Return
                End If
            Next
        End Sub

        Public Sub UnregisterAll()
            For Each kvpHotkeyEntry As KeyValuePair(Of Short, HotKeyEntry) In m_RegisteredHotKeys
                m_GlobalKey.UnregisterGlobalHotKey(kvpHotkeyEntry.Key)
            Next

            ' A new dictionary replaces the old one instead of entries being removed inside the
            ' loop, which the enumerator would not allow.
            m_RegisteredHotKeys = New Dictionary(Of Short, HotKeyEntry)
        End Sub

        Public Function RetrieveItem(ByVal key As Short) As MenuItem
            ' Throws KeyNotFoundException for an ID that is not registered.
            Return m_RegisteredHotKeys(key).MenuItem
        End Function

#End Region

#Region "Implements IMenuExplorer"

        Private Sub EntryOnLeaf(ByVal depth As Integer, ByVal itemLeaf As MenuLeaf) Implements IMenuExplorer.EntryOnLeaf
            If itemLeaf.LeafType = MenuLeafType.Item Then
                Dim item As MenuItem = CType(itemLeaf, MenuItem)

                If item.HotKey Then
                    Register(item)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Only leaves carry hot keys, so entering and leaving a node does nothing.
        ''' </summary>
        Private Sub EntryOnNode(ByVal depth As Integer, ByVal item As MenuNode) Implements IMenuExplorer.EntryOnNode
        End Sub

        Private Sub ExitOnNode(ByVal depth As Integer, ByVal item As MenuNode) Implements IMenuExplorer.ExitOnNode
        End Sub

#End Region

    End Class

End Namespace
