Imports System.Windows.Forms

Namespace Utility.Window

Partial Public Class TreeViewEx

        Public Sub New()
            MyBase.New()

            ' Node tooltips are shown by m_ToolTip after the timer's delay, see ToolTipsDetection.
            Me.m_ToolTip = New ToolTip()
            Me.m_Timer = New Timer()
        End Sub

#Region "ToolTips"

        ''' <summary>
        ''' Entering a new node clears the old tooltip. A node with tooltip text asks the handlers of
        ''' ToolTipNeeded (who may set title, icon or text), then its tooltip is shown below the node
        ''' after the tooltip's InitialDelay. Nothing is shown while an item is dragged.
        ''' </summary>
        Private Sub ToolTipsDetection(ByVal location As Point)
            If Me.m_DragPending Then Return

            Dim node As TreeNode = Me.GetNodeAt(location)

            If node IsNot Me.m_LastNode Then
                Me.m_LastNode = node
                ToolTipClear()

                If node IsNot Nothing AndAlso Not String.IsNullOrEmpty(node.ToolTipText) Then
                    Dim e As New ToolTipNeededEventArg(Me.m_ToolTip, node, node.ToolTipText)

                    RaiseEvent ToolTipNeeded(Me, e)

                    Me.m_ToolTipData.Text = e.ToolTipText
                    Me.m_ToolTipData.Location = New Point(location.X, node.Bounds.Bottom + 2)
                    Me.m_Timer.Interval = Me.m_ToolTip.InitialDelay
                    Me.m_Timer.Start()
                End If
            End If
        End Sub

#End Region

        Partial Public Class TreeNodeTuple

            ''' <summary>
            ''' pt is in screen coordinates, as DragEventArgs gives it. The node under it is the target:
            ''' its upper third inserts before it, its lower third after it and the middle under it, as
            ''' its child. NodeUp and NodeDown are the nodes on either side of the tracker line, the ones
            ''' repainted to clear it. Off any node the tuple is empty.
            ''' </summary>
            Public Sub New(ByVal tree As TreeViewEx, ByVal pt As Point)
                Dim ptClient As Point = tree.PointToClient(pt)
                Dim node As TreeNode = tree.GetNodeAt(ptClient)

                If node Is Nothing Then Return

                Dim rNode As Rectangle = node.Bounds
                Dim third As Integer = rNode.Height \ 3
                ' The line starts where the row fill of DrawTheNode starts, so repainting clears it.
                Dim x As Integer = rNode.X
                If tree.ImageList IsNot Nothing Then x -= tree.m_ImageSize.Width + IMAGE_TEXT_GAP
                Dim y As Integer

                Me.m_NodeTarget = node
                If ptClient.Y < rNode.Top + third Then
                    Me.m_InsertHint = Hint.BeforeNode
                    Me.m_NodeUp = node.PrevVisibleNode
                    Me.m_NodeDown = node
                    y = rNode.Top
                Else
                    Me.m_NodeUp = node
                    Me.m_NodeDown = node.NextVisibleNode
                    y = rNode.Bottom - 1
                    If ptClient.Y >= rNode.Bottom - third Then
                        Me.m_InsertHint = Hint.AfterNode
                    Else
                        ' Indented one level, where the new child will be.
                        Me.m_InsertHint = Hint.UnderNode
                        x += tree.Indent
                    End If
                End If

                If Me.m_NodeUp IsNot Nothing AndAlso Me.m_NodeDown IsNot Nothing Then
                    Me.m_State = Composition.Both
                ElseIf Me.m_NodeUp IsNot Nothing Then
                    Me.m_State = Composition.OnlyUp
                Else
                    Me.m_State = Composition.OnlyDown
                End If

                Me.m_TrackerStartPoint = New Point(x, y)
                Me.m_TrackerEndPoint = New Point(tree.ClientSize.Width - 10 - 1, y)
            End Sub

        End Class

End Class
End Namespace
