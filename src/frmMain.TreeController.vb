#Region "Imports"

Imports peldeVio.Controller
Imports peldeVio.Data.Mnu
Imports peldeVio.Utility.Window

#End Region

Partial Public Class frmMain
    Inherits SnappedForm

#Region "TreeController"
    ''' <summary>
    ''' Keeps TreeViewMenu and the menu data in step. Every change made here goes to the data, to the
    ''' tree and then to the other views through ChangesMediator, in that order: the tray handlers
    ''' read the data to place their items.
    ''' </summary>
    Partial Private Class TreeController

        ''' <summary>
        ''' Stands for the tree itself, so new entries can be added at top level like under a node.
        ''' </summary>
        Friend m_TreeRoot As ITreeNodeComponent
        Private m_StackTree As Stack(Of ITreeNodeComponent)
        Private m_TabControl As TabControl
        ''' <summary>
        ''' Every tab page in designer order, so a hidden page goes back to its own place.
        ''' </summary>
        Private m_TabPages As List(Of TabPageEx)

#Region " Constructor "
        Public Sub New()
            m_Tree = My.Forms.frmMain.TreeViewMenu
            ' Nodes are moved by dragging, and files from outside are dropped on categories.
            m_Tree.AllowDrop = True
            m_TreeRoot = New TreeNodeRoot(m_Tree)
            m_StackTree = New Stack(Of ITreeNodeComponent)

            m_TabControl = My.Forms.frmMain.TabControl1
            m_TabPages = New List(Of TabPageEx)
            For Each oTab As TabPage In m_TabControl.TabPages
                m_TabPages.Add(New TabPageEx(oTab))
            Next

            AddHandler m_Tree.DragDropEx, AddressOf m_Tree_DragDropEx
            AddHandler m_Tree.DragOverEx, AddressOf m_Tree_DragOverEx
            AddHandler m_Tree.NodeInfoNeeded, AddressOf m_Tree_NodeInfoNeeded
            AddHandler m_Tree.ToolTipNeeded, AddressOf m_Tree_ToolTipNeeded
            AddHandler ChangesMediator.Istance().OptionChangesNotify, AddressOf m_Changes_OptionChangesNotify

            ' The Search and Stats tabs start as the options say, not only after an options change.
            m_Changes_OptionChangesNotify(Me, False)
        End Sub
#End Region

#Region " Load (IMenuExplorer) "
        Public Sub Load(ByVal oComponent As MenuComponent)
            m_Tree.BeginUpdate()
            m_Tree.Nodes.Clear()
            m_StackTree.Clear()
            oComponent.Explore(0, Me)
            m_Tree.EndUpdate()
        End Sub

        ''' <summary>
        ''' Depth 0 is the configuration root, which is the tree itself and gets no node.
        ''' </summary>
        Public Sub EntryOnNode(ByVal depth As Integer, ByVal item As MenuNode) Implements IMenuExplorer.EntryOnNode
            If depth = 0 Then
                m_StackTree.Push(m_TreeRoot)
            Else
                Dim oNode As New TreeNodeComponent(item)
                m_StackTree.Peek.Nodes.Add(oNode)
                m_StackTree.Push(oNode)
            End If
        End Sub

        Public Sub ExitOnNode(ByVal depth As Integer, ByVal item As MenuNode) Implements IMenuExplorer.ExitOnNode
            m_StackTree.Pop()
        End Sub

        Public Sub EntryOnLeaf(ByVal depth As Integer, ByVal item As MenuLeaf) Implements IMenuExplorer.EntryOnLeaf
            m_StackTree.Peek.Nodes.Add(New TreeNodeComponent(item))
        End Sub
#End Region

#Region " Selection "
        Public Sub SelectItem(ByVal oComponent As MenuComponent)
            Dim oNode As TreeNode = FindNode(m_Tree.Nodes, oComponent)
            If oNode IsNot Nothing Then
                m_Tree.SelectedNode = oNode
                oNode.EnsureVisible()
            End If
        End Sub

        Private Shared Function FindNode(ByVal nodes As TreeNodeCollection, ByVal oComponent As MenuComponent) As TreeNode
            For Each oNode As ITreeNodeComponent In nodes
                If oNode.MenuComponent Is oComponent Then Return oNode.TreeNodeItem
                Dim oFound As TreeNode = FindNode(oNode.Nodes, oComponent)
                If oFound IsNot Nothing Then Return oFound
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Nothing while no node is selected.
        ''' </summary>
        Public ReadOnly Property SelectedNode() As ITreeNodeComponent
            Get
                Return DirectCast(m_Tree.SelectedNode, ITreeNodeComponent)
            End Get
        End Property

        Public ReadOnly Property SelectedMenuItem() As Data.Mnu.MenuItem
            Get
                Return TryCast(SelectedNode.MenuComponent, Data.Mnu.MenuItem)
            End Get
        End Property

        Public ReadOnly Property SelectedMenuNode() As MenuNode
            Get
                Return SelectedNode.MenuNode
            End Get
        End Property

        Public ReadOnly Property SelectedMenuGroupSoftware() As MenuGroupSoftware
            Get
                Return TryCast(SelectedNode.MenuComponent, MenuGroupSoftware)
            End Get
        End Property
#End Region

#Region " New Elements "
        ''' <summary>
        ''' The Create functions give a node that is not yet in the tree nor in the data; AddNode puts
        ''' it in both.
        ''' </summary>
        Public Function CreateCategory() As ITreeNodeComponent
            Return New TreeNodeComponent(New MenuNode(""))
        End Function

        Public Function CreateProgram() As ITreeNodeComponent
            Return New TreeNodeComponent(New Data.Mnu.MenuItem(""))
        End Function

        Public Function CreateGroupSoftware() As ITreeNodeComponent
            Return New TreeNodeComponent(New MenuGroupSoftware(""))
        End Function

        Public Function CreateSeparator() As ITreeNodeComponent
            Return New TreeNodeComponent(New MenuSeparator())
        End Function

        ''' <summary>
        ''' Appends the node as the last child of oParent. The stats follow as on delete: a program or
        ''' group counts one more program, a category makes them recount.
        ''' </summary>
        Public Sub AddNode(ByVal oParent As ITreeNodeComponent, ByVal oNode As ITreeNodeComponent)
            oParent.MenuNode.Add(oNode.MenuComponent)
            oParent.Nodes.Add(oNode.TreeNodeItem)
            Select Case oNode.Type
                Case ElementType.Node
                    My.Forms.frmMain.m_TabStatsController.Recalc()
                Case ElementType.Item
                    My.Forms.frmMain.m_TabStatsController.PgmCount += 1
            End Select
            ChangesMediator.Istance().NodeAdded(Me, oNode.MenuComponent, oParent.MenuComponent)
        End Sub
#End Region

#Region " Moving "
        ''' <summary>
        ''' oTarget is a tree node when the move comes from a drag, the selected category when it comes
        ''' from a paste. UnderNode appends as its last child, BeforeNode and AfterNode place beside it.
        ''' The children of both parents are then rebuilt from the tree order, and the moved node stays
        ''' selected.
        ''' </summary>
        Public Sub MoveNode(ByVal oTarget As ITreeNodeComponent, ByVal oNode As ITreeNodeComponent, ByVal hint As TreeViewEx.TreeNodeTuple.Hint)
            Dim oOldParent As ITreeNodeComponent = oNode.Parent
            Dim oNewParent As ITreeNodeComponent = oTarget

            ' The node leaves the tree first, so the target's index below is the one it has without it.
            oNode.TreeNodeItem.Remove()
            If hint = TreeViewEx.TreeNodeTuple.Hint.UnderNode Then
                oNewParent.Nodes.Add(oNode.TreeNodeItem)
            Else
                oNewParent = oTarget.Parent
                Dim idx As Integer = oTarget.TreeNodeItem.Index
                If hint = TreeViewEx.TreeNodeTuple.Hint.AfterNode Then idx += 1
                oNewParent.Nodes.Insert(idx, oNode.TreeNodeItem)
            End If

            RebuildXMLNodes(oOldParent.Nodes, oOldParent.MenuNode)
            RebuildXMLNodes(oNewParent.Nodes, oNewParent.MenuNode)
            m_Tree.SelectedNode = oNode.TreeNodeItem

            ChangesMediator.Istance().NodeMoved(Me, oNode.MenuComponent, oOldParent.MenuComponent, oNewParent.MenuComponent)
        End Sub

        Public Sub MoveUp()
            Dim oTn As TreeNode = m_Tree.SelectedNode
            If oTn IsNot Nothing AndAlso oTn.PrevNode IsNot Nothing Then
                MoveNode(oTn.PrevNode, SelectedNode, TreeViewEx.TreeNodeTuple.Hint.BeforeNode)
            End If
        End Sub

        Public Sub MoveDown()
            Dim oTn As TreeNode = m_Tree.SelectedNode
            If oTn IsNot Nothing AndAlso oTn.NextNode IsNot Nothing Then
                MoveNode(oTn.NextNode, SelectedNode, TreeViewEx.TreeNodeTuple.Hint.AfterNode)
            End If
        End Sub

        ''' <summary>
        ''' Takes the node out of its category and places it right after that category.
        ''' </summary>
        Public Sub MoveLevelUp()
            Dim oTn As TreeNode = m_Tree.SelectedNode
            If oTn IsNot Nothing AndAlso oTn.Parent IsNot Nothing Then
                MoveNode(oTn.Parent, SelectedNode, TreeViewEx.TreeNodeTuple.Hint.AfterNode)
            End If
        End Sub

        ''' <summary>
        ''' Makes the children of oParent the components of the given tree nodes, in tree order.
        ''' </summary>
        Public Shared Sub RebuildXMLNodes(ByVal nodes As TreeNodeCollection, ByVal oParent As MenuNode)
            oParent.ChildClear()
            For Each oNode As ITreeNodeComponent In nodes
                oParent.Add(oNode.MenuComponent)
            Next
        End Sub
#End Region

#Region " Drag/Drop "
        Private Sub m_Tree_DragOverEx(ByVal sender As Object, ByVal e As TreeViewEx.DragEventArgsEx)
            DragOverFromNodeEx(e)
        End Sub

        Private Sub m_Tree_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles m_Tree.ItemDrag
            ' The tracker shows where the node would land and makes the tree raise DragDropEx.
            m_Tree.TrackerEnabled = True
            m_Tree.DoDragDrop(e.Item, DragDropEffects.Move)
            m_Tree.TrackerEnabled = False
        End Sub

        Private Sub m_Tree_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles m_Tree.DragOver
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                DragOverFromExplorer(e)
            End If
        End Sub

        ''' <summary>
        ''' One file or folder dropped on a category is installed there. The install runs after the
        ''' drop has returned, so the program the file came from is not held by its dialogs. Ctrl held
        ''' on drop installs the file as a plain link.
        ''' </summary>
        Private Sub m_Tree_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles m_Tree.DragDrop
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                Dim sFiles() As String = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
                If sFiles.Length > 1 Then
                    Globals.Message.MsgBoxExclamation(My.Forms.frmMain, MyResources.MSG_MULTI_DRAG_NOT_ALLOWED, "")
                Else
                    Dim oForm As frmMain = My.Forms.frmMain
                    oForm.BeginInvoke(New InstallThisElementDelegate(AddressOf oForm.InstallThisElement), sFiles(0), (e.KeyState And 8) = 8)
                End If
            End If
        End Sub
#End Region

#Region " Tabs "
        ''' <summary>
        ''' Shows or hides a tab page by name. A page shown again goes back to its designer position.
        ''' </summary>
        Default Public WriteOnly Property Item(ByVal tabName As String) As Boolean
            Set(ByVal value As Boolean)
                Dim idx As Integer = 0
                For Each oTab As TabPageEx In m_TabPages
                    If oTab.TabPage.Name = tabName Then
                        If oTab.Visible <> value Then
                            If value Then
                                m_TabControl.TabPages.Insert(idx, oTab.TabPage)
                            Else
                                m_TabControl.TabPages.Remove(oTab.TabPage)
                            End If
                            oTab.Visible = value
                        End If
                        Exit For
                    End If
                    If oTab.Visible Then idx += 1
                Next
            End Set
        End Property
#End Region

    End Class
#End Region

End Class
