' Shows notification windows one at a time on the thread of a hidden form. Notify hooks each
' window's FormClosed and enqueues it under a lock. A background worker waits on the wake-up
' event, dequeues each window and posts it to the hidden form with BeginInvoke. It then blocks
' until that window closes before it shows the next one. OnStart must run first: it creates the
' form, starts its message loop and starts the worker, and windows queued before the form's Shown
' event wait until Shown sets the wake-up event.
Imports peldeVio.Utility
Imports System.Collections.Generic
Imports System.Threading
Imports System.Windows.Forms
Imports peldeVio.Utility.Window

Namespace Controller
Public Class NotifyQueuer
#Region " Queue-System "
    Private Shared WithEvents m_UI As Form
    Private Shared NotifyCallBack As New Notify_Callback(AddressOf WinNotify)
    Private Shared m_WorkThread As Thread

    ''' <summary>
    ''' Shared by callers of Notify and the worker thread; both enqueue and dequeue lock on the
    ''' queue itself.
    ''' </summary>
    Private Shared m_NotifyQueue As New Queue(Of NotifyWindow)

    ''' <summary>
    ''' Stays False until the hidden form has been shown, so Notify does not wake the worker before
    ''' BeginInvoke can work.
    ''' </summary>
    Private Shared m_IsQueueStarted As Boolean = False
    Private Shared m_WakeUpEvent As New ManualResetEvent(False)
    ''' <summary>
    ''' Set when any queued window closes; the worker waits on it so only one window is on screen at
    ''' a time.
    ''' </summary>
    Private Shared m_CloseWinEvent As New ManualResetEvent(False)

    Private Delegate Sub Notify_Callback(ByVal nw As NotifyWindow)

    Public Shared Sub ShowUI()
        ' Mono's X11 driver hangs when a second thread runs a message loop (a tree scroll waits for
        ' an event that the other loop takes), so there the form is shown on the calling UI thread.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            m_UI.Show()
            Return
        End If
        'Show the Form
        Dim thUI As New Thread(AddressOf ShowForm)
        thUI.Name = "UI"
        thUI.IsBackground = True
        thUI.Start()
    End Sub

    ''' <summary>
    ''' Runs the hidden form's message loop on the thread ShowUI starts; the Using disposes the form
    ''' once the loop ends.
    ''' </summary>
    Public Shared Sub ShowForm()
        Using (m_UI)
            Application.Run(m_UI)
        End Using

        Return

    End Sub

    Private Shared Sub m_UI_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles m_UI.Shown
        m_UI.Hide()
        m_IsQueueStarted = True
        ' The form's handle exists now, so the worker shows the notices queued so far.
        m_WakeUpEvent.Set()
    End Sub

    Public Shared Sub OnStart()
        If m_WorkThread Is Nothing Then
            If m_UI Is Nothing Then
                m_UI = New Form
                m_UI.Visible = False
                m_UI.WindowState = FormWindowState.Minimized
                m_UI.Width = 0
                m_UI.Height = 0
                m_UI.Visible = False
                ShowUI()
            End If
            ' The Nothing check above means repeated OnStart calls start only one worker.
            m_WorkThread = New Thread(AddressOf thProcessQueue)
            m_WorkThread.IsBackground = True
            m_WorkThread.Start()
        End If
    End Sub

    Private Shared Sub thProcessQueue()
        'Mainloop
        While True
            m_WakeUpEvent.WaitOne()
            ' Reset before the queue is read, so a Notify during this pass wakes the next one.
            m_WakeUpEvent.Reset()
            While m_NotifyQueue.Count <> 0
                Dim nw As NotifyWindow
                SyncLock m_NotifyQueue
                    nw = m_NotifyQueue.Dequeue
                End SyncLock
                thWinNotify(nw)
                m_CloseWinEvent.Reset()
                ' Blocks until the posted window raises FormClosed, so windows appear strictly in
                ' queue order.
                m_CloseWinEvent.WaitOne()
            End While
        End While
    End Sub

    Public Shared Sub Notify(ByVal nw As NotifyWindow)
        ' The handler is attached before the window is enqueued, so closing it releases the
        ' worker's wait.
        AddHandler nw.FormClosed, AddressOf nw_FormClosed
        SyncLock m_NotifyQueue
            m_NotifyQueue.Enqueue(nw)
        End SyncLock

        If m_IsQueueStarted Then
            m_WakeUpEvent.Set()
        End If
    End Sub

    Public Shared Sub Notify(ByVal text As String)
        Notify(GetWindowTemplate(text))
    End Sub

#End Region

    Shared Function GetWindowTemplate(ByVal text As String) As NotifyWindow

        ' Builds a captioned window with fixed colours, 0.8 opacity and a 160 by 120 size;
        ' Notify(String) queues it.
        Dim mywin As NotifyWindowCaptioned = New NotifyWindowCaptioned("prisaNia", text)
        mywin.CaptionBackGroundColor = Color.FromArgb(255, 0, 80, 166)
        mywin.CaptionGradientColor = Color.FromArgb(255, 88, 140, 200)
        mywin.BackColor = Color.FromArgb(255, 194, 224, 238)
        mywin.GradientColor = Color.FromArgb(255, 49, 135, 238)
        mywin.TitleColor = Color.FromArgb(255, 197, 244, 255)
        mywin.TitleFont = New Font(mywin.Font, FontStyle.Bold)
        mywin.TextColor = Color.Blue
        mywin.Opacity = 0.8
        mywin.SetDimensions(160, 120)

        Return mywin

    End Function

    Private Shared Sub WinNotify(ByVal nw As NotifyWindow)
        nw.Notify()
    End Sub

    Public Shared Sub thWinNotify(ByVal nw As NotifyWindow)
        Try
            ' BeginInvoke posts the call to the hidden form's thread and returns without waiting;
            ' any exception from posting is ignored.
            m_UI.BeginInvoke(NotifyCallBack, New Object() {nw})
        Catch ex As Exception
            'Fehler während Notify. Nicht behandeln
        End Try
    End Sub

    Private Shared Sub nw_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        m_CloseWinEvent.Set()
    End Sub

End Class
End Namespace
