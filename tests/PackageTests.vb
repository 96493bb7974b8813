Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports ICSharpCode.SharpZipLib.Zip

''' <summary>
''' Export and remove (frmFilesList), install (XInstaller, main window). The notices of the work
''' threads are recorded, not shown: the last one opens a message box.
''' </summary>
Public Class PackageTests
    Implements IDisposable

    ''' <summary>
    ''' Public and non-public, instance and static, so the helpers below reach the private members
    ''' of the forms and controllers.
    ''' </summary>
    Private Const BF As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>
    ''' The main window is shared with the other tree tests, which is why every category added here
    ''' is taken out again in Dispose.
    ''' </summary>
    Private ReadOnly m_Main As frmMain = TreeTests.LoadedMain()
    Private ReadOnly m_Tree As TreeView = CType(Value(m_Main, "TreeViewMenu"), TreeView)
    Private ReadOnly m_Notices As New List(Of String)
    Private ReadOnly m_Categories As New List(Of TreeNode)

    ''' <summary>
    ''' GetMethod fails on an overloaded name, so the methods called here must be unique; an
    ''' exception inside arrives wrapped in a TargetInvocationException.
    ''' </summary>
    Private Shared Function Run(ByVal o As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, BF).Invoke(o, args)
    End Function

    Private Shared Function Fld(ByVal o As Object, ByVal name As String) As FieldInfo
        Return o.GetType().GetField(name, BF)
    End Function

    ''' <summary>
    ''' A field wins over a property of the same name; a name that is neither ends in a
    ''' NullReferenceException on the missing property.
    ''' </summary>
    Private Shared Function Value(ByVal o As Object, ByVal name As String) As Object
        If Fld(o, name) IsNot Nothing Then Return Fld(o, name).GetValue(o)
        Return o.GetType().GetProperty(name, BF).GetValue(o, Nothing)
    End Function

    ''' <summary>
    ''' Paths are given relative to the suite and made absolute through Globals, as the program
    ''' itself resolves them.
    ''' </summary>
    Private Shared Sub Write(ByVal sRelative As String, ByVal sText As String)
        File.WriteAllText(Globals.RelativeToAbsolute(sRelative), sText)
    End Sub

    Private Shared Function Read(ByVal sRelative As String) As String
        Return File.ReadAllText(Globals.RelativeToAbsolute(sRelative))
    End Function

    ''' <summary>
    ''' A new category with one program, selected. The menu stays collapsed and frozen until the test
    ''' ends: a tree that scrolls can hang Mono (XIfEvent) while the notice thread runs its own loop.
    ''' </summary>
    Private Function AddProgram(ByVal sText As String, ByVal sLink As String) As Data.Mnu.MenuItem
        ' Only the first category collapses the tree and calls BeginUpdate; Dispose calls
        ' EndUpdate once when any category was added, keeping the pair balanced.
        If m_Categories.Count = 0 Then
            m_Tree.CollapseAll()
            m_Tree.BeginUpdate()
        End If
        ' The private tree controller builds a category under m_TreeRoot and a program inside it;
        ' selecting the program makes it the node AddToMenu and the install tests read the
        ' category from.
        Dim oTw As Object = Value(m_Main, "m_TwController")
        Dim oCat As Object = Run(oTw, "CreateCategory")
        m_Categories.Add(CType(oCat, TreeNode))
        CType(Value(oCat, "MenuComponent"), Data.Mnu.MenuComponent).Text = sText & " category"
        Run(oTw, "AddNode", Value(oTw, "m_TreeRoot"), oCat)
        Dim oNode As Object = Run(oTw, "CreateProgram")
        Dim oItem As Data.Mnu.MenuItem = CType(Value(oNode, "MenuComponent"), Data.Mnu.MenuItem)
        oItem.Text = sText
        oItem.Link = sLink
        Run(oTw, "AddNode", oCat, oNode)
        m_Tree.SelectedNode = CType(oNode, TreeNode)
        Return oItem
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Each category added by this test is removed both from the root MenuNode and from the
        ' tree view, so the shared menu and its view agree again.
        Dim oRoot As Data.Mnu.MenuNode = CType(Value(Value(Value(m_Main, "m_TwController"), "m_TreeRoot"), "MenuNode"), Data.Mnu.MenuNode)
        For Each oCat As TreeNode In m_Categories
            oRoot.Remove(CType(Value(oCat, "MenuComponent"), Data.Mnu.MenuComponent))
            oCat.Remove()
        Next
        If m_Categories.Count > 0 Then m_Tree.EndUpdate()
    End Sub

    Public Sub Record(ByVal e As Object)
        m_Notices.Add(e.GetType().GetProperty("State").GetValue(e, Nothing).ToString())
    End Sub

    ''' <summary>The files list of the selected program, with the notices of its work threads recorded.</summary>
    Private Function StartFilesList(ByVal oItem As Data.Mnu.MenuItem, ByVal mode As frmFilesList.Mode) As frmFilesList
        Dim oList As New frmFilesList()
        oList.Start(m_Main, oItem, mode)
        Dim f As FieldInfo = Fld(oList, "RepackageNotifyCallBack")
        ' The private callback field is replaced by a delegate of its own type bound to Record on
        ' this instance, so every notice lands in m_Notices.
        f.SetValue(oList, [Delegate].CreateDelegate(f.FieldType, Me, GetType(PackageTests).GetMethod("Record")))
        Return oList
    End Function

    ''' <summary>
    ''' Runs a work thread of the form as the form does, keeping the form's thread going. What the
    ''' thread lets escape (it would end the program) fails the test.
    ''' </summary>
    Private Shared Sub RunWorker(ByVal oList As frmFilesList, ByVal name As String, ByVal ParamArray args() As Object)
        ' Set on the worker and read after it has ended, so no lock is needed.
        Dim oEscaped As Exception = Nothing
        Dim th As New Thread(Sub()
                                 Try
                                     Run(oList, name, args)
                                 Catch ex As TargetInvocationException
                                     oEscaped = ex.InnerException
                                 End Try
                             End Sub)
        th.Start()
        Dim nEnd As Date = Now.AddSeconds(30)
        ' Messages are pumped for at most 30 seconds so that anything the worker hands to the
        ' form's thread can run; a live thread after that fails the test.
        While th.IsAlive AndAlso Now < nEnd
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        ' One more pass handles messages posted just as the worker finished.
        Application.DoEvents()
        Assert.False(th.IsAlive)
        Assert.Null(oEscaped)
    End Sub

    ''' <summary>XInstaller.Install with only this list listening; the notices come back in order.</summary>
    Private Shared Function Install(ByVal sZip As String) As List(Of XInstaller.EventArgs)
        ' NotifyEvent is the static backing field of the event, so the swap silences every other
        ' listener; Finally restores them even when Install throws, and the events are read only
        ' after Install returns.
        Dim lsEvents As New List(Of XInstaller.EventArgs)
        Dim f As FieldInfo = GetType(XInstaller).GetField("NotifyEvent", BF)
        Dim oListeners As Object = f.GetValue(Nothing)
        f.SetValue(Nothing, New XInstaller.NotifyEventHandler(AddressOf lsEvents.Add))
        Try
            XInstaller.Install(sZip)
        Finally
            f.SetValue(Nothing, oListeners)
        End Try
        Return lsEvents
    End Function

    ''' <summary>A zip in the temp folder. An entry "name|text" holds the text, any other its own name.</summary>
    Private Shared Function MakeZip(ByVal ParamArray sEntries() As String) As String
        Dim sZip As String = Path.Combine(Path.GetTempPath(), "pkg-" & Guid.NewGuid.ToString("N") & ".zip")
        Using oZip As New ZipOutputStream(File.Create(sZip))
            For Each sEntry As String In sEntries
                oZip.PutNextEntry(New ZipEntry(sEntry.Split("|"c)(0)))
                Dim aText() As Byte = Text.Encoding.UTF8.GetBytes(sEntry.Split("|"c).Last())
                oZip.Write(aText, 0, aText.Length)
            Next
        End Using
        Return sZip
    End Function

    ''' <summary>Runs the job; the first form of type T that it shows is handled by the action.</summary>
    Private Shared Sub Answer(Of T As Form)(ByVal action As Action(Of T), ByVal job As Action)
        ' The handler runs whenever the message loop goes idle while job runs, so job must pump
        ' messages, as a modal form does; it acts on the first visible T and may act again while
        ' that form stays visible.
        Dim oIdle As EventHandler = Sub(sender, e)
                                        Dim oForm As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                                        If oForm IsNot Nothing Then action(oForm)
                                    End Sub
        AddHandler Application.Idle, oIdle
        Try
            job()
        Finally
            RemoveHandler Application.Idle, oIdle
        End Try
    End Sub

    Private Function MenuItemAt(ByVal oNode As TreeNode) As Data.Mnu.MenuItem
        Return CType(Value(oNode, "MenuComponent"), Data.Mnu.MenuItem)
    End Function

    '''<summary>The main window's end of Install Software: the package's program joins a category.</summary>
    Private Function AddToMenu(ByVal oStop As XInstaller.EventArgsStop) As Data.Mnu.MenuItem
        ' The extra program only gives a category to install into; the handler is then called
        ' directly with the stop notice, and the new program is expected as that category's last
        ' node.
        AddProgram("Other", "other.exe")
        Dim oCategory As TreeNode = m_Tree.SelectedNode.Parent
        Fld(m_Main, "m_oCurrentInstallTreeNode").SetValue(m_Main, oCategory)
        Run(m_Main, "m_oXInstaller_Notify", oStop)
        Return MenuItemAt(oCategory.LastNode)
    End Function

    <Fact>
    Public Sub ExportedProgramInstallsIntoACleanSuite()
        NewSuite("pkg")
        Dim sFiles() As String = {"prisania\Bin\Pkg\pkg.exe", "prisania\Bin\Pkg\data\a.dat", "prisania\User\Pkg\settings.ini"}
        For Each sFile As String In sFiles
            Write(sFile, "content of " & sFile)
        Next
        Dim oItem As Data.Mnu.MenuItem = AddProgram("Pkg", sFiles(0))
        oItem.Description = "A packaged program"
        Dim sZip As String = Path.Combine(Path.GetTempPath(), "pkg-" & Guid.NewGuid.ToString("N") & ".zip")

        Using oList As frmFilesList = StartFilesList(oItem, frmFilesList.Mode.Export)
            ' The zip target is written into the private field before the worker runs.
            Fld(oList, "m_ZipFileName").SetValue(oList, sZip)
            RunWorker(oList, "thCreatePackage")
        End Using
        Assert.Equal("JobZipEnded", m_Notices.Last())

        NewSuite("pkg")
        Dim lsEvents As List(Of XInstaller.EventArgs) = Install(sZip)
        For Each sFile As String In sFiles
            Assert.Equal("content of " & sFile, Read(sFile))
        Next
        Dim oStop As XInstaller.EventArgsStop = Assert.IsType(Of XInstaller.EventArgsStop)(lsEvents.Last())

        Dim oInstalled As Data.Mnu.MenuItem = AddToMenu(oStop)
        Assert.Equal("Pkg", oInstalled.Text)
        Assert.Equal(sFiles(0), oInstalled.Link)
        Assert.Equal("A packaged program", oInstalled.Description)
    End Sub

    <Fact>
    Public Sub ExportToATargetThatCannotBeWrittenEndsInAnError()
        NewSuite("pkg")
        Write("prisania\Bin\Bad\bad.exe", "bad")
        Dim oItem As Data.Mnu.MenuItem = AddProgram("Bad", "prisania\Bin\Bad\bad.exe")
        ' The GUID folder in this path is never created, so the zip cannot be written and the last
        ' notice must be JobError.
        Dim sZip As String = Path.Combine(Path.GetTempPath(), "pkg-gone-" & Guid.NewGuid.ToString("N"), "Bad.zip")

        Using oList As frmFilesList = StartFilesList(oItem, frmFilesList.Mode.Export)
            Fld(oList, "m_ZipFileName").SetValue(oList, sZip)
            RunWorker(oList, "thCreatePackage")
        End Using
        Assert.Equal("JobError", m_Notices.Last())
    End Sub

    <Fact>
    Public Sub ExportedXSoftwareTakesItsEnglishConfigAlong()
        NewSuite("pkg")
        Write("prisania\XDrive\X-Pkg.exe", "x")
        Write("prisania\XDrive\X-Pkg.ini", "[Setup]" & vbCrLf & "AppName=Pkg" & vbCrLf)
        Write("prisania\XDrive\EN\X-Pkg.ini", "English config")
        Dim oItem As Data.Mnu.MenuItem = AddProgram("X-Pkg", "prisania\XDrive\X-Pkg.exe")
        Dim sZip As String = Path.Combine(Path.GetTempPath(), "pkg-" & Guid.NewGuid.ToString("N") & ".zip")

        Using oList As frmFilesList = StartFilesList(oItem, frmFilesList.Mode.Export)
            Fld(oList, "m_ZipFileName").SetValue(oList, sZip)
            RunWorker(oList, "thCreatePackage")
        End Using
        Using oZip As New ZipFile(sZip)
            Assert.NotNull(oZip.GetEntry("English_users/X-Pkg.ini"))
        End Using

        NewSuite("pkg")
        Install(sZip)
        Assert.Equal("English config", Read("prisania\XDrive\EN\X-Pkg.ini"))
    End Sub

    <Fact>
    Public Sub InstalledProgramRunsFromItsMenuItem()
        Dim sSuite As String = NewSuite("pkg")
        ' The ini points the program at $bin$\tool\run.sh, the script entry below; it writes its
        ' arguments to proof.txt, which the test awaits in the suite folder.
        Dim sConfig As String = "X-Tool.ini|[FileToRun]" & vbCrLf & "PathToExe=$bin$\tool\run.sh" & vbCrLf
        Dim lsEvents As List(Of XInstaller.EventArgs) = Install(MakeZip("X-Tool.exe", sConfig, "Bin/tool/run.sh|#!/bin/sh" & vbLf & "echo ""$@"" > proof.txt" & vbLf))
        Dim oItem As Data.Mnu.MenuItem = AddToMenu(CType(lsEvents.Last(), XInstaller.EventArgsStop))
        oItem.Parameters = "one two"

        Controller.ItemShell.Istance.Execute(oItem, False, False, False)

        Assert.Equal("one two", RunTests.WaitForFile(Path.Combine(sSuite, "proof.txt")))
    End Sub

    <Fact>
    Public Sub RemoveKeepsTheUserFoldersWhenAsked()
        NewSuite("pkg")
        ' The file in Downloads is written too, but only the first two files are checked as gone.
        Dim sGone() As String = {"prisania\Bin\Rem\rem.exe", "prisania\Bin\Rem\rem.dll", "prisania\Downloads\Rem\setup.zip"}
        Dim sKept() As String = {"prisania\User\Rem\prefs.ini", "prisania\Documents\Rem\doc.txt"}
        For Each sFile As String In sGone.Concat(sKept)
            Write(sFile, sFile)
        Next
        Dim oItem As Data.Mnu.MenuItem = AddProgram("Rem", sGone(0))

        Using oList As frmFilesList = StartFilesList(oItem, frmFilesList.Mode.Remove)
            CType(Value(oList, "chkExportBeforeRemove"), CheckBox).Checked = True
            CType(Value(oList, "chkPreserveUserFolder"), CheckBox).Checked = True
            ' The worker takes a single argument, passed here as Nothing.
            RunWorker(oList, "thRemovePackage", New Object() {Nothing})
        End Using

        Assert.Equal("JobRemoveEnded", m_Notices.Last())
        Assert.All(sKept, Sub(f) Assert.True(File.Exists(Globals.RelativeToAbsolute(f)), f))
        Assert.All(sGone.Take(2), Sub(f) Assert.False(File.Exists(Globals.RelativeToAbsolute(f)), f))
    End Sub

    <Fact>
    Public Sub XSoftwarePackageGoesToXDriveAndNamesItsExecutable()
        NewSuite("pkg")
        ' Five entries give MaxCycle 5 and five Next notices, one per entry; wpp_description.txt
        ' is not extracted, but its text becomes the Description, and X-Tool.exe at the zip's root
        ' becomes the link in XDrive.
        Dim lsEvents As List(Of XInstaller.EventArgs) = Install(MakeZip("X-Tool.exe", "X-Tool.ini", "English_users/X-Tool.ini", "Bin/Tool/tool.exe", "Readme/wpp_description.txt"))

        Assert.Equal("X-Tool.ini", Read("prisania\XDrive\X-Tool.ini"))
        Assert.Equal("English_users/X-Tool.ini", Read("prisania\XDrive\EN\X-Tool.ini"))
        Assert.Equal("Bin/Tool/tool.exe", Read("prisania\Bin\Tool\tool.exe"))
        Assert.False(File.Exists(Globals.RelativeToAbsolute("prisania\Readme\wpp_description.txt")))
        Assert.Equal(5, CType(lsEvents(0), XInstaller.EventArgsStart).MaxCycle)
        Assert.Equal(5, lsEvents.Where(Function(e) e.EventType = XInstaller.EventType.Next).Count())
        Dim oProgram As Data.Mnu.MenuItem = CType(lsEvents.Last(), XInstaller.EventArgsStop).SoftwareList.Single()
        Assert.Equal("X-Tool", oProgram.Text)
        Assert.Equal("prisania\XDrive\X-Tool.exe", oProgram.Link)
        Assert.Equal("Readme/wpp_description.txt", oProgram.Description)
    End Sub

    <Fact>
    Public Sub PackageWithoutProgramIsRefusedBeforeUnpacking()
        NewSuite("pkg")
        ' With no X-*.exe in the package, Install raises only an abort holding
        ' InvalidXSoftwareException, and nothing is extracted.
        Dim lsEvents As List(Of XInstaller.EventArgs) = Install(MakeZip("Bin/Junk/readme.txt"))

        Dim oAbort As XInstaller.EventArgsAbort = Assert.IsType(Of XInstaller.EventArgsAbort)(lsEvents.Single())
        Assert.IsType(Of XInstaller.InvalidXSoftwareException)(oAbort.ex)
        Assert.False(File.Exists(Globals.RelativeToAbsolute("prisania\Bin\Junk\readme.txt")))
    End Sub

    <Fact>
    Public Sub SamePackageIsTheInstalledProgramWithTheSameVersion()
        NewSuite("pkg")
        Write("prisania\XDrive\X-Same.exe", "")
        Write("prisania\XDrive\X-Same.ini", "[Version]" & vbCrLf & "Soft.Version=1.0" & vbCrLf)

        ' True only when the exe name matches the one in XDrive and Soft.Version is equal; version
        ' 2.0 or another name gives False.
        Assert.True(XInstaller.DetectIfSamePackageExist(MakeZip("X-Same.exe", "X-Same.ini|[Version]" & vbCrLf & "Soft.Version=1.0")))
        Assert.False(XInstaller.DetectIfSamePackageExist(MakeZip("X-Same.exe", "X-Same.ini|[Version]" & vbCrLf & "Soft.Version=2.0")))
        Assert.False(XInstaller.DetectIfSamePackageExist(MakeZip("X-Other.exe")))
    End Sub

    <Fact>
    Public Sub PortableProgramIsCopiedWithItsFolderThroughTheWizard()
        NewSuite("pkg")
        ' The source lies outside the suite, in a folder named Tool with a res subfolder, so the
        ' copy into Bin\Tool must bring the subfolder along.
        Dim sSource As String = Path.Combine(Path.GetTempPath(), "pkg-src-" & Guid.NewGuid.ToString("N"), "Tool")
        Directory.CreateDirectory(Path.Combine(sSource, "res"))
        File.WriteAllText(Path.Combine(sSource, "tool.exe"), "tool")
        File.WriteAllText(Path.Combine(sSource, "res", "r.dat"), "data")
        AddProgram("Wizard", "other.exe")
        Dim oCategory As TreeNode = m_Tree.SelectedNode.Parent
        m_Tree.SelectedNode = oCategory
        Fld(m_Main, "m_oCurrentInstallTreeNode").SetValue(m_Main, oCategory)
        ' m_Answers is private and static; the preset answer stops the copy warning from opening a
        ' message box, and Finally removes it so later tests still see the question.
        Dim oAnswers As Dictionary(Of String, Boolean) = CType(GetType(Globals.Message).GetField("m_Answers", BF).GetValue(Nothing), Dictionary(Of String, Boolean))
        oAnswers("MSG_WARNING_COPY_FOLDER") = True
        Try
            ' The wizard gets the documents folder ticked and is confirmed; the asserts below
            ' check the copied files, the Documents\Tool folder and the new item in the category.
            Answer(Of frmWizardImportApp)(Sub(f)
                                              CType(Value(f, "chkCreateDocumentsFolder"), CheckBox).Checked = True
                                              CType(Value(f, "btnOk"), Button).PerformClick()
                                          End Sub, Sub() Run(m_Main, "InstallPortable", Path.Combine(sSource, "tool.exe")))
        Finally
            oAnswers.Remove("MSG_WARNING_COPY_FOLDER")
        End Try

        Assert.Equal("tool", Read("prisania\Bin\Tool\tool.exe"))
        Assert.Equal("data", Read("prisania\Bin\Tool\res\r.dat"))
        Assert.True(Directory.Exists(Globals.RelativeToAbsolute("prisania\Documents\Tool")))
        Assert.Equal("prisania\Bin\Tool\tool.exe", MenuItemAt(oCategory.LastNode).Link)
        Assert.Equal("tool", MenuItemAt(oCategory.LastNode).Text)
    End Sub

    <Fact>
    Public Sub FolderAndOtherFileAreAddedThroughTheProgramDialog()
        Dim sSuite As String = NewSuite("pkg")
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), "pkg-dir-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(sFolder)
        Dim sFile As String = Path.Combine(sSuite, "notes.txt")
        File.WriteAllText(sFile, "notes")
        AddProgram("Dialog", "other.exe")
        Dim oCategory As TreeNode = m_Tree.SelectedNode.Parent
        ' The category is selected again before each job, so both dialogs add their item to it:
        ' the folder lands second to last, the file last, with "notes.txt" as both link and text.
        For Each sJob As String In {"InstallFolder", "InstallGenericFile"}
            m_Tree.SelectedNode = oCategory
            Answer(Of frmProgram)(Sub(f) CType(Value(f, "btnOK"), Button).PerformClick(), Sub() Run(m_Main, sJob, If(sJob = "InstallFolder", sFolder, sFile)))
        Next

        Assert.Equal(sFolder, MenuItemAt(oCategory.Nodes(oCategory.Nodes.Count - 2)).Link)
        Assert.Equal("notes.txt", MenuItemAt(oCategory.LastNode).Link)
        Assert.Equal("notes.txt", MenuItemAt(oCategory.LastNode).Text)
    End Sub

End Class
