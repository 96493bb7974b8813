Namespace Global.IWshRuntimeLibrary

#Region "interfaces"
    ''' <summary>
    ''' The members of a shell link (.lnk) that WshShortcutClass implements. There is no COM
    ''' here, so these are plain interfaces; WshShellClass.CreateShortcut returns an object that
    ''' implements them.
    ''' </summary>
    Public Interface IWshShortcut
        ReadOnly Property FullName() As String
        Property Arguments() As String
        Property Description() As String
        Property Hotkey() As String
        Property IconLocation() As String
        WriteOnly Property RelativePath() As String
        Property TargetPath() As String
        Property WindowStyle() As Integer
        Property WorkingDirectory() As String
        Sub Load(ByVal PathLink As String)
        Sub Save()
    End Interface

    Public Interface WshShortcut
        Inherits IWshShortcut
    End Interface

    Public Interface IWshURLShortcut
        ReadOnly Property FullName() As String
        Property TargetPath() As String
        Sub Load(ByVal PathLink As String)
        Sub Save()
    End Interface

    Public Interface WshURLShortcut
        Inherits IWshURLShortcut
    End Interface

    ''' <summary>
    ''' Only the member ShortCuts calls. CreateShortcut returns a shortcut object for the file
    ''' named PathLink, which is written when its Save is called.
    ''' </summary>
    Public Interface WshShell
        Function CreateShortcut(ByVal PathLink As String) As Object
    End Interface
#End Region

End Namespace
