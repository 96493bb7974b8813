Imports System.IO
Imports peldeVio.Data.Config
Imports peldeVio.Data.Mnu
Imports peldeVio.Controller
Imports peldeVio.Controller.DataEnumerators

Partial Public Class frmMain
    Inherits Utility.Window.SnappedForm

#Region "Tab Controllers"

#Region "TabSearchController"
    ''' <summary>
    ''' Search tab: finds the programs whose name (and with chkExtendedSearch also the description)
    ''' contains the searched text, and runs the list's context menu on the selected one.
    ''' </summary>
    Private Class TabSearchController
        ''' <summary>
        ''' Form whose controls this controller wires up in the constructor and reads or fills in
        ''' every handler.
        ''' </summary>
        Private m_Form As frmMain
        ''' <summary>
        ''' Trimmed and lowercased text of the current search, kept in a field because IsMatching is
        ''' handed over as a delegate that gets only the item.
        ''' </summary>
        Private m_SearchText As String = ""

        Public Sub New(ByVal f As frmMain)
            m_Form = f

            AddHandler f.btnSearch.Click, AddressOf btnSearch_Click
            AddHandler f.txtSearch.TextChanged, AddressOf txtSearch_TextChanged
            AddHandler f.grdSearchResult.CellMouseDown, AddressOf grdSearchResult_CellMouseDown
            AddHandler f.grdSearchResult.CellDoubleClick, AddressOf grdSearchResult_CellDoubleClick
            AddHandler f.cmsListView.Opening, AddressOf cmsListView_Opening
            AddHandler f.tsmLsvAvvio.Click, AddressOf tsmLsvAvvio_Click
            ' Run and Run as administrator share one handler, which tells them apart by comparing
            ' the sender with tsmLsvAsAdmin.
            AddHandler f.tsmLsvAsAdmin.Click, AddressOf tsmLsvAvvio_Click
            AddHandler f.tsmLsvOpenProgramFolder.Click, AddressOf tsmLsvOpenProgramFolder_Click
            AddHandler f.tsmLsvWebSite.Click, AddressOf tsmLsvWebSite_Click
            AddHandler f.tsmLsvWppWebSite.Click, AddressOf tsmLsvWppWebSite_Click
            AddHandler f.tsmLsvXCredits.Click, AddressOf tsmLsvXCredits_Click
            AddHandler f.tsmLsvProperty.Click, AddressOf tsmLsvProperty_Click
            AddHandler f.tsmLsvGoTree.Click, AddressOf tsmLsvGoTree_Click
        End Sub

#Region "Search"
        ''' <summary>
        ''' Refills the result list; an empty text leaves it empty. Each row keeps its MenuItem in
        ''' the Tag.
        ''' </summary>
        Private Sub Search()
            ' The rows are cleared before the empty-text check, so an empty search leaves no stale
            ' results.
            m_Form.grdSearchResult.Rows.Clear()
            ' Both sides of the compare are lowercased, so the match ignores case: "Fire" becomes
            ' "fire" and matches a program named "Firefox".
            m_SearchText = m_Form.txtSearch.Text.Trim.ToLower
            If m_SearchText = "" Then Return

            Dim oRoot As MenuComponent = m_Form.Provider.GetMenu()
            ' The leaf-to-category map is built once per search with one walk of the menu, not
            ' once per matching item.
            Dim oCategories As Dictionary(Of MenuLeaf, String) = LeafCategories.GetList(oRoot)
            ' The walk calls IsMatching for each item, and only the items it accepts come back
            ' here.
            For Each oItem As MenuItem In ElementsWithCondition.GetList(oRoot, AddressOf IsMatching)
                ' Columns are icon, name, category, version and revision. The category lookup
                ' always finds the item, because LeafCategories puts an entry for every leaf of
                ' the same root.
                Dim iRow As Integer = m_Form.grdSearchResult.Rows.Add(DefaultIcon(oItem), oItem.Text, oCategories(oItem), oItem.SoftwareVersion, oItem.XRevision)
                ' The row keeps its item in Tag so SelectedItem and the double click get the
                ' program back without looking it up by name.
                m_Form.grdSearchResult.Rows(iRow).Tag = oItem
            Next
        End Sub

        Private Function IsMatching(ByVal oItem As MenuItem) As Boolean
            ' A name match returns at once, so the description is read only when the name fails.
            If oItem.Text.ToLower.Contains(m_SearchText) Then Return True
            ' The description is searched only while the extended-search box is checked.
            Return m_Form.chkExtendedSearch.Checked AndAlso oItem.Description.ToLower.Contains(m_SearchText)
        End Function

        Private Function SelectedItem() As MenuItem
            If m_Form.grdSearchResult.SelectedRows.Count > 0 Then
                ' Only the first selected row counts. TryCast gives Nothing instead of throwing if
                ' the Tag holds no MenuItem.
                Return TryCast(m_Form.grdSearchResult.SelectedRows(0).Tag, MenuItem)
            End If
            Return Nothing
        End Function

        Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs)
            Search()
        End Sub

        ''' <summary>
        ''' With AutomaticSearch the list follows the typing once the text has the minimum length.
        ''' </summary>
        Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' With automatic search off, typing does nothing, and only the button searches.
            If COptions.AutomaticSearch Then
                ' The trimmed length is tested, so with a minimum of 3 the text " ab " (2
                ' characters) clears the list instead of searching.
                If m_Form.txtSearch.Text.Trim.Length >= COptions.AutomaticSearchMinCharacter Then
                    Search()
                Else
                    ' Text shorter than the minimum empties the list, so results for a longer,
                    ' earlier text do not stay on screen.
                    m_Form.grdSearchResult.Rows.Clear()
                End If
            End If
        End Sub
#End Region

#Region "List Events"
        ''' <summary>
        ''' Any button selects the row under the pointer, so the context menu acts on it.
        ''' </summary>
        Private Sub grdSearchResult_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
            ' Row index -1 is the column header, which has no row to select.
            If e.RowIndex > -1 Then
                m_Form.grdSearchResult.Rows(e.RowIndex).Selected = True
            End If
        End Sub

        Private Sub grdSearchResult_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If e.RowIndex > -1 Then
                ' A double click runs the program normally, never as administrator.
                m_Form.ExecuteItem(CType(m_Form.grdSearchResult.Rows(e.RowIndex).Tag, MenuItem), False)
            End If
        End Sub

        ''' <summary>
        ''' With no selected program the item entries are disabled; Save list and Option stay on.
        ''' </summary>
        Private Sub cmsListView_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
            Dim oItem As MenuItem = SelectedItem()
            Dim bSelected As Boolean = oItem IsNot Nothing
            With m_Form
                .tsmLsvAvvio.Enabled = bSelected
                .tsmLsvAsAdmin.Enabled = bSelected
                .tsmLsvOpenProgramFolder.Enabled = bSelected
                ' AndAlso stops before oItem is read when nothing is selected, so a null item is
                ' never touched.
                .tsmLsvWebSite.Enabled = bSelected AndAlso Not String.IsNullOrEmpty(oItem.OfficialWebSite)
                .tsmLsvWppWebSite.Enabled = bSelected
                ' The credits entry is enabled only for programs marked as X software.
                .tsmLsvXCredits.Enabled = bSelected AndAlso oItem.IsXSoftware
                .tsmLsvProperty.Enabled = bSelected
                .tsmLsvGoTree.Enabled = bSelected
            End With
        End Sub
#End Region

#Region "Context Menu Events"
        Private Sub tsmLsvAvvio_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim oItem As MenuItem = SelectedItem()
            If oItem IsNot Nothing Then
                ' True only when the administrator entry raised the click.
                m_Form.ExecuteItem(oItem, sender Is m_Form.tsmLsvAsAdmin)
            End If
        End Sub

        Private Sub tsmLsvOpenProgramFolder_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim oItem As MenuItem = SelectedItem()
            If oItem IsNot Nothing Then
                m_Form.OpenProgramFolder(oItem)
            End If
        End Sub

        Private Sub tsmLsvWebSite_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim oItem As MenuItem = SelectedItem()
            If oItem IsNot Nothing Then
                GoToWebSite(oItem)
            End If
        End Sub

        Private Sub tsmLsvWppWebSite_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim oItem As MenuItem = SelectedItem()
            If oItem IsNot Nothing Then
                SearchOnWppWebSite(oItem)
            End If
        End Sub

        Private Sub tsmLsvXCredits_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' The entry can only be clicked when Opening found a selected X software item.
            m_Form.ShowXCredits(SelectedItem())
        End Sub

        ''' <summary>
        ''' Like the tree's Properties, an edit is saved at once. The list is searched again so the
        ''' row shows the new values.
        ''' </summary>
        Private Sub tsmLsvProperty_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim oItem As MenuItem = SelectedItem()
            If oItem Is Nothing Then Return
            Try
                ' The editor works on the item itself, and the save writes the whole menu right
                ' after the dialog.
                frmProgram.Edit(oItem, m_Form)
                m_Form.Provider.Save()
                ' The list is rebuilt from the text still in the box, so an edited name that no
                ' longer matches drops out of the results.
                Search()
            Catch ex As ApplicationException
                Message.MsgBoxExclamation(m_Form, ex.Message, m_Form.tsmLsvProperty.Text)
            Catch ex As Exception
                Utility.Message.MsgBoxError(ex)
            End Try
        End Sub

        Private Sub tsmLsvGoTree_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim oItem As MenuItem = SelectedItem()
            If oItem IsNot Nothing Then
                m_Form.GoTree(oItem)
            End If
        End Sub
#End Region

    End Class
#End Region

#Region "TabStatsController"
    ''' <summary>
    ''' Stats tab: the general panel (system, the suite's drive, programs and categories) and the
    ''' lists chosen with the buttons of SlidingPanel1.
    ''' </summary>
    Private Class TabStatsController
        Implements IMenuExplorer

        ''' <summary>
        ''' A row of grdStatList that shows a program; header rows are plain GridRecords.
        ''' </summary>
        Private Class StatRecord
            Inherits Utility.Window.DataGridViewEx.GridRecord
            ''' <summary>
            ''' Item, Icon and Category are filled by AddGroup and read back, one cell at a time, by
            ''' grdStatList_CellValueNeeded.
            ''' </summary>
            Public Item As MenuItem
            Public Icon As Bitmap
            Public Category As String
        End Class

        Private m_Form As frmMain
        ''' <summary>
        ''' Counts shown on the panel. lblTotal shows their sum, so each setter of the labels needs
        ''' both values current.
        ''' </summary>
        Private m_PgmCount As Integer
        Private m_CatCount As Integer
        ' Counters of the walk done by Recalc
        Private m_PgmFound As Integer
        Private m_CatFound As Integer

        Public Sub New(ByVal f As frmMain)
            m_Form = f

            ' System, machine and user names are set once here and are not refreshed by Recalc.
            f.lblSystem.Text = Environment.OSVersion.VersionString
            f.lblPcName.Text = Environment.MachineName
            f.lblCurrentUser.Text = Environment.UserName

            ' The splitter opens as last saved, and SlidingPanel1_SplitterStatus saves it again on
            ' every change.
            f.SlidingPanel1.SplitterIsOpened = COptions.SplitterOpened
            AddHandler f.SlidingPanel1.SplitterStatus, AddressOf SlidingPanel1_SplitterStatus
            AddHandler f.SlidingPanel1.ItemClicked, AddressOf SlidingPanel1_ItemClicked
            ' The grid holds no cell values of its own; each cell is asked for from
            ' grdStatList.Values when it is drawn.
            AddHandler f.grdStatList.CellValueNeeded, AddressOf grdStatList_CellValueNeeded
        End Sub

#Region "Counts"
        ''' <summary>
        ''' Programs are the leaves the tree shows as items (programs and groups of programs).
        ''' Setting it shows the new count and tells the tray icon through ChangesMediator.
        ''' </summary>
        Public Property PgmCount() As Integer
            Get
                Return m_PgmCount
            End Get
            Set(ByVal value As Integer)
                m_PgmCount = value
                m_Form.lblSwInserted.Text = m_PgmCount.ToString
                ' The total uses the stored category count, so that count has to be current before
                ' this setter runs.
                m_Form.lblTotal.Text = (m_PgmCount + m_CatCount).ToString
                ' The same setter also serves the single increment done when a program is added to
                ' the tree.
                ChangesMediator.Istance.PgmCountChanged(Me)
            End Set
        End Property

        ''' <summary>
        ''' Counts programs and categories again and reads the suite's drive.
        ''' </summary>
        Public Sub Recalc()
            ' Both counters are reset because the callbacks only add to them.
            m_PgmFound = 0
            m_CatFound = 0
            ' Explore calls back EntryOnNode and EntryOnLeaf below for every node and leaf.
            m_Form.Provider.GetMenu().Explore(0, Me)

            ' The category count is stored before PgmCount is set, so the setter's total already
            ' includes the new categories.
            m_CatCount = m_CatFound
            m_Form.lblCatInserted.Text = m_CatCount.ToString
            PgmCount = m_PgmFound

            Dim oDrive As DriveInfo = SuiteDrive()
            m_Form.lblDriveSize.Text = SizeToString(oDrive.TotalSize)
            ' Used space is size minus free space, e.g. 500 GB size with 120 GB free gives 380 GB
            ' used.
            m_Form.lblUsedSpace.Text = SizeToString(oDrive.TotalSize - oDrive.TotalFreeSpace)
            m_Form.lblFreeSpace.Text = SizeToString(oDrive.TotalFreeSpace)
        End Sub

        ''' <summary>
        ''' Free space of the suite's drive, in percent of its size.
        ''' </summary>
        Public Shared Function wppFreeSpacePerc() As Integer
            Dim oDrive As DriveInfo = SuiteDrive()
            ' The multiply comes first and \ drops the remainder: 1000 bytes free of 3000 gives
            ' 100000 \ 3000 = 33.
            Return CInt(oDrive.TotalFreeSpace * 100 \ oDrive.TotalSize)
        End Function

        Private Shared Function SuiteDrive() As DriveInfo
            ' The drive is the root of the program's current directory, e.g. the directory
            ' "E:\Suite\Launcher" gives drive "E:\".
            Return New DriveInfo(Path.GetPathRoot(Globals.CurrentDir))
        End Function

        ''' <summary>
        ''' 1536 gives "1.5 KB".
        ''' </summary>
        Private Shared Function SizeToString(ByVal lBytes As Long) As String
            Dim sUnits() As String = {"B", "KB", "MB", "GB", "TB"}
            Dim dSize As Double = lBytes
            Dim i As Integer = 0
            ' Divides by 1024 until the value is under 1024 or TB is reached, so sizes of 1024 TB
            ' and more stay in TB, e.g. "2048 TB".
            While dSize >= 1024 AndAlso i < sUnits.Length - 1
                dSize /= 1024
                i += 1
            End While
            ' Up to two decimals, trailing zeros dropped: 1024 bytes prints "1 KB".
            Return String.Format("{0:0.##} {1}", dSize, sUnits(i))
        End Function

        ''' <summary>
        ''' The root is explored at depth 0 and is not a category.
        ''' </summary>
        Private Sub EntryOnNode(ByVal depth As Integer, ByVal item As MenuNode) Implements IMenuExplorer.EntryOnNode
            ' Every node below the root counts, nested categories included.
            If depth > 0 Then m_CatFound += 1
        End Sub

        Private Sub ExitOnNode(ByVal depth As Integer, ByVal item As MenuNode) Implements IMenuExplorer.ExitOnNode
            ' nothing to do
        End Sub

        Private Sub EntryOnLeaf(ByVal depth As Integer, ByVal item As MenuLeaf) Implements IMenuExplorer.EntryOnLeaf
            ' Only items and groups count as programs, so separators and other leaf types are
            ' skipped.
            If item.LeafType = MenuLeafType.Item OrElse item.LeafType = MenuLeafType.Group Then
                m_PgmFound += 1
            End If
        End Sub
#End Region

#Region "Sliding Panel"
        Private Sub SlidingPanel1_SplitterStatus(ByVal sender As Object, ByVal Opened As Boolean)
            COptions.SplitterOpened = Opened
        End Sub

        ''' <summary>
        ''' System shows the general panel; every other button fills grdStatList with its groups.
        ''' </summary>
        Private Sub SlidingPanel1_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs)
            ' The System button only swaps the panels and leaves the list as it was.
            If e.ClickedItem Is m_Form.tsbSystem Then
                m_Form.panStatGeneral.Visible = True
                m_Form.panStatList.Visible = False
                Return
            End If
            ' Any other item of the strip (its overflow button) changes nothing.
            If Array.IndexOf(New ToolStripItem() {m_Form.tsbAssociation, m_Form.tsbProtocols, m_Form.tsbHotKeys, m_Form.tsbShortCut, m_Form.tsbAsAdmin}, e.ClickedItem) < 0 Then Return

            ' Every group below reads one menu and one category map taken here.
            Dim oRoot As MenuComponent = m_Form.Provider.GetMenu()
            Dim oCategories As Dictionary(Of MenuLeaf, String) = LeafCategories.GetList(oRoot)
            ' The grid is emptied before its list changes, so no row is read from a list being rebuilt.
            m_Form.grdStatList.RowCount = 0
            m_Form.grdStatList.Values.Clear()

            ' Select Case True runs the first Case whose condition is True, one per clicked
            ' button.
            Select Case True
                Case e.ClickedItem Is m_Form.tsbAssociation
                    ' Each extension becomes its own group, primary associations first, then the
                    ' alternate ones.
                    For Each sExt As String In COptions.AssociatedExtension
                        AddLinkGroup(MyResources.DES_PRIMARY_ASSOCIATION & " " & sExt, COptions.AssociatedProgram(sExt), oRoot, oCategories)
                    Next
                    For Each sExt As String In COptions.AssociatedExtensionAlt
                        AddLinkGroup(MyResources.DES_ALTERNATE_ASSOCIATION & " " & sExt, COptions.AssociatedProgramAlt(sExt), oRoot, oCategories)
                    Next
                Case e.ClickedItem Is m_Form.tsbProtocols
                    AddLinkGroup(MyResources.DES_PROCOLS & " " & ProtocolNames.MAILTO, COptions.Mailto, oRoot, oCategories)
                    AddLinkGroup(MyResources.DES_PROCOLS & " " & ProtocolNames.HTTP, COptions.HTTP, oRoot, oCategories)
                    AddLinkGroup(MyResources.DES_PROCOLS & " " & ProtocolNames.FTP, COptions.FTP, oRoot, oCategories)
                Case e.ClickedItem Is m_Form.tsbHotKeys
                    ' Each Finder list becomes one group, and a list with no items still adds its
                    ' header.
                    AddGroup(MyResources.DES_HOTKEYS, Finder.ElementsWithHotKey(oRoot), oCategories)
                Case e.ClickedItem Is m_Form.tsbShortCut
                    AddGroup(MyResources.DES_DESKTOP_SHORTCUT, Finder.ElementsWithShortcutDesktop(oRoot), oCategories)
                    AddGroup(MyResources.DES_SEND_TO, Finder.ElementsWithSendTo(oRoot), oCategories)
                Case e.ClickedItem Is m_Form.tsbAsAdmin
                    AddGroup(MyResources.DES_AS_ADMIN, Finder.ElementsWithAsAdmin(oRoot), oCategories)
            End Select

            ' The rows are refreshed once, after every value is in the list.
            m_Form.grdStatList.RefreshRows()
            m_Form.panStatList.Visible = True
            m_Form.panStatGeneral.Visible = False
        End Sub

        Private Sub AddGroup(ByVal sHeader As String, ByVal oItems As List(Of MenuItem), ByVal oCategories As Dictionary(Of MenuLeaf, String))
            ' Headers are plain GridRecords, so grdStatList_CellValueNeeded fails its StatRecord
            ' cast on them and gives no value.
            Dim oHeader As New Utility.Window.DataGridViewEx.GridRecord
            oHeader.Header = sHeader
            m_Form.grdStatList.AddValue(oHeader)
            For Each oItem As MenuItem In oItems
                Dim oRecord As New StatRecord
                oRecord.Item = oItem
                oRecord.Icon = DefaultIcon(oItem)
                ' Top-level programs have "" as their category, as LeafCategories sets.
                oRecord.Category = oCategories(oItem)
                m_Form.grdStatList.AddValue(oRecord)
            Next
        End Sub

        ''' <summary>
        ''' An empty link (no program set) adds nothing. A link that is not in the menu adds only
        ''' the header.
        ''' </summary>
        Private Sub AddLinkGroup(ByVal sHeader As String, ByVal sLink As String, ByVal oRoot As MenuComponent, ByVal oCategories As Dictionary(Of MenuLeaf, String))
            If String.IsNullOrEmpty(sLink) Then Return

            Dim oItems As New List(Of MenuItem)
            Try
                ' A link not found ends in ApplicationException and leaves the list empty; other
                ' exceptions are not caught here.
                oItems.Add(New ElementByLink(oRoot).FindItem(sLink))
            Catch ex As ApplicationException
                ' Not Found
            End Try
            AddGroup(sHeader, oItems, oCategories)
        End Sub

        ''' <summary>
        ''' Header rows get no value: DataGridViewEx paints them over.
        ''' </summary>
        Private Sub grdStatList_CellValueNeeded(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
            ' Values holds header and program records in the order they were added, so the row
            ' index reads it straight.
            Dim oRecord As StatRecord = TryCast(m_Form.grdStatList.Values(e.RowIndex), StatRecord)
            If oRecord Is Nothing Then Return

            ' Column order is icon, name, category, version, revision, the same as the search
            ' list.
            Select Case e.ColumnIndex
                Case 0
                    e.Value = oRecord.Icon
                Case 1
                    e.Value = oRecord.Item.Text
                Case 2
                    e.Value = oRecord.Category
                Case 3
                    e.Value = oRecord.Item.SoftwareVersion
                Case 4
                    e.Value = oRecord.Item.XRevision
            End Select
        End Sub
#End Region

    End Class
#End Region

#Region "TabAboutController"
    ''' <summary>
    ''' About tab: the launcher's version and the links to the suite's pages.
    ''' </summary>
    Private Class TabAboutController
        Private m_Form As frmMain

        Public Sub New(ByVal f As frmMain)
            m_Form = f

            ' ToString(3) appends major.minor.build to the label's designer text, e.g. "2.1.4".
            f.lblWPPLauncherVersion.Text &= My.Application.Info.Version.ToString(3)

            AddHandler f.lnkWppSite.LinkClicked, AddressOf Links_Click
            AddHandler f.lnkLicense.LinkClicked, AddressOf Links_Click
            AddHandler f.lnkContact.LinkClicked, AddressOf Links_Click
            AddHandler f.lnkSupport.LinkClicked, AddressOf Links_Click
            AddHandler f.lnkAuthor.LinkClicked, AddressOf Links_Click
            ' The picture shares the links' handler, through its plain Click event.
            AddHandler f.imgPayPal.Click, AddressOf Links_Click
        End Sub

        ''' <summary>
        ''' The author's link goes to the contact page.
        ''' </summary>
        Private Sub Links_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' The sender is compared with each control, and the first that matches opens its page
            ' in the shell.
            Select Case True
                Case sender Is m_Form.lnkWppSite
                    ' The home page comes from the options, the other pages from the resources.
                    ItemShell.ExecuteExplorer(COptions.wppHomePage)
                Case sender Is m_Form.lnkLicense
                    ItemShell.ExecuteExplorer(MyResources.URL_LICENSE)
                Case sender Is m_Form.lnkContact, sender Is m_Form.lnkAuthor
                    ItemShell.ExecuteExplorer(MyResources.URL_CONTACT)
                Case sender Is m_Form.lnkSupport
                    ItemShell.ExecuteExplorer(MyResources.URL_SUPPORT)
                Case sender Is m_Form.imgPayPal
                    ItemShell.ExecuteExplorer(MyResources.URL_PAYPAL)
            End Select
        End Sub
    End Class
#End Region

#Region "LeafCategories"
    ''' <summary>
    ''' Maps every leaf of the menu to the name of the category that holds it. Leaves right under
    ''' the root have no category ("").
    ''' </summary>
    Private Class LeafCategories
        Implements IMenuExplorer

        ''' <summary>
        ''' Open nodes of the walk, the root at the bottom, so Peek gives the innermost category
        ''' around a leaf.
        ''' </summary>
        Private m_Nodes As New Stack(Of MenuNode)
        Private m_Categories As New Dictionary(Of MenuLeaf, String)

        Public Shared Function GetList(ByVal root As MenuComponent) As Dictionary(Of MenuLeaf, String)
            ' A fresh explorer on each call, so the map always reflects the menu as it is now.
            Dim oExplorer As New LeafCategories()
            root.Explore(0, oExplorer)
            Return oExplorer.m_Categories
        End Function

        Private Sub EntryOnNode(ByVal depth As Integer, ByVal item As MenuNode) Implements IMenuExplorer.EntryOnNode
            m_Nodes.Push(item)
        End Sub

        Private Sub ExitOnNode(ByVal depth As Integer, ByVal item As MenuNode) Implements IMenuExplorer.ExitOnNode
            m_Nodes.Pop()
        End Sub

        Private Sub EntryOnLeaf(ByVal depth As Integer, ByVal item As MenuLeaf) Implements IMenuExplorer.EntryOnLeaf
            ' More than one open node means the leaf sits inside a category: for root > A > B >
            ' leaf the count is 3 and the category is "B", the innermost.
            If m_Nodes.Count > 1 Then
                ' Indexer assignment, so a leaf reached twice overwrites its entry instead of
                ' throwing as Add would.
                m_Categories(item) = m_Nodes.Peek.Text
            Else
                m_Categories(item) = ""
            End If
        End Sub
    End Class
#End Region

#End Region

End Class
