' Wraps the menu data model in tree-view nodes and handles the tree's drag-and-drop, drawing and
' option events. A TreeNodeRoot stands for the tree itself and hands out the tree's top-level
' Nodes collection, while each TreeNodeComponent is a TreeNode bound to one MenuComponent. Each
' TreeNodeComponent listens to its component's PropertyChanged event to refresh its text, tooltip
' and icon, and to update desktop and SendTo shortcuts and global hotkeys. Both node kinds share
' ITreeNodeComponent, so code can climb through Parent up to the root. The TreeController handlers
' check drop targets against the node hierarchy before calling MoveNode, and supply a separator
' flag or an icon when the tree asks for node info.
#Region "Imports"

Imports System.Security
Imports System.ComponentModel
Imports peldeVio.Data.Config
Imports peldeVio.Data.Mnu
Imports peldeVio.Utility
Imports peldeVio.Utility.Window


#End Region

Partial Public Class frmMain
    Inherits SnappedForm

#Region "Declarations -inner classes-"

#Region " TreeNode classes "
    ''' <summary>
    ''' Common view over the invisible root and real tree nodes; members that make no sense for the
    ''' root throw instead of returning a value.
    ''' </summary>
    Private Interface ITreeNodeComponent
        Property MenuComponent() As MenuComponent
        ReadOnly Property MenuNode() As MenuNode
        ReadOnly Property MenuItem() As MenuLeaf
        ReadOnly Property TreeNodeItem() As TreeNode
        ReadOnly Property Type() As ElementType
        ReadOnly Property Nodes() As TreeNodeCollection
        ReadOnly Property Parent() As ITreeNodeComponent
        ReadOnly Property Image() As Bitmap
    End Interface

    ''' <summary>
    ''' Stands in for the tree itself: its Nodes are the TreeView's top-level nodes and its menu is
    ''' the provider's whole menu.
    ''' </summary>
    Private Class TreeNodeRoot
        Implements ITreeNodeComponent

        Private m_TreeView As TreeView

        ''' <summary>
        ''' Shared slot filled by the latest constructed instance; top-level TreeNodeComponents
        ''' return it as their interface Parent, so it must be created before that property is read.
        ''' </summary>
        Public Shared Root As TreeNodeRoot

        Sub New(ByVal oTree As TreeView)
            m_TreeView = oTree
            Root = Me
        End Sub

        Public Property MenuComponent() As MenuComponent Implements ITreeNodeComponent.MenuComponent
            Get
                ' The root has no stored component and always reads the current menu from the
                ' provider.
                Return frmMain.Provider.GetMenu
            End Get
            Set(ByVal Value As MenuComponent)
                ' The root's component is fixed by the provider, so replacing it is refused.
                Throw New ApplicationException("TreeNodeRoot:Set Root Node is forbidden")
            End Set
        End Property

        Public ReadOnly Property MenuNode() As MenuNode Implements ITreeNodeComponent.MenuNode
            Get
                ' DirectCast throws if the provider's menu is not a MenuNode.
                Return DirectCast(frmMain.Provider.GetMenu, MenuNode)
            End Get
        End Property

        Public ReadOnly Property MenuItem() As MenuLeaf Implements ITreeNodeComponent.MenuItem
            Get
                ' The root is always a container, never a leaf.
                Throw New ApplicationException("TreeNodeRoot:Invalid cast... This MenuComponent is not a MenuLeaf")
            End Get
        End Property

        Public ReadOnly Property Nodes() As TreeNodeCollection Implements ITreeNodeComponent.Nodes
            Get
                Return m_TreeView.Nodes
            End Get
        End Property

        Public ReadOnly Property Parent() As ITreeNodeComponent Implements ITreeNodeComponent.Parent
            Get
                ' The root is the top of the hierarchy, so any upward walk must stop on Type =
                ' Root before reading Parent.
                Throw New ApplicationException("TreeNodeRoot:Parent is forbidden")
            End Get
        End Property

        Public ReadOnly Property TreeNodeItem() As TreeNode Implements ITreeNodeComponent.TreeNodeItem
            Get
                ' The root has no TreeNode of its own; it is backed by the TreeView.
                Throw New ApplicationException("TreeNodeRoot:TreeNodeItem is forbidden")
            End Get
        End Property

        Public ReadOnly Property Type() As ElementType Implements ITreeNodeComponent.Type
            Get
                Return ElementType.Root
            End Get
        End Property

        Public ReadOnly Property Image() As Bitmap Implements ITreeNodeComponent.Image
            Get
                Return My.Resources.ICO_FOLDER.ToBitmap
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A tree node bound to one MenuComponent; its Type is fixed at construction from the
    ''' component's kind, and it follows the component's later edits through the WithEvents field.
    ''' </summary>
    Private Class TreeNodeComponent
        Inherits TreeNode
        Implements ITreeNodeComponent
        Implements IComparable

        Private m_type As ElementType
        ''' <summary>
        ''' WithEvents: assigning this field, in the constructor or the MenuComponent setter, moves
        ''' the PropertyChanged subscription to the new component.
        ''' </summary>
        Private WithEvents m_MenuComponent As MenuComponent
        Private m_Image As Bitmap

        Sub New(ByVal oComponent As MenuComponent)
            m_Image = DefaultIcon(oComponent)
            ' Leaves become Separator, or Item for both Item and Group leaf types; anything that
            ' is not a MenuLeaf becomes Node.
            Dim item As MenuLeaf = TryCast(oComponent, MenuLeaf)
            If item IsNot Nothing Then
                Select Case item.LeafType
                    Case MenuLeafType.Separator
                        m_type = ElementType.Separator
                    Case MenuLeafType.Item, MenuLeafType.Group
                        m_type = ElementType.Item
                End Select
            Else
                m_type = ElementType.Node
            End If

            ' Separators keep empty Text and ToolTipText, since they are drawn as a line.
            If m_type <> ElementType.Separator Then
                Text = oComponent.Text
                ' The description is wrapped at 80 characters so long text does not make one very
                ' wide tooltip.
                ToolTipText = Utility.Message.SplitToolTip(oComponent.Description, 80)
            End If

            m_MenuComponent = oComponent
        End Sub

        Public Shadows Property MenuComponent() As MenuComponent Implements ITreeNodeComponent.MenuComponent
            Get
                Return m_MenuComponent
            End Get
            Set(ByVal Value As MenuComponent)
                m_MenuComponent = Value
            End Set
        End Property

        Public ReadOnly Property [MenuNode]() As MenuNode Implements ITreeNodeComponent.MenuNode
            Get
                If TypeOf MenuComponent Is MenuNode Then
                    Return CType(MenuComponent, MenuNode)
                End If
                Throw New ApplicationException("Invalid cast... This MenuComponent is not a MenuNode")
            End Get
        End Property

        Public ReadOnly Property MenuItem() As MenuLeaf Implements ITreeNodeComponent.MenuItem
            Get
                If TypeOf MenuComponent Is MenuLeaf Then
                    Return CType(MenuComponent, MenuLeaf)
                End If
                Throw New ApplicationException("Invalid cast... This MenuComponent is not a MenuLeaf")
            End Get
        End Property

        ''' <summary>
        ''' Typed parent; for a top-level node the base Parent is Nothing, so this returns Nothing
        ''' rather than the root.
        ''' </summary>
        Public Shadows ReadOnly Property Parent() As TreeNodeComponent
            Get
                Return DirectCast(MyBase.Parent, TreeNodeComponent)
            End Get
        End Property

        ''' <summary>
        ''' Keeps the node and outside registrations in step with single property edits: text,
        ''' tooltip and icon are refreshed here, shortcut flags add or remove the file in the
        ''' matching special folder, and any hotkey change re-registers every global hotkey.
        ''' </summary>
        Private Sub m_MenuComponent_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Handles m_MenuComponent.PropertyChanged
            ' Only MenuItem components have the shortcut flags; mI is Nothing for other component
            ' types.
            Dim mI As Data.Mnu.MenuItem = TryCast(m_MenuComponent, Data.Mnu.MenuItem)

            Select Case e.PropertyName
                Case "Text"
                    Me.Text = m_MenuComponent.Text
                Case "Description"
                    Me.ToolTipText = Utility.Message.SplitToolTip(m_MenuComponent.Description, 80)
                Case "IconSourcePath", "Link", "Icon"
                    m_Image = DefaultIcon(m_MenuComponent)
                Case "ShortcutDesktop"
                    If mI.ShortcutDesktop Then
                        frmMain.m_ShortCutsHandler.Add(Environment.SpecialFolder.DesktopDirectory, mI)
                    Else
                        frmMain.m_ShortCutsHandler.Remove(Environment.SpecialFolder.DesktopDirectory, mI)
                    End If
                Case "SendTo"
                    If mI.SendTo Then
                        frmMain.m_ShortCutsHandler.Add(Environment.SpecialFolder.SendTo, mI)
                    Else
                        frmMain.m_ShortCutsHandler.Remove(Environment.SpecialFolder.SendTo, mI)
                    End If
                Case "HotKey", "HotKeyModifier", "HotKeyCode"
                    frmMain.m_GlobalHotKeyHandler.thRegisterAll()
            End Select
        End Sub

        Private Shadows ReadOnly Property Nodes() As TreeNodeCollection Implements ITreeNodeComponent.Nodes
            Get
                Return MyBase.Nodes
            End Get
        End Property

        ''' <summary>
        ''' Level 0 means a top-level node, whose logical parent is the shared TreeNodeRoot, so
        ''' interface callers never get Nothing here.
        ''' </summary>
        Private ReadOnly Property ITreeNodeComponent_Parent() As ITreeNodeComponent Implements ITreeNodeComponent.Parent
            Get
                If Me.Level > 0 Then
                    Return Parent
                Else
                    Return TreeNodeRoot.Root
                End If
            End Get
        End Property

        Private ReadOnly Property TreeNodeItem() As TreeNode Implements ITreeNodeComponent.TreeNodeItem
            Get
                Return Me
            End Get
        End Property

        Private ReadOnly Property Type() As ElementType Implements ITreeNodeComponent.Type
            Get
                Return m_type
            End Get
        End Property

        ''' <summary>
        ''' Orders nodes alphabetically by Text using String.CompareTo, for example "Apps" before
        ''' "Games"; comparing with anything that is not a TreeNode throws.
        ''' </summary>
        Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            If TypeOf obj Is TreeNode Then
                Dim otherNode As TreeNode = DirectCast(obj, TreeNode)
                Return (Me.Text.CompareTo(otherNode.Text))
            End If
            Throw New ArgumentException("TreeNodeComponent:TreeNode compared with a different object type")
        End Function

        Public ReadOnly Property Image() As Bitmap Implements ITreeNodeComponent.Image
            Get
                Return m_Image
            End Get
        End Property
    End Class

    Private Interface IStripBounded
        Property MenuComponent() As MenuComponent
        ReadOnly Property ToolStripItem() As ToolStripItem
        ReadOnly Property Type() As ElementType
        ReadOnly Property Nodes() As ToolStripItemCollection
        ReadOnly Property Parent() As IStripBounded
    End Interface

    ''' <summary>
    ''' Root is used only by TreeNodeRoot; the other three values are chosen in the
    ''' TreeNodeComponent constructor.
    ''' </summary>
    Private Enum ElementType
        Root
        Node 'menu com diversos menus filhos
        Item 'menu item com um executavel associado
        Separator
    End Enum

#End Region


#Region "TreeController"
    Partial Private Class TreeController
        Implements IMenuExplorer

        Private WithEvents m_Tree As TreeViewEx

        ''' <summary>
        ''' Pairs a tab page with a visibility flag; a new page starts visible.
        ''' </summary>
        Private Class TabPageEx
            Public TabPage As TabPage
            Public Visible As Boolean
            Public Sub New(ByVal pTab As TabPage)
                Me.TabPage = pTab : Visible = True
            End Sub
        End Class

#Region " TreeView Base Interface "

#Region " Drag/Drop "
        ''' <summary>
        ''' Handles a drop of a tree node inside the tree: drops with no target position, data that
        ''' is not a TreeNodeComponent, or a drop onto the dragged node itself are ignored.
        ''' </summary>
        Private Sub m_Tree_DragDropEx(ByVal sender As Object, ByVal e As TreeViewEx.DragEventArgsEx)
            If e.NodeTuple.IsEmpty Then Return
            If e.Data.GetDataPresent(GetType(TreeNodeComponent)) Then
                Dim draggedNode As TreeNodeComponent = DirectCast(e.Data.GetData(GetType(TreeNodeComponent)), TreeNodeComponent)

                If Not draggedNode.Equals(e.NodeTuple.NodeTarget) Then
                    Try
                        ' InsertHint tells MoveNode whether to place the node before, after or
                        ' under the target.
                        MoveNode(e.NodeTuple.NodeTarget, draggedNode, e.NodeTuple.InsertHint)
                    Catch ex As Exception

                    Finally
                        ' The insert-position tracker is turned off even when MoveNode throws, so
                        ' no stale drop marker stays on screen.
                        m_Tree.TrackerEnabled = False
                    End Try
                End If
            End If
        End Sub

        ''' <summary>
        ''' Decides the cursor effect while a tree node is dragged over another: Move unless the
        ''' drop would put it under a menu item, onto itself, back under its current parent, or into
        ''' its own subtree.
        ''' </summary>
        Private Sub DragOverFromNodeEx(ByVal e As TreeViewEx.DragEventArgsEx)
            Dim draggedNode As TreeNodeComponent = DirectCast(e.Data.GetData(GetType(TreeNodeComponent)), TreeNodeComponent)
            Dim targetNode As TreeNodeComponent = DirectCast(e.NodeTuple.NodeTarget, TreeNodeComponent)
            If targetNode Is Nothing Then
                e.Effect = DragDropEffects.None
            Else
                e.Effect = DragDropEffects.Move
                If e.NodeTuple.InsertHint = TreeViewEx.TreeNodeTuple.Hint.UnderNode AndAlso TypeOf targetNode.MenuComponent Is Data.Mnu.MenuItem Then
                    e.Effect = DragDropEffects.None
                ElseIf draggedNode Is targetNode OrElse draggedNode.Parent Is targetNode Then
                    e.Effect = DragDropEffects.None
                Else
                    ' Climbs from the target to the top; if the dragged node is met on the way,
                    ' the target is one of its descendants. For example, dragging A over its
                    ' grandchild C checks C, B, then A and refuses the drop.
                    While (targetNode IsNot Nothing)
                        If targetNode Is draggedNode Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                        targetNode = targetNode.Parent
                    End While
                    e.Effect = DragDropEffects.Move
                End If
            End If
        End Sub

        ''' <summary>
        ''' Handles files dragged in from outside: only a folder-type menu node under the mouse
        ''' accepts them.
        ''' </summary>
        Private Sub DragOverFromExplorer(ByVal e As System.Windows.Forms.DragEventArgs)
            Try
                ' Drag coordinates arrive in screen space and must be converted before hit-testing
                ' the tree.
                Dim pt As Point = m_Tree.PointToClient(New Point(e.X, e.Y))
                Dim targetNode As TreeNodeComponent = DirectCast(m_Tree.GetNodeAt(pt), TreeNodeComponent)
                If targetNode Is Nothing OrElse Not TypeOf targetNode.MenuComponent Is MenuNode Then
                    e.Effect = DragDropEffects.None
                Else

                    ' Selecting the node under the mouse shows the user which folder will receive
                    ' the files.
                    m_Tree.SelectedNode = targetNode
                    e.Effect = DragDropEffects.Move
                End If
            Catch ex As Exception
                ' Any failure during the check simply refuses the drop.
                e.Effect = DragDropEffects.None
            End Try
        End Sub

#End Region

#Region " Node Info and ToolTip "
        ''' <summary>
        ''' Chooses what the tree draws for a node, in order: separator line, the node's cached
        ''' bitmap, the component's own icon, then the default folder icon.
        ''' </summary>
        Private Sub m_Tree_NodeInfoNeeded(ByVal sender As Object, ByVal e As TreeViewEx.NodeInfoEventArg)
            Dim nodeEx As ITreeNodeComponent = TryCast(e.Node, ITreeNodeComponent)

            If nodeEx IsNot Nothing Then
                If nodeEx.Type = ElementType.Separator Then
                    e.IsSeparator = True
                ElseIf nodeEx.Image IsNot Nothing Then
                    e.Image = nodeEx.Image
                ElseIf nodeEx.MenuComponent.Icon IsNot Nothing Then
                    e.Icon = nodeEx.MenuComponent.Icon
                Else
                    e.Icon = My.Resources.ICO_FOLDER
                End If
            End If
        End Sub

        ''' <summary>
        ''' The node's text is shown as the tooltip title with the info icon.
        ''' </summary>
        Private Sub m_Tree_ToolTipNeeded(ByVal sender As Object, ByVal e As TreeViewEx.ToolTipNeededEventArg)
            e.ToolTip.ToolTipTitle = e.Node.Text
            e.ToolTip.ToolTipIcon = ToolTipIcon.Info
        End Sub
#End Region

#End Region

#Region " Option Changes Management "
        Private Delegate Sub InstallThisElementDelegate(ByVal sFileOrFolderName As String, ByVal AlternateMode As Boolean)

        ''' <summary>
        ''' Shows the Search and Stats tabs unless the options ask to hide them; the hotkey flag is
        ''' not used here.
        ''' </summary>
        Private Sub m_Changes_OptionChangesNotify(ByVal sender As Object, ByVal HotKeyChanged As Boolean)
            Me("TabPageSearch") = Not COptions.HideSearch
            Me("TabPageStats") = Not COptions.HideStats
        End Sub

#End Region

    End Class

#End Region

#End Region

End Class
