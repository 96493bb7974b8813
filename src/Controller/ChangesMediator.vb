' A single shared instance relays menu, option, program-count, install and file-association
' changes: a caller invokes one of its methods and the matching event is raised to every handler
' attached to that instance. Publishers and subscribers need only the object returned by Istance,
' so both sides must obtain it through that function. Each method raises its event synchronously
' on the caller's thread, so handlers finish before the method returns and an exception thrown by
' a handler reaches the caller. With no handler attached, a call does nothing.
Namespace Controller
    Public Class ChangesMediator

        ''' <summary>
        ''' Declared Shared, so handlers attach to the class itself rather than to the instance,
        ''' unlike every other event here.
        ''' </summary>
        Public Shared Event ChangesNotify(ByVal sender As Object, ByVal e As ChangesEventArgs)
        Public Enum ChangeType
            None
            HotKey
            Language
        End Enum

        ''' <summary>
        ''' Created on the first call to Istance and then reused for the rest of the process.
        ''' </summary>
        Shared m_Istance As ChangesMediator
        ''' <summary>
        ''' Creates the instance lazily on the first call; every later call returns the same object,
        ''' so handlers attached to it receive the events raised by any caller.
        ''' </summary>
        Public Shared Function Istance() As ChangesMediator
            If (m_Istance Is Nothing) Then
                m_Istance = New ChangesMediator
            End If

            Return m_Istance
        End Function
        ''' <summary>
        ''' Private, so Istance is the only way to obtain an instance.
        ''' </summary>
        Private Sub New()

        End Sub

        Public Event ShellNotify(ByVal sender As Object, ByVal oMenuLeaf As Data.Mnu.MenuLeaf)
        Public Event MRUListClearNotify(ByVal sender As Object)

        Public Event OptionChangesNotify(ByVal sender As Object, ByVal HotKeyChanged As Boolean)
        ''' <summary>
        ''' Unlike OptionChangesNotify, this carries which option changed, as a ChangeType, together
        ''' with the values before and after the change.
        ''' </summary>
        Public Event OptionChangeNotify(ByVal sender As Object, ByVal ChangedType As ChangeType, ByVal oldValue As Object, ByVal newValue As Object)

        Public Event PgmCountChangedNotify(ByVal sender As Object)

        Public Event NodeMovedNotify(ByVal sender As Object, ByVal oNodeChild As Data.Mnu.MenuComponent, ByVal oNodeOldParent As Data.Mnu.MenuComponent, ByVal oNodeNewParent As Data.Mnu.MenuComponent)
        Public Event NodeRemovedNotify(ByVal sender As Object, ByVal oNode As Data.Mnu.MenuComponent)
        Public Event NodeAddedNotify(ByVal sender As Object, ByVal oNodeChild As Data.Mnu.MenuComponent, ByVal oNodeParent As Data.Mnu.MenuComponent)
        Public Event NodesSortedNotify(ByVal sender As Object, ByVal oNode As Data.Mnu.MenuComponent)
        Public Event ProgramInstalledNotify(ByVal sender As Object, ByVal name As String)
        Public Event AssociationChancedNotify(ByVal sender As Object, ByVal active As Boolean, ByVal notify As Boolean)

        Public Class ChangesEventArgs
            Inherits EventArgs

        End Class

        Public Sub MRUListClear(ByVal sender As Object)

            RaiseEvent MRUListClearNotify(sender)

        End Sub

        Public Sub ShellExecuted(ByVal sender As Object, ByVal oMenuLeaf As Data.Mnu.MenuLeaf)

            RaiseEvent ShellNotify(sender, oMenuLeaf)

        End Sub

        ''' <summary>
        ''' HotKeyChanged defaults to False, so callers that changed only other options can omit it.
        ''' </summary>
        Public Sub OptionChangesExecuted(ByVal sender As Object, Optional ByVal HotKeyChanged As Boolean = False)

            RaiseEvent OptionChangesNotify(sender, HotKeyChanged)

        End Sub

        Public Sub OptionChange(ByVal sender As Object, ByVal ChangedType As ChangeType, ByVal oldValue As Object, ByVal newValue As Object)
            RaiseEvent OptionChangeNotify(sender, ChangedType, oldValue, newValue)
        End Sub

        Public Sub PgmCountChanged(ByVal sender As Object)

            RaiseEvent PgmCountChangedNotify(sender)

        End Sub

        Public Sub NodeMoved(ByVal sender As Object, ByVal oNodeChild As Data.Mnu.MenuComponent, ByVal oNodeOldParent As Data.Mnu.MenuComponent, ByVal oNodeNewParent As Data.Mnu.MenuComponent)

            RaiseEvent NodeMovedNotify(sender, oNodeChild, oNodeOldParent, oNodeNewParent)

        End Sub

        Public Sub NodeRemoved(ByVal sender As Object, ByVal oNode As Data.Mnu.MenuComponent)

            RaiseEvent NodeRemovedNotify(sender, oNode)

        End Sub

        Public Sub NodeAdded(ByVal sender As Object, ByVal oNodeChild As Data.Mnu.MenuComponent, ByVal oNodeParent As Data.Mnu.MenuComponent)

            RaiseEvent NodeAddedNotify(sender, oNodeChild, oNodeParent)

        End Sub

        Public Sub NodesSorted(ByVal sender As Object, ByVal oNode As Data.Mnu.MenuComponent)

            RaiseEvent NodesSortedNotify(sender, oNode)

        End Sub

        Public Sub ProgramInstalled(ByVal sender As Object, ByVal name As String)

            RaiseEvent ProgramInstalledNotify(sender, name)

        End Sub

        Public Sub AssociationChanged(ByVal sender As Object, ByVal active As Boolean, ByVal notify As Boolean)

            RaiseEvent AssociationChancedNotify(sender, active, notify)

        End Sub

        ''' <summary>
        ''' Overload for callers with no sender: listeners receive Nothing as the sender and must
        ''' not rely on it.
        ''' </summary>
        Public Sub AssociationChanged(ByVal active As Boolean, ByVal notify As Boolean)

            RaiseEvent AssociationChancedNotify(Nothing, active, notify)

        End Sub

    End Class
End Namespace
