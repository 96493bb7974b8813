Imports peldeVio.Data.Mnu
Imports peldeVio.Utility
Imports System.Threading
Imports System.Threading.Thread

Namespace Controller
    Public Class ProcessStarter
        Implements IMenuExplorer

        Private Enum EventState
            Start
            [Stop]
        End Enum

        Private m_EventState As EventState
        Private m_MenuTree As MenuComponent

        Sub New(ByVal MenuTree As MenuComponent)
            m_MenuTree = MenuTree
        End Sub

        Public Sub OnStart()
            If IsFirstInstance() Then
                Dim th As New Thread(AddressOf thOnStart)
                th.IsBackground = True
                th.Priority = ThreadPriority.Lowest
                th.Start()
            End If
        End Sub


        Private Sub thOnStart()
            m_EventState = EventState.Start

            m_MenuTree.Explore(0, Me)
        End Sub

        Public Sub OnStop()
            If m_EventState <> EventState.Stop Then
                m_EventState = EventState.Stop

                m_MenuTree.Explore(0, Me)
            End If
        End Sub

#Region "Implements IMenuExplorer"

        Sub EntryOnLeaf(ByVal depth As Integer, ByVal itemLeaf As MenuLeaf) Implements IMenuExplorer.EntryOnLeaf
            If itemLeaf.LeafType <> MenuLeafType.Separator Then
                ' An item that cannot start is logged, so the other items still run (and a start on
                ' the worker thread does not end the program).
                Try
                    If m_EventState = EventState.Start Then
                        If itemLeaf.AutorunMode = MenuAutorunMode.OnStartupAlways Then
                            ItemShell.Istance.Execute(itemLeaf, False, False, False)
                        ElseIf itemLeaf.AutorunMode = MenuAutorunMode.IfNoInstances Then
                            'On windows XP it seems that after reboot the shortcut in the sendto dir is not deleted
                            'and so an enduser session will find twice the name of the corresponding app
                            'Checking instances is a workaround under XP
                            ItemShell.Istance.Execute(itemLeaf, False, False, True)
                        End If
                    Else
                        If itemLeaf.AutorunMode = MenuAutorunMode.OnShutdown Then
                            ItemShell.Istance.Execute(itemLeaf, False, False, False)
                        End If
                    End If
                Catch ex As Exception
                    Utility.Message.WriteError(ex)
                End Try
            End If
        End Sub

        Sub EntryOnNode(ByVal depth As Integer, ByVal item As MenuNode) Implements IMenuExplorer.EntryOnNode
        End Sub

        Sub ExitOnNode(ByVal depth As Integer, ByVal item As MenuNode) Implements IMenuExplorer.ExitOnNode
        End Sub

#End Region

    End Class

End Namespace
