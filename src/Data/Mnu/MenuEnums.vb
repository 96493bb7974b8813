Namespace Data.Mnu
    ''' <summary>
    ''' Separator is 0, so an unset leaf type reads as a separator.
    ''' </summary>
    Public Enum MenuLeafType
        ''' <summary>
        ''' PopupMenu's separatore (a line)
        ''' </summary>     
        Separator
        ''' <summary>
        ''' A simple item
        ''' </summary>
        Item
        ''' <summary>
        ''' The beginning of a GroupBox in the TreeView, no click action is provided
        ''' </summary>
        Group
    End Enum

    ''' <summary>
    ''' None is 0, so an unset link type takes no action.
    ''' </summary>
    Public Enum MenuLinkType
        ''' <summary>
        ''' No action taken
        ''' </summary>
        None
        ''' <summary>
        ''' An executable
        ''' </summary>
        Executable
        ''' <summary>
        ''' A loal folder
        ''' </summary>
        Folder
        ''' <summary>
        ''' An internet address
        ''' </summary>
        Url
        ''' <summary>
        ''' A document
        ''' </summary>
        Document
    End Enum

    ''' <summary>
    ''' Members carry implicit values 0 to 6. Inserting or reordering a member renumbers every later
    ''' one.
    ''' </summary>
    Public Enum MenuHotKeyModifier
        Alt
        Ctrl
        Shift
        CtrkAlt
        ShiftAlt
        ShiftCtrl
        ShiftCtrlAlt
    End Enum

    ''' <summary>
    ''' Implicit values are KEY_A to KEY_Z = 0 to 25 and F1 to F12 = 26 to 37. These differ from
    ''' Windows Forms Keys values, where Keys.A is 65.
    ''' </summary>
    Public Enum MenuHotKeyCode
        KEY_A
        KEY_B
        KEY_C
        KEY_D
        KEY_E
        KEY_F
        KEY_G
        KEY_H
        KEY_I
        KEY_J
        KEY_K
        KEY_L
        KEY_M
        KEY_N
        KEY_O
        KEY_P
        KEY_Q
        KEY_R
        KEY_S
        KEY_T
        KEY_U
        KEY_V
        KEY_W
        KEY_X
        KEY_Y
        KEY_Z
        F1
        F2
        F3
        F4
        F5
        F6
        F7
        F8
        F9
        F10
        F11
        F12
    End Enum

    ''' <summary>
    ''' Never is 0, the value of any unset field of this type.
    ''' </summary>
    Public Enum MenuAutorunMode
        ''' <summary>
        ''' This menu will be never executed (by default)
        ''' </summary>
        Never
        ''' <summary>
        ''' This menu will be execute on program startup
        ''' </summary>
        OnStartupAlways
        ''' <summary>
        ''' This menu will be execute if there are no instances in prisaNia collection
        ''' <remarks>Applications inside prisaNia will always be considered "external instances"</remarks>
        ''' </summary>
        IfNoInstances
        ''' <summary>
        ''' This menu will be execute on program shutdown
        ''' </summary>
        OnShutdown
    End Enum

    ''' <summary>
    ''' Implicit values run from 0 to 3, with PreDefined as the default.
    ''' </summary>
    Public Enum MenuActionOnExe
        ''' <summary>
        ''' A predefined program shoud be browsed in filesystem
        ''' </summary>
        PreDefined
        ''' <summary>
        ''' Another executable should be browsed in filesystem
        ''' </summary>
        ExecuteFile
        ''' <summary>
        ''' Another executable should be browsed in filesystem and prisaNia should be hidden
        ''' </summary>
        ExecuteAndHideWpp
        ''' <summary>
        ''' The another executable, if any, should be browsed n filesystem and prisaNia should be closed
        ''' </summary>
        ExecuteAndCloseWpp
    End Enum
End Namespace
