Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.ComponentModel
Imports peldeVio.Data
Imports peldeVio.Data.Config
Imports peldeVio.Utility
Imports peldeVio.Utility.Window
Imports peldeVio.Controller

Partial Public Class frmMain
    Inherits Utility.Window.SnappedForm

    ''' <summary>
    ''' NotifyIconController and ToolStrip Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Partial Public Class NotifyIconController
        Implements Data.Mnu.IMenuExplorer

#Region "Enumerators"

        ''' <summary>
        ''' An Enumerator to rapresent the three states of MRU. 
        ''' Based on it NotifyIconController can add or remove MRU Menu.
        ''' </summary>
        ''' <remarks></remarks>
        Private Enum MRUState
            None
            OnRoot
            OnSubMenu
        End Enum

#End Region

#Region "Inner Classes"

        ''' <summary>
        ''' A class to menage a MRU Queue
        ''' </summary>
        ''' <remarks></remarks>
        Private Class MRUQueue
            Inherits List(Of Data.Mnu.MenuLeaf)

            Public Event Changed()
            Private m_MaxDimension As Integer

            Sub New(ByVal dimension As Integer)
                m_MaxDimension = dimension
            End Sub

            Public Property MaxDimension() As Integer
                Get
                    Return m_MaxDimension
                End Get
                Set(ByVal value As Integer)
                    ' Setting the same value is a no-op and raises no event.
                    If m_MaxDimension <> value Then
                        m_MaxDimension = value
                        TrimList()
                        RaiseEvent Changed()
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Adds the item as the newest, drops the oldest past the maximum, then notifies.
            ''' </summary>
            Public Overloads Sub Add(ByRef item As Data.Mnu.MenuLeaf)
                simpleAdd(item)
                TrimList()
                RaiseEvent Changed()
            End Sub

            Public Overloads Sub AddRange(ByVal collection As IEnumerable(Of Data.Mnu.MenuLeaf))
                ' Only the List overload below is allowed for bulk adds. Any other enumerable is
                ' rejected.
                Throw New ApplicationException("MRUQueue.AddRange() Forbidden Method")
            End Sub

            ''' <summary>
            ''' Items are added in the given order, so the last element of the collection becomes
            ''' the newest.
            ''' </summary>
            Public Overloads Sub AddRange(ByRef collection As List(Of Data.Mnu.MenuLeaf))
                For Each ml As Data.Mnu.MenuLeaf In collection
                    simpleAdd(ml)
                Next
                TrimList()
                RaiseEvent Changed()
            End Sub

            Public Overloads Sub Clear()
                MyBase.Clear()
                RaiseEvent Changed()
            End Sub

            Public Overloads Sub Remove(ByRef item As Data.Mnu.MenuLeaf)
                MyBase.Remove(item)
                RaiseEvent Changed()
            End Sub

            ''' <summary>
            ''' Removing before appending keeps each leaf in the queue only once. A leaf that is
            ''' added again moves to the end as the newest.
            ''' </summary>
            Private Sub simpleAdd(ByRef item As Data.Mnu.MenuLeaf)
                Me.Remove(item)
                MyBase.Add(item)
            End Sub

            ''' <summary>
            ''' The oldest entries sit at index 0 and are dropped first. Example: a maximum of 5
            ''' with 7 entries removes the two oldest, and a maximum of 0 empties the queue.
            ''' </summary>
            Private Sub TrimList()
                If Me.Count > m_MaxDimension Then
                    While Me.Count > m_MaxDimension
                        RemoveAt(0)
                    End While
                End If
            End Sub
        End Class


        ''' <summary>
        ''' The Comparer to makes sorting easier
        ''' </summary>
        ''' <remarks></remarks>
        Private Class ToolStripItemComparer
            Implements IComparer

            Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
                Dim oX As ToolStripItem = DirectCast(x, ToolStripItem)
                Dim oY As ToolStripItem = DirectCast(y, ToolStripItem)
                ' This is a culture-sensitive comparison of item texts. A Nothing Text on x
                ' throws.
                Return oX.Text.CompareTo(oY.Text)
            End Function

        End Class

#End Region

#Region "Members"

        'Store the state of the class (MRU State)

        'Dependecy with ChangesMediator (a singleton Class)


#End Region

#Region "Constructor - Destructor"

        ''' <summary>
        ''' This constructor init all members of the class, instanziates:
        ''' 1) The changes notification between differents parts of the software (ChangesMediator)
        ''' 2) The MRU Queue
        ''' 3) The Root Component (cmsNotifyRoot) 
        ''' 4) Link the Event Double Click and Click
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            m_sTrayIconPath = COptions.TrayIconPath
            m_Changes = ChangesMediator.Istance()
            m_StackTree = New Stack(Of IStripBounded)
            m_MnuListByTitle = New Dictionary(Of String, Data.Mnu.MenuLeaf)
            m_MRUQueue = New MRUQueue(COptions.MRUNumber)

            m_CmsRoot = New ContextRoot(My.Forms.frmMain.cmsNotifyIcon)
            m_Notify = My.Forms.frmMain.NotifyIcon

            m_ToolTipEx = New ToolTipEx(My.Forms.frmMain.cmsNotifyIcon)
            m_ToolTipEx.ToolTipIcon = ToolTipIcon.Info
            ' Item tooltips are shown through m_ToolTipEx, so the built-in ones are turned off.
            My.Forms.frmMain.cmsNotifyIcon.ShowItemToolTips = False

            My.Forms.frmMain.tsmNotifyCheckUpgrades.Text = My.Forms.frmMain.tsmCheckUpgrades.Text
            My.Forms.frmMain.tsmNotifyCheckUpgrades.Image = My.Forms.frmMain.tsmCheckUpgrades.Image

            ' ChangeIcon writes to m_Notify, so it must be called after m_Notify is assigned.
            ChangeIcon()
            m_Notify.ContextMenuStrip = My.Forms.frmMain.cmsNotifyIcon
            Visible = COptions.ActiveTrayIcon
            ' Starting in None makes the first MRUClear a no-op. The placeholder visibility set
            ' below matches MRURefreshNone.
            m_MruState = MRUState.None
            My.Forms.frmMain.tsmStartMRUPlaceHolder.Visible = True
            My.Forms.frmMain.tsmEndMRUPlaceHolder.Visible = False
            My.Forms.frmMain.tsmMRURecents.Visible = False
            AddHandler My.Forms.frmMain.tsmNotifyExit.Click, AddressOf tsmNotifyExit_Click
            AddHandler My.Forms.frmMain.tsmNotifyConfig.Click, AddressOf tsmNotifyConfig_Click
            AddHandler My.Forms.frmMain.tsmNotifyGoWppSite.Click, AddressOf tsmNotifyGoWppSite_Click
        End Sub

#End Region

#Region "Properties"

        Public Property Visible() As Boolean
            Get
                Return My.Forms.frmMain.NotifyIcon.Visible
            End Get
            Set(ByVal value As Boolean)
                My.Forms.frmMain.NotifyIcon.Visible = value
            End Set
        End Property

#End Region

#Region "Core and CreateProcess Handle"

        ''' <summary>
        ''' Populate the ToolStrip ContextMenuOnNotifyIcon with the MenuComponent
        ''' </summary>
        ''' <param name="oComponent">The Configuration Root ("K_1")</param>
        ''' <remarks></remarks>
        Public Sub Load(ByVal oComponent As Data.Mnu.MenuComponent)

            ' Top-level items go right after tsmStartItemsPlaceHolder, and the index advances
            ' after each insert to keep configuration order. If the placeholder is missing,
            ' IndexOf gives -1 and inserting starts at 0.
            m_IdxToInsert = m_CmsRoot.Nodes.IndexOf(My.Forms.frmMain.tsmStartItemsPlaceHolder) + 1 ' the index to insert the element

            m_StackTree.Clear()
            m_MnuListByTitle.Clear()
            oComponent.Explore(0, Me)
            ' loadMRU resolves saved titles through m_MnuListByTitle, so it must run after Explore
            ' has filled it.
            loadMRU()
        End Sub

#End Region

#Region "Helper"

        Private Sub ChangeIcon()
            ' An empty or missing icon path falls back to the built-in icon.
            If Not String.IsNullOrEmpty(m_sTrayIconPath) AndAlso IO.File.Exists(m_sTrayIconPath) Then
                m_Notify.Icon = New Drawing.Icon(m_sTrayIconPath)
            Else
                m_Notify.Icon = My.Resources.ICO_WPP
            End If
        End Sub

#End Region

#Region "Adding or Inserting ToolStripMenuItems NI Controller"

        ''' <summary>
        ''' Adding of a ToolStrip from a MenuLeaf
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub EntryOnLeaf(ByVal depth As Integer, ByVal itemLeaf As Data.Mnu.MenuLeaf) Implements Data.Mnu.IMenuExplorer.EntryOnLeaf
            If itemLeaf.LeafType = Data.Mnu.MenuLeafType.Separator Then
                Dim oTsmItem As New ToolStripSeparatorBounded(CType(itemLeaf, Data.Mnu.MenuSeparator))
                If depth = 1 Then
                    m_CmsRoot.Nodes.Insert(m_IdxToInsert, oTsmItem)
                    m_IdxToInsert += 1
                Else
                    m_StackTree.Peek.Nodes.Add(oTsmItem)
                End If
                m_ToolTipEx.SetObject(oTsmItem)
            Else
                Dim oImg As Image = GetBitMap(itemLeaf)
                Dim oTsmItem As New ToolStripMenuItemBounded(itemLeaf, oImg, AddressOf ExecuteItem)
                ' Hidden leaves are still created and registered by title, so they can be found
                ' later and restored from the MRU.
                oTsmItem.Visible = Not itemLeaf.HideSoftwareMenu
                If depth = 1 Then
                    m_CmsRoot.Nodes.Insert(m_IdxToInsert, oTsmItem)
                    m_IdxToInsert += 1
                Else
                    m_StackTree.Peek.Nodes.Add(oTsmItem)
                End If
                Try
                    ' The first leaf with a given title wins and later duplicates are ignored, so
                    ' a saved MRU title always resolves to that first leaf.
                    If Not m_MnuListByTitle.ContainsKey(itemLeaf.Text) Then
                        m_MnuListByTitle.Add(itemLeaf.Text, itemLeaf)
                    End If
                Catch ex As Exception
                    Utility.Message.WriteError(ex)
                End Try

                m_ToolTipEx.SetObject(oTsmItem)
            End If
        End Sub

        ''' <summary>
        ''' Set the ToolStrip structure adding a ToolStrip from a MenuNode
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub EntryOnNode(ByVal depth As Integer, ByVal item As Data.Mnu.MenuNode) Implements Data.Mnu.IMenuExplorer.EntryOnNode
            Dim oImg As Image = GetBitMap(item)
            ' Depth 0 is the configuration root and pushes nothing. ExitOnNode skips the pop at
            ' depth 0, which keeps pushes and pops balanced.
            Select Case depth
                Case 0
                    'Using the reference code the element will be the root configuration
                    'Not to be insert in the tree
                Case 1
                    Dim oTsmItem As New ToolStripMenuItemBounded(item, oImg)
                    oTsmItem.DropDown.ShowItemToolTips = False
                    m_CmsRoot.Nodes.Insert(m_IdxToInsert, oTsmItem)
                    m_StackTree.Push(oTsmItem)
                    m_IdxToInsert += 1
                    m_ToolTipEx.SetObject(oTsmItem)
                Case Else
                    Dim oTsmItem As New ToolStripMenuItemBounded(item, oImg)
                    oTsmItem.DropDown.ShowItemToolTips = False
                    m_StackTree.Peek.Nodes.Add(oTsmItem)
                    m_StackTree.Push(oTsmItem)
                    m_ToolTipEx.SetObject(oTsmItem)
            End Select

        End Sub

        ''' <summary>
        ''' Gets bitMap of icon based on the root icon and default icon's files or images
        ''' </summary>
        ''' <param name="item">MenuComponent</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetBitMap(ByVal item As Data.Mnu.MenuComponent) As Image
            ' Without an icon, a default image is chosen by type, and the first TypeOf that
            ' matches wins. Otherwise a 16-pixel image is extracted.
            If item.Icon Is Nothing Then
                If TypeOf item Is Data.Mnu.MenuNode Then
                    Return My.Resources.ICO_FOLDER.ToBitmap
                ElseIf TypeOf item Is Data.Mnu.MenuItem Then
                    Select Case CType(item, Data.Mnu.MenuItem).LinkType
                        Case Data.Mnu.MenuLinkType.Folder
                            Return My.Resources.IMG_PINK_CLOSE_FOLDER
                        Case Data.Mnu.MenuLinkType.Url
                            Return My.Resources.IMG_URL_LINK
                        Case Data.Mnu.MenuLinkType.Document
                            Return My.Resources.IMG_GENERIC_FILE
                        Case Else
                            Return My.Resources.IMG_EXECUTABLE
                    End Select
                ElseIf TypeOf item Is Data.Mnu.MenuGroupSoftware Then
                    Return My.Resources.IMG_GROUP_SOFTWARE
                Else
                    Return My.Resources.IMG_GENERIC_FILE
                End If
            Else
                Return IconExtractor.MakeImage(item.Icon, 16)
            End If
        End Function

        Public Sub ExitOnNode(ByVal depth As Integer, ByVal item As Data.Mnu.MenuNode) Implements Data.Mnu.IMenuExplorer.ExitOnNode
            If depth > 0 Then
                m_StackTree.Pop()
            End If
        End Sub

#End Region

#Region "Menu Item Events"

        Private Sub tsmNotifyExit_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' The application exits only when Globals.Forms is empty. Otherwise the user is warned
            ' and nothing closes.
            If Globals.Forms.Count = 0 Then
                Application.Exit()
            Else
                Globals.Message.MsgBoxExclamation(MyResources.MSG_CLOSE_ALL_WINDOW, "")
            End If
        End Sub

        Private Sub tsmNotifyConfig_Click(ByVal sender As Object, ByVal e As EventArgs)
            My.Forms.frmMain.doShow()
        End Sub

        Private Sub tsmNotifyGoWppSite_Click(ByVal sender As Object, ByVal e As EventArgs)
            Controller.ItemShell.ExecuteExplorer(COptions.wppHomePage)
        End Sub

#End Region

#Region "Execute and Arrange ToolStripMenuItems"

        ''' <summary>
        ''' Associated with on Item Click (generic for ToolStrip) execute the item
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ExecuteItem(ByVal sender As Object, ByVal e As EventArgs)
            ' This handler is attached only to leaf items built here, so the sender is a
            ' ToolStripMenuItemBounded bound to a MenuLeaf.
            Dim oItem As Data.Mnu.MenuLeaf = CType(CType(sender, ToolStripMenuItemBounded).MenuComponent, Data.Mnu.MenuLeaf)
            My.Forms.frmMain.ExecuteItem(oItem, False)
        End Sub

#End Region

#Region "MRU"

        Private Sub m_Changes_MRUListClearNotify(ByVal sender As Object) Handles m_Changes.MRUListClearNotify
            m_MRUQueue.Clear()
        End Sub

        Private Sub m_Changes_NodeMovedNotify(ByVal sender As Object, ByVal oNodeChild As Data.Mnu.MenuComponent, ByVal oNodeOldParent As Data.Mnu.MenuComponent, ByVal oNodeNewParent As Data.Mnu.MenuComponent) Handles m_Changes.NodeMovedNotify
            'At First - element node moved must be removed from the former parent (oNodeOldParent)
            Dim oTsmItemToMove As IStripBounded = GetStripBounded(oNodeChild)
            ' The item is detached from its old parent before the new position is computed, so the
            ' strip copy below does not contain it.
            Dim oParent As IStripBounded = oTsmItemToMove.Parent
            oParent.Nodes.Remove(oTsmItemToMove.ToolStripItem)
            ' Now it is my startPoint for adding it on its new folder
            Dim dest As IStripBounded = GetStripBounded(oNodeNewParent)
            'Also if the node must be inserted as last it is wrong, beacuse it will be added before the placeholder
            'Now in this case, is simpler dealing with menuNode (for accessing on MenuComponent.child ArrayList)
            Dim oNodeNewParentConverted As Data.Mnu.MenuNode = TryCast(oNodeNewParent, Data.Mnu.MenuNode)
            If oNodeNewParentConverted IsNot Nothing Then
                Dim oDataList As ArrayList = New ArrayList(oNodeNewParentConverted.Child)
                Dim oStripList As ArrayList = New ArrayList(dest.Nodes)
                'Find the ItemString in the ToolStripItemCollection list
                Dim sourceIdx As Integer = 0 'souce in MenuNode
                Dim destIdxStart As Integer = 0 ' Starting dest on Tree
                Dim destIdxEnd As Integer = oStripList.Count - 1 ' Last element on tree
                ' On the root, only the configuration section between tsmStartItemsPlaceHolder and
                ' tsmStartMRUPlaceHolder is compared, which skips the fixed menu items and the MRU
                ' section.
                If TypeOf dest Is ContextRoot Then
                    'This because the root tree is not to take in consideration,
                    'The root tree is the configuration
                    destIdxStart = dest.Nodes.IndexOf(My.Forms.frmMain.tsmStartItemsPlaceHolder) + 1
                    destIdxEnd = dest.Nodes.IndexOf(My.Forms.frmMain.tsmStartMRUPlaceHolder) - 1
                End If
                Dim inserted As Boolean = False
                ' The data children already hold the moved node at its new place, while the strip
                ' copy no longer holds its item, so both lists are walked in step and the first
                ' key mismatch is where it belongs. Example: data A, X, B and strips A, B match at
                ' 0 and differ at 1, so X is inserted at 1.
                For destIdx As Integer = destIdxStart To destIdxEnd
                    Dim mcDataLeft As Data.Mnu.MenuComponent = CType(oDataList.Item(sourceIdx), Data.Mnu.MenuComponent)  'mcDataLeft remember here the old node, becuase this is not already remove from oDataList
                    Dim mcStripRight As Data.Mnu.MenuComponent = CType(oStripList.Item(destIdx), IStripBounded).MenuComponent
                    If mcDataLeft.Key <> mcStripRight.Key Then
                        dest.Nodes.Insert(destIdx, oTsmItemToMove.ToolStripItem)
                        inserted = True
                        Exit For
                    End If
                    sourceIdx += 1
                Next
                If Not inserted Then
                    ' No mismatch means the moved node is last among the data children, so it goes
                    ' just after the compared range.
                    dest.Nodes.Insert(destIdxEnd + 1, oTsmItemToMove.ToolStripItem)
                End If
            End If
        End Sub

        Private Sub m_Changes_NodeRemovedNotify(ByVal sender As Object, ByVal oNode As Data.Mnu.MenuComponent) Handles m_Changes.NodeRemovedNotify
            Dim ToolStripFound As IStripBounded = GetStripBounded(oNode)
            Dim parent As IStripBounded = ToolStripFound.Parent
            Try
                'If the MRU queue contains the element it is removed
                Dim oLeaf As Data.Mnu.MenuLeaf = TryCast(oNode, Data.Mnu.MenuLeaf)
                ' Removing the leaf from the queue raises Changed and rebuilds the MRU display
                ' before the strip item itself is detached. Failures here are ignored so the strip
                ' removal still runs.
                If oLeaf IsNot Nothing AndAlso m_MRUQueue.Contains(oLeaf) Then
                    m_MRUQueue.Remove(oLeaf)
                End If
            Catch
            End Try
            parent.Nodes.Remove(ToolStripFound.ToolStripItem)
            m_ToolTipEx.RemoveObject(ToolStripFound.ToolStripItem)
        End Sub

        Private Sub m_Changes_NodeAddedNotify(ByVal sender As Object, ByVal oNodeChild As Data.Mnu.MenuComponent, ByVal oNodeParent As Data.Mnu.MenuComponent) Handles m_Changes.NodeAddedNotify
            Dim oTsmItem As IStripBounded
            If TypeOf oNodeChild Is Data.Mnu.MenuSeparator Then
                oTsmItem = New ToolStripSeparatorBounded(CType(oNodeChild, Data.Mnu.MenuSeparator))
                Dim idx As Integer = DirectCast(oNodeParent, Data.Mnu.MenuNode).Child.IndexOf(oNodeChild)
                Dim oParent As IStripBounded = GetStripBounded(oNodeParent)
                ' The separator's index among the data children is offset on the root by the
                ' position after tsmStartItemsPlaceHolder.
                If oParent.Type = ElementType.Root Then idx += m_CmsRoot.Nodes.IndexOf(My.Forms.frmMain.tsmStartItemsPlaceHolder) + 1
                oParent.Nodes.Insert(idx, oTsmItem.ToolStripItem)
            Else
                Dim oImg As Image = GetBitMap(oNodeChild)
                If TypeOf oNodeChild Is Data.Mnu.MenuLeaf Then
                    'ExecuteItem for MenuLeaf Only
                    oTsmItem = New ToolStripMenuItemBounded(oNodeChild, oImg, AddressOf ExecuteItem)
                Else
                    'No ExecuteItem for MenuGroup---[Menu]
                    oTsmItem = New ToolStripMenuItemBounded(oNodeChild, oImg)
                End If

                If oNodeParent.Key = "K_1" Then
                    ' New top-level items go at the end of the configuration section, just before
                    ' the MRU start placeholder. In submenus they are appended.
                    m_CmsRoot.Nodes.Insert(m_CmsRoot.Nodes.IndexOf(My.Forms.frmMain.tsmStartMRUPlaceHolder), oTsmItem.ToolStripItem)
                Else
                    GetStripBounded(oNodeParent).Nodes.Add(oTsmItem.ToolStripItem)
                End If
                m_ToolTipEx.SetObject(oTsmItem)
            End If
        End Sub

        Private Sub m_Changes_NodesSortedNotify(ByVal sender As Object, ByVal oNode As Data.Mnu.MenuComponent) Handles m_Changes.NodesSortedNotify
            Dim oTsmItemFound As IStripBounded = GetStripBounded(oNode)
            With oTsmItemFound
                ' The items are copied before Clear empties the collection, then re-added in
                ' sorted order.
                Dim oSortList As ArrayList = New ArrayList(.Nodes)
                oSortList.Sort(New ToolStripItemComparer)
                .Nodes.Clear()
                For Each itItem As ToolStripItem In oSortList
                    .Nodes.Add(itItem)
                Next
            End With
        End Sub

        ''' <summary>
        ''' Event on Change Options on ChangesMediator - Object
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <remarks></remarks>
        Private Sub m_Changes_OptionChangesNotify(ByVal sender As Object, ByVal HotKeyChanged As Boolean) Handles m_Changes.OptionChangesNotify
            If m_MRUQueue.MaxDimension <> COptions.MRUNumber Then
                m_MRUQueue.MaxDimension = COptions.MRUNumber
            End If
            ' This refresh is called directly because ActiveMRU or ActiveSubMenuMRU may change
            ' while the size stays the same, which raises no Changed event.
            m_MRUQueue_Changed()
            Visible = COptions.ActiveTrayIcon
            If m_sTrayIconPath <> COptions.TrayIconPath Then
                m_sTrayIconPath = COptions.TrayIconPath
                ChangeIcon()
            End If
        End Sub

        ''' <summary>
        ''' On Special Event from ChangesMediator - Object
        ''' Event on change The quote of noSoftware on WPP
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <remarks></remarks>
        Private Sub m_Changes_PgmCountChangedNotify(ByVal sender As Object) Handles m_Changes.PgmCountChangedNotify
            ' On .NET Framework, NotifyIcon.Text rejects strings longer than 63 characters, so the
            ' formatted text must stay within that.
            My.Forms.frmMain.NotifyIcon.Text = Utility.Message.ExpandCtrlChars(String.Format(MyResources.DES_NOTIFY_ICON, My.Forms.frmMain.m_TabStatsController.PgmCount, TabStatsController.wppFreeSpacePerc()))
        End Sub

        ''' <summary>
        ''' Event from ItemShell - Object when in the ShellExecute is Created a Process 
        ''' Update Usage Data & Notify the Freshly executed MenuLeaf
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="oMenuItem"></param>
        ''' <remarks></remarks>
        Private Sub m_Changes_ShellNotify(ByVal sender As Object, ByVal oMenuItem As Data.Mnu.MenuLeaf) Handles m_Changes.ShellNotify
            ' A leaf already in the queue moves to the newest position instead of being
            ' duplicated.
            If Not oMenuItem.IsNotOnMRU Then    'THIS - It says if a menuLeaf can go on the MRU queue
                m_MRUQueue.Add(oMenuItem)
            End If
        End Sub


        Private Sub loadMRU()

            Dim oSettings As CSettingsList = COptions.GetMru
            Dim oMruList As List(Of Data.Mnu.MenuLeaf) = New List(Of Data.Mnu.MenuLeaf)
            If oSettings.Count > 0 Then
                Dim oStrLastMru As Stack(Of String) = New Stack(Of String)
                ' MRURefreshSettings writes the newest entry as MRUItem0. Pushing the values in
                ' enumeration order and popping them back reverses that, so AddRange gets the
                ' oldest first and the newest ends last in the queue.
                For Each kvpSMru As KeyValuePair(Of String, String) In oSettings
                    oStrLastMru.Push(kvpSMru.Value)
                Next
                While oStrLastMru.Count > 0
                    Try
                        ' Titles no longer in the menu, for example after a rename or removal, are
                        ' skipped silently. Other errors are reported and the rest still load.
                        oMruList.Add(m_MnuListByTitle.Item(oStrLastMru.Pop))
                    Catch oKeyNotFound As KeyNotFoundException
                    Catch ex As Exception
                        Utility.Message.MsgBoxError("NotifyIconController:LoadMRU", ex)
                    End Try
                End While
                ' When no saved title resolves, the queue is left untouched and no Changed is
                ' raised.
                If oMruList.Count > 0 Then m_MRUQueue.AddRange(oMruList)
            End If

        End Sub

        ''' <summary>
        ''' The Refresh of the MRU on the RootContextMenuStrip
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub m_MRUQueue_Changed() Handles m_MRUQueue.Changed
            'In any case The MRU list is cleaned:
            'All MRU dedicated items is deleted
            MRUClear()
            ' MRUClear has already torn down the layout of the previous m_MruState. The state is
            ' only replaced at the end, so the next clear knows which layout to remove.
            Dim newMruAction As MRUState = GetMRUState()

            Select Case newMruAction
                'The MRU List is added on root (and refreshed)
                Case MRUState.OnRoot
                    MRURefreshRoot()
                Case MRUState.OnSubMenu
                    MRURefreshSubMenu()
                    'The MRU List is removed from sub menu
                Case MRUState.None
                    MRURefreshNone()
            End Select
            m_MruState = newMruAction
        End Sub

        ''' <summary>
        ''' No action on MRU refresh 
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared Sub MRURefreshNone()
            My.Forms.frmMain.tsmMRURecents.Visible = False
            My.Forms.frmMain.tsmStartMRUPlaceHolder.Visible = True
            My.Forms.frmMain.tsmEndMRUPlaceHolder.Visible = False
        End Sub

        ''' <summary>
        ''' Reset the MRU Menu,
        ''' The second Action clear the List 
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub MRUClear()
            Select Case m_MruState
                Case MRUState.OnRoot
                    With My.Forms.frmMain.cmsNotifyIcon.Items
                        Dim idxStartIm As Integer = .IndexOf(My.Forms.frmMain.tsmMRURecents) + 1
                        ' Everything between tsmMRURecents and tsmEndMRUPlaceHolder is MRU
                        ' content. The end placeholder must follow tsmMRURecents in the root
                        ' items, or RemoveAt runs past the end and throws.
                        While .Item(idxStartIm) IsNot My.Forms.frmMain.tsmEndMRUPlaceHolder
                            .RemoveAt(idxStartIm)
                        End While
                    End With
                Case MRUState.OnSubMenu
                    My.Forms.frmMain.tsmMRURecents.DropDownItems.Clear()
                    My.Forms.frmMain.tsmMRURecents.Visible = False
                Case MRUState.None
                    'In This kind of state, no MRU Queue, no MRUControls (Simply Hidden)
                    'No Dispose, no Clear "List". The List is not created...
            End Select
            My.Forms.frmMain.tsmEndMRUPlaceHolder.Visible = False
        End Sub


        ''' <summary>
        ''' Checks active state args. and return the current state of mru
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function GetMRUState() As MRUState
            'Check active state and details and determine MRUState
            If COptions.ActiveMRU Then
                ' ActiveSubMenuMRU only matters when ActiveMRU is on.
                If COptions.ActiveSubMenuMRU Then
                    Return MRUState.OnSubMenu
                Else
                    Return MRUState.OnRoot
                End If
            Else
                Return MRUState.None
            End If
        End Function

        ''' <summary>
        ''' Here strip stands for ToolstripMenuItemBounded *OR* ContextMenuRoot *OR* ToolstripSeparatorBounded 
        ''' </summary>
        ''' <param name="oMenuComponent"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetStripBounded(ByVal oMenuComponent As Data.Mnu.MenuComponent) As IStripBounded
            ' Matching is by reference, not by key. The root compares against whatever the
            ' Provider returns at that moment.
            If m_CmsRoot.MenuComponent Is oMenuComponent Then Return m_CmsRoot
            For Each oStrip As Object In m_CmsRoot.Nodes
                If TypeOf oStrip Is IStripBounded Then
                    Dim oStripBoundFound As IStripBounded = FindStripBounded(oMenuComponent, CType(oStrip, IStripBounded))
                    If oStripBoundFound IsNot Nothing Then
                        Return oStripBoundFound
                    End If
                End If
            Next
            ' Callers do not catch this, so a component not present in the tray tree makes the
            ' change handler fail.
            Throw New ApplicationException("oMenuComponent not found")
        End Function

        ''' <summary>
        ''' Here especially used for ToolStripMenuBounded
        ''' </summary>
        ''' <param name="oMenuComponentToFind"></param>
        ''' <param name="oTsmItemParent"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function FindStripBounded(ByVal oMenuComponentToFind As Data.Mnu.MenuComponent, ByVal oTsmItemParent As IStripBounded) As IStripBounded
            If oTsmItemParent.MenuComponent Is oMenuComponentToFind Then Return oTsmItemParent
            If oTsmItemParent.Type <> ElementType.Separator Then
                ' Every child of a non-separator strip is cast to IStripBounded, so submenus must
                ' hold only bound items.
                For Each item As IStripBounded In oTsmItemParent.Nodes
                    Dim oStripBound As IStripBounded = FindStripBounded(oMenuComponentToFind, item)
                    If oStripBound IsNot Nothing Then
                        Return oStripBound
                    End If
                Next
            End If
            Return Nothing
        End Function


#End Region

#Region "Save MRU"

        Public Sub MRURefreshSettings()
            Dim oSettings As CSettingsList = COptions.GetMru
            ' The stored list is rewritten from scratch, so entries no longer in the queue are
            ' dropped.
            oSettings.Clear()
            Dim oRevList As Data.Mnu.MenuLeaf() = m_MRUQueue.ToArray
            ' The queue keeps the newest entry at the end, so it is written out backwards.
            ' Example: queue A, B, C (C newest) gives MRUItem0 = C, MRUItem1 = B, MRUItem2 = A.
            For i As Integer = oRevList.Length - 1 To 0 Step -1
                Dim sKey As String = String.Format("MRUItem{0}", oRevList.Length - i - 1)
                oSettings.Add(sKey, oRevList(i).Text)
            Next
            COptions.SaveMru()
        End Sub

#End Region

#Region "Miscelaneous Events"

        Private Sub m_Notify_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Notify.DoubleClick
            'Coherently to the structure of menus
            tsmNotifyConfig_Click(m_Notify, New EventArgs)
        End Sub

        Private Sub m_Notify_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_Notify.MouseClick
            ' Only the left button is handled here. The right button opens the context menu by
            ' itself.
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Select Case COptions.ActionClickLeft
                    Case COptions.enuActionClickLeft.ShowMenu
                        Dim notifyType As Type = GetType(NotifyIcon)
                        ' NotifyIcon has no public method to open its ContextMenuStrip, so its
                        ' non-public ShowContextMenu is called through reflection. Where that member
                        ' is absent (Mono), the menu is shown at the cursor.
                        Dim m As MethodInfo = notifyType.GetMethod("ShowContextMenu", BindingFlags.Instance Or BindingFlags.NonPublic)
                        If m IsNot Nothing Then
                            m.Invoke(sender, Nothing)
                        Else
                            m_Notify.ContextMenuStrip.Show(Cursor.Position)
                        End If
                    Case COptions.enuActionClickLeft.ShowWindow
                        tsmNotifyConfig_Click(m_Notify, New EventArgs)
                End Select
            End If
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Inner Class to rapresent the context Menu Root (use for take the first access of component
    ''' </summary>
    ''' <remarks></remarks>
    Private Class ContextRoot
        Implements IStripBounded
        ''' <summary>
        ''' Set by the last constructed instance. Separators without an OwnerItem report this as
        ''' their parent.
        ''' </summary>
        Public Shared Root As ContextRoot
        Private m_ContextMenuStrip As ContextMenuStrip

        Public Sub New(ByVal oRootContextMenuStrip As ContextMenuStrip)
            m_ContextMenuStrip = oRootContextMenuStrip
            Root = Me
        End Sub

        Public Property MenuComponent() As Data.Mnu.MenuComponent Implements IStripBounded.MenuComponent
            Get
                ' Read on each access, so it follows the menu the Provider currently holds.
                Return My.Forms.frmMain.Provider.GetMenu
            End Get
            Set(ByVal value As Data.Mnu.MenuComponent)
                Throw New ApplicationException("ContextRoot:Set Root Node is forbidden")
            End Set
        End Property

        Public ReadOnly Property Nodes() As ToolStripItemCollection Implements IStripBounded.Nodes
            Get
                Return m_ContextMenuStrip.Items
            End Get
        End Property

        Private ReadOnly Property IStripBounded_Parent() As IStripBounded Implements IStripBounded.Parent
            Get
                ' The root has no parent. Handlers that ask a found strip for its Parent throw if
                ' given the root component.
                Throw New ApplicationException("ContextRoot:Parent is forbidden")
            End Get
        End Property

        Public ReadOnly Property ToolStripItem() As System.Windows.Forms.ToolStripItem Implements IStripBounded.ToolStripItem
            Get
                Throw New ApplicationException("ContextRoot:ToolStripItem is forbidden")
            End Get
        End Property

        Public ReadOnly Property Type() As ElementType Implements IStripBounded.Type
            Get
                Return ElementType.Root
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Inner Class to rapresent the Separator in MenuBounded 
    ''' </summary>
    ''' <remarks></remarks>
    Private Class ToolStripSeparatorBounded
        Inherits System.Windows.Forms.ToolStripSeparator
        Implements IStripBounded
        Private m_MenuComponent As Data.Mnu.MenuSeparator

        Public Sub New(ByVal dataItem As Data.Mnu.MenuSeparator)
            m_MenuComponent = dataItem
        End Sub

        Public Property MenuComponent() As Data.Mnu.MenuComponent Implements IStripBounded.MenuComponent
            Get
                Return m_MenuComponent
            End Get
            Set(ByVal value As Data.Mnu.MenuComponent)
                m_MenuComponent = DirectCast(value, Data.Mnu.MenuSeparator)
            End Set
        End Property

        Public ReadOnly Property ToolStripItem() As System.Windows.Forms.ToolStripItem Implements IStripBounded.ToolStripItem
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Type() As ElementType Implements IStripBounded.Type
            Get
                Return ElementType.Separator
            End Get
        End Property

        Public ReadOnly Property Nodes() As ToolStripItemCollection Implements IStripBounded.Nodes
            Get
                ' Separators have no children. Callers must check Type before using Nodes, as
                ' FindStripBounded does.
                Return Nothing
            End Get
        End Property

        Private ReadOnly Property IStripBounded_Parent() As IStripBounded Implements IStripBounded.Parent
            Get
                ' A separator inside a dropdown has the bound menu item as OwnerItem. A top-level
                ' one has none and belongs to the root. A non-bound owner makes DirectCast throw.
                If Not Me.OwnerItem Is Nothing Then
                    Return DirectCast(Me.OwnerItem, IStripBounded)
                End If
                Return ContextRoot.Root
            End Get
        End Property
    End Class

End Class
