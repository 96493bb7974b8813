' Models launcher menu entries. An abstract base holds the shared key, text, description and icon
' data and raises change notifications. A group leaf keeps a list of link strings, and an item
' leaf describes one launchable link and its options. MenuItem also keeps values derived from its
' link (absolute path, link type, resolved executable path) that only the Link setter refreshes,
' so Link must be set before any setter that tests LinkType. Several MenuItem properties are not
' stored on the object but read from and written to ini files beside the linked executable,
' through one IniFile instance shared by all items.
Imports peldeVio.Utility

Namespace Data.Mnu
    ''' <summary>
    ''' Abstract node of the menu tree: subclasses supply Clone, Copy, Display and Explore, while
    ''' the base keeps the common text and icon data and routes each setter through
    ''' CheckPropertyChanged with the property's own name.
    ''' </summary>
    Public MustInherit Class MenuComponent : Inherits NotifyPropertyChangedBase

        ''' <summary>
        ''' The backing fields are Protected so a subclass's Clone can assign them directly,
        ''' skipping setters and their change notifications.
        ''' </summary>
        Protected m_Description As String = ""
        Private m_hIcon As System.Drawing.Icon
        Protected m_IconCachePath As String = ""
        Protected m_IconSourcePath As String = ""
        Protected m_Text As String = ""
        ''' <summary>
        ''' Each instance draws a fresh key from the shared counter when it is constructed; Clone
        ''' and Copy then overwrite it with the source's key, so duplicates share a key. It is
        ''' Friend so sibling classes' Clone and Copy can set it.
        ''' </summary>
        Friend m_Key As String = Keys.NewKey

        Public ReadOnly Property Key As String
            Get
                Return m_Key
            End Get
        End Property

        ''' <summary>
        ''' A cached icon path wins over the source path, and the source path is returned made
        ''' absolute; with both empty the result is "". For example, with cache "" and source
        ''' "icons\a.ico", the result is RelativeToAbsolute("icons\a.ico").
        ''' </summary>
        Public ReadOnly Property IconPath As String
            Get
                If Not String.IsNullOrEmpty(m_IconCachePath) Then
                    Return m_IconCachePath
                ElseIf Not String.IsNullOrEmpty(m_IconSourcePath) Then
                    Return IconSourcePathAbsolute
                End If
                Return ""
            End Get
        End Property

        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(ByVal Value As String)
                CheckPropertyChanged("Text", m_Text, Value)
            End Set
        End Property

        Public Property Description As String
            Get
                Return m_Description
            End Get
            Set(ByVal Value As String)
                CheckPropertyChanged("Description", m_Description, Value)
            End Set
        End Property

        Public Property Icon As System.Drawing.Icon
            Get
                Return m_hIcon
            End Get
            Set(ByVal Value As System.Drawing.Icon)
                CheckPropertyChanged("Icon", m_hIcon, Value)
            End Set
        End Property

        Public Property IconCachePath As String
            Get
                Return m_IconCachePath
            End Get
            Set(ByVal Value As String)
                CheckPropertyChanged("IconCachePath", m_IconCachePath, Value)
            End Set
        End Property

        Public Property IconSourcePath As String
            Get
                Return m_IconSourcePath
            End Get
            Set(ByVal Value As String)
                CheckPropertyChanged("IconSourcePath", m_IconSourcePath, Value)
            End Set
        End Property

        ''' <summary>
        ''' Computed on every read from the stored relative path; nothing is cached.
        ''' </summary>
        Public ReadOnly Property IconSourcePathAbsolute As String
            Get
                Return Globals.RelativeToAbsolute(m_IconSourcePath)
            End Get
        End Property

        ''' <summary>
        ''' The counter is Shared, so keys are unique across all instances in the process: the first
        ''' read gives "K_1" and the next "K_2". Reading NewKey advances the counter as a side
        ''' effect.
        ''' </summary>
        Private Class Keys
            Private Shared nLastId As Long = 0

            Public Shared ReadOnly Property NewKey As String
                Get
                    nLastId += 1
                    Return "K_" & nLastId
                End Get
            End Property

        End Class

        Public MustOverride Function Clone() As MenuComponent

        ''' <summary>
        ''' In the shown overrides, a source of any other concrete type throws ArgumentException.
        ''' </summary>
        Public MustOverride Sub Copy(ByVal oOther As MenuComponent)

        Public MustOverride Sub Display(ByVal depth As Integer)

        Public MustOverride Sub Explore(ByVal depth As Integer, ByVal explorer As IMenuExplorer)

    End Class

    ''' <summary>
    ''' Group leaf that carries an ordered list of link strings plus the launch options inherited
    ''' from MenuLeaf; LeafType reports Group.
    ''' </summary>
    Public Class MenuGroupSoftware : Inherits MenuLeaf
        ''' <summary>
        ''' Owned privately: outside code sees it only through the read-only Links view and changes
        ''' it only through LinksAdd and LinksClear, which mark the item changed and notify.
        ''' </summary>
        Private m_LinkList As List(Of String) = New List(Of String)

        ''' <summary>
        ''' Text, Description and the icon paths go through the new object's setters, while leaf
        ''' options are assigned to fields directly. The icon is cloned so the two objects do not
        ''' share one Icon, and links are copied item by item into the clone's own list.
        ''' </summary>
        Public Overrides Function Clone() As MenuComponent
            Dim oMenuGroupSoftware As MenuGroupSoftware = New MenuGroupSoftware(Text)
            With oMenuGroupSoftware
                .Description = Description
                If Not Icon Is Nothing Then
                    .Icon = Icon.Clone
                End If
                .IconCachePath = IconCachePath
                .IconSourcePath = IconSourcePath
                ' The key is carried over so the clone identifies the same menu entry as the
                ' original.
                .m_Key = m_Key

                .m_AutorunMode = m_AutorunMode
                .m_ActionOnExe = m_ActionOnExe
                ' Copied so the clone reports the same unsaved state as its source.
                .IsChanged = IsChanged
                .m_WindowState = m_WindowState
                .m_AsAdmin = AsAdmin
                .m_IsNotOnMRU = IsNotOnMRU
                .m_HideSoftwareMenu = HideSoftwareMenu

                For Each oLink As String In Links
                    .m_LinkList.Add(oLink)
                Next
            End With
            Return oMenuGroupSoftware
        End Function

        ''' <summary>
        ''' Overwrites every value from another MenuGroupSoftware through the setters, so each
        ''' assignment can raise a notification.
        ''' </summary>
        Public Overrides Sub Copy(ByVal oOther As MenuComponent)
            Dim oBase As MenuGroupSoftware = TryCast(oOther, MenuGroupSoftware)
            If oBase IsNot Nothing Then
                With oBase
                    Me.Text = .Text
                    Me.Description = .Description
                    If Not .Icon Is Nothing Then
                        Me.Icon = .Icon.Clone
                    End If
                    Me.IconCachePath = .IconCachePath
                    Me.IconSourcePath = .IconSourcePath
                    Me.m_Key = .m_Key

                    Me.AutorunMode = .m_AutorunMode
                    Me.ActionOnExe = .m_ActionOnExe
                    Me.IsChanged = .IsChanged
                    Me.WindowState = .m_WindowState
                    Me.AsAdmin = .m_AsAdmin
                    Me.IsNotOnMRU = .m_IsNotOnMRU
                    Me.HideSoftwareMenu = .m_HideSoftwareMenu
                    ' Cleared before refilling, so the result equals the source list rather than a
                    ' union of both.
                    Me.m_LinkList.Clear()
                    For Each v As String In .m_LinkList
                        Me.m_LinkList.Add(v)
                    Next
                End With
            Else
                Throw New ArgumentException("Invalid Type... MenuGroupSoftware is required")
            End If
        End Sub

        Public Overrides Sub Display(ByVal depth As Integer)
        End Sub

        Public Overrides ReadOnly Property LeafType As MenuLeafType
            Get
                Return MenuLeafType.Group
            End Get
        End Property

        ''' <summary>
        ''' Wraps the live list, so the view reflects later LinksAdd and LinksClear calls.
        ''' </summary>
        Public ReadOnly Property Links As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
            Get
                Return m_LinkList.AsReadOnly()
            End Get
        End Property

        ''' <summary>
        ''' List edits bypass CheckPropertyChanged, so IsChanged and the "Links" notification are
        ''' raised here by hand.
        ''' </summary>
        Public Sub LinksAdd(ByVal oItem As String)
            m_LinkList.Add(oItem)
            IsChanged = True
            FirePropertyChanged("Links")
        End Sub

        ''' <summary>
        ''' Raises the change even when the list was already empty.
        ''' </summary>
        Public Sub LinksClear()
            m_LinkList.Clear()
            IsChanged = True
            FirePropertyChanged("Links")
        End Sub

        Public Sub New(ByVal Text As String)
            Me.Text = Text
            AutorunMode = MenuAutorunMode.Never
        End Sub

        ''' <summary>
        ''' One "Name: value" line per option, with one "Link" line per entry in list order.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As New System.Text.StringBuilder()
            With sb
                .AppendFormat("{0}: {1}{2}", "Text", Text, vbCrLf)
                For Each v As String In Links
                    .AppendFormat("{0}: {1}{2}", "Link", v, vbCrLf)
                Next
                .AppendFormat("{0}: {1}{2}", "ActionOnExe", ActionOnExe, vbCrLf)
                .AppendFormat("{0}: {1}{2}", "AsAdmin", AsAdmin, vbCrLf)
                .AppendFormat("{0}: {1}{2}", "AutorunMode", AutorunMode, vbCrLf)
                .AppendFormat("{0}: {1}{2}", "HideSoftwareMenu", HideSoftwareMenu, vbCrLf)
                .AppendFormat("{0}: {1}{2}", "IsNotOnMRU", IsNotOnMRU, vbCrLf)
                .AppendFormat("{0}: {1}{2}", "WindowState", WindowState, vbCrLf)
            End With
            Return sb.ToString()
        End Function

    End Class

    ''' <summary>
    ''' Leaf for one launchable link. The link is made absolute and classified once when assigned,
    ''' and version, web site and URL data are kept in ini files next to the linked executable.
    ''' </summary>
    Public Class MenuItem : Inherits MenuLeaf
        Protected m_Link As String = ""
        ''' <summary>
        ''' m_LinkAbsoluteCached, m_LinkTypeCached and m_XRealExePathCached are derived from m_Link
        ''' and recomputed only in the Link setter; writing m_Link directly would leave them stale.
        ''' </summary>
        Private m_LinkAbsoluteCached As String = ""
        Private m_LinkTypeCached As MenuLinkType
        Private m_Parameters As String = ""
        Private m_WorkingDir As String = ""
        Private m_ShortcutDesktop As Boolean
        Private m_HotKey As Boolean
        Private m_HotKeyModifier As MenuHotKeyModifier
        Private m_HotKeyCode As MenuHotKeyCode
        Private m_SendTo As Boolean
        Private m_bIgnoreUpgradesAlert As Boolean
        Private m_bAssociationsPriority As Boolean

        Private m_XRealExePathCached As String = ""
        ''' <summary>
        ''' One IniFile shared by all MenuItem instances: every access first points FileName at the
        ''' wanted file, so that assignment and the following read or write must stay together.
        ''' </summary>
        Private Shared oIniFile As IniFile = New IniFile("")
        Private Const INI_SECTION As String = "MenuData"

        Public Sub New(ByVal Text As String)
            Me.Text = Text
            IsNotOnMRU = False
            AutorunMode = MenuAutorunMode.Never
        End Sub

        ''' <summary>
        ''' Assigns backing fields directly, including the derived link values, so the clone does
        ''' not re-resolve the link and raises no notifications or external ini writes. Values held
        ''' only in external ini files are not copied, but the clone's identical link leads to the
        ''' same files.
        ''' </summary>
        Public Overrides Function Clone() As MenuComponent
            Dim oMenuItem As MenuItem = New MenuItem(Text)
            With oMenuItem
                .m_Description = Me.m_Description
                If Not Me.Icon Is Nothing Then
                    .Icon = Me.Icon.Clone
                End If
                .m_IconCachePath = Me.m_IconCachePath
                .m_IconSourcePath = Me.m_IconSourcePath
                .m_Key = Me.m_Key

                .m_AutorunMode = Me.m_AutorunMode
                .m_IsNotOnMRU = Me.m_IsNotOnMRU
                .m_Link = Me.m_Link
                .m_LinkAbsoluteCached = Me.m_LinkAbsoluteCached
                .m_LinkTypeCached = Me.m_LinkTypeCached
                .m_Parameters = Me.m_Parameters
                .m_WorkingDir = Me.m_WorkingDir

                .m_HotKey = Me.m_HotKey
                .m_HotKeyCode = Me.m_HotKeyCode
                .m_HotKeyModifier = Me.m_HotKeyModifier
                .m_ActionOnExe = Me.m_ActionOnExe
                .m_HideSoftwareMenu = Me.m_HideSoftwareMenu
                .IsChanged = Me.IsChanged
                .m_WindowState = Me.m_WindowState
                .m_ShortcutDesktop = Me.m_ShortcutDesktop
                .m_AsAdmin = Me.m_AsAdmin
                .m_SendTo = Me.m_SendTo
                .m_bIgnoreUpgradesAlert = Me.m_bIgnoreUpgradesAlert
                .m_bAssociationsPriority = Me.m_bAssociationsPriority

                .m_XRealExePathCached = Me.m_XRealExePathCached
            End With
            Return oMenuItem
        End Function

        ''' <summary>
        ''' Replays the source through the public setters. Link is assigned before SoftwareVersion,
        ''' OfficialWebSite and AssociationsPriority because those setters test LinkType, which only
        ''' the Link setter refreshes. IsChanged comes last because the SoftwareVersion and
        ''' OfficialWebSite setters force it to True.
        ''' </summary>
        Public Overrides Sub Copy(ByVal oOther As MenuComponent)
            Dim oBase As MenuItem = TryCast(oOther, MenuItem)
            If oBase IsNot Nothing Then
                With oBase
                    Me.Text = .Text
                    Me.Description = .Description
                    ' A source without an icon clears this one; otherwise a clone is stored so the
                    ' items do not share one Icon object.
                    If .Icon IsNot Nothing Then
                        Me.Icon = .Icon.Clone
                    Else
                        Me.Icon = Nothing
                    End If
                    Me.IconCachePath = .IconCachePath
                    Me.IconSourcePath = .IconSourcePath
                    Me.m_Key = .m_Key

                    Me.AutorunMode = .m_AutorunMode
                    Me.IsNotOnMRU = .m_IsNotOnMRU
                    Me.Link = .m_Link
                    Me.Parameters = .m_Parameters
                    Me.WorkingDir = .m_WorkingDir

                    Me.HotKey = .m_HotKey
                    Me.HotKeyCode = .m_HotKeyCode
                    Me.HotKeyModifier = .m_HotKeyModifier
                    Me.ActionOnExe = .m_ActionOnExe
                    Me.HideSoftwareMenu = .m_HideSoftwareMenu
                    Me.WindowState = .m_WindowState
                    Me.ShortcutDesktop = .m_ShortcutDesktop
                    ' These setters write to this item's own config file, derived from the link
                    ' just assigned, not to the source's file.
                    Me.SoftwareVersion = .SoftwareVersion
                    Me.OfficialWebSite = .OfficialWebSite
                    Me.AsAdmin = .m_AsAdmin
                    Me.SendTo = .SendTo
                    Me.IgnoreUpgradesAlert = .IgnoreUpgradesAlert
                    Me.AssociationsPriority = .AssociationsPriority
                    Me.IsChanged = .IsChanged
                End With
            Else
                Throw New ArgumentException("Invalid Type... MenuItem is required")
            End If
        End Sub

        Public Overrides Sub Display(ByVal depth As Integer)
        End Sub

        Public Property Link As String
            Get
                Return m_Link
            End Get
            Set(ByVal Value As String)
                ' The derived values are rebuilt before CheckPropertyChanged, so listeners
                ' notified of Link already see the new LinkAbsolute and LinkType. Clearing the
                ' resolved executable path makes the next XRealExePath read resolve it again.
                m_LinkAbsoluteCached = Globals.RelativeToAbsolute(Value)
                m_XRealExePathCached = ""
                ' A separator leaf or an empty absolute path is typed None; otherwise GetLinkType
                ' classifies the raw value.
                If LeafType = MenuLeafType.Separator OrElse String.IsNullOrEmpty(m_LinkAbsoluteCached) Then
                    m_LinkTypeCached = MenuLinkType.None
                Else
                    m_LinkTypeCached = GetLinkType(Value)
                End If
                CheckPropertyChanged("Link", m_Link, Value)
            End Set
        End Property

        Public ReadOnly Property LinkAbsolute As String
            Get
                Return m_LinkAbsoluteCached
            End Get
        End Property

        Public Property Parameters As String
            Get
                Return m_Parameters
            End Get
            Set(ByVal Value As String)
                CheckPropertyChanged("Parameters", m_Parameters, Value)
            End Set
        End Property

        Public Property WorkingDir As String
            Get
                Return m_WorkingDir
            End Get
            Set(ByVal Value As String)
                CheckPropertyChanged("WorkingDir", m_WorkingDir, Value)
            End Set
        End Property

        Public ReadOnly Property WorkingDirAbsolute As String
            Get
                Return Globals.RelativeToAbsolute(m_WorkingDir)
            End Get
        End Property

        Public Property ShortcutDesktop As Boolean
            Get
                Return m_ShortcutDesktop
            End Get
            Set(ByVal Value As Boolean)
                CheckPropertyChanged("ShortcutDesktop", m_ShortcutDesktop, Value)
            End Set
        End Property

        Public Property AssociationsPriority As Boolean
            Get
                Return m_bAssociationsPriority
            End Get
            Set(ByVal Value As Boolean)
                ' Accepted only for Document links and silently ignored otherwise, so Link must
                ' already be set.
                If LinkType = MenuLinkType.Document Then
                    CheckPropertyChanged("AssociationsPriority", m_bAssociationsPriority, Value)
                End If
            End Set
        End Property

        Public Property HotKey As Boolean
            Get
                Return m_HotKey
            End Get
            Set(ByVal Value As Boolean)
                CheckPropertyChanged("HotKey", m_HotKey, Value)
            End Set
        End Property

        Public Property HotKeyModifier As MenuHotKeyModifier
            Get
                Return m_HotKeyModifier
            End Get
            Set(ByVal Value As MenuHotKeyModifier)
                CheckPropertyChanged("HotKeyModifier", m_HotKeyModifier, Value)
            End Set
        End Property

        Public Property HotKeyCode As MenuHotKeyCode
            Get
                Return m_HotKeyCode
            End Get
            Set(ByVal Value As MenuHotKeyCode)
                CheckPropertyChanged("HotKeyCode", m_HotKeyCode, Value)
            End Set
        End Property

        Public ReadOnly Property LinkType() As MenuLinkType
            Get
                Return m_LinkTypeCached
            End Get
        End Property

        ''' <summary>
        ''' True for an Executable link whose lower-cased absolute path contains "\xdrive\x-":
        ''' "D:\XDrive\X-Foo\X-Foo.exe" qualifies, "D:\Apps\Foo.exe" does not.
        ''' </summary>
        Public ReadOnly Property IsXSoftware() As Boolean
            Get
                Return (LinkType = MenuLinkType.Executable AndAlso
                            LinkAbsolute.ToLower.Contains("\xdrive\x-"))
            End Get
        End Property

        ''' <summary>
        ''' Resolves once from the item's ini file and caches the result until Link is assigned
        ''' again. Throws ApplicationException when the item is not X software or its ini file is
        ''' missing, so callers should test IsXSoftware first.
        ''' </summary>
        Public ReadOnly Property XRealExePath As String
            Get
                If String.IsNullOrEmpty(m_XRealExePathCached) Then
                    If IsXSoftware Then
                        oIniFile.FileName = ConfigFileName
                        If IO.File.Exists(oIniFile.FileName) Then
                            ' The whole value is lower-cased before substitution, so tags match in
                            ' any case and Setup keys are compared in lower case, while the
                            ' inserted Setup values keep their own case.
                            m_XRealExePathCached = oIniFile("FileToRun", "PathToExe").ToLower()

                            ' The fixed Bin and Lib tags expand to relative folders ending in "\".
                            ' They are replaced before the Setup loop, so a Setup key named bin or
                            ' lib cannot override them.
                            m_XRealExePathCached = m_XRealExePathCached.Replace("$bin$", "prisania\Bin\")
                            m_XRealExePathCached = m_XRealExePathCached.Replace("$lib$", "prisania\Lib\")

                            ' Replace Variable tags with Setup param
                            For Each sParamKey In oIniFile.GetKeys("Setup")
                                Dim sParamValue = oIniFile("Setup", sParamKey)
                                ' Each Setup key k replaces "$k$" with its value: key Dir with
                                ' value "Tools" turns "$dir$\x.exe" into "Tools\x.exe".
                                m_XRealExePathCached = m_XRealExePathCached.Replace($"${sParamKey.ToLower()}$", sParamValue)
                            Next
                            ' A tag followed by "\" ("$bin$\app\app.exe") leaves a doubled separator, which
                            ' Windows reads as one; under Mono "\" is part of the file's name.
                            m_XRealExePathCached = m_XRealExePathCached.Replace("\\", "\")

                            ' Made absolute only after every tag is expanded, so tags that yield
                            ' relative folders resolve too.
                            m_XRealExePathCached = Globals.RelativeToAbsolute(m_XRealExePathCached)

                            Return m_XRealExePathCached
                        Else
                            Throw New ApplicationException(My.Resources.MSG_XFILE_INI_NOT_FOUND)
                        End If
                    Else
                        Throw New ApplicationException("MenuItem:XRealExePath() Invalid Context... this item is not a X-Software!")
                    End If
                Else
                    Return m_XRealExePathCached
                End If
            End Get
        End Property

        Public Property SendTo As Boolean
            Get
                Return m_SendTo
            End Get
            Set(ByVal Value As Boolean)
                CheckPropertyChanged("SendTo", m_SendTo, Value)
            End Set
        End Property

        ''' <summary>
        ''' Not stored on the item: each read looks up Soft.Version in the Version section of
        ''' ConfigFileName, giving "" when there is no link or the read fails. The setter writes
        ''' only for Executable links, then notifies and marks the item changed.
        ''' </summary>
        Public Property SoftwareVersion As String
            Get
                Return GetExternalParameter("Version", "Soft.Version")
            End Get
            Set(ByVal Value As String)
                If LinkType = MenuLinkType.Executable Then
                    SetExternalParameter("Version", "Soft.Version", Value)
                    FirePropertyChanged("SoftwareVersion")
                    IsChanged = True
                End If
            End Set
        End Property

        ''' <summary>
        ''' X software keeps this value in a common upgrades ini, under a section named after the
        ''' executable without its extension (X-Foo.exe gives section X-Foo); other executables use
        ''' the Version section of their own config file.
        ''' </summary>
        Public Property WppURL As String
            Get
                If IsXSoftware() Then
                    Return GetExternalParameterFromINI("prisania\User\prisania_launcher\upgrades.ini", IO.Path.GetFileNameWithoutExtension(LinkAbsolute), "Wpp URL")
                Else
                    Return GetExternalParameter("Version", "Wpp URL")
                End If
            End Get
            Set(ByVal Value As String)
                If LinkType = MenuLinkType.Executable Then
                    If IsXSoftware() Then
                        SetExternalParameterToINI("prisania\User\prisania_launcher\upgrades.ini", IO.Path.GetFileNameWithoutExtension(LinkAbsolute), "Wpp URL", Value)
                    Else
                        SetExternalParameter("Version", "Wpp URL", Value)
                    End If
                    FirePropertyChanged("WppURL")
                    IsChanged = True
                End If
            End Set
        End Property

        Public ReadOnly Property WppURLID As String
            Get
                Dim sWppURL As String = WppURL
                Dim URLID As String = ""
                Try
                    URLID = sWppURL.Substring(sWppURL.ToLower.IndexOf("view."))
                Catch ex As Exception
                    ' nothing to do
                End Try

                Return URLID
            End Get
        End Property

        ''' <summary>
        ''' A plain field with no notification and no IsChanged update.
        ''' </summary>
        Public Property IgnoreUpgradesAlert As Boolean
            Get
                Return m_bIgnoreUpgradesAlert
            End Get
            Set(ByVal Value As Boolean)
                m_bIgnoreUpgradesAlert = Value
            End Set
        End Property

        ''' <summary>
        ''' Like the other X-only values below, it reads the item's ini only for X software and
        ''' returns "" for anything else without touching files.
        ''' </summary>
        Public ReadOnly Property XRevision As String
            Get
                If IsXSoftware() Then
                    Return GetExternalParameter("Version", "Ini Revision")
                Else
                    Return ""
                End If
            End Get
        End Property

        Public Property OfficialWebSite As String
            Get
                Return GetExternalParameter("Version", "Web")
            End Get
            Set(ByVal Value As String)
                If LinkType = MenuLinkType.Executable Then
                    SetExternalParameter("Version", "Web", Value)
                    FirePropertyChanged("OfficialWebSite")
                    IsChanged = True
                End If
            End Set
        End Property

        Public ReadOnly Property XAuthor As String
            Get
                If IsXSoftware() Then
                    Return GetExternalParameter("Version", "Ini Author")
                Else
                    Return ""
                End If
            End Get
        End Property

        Public ReadOnly Property XRevisionAuthor As String
            Get
                If IsXSoftware() Then
                    Return GetExternalParameter("Version", "Ini Rev.Author")
                Else
                    Return ""
                End If
            End Get
        End Property

        Public ReadOnly Property XINIDate As String
            Get
                If IsXSoftware() Then
                    Return GetExternalParameter("Version", "Ini Date")
                Else
                    Return ""
                End If
            End Get
        End Property

        Public ReadOnly Property XLauncherVersion As String
            Get
                If IsXSoftware() Then
                    Return GetExternalParameter("Version", "Launcher")
                Else
                    Return ""
                End If
            End Get
        End Property

        ''' <summary>
        ''' True only for X software whose Options/WriteLog reads "true" in any case; a missing key
        ''' defaults to "false". The setter does nothing for other items.
        ''' </summary>
        Public Property XWriteLog As Boolean
            Get
                Return IsXSoftware() AndAlso
                        (GetExternalParameter("Options", "WriteLog", "false").ToLower = "true")
            End Get
            Set(ByVal Value As Boolean)
                If IsXSoftware() Then
                    SetExternalParameter("Options", "WriteLog", If(Value, "true", "false"))
                End If
            End Set
        End Property

        ''' <summary>
        ''' A Nothing default selects the indexer without a fallback value.
        ''' </summary>
        Private Function GetExternalParameter(section As String, key As String, Optional defaultValue As String = Nothing) As String

            Return GetExternalParameterFromINI(Me.ConfigFileName, section, key, defaultValue)

        End Function

        ''' <summary>
        ''' Requires a non-empty LinkAbsolute even when reading another file, so an item without a
        ''' link gives "" for any file; any exception during the read also gives "".
        ''' </summary>
        Private Function GetExternalParameterFromINI(FileName As String, section As String, key As String, Optional defaultValue As String = Nothing) As String

            If Not String.IsNullOrEmpty(LinkAbsolute) Then
                Try
                    oIniFile.FileName = FileName
                    If IsNothing(defaultValue) Then
                        Return oIniFile(section, key)
                    Else
                        Return oIniFile(section, key, defaultValue)
                    End If

                Catch ex As Exception
                    Return ""
                End Try
            Else
                Return ""
            End If

        End Function

        Private Sub SetExternalParameter(section As String, key As String, Value As String)

            SetExternalParameterToINI(Me.ConfigFileName, section, key, Value)

        End Sub

        ''' <summary>
        ''' Writes only when the linked file exists on disk. Both that failed check and a failing
        ''' write raise ApplicationException, which the outer Catch absorbs, so the setters that
        ''' call this always return normally.
        ''' </summary>
        Private Sub SetExternalParameterToINI(fileName As String, section As String, key As String, Value As String)

            Try
                Dim link_abs = LinkAbsolute
                If Not String.IsNullOrEmpty(link_abs) AndAlso IO.File.Exists(link_abs) Then
                    Try
                        oIniFile.FileName = fileName
                        oIniFile(section, key) = Value

                        ' With this options flag on, X software also gets the same key written to
                        ' same-named ini files in the EN and IT language folders, each only if
                        ' that file exists.
                        If peldeVio.Data.Config.COptions.ShitMode AndAlso IsXSoftware() Then
                            oIniFile.FileName = $"prisania\XDrive\EN\{IO.Path.GetFileName(oIniFile.FileName)}"
                            If IO.File.Exists(oIniFile.FileName) Then oIniFile(section, key) = Value
                            ' GetFileName of the EN path still yields the original file name, so
                            ' the IT path reuses it.
                            oIniFile.FileName = $"prisania\XDrive\IT\{IO.Path.GetFileName(oIniFile.FileName)}"
                            If IO.File.Exists(oIniFile.FileName) Then oIniFile(section, key) = Value
                        End If
                    Catch ex As Exception
                        Throw New ApplicationException($"Unable to set External Parameter")
                    End Try
                Else
                    Throw New ApplicationException($"Unable to set External Parameter")
                End If
            Catch ex As Exception
                ' wppConfig.ini file is not essential for launcher
            End Try

        End Sub

        ''' <summary>
        ''' For X-Software this is the executable path with an ".ini" extension, for example
        ''' "X-Foo.exe" becomes "X-Foo.ini". For anything else it is wppConfig.ini in the
        ''' executable's folder, and an empty string when there is no link.
        ''' </summary>
        Public ReadOnly Property ConfigFileName As String
            Get
                ' IsXSoftware is tested before the empty check; it is False for an empty link
                ' because LinkType is None then.
                Dim link_abs = LinkAbsolute
                If IsXSoftware() Then
                    Return IO.Path.ChangeExtension(link_abs, ".ini")
                ElseIf String.IsNullOrEmpty(link_abs) Then
                    Return ""
                Else
                    Return IO.Path.GetDirectoryName(link_abs) + "\wppConfig.ini"
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property LeafType As MenuLeafType
            Get
                Return MenuLeafType.Item
            End Get
        End Property

        ''' <summary>
        ''' Hotkey details appear only when HotKey is on. The WppURL line appears only when
        ''' non-empty, and WppURL is read from its ini file once for the test and again for output.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As New System.Text.StringBuilder()
            With sb
                .AppendFormat("{0}: {1}{2}", "Text", Text, vbCrLf)
                .AppendFormat("{0}: {1}{2}", "Link", Link, vbCrLf)
                .AppendFormat("{0}: {1}{2}", "Parameters", Parameters, vbCrLf)
                .AppendFormat("{0}: {1}{2}", "WorkingDir", WorkingDir, vbCrLf)
                .AppendFormat("{0}: {1}{2}", "ActionOnExe", ActionOnExe, vbCrLf)
                .AppendFormat("{0}: {1}{2}", "AsAdmin", AsAdmin, vbCrLf)
                .AppendFormat("{0}: {1}{2}", "AutorunMode", AutorunMode, vbCrLf)
                .AppendFormat("{0}: {1}{2}", "HideSoftwareMenu", HideSoftwareMenu, vbCrLf)
                .AppendFormat("{0}: {1}{2}", "HotKey", HotKey, vbCrLf)
                If HotKey Then
                    .AppendFormat("{0}: {1}{2}", "HotKeyCode", HotKeyCode, vbCrLf)
                    .AppendFormat("{0}: {1}{2}", "HotKeyModifier", HotKeyModifier, vbCrLf)
                End If
                .AppendFormat("{0}: {1}{2}", "IsNotOnMRU", IsNotOnMRU, vbCrLf)
                .AppendFormat("{0}: {1}{2}", "SendTo", SendTo, vbCrLf)
                .AppendFormat("{0}: {1}{2}", "ShortcutDesktop", ShortcutDesktop, vbCrLf)
                .AppendFormat("{0}: {1}{2}", "WindowState", WindowState, vbCrLf)
                If Not String.IsNullOrEmpty(WppURL) Then
                    .AppendFormat("{0}: {1}{2}", "WppURL", WppURL, vbCrLf)
                End If
            End With
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Everything goes under the MenuData section: enum values through KeyInt, flags through
        ''' KeyBool. Minimal writes only Text and Link. WppURL is read from its external ini at this
        ''' point and stored alongside.
        ''' </summary>
        Public Sub WriteToIni(sFileName As String, Optional Minimal As Boolean = False)
            Dim oIni = New peldeVio.Utility.IniFile(sFileName)

            oIni(INI_SECTION, "Text") = Text
            oIni(INI_SECTION, "Link") = Link


            If Not Minimal Then
                oIni.KeyInt(INI_SECTION, "ActionOnExe") = ActionOnExe
                oIni.KeyBool(INI_SECTION, "AsAdmin") = AsAdmin
                oIni.KeyInt(INI_SECTION, "AutorunMode") = AutorunMode
                oIni.KeyBool(INI_SECTION, "HideSoftwareMenu") = HideSoftwareMenu
                oIni.KeyBool(INI_SECTION, "HotKey") = HotKey
                oIni.KeyInt(INI_SECTION, "HotKeyCode") = HotKeyCode
                oIni.KeyInt(INI_SECTION, "HotKeyModifier") = HotKeyModifier
                oIni.KeyBool(INI_SECTION, "IsNotOnMRU") = IsNotOnMRU
                oIni(INI_SECTION, "Parameters") = Parameters
                oIni.KeyBool(INI_SECTION, "SendTo") = SendTo
                oIni.KeyBool(INI_SECTION, "ShortcutDesktop") = ShortcutDesktop
                oIni.KeyInt(INI_SECTION, "WindowState") = WindowState
                oIni(INI_SECTION, "WorkingDir") = WorkingDir
                oIni(INI_SECTION, "WppURL") = WppURL
            End If

        End Sub

        ''' <summary>
        ''' Most keys fall back to the item's current value when absent, so a partial file keeps
        ''' existing settings; Link, WorkingDir and WppURL are read without a fallback.
        ''' </summary>
        Public Sub ReadFromIni(sFileName As String)
            Dim oIni = New peldeVio.Utility.IniFile(sFileName)

            ActionOnExe = oIni.KeyInt(INI_SECTION, "ActionOnExe", ActionOnExe)
            AsAdmin = oIni.KeyBool(INI_SECTION, "AsAdmin", AsAdmin)
            AutorunMode = oIni.KeyInt(INI_SECTION, "AutorunMode", AutorunMode)
            HideSoftwareMenu = oIni.KeyBool(INI_SECTION, "HideSoftwareMenu", HideSoftwareMenu)
            HotKey = oIni.KeyBool(INI_SECTION, "HotKey", HotKey)
            HotKeyCode = oIni.KeyInt(INI_SECTION, "HotKeyCode", HotKeyCode)
            HotKeyModifier = oIni.KeyInt(INI_SECTION, "HotKeyModifier", HotKeyModifier)
            IsNotOnMRU = oIni.KeyBool(INI_SECTION, "IsNotOnMRU", IsNotOnMRU)
            ' Assigned before WppURL so that setter tests the new link's type and writes to the
            ' new link's config file.
            Link = oIni(INI_SECTION, "Link")
            Parameters = oIni(INI_SECTION, "Parameters", Parameters)
            SendTo = oIni.KeyBool(INI_SECTION, "SendTo", SendTo)
            ShortcutDesktop = oIni.KeyBool(INI_SECTION, "ShortcutDesktop", ShortcutDesktop)
            Text = oIni(INI_SECTION, "Text", Text)
            WindowState = oIni.KeyInt(INI_SECTION, "WindowState", WindowState)

            Dim sWorkingDir As String = oIni(INI_SECTION, "WorkingDir")
            ' A working folder is taken only if it passes IsWppDrivePath and exists on disk;
            ' otherwise the current one stays.
            If Globals.IsWppDrivePath(sWorkingDir) AndAlso IO.Directory.Exists(sWorkingDir) Then
                WorkingDir = sWorkingDir
            End If

            ' The setter stores this in the external ini, not on the item, and only for Executable
            ' links whose file exists.
            WppURL = oIni(INI_SECTION, "WppURL")
        End Sub

    End Class

End Namespace
