Imports System.ComponentModel
Imports peldeVio.Data
Imports peldeVio.Data.Mnu
Imports peldeVio.Utility
Imports System.Threading
Imports System.Threading.Thread

Namespace Controller
    Public Class ProcessShortCuts
        Implements IMenuExplorer

        ''' <summary>
        ''' Holds the items whose desktop shortcut this class created or found. It is also the lock
        ''' object that keeps the start thread and OnStop from working on the lists at the same
        ''' time.
        ''' </summary>
        Private m_ItemList As List(Of MenuItem)
        ''' <summary>
        ''' Holds the items with a shortcut in the SendTo folder, guarded by the same lock on
        ''' m_ItemList.
        ''' </summary>
        Private m_ItemListSendTo As List(Of MenuItem)
        Private m_MenuTree As MenuComponent

        Sub New(ByVal MenuTree As MenuComponent)
            m_MenuTree = MenuTree
            m_ItemList = New List(Of MenuItem)
            m_ItemListSendTo = New List(Of MenuItem)
        End Sub

        Public Sub OnStart()
            If IsFirstInstance() Then
                ' The rebuild runs on a low-priority background thread, so startup is not held up
                ' and the thread does not keep the process alive.
                Dim th As New Thread(AddressOf thOnStart)
                th.IsBackground = True
                th.Priority = ThreadPriority.Lowest
                th.Start()
            End If
        End Sub

        Public Sub OnStop()
            ' Waits for the start's thread, so that no item is added while the lists are read
            SyncLock m_ItemList
                For Each item As MenuItem In m_ItemList
                    ' Each delete is tried on its own and any failure is ignored, so one missing
                    ' or locked file does not stop the rest from being removed.
                    Try
                        ShortCuts.DeleteShortCut(System.Environment.SpecialFolder.DesktopDirectory, item.Text)
                    Catch ex As Exception
                    End Try
                Next
                m_ItemList.Clear()

                For Each item As MenuItem In m_ItemListSendTo
                    Try
                        ShortCuts.DeleteShortCut(System.Environment.SpecialFolder.SendTo, item.Text)
                    Catch ex As Exception
                    End Try
                Next
                m_ItemListSendTo.Clear()
            End SyncLock
        End Sub

        Public Sub Add(ByVal nSpecialFolder As System.Environment.SpecialFolder, ByVal item As MenuItem)
            ' With DebugSendToOff set, SendTo shortcuts are neither created nor tracked.
            If nSpecialFolder = System.Environment.SpecialFolder.SendTo AndAlso Config.COptions.DebugSendToOff Then
                Return
            End If

            If IsFirstInstance() Then
                ' An existing shortcut with the same name is left as it is, but the item is still
                ' recorded below, so OnStop will delete that file too.
                If Not ShortCuts.IsShortCutExists(nSpecialFolder, item.Text) Then
                    ShortCuts.CreateShortCut(nSpecialFolder, item.Text, item.Description, item.LinkAbsolute, item.Parameters, item.WorkingDirAbsolute, item.WindowState, item.IconSourcePathAbsolute)
                End If

                ' Only the desktop and SendTo folders are tracked. A shortcut made in any other
                ' folder is not deleted by OnStop.
                Select Case nSpecialFolder
                    Case Environment.SpecialFolder.DesktopDirectory
                        m_ItemList.Add(item)

                    Case Environment.SpecialFolder.SendTo
                        m_ItemListSendTo.Add(item)
                End Select
            End If
        End Sub

        Public Sub Remove(ByVal nSpecialFolder As System.Environment.SpecialFolder, ByVal item As MenuItem)
            If nSpecialFolder = System.Environment.SpecialFolder.SendTo AndAlso Config.COptions.DebugSendToOff Then
                Return
            End If

            If IsFirstInstance() Then
                Try
                    ' If the delete throws, the list update below is skipped and the item stays
                    ' recorded, so OnStop tries the delete again.
                    ShortCuts.DeleteShortCut(nSpecialFolder, item.Text)

                    Select Case nSpecialFolder
                        Case Environment.SpecialFolder.DesktopDirectory
                            m_ItemList.Remove(item)

                        Case Environment.SpecialFolder.SendTo
                            m_ItemListSendTo.Remove(item)
                    End Select
                Catch ex As Exception
                End Try
            End If
        End Sub


        Private Sub thOnStart()
            SyncLock m_ItemList
                ' Deletes the shortcuts of any earlier run before the walk adds them again.
                ' SyncLock is re-entrant for the same thread, so OnStop taking the lock again does
                ' not block here.
                OnStop()
                ' Explore calls EntryOnLeaf for each leaf, and EntryOnLeaf calls Add while this
                ' lock is still held.
                m_MenuTree.Explore(0, Me)
            End SyncLock
        End Sub

#Region "Implements IMenuExplorer"

        Private Sub EntryOnLeaf(ByVal depth As Integer, ByVal itemLeaf As MenuLeaf) Implements IMenuExplorer.EntryOnLeaf
            If itemLeaf.LeafType = MenuLeafType.Item Then
                Dim item As MenuItem = CType(itemLeaf, MenuItem)

                ' A single item can get both a desktop shortcut and a SendTo shortcut.
                If item.ShortcutDesktop Then
                    Add(System.Environment.SpecialFolder.DesktopDirectory, item)
                End If

                If item.SendTo Then
                    Add(System.Environment.SpecialFolder.SendTo, item)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Shortcuts belong only to items, so entering and leaving a node does nothing.
        ''' </summary>
        Private Sub EntryOnNode(ByVal depth As Integer, ByVal item As MenuNode) Implements IMenuExplorer.EntryOnNode
        End Sub

        Private Sub ExitOnNode(ByVal depth As Integer, ByVal item As MenuNode) Implements IMenuExplorer.ExitOnNode
        End Sub

#End Region

    End Class

End Namespace
