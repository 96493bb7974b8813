Partial Public Class frmMain
    Inherits Utility.Window.SnappedForm

    Partial Public Class NotifyIconController

#Region "MRU"

        ''' <summary>
        ''' The recent items go on the root menu, newest first, between tsmMRURecents and
        ''' tsmEndMRUPlaceHolder (the range MRUClear empties).
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub MRURefreshRoot()
            With My.Forms.frmMain
                ' The insert index starts just after tsmMRURecents and moves forward after each
                ' insert while the loop runs from the queue's end. With queue A, B, C (C newest),
                ' C goes at n, B at n+1 and A at n+2, so the root shows C, B, A.
                Dim idxToInsert As Integer = .cmsNotifyIcon.Items.IndexOf(.tsmMRURecents) + 1
                For i As Integer = m_MRUQueue.Count - 1 To 0 Step -1
                    .cmsNotifyIcon.Items.Insert(idxToInsert, NewMRUItem(m_MRUQueue.Item(i)))
                    idxToInsert += 1
                Next
                ' The end placeholder is shown only when at least one recent item was inserted.
                ' MRUClear hides it again before the next rebuild.
                .tsmEndMRUPlaceHolder.Visible = (m_MRUQueue.Count > 0)
            End With
        End Sub

        ''' <summary>
        ''' The recent items go, newest first, under the tsmMRURecents dropdown.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub MRURefreshSubMenu()
            With My.Forms.frmMain
                ' Walking the queue backwards and appending puts the newest leaf at the top of the
                ' dropdown.
                For i As Integer = m_MRUQueue.Count - 1 To 0 Step -1
                    .tsmMRURecents.DropDownItems.Add(NewMRUItem(m_MRUQueue.Item(i)))
                Next
                ' With an empty queue the dropdown header stays hidden, even though the submenu
                ' layout is active.
                .tsmMRURecents.Visible = (m_MRUQueue.Count > 0)
            End With
        End Sub

        Private Function NewMRUItem(ByVal oLeaf As Data.Mnu.MenuLeaf) As ToolStripMenuItemBounded
            ' Built with the click handler, so choosing a recent entry runs the same ExecuteItem
            ' path as the configured leaf.
            Return New ToolStripMenuItemBounded(oLeaf, GetBitMap(oLeaf), AddressOf ExecuteItem)
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Inner Class to rapresent a Node or a Leaf in MenuBounded (a leaf runs its item on click)
    ''' </summary>
    ''' <remarks></remarks>
    Private Class ToolStripMenuItemBounded
        Inherits System.Windows.Forms.ToolStripMenuItem
        Implements IStripBounded
        ''' <summary>
        ''' WithEvents ties the PropertyChanged handler below to whichever component this field
        ''' holds. Assigning a new one through MenuComponent moves the subscription.
        ''' </summary>
        Private WithEvents m_MenuComponent As Data.Mnu.MenuComponent

        Public Sub New(ByVal dataItem As Data.Mnu.MenuComponent, ByVal img As Image)
            MyBase.New(dataItem.Text, img)
            ' The same 80-character split is used when Description changes, so the first tooltip
            ' and later updates are wrapped alike.
            ToolTipText = Utility.Message.SplitToolTip(dataItem.Description, 80)
            m_MenuComponent = dataItem
        End Sub

        Public Sub New(ByVal dataItem As Data.Mnu.MenuComponent, ByVal img As Image, ByVal onClick As EventHandler)
            Me.New(dataItem, img)
            AddHandler Click, onClick
        End Sub

        Public Property MenuComponent() As Data.Mnu.MenuComponent Implements IStripBounded.MenuComponent
            Get
                Return m_MenuComponent
            End Get
            Set(ByVal value As Data.Mnu.MenuComponent)
                m_MenuComponent = value
            End Set
        End Property

        Public ReadOnly Property ToolStripItem() As System.Windows.Forms.ToolStripItem Implements IStripBounded.ToolStripItem
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Type() As ElementType Implements IStripBounded.Type
            Get
                ' Only a MenuNode reports Node. Every other component bound here, leaves included,
                ' reports Item.
                If TypeOf m_MenuComponent Is Data.Mnu.MenuNode Then
                    Return ElementType.Node
                End If
                Return ElementType.Item
            End Get
        End Property

        Public ReadOnly Property Nodes() As ToolStripItemCollection Implements IStripBounded.Nodes
            Get
                ' The dropdown collection is what EntryOnNode fills and what FindStripBounded
                ' searches recursively.
                Return DropDownItems
            End Get
        End Property

        Private ReadOnly Property IStripBounded_Parent() As IStripBounded Implements IStripBounded.Parent
            Get
                ' An item inside a dropdown has its bound menu item as OwnerItem. A top-level item
                ' has none and reports the root. A non-bound owner makes DirectCast throw.
                If Not Me.OwnerItem Is Nothing Then
                    Return DirectCast(Me.OwnerItem, IStripBounded)
                End If
                Return ContextRoot.Root
            End Get
        End Property

        ''' <summary>
        ''' Keeps the entry in step with the edits of its component, as the tree nodes do.
        ''' </summary>
        Private Sub m_MenuComponent_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Handles m_MenuComponent.PropertyChanged
            ' Names are matched as literal strings, and any other property change leaves the entry
            ' as it is.
            Select Case e.PropertyName
                Case "Text"
                    Text = m_MenuComponent.Text
                Case "Description"
                    ToolTipText = Utility.Message.SplitToolTip(m_MenuComponent.Description, 80)
                Case "IconSourcePath", "Link", "Icon"
                    Image = NotifyIconController.GetBitMap(m_MenuComponent)
                Case "HideSoftwareMenu"
                    ' Hidden entries keep existing and only toggle visibility, matching how
                    ' EntryOnLeaf sets Visible from the same flag.
                    Visible = Not CType(m_MenuComponent, Data.Mnu.MenuLeaf).HideSoftwareMenu
            End Select
        End Sub
    End Class

End Class
