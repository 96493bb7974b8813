Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports ICSharpCode.SharpZipLib.Zip
Imports peldeVio.Controller
Imports peldeVio.Data.Config
Imports peldeVio.Data.Mnu
Imports peldeVio.Utility.Window
Imports WinForms = System.Windows.Forms

''' <summary>
''' The upgrade check against an update list served on 127.0.0.1 by the test itself. The check runs
''' on its own thread and answers with notices, which are taken off NotifyQueuer's queue.
''' </summary>
Public Class UpgradesTests
    Implements IDisposable

    Private Const UPDATE_XML As String =
        "<rss><channel>" &
        "<item><name>Alpha</name><version>2.0</version><link>http://127.0.0.1/main/view.11</link><pubDate>2024-05-01</pubDate></item>" &
        "<item><name>Beta</name><version>1.0</version><link>http://127.0.0.1/main/view.12</link><pubDate>2024-04-01</pubDate></item>" &
        "</channel></rss>"

    ''' <summary>
    ''' The notices wait there, as the queue's window thread is not started: under Mono a second
    ''' thread with a message loop can take the X events another thread waits for.
    ''' </summary>
    Private Shared ReadOnly m_Notices As Queue(Of NotifyWindow) = GetType(NotifyQueuer).GetField("m_NotifyQueue", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)

    Private ReadOnly m_OldDir As String = Directory.GetCurrentDirectory()
    Private ReadOnly m_Dir As String = NewSuite("upg")
    Private ReadOnly m_Listener As New HttpListener()
    Private ReadOnly m_Release As New ManualResetEvent(True)
    Private ReadOnly m_Url As String
    Private ReadOnly m_OldMain As frmMain

    Public Sub New()
        ' A main form without a window handle: frmUpgrades then shows on the thread that clicks.
        m_OldMain = Globals.frmMain
        Globals.frmMain = New frmMain()
        ' A check started elsewhere (by a main form's load) ends first, and its notices are dropped.
        Dim oPending As FieldInfo = GetType(UpgradesController).GetField("m_IsUpgradePending", BindingFlags.NonPublic Or BindingFlags.Static)
        For i As Integer = 1 To 300
            If Not oPending.GetValue(Nothing) Then Exit For
            Thread.Sleep(100)
        Next
        m_Notices.Clear()

        m_Url = String.Format("http://127.0.0.1:{0}/", FreePort())
        m_Listener.Prefixes.Add(m_Url)
        m_Listener.Start()
        Dim tServer As New Thread(AddressOf Serve)
        tServer.IsBackground = True
        tServer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Release.Set()
        m_Listener.Close()
        Globals.frmMain.Dispose()
        Globals.frmMain = m_OldMain
        Directory.SetCurrentDirectory(m_OldDir)
    End Sub

    Private Shared Function FreePort() As Integer
        Dim oTcp As New TcpListener(IPAddress.Loopback, 0)
        oTcp.Start()
        Dim nPort As Integer = CType(oTcp.LocalEndpoint, IPEndPoint).Port
        oTcp.Stop()
        Return nPort
    End Function

    ''' <summary>
    ''' Answers every request with the zipped list, once m_Release lets it.
    ''' </summary>
    Private Sub Serve()
        Dim oZip As New MemoryStream()
        Using oZipStream As New ZipOutputStream(oZip)
            oZipStream.IsStreamOwner = False
            oZipStream.PutNextEntry(New ZipEntry("update.xml"))
            Dim bXml As Byte() = Text.Encoding.UTF8.GetBytes(UPDATE_XML)
            oZipStream.Write(bXml, 0, bXml.Length)
        End Using
        Dim bZip As Byte() = oZip.ToArray()
        Try
            While True
                Dim oContext As HttpListenerContext = m_Listener.GetContext()
                m_Release.WaitOne()
                oContext.Response.ContentLength64 = bZip.Length
                oContext.Response.OutputStream.Write(bZip, 0, bZip.Length)
                oContext.Response.Close()
            End While
        Catch ex As Exception
            ' The listener was closed
        End Try
    End Sub

    ''' <summary>
    ''' A program in a folder of its own, since the version is kept in the folder's wppConfig.ini.
    ''' </summary>
    Private Function NewProgram(ByVal sName As String, ByVal sVersion As String) As MenuItem
        Dim sFolder As String = Path.Combine(m_Dir, sName)
        Directory.CreateDirectory(sFolder)
        Dim oItem As New MenuItem(sName)
        oItem.Link = Path.Combine(sFolder, sName & ".exe")
        File.WriteAllText(oItem.Link, "")
        oItem.SoftwareVersion = sVersion
        Return oItem
    End Function

    Private Function NewMenu() As MenuNode
        Dim oRoot As New MenuNode("Root")
        Dim oCategory As New MenuNode("Tools")
        oRoot.Add(oCategory)
        oCategory.Add(NewProgram("Alpha", "1.0"))
        oCategory.Add(NewProgram("Beta", "1.0"))
        Return oRoot
    End Function

    ''' <summary>
    ''' Waits for the next notice and returns its text. A click on its text (bOnText) raises
    ''' TextClicked; any click closes it.
    ''' </summary>
    Private Shared Function ClickNextNotice(ByVal bOnText As Boolean) As String
        For i As Integer = 1 To 300
            If m_Notices.Count > 0 Then
                ' Lets the check thread end, after its last notice, before the queue is read
                Thread.Sleep(300)
                Dim nw As NotifyWindow = m_Notices.Dequeue()
                Dim oClick As New WinForms.MouseEventArgs(WinForms.MouseButtons.Left, 1, 20, If(bOnText, 50, 10), 0)
                GetType(NotifyWindow).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(nw, {oClick})
                Return GetType(NotifyWindow).GetField("m_Text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(nw)
            End If
            Thread.Sleep(100)
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub CheckListsOnlyTheProgramWithANewerVersion()
        COptions.DownloadURL = m_Url & "update.xml.zip"

        UpgradesController.OnStart(NewMenu(), False)

        Assert.Equal(Utility.Message.ExpandCtrlChars(MyResources.MSG_ONE_UPGRADE_AVAILABLE), ClickNextNotice(True))
        Dim oForm As frmUpgrades = frmUpgrades.Istance
        Assert.True(oForm.Visible)
        Assert.Equal(1, oForm.grdUpgrades.RowCount)
        Assert.Equal("Alpha", oForm.grdUpgrades.Rows(0).Cells(1).Value)
        Assert.Equal("1.0", oForm.grdUpgrades.Rows(0).Cells(2).Value)
        Assert.Equal("2.0", oForm.grdUpgrades.Rows(0).Cells(4).Value)
        oForm.Close()
    End Sub

    <Fact>
    Public Sub UnreachableListIsNotified()
        COptions.DownloadURL = "http://127.0.0.1:" & FreePort() & "/update.xml.zip"

        UpgradesController.OnStart(NewMenu(), False)

        Assert.Equal(MyResources.MSG_UNREACHABLE_DOWNLOAD_LIST_URL, ClickNextNotice(False))
    End Sub

    <Fact>
    Public Sub ASecondCheckWhileOneRunsIsRefused()
        COptions.DownloadURL = m_Url & "update.xml.zip"
        m_Release.Reset()

        UpgradesController.OnStart(NewMenu(), False)
        ' A second request, as from the menu, while the first check waits for the server
        Thread.Sleep(500)
        UpgradesController.OnStart(NewMenu(), False)

        Assert.Equal(MyResources.MSG_UPGRADE_CHECK_ALREADY_IN_PROGRESS, ClickNextNotice(False))
        m_Release.Set()
        Assert.Equal(Utility.Message.ExpandCtrlChars(MyResources.MSG_ONE_UPGRADE_AVAILABLE), ClickNextNotice(False))
    End Sub

    <Fact>
    Public Sub NoticesFromTwoThreadsAtOnceAreAllQueued()
        ' As a check thread and the UI thread notify at the same time, many times over
        Dim aWindows As NotifyWindow() = {NotifyQueuer.GetWindowTemplate("a"), NotifyQueuer.GetWindowTemplate("b")}
        Dim oGo As New ManualResetEvent(False)
        Dim aTasks As Task() = aWindows.Select(Function(nw) Task.Factory.StartNew(Sub()
                                                                                        oGo.WaitOne()
                                                                                        For i As Integer = 1 To 5000
                                                                                            NotifyQueuer.Notify(nw)
                                                                                        Next
                                                                                    End Sub, TaskCreationOptions.LongRunning)).ToArray()
        oGo.Set()
        Task.WaitAll(aTasks)

        Assert.Equal({5000, 5000}, aWindows.Select(Function(nw) m_Notices.Where(Function(x) x Is nw).Count()))
        m_Notices.Clear()
    End Sub

End Class
