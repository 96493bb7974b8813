' Context-menu commands on the menu tree are turned into edits of the tree view and of the XML
' menu model behind it, using one processor class per kind of selected node: empty list, category,
' program, separator and program group. JustEnableItems first disables the whole command set and
' then calls the subclass's EnableMyItems, so only the items that subclass turns back on stay
' usable. Commands a node kind does not support fall through to base methods that throw "Invalid
' Context Menu". Cut and copy on programs and groups store the node in the clipboard state read
' through AbstractMenuProcessor, and a later paste on a category consumes it. Deletion updates the
' XML model, the statistics and the tree, and only then notifies ChangesMediator.
#Region " Imports "

Imports peldeVio.Controller
Imports peldeVio.Utility
Imports peldeVio.Utility.Window.eSysIcons
Imports peldeVio.Utility.Window.TreeViewEx
Imports peldeVio.Data.Mnu
Imports peldeVio.Utility.Window


#End Region

Partial Public Class frmMain
    Inherits SnappedForm

#Region " Menu Processor "
    Partial Private MustInherit Class AbstractMenuProcessor

        ''' <summary>
        ''' Records whether the pending paste should duplicate the stored node (Copy) or move it
        ''' (Cut); PasteItem resets it to None after every paste.
        ''' </summary>
        Friend Enum CustomClipBoardAction
            None
            Copy
            Cut
        End Enum

        ''' <summary>
        ''' Disables every command item without condition and then lets the subclass re-enable its
        ''' own, so an item a subclass never mentions stays disabled. For example, the separator
        ''' processor enables nothing, so a separator gets only the items this method leaves alone.
        ''' </summary>
        Public Sub JustEnableItems()
            With m_Form
                .tsmAvvio.Enabled = False
                .tsmOpenProgramFolder.Enabled = False
                .tsmAsAdmin.Enabled = False
                .tsmSortCategoryItems.Enabled = False
                .tsmAddCategory.Enabled = False
                .tsmAddProgram.Enabled = False
                .tsmAddProgramsGroup.Enabled = False
                .tsmAddFolder.Enabled = False
                .tsmProperty.Enabled = False
                .tsmAddSeparator.Enabled = False
                .tsmInstallSoftware.Enabled = False
                .tsmExportXSoftware.Enabled = False
                .tsmWebSite.Enabled = False
                .tsmWppWebSite.Enabled = False
                .tsmXCredits.Enabled = False
                .tsmXExpert.Enabled = False
                ' Each child of the expert submenu is switched off except tsmFileAssociation,
                ' which keeps whatever state it already had.
                For Each oTSItem As ToolStripItem In .tsmXExpert.DropDownItems
                    If oTSItem IsNot .tsmFileAssociation Then oTSItem.Enabled = False
                Next
                .tsmEditSubMenu.Enabled = False
                .tsmCopyElement.Enabled = False
                .tsmCutElement.Enabled = False
                .tsmPasteElement.Enabled = False
            End With
            Me.EnableMyItems()
        End Sub

        ''' <summary>
        ''' Base versions of the commands throw, so reaching one means an enabled menu item was
        ''' routed to a processor that does not override that command.
        ''' </summary>
        Public Overridable Sub EditProperty()
            Throw New ApplicationException("Invalid Context Menu")
        End Sub

        ''' <summary>
        ''' Unlike the other commands, Execute silently does nothing by default rather than
        ''' throwing.
        ''' </summary>
        Public Overridable Sub Execute(ByVal AsAdmin As Boolean)
        End Sub

        Public Overridable Sub OpenProgramFolder()
            Throw New ApplicationException("Invalid Context Menu")
        End Sub

        Public Overridable Sub AddCategory()
            Throw New ApplicationException("Invalid Context Menu")
        End Sub

        Public Overridable Sub AddProgram()
            Throw New ApplicationException("Invalid Context Menu")
        End Sub

        Public Overridable Sub AddGroupProgram()
            Throw New ApplicationException("Invalid Context Menu")
        End Sub

        Public Overridable Sub AddFolder()
            Throw New ApplicationException("Invalid Context Menu")
        End Sub

        Public Overridable Sub SortCategories()
            Throw New ApplicationException("Invalid Context Menu")
        End Sub

        Public Overridable Sub CutItem()
            Throw New ApplicationException("Invalid Context Menu")
        End Sub

        Public Overridable Sub CopyItem()
            Throw New ApplicationException("Invalid Context Menu")
        End Sub

        Public Overridable Sub PasteItem()
            Throw New ApplicationException("Invalid Context Menu")
        End Sub

        ''' <summary>
        ''' Not overridable: the separator is always added under the parent of the selected node, so
        ''' it becomes a sibling of the selection rather than a child.
        ''' </summary>
        Public Sub AddSeparator()
            Dim oTwSep As ITreeNodeComponent = m_Form.m_TwController.CreateSeparator
            m_Form.m_TwController.AddNode(m_Form.m_TwController.SelectedNode.Parent, oTwSep)
            ' The node that is still selected is expanded here, before the selection moves to the
            ' new separator.
            m_Form.TreeViewMenu.SelectedNode.Expand()
            ' ensure visibility inside treeview
            m_Form.TreeViewMenu.SelectedNode = oTwSep.TreeNodeItem
        End Sub

        ''' <summary>
        ''' Only a Yes answer deletes anything; the separator processor overrides this to delete
        ''' without asking.
        ''' </summary>
        Public Overridable Sub DeleteItem()
            ' delete item
            If Globals.Message.ConfirmNoYes(MyResources.MSG_ARE_YOU_SURE_TO_DELETE_ITEM, "MSG_ARE_YOU_SURE_TO_DELETE_ITEM", m_Form.tsmDeleteItem.Text, eSysIcons.Warning) Then
                Dim oTwSelectedNode As ITreeNodeComponent = m_Form.m_TwController.SelectedNode
                SilentDeleteItem(m_Form, oTwSelectedNode)
            End If
        End Sub

        ''' <summary>
        ''' Works on the form passed in, which shadows the m_Form field. The selected node must have
        ''' a parent, because the XML parent is taken from it before anything is removed.
        ''' </summary>
        Public Sub SilentDeleteItem(ByVal m_Form As frmMain, ByVal oTwSelectedNode As ITreeNodeComponent)
            ' delete it from xml
            Dim oXSelectedItem As MenuComponent = oTwSelectedNode.MenuComponent
            ' The model is changed before the tree, so the XML parent loses the component even if
            ' a later tree step fails.
            Dim oXParent As MenuNode = oTwSelectedNode.Parent.MenuNode
            oXParent.Remove(oXSelectedItem)
            ' update stats info
            Select Case oTwSelectedNode.Type
                ' Removing a category triggers a full recount because it may hold many programs,
                ' while removing a program lowers the count by exactly one. Any other element type
                ' leaves the statistics untouched.
                Case ElementType.Node
                    m_Form.m_TabStatsController.Recalc()
                Case ElementType.Item
                    m_Form.m_TabStatsController.PgmCount -= 1
            End Select
            ' delete it from treeview
            Dim oTwParent As ITreeNodeComponent = oTwSelectedNode.Parent
            oTwParent.Nodes.Remove(oTwSelectedNode.TreeNodeItem)
            ' Selection moves to the parent unless the parent is the root, in which case the tree
            ' view decides the new selection.
            If oTwParent.Type <> ElementType.Root Then m_Form.TreeViewMenu.SelectedNode = oTwParent.TreeNodeItem
            ' no more change mediated here!
            ChangesMediator.Istance().NodeRemoved(Me, oXSelectedItem)
        End Sub

        Public Overridable Sub InstallSoftware()
            Throw New ApplicationException("Invalid Context Menu")
        End Sub

    End Class


    ''' <summary>
    ''' Serves an empty tree: new categories and programs are attached directly to m_TreeRoot rather
    ''' than to a selected node.
    ''' </summary>
    Private Class ConcreteEmptyListProcessor
        Inherits AbstractMenuProcessor

        Public Sub New(ByVal f As frmMain)
            MyBase.New()
            m_Form = f
        End Sub

        ''' <summary>
        ''' Only the add-category, add-program and expert items end up enabled; sort, folder,
        ''' separator, install and paste are explicitly kept off.
        ''' </summary>
        Friend Overrides Sub EnableMyItems()
            With m_Form
                .tsmSortCategoryItems.Enabled = False
                .tsmAddCategory.Enabled = True
                .tsmAddProgram.Enabled = True
                .tsmAddFolder.Enabled = False
                .tsmProperty.Enabled = False
                .tsmAddSeparator.Enabled = False
                .tsmInstallSoftware.Enabled = False
                .tsmAddProgramsGroup.Enabled = False
                .tsmXExpert.Enabled = True
                .tsmEditSubMenu.Enabled = False
                .tsmPasteElement.Enabled = False
            End With
        End Sub

        ''' <summary>
        ''' The new category exists only detached until the dialog returns OK; on cancel it is
        ''' simply dropped and the tree is not touched. The dialog edits the new MenuNode directly
        ''' because nothing else refers to it yet.
        ''' </summary>
        Public Overrides Sub AddCategory()
            Dim oTwElement As ITreeNodeComponent = m_Form.m_TwController.CreateCategory
            frmCategory.Datasource = oTwElement.MenuNode
            If frmCategory.ShowDialog(m_Form) = DialogResult.OK Then
                m_Form.m_TwController.AddNode(m_Form.m_TwController.m_TreeRoot, oTwElement)
                m_Form.TreeViewMenu.SelectedNode = oTwElement.TreeNodeItem
            End If
        End Sub

        Public Overrides Sub AddProgram()
            Dim oTwElement As ITreeNodeComponent = m_Form.m_TwController.CreateProgram
            ' The program dialog is reused in file mode here; AddFolder sets FolderMode to True on
            ' the same dialog, so every caller must set it explicitly.
            frmProgram.Datasource = DirectCast(oTwElement.MenuItem, MenuItem)
            frmProgram.FolderMode = False
            If frmProgram.ShowDialog(m_Form) = DialogResult.OK Then
                m_Form.m_TwController.AddNode(m_Form.m_TwController.m_TreeRoot, oTwElement)
                ' ensure visibility inside treeview
                m_Form.TreeViewMenu.SelectedNode = oTwElement.TreeNodeItem
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Handles a selected category: new children go under it, and it is the only processor that
    ''' sorts, installs software and pastes.
    ''' </summary>
    Private Class ConcreteCategoryProcessor
        Inherits AbstractMenuProcessor

        ''' <summary>
        ''' Shared, so the folder of the last installer the user picked is remembered across all
        ''' category processors for the rest of the session; it starts at the prisania folder under
        ''' CurrentDir.
        ''' </summary>
        Private Shared m_LastInstallFolder As String = IO.Path.Combine(CurrentDir, "prisania\")

        Public Sub New(ByVal f As frmMain)
            MyBase.New()
            m_Form = f
        End Sub

        Friend Overrides Sub EnableMyItems()
            With m_Form
                .tsmSortCategoryItems.Enabled = True
                .tsmAddCategory.Enabled = True
                .tsmAddProgram.Enabled = True
                .tsmAddFolder.Enabled = True
                .tsmProperty.Enabled = True
                .tsmAddSeparator.Enabled = True
                .tsmInstallSoftware.Enabled = True
                .tsmAddProgramsGroup.Enabled = True
                .tsmXExpert.Enabled = True
                ' Paste and the edit submenu are offered only while the shared clipboard holds a
                ' node.
                .tsmEditSubMenu.Enabled = Not (AbstractMenuProcessor.CustomClipBoard Is Nothing)
                .tsmPasteElement.Enabled = Not (AbstractMenuProcessor.CustomClipBoard Is Nothing)
            End With
        End Sub

        ''' <summary>
        ''' The dialog edits a clone, so Cancel leaves the real node untouched; the changes are
        ''' copied back only on OK and only when the clone reports IsChanged.
        ''' </summary>
        Public Overrides Sub EditProperty()
            Dim oXNode As MenuNode = m_Form.m_TwController.SelectedMenuNode
            frmCategory.Datasource = DirectCast(oXNode.Clone, MenuNode)
            If frmCategory.ShowDialog(m_Form) = DialogResult.OK AndAlso frmCategory.Datasource.IsChanged Then
                oXNode.Copy(frmCategory.Datasource)
            End If
        End Sub

        Public Overrides Sub AddCategory()
            Dim oTwElement As ITreeNodeComponent = m_Form.m_TwController.CreateCategory
            frmCategory.Datasource = oTwElement.MenuNode
            If frmCategory.ShowDialog(m_Form) = DialogResult.OK Then
                ' The child is attached under the selected category, which is then expanded before
                ' the selection moves to the child.
                m_Form.m_TwController.AddNode(m_Form.m_TwController.SelectedNode, oTwElement)
                m_Form.TreeViewMenu.SelectedNode.Expand()
                ' ensure visibility inside treeview
                m_Form.TreeViewMenu.SelectedNode = oTwElement.TreeNodeItem
            End If
        End Sub

        Public Overrides Sub AddProgram()
            Dim oTwElement As ITreeNodeComponent = m_Form.m_TwController.CreateProgram
            frmProgram.Datasource = DirectCast(oTwElement.MenuItem, MenuItem)
            frmProgram.FolderMode = False
            If frmProgram.ShowDialog(m_Form) = DialogResult.OK Then
                m_Form.m_TwController.AddNode(m_Form.m_TwController.SelectedNode, oTwElement)
                m_Form.TreeViewMenu.SelectedNode.Expand()
                ' ensure visibility inside treeview
                m_Form.TreeViewMenu.SelectedNode = oTwElement.TreeNodeItem
            End If
        End Sub

        Public Overrides Sub AddGroupProgram()
            Dim oTwElement As ITreeNodeComponent = m_Form.m_TwController.CreateGroupSoftware
            frmGroupProgram.Datasource = DirectCast(oTwElement.MenuItem, MenuGroupSoftware)
            If frmGroupProgram.ShowDialog(m_Form) = DialogResult.OK Then
                m_Form.m_TwController.AddNode(m_Form.m_TwController.SelectedNode, oTwElement)
                m_Form.TreeViewMenu.SelectedNode.Expand()
                ' ensure visibility inside treeview
                m_Form.TreeViewMenu.SelectedNode = oTwElement.TreeNodeItem
            End If
        End Sub

        ''' <summary>
        ''' A folder is a program item created in folder mode. Its default name uses the current
        ''' program count plus one, so with 7 programs counted it starts as "New Folder 8". The
        ''' count itself is not changed here.
        ''' </summary>
        Public Overrides Sub AddFolder()
            Dim oTwItem As ITreeNodeComponent = m_Form.m_TwController.CreateProgram
            Dim oXItem As MenuItem = DirectCast(oTwItem.MenuItem, MenuItem)
            oXItem.Text = String.Format("New Folder {0}", m_Form.m_TabStatsController.PgmCount + 1)
            frmProgram.Datasource = oXItem
            frmProgram.FolderMode = True
            If frmProgram.ShowDialog(m_Form) = DialogResult.OK Then
                m_Form.m_TwController.AddNode(m_Form.m_TwController.SelectedNode, oTwItem)
                m_Form.TreeViewMenu.SelectedNode.Expand()
                ' ensure visibility inside treeview
                m_Form.TreeViewMenu.SelectedNode = oTwItem.TreeNodeItem
            End If
        End Sub

        ''' <summary>
        ''' Sorts only the direct children of the selected category. The tree nodes are copied into
        ''' an array typed as TreeNodeComponent, so a child of any other type makes CopyTo fail, and
        ''' that error is reported by the Catch block. An empty category gives a zero-length array
        ''' (Count - 1 = -1), and nothing moves.
        ''' </summary>
        Public Overrides Sub SortCategories()
            Try
                Dim oTnNode As TreeNode = m_Form.TreeViewMenu.SelectedNode
                Dim oTcNodeList(oTnNode.Nodes.Count - 1) As TreeNodeComponent
                oTnNode.Nodes.CopyTo(oTcNodeList, 0)
                oTnNode.Nodes.Clear()
                ' Without a comparer, Array.Sort orders the nodes through TreeNodeComponent's own
                ' IComparable implementation.
                Array.Sort(oTcNodeList)
                For Each oTcNode As TreeNodeComponent In oTcNodeList
                    oTnNode.Nodes.Add(oTcNode)
                Next
                ' The XML children are rebuilt from the new tree order so that the model and the
                ' tree agree before listeners are told about the sort.
                TreeController.RebuildXMLNodes(oTnNode.Nodes, m_Form.m_TwController.SelectedMenuNode)
                ChangesMediator.Istance().NodesSorted(Me, m_Form.m_TwController.SelectedMenuNode)
                oTnNode = Nothing
            Catch ex As Exception
                Message.MsgBoxError("ConcreteCategoryProcessor:SortCategories Error!", ex)
            End Try
        End Sub

        ''' <summary>
        ''' ItemHintName is set before the install runs, so an install failure message can name the
        ''' chosen file.
        ''' </summary>
        Public Overrides Sub InstallSoftware()
            Dim ItemHintName As String = ""
            Try
                With m_Form.opfDialog
                    .Filter = MyResources.DES_FILES_SUPPORTED & " (*.zip;*.exe)|*.zip;*.exe"
                    .DefaultExt = "zip"
                    .CheckFileExists = True
                    .RestoreDirectory = True
                    .FileName = ""
                    .InitialDirectory = m_LastInstallFolder
                End With

                ' Cancel and Abort do nothing; the form is refreshed whichever button closed the
                ' dialog.
                Select Case m_Form.opfDialog.ShowDialog
                    Case DialogResult.OK
                        ' The folder is remembered before installing, so it is kept even if
                        ' InstallThisElement throws.
                        m_LastInstallFolder = IO.Path.GetDirectoryName(m_Form.opfDialog.FileName)
                        ItemHintName = IO.Path.GetFileName(m_Form.opfDialog.FileName)
                        m_Form.InstallThisElement(m_Form.opfDialog.FileName, False)
                    Case DialogResult.Cancel
                    Case DialogResult.Abort
                End Select
                m_Form.Refresh()
            Catch ex As Exception
                Message.MsgBoxError(String.Format(MyResources.MSG_UNABLE_TO_INSTALL_APPLICATION, ItemHintName), ex)
            End Try
        End Sub

        ''' <summary>
        ''' Whether or not anything was pasted, the clipboard is emptied at the end, so each cut or
        ''' copy can be pasted only once. The stored node's highlight is removed first.
        ''' </summary>
        Public Overrides Sub PasteItem()
            Dim DropTarget As ITreeNodeComponent
            If Not (AbstractMenuProcessor.CustomClipBoard Is Nothing) Then
                AbstractMenuProcessor.CustomClipBoard.TreeNodeItem.BackColor = System.Drawing.Color.White
                Select Case AbstractMenuProcessor.ClipBoardAction
                    Case AbstractMenuProcessor.CustomClipBoardAction.Copy
                        ' Copy wraps a clone of the model component in a new tree node, so the
                        ' original stays where it was.
                        DropTarget = New TreeNodeComponent(AbstractMenuProcessor.CustomClipBoard.MenuComponent.Clone)
                        Dim oMenuLeaf As MenuLeaf = TryCast(DropTarget.MenuComponent, MenuLeaf)
                        If oMenuLeaf IsNot Nothing Then
                            ' default value
                            oMenuLeaf.AutorunMode = MenuAutorunMode.Never
                        End If
                        m_Form.m_TwController.AddNode(m_Form.m_TwController.SelectedNode, DropTarget)
                    Case AbstractMenuProcessor.CustomClipBoardAction.Cut
                        ' Cut moves the original node itself under the selected category instead
                        ' of cloning it.
                        m_Form.m_TwController.MoveNode(m_Form.m_TwController.SelectedNode, AbstractMenuProcessor.CustomClipBoard, TreeNodeTuple.Hint.UnderNode)
                End Select
            End If
            AbstractMenuProcessor.CustomClipBoard = Nothing
            AbstractMenuProcessor.ClipBoardAction = CustomClipBoardAction.None
            m_Form.tsmPasteElement.Enabled = False
        End Sub

    End Class

    ''' <summary>
    ''' Handles a selected program: most item commands are enabled and the run, folder and edit
    ''' commands are forwarded to the form.
    ''' </summary>
    Private Class ConcreteProgramProcessor
        Inherits AbstractMenuProcessor

        Public Sub New(ByVal f As frmMain)
            MyBase.New()
            m_Form = f
        End Sub

        Friend Overrides Sub EnableMyItems()
            ' Assumes a program is selected, because SelectedMenuItem is dereferenced immediately.
            Dim oXItem As MenuItem = m_Form.m_TwController.SelectedMenuItem
            Dim IsXSoftware As Boolean = oXItem.IsXSoftware
            With m_Form
                .tsmAvvio.Enabled = True
                .tsmOpenProgramFolder.Enabled = True
                .tsmAsAdmin.Enabled = True
                .tsmProperty.Enabled = True
                .tsmAddCategory.Enabled = True
                .tsmAddSeparator.Enabled = True
                ' The web-site item is enabled only when the program has a non-empty
                ' OfficialWebSite.
                .tsmWebSite.Enabled = Not String.IsNullOrEmpty(oXItem.OfficialWebSite)
                .tsmWppWebSite.Enabled = True
                .tsmXCredits.Enabled = oXItem.IsXSoftware
                .tsmXExpert.Enabled = True
                ' The log toggle's check mark follows the item's XWriteLog flag even when the
                ' toggle itself is disabled.
                .tsmToggleXLog.Checked = oXItem.XWriteLog
                ' Export is offered only for executables whose link starts with prisania\Bin\ or
                ' prisania\XDrive\, compared without regard to case.
                .tsmExportXSoftware.Enabled = (oXItem.LinkType = MenuLinkType.Executable AndAlso (oXItem.Link.StartsWith("prisania\Bin\", StringComparison.CurrentCultureIgnoreCase) OrElse oXItem.Link.StartsWith("prisania\XDrive\", StringComparison.CurrentCultureIgnoreCase)))
                ' INI editing and file removal depend only on the link being an executable, while
                ' the log and personal-folder items depend on IsXSoftware.
                .tsmEditXIni.Enabled = (oXItem.LinkType = MenuLinkType.Executable)
                .tsmEditXLog.Enabled = IsXSoftware
                .tsmToggleXLog.Enabled = IsXSoftware
                .tsmPersonalFolders.Enabled = IsXSoftware
                .tsmRemoveSwFiles.Enabled = (oXItem.LinkType = MenuLinkType.Executable)
                .tsmEditSubMenu.Enabled = True
                .tsmCutElement.Enabled = True
                .tsmCopyElement.Enabled = True
            End With
        End Sub

        ''' <summary>
        ''' A category added from a program goes under the program's parent, making it a sibling of
        ''' the program.
        ''' </summary>
        Public Overrides Sub AddCategory()
            Dim oTwElement As ITreeNodeComponent = m_Form.m_TwController.CreateCategory
            frmCategory.Datasource = oTwElement.MenuNode
            If frmCategory.ShowDialog(m_Form) = DialogResult.OK Then
                m_Form.m_TwController.AddNode(m_Form.m_TwController.SelectedNode.Parent, oTwElement)
                ' ensure visibility inside treeview
                m_Form.TreeViewMenu.SelectedNode = oTwElement.TreeNodeItem
            End If
        End Sub

        Public Overrides Sub EditProperty()
            frmProgram.Edit(m_Form.m_TwController.SelectedMenuItem, m_Form)
        End Sub

        Public Overrides Sub Execute(ByVal AsAdmin As Boolean)
            m_Form.ExecuteItem(m_Form.m_TwController.SelectedMenuItem, AsAdmin)
        End Sub

        Public Overrides Sub OpenProgramFolder()
            m_Form.OpenProgramFolder(m_Form.m_TwController.SelectedMenuItem)
        End Sub

        ''' <summary>
        ''' Any previously stored node loses its highlight first, so at most one node is tinted. The
        ''' cut node is tinted yellow, and its text also goes to the system clipboard; the actual
        ''' move happens only when a category pastes it.
        ''' </summary>
        Public Overrides Sub CutItem()
            If Not AbstractMenuProcessor.CustomClipBoard Is Nothing Then AbstractMenuProcessor.CustomClipBoard.TreeNodeItem.BackColor = System.Drawing.Color.White
            AbstractMenuProcessor.ClipBoardAction = CustomClipBoardAction.Cut
            AbstractMenuProcessor.CustomClipBoard = m_Form.m_TwController.SelectedNode
            AbstractMenuProcessor.CustomClipBoard.TreeNodeItem.BackColor = System.Drawing.Color.Yellow
            Clipboard.SetText(AbstractMenuProcessor.CustomClipBoard.MenuComponent.ToString)
        End Sub

        ''' <summary>
        ''' Same as CutItem, except that the action is Copy and the tint is green-yellow, so the
        ''' pending copy looks different from a pending cut.
        ''' </summary>
        Public Overrides Sub CopyItem()
            If Not AbstractMenuProcessor.CustomClipBoard Is Nothing Then AbstractMenuProcessor.CustomClipBoard.TreeNodeItem.BackColor = System.Drawing.Color.White
            AbstractMenuProcessor.ClipBoardAction = CustomClipBoardAction.Copy
            AbstractMenuProcessor.CustomClipBoard = m_Form.m_TwController.SelectedNode
            AbstractMenuProcessor.CustomClipBoard.TreeNodeItem.BackColor = System.Drawing.Color.GreenYellow
            Clipboard.SetText(AbstractMenuProcessor.CustomClipBoard.MenuComponent.ToString)
        End Sub

    End Class

    ''' <summary>
    ''' Separators support only deletion and separator insertion from the base class; every other
    ''' command stays disabled because EnableMyItems adds nothing.
    ''' </summary>
    Private Class ConcreteSeparatorProcessor
        Inherits AbstractMenuProcessor

        ''' <summary>
        ''' Deletes without the confirmation the base DeleteItem asks for.
        ''' </summary>
        Public Overrides Sub DeleteItem()
            Dim oTwSelectedNode As ITreeNodeComponent = m_Form.m_TwController.SelectedNode
            SilentDeleteItem(m_Form, oTwSelectedNode)
        End Sub

        Public Sub New(ByVal f As frmMain)
            MyBase.New()
            m_Form = f
        End Sub

        Friend Overrides Sub EnableMyItems()
        End Sub

    End Class

    ''' <summary>
    ''' Handles a program group: it can run, edit, cut and copy, but the website, export and
    ''' per-program expert items are forced off. Add-category stays disabled because it is never
    ''' re-enabled here.
    ''' </summary>
    Private Class ConcreteGroupProgramsProcessor
        Inherits AbstractMenuProcessor

        Public Sub New(ByVal f As frmMain)
            MyBase.New()
            m_Form = f
        End Sub

        Friend Overrides Sub EnableMyItems()
            With m_Form
                .tsmAvvio.Enabled = True
                .tsmOpenProgramFolder.Enabled = False
                .tsmAsAdmin.Enabled = True
                .tsmProperty.Enabled = True
                .tsmAddSeparator.Enabled = True
                .tsmWebSite.Enabled = False
                .tsmWppWebSite.Enabled = False
                .tsmXCredits.Enabled = False
                .tsmXExpert.Enabled = True
                .tsmToggleXLog.Checked = False
                .tsmExportXSoftware.Enabled = False
                .tsmEditXIni.Enabled = False
                .tsmEditXLog.Enabled = False
                .tsmToggleXLog.Enabled = False
                .tsmPersonalFolders.Enabled = False
                .tsmRemoveSwFiles.Enabled = False

                .tsmEditSubMenu.Enabled = True
                .tsmCutElement.Enabled = True
                .tsmCopyElement.Enabled = True
            End With
        End Sub

        ''' <summary>
        ''' Uses a fresh dialog instance bound to a clone. The group is overwritten only if OK was
        ''' pressed and the clone reports changes.
        ''' </summary>
        Public Overrides Sub EditProperty()
            Dim oGroupSoftware As MenuGroupSoftware = m_Form.m_TwController.SelectedMenuGroupSoftware
            Dim oEditX As New frmGroupProgram
            oEditX.Datasource = DirectCast(oGroupSoftware.Clone, MenuGroupSoftware)
            If oEditX.ShowDialog(m_Form) = DialogResult.OK AndAlso oEditX.Datasource.IsChanged Then
                ' save back if changed
                oGroupSoftware.Copy(oEditX.Datasource)
            End If
        End Sub

        Public Overrides Sub Execute(ByVal AsAdmin As Boolean)
            ' The group itself is passed to the form's ExecuteItem, together with the admin flag.
            m_Form.ExecuteItem(m_Form.m_TwController.SelectedMenuGroupSoftware, AsAdmin)
        End Sub

        ''' <summary>
        ''' Identical clipboard handling to the program processor, so a group can be cut and then
        ''' pasted into a category.
        ''' </summary>
        Public Overrides Sub CutItem()
            If Not AbstractMenuProcessor.CustomClipBoard Is Nothing Then AbstractMenuProcessor.CustomClipBoard.TreeNodeItem.BackColor = System.Drawing.Color.White
            AbstractMenuProcessor.ClipBoardAction = CustomClipBoardAction.Cut
            AbstractMenuProcessor.CustomClipBoard = m_Form.m_TwController.SelectedNode
            AbstractMenuProcessor.CustomClipBoard.TreeNodeItem.BackColor = System.Drawing.Color.Yellow
            Clipboard.SetText(AbstractMenuProcessor.CustomClipBoard.MenuComponent.ToString)
        End Sub

        Public Overrides Sub CopyItem()
            If Not AbstractMenuProcessor.CustomClipBoard Is Nothing Then AbstractMenuProcessor.CustomClipBoard.TreeNodeItem.BackColor = System.Drawing.Color.White
            AbstractMenuProcessor.ClipBoardAction = CustomClipBoardAction.Copy
            AbstractMenuProcessor.CustomClipBoard = m_Form.m_TwController.SelectedNode
            AbstractMenuProcessor.CustomClipBoard.TreeNodeItem.BackColor = System.Drawing.Color.GreenYellow
            Clipboard.SetText(AbstractMenuProcessor.CustomClipBoard.MenuComponent.ToString)
        End Sub

    End Class

#End Region

#Region " NotifyIcon Controller "

    Partial Public Class NotifyIconController
        Implements IMenuExplorer

        Private m_IdxToInsert As Integer
        Private m_StackTree As Stack(Of IStripBounded)
        ''' <summary>
        ''' One MenuLeaf per string key; adding a duplicate key through Add would throw.
        ''' </summary>
        Private m_MnuListByTitle As Dictionary(Of String, MenuLeaf)
        Private m_CmsRoot As IStripBounded

        ''' <summary>
        ''' WithEvents lets this class handle events of the mediator, the MRU queue and the notify
        ''' icon through Handles clauses.
        ''' </summary>
        Private WithEvents m_Changes As ChangesMediator
        Private WithEvents m_MRUQueue As MRUQueue
        Private WithEvents m_Notify As NotifyIcon

        Private m_sTrayIconPath As String
        Private m_ToolTipEx As ToolTipEx
        Private m_MruState As MRUState

    End Class

#End Region

End Class
