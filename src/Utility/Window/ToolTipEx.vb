' Shows a tooltip for one control at a chosen screen point after a delay, and hides it after a set
' time or when the mouse is pressed on or leaves that control. SetToolTipDelayed stores the text
' and point and starts m_Timer. That timer's tick splits off an optional title and calls
' ShowTooltip, which places the tip through private ToolTip members found by reflection in the
' constructor, then starts m_TimerAutoPopDelay. Every hide path runs through ToolTipClear, which
' stops both timers and deactivates the tooltip. SetObject hooks the MouseMove event of arbitrary
' objects by reflection so their movement reaches ToolTipsDetection.
Imports System
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Namespace Utility.Window
    Partial Public Class ToolTipEx
        Inherits ToolTip

        Private Structure ToolTipData
            Public Text As String
            Public Location As Point
        End Structure
        ''' <summary>
        ''' Holds the pending text and screen point between SetToolTipDelayed and the delay timer's
        ''' tick.
        ''' </summary>
        Private m_ToolTipData As ToolTipData
        Private WithEvents m_Timer As Timer
        Private WithEvents m_TimerAutoPopDelay As Timer
        Private WithEvents m_control As System.Windows.Forms.Control


        Dim fiWindow As System.Reflection.FieldInfo
        Dim miSetTrackPosition As System.Reflection.MethodInfo
        Dim miSetTool As System.Reflection.MethodInfo

        ''' <summary>
        ''' The tooltip is always shown on this control, whatever control later calls pass in.
        ''' </summary>
        Public Sub New(ByVal Control As System.Windows.Forms.Control)
            m_control = Control

            ' First we need some private methods
            GetPrivateMethods()

            With Me
                .Active = True
                .ShowAlways = True
                .IsBalloon = False
                ' Uses the base property because this class's ReshowDelay setter also sets
                ' m_Timer.Interval, and m_Timer is not created yet at this point.
                MyBase.ReshowDelay = 2000
                .AutoPopDelay = 10000
                .ToolTipIcon = ToolTipIcon.None
                .UseAnimation = True
                .UseFading = True
            End With

            m_Timer = New System.Windows.Forms.Timer()
            With m_Timer
                .Enabled = False
                ' Picks up the 2000 ms just set, so the tip appears two seconds after
                ' SetToolTipDelayed.
                .Interval = ReshowDelay
            End With

            m_TimerAutoPopDelay = New System.Windows.Forms.Timer()
            With m_TimerAutoPopDelay
                .Enabled = False
                .Interval = AutoPopDelay
            End With
        End Sub

        ''' <summary>
        ''' Works on any object with a public MouseMove event, found by name rather than by type.
        ''' </summary>
        Public Sub SetObject(ByVal obj As Object)
            If Not obj Is Nothing Then
                Dim evtInfo As EventInfo = obj.GetType().GetEvent("MouseMove")
                If Not evtInfo Is Nothing Then
                    evtInfo.AddEventHandler(obj, MouseMoveCallBack)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Removal succeeds because it passes the same delegate instance stored in
        ''' MouseMoveCallBack that SetObject added.
        ''' </summary>
        Sub RemoveObject(ByVal obj As Object)
            If Not obj Is Nothing Then
                Dim evtInfo As EventInfo = obj.GetType().GetEvent("MouseMove")
                If Not evtInfo Is Nothing Then
                    evtInfo.RemoveEventHandler(obj, MouseMoveCallBack)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Keeps the base delay and the show timer's interval equal, so the delay after
        ''' SetToolTipDelayed follows this value.
        ''' </summary>
        Public Overloads Property ReshowDelay() As Integer
            Get
                Return MyBase.ReshowDelay
            End Get
            Set(ByVal value As Integer)
                MyBase.ReshowDelay = value
                m_Timer.Interval = value
            End Set
        End Property

        Public Sub SetToolTipDelayed(ByVal control As Control, ByVal caption As String, ByVal ScreenPosition As Point)
            ' Nothing is scheduled unless the handle at the cursor position is this control's own
            ' handle.
            If Win32.WindowFromPoint(Cursor.Position) = control.Handle Then
                m_ToolTipData.Location = ScreenPosition
                m_ToolTipData.Text = caption
                ' Clearing first stops both timers, so a new call restarts the full delay instead
                ' of adding to a running one.
                ToolTipClear()
                m_Timer.Start()
            End If
        End Sub

        Public Sub ToolTipClear()
            m_Timer.Stop()
            m_TimerAutoPopDelay.Stop()
            ' Removes the ordinary tooltip text and sets Active to False; the delay timer's tick
            ' sets it back to True before showing.
            SetToolTip(m_control, Nothing)
            Active = False
        End Sub

        Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Timer.Tick
            ' Possible Title|| Info text
            Dim oSplit() As String = Split(m_ToolTipData.Text, "||")

            ' A single space stands in as a title when an icon is set, because a ToolTip shows its
            ' icon only when ToolTipTitle is not empty.
            Dim sCaption As String = If(ToolTipIcon = ToolTipIcon.None, vbNullString, " ")
            Dim sToolTip As String = m_ToolTipData.Text

            ' For example, "Save||Writes the file" gives the title "Save" and the text "Writes the
            ' file". Any parts after a second "||" are dropped.
            If oSplit.Length > 1 Then
                sCaption = oSplit(0)
                sToolTip = oSplit(1)
            End If

            ToolTipTitle = sCaption
            Active = True
            ShowTooltip(sToolTip, m_control, m_ToolTipData.Location, AutoPopDelay)
            ' Stopping here makes the delay timer fire only once per SetToolTipDelayed.
            m_Timer.Stop()
        End Sub

        Private Sub ShowTooltip(ByVal text As String, ByVal win As System.Windows.Forms.IWin32Window, ByVal location As Point, ByVal duration As Integer)
            If win Is Nothing Then
                Throw New ArgumentNullException("win")
            End If

            Dim ctrl As System.Windows.Forms.Control = TryCast(win, System.Windows.Forms.Control)

            ' Mono's ToolTip has none of the private members (and its Show refuses a control
            ' outside a Form, such as a ContextMenuStrip): there the text becomes the control's
            ' ordinary tooltip.
            If Not ctrl Is Nothing AndAlso miSetTool Is Nothing Then
                SetToolTip(ctrl, text)
                Return
            End If

            If Not ctrl Is Nothing Then
                ' Empties the control's ordinary tooltip so it does not appear next to the
                ' positioned one.
                SetToolTip(ctrl, "")
                SetTrackPosition(location.X, location.Y)
                ' The tip is moved to the stored screen point before the tool is set, so it
                ' appears there.
                SetTool(win, text, 4, location)
                If duration > 0 Then
                    ' When the auto-pop timer ticks, it calls ToolTipClear; with the default
                    ' AutoPopDelay this is after 10000 ms.
                    StartTimer(_window, duration)
                End If
            End If
        End Sub

        ''' <summary>
        ''' A member that is not found stays Nothing; ShowTooltip checks only miSetTool before using
        ''' the others.
        ''' </summary>
        Private Sub GetPrivateMethods()
            Dim t As Type = GetType(ToolTip)
            fiWindow = t.GetField("window", BindingFlags.Instance Or BindingFlags.NonPublic)
            miSetTrackPosition = t.GetMethod("SetTrackPosition", BindingFlags.Instance Or BindingFlags.NonPublic)
            miSetTool = t.GetMethod("SetTool", BindingFlags.Instance Or BindingFlags.NonPublic)
        End Sub

        Private Sub SetTrackPosition(ByVal pointX As Integer, ByVal pointY As Integer)
            miSetTrackPosition.Invoke(Me, New Object() {pointX, pointY})
        End Sub

        Private Sub SetTool(ByVal win As System.Windows.Forms.IWin32Window, ByVal text As String, ByVal oType As Object, ByVal position As Point)
            miSetTool.Invoke(Me, New Object() {win, text, oType, position})
        End Sub

        Private Sub StartTimer(ByVal owner As IWin32Window, ByVal interval As Integer)
            m_TimerAutoPopDelay.Interval = interval
            m_TimerAutoPopDelay.Start()
        End Sub

        Private ReadOnly Property _window() As System.Windows.Forms.NativeWindow
            Get
                Return DirectCast(fiWindow.GetValue(Me), System.Windows.Forms.NativeWindow)
            End Get
        End Property

        ''' <summary>
        ''' A single delegate instance is kept in this field so that adding and removing a handler
        ''' refer to the same object.
        ''' </summary>
        Private MouseMoveCallBack As MouseEventHandler = AddressOf Object_MouseMove
        Private Sub Object_MouseMove(ByVal sender As System.Object, ByVal e As EventArgs)
            If Not sender Is Nothing Then
                ToolTipsDetection(sender)
            End If
        End Sub

        ''' <summary>
        ''' Returns an empty string when the object has no public instance ToolTipText property.
        ''' </summary>
        Friend Shared Function ToolTipText(ByVal obj As Object) As String
            Dim pi As PropertyInfo = obj.GetType.GetProperty("ToolTipText", BindingFlags.Instance Or BindingFlags.Public)

            If Not pi Is Nothing Then
                Return CStr(pi.GetValue(obj, Nothing))
            Else
                Return ""
            End If
        End Function

        ''' <summary>
        ''' Returns an empty Size (0 by 0) when there is no public Size property or its value cannot
        ''' be converted.
        ''' </summary>
        Friend Shared Function GetSize(ByVal obj As Object) As Size
            Dim pi As PropertyInfo = obj.GetType.GetProperty("Size", BindingFlags.Instance Or BindingFlags.Public)

            If Not pi Is Nothing Then
                Try
                    Return CType(pi.GetValue(obj, Nothing), Size)
                Catch ex As Exception
                    Return New Size
                End Try
            Else
                Return New Size
            End If
        End Function

        Private Sub m_TimerAutoPopDelay_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_TimerAutoPopDelay.Tick
            ToolTipClear()
        End Sub

        ''' <summary>
        ''' Pressing the mouse on the control cancels both a pending and a visible tooltip.
        ''' </summary>
        Private Sub m_control_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_control.MouseDown
            ToolTipClear()
        End Sub

        Private Sub m_control_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_control.MouseLeave
            ToolTipClear()
        End Sub
    End Class
End Namespace
