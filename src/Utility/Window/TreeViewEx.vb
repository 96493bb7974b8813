' Extends TreeView with owner-drawn rows, a timed tooltip and a drop-position tracker. Each paint
' goes through DrawTheNode, which fills the row white and raises NodeInfoNeeded so the host can
' supply an image or icon or mark a separator. During a drag, OnDragOver builds a TreeNodeTuple
' for the cursor and, when it differs from m_prevNodeTuple, raises DragOverEx and draws a line.
' OnDragDrop then hands the last recorded tuple to DragDropEx. m_DragPending and m_prevNodeTuple
' carry state between the mouse and drag handlers, and dragStart must run before tracking so each
' drag begins with no previous tuple.
Imports System.Drawing.Drawing2D, System.Windows.Forms

Namespace Utility.Window

Partial Public Class TreeViewEx
        Inherits TreeView

#Region " EventArguments "

        ''' <summary>
        ''' Built fresh for every node paint, so a handler must set IsSeparator, Image or Icon on
        ''' every call. DrawClassicNode uses Image first, then Icon, then DefaulIcon.
        ''' </summary>
        Public Class NodeInfoEventArg
            Inherits EventArgs

            Public Node As TreeNode
            Public IsSeparator As Boolean = False
            Public Image As Image
            Public Icon As Icon

            Public Sub New(ByVal node As TreeNode)
                Me.Node = node
            End Sub
        End Class

        ''' <summary>
        ''' ToolTipText is the only writable member, so a handler can replace the text but not the
        ''' node or tooltip.
        ''' </summary>
        Public Class ToolTipNeededEventArg
            Inherits EventArgs

            Private m_Node As TreeNode
            Private m_ToolTip As ToolTip
            Private m_ToolTipText As String

            Public Sub New(ByVal toolTip As ToolTip, ByVal node As TreeNode, ByVal toolTipText As String)
                Me.m_ToolTip = toolTip
                Me.m_Node = node
                Me.m_ToolTipText = toolTipText
            End Sub

            Public ReadOnly Property Node() As TreeNode
                Get
                    Return Me.m_Node
                End Get
            End Property

            Public ReadOnly Property ToolTip() As ToolTip
                Get
                    Return Me.m_ToolTip
                End Get
            End Property

            Public Property ToolTipText() As String
                Get
                    Return Me.m_ToolTipText
                End Get
                Set(ByVal value As String)
                    Me.m_ToolTipText = value
                End Set
            End Property
        End Class

        ''' <summary>
        ''' Copies every field of the incoming args into a new object, so a handler's change to
        ''' Effect does not reach the original args until dragHighlightTracker copies it back.
        ''' </summary>
        Public Class DragEventArgsEx
            Inherits DragEventArgs

            Private m_nodeTuple As TreeNodeTuple

            Public Sub New(ByVal e As DragEventArgs, ByVal nodeTuple As TreeNodeTuple)
                MyBase.New(e.Data, e.KeyState, e.X, e.Y, e.AllowedEffect, e.Effect)
                Me.m_nodeTuple = nodeTuple
            End Sub

            Public ReadOnly Property NodeTuple() As TreeNodeTuple
                Get
                    Return Me.m_nodeTuple
                End Get
            End Property
        End Class

        Partial Public Class TreeNodeTuple
            Public Enum Composition
                Empty
                Both
                OnlyUp
                OnlyDown
            End Enum

            Public Enum Hint
                None
                BeforeNode
                AfterNode
                UnderNode
            End Enum

            Private m_NodeUp As TreeNode
            Private m_NodeDown As TreeNode
            Private m_NodeTarget As TreeNode
            Private m_State As Composition
            Private m_TrackerStartPoint As Point
            Private m_TrackerEndPoint As Point
            Private m_InsertHint As Hint

            Public ReadOnly Property NodeUp() As TreeNode
                Get
                    Return Me.m_NodeUp
                End Get
            End Property

            Public ReadOnly Property NodeDown() As TreeNode
                Get
                    Return Me.m_NodeDown
                End Get
            End Property

            Public ReadOnly Property NodeTarget() As TreeNode
                Get
                    Return Me.m_NodeTarget
                End Get
            End Property

            Public ReadOnly Property State() As Composition
                Get
                    Return Me.m_State
                End Get
            End Property

            Public ReadOnly Property InsertHint() As Hint
                Get
                    Return Me.m_InsertHint
                End Get
            End Property

            Public ReadOnly Property TrackerStartPoint() As Point
                Get
                    Return Me.m_TrackerStartPoint
                End Get
            End Property

            Public ReadOnly Property TrackerEndPoint() As Point
                Get
                    Return Me.m_TrackerEndPoint
                End Get
            End Property

            ''' <summary>
            ''' Only the two neighbour nodes count; a tuple with just NodeTarget set is still empty
            ''' and clears the tracker.
            ''' </summary>
            Public ReadOnly Property IsEmpty() As Boolean
                Get
                    Return Me.m_NodeUp Is Nothing And Me.m_NodeDown Is Nothing
                End Get
            End Property

            ''' <summary>
            ''' Compares NodeUp and NodeDown (two Nothing values are equal) and TrackerStartPoint.
            ''' NodeTarget, InsertHint and TrackerEndPoint are ignored, so a change only in those
            ''' does not redraw or re-raise DragOverEx. A non-tuple or Nothing argument gives False.
            ''' </summary>
            Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
                Dim tuple As TreeNodeTuple = TryCast(obj, TreeNodeTuple)
                Dim upEql As Boolean = False
                Dim downEql As Boolean = False
                
                If Not tuple Is Nothing Then
                    If Not Me.m_NodeUp Is Nothing Then
                        upEql = Me.m_NodeUp.Equals(tuple.m_NodeUp)
                    Else
                        upEql = tuple.m_NodeUp Is Nothing
                    End If

                    If Not Me.m_NodeDown Is Nothing Then
                        downEql = Me.m_NodeDown.Equals(tuple.m_NodeDown)
                    Else
                        downEql = tuple.m_NodeDown Is Nothing
                    End If

                    Return upEql And downEql And Me.m_TrackerStartPoint.Equals(tuple.m_TrackerStartPoint)
                Else
                    Return False
                End If
            End Function
        End Class

        Public Delegate Sub DragDropExEventHandler(ByVal sender As Object, ByVal e As DragEventArgsEx)
        Public Delegate Sub DragOverExEventHandler(ByVal sender As Object, ByVal e As DragEventArgsEx)
        Public Delegate Sub NodeInfoNeededEventHandler(ByVal sender As Object, ByVal e As NodeInfoEventArg)
        Public Delegate Sub ToolTipNeededEventHandler(ByVal sender As Object, ByVal e As ToolTipNeededEventArg)

#End Region

        ''' <summary>
        ''' Fallback drawn at its natural size when the NodeInfoNeeded handler gives neither Image
        ''' nor Icon.
        ''' </summary>
        Private m_DefaulIcon As Icon
        ''' <summary>
        ''' Sets the drawn image size. When an ImageList is set, it also sets how far left of the
        ''' node bounds the image and background start (width + IMAGE_TEXT_GAP).
        ''' </summary>
        Private m_ImageSize As Size
        Private m_HighLightTrackColor As Color
        ''' <summary>
        ''' Gates drop tracking, DragOverEx and DragDropEx.
        ''' </summary>
        Private m_TrackerEnabled As Boolean

        'events
        Public Event NodeInfoNeeded As NodeInfoNeededEventHandler
        Public Event ToolTipNeeded As ToolTipNeededEventHandler
        Public Event DragDropEx As DragDropExEventHandler
        ''' <summary>
        ''' Raised only when the tracked position changes, not on every DragOver.
        ''' </summary>
        Public Event DragOverEx As DragOverExEventHandler

        'consts
        Const IMAGE_TEXT_GAP As Integer = 3

        'tooltip
        Private m_LastNode As TreeNode

        Private m_ToolTip As ToolTip
        Private WithEvents m_Timer As Timer
        ''' <summary>
        ''' Text and position that the next timer tick shows.
        ''' </summary>
        Private m_ToolTipData As ToolTipData

        ''' <summary>
        ''' True from DragEnter until DragLeave or DragDrop. While set, mouse moves no longer force
        ''' ItemDrag.
        ''' </summary>
        Private m_DragPending As Boolean

        'drag track
        Private m_prevNodeTuple As TreeNodeTuple

        Public Property DefaulIcon() As Icon
            Get
                Return Me.m_DefaulIcon
            End Get
            Set(ByVal value As Icon)
                Me.m_DefaulIcon = value
            End Set
        End Property

        Public Property ImageSize() As Size
            Get
                Return Me.m_ImageSize
            End Get
            Set(ByVal value As Size)
                Me.m_ImageSize = value
            End Set
        End Property

        Public Property HighLightTrackColor() As Color
            Get
                Return Me.m_HighLightTrackColor
            End Get
            Set(ByVal value As Color)
                Me.m_HighLightTrackColor = value
            End Set
        End Property

        Public Property TrackerEnabled() As Boolean
            Get
                Return Me.m_TrackerEnabled
            End Get
            Set(ByVal value As Boolean)
                Me.m_TrackerEnabled = value
            End Set
        End Property

#Region " Mouse Event "

        Private Structure ToolTipData
            Dim Text As String
            Dim Location As Point
        End Structure

        ''' <summary>
        ''' Selects the node under the pointer for any button, so a right click also selects.
        ''' Exceptions from the hit test are swallowed.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)

            ToolTipClear()

            Try
                Dim tmp As TreeNode = Nothing

                ' Node is Nothing over empty space, so the selection stays as it was.
                tmp = Me.HitTest(e.Location).Node

                If Not tmp Is Nothing Then
                    Me.SelectedNode = tmp
                End If
            Catch ex As Exception
            End Try
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)

            ToolTipsDetection(e.Location)
            dragForceItemDrag(e)
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
            MyBase.OnMouseEnter(e)

            m_LastNode = Nothing
        End Sub

        ''' <summary>
        ''' Stops a pending timer so a tooltip cannot appear after the pointer has left.
        ''' </summary>
        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)

            ToolTipClear()
        End Sub

        ''' <summary>
        ''' Clearing DrawDefault stops the system from drawing the node after the event, so
        ''' DrawTheNode does all the drawing. OnDrawNode runs only in an owner-draw DrawMode.
        ''' </summary>
        Protected Overrides Sub OnDrawNode(ByVal e As DrawTreeNodeEventArgs)
            e.DrawDefault = False

            MyBase.OnDrawNode(e)

            DrawTheNode(e)


        End Sub

#End Region

        ''' <summary>
        ''' Row backgrounds span the whole control width, so a resize needs a full repaint.
        ''' </summary>
        Protected Overrides Sub OnClientSizeChanged(ByVal e As System.EventArgs)
            MyBase.OnClientSizeChanged(e)

            Me.Invalidate()
        End Sub

#Region " Drag And Drop "

        ''' <summary>
        ''' Resets the tracking state before DragEnter subscribers run.
        ''' </summary>
        Protected Overrides Sub OnDragEnter(ByVal drgevent As DragEventArgs)
            dragStart()

            MyBase.OnDragEnter(drgevent)
        End Sub

        Protected Overrides Sub OnDragLeave(ByVal e As EventArgs)
            dragTerminated()

            MyBase.OnDragLeave(e)
        End Sub

        ''' <summary>
        ''' dragTerminated erases the line but keeps m_prevNodeTuple, so DragDropEx still gets the
        ''' last tracked position. If the cursor ended over empty space, the tuple is Nothing and
        ''' DragDropEx is not raised.
        ''' </summary>
        Protected Overrides Sub OnDragDrop(ByVal drgevent As DragEventArgs)
            dragTerminated()

            MyBase.OnDragDrop(drgevent)

            If Me.m_TrackerEnabled Then
                If Not Me.m_prevNodeTuple Is Nothing Then
                    RaiseEvent DragDropEx(Me, New DragEventArgsEx(drgevent, Me.m_prevNodeTuple))
                End If
            End If
        End Sub

        ''' <summary>
        ''' Through a TreeViewEx reference the list is read-only. The base setter stays reachable
        ''' through a TreeView reference.
        ''' </summary>
        Shadows ReadOnly Property ImageList() As ImageList
            Get
                Return MyBase.ImageList
            End Get
        End Property

        ''' <summary>
        ''' DragOver subscribers run after the tracker and see, and may overwrite, the Effect copied
        ''' back from DragOverEx.
        ''' </summary>
        Protected Overrides Sub OnDragOver(ByVal drgevent As DragEventArgs)
            If Me.m_TrackerEnabled Then
                dragHighlightTracker(drgevent)
            End If

            MyBase.OnDragOver(drgevent)
        End Sub

#End Region

#Region " Node Drawing "

        ''' <summary>
        ''' Fills the row white from the image start to the right edge, then asks the host what to
        ''' draw. Example: with an ImageList, a 16-wide ImageSize and bounds X = 40, the fill starts
        ''' at 40 - 16 - 3 = 21.
        ''' </summary>
        Private Sub DrawTheNode(ByVal e As DrawTreeNodeEventArgs)
            If e.Node.IsVisible Then
                Dim rect As Rectangle = e.Node.Bounds

                ' The width is the whole control width measured from the row's X, so the fill
                ' always reaches the right edge.
                rect.Width = e.Node.TreeView.Width

                If MyBase.ImageList IsNot Nothing Then
                    rect.X -= Me.m_ImageSize.Width + IMAGE_TEXT_GAP   ' *** move the background rectangle start point
                End If

                ' One extra pixel row covers the seam between adjacent rows.
                rect.Height += 1

                e.Graphics.FillRectangle(Brushes.White, rect)

                Dim ni As New NodeInfoEventArg(e.Node)

                RaiseEvent NodeInfoNeeded(Me, ni)

                If ni.IsSeparator Then
                    DrawSeparator(e)
                Else
                    DrawClassicNode(e, ni)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Paints a node outside the paint cycle on a Graphics it creates and disposes. It is used
        ''' to erase the drag line, and it keeps the highlight by forcing the Selected state for the
        ''' selected node.
        ''' </summary>
        Private Sub DrawTheNode(ByVal node As TreeNode, Optional ByVal state As TreeNodeStates = TreeNodeStates.Default)
            If node.IsSelected = True Then state = TreeNodeStates.Selected

            Dim tevn As New DrawTreeNodeEventArgs(Me.CreateGraphics, node, node.Bounds, state)

            DrawTheNode(tevn)
            tevn.Graphics.Dispose()
        End Sub

        Private Sub DrawClassicNode(ByVal e As DrawTreeNodeEventArgs, ByVal eNodeInfo As NodeInfoEventArg)

            Dim imgR As Rectangle = getImageRect(e.Node)

            ' Affects how an Image is scaled into imgR by DrawImage.
            e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic

            e.Graphics.FillRectangle(Brushes.White, imgR)

            ' Image and Icon are stretched to imgR, while DefaulIcon is drawn at its own size.
            If eNodeInfo.Image IsNot Nothing Then
                e.Graphics.DrawImage(eNodeInfo.Image, imgR)
            Else
                If eNodeInfo.Icon IsNot Nothing Then
                    e.Graphics.DrawIcon(eNodeInfo.Icon, imgR)
                Else
                    If Me.m_DefaulIcon IsNot Nothing Then
                        e.Graphics.DrawIconUnstretched(Me.m_DefaulIcon, imgR)
                    End If
                End If
            End If

            Dim txtR As Rectangle = e.Node.Bounds   '*** niente move del background rectangle, da mantenere per evitare scroll bugging

            ' Without an ImageList the bounds reserve no image space, so the text moves right past
            ' the drawn image. Example: ImageSize width 16 and bounds X = 20 put the text at 39.
            If MyBase.ImageList Is Nothing Then
                txtR.X += Me.m_ImageSize.Width + IMAGE_TEXT_GAP
            End If

            ' Selected rows get the highlight, with black text, or white text when the control
            ' also has focus.
            If (e.State And TreeNodeStates.Selected) <> 0 Then
                Dim cSel As Color = Color.Black

                If (e.State And TreeNodeStates.Focused) <> 0 Then
                    cSel = Color.White
                End If

                DrawSelectedArea(e, txtR)

                TextRenderer.DrawText(e.Graphics, e.Node.Text, e.Node.TreeView.Font, txtR.Location, cSel, Color.Transparent)
            Else
                ' Color.Empty means the node has no colour of its own, so the white row fill shows
                ' through.
                If Not e.Node.BackColor = Color.Empty Then
                    Using b As New SolidBrush(e.Node.BackColor)
                        e.Graphics.FillRectangle(b, txtR)
                    End Using
                End If
                
                TextRenderer.DrawText(e.Graphics, e.Node.Text, e.Node.TreeView.Font, txtR.Location, Color.Black, e.Node.BackColor)
            End If

        End Sub

        ''' <summary>
        ''' Draws a dotted horizontal line through the middle of the row. When the row is selected,
        ''' it draws it white over a highlight.
        ''' </summary>
        Private Sub DrawSeparator(ByVal e As Windows.Forms.DrawTreeNodeEventArgs)
            Dim rLine As Rectangle = e.Bounds

            'mid height locate
            Dim middle As Integer = CInt(rLine.Y + Me.ItemHeight / 2) + 1

            Dim iLevel As Integer

            If MyBase.ImageList Is Nothing Then
                iLevel = 2
            Else
                ' Reaches left over the image slot in front of the node bounds. Example: ImageSize
                ' width 16 gives 16 + 3 - 1 = 18.
                iLevel = Me.m_ImageSize.Width + IMAGE_TEXT_GAP - 1
            End If

            Dim cLine As Color = LineColor

            If (e.State And TreeNodeStates.Selected) <> 0 Then
                Dim backgrR As Rectangle = e.Node.Bounds

                backgrR.X -= iLevel
                ' Stops 10 pixels short of the visible width, measured from the shifted X.
                backgrR.Width = e.Graphics.VisibleClipBounds.Width - backgrR.X - 10

                DrawSelectedArea(e, backgrR)

                cLine = Color.White
            End If

            Using gp As New Pen(cLine)
                ' create dotted line
                gp.DashStyle = DashStyle.Dot
                gp.DashOffset = Indent Mod 2

                ' draw line
                e.Graphics.DrawLine(gp, rLine.X - iLevel, middle, e.Graphics.VisibleClipBounds.Width - 10 - 1, middle)
            End Using
        End Sub

        ''' <summary>
        ''' rect is a structure passed ByVal, so shrinking it here leaves the caller's copy
        ''' unchanged.
        ''' </summary>
        Private Shared Sub DrawSelectedArea(ByVal e As DrawTreeNodeEventArgs, ByVal rect As Rectangle)
            ' show the user that this node is selected
            Using b As New SolidBrush(SystemColors.Highlight)
                e.Graphics.FillRectangle(SystemBrushes.Highlight, rect)
            End Using

            Using p As New Pen(Color.Black)
                p.DashStyle = DashStyle.Dot
                ' DrawRectangle draws its right and bottom edges at X+Width and Y+Height. Taking
                ' one off keeps the dotted border inside the filled area.
                rect.Width -= 1
                rect.Height -= 1

                e.Graphics.DrawRectangle(p, rect)
            End Using
        End Sub

#End Region

#Region " Node base functions "

        ''' <summary>
        ''' Requires node.TreeView to be a TreeViewEx, or DirectCast throws. The size always comes
        ''' from ImageSize, whatever the row height. Example: bounds X = 40 with an ImageList and a
        ''' 16x16 size give X = 21, 16 by 16.
        ''' </summary>
        Private Shared Function getImageRect(ByVal node As TreeNode) As Rectangle
            Dim rImage As Rectangle = node.Bounds

            With DirectCast(node.TreeView, TreeViewEx)
                If .ImageList IsNot Nothing Then
                    rImage.X -= .m_ImageSize.Width + IMAGE_TEXT_GAP
                End If

                rImage.Width = .m_ImageSize.Width
                rImage.Height = .m_ImageSize.Height
            End With

            Return rImage
        End Function

#End Region

#Region "ToolTips"

        ''' <summary>
        ''' Stopping the timer cancels a tooltip that is waiting to appear, and SetToolTip drops any
        ''' text already shown.
        ''' </summary>
        Private Sub ToolTipClear()
            Me.m_Timer.Stop()
            Me.m_ToolTip.SetToolTip(Me, "")
        End Sub

        ''' <summary>
        ''' Stopping after the first tick makes the timer a one-shot. The tip stays up for
        ''' AutoPopDelay.
        ''' </summary>
        Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
            Me.m_ToolTip.Show(Me.m_ToolTipData.Text, Me, Me.m_ToolTipData.Location, Me.m_ToolTip.AutoPopDelay)
            Me.m_Timer.Stop()
        End Sub

        ReadOnly Property ToolTip() As ToolTip
            Get
                Return Me.m_ToolTip
            End Get
        End Property

        ''' <summary>
        ''' Sets m_DragPending so mouse moves during the drag stop raising ItemDrag.
        ''' </summary>
        Private Sub dragStart()
            Me.m_DragPending = True
            ' A new drag starts with no last position, so its first DragOver raises DragOverEx.
            Me.m_prevNodeTuple = Nothing

            ToolTipClear()
        End Sub

        Private Sub dragTerminated()
            dragHighlightTrackerClear()

            Me.m_DragPending = False
        End Sub

        ''' <summary>
        ''' Acts only when the tuple under the cursor changes. It erases the old line, lets
        ''' DragOverEx choose Effect, and draws the new line only for Move.
        ''' </summary>
        Private Sub dragHighlightTracker(ByVal drgevent As DragEventArgs)
            If Me.m_TrackerEnabled = True Then
                Dim evtPoint As New Point(drgevent.X, drgevent.Y)

                Dim ntuple As New TreeNodeTuple(Me, evtPoint)

                If Not ntuple.IsEmpty Then
                    ' Equals(Nothing) is False, so the first DragOver after dragStart always
                    ' raises DragOverEx.
                    If ntuple.Equals(Me.m_prevNodeTuple) = False Then
                        Dim p1 As Point = ntuple.TrackerStartPoint
                        Dim p2 As Point = ntuple.TrackerEndPoint
                        Dim clr As Color = Me.m_HighLightTrackColor

                        ' Must run before m_prevNodeTuple is replaced, because the erase repaints
                        ' the old tuple's nodes.
                        dragHighlightTrackerClear()

                        Dim drgeventEx As New DragEventArgsEx(drgevent, ntuple)

                        RaiseEvent DragOverEx(Me, drgeventEx)

                        drgevent.Effect = drgeventEx.Effect

                        If drgevent.Effect = DragDropEffects.Move Then
                            Using p As New Pen(clr, 2)
                                ' Draws straight on the screen outside the paint cycle, so any
                                ' later repaint of those rows removes it.
                                Using graphic As Graphics = Me.CreateGraphics
                                    p.DashStyle = DashStyle.Solid
                                    graphic.DrawLine(p, p1.X, p1.Y, p2.X, p2.Y)

                                    p.Width = 1

                                    ' One-pixel ticks two pixels up at each end of the two-pixel
                                    ' line.
                                    graphic.DrawLine(p, p1.X, p1.Y, p1.X, p1.Y - 2)
                                    graphic.DrawLine(p, p2.X, p2.Y, p2.X, p2.Y - 2)
                                End Using
                            End Using
                        End If

                        ' Recorded even when Effect is not Move, so the same position does not
                        ' raise DragOverEx again.
                        Me.m_prevNodeTuple = ntuple
                    End If
                Else
                    dragHighlightTrackerClear()

                    ' Forgetting the tuple means a drop here raises no DragDropEx.
                    Me.m_prevNodeTuple = Nothing
                End If
            Else
                dragHighlightTrackerClear()

                Me.m_prevNodeTuple = Nothing
            End If
        End Sub

        ''' <summary>
        ''' Repaints the rows of the recorded nodes with DrawTheNode, whose white fill covers
        ''' anything drawn over those rows.
        ''' </summary>
        Private Sub dragHighlightTrackerClear()
            If Not Me.m_prevNodeTuple Is Nothing Then
                If Not Me.m_prevNodeTuple.NodeUp Is Nothing Then
                    DrawTheNode(Me.m_prevNodeTuple.NodeUp)
                End If

                If Not Me.m_prevNodeTuple.NodeDown Is Nothing Then
                    DrawTheNode(Me.m_prevNodeTuple.NodeDown)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Each move with the left button held over a node raises ItemDrag through the base class,
        ''' until DragEnter sets m_DragPending.
        ''' </summary>
        Private Sub dragForceItemDrag(ByVal e As MouseEventArgs)
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If Me.m_DragPending = False Then
                    Dim node As TreeNode = Me.GetNodeAt(e.Location)

                    If Not node Is Nothing Then
                        MyBase.OnItemDrag(New ItemDragEventArgs(e.Button, node))
                    End If
                End If
            End If
        End Sub

#End Region

End Class
End Namespace
