Imports System.IO
Imports System.Net.Sockets
Imports System.Reflection
Imports peldeVio.Controller
Imports peldeVio.Data.Config
Imports peldeVio.Data.Mnu

Public Class RunTests

    ''' <summary>
    ''' Each test instance gets its own temporary folder; the "N" format gives 32 hex digits with no
    ''' hyphens.
    ''' </summary>
    Private ReadOnly m_Dir As String = Path.Combine(Path.GetTempPath(), "peldeVio-run-" & Guid.NewGuid.ToString("N"))

    ''' <summary>
    ''' A shell script named like a program (so its link type is Executable) that writes its
    ''' arguments to name.txt in the folder it runs in.
    ''' </summary>
    Private Function MakeProgram(ByVal name As String) As String
        ' CreateDirectory does nothing if the folder already exists, so every call may run it.
        Directory.CreateDirectory(m_Dir)
        Dim sPath As String = Path.Combine(m_Dir, name & ".exe")
        ' The script writes to a relative name, so the .txt file lands in the folder the process
        ' runs in; tests use this to check the working folder.
        WriteScript(sPath, "echo ""$@"" > " & name & ".txt")
        Return sPath
    End Function

    Friend Shared Function WaitForFile(ByVal sPath As String) As String
        ' The loop polls up to 100 times at 100 ms, about ten seconds. It also waits for a
        ' non-zero length, because the file can exist before echo has written to it. On timeout it
        ' returns Nothing, which makes the callers' asserts fail, and Trim drops echo's trailing
        ' newline.
        For i As Integer = 1 To 100
            If File.Exists(sPath) AndAlso New FileInfo(sPath).Length > 0 Then Return File.ReadAllText(sPath).Trim()
            Threading.Thread.Sleep(100)
        Next
        Return Nothing
    End Function

    Private Function NewItem(ByVal name As String) As MenuItem
        Dim oItem As New MenuItem("RunTests " & name)
        oItem.Link = MakeProgram(name)
        Return oItem
    End Function

    <Fact>
    Public Sub ExecuteRunsProgramWithParametersInWorkingFolder()
        Dim oItem As MenuItem = NewItem("prog")
        Dim sWorkDir As String = Path.Combine(m_Dir, "work")
        Directory.CreateDirectory(sWorkDir)
        oItem.Parameters = "one two"
        oItem.WorkingDir = sWorkDir

        ItemShell.Istance.Execute(oItem, False, False, False)

        ' echo "$@" joins the arguments with single spaces, so "one two" shows that both
        ' parameters arrived; finding the file under work shows that the working folder was used.
        Assert.Equal("one two", WaitForFile(Path.Combine(sWorkDir, "prog.txt")))
    End Sub

    <Fact>
    Public Sub ExecuteGroupRunsEveryLinkAndReportsTheMissingOne()
        Dim oGroup As New MenuGroupSoftware("RunTests group")
        oGroup.LinksAdd(MakeProgram("first"))
        ' The missing link sits between two real ones: the throw is expected, and last.txt must
        ' still appear, so one failure does not stop the links after it.
        oGroup.LinksAdd(Path.Combine(m_Dir, "missing.exe"))
        oGroup.LinksAdd(MakeProgram("last"))

        Assert.Throws(Of ApplicationException)(Sub() ItemShell.Istance.Execute(oGroup, False, False, False))

        ' Without a working folder each program runs in its own folder.
        Assert.NotNull(WaitForFile(Path.Combine(m_Dir, "first.txt")))
        Assert.NotNull(WaitForFile(Path.Combine(m_Dir, "last.txt")))
    End Sub

    <Fact>
    Public Sub ExecuteOfMissingFileThrowsFileNotExist()
        Dim sPath As String = Path.Combine(m_Dir, "nothere.exe")
        Dim oItem As New MenuItem("RunTests missing")
        oItem.Link = sPath

        Dim ex As ApplicationException = Assert.Throws(Of ApplicationException)(Sub() ItemShell.Istance.Execute(oItem, True, False, False))

        ' The message is the resource text, a newline, then the full path that was not found.
        Assert.Equal(MyResources.MSG_FILE_NOT_EXIST & Environment.NewLine & sPath, ex.Message)
    End Sub

    <Fact>
    Public Sub AutorunOnStopRunsOnlyTheShutdownItems()
        Dim oRoot As New MenuNode("RunTests root")
        Dim oStop As MenuItem = NewItem("atstop")
        ' OnStop must start only the OnShutdown item and not the OnStartupAlways one.
        oStop.AutorunMode = MenuAutorunMode.OnShutdown
        Dim oStart As MenuItem = NewItem("atstart")
        oStart.AutorunMode = MenuAutorunMode.OnStartupAlways
        oRoot.Add(oStop)
        oRoot.Add(oStart)

        Call New ProcessStarter(oRoot).OnStop()

        Assert.NotNull(WaitForFile(Path.Combine(m_Dir, "atstop.txt")))
        ' This is checked after atstop.txt has appeared, which can take up to ten seconds, giving
        ' the other script time to have written its file if it had been started.
        Assert.False(File.Exists(Path.Combine(m_Dir, "atstart.txt")))
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub TrayMenuListsRecentItemsNewestFirst(ByVal bSubMenu As Boolean)
        ' These options are shared; ActiveSubMenuMRU is set back in the Finally block.
        COptions.ActiveMRU = True
        COptions.ActiveSubMenuMRU = bSubMenu
        Dim oRoot As New MenuNode("RunTests tray")
        Dim oA As MenuItem = NewItem("mrua")
        Dim oB As MenuItem = NewItem("mrub")
        oRoot.Add(oA)
        oRoot.Add(oB)

        Dim oTray As New frmMain.NotifyIconController()
        Try
            oTray.Load(oRoot)
            ' Executing A, B and then A again must list A first and B second, with A only once.
            ItemShell.Istance.Execute(oA, True, False, False)
            ItemShell.Istance.Execute(oB, True, False, False)
            ItemShell.Istance.Execute(oA, True, False, False)

            ' On the root the recent items sit between tsmMRURecents and tsmEndMRUPlaceHolder.
            Dim oRecents As Windows.Forms.ToolStripMenuItem = CType(FormMember("tsmMRURecents"), Windows.Forms.ToolStripMenuItem)
            Dim oItems As Windows.Forms.ToolStripItemCollection = CType(FormMember("cmsNotifyIcon"), Windows.Forms.ContextMenuStrip).Items
            ' On the root menu the range runs from just after tsmMRURecents up to
            ' tsmEndMRUPlaceHolder, with the end excluded.
            Dim idxStart As Integer = oItems.IndexOf(oRecents) + 1
            Dim idxEnd As Integer = oItems.IndexOf(CType(FormMember("tsmEndMRUPlaceHolder"), Windows.Forms.ToolStripItem))
            ' In submenu mode the recent items are the whole drop-down of tsmMRURecents.
            If bSubMenu Then
                oItems = oRecents.DropDownItems
                idxStart = 0
                idxEnd = oItems.Count
            End If
            Dim sTexts As New List(Of String)
            For i As Integer = idxStart To idxEnd - 1
                sTexts.Add(oItems(i).Text)
            Next
            Assert.Equal(New String() {oA.Text, oB.Text}, sTexts.ToArray)
        Finally
            ' Detaches the controller from the process-wide ChangesMediator.
            GetType(frmMain.NotifyIconController).GetProperty("m_Changes", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(oTray, Nothing, Nothing)
            COptions.ActiveSubMenuMRU = False
        End Try
    End Sub

    ''' <summary>
    ''' Reads a property of the global frmMain by reflection, public or not; an unknown name makes
    ''' GetProperty return Nothing, and the call then throws.
    ''' </summary>
    Private Shared Function FormMember(ByVal name As String) As Object
        Return GetType(frmMain).GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(peldeVio.Globals.frmMain, Nothing)
    End Function

    <Fact>
    Public Sub ListenerAnswersPingRunsProcessAndEndsOnTerminate()
        Dim sProgram As String = MakeProgram("elevated")
        ' Starts the program's own assembly as a separate process with /LISTENER.
        Dim oListener As Process = Process.Start(New ProcessStartInfo(GetType(ElevatedOperations).Assembly.Location, "/LISTENER") With {.UseShellExecute = True})
        Try
            ' Waits until the listener accepts connections on its port.
            Dim bListening As Boolean = False
            ' The loop tries up to 100 times at 200 ms, about twenty seconds. A refused connection
            ' raises SocketException and is retried; a successful connection is closed at once,
            ' since it only shows that port 8085 is open.
            For i As Integer = 1 To 100
                Try
                    Using c As New TcpClient("localhost", 8085)
                    End Using
                    bListening = True
                    Exit For
                Catch ex As SocketException
                    Threading.Thread.Sleep(200)
                End Try
            Next
            Assert.True(bListening)

            Assert.Equal("Pong", CType(ElevatedOperations.Istance, RemoteOperations).Ping())
            ' The script writes elevated.txt in m_Dir, which shows that the working folder was
            ' passed through the listener.
            Assert.True(ElevatedOperations.Istance.ExecuteProcess(sProgram, "as admin", m_Dir, Windows.Forms.FormWindowState.Minimized))
            Assert.Equal("as admin", WaitForFile(Path.Combine(m_Dir, "elevated.txt")))

            ElevatedOperations.Terminate()
            ' Terminate must make the listener process exit within twenty seconds.
            Assert.True(oListener.WaitForExit(20000))
        Finally
            ' The kill runs only if the listener is still running, so a failed assert does not
            ' leave it holding port 8085.
            If Not oListener.HasExited Then oListener.Kill()
        End Try
    End Sub

End Class
