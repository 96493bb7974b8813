Imports System.Globalization
Imports System.IO
Imports peldeVio.Controller
Imports peldeVio.Data.Config
Imports peldeVio.Data.Mnu
Imports peldeVio.Utility

''' <summary>
''' Each test runs in a suite folder of its own, so prisaNia.ini starts empty.
''' </summary>
Public Class OptionsTests
    Implements IDisposable

    ''' <summary>
    ''' m_OldDir is read before NewSuite runs, by initializer order; Dispose restores only the
    ''' directory and leaves the suite folder in place.
    ''' </summary>
    Private ReadOnly m_OldDir As String = Directory.GetCurrentDirectory()
    Private ReadOnly m_Dir As String = NewSuite("options")

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(m_OldDir)
    End Sub

    ''' <summary>
    ''' The link is an absolute path in the suite folder; no file is created there.
    ''' </summary>
    Private Function NewItem(ByVal name As String) As MenuItem
        Dim oItem As New MenuItem(name)
        oItem.Link = Path.Combine(m_Dir, name & ".exe")
        Return oItem
    End Function

    <Fact>
    Public Sub OkSavesTheOptionsAndTellsTheListeners()
        ' Nullable, so a notice that never comes stays Nothing and fails the Assert.True below,
        ' while a notice saying False fails it too.
        Dim bHotKeyChanged As Boolean? = Nothing
        Dim oHandler As ChangesMediator.OptionChangesNotifyEventHandler = Sub(sender, hotKeyChanged) bHotKeyChanged = hotKeyChanged
        ' ChangesMediator.Istance is shared by all tests, so the handler is removed in Finally;
        ' left in place it would go on writing into this test's local.
        AddHandler ChangesMediator.Istance.OptionChangesNotify, oHandler
        Try
            Using f As New frmOption()
                ' Show raises the form's Load before the controls are changed, so the values set
                ' next are the ones btnOK reads.
                f.Show()
                f.chkActiveHotKey.Checked = True
                f.chkMainOnTop.Checked = True
                ' The spin box holds a percentage: 80 is saved as 0.8, as in the ini test.
                f.nudOpacity.Value = 80
                f.nudMRUNumber.Value = 9
                ' The index is taken from the enum value, so the combo's items stand in the enum's
                ' order.
                f.cmbActionClickLeft.SelectedIndex = COptions.enuActionClickLeft.ShowMenu
                f.txtDownloadURL.Text = "http://localhost/update.xml.zip"
                f.chkAutomaticCulture.Checked = False
                f.cmbCulture.SelectedItem = New CultureInfo("en")
                ' OK saves every control into COptions and raises OptionChangesNotify with
                ' hotKeyChanged True, since chkActiveHotKey was changed.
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
                ' PerformClick does nothing on a button that cannot be selected, so the tray tab
                ' holding btnClearMRU is brought forward first.
                f.tabOptions.SelectedTab = f.tabTray
                f.btnClearMRU.PerformClick()
            End Using
        Finally
            RemoveHandler ChangesMediator.Istance.MRUListClearNotify, oHandler
        End Try

        ' The notice came from the click alone; the form was closed without OK.
        Assert.True(bCleared)
    End Sub

    <Fact>
    Public Sub FirstLayoutRestoreKeepsTheDesignerSize()
        Using f As New System.Windows.Forms.Form()
            ' No layout is saved under this name in the empty ini, so RestoreLayout has nothing to
            ' apply and the designer size stays.
            f.Name = "frmNoLayout"
            f.ClientSize = New Drawing.Size(300, 200)
            COptions.RestoreLayout(f)
            Assert.Equal(New Drawing.Size(300, 200), f.ClientSize)
        End Using
    End Sub

    <Fact>
    Public Sub VirtualDrivesAreWrittenToTheBatchFiles()
        Dim sData As String = Path.Combine(m_Dir, "data")
        ' A relative path; the second line of VirtualDrives.bat shows it made absolute under
        ' m_Dir.
        COptions.SubstPath("X") = "prisania\Documents"
        ' A closing separator is dropped.
        COptions.SubstPath("Y") = sData & Path.DirectorySeparatorChar

        ' The remove file is polled up to 100 times at 100 ms, ten seconds at most, until it holds
        ' the line for the last drive, Y.
        SubstController.OnStart()

        Dim sRemove As String = "prisania\User\prisania_launcher\removeVirtualDrives.bat"
        For i As Integer = 1 To 100
            If File.Exists(sRemove) AndAlso File.ReadAllText(sRemove).Contains("Y: /d") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Dim lMake As String() = File.ReadAllLines("prisania\User\prisania_launcher\VirtualDrives.bat")
        Dim lRemove As String() = File.ReadAllLines(sRemove)

        ' Four lines, two per drive in the order X then Y: each drive is first removed with /d,
        ' then mapped to its quoted path. Y's /d line, index 2, is not checked.
        Assert.Equal(4, lMake.Length)
        Assert.EndsWith("subst.exe X: /d", lMake(0))
        Assert.EndsWith(String.Format("subst.exe X: ""{0}""", Path.Combine(m_Dir, "prisania\Documents")), lMake(1))
        Assert.EndsWith(String.Format("subst.exe Y: ""{0}""", sData), lMake(3))
        ' The remove file holds only the /d line of each drive, in the same order.
        Assert.Equal(2, lRemove.Length)
        Assert.EndsWith("subst.exe X: /d", lRemove(0))
        Assert.EndsWith("subst.exe Y: /d", lRemove(1))
    End Sub

    ''' <summary>
    ''' These calls feed key events into the X display as a real keyboard does, so the hotkey is
    ''' caught the same way a user's press would be.
    ''' </summary>
    Private Declare Function XOpenDisplay Lib "libX11" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XKeysymToKeycode Lib "libX11" (ByVal display As IntPtr, ByVal keysym As IntPtr) As Byte
    Private Declare Function XFlush Lib "libX11" (ByVal display As IntPtr) As Integer
    Private Declare Function XTestFakeKeyEvent Lib "libXtst.so.6" (ByVal display As IntPtr, ByVal keycode As Integer, ByVal isPress As Integer, ByVal delay As IntPtr) As Integer

    ''' <summary>
    ''' Ctrl+H pressed on the X display, as a user presses it; then the UI thread runs for up to
    ''' three seconds or until the file is there.
    ''' </summary>
    Private Function PressCtrlH(ByVal sProof As String) As Boolean
        Dim pDisplay As IntPtr = XOpenDisplay(IntPtr.Zero)
        ' XTestFakeKeyEvent takes keycodes, so each keysym is looked up on this display first.
        Dim nCtrl As Integer = XKeysymToKeycode(pDisplay, New IntPtr(&HFFE3))
        Dim nH As Integer = XKeysymToKeycode(pDisplay, New IntPtr(&H68))
        ' The sign marks the event: positive presses, negative releases. The order is Ctrl down, H
        ' down, H up, Ctrl up, and Math.Abs recovers the keycode.
        For Each nKey As Integer In {nCtrl, nH, -nH, -nCtrl}
            XTestFakeKeyEvent(pDisplay, Math.Abs(nKey), If(nKey > 0, 1, 0), IntPtr.Zero)
        Next
        ' Without XFlush the events could stay queued on the client side.
        XFlush(pDisplay)
        ' 60 rounds of 50 ms give the three seconds; DoEvents lets the UI thread take the hotkey
        ' message and start the item, and the loop stops as soon as the file appears.
        For i As Integer = 1 To 60
            System.Windows.Forms.Application.DoEvents()
            If File.Exists(sProof) Then Return True
            Threading.Thread.Sleep(50)
        Next
        Return False
    End Function

    <Fact>
    Public Sub HotKeyOfAnItemRunsItUntilTheOptionIsOff()
        Dim sProgram As String = Path.Combine(m_Dir, "hot.exe")
        WriteScript(sProgram, "echo hot > hot.txt")
        COptions.ActiveHotKey = True
        ' Ctrl (1) and H (7), as the item's Properties save them.
        TreeTests.LoadMain("<start><files><files name=""Tools""><file name=""Hot""><path>" & sProgram & "</path>" &
            "<HotKey>1</HotKey><HotKeyModifier>1</HotKeyModifier><HotKeyCode>7</HotKeyCode></file></files></files></start>")
        Dim sProof As String = Path.Combine(m_Dir, "hot.txt")

        ' The first press must run the item; the proof file is then deleted so the second press is
        ' judged on its own.
        Assert.True(PressCtrlH(sProof))

        File.Delete(sProof)
        Using f As New frmOption()
            f.Show()
            f.chkActiveHotKey.Checked = False
            f.btnOK.PerformClick()
        End Using
        ' After OK with ActiveHotKey off, the same press must produce no file within the three
        ' seconds.
        Assert.False(PressCtrlH(sProof))
    End Sub

    <Fact>
    Public Sub DesktopShortcutOfAnItemIsCreatedAndDeleted()
        Dim sDesktop As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        ' Remembered so Finally deletes the desktop folder only if this test made it;
        ' CreateDirectory does nothing when it already exists.
        Dim bMadeDesktop As Boolean = Not Directory.Exists(sDesktop)
        Directory.CreateDirectory(sDesktop)
        ' A GUID name keeps the shortcut from clashing with any other on the desktop.
        Dim oItem As MenuItem = NewItem("peldeVio-" & Guid.NewGuid.ToString("N"))
        Dim oRoot As New MenuNode("root")
        oRoot.Add(oItem)
        Dim sLink As String = Path.Combine(sDesktop, oItem.Text & ".lnk")

        Try
            ' OnStop of the same ProcessShortCuts deletes the shortcut that Add made, as the
            ' second check shows.
            Dim oShortCuts As New ProcessShortCuts(oRoot)
            oShortCuts.Add(Environment.SpecialFolder.DesktopDirectory, oItem)

            Assert.True(ShortCuts.IsShortCutExists(Environment.SpecialFolder.DesktopDirectory, oItem.Text))

            oShortCuts.OnStop()
            Assert.False(ShortCuts.IsShortCutExists(Environment.SpecialFolder.DesktopDirectory, oItem.Text))
        Finally
            ' Runs even when an assert failed; File.Delete does not throw when the link is already
            ' gone.
            File.Delete(sLink)
            If bMadeDesktop Then Directory.Delete(sDesktop)
        End Try
    End Sub

End Class
