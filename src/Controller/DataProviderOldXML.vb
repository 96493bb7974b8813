' Converts a launcher menu between an XML file and an in-memory tree of MenuNode, MenuItem,
' MenuGroupSoftware and MenuSeparator objects, and keeps rolling backup copies of that file. Load
' walks the file with a forward-only reader. It hands each top-level files element to
' processFilesElem, which recurses into nested categories and passes items, groups and separators
' to their own readers. Option and MRU sections go into an INI file instead of the tree. Save runs
' the other way: it passes this instance as the IMenuExplorer to the root's Explore, and
' EntryOnNode, EntryOnLeaf and ExitOnNode write through the shared tw writer, so tw must be open
' before Explore runs. MakeBackUp and ClearBackUp manage timestamped and per-day copies in a
' relative backup folder, found through GetBackupFiles.
Imports System.IO
Imports System.Xml
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports peldeVio.Data.Config
Imports peldeVio.Data.Mnu
Imports peldeVio.Data.Provider
Imports peldeVio.Utility

Namespace Controller
    Public Class DataProviderOldXML
        Implements IDataProvider, IMenuExplorer

        ''' <summary>
        ''' The only text read back as True for item and group flags, and the text written for every
        ''' True flag. Any other value, such as "yes" or "true", loads as False.
        ''' </summary>
        Const XML_TRUE = "1"

        Private m_FileName As String

        ''' <summary>
        ''' Root of the menu tree. It is created once and never replaced, so Load, Save and GetMenu
        ''' all work on the same instance, and a caller holding it sees later reloads.
        ''' </summary>
        Private m_MnuRoot As MenuComponent

        ''' <summary>
        ''' Writer shared between Save and the explorer callbacks. It is usable only while Save
        ''' runs, from its creation until Close.
        ''' </summary>
        Private tw As TextWriter

        ''' <summary>
        ''' Categories that have a source icon but no cache path, so their icon must be produced
        ''' after parsing. processFilesElem fills it and the end of Load drains it.
        ''' </summary>
        Private m_ElemToCreateIcon As List(Of MenuComponent)

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="fileName">Path XML file or inifile class</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal fileName As String)
            ' The constructor reads nothing; Load must be called to fill the tree.
            m_FileName = fileName

            ' Because the root is created here, GetMenu never returns Nothing, even before Load or
            ' after a failed Load.
            m_MnuRoot = New MenuNode("Root")
        End Sub

#Region "PUIBLIC INTERFACE"
        ''' <summary>
        ''' Returns the live root, not a copy, so the caller's edits are what Save later writes.
        ''' </summary>
        Public Function GetMenu() As MenuComponent Implements IDataProvider.GetMenu
            Return m_MnuRoot
        End Function

        ''' <summary>
        ''' Import old XML menu
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Load() Implements IDataProvider.Load

            ' Any failure while parsing is reported as a load error, and whatever part of the tree
            ' was built before the failure stays in place.
            Try
                ' A fresh queue on each call, so entries from an earlier Load are not processed
                ' again.
                m_ElemToCreateIcon = New List(Of MenuComponent)

                If File.Exists(m_FileName) Then

                    ' Given a name, the reader takes it for an URI and turns "\" into "/", which under
                    ' Mono names another file than File.Exists checked: the file is opened here.
                    Using xml As XmlTextReader = New XmlTextReader(File.OpenRead(m_FileName))
                        Try

                            ' Only non-empty elements are dispatched, so a self-closing files,
                            ' Option or MRU element is skipped. The start wrapper written by Save,
                            ' and any other name, falls through, which lets the loop reach the
                            ' children inside it.
                            While xml.Read()
                                If xml.NodeType = XmlNodeType.Element Then
                                    If Not xml.IsEmptyElement Then
                                        Select Case xml.Name
                                            Case "files"
                                                ' isRoot makes the top-level files element fill the
                                                ' existing root instead of adding a named child,
                                                ' matching the nameless files tag EntryOnNode writes
                                                ' at depth 1. Each handler reads up to its own end
                                                ' tag, so this loop resumes after that section.
                                                processFilesElem(m_MnuRoot, xml, True)
                                            Case "Option"
                                                processOptionNode(xml)
                                            Case "MRU"
                                                processMruNode(xml)
                                        End Select
                                    End If
                                End If
                            End While
                        Finally
                            xml.Close()
                        End Try
                    End Using

                Else
                    ' With no file, one empty category is added to the root, which is not cleared
                    ' first.
                    CType(m_MnuRoot, MenuNode).Add(New MenuNode("Default Category"))
                End If

                'Create icon icon from original software
                Try
                    ' Icons are created only after the whole file is read, for the categories
                    ' processFilesElem queued. The first failure ends the loop silently and leaves
                    ' the remaining categories without a new icon.
                    For Each itemCreateIcon As MenuComponent In m_ElemToCreateIcon
                        IconCacher.Istance.UpdateIcon(itemCreateIcon)
                    Next
                Catch ex As Exception

                End Try

                m_ElemToCreateIcon.Clear()
            Catch ex As Exception
                Message.MsgBoxError(My.Resources.MSG_LOAD_ERROR, ex)
            End Try

        End Sub

        ''' <summary>
        ''' Writes the whole tree to a temporary file, then swaps it in and keeps the previous file
        ''' as .bak. Unlike Load, errors after the .bak delete are not caught here and reach the
        ''' caller.
        ''' </summary>
        Public Sub Save() Implements IDataProvider.Save
            Try
                ' The old .bak has to go first because File.Move throws when its destination
                ' exists, and the rename below needs that name free. A failure here is only
                ' logged.
                File.Delete(Path.ChangeExtension(Me.FileName, ".bak"))
            Catch ex As Exception
                Message.WriteError(ex)
            End Try

            ' Writing to a temporary file leaves the current file untouched if writing stops
            ' partway.
            Dim fileName As String = My.Computer.FileSystem.GetTempFileName
            tw = New StreamWriter(fileName)
            ' The start element wraps the output in a single root element. Load has no case for it
            ' and reads straight through to the files element inside.
            tw.WriteLine("<start>")

            ' Depth 1 marks the root, which EntryOnNode writes without a name attribute.
            m_MnuRoot.Explore(1, Me)

            tw.WriteLine("</start>")

            tw.Close()
            tw.Dispose()

            ' The current file becomes the .bak, then the temporary file takes its name. On the
            ' first save there is no current file, so no .bak is made.
            If File.Exists(Me.FileName) Then
                File.Move(Me.FileName, Path.ChangeExtension(Me.FileName, ".bak"))
            End If

            File.Move(fileName, Me.FileName)

        End Sub

        ''' <summary>
        ''' Setting the path does not reload. The new path is used by the next Load, Save or backup
        ''' call.
        ''' </summary>
        Public Property FileName() As String
            Get
                Return m_FileName
            End Get
            Set(ByVal value As String)
                m_FileName = value
            End Set
        End Property

        ''' <summary>
        ''' An exception from any step below, pruning included, ends the method silently through the
        ''' outer Catch. Individual copy and delete failures are reported with a message instead.
        ''' </summary>
        Public Sub MakeBackUp() Implements IDataProvider.MakeBackUp
            Try
                ' Runs before the new timestamped copy and even when ActiveBackup is off, so daily
                ' copies come only from earlier timestamped backups. On Windows, if the backup
                ' folder is missing, GetBackupFiles throws there and the outer Catch ends the method
                ' silently with no copy at all.
                MakeDailyBackup()

                If COptions.ActiveBackup Then
                    ' The folder is relative to the current directory. The stamp puts the year
                    ' first and uses fixed-width fields, so sorting names as strings also sorts
                    ' them by time. A second copy made within the same second overwrites the
                    ' first, because File.Copy is called with True.
                    Dim backupFile As String = String.Format("{0}prisaNiaLauncher_{1}.bck", "prisania\Backups\prisania_launcher\", Format(Now, "yyyy-MM-dd-HH-mm-ss"))

                    Try
                        File.Copy(Me.FileName, backupFile, True)
                    Catch ex As Exception
                        Message.MsgBoxError(My.Resources.MSG_BACKUP_ERROR, ex)
                    End Try

                    'Check maxbackup file
                    Dim maxBackupFile As Integer = COptions.BackupNumber
                    Dim arrList As New ArrayList

                    For Each fileFound As String In GetBackupFiles("prisaNiaLauncher_*.bck")
                        arrList.Add(fileFound)
                    Next
                    ' Ascending order puts the oldest backup at index 0.
                    arrList.Sort()

                    ' Deletes from the oldest end until at most BackupNumber remain. For example,
                    ' with BackupNumber 3 and five files, the two oldest go. The entry is removed
                    ' from the list even when its delete fails, so the loop always ends. A
                    ' BackupNumber of 0 removes every file, including the copy just made.
                    While arrList.Count > maxBackupFile
                        Try
                            File.Delete(CStr(arrList(0)))
                        Catch ex As Exception
                            Message.MsgBoxError(String.Format(My.Resources.MSG_UNABLE_DELETE_BACKUP_FILE, CType(arrList(0), String)), ex)
                        End Try
                        arrList.RemoveAt(0)
                    End While
                End If
            Catch ex As Exception
            End Try
        End Sub

        Public Sub ClearBackUp() Implements IDataProvider.ClearBackUp
            ' Deletes only timestamped backups; Daily_ files stay. A failed delete is ignored, but
            ' on Windows a missing folder makes GetBackupFiles throw to the caller.
            For Each fileFound As String In GetBackupFiles("prisaNiaLauncher_*.bck")
                Try
                    File.Delete(fileFound)
                Catch ex As Exception

                End Try
            Next
        End Sub

#End Region


        ''' <summary>
        ''' Reads one files element and everything inside it into the tree. For a nested category it
        ''' adds a new MenuNode under mnu, named by the name attribute. For the root it reuses mnu
        ''' after removing its children, so a reload replaces the old tree. Text is stored according
        ''' to nodeField, the name of the last opened element that is not a known child type. Any
        ''' end tag resets nodeField, so text after a closing tag is ignored. The method returns
        ''' with the reader on this element's closing files tag.
        ''' </summary>
        Private Sub processFilesElem(ByVal mnu As MenuComponent, ByVal Xml As XmlReader, Optional ByVal isRoot As Boolean = False)
            Dim nameMenu As String = ""
            Dim nodeField As String = ""
            Dim newNode As MenuNode

            If Not isRoot Then
                nameMenu = Xml.GetAttribute("name")
                newNode = New MenuNode(nameMenu.Trim)
                CType(mnu, MenuNode).Add(newNode)
            Else
                newNode = CType(mnu, MenuNode)
                newNode.ChildClear()
            End If

            ' An empty element has no closing tag, so reading on would consume the parent's
            ' content as this node's.
            If Xml.IsEmptyElement Then
                Exit Sub
            End If

            While Xml.Read

                ' Nested categories consume their own closing tag in the recursive call, so the
                ' first files end tag seen here belongs to this element.
                If Xml.NodeType = XmlNodeType.EndElement _
                AndAlso Xml.Name = "files" Then
                    Exit While
                End If

                Select Case Xml.NodeType
                    Case XmlNodeType.Text
                        Dim valueText As String
                        valueText = Xml.Value.Trim
                        If nodeField.Length <> 0 AndAlso valueText.Length <> 0 Then

                            Select Case nodeField
                                Case "PathCache"
                                    newNode.IconCachePath = valueText
                                Case "icon"
                                    newNode.IconSourcePath = valueText
                                Case "description"
                                    newNode.Description = valueText
                            End Select
                        End If
                    Case XmlNodeType.Element
                        Select Case Xml.Name
                            Case "files"
                                'ROOT ELEMENT
                                processFilesElem(newNode, Xml)
                            Case "file"
                                processSingleFileElem(newNode, Xml)
                            Case "GroupSoftware"
                                processGroupFileElem(newNode, Xml)
                            Case "Separator"
                                processSeparator(newNode, Xml)
                            Case Else
                                ' Any other element name becomes the field for the text that
                                ' follows. Only PathCache, icon and description are kept.
                                nodeField = Xml.Name
                        End Select
                    Case XmlNodeType.EndElement
                        nodeField = ""
                End Select
            End While

            ' If the stored icon is missing or is not an .ico file (a case-sensitive extension
            ' check), the icon is rebuilt or dropped. A source that is itself an .ico clears both
            ' paths. Any other source is rebuilt into the cache path when there is one, or queued
            ' for Load to create when there is not. With no source, the cache path is cleared. A
            ' usable .ico file is loaded directly, and any exception leaves the node without an
            ' Icon.
            If newNode.IconPath.Length <> 0 Then
                Try
                    If File.Exists(newNode.IconPath) = False _
                    Or Path.GetExtension(newNode.IconPath) <> ".ico" Then

                        'icon not correct, need rebuld
                        If Not String.IsNullOrEmpty(newNode.IconSourcePath) Then
                            Select Case Path.GetExtension(newNode.IconSourcePath).ToLower
                                Case ".ico"
                                    'IcoSource is icon
                                    newNode.IconSourcePath = ""
                                    newNode.IconCachePath = ""
                                Case Else
                                    'Can rebuild icon
                                    If Not String.IsNullOrEmpty(newNode.IconCachePath) Then
                                        IconCacher.Istance.RebuildIcon(newNode.IconSourcePath, newNode.IconCachePath)
                                    Else
                                        'Create icon on load
                                        Me.m_ElemToCreateIcon.Add(newNode)
                                    End If
                            End Select
                        Else
                            newNode.IconCachePath = ""
                        End If

                    Else
                        newNode.Icon = New Icon(newNode.IconPath)
                    End If
                Catch ex As Exception
                End Try

            End If

        End Sub

        ''' <summary>
        ''' Reads one file element into a new MenuItem added under mnu, leaving the reader on the
        ''' closing file tag. Every child element name becomes nodeField, so each known field is
        ''' assigned by name and unknown fields are ignored. Flags become True only when the trimmed
        ''' text is exactly "1".
        ''' </summary>
        Private Shared Sub processSingleFileElem(ByVal mnu As MenuComponent, ByVal Xml As XmlReader)
            Dim newItem As MenuItem
            Dim nodeField As String = ""

            newItem = New MenuItem(Xml.GetAttribute("name").Trim)
            CType(mnu, MenuNode).Add(newItem)

            While Xml.Read()
                If Xml.NodeType = XmlNodeType.EndElement _
                AndAlso Xml.Name = "file" Then
                    Exit While
                End If
                Select Case Xml.NodeType
                    Case XmlNodeType.Text
                        Dim valueText As String = Xml.Value.Trim

                        'Caso field Empty
                        If nodeField.Length = 0 _
                        OrElse valueText.Length = 0 Then
                            ' Text with no open field, or text that is empty after Trim, is
                            ' skipped. Whitespace between tags does not reach this point, because
                            ' the reader reports it as Whitespace rather than Text.
                            Continue While
                        End If

                        Select Case nodeField
                            Case "PathCache"
                                newItem.IconCachePath = valueText
                            Case "icon"
                                newItem.IconSourcePath = valueText
                            Case "description"
                                newItem.Description = valueText
                            Case "path"
                                newItem.Link = valueText
                            Case "parameters"
                                newItem.Parameters = valueText
                            Case "WorkingDir"
                                newItem.WorkingDir = valueText
                            Case "ShortcutDesktop"
                                ' For example, " 1 " becomes True after Trim, while "yes" becomes
                                ' False.
                                newItem.ShortcutDesktop = (valueText = XML_TRUE)
                            Case "Autorun"
                                newItem.AutorunMode = valueText
                            Case "HotKey"
                                newItem.HotKey = (valueText = XML_TRUE)
                            Case "HotKeyModifier"
                                newItem.HotKeyModifier = valueText
                            Case "HotKeyCode"
                                newItem.HotKeyCode = valueText
                            Case "WindowState"
                                newItem.WindowState = valueText
                            Case "ActionOnExe"
                                newItem.ActionOnExe = valueText
                            Case "SendTo"
                                newItem.SendTo = (valueText = XML_TRUE)
                            Case "AsAdmin"
                                newItem.AsAdmin = (valueText = XML_TRUE)
                            Case "DontInsertMRU"
                                newItem.IsNotOnMRU = (valueText = XML_TRUE)
                            Case "HideSoftwareMenu"
                                newItem.HideSoftwareMenu = (valueText = XML_TRUE)
                            Case "IgnoreUpgradesAlert"
                                newItem.IgnoreUpgradesAlert = (valueText = XML_TRUE)
                            Case "AssociationsPriority"
                                newItem.AssociationsPriority = (valueText = XML_TRUE)
                        End Select
                    Case XmlNodeType.Element
                        nodeField = Xml.Name
                    Case XmlNodeType.EndElement
                        nodeField = ""
                End Select
            End While

            ' When the icon file is missing, it is regenerated before loading. With a cache path,
            ' an executable rebuilds from IconSourcePath, or from LinkAbsolute when that is empty.
            ' A document rebuilds from Link into the cache path; that path then becomes
            ' IconSourcePath and the cache path is cleared. Without a cache path, a source inside
            ' the cache folder is rebuilt from Link. Loading the Icon is tried in every case, and
            ' any failure is swallowed, leaving Icon unset.
            If newItem.IconPath.Length <> 0 Then
                Try
                    If File.Exists(newItem.IconPath) = False Then
                        If Not String.IsNullOrEmpty(newItem.IconCachePath) Then
                            If newItem.LinkType = MenuLinkType.Executable Then
                                Dim source As String
                                If String.IsNullOrEmpty(newItem.IconSourcePath) Then
                                    source = newItem.LinkAbsolute
                                Else
                                    source = newItem.IconSourcePath
                                End If

                                IconCacher.Istance.RebuildIcon(source, newItem.IconCachePath)
                            ElseIf newItem.LinkType = MenuLinkType.Document Then
                                'Rebuild icon from document
                                IconCacher.Istance.RebuildIcon(newItem.Link, newItem.IconCachePath)

                                newItem.IconSourcePath = newItem.IconCachePath
                                newItem.IconCachePath = ""
                            End If
                        ElseIf Not String.IsNullOrEmpty(newItem.IconSourcePath) _
                        AndAlso Globals.IsWppPath(newItem.IconSourcePath, Globals.WppFolder.Cache) Then
                            'Copy on Icon cache
                            IconCacher.Istance.RebuildIcon(newItem.Link, newItem.IconSourcePath)
                        End If

                    End If
                    newItem.Icon = New Icon(newItem.IconPath)
                Catch ex As Exception
                End Try

            End If

        End Sub


        ''' <summary>
        ''' Reads one GroupSoftware element into a new MenuGroupSoftware under mnu, tracking fields
        ''' the same way processSingleFileElem does. A group keeps no cache path: a PathCache
        ''' element falls to the Else branch and is dropped, because it does not start with
        ''' lowercase "path".
        ''' </summary>
        Private Shared Sub processGroupFileElem(ByVal mnu As MenuComponent, ByVal Xml As XmlReader)
            Dim newItem As MenuGroupSoftware
            Dim nodeField As String = ""

            newItem = New MenuGroupSoftware(Xml.GetAttribute("name").Trim)
            CType(mnu, MenuNode).Add(newItem)

            While Xml.Read()
                If Xml.NodeType = XmlNodeType.EndElement _
                AndAlso Xml.Name = "GroupSoftware" Then
                    Exit While
                End If
                Select Case Xml.NodeType
                    Case XmlNodeType.Text
                        Dim valueText As String = Xml.Value.Trim

                        'Caso field Empty
                        If nodeField.Length = 0 _
                        OrElse valueText.Length = 0 Then
                            Continue While
                        End If

                        Select Case nodeField
                            Case "icon"
                                newItem.IconSourcePath = valueText
                            Case "description"
                                newItem.Description = valueText
                            Case "Autorun"
                                newItem.AutorunMode = valueText
                            Case "WindowState"
                                newItem.WindowState = valueText
                            Case "ActionOnExe"
                                newItem.ActionOnExe = valueText
                            Case "AsAdmin"
                                newItem.AsAdmin = (valueText = XML_TRUE)
                            Case "DontInsertMRU"
                                newItem.IsNotOnMRU = (valueText = XML_TRUE)
                            Case "HideSoftwareMenu"
                                newItem.HideSoftwareMenu = (valueText = XML_TRUE)
                            Case Else
                                ' Links are matched by prefix, so path0, path1 and so on are
                                ' appended in document order whatever their numbers. Save numbers
                                ' them from 0 in Links order, so a round trip keeps the order.
                                If nodeField.StartsWith("path") Then
                                    newItem.LinksAdd(valueText)
                                End If
                        End Select
                    Case XmlNodeType.Element
                        nodeField = Xml.Name
                    Case XmlNodeType.EndElement
                        nodeField = ""
                End Select
            End While

            ' The group's icon is loaded as is, with no rebuild, and a failure leaves Icon unset.
            If newItem.IconPath.Length <> 0 Then
                Try
                    newItem.Icon = New Icon(newItem.IconPath)
                Catch ex As Exception
                End Try

            End If

        End Sub

        Private Shared Sub processSeparator(ByVal mnu As MenuComponent, ByVal Xml As XmlReader)
            ' Separators carry no data, and the reader is not advanced, which suits the
            ' self-closing form Save writes.
            CType(mnu, MenuNode).Add(New MenuSeparator)
        End Sub

        Private Sub processOptionNode(ByVal Xml As XmlReader)
            ' Copies the Option section into the Option section of an INI file, at a path relative
            ' to the current directory, instead of into the menu tree. Only the names listed below
            ' are kept; all others are ignored.
            Dim WppIni As IniFile = New IniFile("prisania\User\prisania_launcher\prisaNia.ini")
            Dim nodeField As String = ""

            While Xml.Read
                If Xml.NodeType = XmlNodeType.EndElement _
                AndAlso Xml.Name = "Option" Then
                    Exit While
                End If

                Select Case Xml.NodeType
                    Case XmlNodeType.Text
                        Dim valueText As String = Xml.Value.Trim

                        'Caso field Empty
                        If nodeField.Length = 0 _
                        OrElse valueText.Length = 0 Then
                            Continue While
                        End If

                        Select Case nodeField
                            ' Flags accept "yes" or "1" in any letter case. Wrapping both sides in
                            ' commas means only whole entries match: "Yes" gives ",Yes,", which is
                            ' found, while "ye" gives ",ye,", which is not.
                            Case "StartOnWindowsStartup", "StartUpShowPanel", "HoldSize", "MainOnTop", "AutorunInf", "HideSearch", "HideStats", "ActiveMRU", "ActiveSubMenuMRU", "ActiveBackup", "ActiveHotKey", "ActiveAutorun", "ActiveTrayIcon"
                                'BoolValue
                                WppIni.KeyBool("Option", nodeField) = InStr(",yes,1,", "," & valueText & ",", CompareMethod.Text) > 0
                            ' Sizes, font settings, counts and the click action are copied as text
                            ' without any checking.
                            Case "ListFormWidth", "ListFormHeight", "TreeViewFontName", "TreeViewFontSize", "TreeViewFontColor", "MRUNumber", "BackupNumber", "ActionClickLeft"
                                'String Value
                                WppIni.Key("Option", nodeField) = valueText
                        End Select
                    Case XmlNodeType.Element
                        nodeField = Xml.Name
                    Case XmlNodeType.EndElement
                        nodeField = ""
                End Select
            End While

        End Sub

        Private Sub processMruNode(ByVal Xml As XmlReader)
            ' Copies every child of the MRU section into the MRU section of the same INI file.
            ' Each element name becomes a key and its trimmed text the value. Empty values are
            ' skipped, and a repeated name is assigned again with the later value.
            Dim WppIni As IniFile = New IniFile("prisania\User\prisania_launcher\prisaNia.ini")
            Dim nodeField As String = ""

            While Xml.Read
                If Xml.NodeType = XmlNodeType.EndElement _
                AndAlso Xml.Name = "MRU" Then
                    Exit While
                End If

                Select Case Xml.NodeType
                    Case XmlNodeType.Text
                        Dim valueText As String = Xml.Value.Trim

                        'Caso field Empty
                        If nodeField.Length = 0 _
                        OrElse valueText.Length = 0 Then
                            Continue While
                        End If

                        'MRU File
                        WppIni.Key("MRU", nodeField) = valueText
                    Case XmlNodeType.Element
                        nodeField = Xml.Name
                    Case XmlNodeType.EndElement
                        nodeField = ""
                End Select
            End While

        End Sub

        ''' <summary>
        ''' Writes a category's opening files tag, then its icon, cache path and description. The
        ''' root, at depth 1, gets no name attribute, which is how Load recognises it; deeper
        ''' categories carry their escaped Text. The indent is two spaces per depth level, with
        ''' fields one level deeper: at depth 2 the tag has four spaces and its fields six.
        ''' ExitOnNode writes the closing tag.
        ''' </summary>
        Public Sub EntryOnNode(ByVal depth As Integer, ByVal item As MenuNode) Implements IMenuExplorer.EntryOnNode
            Dim space As String = New String(" ", depth * 2)

            If depth = 1 Then
                tw.WriteLine(String.Format("{0}<files>", space))
            Else
                tw.WriteLine(String.Format("{0}<files name=""{1}"">", space, EscapeXML(item.Text)))
            End If

            space = New String(" ", (depth + 1) * 2)

            If Not String.IsNullOrEmpty(item.IconSourcePath) Then
                tw.WriteLine(String.Format("{0}<{1}>{2}</{1}>", space, "icon", EscapeXML(item.IconSourcePath)))
            End If


            If Not String.IsNullOrEmpty(item.IconCachePath) Then
                tw.WriteLine(String.Format("{0}<{1}>{2}</{1}>", space, "PathCache", EscapeXML(item.IconCachePath)))
            End If

            If Not String.IsNullOrEmpty(item.Description) Then
                tw.WriteLine(String.Format("{0}<{1}>{2}</{1}>", space, "description", EscapeXML(item.Description)))
            End If

        End Sub

        ''' <summary>
        ''' Writes one leaf at the indent of its depth, with its fields two spaces deeper through
        ''' strBase. Only non-default values are written: strings when not empty, flags as "1" when
        ''' True, and enums as integers when they differ from Never, Normal or PreDefined. Load does
        ''' not assign a field that is absent.
        ''' </summary>
        Public Sub EntryOnLeaf(ByVal depth As Integer, ByVal itemLeaf As MenuLeaf) Implements IMenuExplorer.EntryOnLeaf
            Dim space As String = New String(" ", depth * 2)

            Select Case itemLeaf.LeafType
                Case MenuLeafType.Item
                    Dim itemNode As MenuItem = CType(itemLeaf, MenuItem)


                    tw.WriteLine(String.Format("{0}<file name=""{1}"">", space, EscapeXML(itemNode.Text)))

                    Dim strBase As String = "{0}  <{1}>{2}</{1}>"

                    If Not String.IsNullOrEmpty(itemNode.IconSourcePath) Then
                        tw.WriteLine(String.Format(strBase, space, "icon", EscapeXML(itemNode.IconSourcePath)))
                    End If

                    If Not String.IsNullOrEmpty(itemNode.IconCachePath) Then
                        tw.WriteLine(String.Format(strBase, space, "PathCache", EscapeXML(itemNode.IconCachePath)))
                    End If

                    If Not String.IsNullOrEmpty(itemNode.Description) Then
                        tw.WriteLine(String.Format(strBase, space, "description", EscapeXML(itemNode.Description)))
                    End If

                    If Not String.IsNullOrEmpty(itemNode.Link) Then
                        tw.WriteLine(String.Format(strBase, space, "path", EscapeXML(itemNode.Link)))
                    End If
                    If Not String.IsNullOrEmpty(itemNode.Parameters) Then
                        tw.WriteLine(String.Format(strBase, space, "parameters", EscapeXML(itemNode.Parameters)))
                    End If
                    If itemNode.SendTo Then
                        tw.WriteLine(String.Format(strBase, space, "SendTo", XML_TRUE))
                    End If
                    If itemNode.ShortcutDesktop Then
                        tw.WriteLine(String.Format(strBase, space, "ShortcutDesktop", XML_TRUE))
                    End If
                    If itemNode.AutorunMode <> MenuAutorunMode.Never Then
                        tw.WriteLine(String.Format(strBase, space, "Autorun", CInt(itemNode.AutorunMode)))
                    End If
                    ' HotKeyModifier and HotKeyCode are written, as integers, only when HotKey is
                    ' set.
                    If itemNode.HotKey Then
                        tw.WriteLine(String.Format(strBase, space, "HotKey", XML_TRUE))
                        tw.WriteLine(String.Format(strBase, space, "HotKeyModifier", CInt(itemNode.HotKeyModifier)))
                        tw.WriteLine(String.Format(strBase, space, "HotKeyCode", CInt(itemNode.HotKeyCode)))
                    End If
                    If itemNode.WindowState <> FormWindowState.Normal Then
                        tw.WriteLine(String.Format(strBase, space, "WindowState", CInt(itemNode.WindowState)))
                    End If
                    If Not String.IsNullOrEmpty(itemNode.WorkingDir) Then
                        tw.WriteLine(String.Format(strBase, space, "WorkingDir", EscapeXML(itemNode.WorkingDir)))
                    End If
                    If itemNode.AsAdmin Then
                        tw.WriteLine(String.Format(strBase, space, "AsAdmin", XML_TRUE))
                    End If
                    If itemNode.ActionOnExe <> MenuActionOnExe.PreDefined Then
                        tw.WriteLine(String.Format(strBase, space, "ActionOnExe", CInt(itemNode.ActionOnExe)))
                    End If
                    If itemNode.IsNotOnMRU Then
                        tw.WriteLine(String.Format(strBase, space, "DontInsertMRU", XML_TRUE))
                    End If
                    If itemNode.HideSoftwareMenu Then
                        tw.WriteLine(String.Format(strBase, space, "HideSoftwareMenu", XML_TRUE))
                    End If
                    If itemNode.IgnoreUpgradesAlert Then
                        tw.WriteLine(String.Format(strBase, space, "IgnoreUpgradesAlert", XML_TRUE))
                    End If
                    If itemNode.AssociationsPriority Then
                        tw.WriteLine(String.Format(strBase, space, "AssociationsPriority", XML_TRUE))
                    End If

                    tw.WriteLine(String.Format("{0}</file>", space))

                Case MenuLeafType.Group
                    Dim itemGroup As MenuGroupSoftware = CType(itemLeaf, MenuGroupSoftware)

                    tw.WriteLine(String.Format("{0}<GroupSoftware name=""{1}"">", space, EscapeXML(itemGroup.Text)))

                    Dim strBase As String = "{0}  <{1}>{2}</{1}>"

                    If Not String.IsNullOrEmpty(itemGroup.IconSourcePath) Then
                        tw.WriteLine(String.Format(strBase, space, "icon", EscapeXML(itemGroup.IconSourcePath)))
                    End If

                    'link[n]
                    Dim counterNlink As Integer = 0
                    ' Each link gets its own numbered tag; for example, three links become path0,
                    ' path1 and path2.
                    For Each linkS As String In itemGroup.Links
                        tw.WriteLine(String.Format(strBase, space, "path" & counterNlink, EscapeXML(linkS)))
                        counterNlink = counterNlink + 1
                    Next

                    If Not String.IsNullOrEmpty(itemGroup.Description) Then
                        tw.WriteLine(String.Format(strBase, space, "description", EscapeXML(itemGroup.Description)))
                    End If

                    If itemGroup.AutorunMode <> MenuAutorunMode.Never Then
                        tw.WriteLine(String.Format(strBase, space, "Autorun", CInt(itemGroup.AutorunMode)))
                    End If

                    If itemGroup.WindowState <> FormWindowState.Normal Then
                        tw.WriteLine(String.Format(strBase, space, "WindowState", CInt(itemGroup.WindowState)))
                    End If

                    If itemGroup.ActionOnExe <> MenuActionOnExe.PreDefined Then
                        tw.WriteLine(String.Format(strBase, space, "ActionOnExe", CInt(itemGroup.ActionOnExe)))
                    End If
                    If itemGroup.AsAdmin Then
                        tw.WriteLine(String.Format(strBase, space, "AsAdmin", XML_TRUE))
                    End If
                    If itemGroup.IsNotOnMRU Then
                        tw.WriteLine(String.Format(strBase, space, "DontInsertMRU", XML_TRUE))
                    End If
                    If itemGroup.HideSoftwareMenu Then
                        tw.WriteLine(String.Format(strBase, space, "HideSoftwareMenu", XML_TRUE))
                    End If

                    tw.WriteLine(String.Format("{0}</GroupSoftware>", space))
                Case MenuLeafType.Separator
                    ' Written self-closing, so Load's separator handler has no end tag to consume.
                    tw.WriteLine(String.Format("{0}<Separator/>", space))
            End Select
        End Sub

        ''' <summary>
        ''' Closes the category at the same indent EntryOnNode used for its opening tag.
        ''' </summary>
        Public Sub ExitOnNode(ByVal depth As Integer, ByVal item As MenuNode) Implements IMenuExplorer.ExitOnNode
            Dim space As String = New String(" ", depth * 2)

            tw.WriteLine(String.Format("{0}</files>", space))

        End Sub

        ''' <summary>
        ''' The backup files that match the pattern, named as the code names them. Under Mono "\"
        ''' separates nothing, and the backups are files named "prisania\Backups\prisania_launcher\..."
        ''' in the current folder.
        ''' </summary>
        Private Shared Function GetBackupFiles(ByVal sPattern As String) As String()
            ' On Windows, GetFiles returns paths that begin with the relative folder exactly as
            ' given. On Mono, each file name is that same full string. Both branches therefore
            ' yield names with the same 52-character prefix that MakeDailyBackup slices.
            If Path.DirectorySeparatorChar = "\"c Then
                Return Directory.GetFiles("prisania\Backups\prisania_launcher\", sPattern, SearchOption.TopDirectoryOnly)
            End If
            Return Array.ConvertAll(Directory.GetFiles(".", "prisania\Backups\prisania_launcher\" & sPattern), AddressOf Path.GetFileName)
        End Function

        ''' <summary>
        ''' Covers the five predefined XML entities, which is enough for both element text and the
        ''' double-quoted name attributes written by the explorer callbacks.
        ''' </summary>
        Private Function EscapeXML(ByVal value As String) As String
            ' & must be replaced first, or the & inside the entities added later would be escaped
            ' again, turning "<" into "&amp;lt;" instead of "&lt;".
            Return value.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")
        End Function

        ''' <summary>
        ''' Keeps one copy for each past day that has timestamped backups, as Daily_ followed by the
        ''' day, then trims the daily copies to the newest ten.
        ''' </summary>
        Private Sub MakeDailyBackup()
            Dim source As New ArrayList

            For Each fileFound As String In GetBackupFiles("prisaNiaLauncher_*.bck")
                source.Add(fileFound)
            Next
            ' A stamp made from Date.MaxValue sorts after every real backup. Its different day
            ' forces one last day change in the loop, so the final real day is handled too.
            source.Add(String.Format("{0}prisaNiaLauncher_{1}.bck", "prisania\Backups\prisania_launcher\", Format(Date.MaxValue, "yyyy-MM-dd-HH-mm-ss")))
            source.Sort()

            If source.Count > 0 Then
                'Controllo se c'è un cambio di giorno
                Dim lenSCompare As Integer = ("prisania\Backups\prisania_launcher\" & "\prisaNiaLauncher_").Length

                Dim lastFile As String = CType(source(0), String)
                ' Cutting 52 characters and then everything from index 10 leaves the "yyyy-MM-dd"
                ' part of the timestamp, the day used for grouping.
                Dim lastData As String = lastFile.Remove(0, lenSCompare - 1).Remove(10)

                Dim itemF As String = ""
                Dim itemData As String = ""

                ' Trace with backups D1 at ten, D1 at three and D2 at nine, then the end stamp.
                ' The second D1 matches and nothing happens. At D2 the day changes, so the D1 file
                ' at ten is copied and D2 becomes current. The end stamp then triggers the same
                ' step for D2.
                For counterI As Integer = 1 To source.Count - 1
                    itemF = CType(source(counterI), String)

                    itemData = itemF.Remove(0, lenSCompare - 1).Remove(10)

                    If lastData = itemData Then
                        'Nulla da fare
                    Else
                        'Il file letto è di un altro giorno quindi
                        'memorizzo l'ultimo backup
                        'controllo se è l'ultimo backup del giorno corrente
                        If lastData <> Format(Now, "yyyy-MM-dd") Then
                            'Giorno diverse da Oggi

                            'Backup giorno
                            Dim dailyFileName As String = String.Format("{0}Daily_{1}.bck", "prisania\Backups\prisania_launcher\", lastData)

                            ' Today's group is skipped and only copied on a later run, once it is
                            ' a past day. An existing daily copy is never replaced.
                            If Not File.Exists(dailyFileName) Then
                                Try
                                    File.Copy(lastFile, dailyFileName, True)
                                Catch ex As Exception
                                    Message.MsgBoxError(My.Resources.MSG_BACKUP_ERROR, ex)
                                End Try
                            End If
                        End If

                        ' lastFile moves only on a day change, so it names the first backup of the
                        ' day in sorted order, and that earliest copy is the one that becomes the
                        ' daily file.
                        lastData = itemData
                        lastFile = itemF
                    End If

                Next
            End If


            source.Clear()

            For Each fileFound As String In GetBackupFiles("Daily_*.bck")
                source.Add(fileFound)
            Next
            source.Sort()

            ' Keeps the ten newest daily copies. Names sort by day, so the first Count - 10
            ' entries are the oldest; with 13 files, three are deleted. A failed delete still
            ' counts toward that number.
            Dim elemDeleted As Integer = source.Count - 10

            If elemDeleted > 0 Then
                Dim elemDeletedItem As Integer = 0
                For Each itemDaily As String In source
                    Try
                        File.Delete(itemDaily)
                    Catch ex As Exception

                    End Try
                    elemDeletedItem = elemDeletedItem + 1

                    If elemDeletedItem >= elemDeleted Then
                        Exit For
                    End If
                Next
            End If

        End Sub

    End Class
End Namespace
