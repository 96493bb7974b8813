Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports peldeVio.Controller
Imports peldeVio.Data.Config
Imports peldeVio.Data.Mnu
Imports peldeVio.Utility

''' <summary>
''' Each test runs in a suite folder of its own, so prisaNia.ini starts empty.
''' </summary>
Public Class OptionsTests
    Implements IDisposable

    Private ReadOnly m_OldDir As String = Directory.GetCurrentDirectory()
    Private ReadOnly m_Dir As String = NewSuite("options")

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(m_OldDir)
    End Sub

    Private Function NewItem(ByVal name As String) As MenuItem
        Dim oItem As New MenuItem(name)
        oItem.Link = Path.Combine(m_Dir, name & ".exe")
        Return oItem
    End Function

    <Fact>
    Public Sub OkSavesTheOptionsAndTellsTheListeners()
        Dim bHotKeyChanged As Boolean? = Nothing
        Dim oHandler As ChangesMediator.OptionChangesNotifyEventHandler = Sub(sender, hotKeyChanged) bHotKeyChanged = hotKeyChanged
        AddHandler ChangesMediator.Istance.OptionChangesNotify, oHandler
        Try
            Using f As New frmOption()
                f.Show()
                f.chkActiveHotKey.Checked = True
                f.chkMainOnTop.Checked = True
                f.nudOpacity.Value = 80
                f.nudMRUNumber.Value = 9
                f.cmbActionClickLeft.SelectedIndex = COptions.enuActionClickLeft.ShowMenu
                f.txtDownloadURL.Text = "http://localhost/update.xml.zip"
                f.chkAutomaticCulture.Checked = False
                f.cmbCulture.SelectedItem = New CultureInfo("en")
                f.btnOK.PerformClick()
            End Using
        Finally
            RemoveHandler ChangesMediator.Istance.OptionChangesNotify, oHandler
        End Try

        Assert.True(bHotKeyChanged)
        Assert.True(COptions.ActiveHotKey)
        Assert.True(COptions.MainOnTop)
        Assert.Equal(0.8, COptions.Opacity)
        Assert.Equal(9, COptions.MRUNumber)
        Assert.Equal(COptions.enuActionClickLeft.ShowMenu, COptions.ActionClickLeft)
        Assert.Equal("http://localhost/update.xml.zip", COptions.DownloadURL)
        Assert.False(COptions.AutomaticCulture)
        Assert.Equal("en", COptions.Culture)
    End Sub

    <Fact>
    Public Sub ClearMRUTellsTheListenersAtOnce()
        Dim bCleared As Boolean = False
        Dim oHandler As ChangesMediator.MRUListClearNotifyEventHandler = Sub(sender) bCleared = True
        AddHandler ChangesMediator.Istance.MRUListClearNotify, oHandler
        Try
            Using f As New frmOption()
                f.Show()
                f.tabOptions.SelectedTab = f.tabTray
                f.btnClearMRU.PerformClick()
            End Using
        Finally
            RemoveHandler ChangesMediator.Istance.MRUListClearNotify, oHandler
        End Try

        Assert.True(bCleared)
    End Sub

    <Fact>
    Public Sub VirtualDrivesAreWrittenToTheBatchFiles()
        Dim sData As String = Path.Combine(m_Dir, "data")
        COptions.SubstPath("X") = "prisania\Documents"
        ' A closing separator is dropped.
        COptions.SubstPath("Y") = sData & Path.DirectorySeparatorChar

        SubstController.OnStart()

        Dim sRemove As String = "prisania\User\prisania_launcher\removeVirtualDrives.bat"
        For i As Integer = 1 To 100
            If File.Exists(sRemove) AndAlso File.ReadAllText(sRemove).Contains("Y: /d") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Dim lMake As String() = File.ReadAllLines("prisania\User\prisania_launcher\VirtualDrives.bat")
        Dim lRemove As String() = File.ReadAllLines(sRemove)

        Assert.Equal(4, lMake.Length)
        Assert.EndsWith("subst.exe X: /d", lMake(0))
        Assert.EndsWith(String.Format("subst.exe X: ""{0}""", Path.Combine(m_Dir, "prisania\Documents")), lMake(1))
        Assert.EndsWith(String.Format("subst.exe Y: ""{0}""", sData), lMake(3))
        Assert.Equal(2, lRemove.Length)
        Assert.EndsWith("subst.exe X: /d", lRemove(0))
        Assert.EndsWith("subst.exe Y: /d", lRemove(1))
    End Sub

    <Fact>
    Public Sub HotKeyOfAnItemIsRegisteredAndRetrieved()
        Dim oRoot As New MenuNode("root")
        Dim oItem As MenuItem = NewItem("hotkey")
        oItem.HotKey = True
        oItem.HotKeyModifier = MenuHotKeyModifier.ShiftCtrlAlt
        oItem.HotKeyCode = MenuHotKeyCode.KEY_Q
        oRoot.Add(oItem)
        COptions.ActiveHotKey = True

        Using f As New System.Windows.Forms.Form()
            Dim oHotKeys As New ProcessGlobalHotKey(oRoot, f)
            oHotKeys.RegisterAll()
            Try
                ' The ids are those the stand-in of RegisterHotKey gave; WM_HOTKEY carries them.
                Dim dRegistered As IDictionary = CType(GetType(ProcessGlobalHotKey).GetField("m_RegisteredHotKeys", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oHotKeys), IDictionary)
                Assert.Equal(1, dRegistered.Count)
                For Each nId As Short In dRegistered.Keys
                    Assert.Same(oItem, oHotKeys.RetrieveItem(nId))
                    Dim oEntry As Object = dRegistered(nId)
                    Assert.Equal(System.Windows.Forms.Keys.Q, oEntry.GetType().GetProperty("Hotkey").GetValue(oEntry, Nothing))
                    Assert.Equal(GlobalHotKey.KeyModifiers.SHIFT_CONTROL_ALT, oEntry.GetType().GetProperty("Modifiers").GetValue(oEntry, Nothing))
                Next
            Finally
                oHotKeys.UnregisterAll()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub DesktopShortcutOfAnItemIsCreatedAndDeleted()
        Dim sDesktop As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        Dim bMadeDesktop As Boolean = Not Directory.Exists(sDesktop)
        Directory.CreateDirectory(sDesktop)
        Dim oItem As MenuItem = NewItem("peldeVio-" & Guid.NewGuid.ToString("N"))
        Dim oRoot As New MenuNode("root")
        oRoot.Add(oItem)
        Dim sLink As String = Path.Combine(sDesktop, oItem.Text & ".lnk")

        Try
            Dim oShortCuts As New ProcessShortCuts(oRoot)
            oShortCuts.Add(Environment.SpecialFolder.DesktopDirectory, oItem)

            Assert.True(ShortCuts.IsShortCutExists(Environment.SpecialFolder.DesktopDirectory, oItem.Text))

            oShortCuts.OnStop()
            Assert.False(ShortCuts.IsShortCutExists(Environment.SpecialFolder.DesktopDirectory, oItem.Text))
        Finally
            File.Delete(sLink)
            If bMadeDesktop Then Directory.Delete(sDesktop)
        End Try
    End Sub

End Class
