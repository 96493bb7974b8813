Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports peldeVio.Data.Config

''' <summary>
''' The main form, loaded once (frmMain_Load) in a suite folder of its own on a menu of three
''' categories, four programs, a group and a separator.
''' </summary>
Public Class TabsFixture
    Implements IDisposable

    Private Const MENU_XML As String =
        "<start><files>" &
        "<files name=""Internet"">" &
        "<file name=""Browser""><path>prisania\Bin\browser.exe</path><description>Surf the web</description></file>" &
        "<file name=""Mail""><path>prisania\Bin\mail.exe</path><AsAdmin>1</AsAdmin></file>" &
        "</files>" &
        "<files name=""Office"">" &
        "<file name=""Writer""><path>prisania\Bin\writer.exe</path></file>" &
        "<Separator/>" &
        "<files name=""Tools""><file name=""Calc""><path>prisania\Bin\calc.exe</path></file></files>" &
        "<GroupSoftware name=""Suite""><path0>prisania\Bin\writer.exe</path0></GroupSoftware>" &
        "</files>" &
        "</files></start>"

    Private ReadOnly m_OldDir As String = Directory.GetCurrentDirectory()
    Public ReadOnly Form As frmMain

    Public Sub New()
        NewSuite("tabs")
        COptions.AutoWebCheck = False
        COptions.ActiveTrayIcon = False
        COptions.SplitterOpened = True

        Form = TreeTests.LoadMain(MENU_XML)
    End Sub

    ''' <summary>
    ''' The form stays: the next LoadMain disposes it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(m_OldDir)
    End Sub
End Class

Public Class TabsTests
    Implements IClassFixture(Of TabsFixture)

    Private ReadOnly m_Form As frmMain

    Public Sub New(ByVal fixture As TabsFixture)
        m_Form = fixture.Form
        COptions.AutomaticSearch = False
    End Sub

    ''' <summary>
    ''' The rows found, as "name/category" joined by ";".
    ''' </summary>
    Private Function SearchFor(ByVal sText As String, ByVal bExtended As Boolean) As String
        m_Form.TabControl1.SelectedTab = m_Form.TabPageSearch
        m_Form.chkExtendedSearch.Checked = bExtended
        m_Form.txtSearch.Text = sText
        m_Form.btnSearch.PerformClick()
        Dim lRows As New List(Of String)
        For Each oRow As DataGridViewRow In m_Form.grdSearchResult.Rows
            lRows.Add(oRow.Cells(1).Value & "/" & oRow.Cells(2).Value)
        Next
        Return String.Join(";", lRows)
    End Function

    ''' <summary>
    ''' Mono's PerformClick raises only the button's Click, not its ToolStrip's ItemClicked, which
    ''' a mouse click raises.
    ''' </summary>
    Private Sub ClickSlidingPanel(ByVal oButton As ToolStripButton)
        Dim oStrip As ToolStrip = m_Form.SlidingPanel1.InnerTabList
        GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oStrip, {New ToolStripItemClickedEventArgs(oButton)})
    End Sub

    <Fact>
    Public Sub SearchFindsProgramsByNameWithTheirCategory()
        Assert.Equal("Writer/Office", SearchFor("WRIT", False))
        Assert.Equal("Calc/Tools", SearchFor("calc", False))
    End Sub

    <Fact>
    Public Sub OnlyTheExtendedSearchLooksInTheDescription()
        Assert.Equal("", SearchFor("web", False))
        Assert.Equal("Browser/Internet", SearchFor("web", True))
    End Sub

    <Fact>
    Public Sub AutomaticSearchStartsAtTheMinimumLength()
        m_Form.grdSearchResult.Rows.Clear()
        COptions.AutomaticSearch = True
        m_Form.txtSearch.Text = "ma"
        Assert.Equal(0, m_Form.grdSearchResult.Rows.Count)
        m_Form.txtSearch.Text = "mai"
        Assert.Equal(1, m_Form.grdSearchResult.Rows.Count)
        m_Form.txtSearch.Text = "m"
        Assert.Equal(0, m_Form.grdSearchResult.Rows.Count)
    End Sub

    <Fact>
    Public Sub StatsCountCategoriesAndProgramsWithGroupsButNotSeparators()
        Assert.Equal("3", m_Form.lblCatInserted.Text)
        Assert.Equal("5", m_Form.lblSwInserted.Text)
        Assert.Equal("8", m_Form.lblTotal.Text)
        Assert.NotEqual("....", m_Form.lblFreeSpace.Text)
    End Sub

    <Fact>
    Public Sub AsAdminButtonListsTheProgramsRunAsAdministrator()
        m_Form.TabControl1.SelectedTab = m_Form.TabPageStats
        ClickSlidingPanel(m_Form.tsbAsAdmin)

        Assert.True(m_Form.panStatList.Visible)
        Assert.Equal(2, m_Form.grdStatList.RowCount)
        Assert.Equal(MyResources.DES_AS_ADMIN, m_Form.grdStatList.Values(0).Header)
        Assert.Equal("Mail", m_Form.grdStatList.Rows(1).Cells(1).Value)
        Assert.Equal("Internet", m_Form.grdStatList.Rows(1).Cells(2).Value)

        ClickSlidingPanel(m_Form.tsbSystem)
        Assert.True(m_Form.panStatGeneral.Visible)
    End Sub

    ''' <summary>
    ''' The desktop's opener is an xdg-open first on PATH that writes down what it is handed.
    ''' </summary>
    <Fact>
    Public Sub AboutLinksAndFoldersGoToTheDesktopOpener()
        Dim sBin As String = Path.Combine(Path.GetTempPath(), "peldeVio-opener-" & Guid.NewGuid.ToString("N"))
        Dim sOpened As String = Path.Combine(sBin, "opened.txt")
        Directory.CreateDirectory(sBin)
        WriteScript(Path.Combine(sBin, "xdg-open"), "echo ""$@"" >> """ & sOpened & """")
        Dim sPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", sBin & ":" & sPath)
        Try
            GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m_Form.lnkLicense, {New LinkLabelLinkClickedEventArgs(Nothing)})
            Assert.Equal(MyResources.URL_LICENSE, RunTests.WaitForFile(sOpened))
            File.Delete(sOpened)

            Assert.True(Utility.Shell.OpenFolder(sBin))
            Assert.Equal(sBin, RunTests.WaitForFile(sOpened))

            ' An empty address is an error, as on Windows: nothing is opened.
            Assert.False(Utility.Shell.ExecuteProcess("", "", ""))
        Finally
            Environment.SetEnvironmentVariable("PATH", sPath)
        End Try
    End Sub

    ''' <summary>
    ''' A drag of the window is a non-client press, a move of the window (which Mono does not tell
    ''' the form) and a non-client mouse move. Under Xvfb the working area is the whole screen at
    ''' 0,0; Mono keeps a screen's working area in its field workarea, set here to the one that a
    ''' taskbar on the left and one on top leave.
    ''' </summary>
    <Fact>
    Public Sub DraggedWindowSnapsToTheEdgesOfTheWorkingArea()
        Dim oScreen As Screen = Screen.FromControl(m_Form)
        Dim oArea As FieldInfo = GetType(Screen).GetField("workarea", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim rOld As Rectangle = oScreen.WorkingArea
        Dim pOld As Point = m_Form.Location
        Dim rArea As New Rectangle(100, 50, 900, 700)
        Dim oWndProc As MethodInfo = GetType(Form).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim DropAt = Function(p As Point) As Point
                         m_Form.Location = p
                         For Each nMsg As Integer In {&HA1, &H46, &HA0}
                             oWndProc.Invoke(m_Form, {System.Windows.Forms.Message.Create(m_Form.Handle, nMsg, IntPtr.Zero, IntPtr.Zero)})
                         Next
                         Return m_Form.Location
                     End Function
        oArea.SetValue(oScreen, rArea)
        Try
            m_Form.DockEnabled = True
            Assert.Equal(rArea.Location, DropAt(rArea.Location + New Size(1, 1)))
            Assert.Equal(New Point(rArea.Right - m_Form.Width, rArea.Bottom - m_Form.Height), DropAt(New Point(rArea.Right - m_Form.Width - 1, rArea.Bottom - m_Form.Height - 1)))
        Finally
            oArea.SetValue(oScreen, rOld)
            m_Form.Location = pOld
        End Try
    End Sub

End Class
