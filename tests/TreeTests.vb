Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports peldeVio.Controller
Imports peldeVio.Data.Mnu
Imports peldeVio.Utility.Window

''' <summary>
''' The menu tree of the main window. The program joins its parts in frmMain_Load of the default
''' frmMain; the tests share one loaded menu, and each edits categories of its own. TreeController
''' and the processors are private to frmMain: reflection reaches them.
''' </summary>
Public Class TreeTests

    ''' <summary>
    ''' The path is relative to the current folder: LoadMain writes the menu here, and SaveAndReload
    ''' reads it back.
    ''' </summary>
    Private Const MENU_FILE As String = "prisania\User\prisania_launcher\prisania.xml"
    ''' <summary>
    ''' These flags reach public and non-public instance members alike, which is needed for the
    ''' form's private controllers.
    ''' </summary>
    Private Const BF As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>
    ''' One suite folder, shared by every test of this class, is created on first use.
    ''' </summary>
    Private Shared ReadOnly m_Suite As String = Path.Combine(Path.GetTempPath(), "peldeVio-tree-" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' The field is shared because xUnit makes a new instance per test, so the form is loaded only
    ''' once.
    ''' </summary>
    Private Shared m_Main As frmMain

    ''' <summary>
    ''' The default frmMain loaded in this class's suite folder from a prisania.xml with categories,
    ''' a program, a group and a separator; loaded again when another class has put its own in place.
    ''' </summary>
    Public Shared Function LoadedMain() As frmMain
        ' Each call makes the suite folder current again, because other classes and
        ' FirstChoiceCopiesTheTemplateAndTakesItsCulture move the current folder elsewhere.
        Directory.CreateDirectory(m_Suite)
        Directory.SetCurrentDirectory(m_Suite)
        Globals.CurrentDir = m_Suite
        ' The form is rebuilt when none exists yet or when another class's LoadMain has disposed
        ' it.
        If m_Main Is Nothing OrElse m_Main.IsDisposed Then
            m_Main = LoadMain(
                "<start><files>" &
                "<files name=""Office""><description>Documents</description>" &
                "<file name=""Writer""><path>prisania\Bin\Writer\writer.exe</path></file>" &
                "<Separator/>" &
                "<GroupSoftware name=""Morning""><path0>prisania\Bin\Writer\writer.exe</path0></GroupSoftware>" &
                "<files name=""Archive""></files>" &
                "</files>" &
                "<files name=""Games""></files>" &
                "</files></start>")
        End If
        Return m_Main
    End Function

    ''' <summary>
    ''' Runs frmMain_Load of the default frmMain in the current folder on the given menu, as the
    ''' program starts. A main window built before (the program has only one) is disposed first, and
    ''' its handlers leave the process-wide ChangesMediator.
    ''' </summary>
    Public Shared Function LoadMain(ByVal sMenuXml As String) As frmMain
        Dim oOld As frmMain = Globals.frmMain
        If oOld IsNot Nothing Then
            ' Scans every delegate field of the mediator and removes each handler whose target is
            ' the old form or an object of a type nested in frmMain, such as its controllers;
            ' otherwise later changes would still call into the disposed window.
            Dim oMediator As ChangesMediator = ChangesMediator.Istance()
            For Each f As FieldInfo In GetType(ChangesMediator).GetFields(BF)
                Dim d As [Delegate] = TryCast(f.GetValue(oMediator), [Delegate])
                If d Is Nothing Then Continue For
                For Each h As [Delegate] In d.GetInvocationList()
                    If h.Target Is oOld OrElse (h.Target IsNot Nothing AndAlso h.Target.GetType().DeclaringType Is GetType(frmMain)) Then d = [Delegate].Remove(d, h)
                Next
                ' Delegate.Remove returns a new delegate, or Nothing once the last handler is
                ' gone, so the field must be written back.
                f.SetValue(oMediator, d)
            Next
            oOld.Dispose()
        End If
        ' Creates the launcher folders in the current folder before the menu file is written into
        ' them.
        Globals.InitializeEnvironment()
        File.WriteAllText(MENU_FILE, sMenuXml)
        ' No test reaches the update server that the settings name by default.
        peldeVio.Data.Config.COptions.AutoWebCheck = False
        ' The My.Forms default instance is recreated when the previous one was disposed, so this
        ' is always a new form.
        Dim oMain As frmMain = Global.peldeVio.My.MyProject.Forms.frmMain
        ' Show raises frmMain_Load, which reads the menu file just written.
        oMain.Show()
        Return oMain
    End Function

    ''' <summary>
    ''' A field is tried first, then a property; a name that matches neither makes GetProperty
    ''' return Nothing, and the call throws.
    ''' </summary>
    Private Shared Function Fld(ByVal o As Object, ByVal name As String) As Object
        Dim f As FieldInfo = o.GetType().GetField(name, BF)
        If f IsNot Nothing Then Return f.GetValue(o)
        Return o.GetType().GetProperty(name, BF).GetValue(o, Nothing)
    End Function

    Private Shared Function Run(ByVal o As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, BF).Invoke(o, args)
    End Function

    ''' <summary>
    ''' Field initializers run in order for each test: the form must be loaded before the controller
    ''' and tree are read from it.
    ''' </summary>
    Private ReadOnly m_Form As frmMain = LoadedMain()
    Private ReadOnly m_Tw As Object = Fld(m_Form, "m_TwController")
    Private ReadOnly m_Tree As TreeViewEx = m_Form.TreeViewMenu

    ''' <summary>
    ''' The category is named through its MenuComponent before AddNode, so it enters the tree with
    ''' its name already set.
    ''' </summary>
    Private Function AddCategory(ByVal parent As Object, ByVal name As String) As TreeNode
        Dim oNode As Object = Run(m_Tw, "CreateCategory")
        CType(Fld(oNode, "MenuComponent"), MenuComponent).Text = name
        Run(m_Tw, "AddNode", parent, oNode)
        Return CType(oNode, TreeNode)
    End Function

    Private Function AddProgram(ByVal parent As Object, ByVal name As String) As TreeNode
        Dim oNode As Object = Run(m_Tw, "CreateProgram")
        Dim oItem As Data.Mnu.MenuItem = CType(Fld(oNode, "MenuComponent"), Data.Mnu.MenuItem)
        oItem.Text = name
        ' A program named "Keep" gets the link prisania\Bin\Keep\Keep.exe.
        oItem.Link = "prisania\Bin\" & name & "\" & name & ".exe"
        Run(m_Tw, "AddNode", parent, oNode)
        Return CType(oNode, TreeNode)
    End Function

    ''' <summary>
    ''' Passing this root as the parent adds a node at the top level.
    ''' </summary>
    Private Function Root() As Object
        Return Fld(m_Tw, "m_TreeRoot")
    End Function

    ''' <summary>
    ''' Saves through the form's provider and reads the file back with a new one.
    ''' </summary>
    Private Function SaveAndReload() As MenuNode
        ' The saved file is read back by a new provider, so the asserts check what was written to
        ' disk, not the tree held in memory.
        m_Form.Provider.Save()
        Dim oProvider As New DataProviderOldXML(MENU_FILE)
        oProvider.Load()
        Return CType(oProvider.GetMenu(), MenuNode)
    End Function

    ''' <summary>
    ''' First throws InvalidOperationException if no child has that name.
    ''' </summary>
    Private Shared Function Child(ByVal oNode As MenuNode, ByVal name As String) As MenuNode
        Return CType(oNode.Child.First(Function(c) c.Text = name), MenuNode)
    End Function

    Private Shared Function Texts(ByVal oNode As MenuNode) As String()
        ' Separators are shown as "-", so their position is checked without relying on their text.
        Return oNode.Child.Select(Function(c) If(TypeOf c Is MenuSeparator, "-", c.Text)).ToArray()
    End Function

    <Fact>
    Public Sub LoadShowsTheMenuOfPrisaniaXml()
        Dim oOffice As TreeNode = m_Tree.Nodes(0)
        Assert.Equal("Office", oOffice.Text)
        Assert.Equal("Games", m_Tree.Nodes(1).Text)
        ' A separator appears in the tree as a node with empty text.
        Assert.Equal(New String() {"Writer", "", "Morning", "Archive"}, oOffice.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
        Assert.IsType(Of MenuSeparator)(Fld(oOffice.Nodes(1), "MenuComponent"))
        Assert.IsType(Of MenuGroupSoftware)(Fld(oOffice.Nodes(2), "MenuComponent"))
        ' A category's description becomes its tooltip.
        Assert.Equal("Documents", oOffice.ToolTipText)
    End Sub

    <Fact>
    Public Sub AddedCategoryProgramAndSeparatorAreSaved()
        Dim oCat As TreeNode = AddCategory(Root(), "Added")
        AddProgram(oCat, "NewProg")
        Run(m_Tw, "AddNode", oCat, Run(m_Tw, "CreateSeparator"))

        ' A category added to the root is appended after the existing ones.
        Assert.Same(oCat, m_Tree.Nodes(m_Tree.Nodes.Count - 1))
        Assert.Equal(New String() {"NewProg", "-"}, Texts(Child(SaveAndReload(), "Added")))
    End Sub

    <Fact>
    Public Sub DeletedProgramIsGoneAfterSave()
        Dim oCat As TreeNode = AddCategory(Root(), "DelMe")
        Dim oKeep As TreeNode = AddProgram(oCat, "Keep")
        Dim oGone As TreeNode = AddProgram(oCat, "Gone")

        m_Tree.SelectedNode = oGone
        ' After the selected node is deleted, the selection moves to its parent category.
        m_Form.SilentDelete(oGone)

        Assert.Same(oCat, m_Tree.SelectedNode)
        Assert.Equal(New String() {"Keep"}, Texts(Child(SaveAndReload(), "DelMe")))
    End Sub

    <Fact>
    Public Sub MoveUpAndLevelUpChangeTheSavedOrder()
        Dim oCat As TreeNode = AddCategory(Root(), "MoveMe")
        AddProgram(oCat, "First")
        Dim oSecond As TreeNode = AddProgram(oCat, "Second")

        m_Tree.SelectedNode = oSecond
        ' MoveUp swaps the selected node with the sibling before it.
        Run(m_Tw, "MoveUp")
        Assert.Equal(New String() {"Second", "First"}, Texts(Child(SaveAndReload(), "MoveMe")))

        ' MoveLevelUp moves the node out of its category to the parent level, right after that
        ' category, and keeps it selected.
        Run(m_Tw, "MoveLevelUp")
        Dim sRoot() As String = Texts(SaveAndReload())
        Assert.Equal("Second", sRoot(Array.IndexOf(sRoot, "MoveMe") + 1))
        Assert.Equal(New String() {"First"}, Texts(Child(SaveAndReload(), "MoveMe")))
        Assert.Same(oSecond, m_Tree.SelectedNode)
    End Sub

    <Fact>
    Public Sub SortOrdersTheCategoryByName()
        Dim oCat As TreeNode = AddCategory(Root(), "SortMe")
        AddProgram(oCat, "b")
        AddProgram(oCat, "c")
        AddProgram(oCat, "a")

        m_Tree.SelectedNode = oCat
        ' SortCategories on the category processor sorts the children of the selected category by
        ' name.
        Run(Fld(m_Form, "m_CategoryProcessorState"), "SortCategories")

        Assert.Equal(New String() {"a", "b", "c"}, Texts(Child(SaveAndReload(), "SortMe")))
    End Sub

    <Fact>
    Public Sub CutPasteMovesAndCopyPasteAddsACopy()
        Dim oFrom As TreeNode = AddCategory(Root(), "From")
        Dim oTo As TreeNode = AddCategory(Root(), "To")
        Dim oProg As TreeNode = AddProgram(oFrom, "Moved")
        Dim oCopied As TreeNode = AddProgram(oFrom, "Copied")
        Dim oProgram As Object = Fld(m_Form, "m_ProgramProcessorState")
        Dim oCategory As Object = Fld(m_Form, "m_CategoryProcessorState")

        m_Tree.SelectedNode = oProg
        ' A cut then paste moves the node; a copy then paste leaves the original and appends a
        ' copy, so To lists the nodes in the order they were pasted.
        Run(oProgram, "CutItem")
        m_Tree.SelectedNode = oTo
        Run(oCategory, "PasteItem")
        m_Tree.SelectedNode = oCopied
        Run(oProgram, "CopyItem")
        m_Tree.SelectedNode = oTo
        Run(oCategory, "PasteItem")

        Dim oMenu As MenuNode = SaveAndReload()
        Assert.Equal(New String() {"Copied"}, Texts(Child(oMenu, "From")))
        Assert.Equal(New String() {"Moved", "Copied"}, Texts(Child(oMenu, "To")))
    End Sub

    <Fact>
    Public Sub DelKeyOnTheTreeRunsItsMenuDelete()
        Dim oCat As TreeNode = AddCategory(Root(), "KeyDel")
        Dim oSep As Object = Run(m_Tw, "CreateSeparator")
        Run(m_Tw, "AddNode", oCat, oSep)
        m_Tree.SelectedNode = CType(oSep, TreeNode)

        ' &H100 is WM_KEYDOWN with the Delete key code as wParam, delivered through
        ' PreProcessMessage as a key press would be.
        Dim msg As System.Windows.Forms.Message = System.Windows.Forms.Message.Create(m_Tree.Handle, &H100, New IntPtr(Keys.Delete), IntPtr.Zero)
        m_Tree.PreProcessMessage(msg)

        ' The separator was the category's only child, so the category must now be empty.
        Assert.Empty(oCat.Nodes)
    End Sub

    ''' <summary>
    ''' A node dragged over a gap between nodes, out of the tree, and in again at the same gap.
    ''' </summary>
    <Fact>
    Public Sub DragBackAtTheSameGapIsAllowedAgain()
        Dim oDragged As TreeNode = AddProgram(AddCategory(Root(), "DragFrom"), "Dragged")
        Dim oTarget As TreeNode = AddCategory(Root(), "DragTo")
        oTarget.EnsureVisible()
        ' The point lies two pixels above the target's bottom edge, converted to screen
        ' coordinates as DragEventArgs expects.
        Dim pGap As Point = m_Tree.PointToScreen(New Point(oTarget.Bounds.X + 2, oTarget.Bounds.Bottom - 2))
        Dim oData As New DataObject(oDragged)
        ' Tracking is switched off in Finally so that the other tests see the tree as before.
        m_Tree.TrackerEnabled = True
        Try
            For Each sDrag As String In {"first", "second"}
                ' The events start with Effect None; OnDragOver must set it to Move on both
                ' passes, so the leave in between must not make the same gap refused.
                Dim e As New DragEventArgs(oData, 0, pGap.X, pGap.Y, DragDropEffects.Move, DragDropEffects.None)
                Run(m_Tree, "OnDragEnter", e)
                Run(m_Tree, "OnDragOver", e)
                Assert.True(e.Effect = DragDropEffects.Move, sDrag & " drag")
                Run(m_Tree, "OnDragLeave", EventArgs.Empty)
            Next
        Finally
            m_Tree.TrackerEnabled = False
        End Try
    End Sub

    <Fact>
    Public Sub HiddenTabsComeBackInTheirPlace()
        Dim oTabs As TabControl = m_Form.TabControl1
        Dim sAll() As String = oTabs.TabPages.Cast(Of TabPage).Select(Function(t) t.Name).ToArray()
        ' Item is a property indexed by tab name; SetValue passes the name as the index.
        Dim oItem As PropertyInfo = m_Tw.GetType().GetProperty("Item", BF)

        ' The tabs are hidden as Search then Stats and shown again in the reverse order, yet they
        ' must return to their original positions.
        oItem.SetValue(m_Tw, False, New Object() {"TabPageSearch"})
        oItem.SetValue(m_Tw, False, New Object() {"TabPageStats"})
        Assert.DoesNotContain("TabPageSearch", oTabs.TabPages.Cast(Of TabPage).Select(Function(t) t.Name))
        oItem.SetValue(m_Tw, True, New Object() {"TabPageStats"})
        oItem.SetValue(m_Tw, True, New Object() {"TabPageSearch"})

        Assert.Equal(sAll, oTabs.TabPages.Cast(Of TabPage).Select(Function(t) t.Name).ToArray())
    End Sub

    <Fact>
    Public Sub CategoryDialogWritesItsFieldsOnOk()
        Dim oNode As New MenuNode("Old")
        Using f As New frmCategory()
            f.Datasource = oNode
            f.Show()
            f.txtCategoryName.Text = "New"
            f.txtCategoryDescription.Text = "About it"
            ' OK writes both fields into the node and marks it as changed.
            f.btnOK.PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
        Assert.Equal("New", oNode.Text)
        Assert.Equal("About it", oNode.Description)
        Assert.True(oNode.IsChanged)
    End Sub

    <Fact>
    Public Sub CategoryCloneAndCopyKeepTheirOwnChildren()
        Dim oFolder As New MenuNode("Folder")
        oFolder.Add(New MenuSeparator())
        Dim oClone As MenuNode = CType(oFolder.Clone(), MenuNode)
        ' Adding to the clone must leave the original's single child alone, so Clone gives the
        ' clone a list of its own.
        oClone.Add(New MenuSeparator())
        Assert.Equal(1, oFolder.Child.Count)

        Dim oTarget As New MenuNode("Target")
        Dim sChanged As New List(Of String)
        AddHandler oTarget.PropertyChanged, Sub(sender, e) sChanged.Add(e.PropertyName)
        ' Copy must raise PropertyChanged for "Child", and clearing the target afterwards must not
        ' empty the clone.
        oTarget.Copy(oClone)
        Assert.Contains("Child", sChanged)
        oTarget.ChildClear()
        Assert.Equal(2, oClone.Child.Count)
    End Sub

    <Fact>
    Public Sub ProgramWithoutLinkIsCopiedAndPrinted()
        Dim oNew As New Data.Mnu.MenuItem("New")
        oNew.SendTo = True
        Dim oItem As New Data.Mnu.MenuItem("Old")
        ' Copy takes its values from the argument: oItem receives SendTo from oNew.
        oItem.Copy(oNew)
        Assert.True(oItem.SendTo)
        ' ToString still prints the "Link: " line when no link is set.
        Assert.Contains("Link: " & vbCrLf, oNew.ToString())
    End Sub

    <Fact>
    Public Sub GroupDialogShowsOnlyTheLinksOfTheLastGroup()
        Dim oFirst As New MenuGroupSoftware("First")
        oFirst.LinksAdd("a.exe")
        oFirst.LinksAdd("b.exe")
        Dim oSecond As New MenuGroupSoftware("Second")
        oSecond.LinksAdd("c.exe")
        Using f As New frmGroupProgram()
            f.Datasource = oFirst
            ' Setting a second Datasource must replace the list of links rather than add to it.
            f.Datasource = oSecond
            Assert.Equal(New String() {"c.exe"}, f.lsvLinks.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ALinkOnThisMachineIsAValidPath()
        Assert.True(Utility.Validation.IsValidPath(Globals.RelativeToAbsolute("prisania\Bin\app\app.exe")))
        ' A relative path is not valid, while the same path made absolute under the suite is, and
        ' so is a drive-letter path.
        Assert.False(Utility.Validation.IsValidPath("prisania\Bin\app\app.exe"))
        Assert.True(Utility.Validation.IsValidPath("C:\Mail\mail.exe"))
    End Sub

    <Fact>
    Public Sub FirstChoiceCopiesTheTemplateAndTakesItsCulture()
        ' A new subfolder holds no prisania.xml yet, so the first-choice dialog has a case to
        ' handle.
        Dim sDir As String = Path.Combine(m_Suite, "first")
        Directory.CreateDirectory(sDir)
        Directory.SetCurrentDirectory(sDir)
        Globals.InitializeEnvironment()
        ' This is the only template, and its "_it" suffix is expected to become the culture "it".
        File.WriteAllText("prisania\User\prisania_launcher\prisania_it.xml", "<start/>")
        Using f As New frmFirstChoice()
            f.Show()
            Assert.Equal(New Object() {"prisania_it.xml"}, f.lsbMenuFiles.Items.Cast(Of Object).ToArray())
            f.btnOk.PerformClick()
        End Using
        Assert.Equal("<start/>", File.ReadAllText(MENU_FILE))
        Assert.Equal("it", Data.Config.COptions.Culture)
        ' The suite folder is made current again for the tests that follow.
        Directory.SetCurrentDirectory(m_Suite)
    End Sub

End Class
