Imports System.IO
Imports Microsoft.Win32
Imports peldeVio.Controller
Imports peldeVio.Data.Config
Imports peldeVio.Data.Mnu

''' <summary>
''' Each test runs in a suite folder of its own, so prisaNia.ini starts empty. The registry is
''' Mono's store of the current user.
''' </summary>
Public Class AssociationTests
    Implements IDisposable

    ''' <summary>
    ''' Used with a leading dot as the registry class key, and without the dot for
    ''' COptions.AssociatedProgram; Dispose removes that key whatever a test left in it.
    ''' </summary>
    Private Const EXT As String = "pvtest"

    ''' <summary>
    ''' Declared before m_Dir because initialisers run in declaration order, so the current
    ''' directory is read before NewSuite runs; Dispose sets it back.
    ''' </summary>
    Private ReadOnly m_OldDir As String = Directory.GetCurrentDirectory()
    Private ReadOnly m_Dir As String = NewSuite("assoc")

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopping first gives back what OnStart registered before the test keys are deleted;
        ' DeleteSubKeyTree with False does not throw when a key is already gone.
        ProcessFileAssociation.OnStop(False)
        Registry.CurrentUser.DeleteSubKeyTree("Software\Classes\." & EXT, False)
        Registry.CurrentUser.DeleteSubKeyTree("Software\Classes\" & ProtocolNames.MAILTO, False)
        Directory.SetCurrentDirectory(m_OldDir)
    End Sub

    ''' <summary>
    ''' The default value of a key under the current user's classes, Nothing without the key.
    ''' </summary>
    Private Shared Function ClassValue(ByVal sKey As String) As Object
        Using oKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Classes\" & sKey)
            If oKey Is Nothing Then Return Nothing
            ' The empty name reads the key's default value, which is Nothing when it is unset.
            Return oKey.GetValue("")
        End Using
    End Function

    Private Shared Function NewProgramForm(ByVal sLink As String) As frmProgram
        Dim oItem As New MenuItem("Viewer")
        oItem.Link = sLink
        Dim f As New frmProgram()
        f.Datasource = oItem
        ' Shown so its buttons are visible, because PerformClick raises Click only on a control
        ' that can be selected.
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub ExtensionIsAssociatedAndGivenBackOnRemove()
        ' A class set beforehand, which removing the association must put back.
        Using oKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Classes\." & EXT)
            oKey.SetValue("", "pvtest.before")
        End Using
        ProcessFileAssociation.OnStart(False)

        Dim sViewer As String = Path.Combine(m_Dir, "viewer.exe")
        Using f As frmProgram = NewProgramForm(sViewer)
            ' The association tab is selected so that its controls are visible for PerformClick.
            f.TabProperty.SelectedTab = f.TabAssociation
            f.txtExtension.Text = "." & EXT
            f.btnAssociate.PerformClick()

            Assert.Equal(sViewer, COptions.AssociatedProgram(EXT))
            ' The extension points at an Applications entry named after the program file, and that
            ' entry's open command quotes both the program path and %1.
            Assert.Equal("Applications\viewer.exe", ClassValue("." & EXT))
            Assert.Equal(String.Format("""{0}"" ""%1""", sViewer), ClassValue("Applications\viewer.exe\shell\open\command"))

            ' The only listed extension is the one just associated.
            f.lisExtensions.SetSelected(0, True)
            f.btnRemoveAssociation.PerformClick()
        End Using

        Assert.Equal("", COptions.AssociatedProgram(EXT))
        Assert.Equal("pvtest.before", ClassValue("." & EXT))
    End Sub

    <Fact>
    Public Sub ProtocolIsRegisteredWhileActiveAndRestoredOnStop()
        ' A prior mailto handler that OnStop must restore.
        Using oKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Classes\mailto\shell\open\command")
            oKey.SetValue("", "before.exe ""%1""")
        End Using
        COptions.Mailto = "prisania\Bin\mail.exe"
        ' The $ASuite in the stored command is expanded to the suite folder, so OnStart writes the
        ' quoted path m_Dir\prisania\Bin\mail.exe followed by the quoted %1, as checked below.
        COptions.MailtoCurrentCommand = """$ASuite\prisania\Bin\mail.exe"" ""%1"""
        Dim lActive As New List(Of Boolean)
        ' Records the active flag of each notification; one start and one stop give True, then
        ' False.
        Dim oHandler As ChangesMediator.AssociationChancedNotifyEventHandler = Sub(sender, active, notify) lActive.Add(active)
        AddHandler ChangesMediator.Istance.AssociationChancedNotify, oHandler
        Try
            ProcessFileAssociation.OnStart(False)
            Assert.Equal(String.Format("""{0}\prisania\Bin\mail.exe"" ""%1""", m_Dir), ClassValue("mailto\shell\open\command"))
            Assert.Equal("", Registry.CurrentUser.OpenSubKey("Software\Classes\mailto").GetValue("URL Protocol"))

            ProcessFileAssociation.OnStop(False)
            Assert.Equal("before.exe ""%1""", ClassValue("mailto\shell\open\command"))
            Assert.Equal("prisania\Bin\mail.exe", COptions.Mailto)
        Finally
            ' Removed in Finally so that a failed assertion leaves no handler on the shared
            ' Istance.
            RemoveHandler ChangesMediator.Istance.AssociationChancedNotify, oHandler
        End Try

        Assert.Equal(New Boolean() {True, False}, lActive.ToArray())
    End Sub

    <Fact>
    Public Sub OkWithoutOpeningTheProtocolTabKeepsTheProtocolOfTheProgram()
        Dim sLink As String = Path.Combine(m_Dir, "mail.exe")
        ' The test expects OK to leave both this stored command and the registered mailto command
        ' unchanged.
        Dim sCommand As String = String.Format("""{0}"" ""%1""", sLink)
        ' An invalid link would stop OK at a message box.
        Assert.True(Utility.Validation.IsValidPath(sLink))
        COptions.Mailto = sLink
        COptions.MailtoCurrentCommand = sCommand
        ProcessFileAssociation.OnStart(False)

        Using f As frmProgram = NewProgramForm(sLink)
            f.btnOK.PerformClick()
        End Using

        Assert.Equal(sLink, COptions.Mailto)
        Assert.Equal(sCommand, ClassValue("mailto\shell\open\command"))
    End Sub

End Class
