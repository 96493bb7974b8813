' Implements the branch of the menu tree: a node keeps an ordered list of child components and
' raises the "Child" change for each mutation. Clone and Copy duplicate the node's own fields but
' only the list, not the children, so both nodes end up referring to the same child objects.
' Explore performs a depth-first walk, bracketing each node's children between entry and exit
' callbacks.
Imports System.Collections.ObjectModel

Namespace Data.Mnu
  Public Class MenuNode
    Inherits MenuComponent

#Region "Data Members" ' *****************************************************

    ''' <summary>
    ''' Child order here is display and traversal order. Friend, so code in the same assembly can
    ''' reach it without raising "Child".
    ''' </summary>
    Friend m_List As New List(Of MenuComponent)

#End Region ' Data Members

#Region "Constructors" ' ******************************************************

    Public Sub New(ByVal Text As String) ' Node
      Me.Text = Text
    End Sub

#End Region ' Constructors

#Region "Properties" ' *******************************************************

    ''' <summary>
    ''' Read-only view over m_List. Changes go through Add, Remove, ChildClear and Copy, which
    ''' raise "Child".
    ''' </summary>
    Public ReadOnly Property Child() As ReadOnlyCollection(Of MenuComponent)
      Get
        Return m_List.AsReadOnly()
      End Get
    End Property

    ''' <summary>
    ''' Shallow copy: the new list holds the same child references, so editing a child through the
    ''' clone also changes it in the original. The Icon is cloned only when present.
    ''' </summary>
    Public Overrides Function Clone() As MenuComponent
      Dim oItemClone As MenuNode
      oItemClone = New MenuNode(Me.Text)
      With oItemClone
        .Description = Me.Description
        If Me.Icon IsNot Nothing Then
          .Icon = Me.Icon.Clone
        End If
        .IconCachePath = Me.IconCachePath
        .IconSourcePath = Me.IconSourcePath
        .m_Key = Me.m_Key
        .m_List = New List(Of MenuComponent)(Me.m_List)
      End With
      Return oItemClone
    End Function

#End Region ' Properties

#Region "Methods" ' **********************************************************

    Public Sub Add(ByVal oItem As MenuComponent)
      ' Only direct self-insertion is rejected. The same child may be added twice, since List
      ' allows duplicates.
      If Me Is oItem Then
        Throw New ArgumentException("Unable to add the same instance")
      End If

      m_List.Add(oItem)
      FirePropertyChanged("Child")
    End Sub

    Public Sub Remove(ByVal oItem As MenuComponent)
      ' List.Remove drops only the first occurrence and does nothing if the item is absent, yet
      ' "Child" is raised either way.
      m_List.Remove(oItem)
      FirePropertyChanged("Child")
    End Sub

    Public Sub ChildClear()
      m_List.Clear()
      FirePropertyChanged("Child")
    End Sub

    ''' <summary>
    ''' Requires another MenuNode. When the source Icon is Nothing, this node keeps its current
    ''' Icon. The child list is handed over as a new List, so later edits to the source's list do
    ''' not affect this node.
    ''' </summary>
    Public Overrides Sub Copy(ByVal oOther As MenuComponent)
      Dim oNode As MenuNode
      oNode = TryCast(oOther, MenuNode)
      If oNode IsNot Nothing Then
        With oNode
          Me.Text = .Text
          Me.Description = .Description
          If .Icon IsNot Nothing Then
            Me.Icon = .Icon.Clone
          End If
          Me.IconCachePath = .IconCachePath
          Me.IconSourcePath = .IconSourcePath
          Me.m_Key = .m_Key
          Me.CheckPropertyChanged("Child", Me.m_List, New List(Of MenuComponent)(.m_List))
        End With
      Else
        Throw New ArgumentException("Invalid Type... MenuNode is required")
      End If
    End Sub

    Public Overrides Sub Display(ByVal depth As Integer)
    End Sub

    ''' <summary>
    ''' Pre-order walk: the node is reported at depth, its children at depth + 1, and ExitOnNode
    ''' closes it after all descendants.
    ''' </summary>
    Public Overrides Sub Explore(ByVal depth As Integer, ByVal explorer As IMenuExplorer)
      explorer.EntryOnNode(depth, Me)
      For Each oChild As MenuComponent In m_List
        oChild.Explore(depth + 1, explorer)
      Next
      explorer.ExitOnNode(depth, Me)
    End Sub
#End Region ' Methods

  End Class
End Namespace
