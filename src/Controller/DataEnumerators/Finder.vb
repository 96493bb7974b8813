' Walks a menu tree to collect items. ElementsWithCondition is called back by
' MenuComponent.Explore through IMenuExplorer and keeps the Item leaves its predicate accepts,
' while Finder wraps it with one predicate per flag or link check. ElementByLink uses the same
' callbacks to find an item by its link. Both explorers keep per-search state in fields that each
' search resets before calling Explore, so one instance must not run two searches at once.
Imports peldeVio.Data.Mnu
Imports System.IO

Namespace Controller.DataEnumerators
    ''' <summary>
    ''' Each call goes through the shared GetList, which builds a new ElementsWithCondition, so
    ''' every returned list is a separate object.
    ''' </summary>
    Public Class Finder
        Public Shared Function ElementsWithShortcutDesktop(ByVal root As MenuComponent) As List(Of MenuItem)

            Return ElementsWithCondition.GetList(root, AddressOf CheckIfDesktop)

        End Function

        Private Shared Function CheckIfDesktop(ByVal oItem As MenuItem) As Boolean

            Return oItem.ShortcutDesktop

        End Function

        Public Shared Function ElementsWithHotKey(ByVal root As MenuComponent) As List(Of MenuItem)

            Return ElementsWithCondition.GetList(root, AddressOf CheckIfHotKey)

        End Function

        Private Shared Function CheckIfHotKey(ByVal oItem As MenuItem) As Boolean

            Return oItem.HotKey

        End Function

        Public Shared Function ElementsWithSendTo(ByVal root As MenuComponent) As List(Of MenuItem)

            Return ElementsWithCondition.GetList(root, AddressOf CheckIfSendTo)

        End Function

        Private Shared Function CheckIfSendTo(ByVal oItem As MenuItem) As Boolean

            Return oItem.SendTo

        End Function

        Public Shared Function ElementsWithAsAdmin(ByVal root As MenuComponent) As List(Of MenuItem)

            Return ElementsWithCondition.GetList(root, AddressOf CheckIfAsAdmin)

        End Function

        Private Shared Function CheckIfAsAdmin(ByVal oItem As MenuItem) As Boolean

            Return oItem.AsAdmin

        End Function

        Public Shared Function ElementsWithInvalidLink(ByVal root As MenuComponent) As List(Of MenuItem)

            Return ElementsWithCondition.GetList(root, AddressOf CheckIfInvalidLink)

        End Function

        ''' <summary>
        ''' Executable and Document links count as invalid when no file exists at LinkAbsolute,
        ''' Folder links when no directory exists there; any other link type is never reported.
        ''' </summary>
        Private Shared Function CheckIfInvalidLink(ByVal oItem As MenuItem) As Boolean

            Select Case oItem.LinkType
                Case MenuLinkType.Executable, MenuLinkType.Document
                    Return (Not File.Exists(oItem.LinkAbsolute))
                Case MenuLinkType.Folder
                    Return (Not Directory.Exists(oItem.LinkAbsolute))
                Case Else
                    Return (False)
            End Select

        End Function
    End Class

    Public Class ElementByLink
        Implements IMenuExplorer
        Private m_MenuTree As MenuComponent

        Private m_FoundedElement As List(Of MenuItem)
        Private m_LinkToFind As String

        Public Sub New(ByVal root As MenuComponent)
            m_MenuTree = root
            m_FoundedElement = New List(Of MenuItem)
        End Sub

        ''' <summary>
        ''' Matches case-insensitively by lowering both sides, so sLink must not be Nothing, and
        ''' throws ApplicationException when no item matches. Among the matches, the first with
        ''' empty Parameters wins, otherwise the first found: matches with Parameters "-a" and then
        ''' "" return the second.
        ''' </summary>
        Public Function FindItem(ByVal sLink As String) As MenuItem

            m_FoundedElement.Clear()

            m_LinkToFind = sLink.ToLower
            m_MenuTree.Explore(0, Me)

            If m_FoundedElement.Count = 0 Then
                Throw New ApplicationException("Not Found")
            End If

            For Each item As MenuItem In m_FoundedElement
                If String.IsNullOrEmpty(item.Parameters) Then
                    Return item
                End If
            Next

            Return m_FoundedElement(0)

        End Function

        Private Sub EntryOnLeaf(ByVal depth As Integer, ByVal item As Data.Mnu.MenuLeaf) Implements Data.Mnu.IMenuExplorer.EntryOnLeaf
            If item.LeafType <> MenuLeafType.Item Then
                Return
            End If

            ' Only Item leaves reach this point, and they are converted to MenuItem here.
            Dim oItem As MenuItem = item

            If oItem.Link.ToLower = m_LinkToFind Then
                m_FoundedElement.Add(oItem)
            End If
        End Sub

        Private Sub EntryOnNode(ByVal depth As Integer, ByVal item As Data.Mnu.MenuNode) Implements Data.Mnu.IMenuExplorer.EntryOnNode
            ' nothing to do
        End Sub

        Private Sub ExitOnNode(ByVal depth As Integer, ByVal item As Data.Mnu.MenuNode) Implements Data.Mnu.IMenuExplorer.ExitOnNode
            ' nothing to do
        End Sub

    End Class

    Public Class ElementsWithCondition
        Implements IMenuExplorer
        Private m_filterElement As Predicate(Of MenuItem)
        Private m_MenuTree As MenuComponent
        Private m_List As List(Of MenuItem)

        Public Shared Function GetList(ByVal root As MenuComponent, ByVal filter As Predicate(Of MenuItem)) As List(Of MenuItem)

            Dim oExplorer As New ElementsWithCondition(root)
            Return (oExplorer.GetList(filter))

        End Function


        Public Sub New(ByVal root As MenuComponent)
            m_MenuTree = root
            m_List = New List(Of MenuItem)
        End Sub

        ''' <summary>
        ''' Returns this instance's own list, so a later call on the same instance clears and
        ''' refills a list that a caller may still hold. The filter is cleared after the walk so it
        ''' is not kept between calls.
        ''' </summary>
        Public Function GetList(ByVal filter As Predicate(Of MenuItem)) As List(Of MenuItem)

            m_filterElement = filter
            m_List.Clear()
            m_MenuTree.Explore(0, Me)
            m_filterElement = Nothing

            Return m_List

        End Function


        Private Sub EntryOnLeaf(ByVal depth As Integer, ByVal item As Data.Mnu.MenuLeaf) Implements Data.Mnu.IMenuExplorer.EntryOnLeaf
            If item.LeafType <> MenuLeafType.Item Then
                Return
            End If

            Dim oItem As MenuItem = item

            ' m_filterElement is set only while GetList runs, so this callback must be reached
            ' from inside that call.
            If (m_filterElement.Invoke(oItem)) Then
                m_List.Add(oItem)
            End If

        End Sub

        Private Sub EntryOnNode(ByVal depth As Integer, ByVal item As Data.Mnu.MenuNode) Implements Data.Mnu.IMenuExplorer.EntryOnNode
            ' nothing to do
        End Sub

        Private Sub ExitOnNode(ByVal depth As Integer, ByVal item As Data.Mnu.MenuNode) Implements Data.Mnu.IMenuExplorer.ExitOnNode
            ' nothing to do
        End Sub
    End Class


End Namespace
