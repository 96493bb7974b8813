' Handles the main form's menu commands for the tree, its layout, the global hot key, the header
' and panel painting, and the installation of software into the menu tree. An install starts in
' InstallThisElement, which stores the target tree node and then picks a folder, portable program,
' zip package or generic file route by the path and its extension. Folder and generic files open
' the program dialog at once. Zip packages run on a worker thread and report back through the
' XInstaller Notify handler, which marshals to the UI thread and adds the results to the stored
' node. Option changes are applied through the OptionChangesNotify handler, which RestoreLayout
' also calls directly.
Imports peldeVio.Utility.Window
Imports peldeVio.Controller
Imports peldeVio.Utility

Imports System.Threading
Imports System.IO
Imports System.Globalization
Imports System.Security.Principal

Imports System.Runtime.InteropServices

Partial Public Class frmMain
    Inherits SnappedForm


    ''' <summary>
    ''' Adds a program group through the processor state and then saves the provider. If
    ''' AddGroupProgram throws, Save is skipped. An ApplicationException is shown as a warning
    ''' titled with the menu item's text, and any other error is shown as an error box.
    ''' </summary>
    Private Sub tsmAddProgramsGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAddProgramsGroup.Click
        Try
            Me.m_ProcessorState.AddGroupProgram()

            Me.m_Provider.Save()

        Catch aEx As ApplicationException
            Globals.Message.MsgBoxExclamation(Me, aEx.Message, Me.tsmAddProgramsGroup.Text)
        Catch ex As Exception
            Message.MsgBoxError(ex)
        End Try
    End Sub

    Private Sub TreeMoving_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmTreeBranchUp.Click, tsmTreeBranchBefore.Click, tsmTreeBranchAfter.Click
        Try
            ' Select Case True runs the first branch whose sender matches, so each of the three
            ' menu items maps to exactly one move. "After" moves the branch down and "Before"
            ' moves it up.
            Select Case True
                Case sender Is Me.tsmTreeBranchUp
                    Me.m_TwController.MoveLevelUp()

                Case sender Is Me.tsmTreeBranchAfter
                    Me.m_TwController.MoveDown()

                Case sender Is Me.tsmTreeBranchBefore
                    Me.m_TwController.MoveUp()

            End Select
        Catch ex As Exception
            Message.MsgBoxError(ex)
        End Try
    End Sub

    Private Sub ExpandibleMenu_Click(ByVal sender As Object, ByVal IsExpanded As Boolean) Handles m_TreeExpandibleMenu.Click, m_LsvExpandibleMenu.Click
        ' Keeps the tree and list expandable menus in the same state by copying the clicked menu's
        ' IsExpanded onto the other one.
        If sender Is Me.m_TreeExpandibleMenu Then
            Me.m_LsvExpandibleMenu.IsExpanded = Me.m_TreeExpandibleMenu.IsExpanded
        Else
            Me.m_TreeExpandibleMenu.IsExpanded = Me.m_LsvExpandibleMenu.IsExpanded
        End If
    End Sub

    Private Function SelectedIsMenuNode() As Boolean
        Dim bRet = False
        ' The selected node is cast to TreeNodeComponent, and the function is true only when its
        ' component is a MenuNode. It returns False when nothing is selected.
        If Me.TreeViewMenu.SelectedNode IsNot Nothing AndAlso TypeOf CType(Me.TreeViewMenu.SelectedNode, TreeNodeComponent).MenuComponent Is Data.Mnu.MenuNode Then
            bRet = True
        End If

        Return bRet
    End Function

    Private Function SelectedIsMenuItem() As Boolean
        Dim bRet = False
        If Me.TreeViewMenu.SelectedNode IsNot Nothing Then
            Dim oNode = CType(Me.TreeViewMenu.SelectedNode, TreeNodeComponent)

            ' Items and groups are both MenuLeaf objects, so LeafType is what tells them apart
            ' here; SelectedIsMenuGroup runs the same test with Group.
            If TypeOf oNode.MenuComponent Is Data.Mnu.MenuLeaf AndAlso CType(oNode.MenuComponent, Data.Mnu.MenuLeaf).LeafType = Data.Mnu.MenuLeafType.Item Then
                bRet = True
            End If
        End If

        Return bRet
    End Function

    Private Function SelectedIsMenuGroup() As Boolean
        Dim bRet = False
        If Me.TreeViewMenu.SelectedNode IsNot Nothing Then
            Dim oNode = CType(Me.TreeViewMenu.SelectedNode, TreeNodeComponent)

            If TypeOf oNode.MenuComponent Is Data.Mnu.MenuLeaf AndAlso CType(oNode.MenuComponent, Data.Mnu.MenuLeaf).LeafType = Data.Mnu.MenuLeafType.Group Then
                bRet = True
            End If
        End If

        Return bRet
    End Function

    Private Sub SessionEnding(ByVal sender As Object, ByVal e As System.EventArgs)
        ProcessFileAssociation.OnStop(False)
    End Sub

    Private Sub RestoreLayout()
        ' Order matters here: the saved layout is restored first so the tab width test below
        ' measures the restored size. The options handler then runs last with HotKeyChanged False,
        ' which applies border, topmost, menu and search settings without registering the hot keys
        ' again.
        Data.Config.COptions.RestoreLayout(Me)
        Me.HideShowTabImages()

        Try
            Me.TreeViewMenu.Font = Data.Config.COptions.TreeView_Font
        Catch ex As Exception
            'This error happens when settings has been modificated manually. It's not enought important to write a log
        End Try

        Me.m_Changes_OptionChangesNotify(Me, False)
    End Sub

    Private Sub SaveLayout()
        ' ClientSize excludes the border and title bar, so the stored size is the inner area of
        ' the form.
        Data.Config.COptions.TreeView_Location = Me.Location
        Data.Config.COptions.TreeView_Size = Me.ClientSize
    End Sub

    Private Sub HideShowTabImages()

        ' Sums, for every tab, the image width, the measured text width and a 14 pixel margin.
        ' Example: three tabs with 16 pixel images and 60 pixel texts need 3 × (16 + 60 + 14) =
        ' 270 pixels. On a 250 pixel wide control the images are removed, so the texts keep their
        ' room.
        Dim UsedWidth As Integer = 0
        Dim g As Graphics = Me.TabControl1.CreateGraphics
        Dim Margin As Integer = 14

        With Me.imlTabs.ImageSize
            For Each item As TabPage In Me.TabControl1.TabPages
                UsedWidth += .Width + CInt(g.MeasureString(item.Text, item.Font).Width) + Margin
            Next
            g.Dispose()

            If UsedWidth > Me.TabControl1.Size.Width Then
                Me.TabControl1.ImageList = Nothing
            Else
                Me.TabControl1.ImageList = Me.imlTabs
            End If
        End With
    End Sub


#Region "Global Hot Key"


    ''' <summary>
    ''' DebuggerHidden keeps the debugger from stepping into this override, which runs for every
    ''' window message.
    ''' </summary>
    <System.Diagnostics.DebuggerHidden()> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' The base handler runs first for every message, and only WM_HOTKEY gets extra handling
        ' after it.
        MyBase.WndProc(m)

        ' Listen for operating system messages
        ' The Windows message processing loop receives messages as integer values.
        Const WM_HOTKEY As Integer = &H312
        Select Case m.Msg
            Case WM_HOTKEY

                Try
                    ' For WM_HOTKEY, WParam carries the identifier the hot key was registered
                    ' with, and it is used to look up the menu item to run. Errors are only
                    ' logged, because this runs inside the message loop, where a dialog box would
                    ' interrupt the system hot key.
                    Dim oItem = Me.m_GlobalHotKeyHandler.RetrieveItem(CShort(m.WParam))
                    Me.ExecuteItem(oItem, False)

                Catch ex As Exception
                    Message.WriteError(ex)
                End Try
        End Select
    End Sub

#End Region

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        ' Only the invalidated area is copied, taken from the same position in the cached header
        ' bitmap that Panel1_Resize builds.
        e.Graphics.DrawImage(Me.m_HeaderImage, e.ClipRectangle.X, e.ClipRectangle.Y, e.ClipRectangle, GraphicsUnit.Pixel)
    End Sub

    Private Sub Panel1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.Resize

        ' The Static local loads the header resource once and keeps it across every resize.
        Static imgHeader As New Bitmap(My.Resources.IMG_HEADER)
        Try
            ' Nothing is rebuilt while the form is minimized, so no bitmap is made for the
            ' minimized size.
            If Me.WindowState <> System.Windows.Forms.FormWindowState.Minimized Then
                Dim SX As Integer = 2

                Me.Panel1.Height = imgHeader.Height
                Dim NewSize As New Size(Me.Panel1.Width, imgHeader.Height)

                If m_HeaderImage IsNot Nothing Then
                    Me.m_HeaderImage.Dispose()
                End If
                m_HeaderImage = New Bitmap(NewSize.Width, NewSize.Height, imgHeader.PixelFormat)
                ' Matching the resolutions keeps DrawImage with pixel units from rescaling the
                ' source slices. Mono gives a new Bitmap resolution 0, which SetResolution refuses.
                If Me.m_HeaderImage.HorizontalResolution > 0 Then imgHeader.SetResolution(Me.m_HeaderImage.HorizontalResolution, Me.m_HeaderImage.VerticalResolution)

                ' SX is the width of the fixed edge at each side, and the centre slice is the
                ' image minus both edges. Example: a panel 300 wide with a 104 pixel image gives a
                ' 100 pixel centre and x = (300 − 100) / 2 = 100. Columns 2 to 100 repeat the one
                ' pixel column at SX, the centre covers 100 to 199, columns 200 to 300 repeat that
                ' column again, and the right edge is drawn at 298.
                Dim x As Integer = (NewSize.Width - (imgHeader.Width - SX - SX)) / 2
                ' When the panel is narrower than the centre, x is held at 0, so the first stretch
                ' loop has nothing to draw and the centre is clipped on the right.
                If x < 0 Then x = 0

                Using g As Graphics = Graphics.FromImage(Me.m_HeaderImage)
                    Dim oSrcRect As New Rectangle(0, 0, SX, imgHeader.Height)
                    g.DrawImage(imgHeader, 0, 0, oSrcRect, GraphicsUnit.Pixel)
                    Dim oStretchRect As New Rectangle(SX, 0, 1, imgHeader.Height)

                    For i As Integer = SX To x
                        g.DrawImage(imgHeader, i, 0, oStretchRect, GraphicsUnit.Pixel)
                    Next


                    Dim oCenterRect As New Rectangle(SX, 0, (imgHeader.Width - SX - SX), imgHeader.Height)
                    g.DrawImage(imgHeader, x, 0, oCenterRect, GraphicsUnit.Pixel)


                    For i As Integer = x + (imgHeader.Width - SX - SX) To Me.m_HeaderImage.Width

                        g.DrawImage(imgHeader, i, 0, oStretchRect, GraphicsUnit.Pixel)
                    Next

                    oSrcRect.X = imgHeader.Width - SX
                    g.DrawImage(imgHeader, Me.m_HeaderImage.Width - SX, 0, oSrcRect, GraphicsUnit.Pixel)

                End Using

                ' Invalidate makes Panel1_Paint copy the new bitmap to the screen.
                Me.Panel1.Invalidate()
            End If
        Catch ex As Exception
            Message.MsgBoxError("Resize Header", ex)
        End Try
    End Sub

#Region "Software installer"

    ''' <summary>
    ''' WithEvents routes the installer's Notify events to m_oXInstaller_Notify.
    ''' </summary>
    Private WithEvents m_oXInstaller As New XInstaller()
    ''' <summary>
    ''' Holds the progress window from the Start notification until Stop or Abort closes and
    ''' disposes it.
    ''' </summary>
    Private m_SplashInstalling As frmOperationInProgress
    Private Sub thAsyncInstallXSoftware()
        Try
            ' The worker thread does not take the UI thread's culture, so the configured UI
            ' culture is set on it before the installer runs, unless the culture is automatic.
            If Not Data.Config.COptions.AutomaticCulture Then
                Thread.CurrentThread.CurrentUICulture = New CultureInfo(Data.Config.COptions.Culture)
            End If

            ' XInstaller.Install runs on this worker thread, and its progress reaches the form
            ' through m_oXInstaller_Notify, which moves the work to the UI thread.
            XInstaller.Install(Me.m_sPackageToInstall)
            Me.m_sPackageToInstall = ""

        Catch ex As Exception
            ' Failed before Stop or Abort (which clear it), so the next install is not refused.
            Me.m_bInstallPackageInProgress = False
            Message.MsgBoxError(ex)
        End Try
    End Sub

    Private Sub InstallThisElement(ByVal sFileOrFolderName As String, Optional ByVal AlternateMode As Boolean = False)
        Try
            ' The target node is stored before dispatching, so the results of an asynchronous
            ' package install are added under the node that was selected at the start, even if the
            ' selection changes while it runs.
            Me.m_oCurrentInstallTreeNode = Me.m_TwController.SelectedNode

            If Directory.Exists(sFileOrFolderName) Then
                Me.InstallFolder(sFileOrFolderName)

            Else
                ' AlternateMode skips the extension checks and treats any file as a generic link.
                If AlternateMode Then
                    Me.InstallGenericFile(sFileOrFolderName)

                Else
                    Select Case System.IO.Path.GetExtension(sFileOrFolderName).ToLower
                        Case ".zip"
                            ' A zip package whose same version is already installed is installed
                            ' again only after the user confirms.
                            If Not XInstaller.DetectIfSamePackageExist(sFileOrFolderName) Then
                                Me.InstallPackage(sFileOrFolderName)

                            Else
                                If Globals.Message.ConfirmNoYes(MyResources.MSG_SW_WITH_SAME_VERSION, "MSG_SW_WITH_SAME_VERSION", Me.tsmInstallSoftware.Text, eSysIcons.Question) Then
                                    Me.InstallPackage(sFileOrFolderName)
                                End If
                            End If

                        Case ".exe", ".bat"
                            Me.InstallPortable(sFileOrFolderName)

                        Case Else
                            Me.InstallGenericFile(sFileOrFolderName)
                    End Select
                End If
            End If

        Catch ex As Exception
            Message.MsgBoxError(ex)
        End Try
    End Sub

    Private Sub InstallPortable(ByVal sFileName As String)

        ' Refuses a file that is already under the suite's Bin folder and a file sitting directly
        ' in a drive root. For example, for "C:\app.exe" both GetPathRoot and GetDirectoryName
        ' return "C:\", so the whole drive would count as its folder.
        If Not Globals.IsWppPath(sFileName, Globals.WppFolder.Bin) AndAlso Not (Path.GetPathRoot(sFileName) = Path.GetDirectoryName(sFileName)) Then
            Dim oFrm = New frmWizardImportApp
            oFrm.FileName = sFileName
            If oFrm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Dim bExit As Boolean = False
                If oFrm.chkOnlySelectedFile.Checked Then
                    ' The "prisania\..." paths are relative, so they resolve against the process's
                    ' current directory.
                    Globals.CreateDirIfNotExist("prisania\Bin\" & oFrm.txtFolderName.Text)
                    If oFrm.optCopyFolder.Checked Then
                        ' The copy option decides between CopyFile and MoveFile. Both overwrite an
                        ' existing file of the same name in the target folder.
                        My.Computer.FileSystem.CopyFile(oFrm.FileName, "prisania\Bin\" & oFrm.txtFolderName.Text & "\" & Path.GetFileName(oFrm.FileName), True)
                    Else
                        My.Computer.FileSystem.MoveFile(oFrm.FileName, "prisania\Bin\" & oFrm.txtFolderName.Text & "\" & Path.GetFileName(oFrm.FileName), True)
                    End If

                Else
                    Dim sPath = Path.GetDirectoryName(oFrm.FileName)

                    If Globals.Message.ConfirmYesNo(String.Format(MyResources.MSG_WARNING_COPY_FOLDER, sPath), "MSG_WARNING_COPY_FOLDER", Me.tsmInstallSoftware.Text, eSysIcons.Question) Then
                        ' File by file, under the same "prisania\Bin\<folder>\..." names as the link: under
                        ' Mono such a name is one file in the suite folder, not a path in a copied folder.
                        For Each sFile As String In My.Computer.FileSystem.GetFiles(sPath, FileIO.SearchOption.SearchAllSubDirectories, "*.*")
                            ' The relative part comes from cutting the source folder and its
                            ' separator off the front. For example, with sPath "D:\Tools\App", the
                            ' file "D:\Tools\App\sub\a.dll" becomes "sub\a.dll".
                            My.Computer.FileSystem.CopyFile(sFile, "prisania\Bin\" & oFrm.txtFolderName.Text & "\" & sFile.Substring(sPath.Length + 1).Replace(Path.DirectorySeparatorChar, "\"c), True)
                        Next
                        ' A move is done as a full copy followed by deleting the whole source
                        ' folder.
                        If Not oFrm.optCopyFolder.Checked Then
                            My.Computer.FileSystem.DeleteDirectory(sPath, FileIO.DeleteDirectoryOption.DeleteAllContents)
                        End If

                    Else
                        ' When the user declines to copy the folder, nothing is added to the tree.
                        bExit = True
                    End If
                End If

                If Not bExit Then
                    ' Builds a Stop notification by hand and passes it straight to the installer
                    ' handler, so a portable install goes through the same steps as a package: it
                    ' is added under the stored node, the provider is saved and the in-progress
                    ' flag is cleared. The link always points to the chosen file's name inside the
                    ' new Bin subfolder.
                    Me.m_oXInstaller_Notify(New XInstaller.EventArgsStop(oFrm.txtAppName.Text, XInstaller.PackageType.PortableSoftware, "prisania\Bin\" & oFrm.txtFolderName.Text & "\" & Path.GetFileName(sFileName), ""))

                    If oFrm.chkCreateDocumentsFolder.Checked Then
                        If Not System.IO.Directory.Exists("prisania\Documents\" & oFrm.txtFolderName.Text) Then
                            System.IO.Directory.CreateDirectory("prisania\Documents\" & oFrm.txtFolderName.Text)
                        End If
                    End If
                    If oFrm.chkCreateDownloadsFolder.Checked Then
                        If Not System.IO.Directory.Exists("prisania\Downloads\" & oFrm.txtFolderName.Text) Then
                            System.IO.Directory.CreateDirectory("prisania\Downloads\" & oFrm.txtFolderName.Text)
                        End If
                    End If

                End If
            End If
            ' The wizard is disposed on every path, whether it was confirmed or cancelled.
            oFrm.Dispose()

        Else
            Globals.Message.MsgBoxExclamation(Me, MyResources.MSG_INVALID_FOLDER, Me.tsmInstallSoftware.Text)
        End If

    End Sub

    Private Sub InstallFolder(ByVal sFolderName As String)

        Dim oNode = Me.m_TwController.CreateProgram
        ' The new program entry is shown in frmProgram in folder mode and is added under the
        ' selected node only if the dialog is confirmed. If it is cancelled, the created node is
        ' simply not added.
        Dim oItem = DirectCast(oNode.MenuItem, Data.Mnu.MenuItem)
        oItem.Text = Path.GetFileName(sFolderName)
        oItem.Link = Globals.AbsoluteToRelative(sFolderName)

        frmProgram.Datasource = oItem
        frmProgram.FolderMode = True
        If frmProgram.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Me.m_TwController.AddNode(Me.m_TwController.SelectedNode, oNode)
            Me.TreeViewMenu.SelectedNode.Expand()
            Me.TreeViewMenu.SelectedNode = oNode.TreeNodeItem
        End If
    End Sub


    Private Sub InstallPackage(ByVal sFileName As String)
        ' Only one package install may run at a time. The flag is cleared by the Stop or Abort
        ' notification, or by the worker when it fails before them.
        If Not Me.m_bInstallPackageInProgress Then
            ' The flag is set before the thread starts, so a second call made while this one is
            ' still running gets the warning instead.
            Me.m_bInstallPackageInProgress = True

            Me.tsmInstallSoftware.Enabled = False
            Me.m_sPackageToInstall = sFileName

            Dim oThread As New System.Threading.Thread(AddressOf Me.thAsyncInstallXSoftware)
            oThread.Name = "thAsyncInstallXSoftware"
            ' A foreground thread keeps the process alive until the install finishes, even if the
            ' form closes.
            oThread.IsBackground = False
            oThread.Priority = System.Threading.ThreadPriority.Normal
            oThread.Start()

        Else
            Globals.Message.MsgBoxExclamation(Me, MyResources.MSG_ANOTHER_INSTALLATION_PENDING, "")
        End If
    End Sub


    Private Sub InstallGenericFile(ByVal sFileName As String)
        Dim oNode = Me.m_TwController.CreateProgram
        Dim oItem = DirectCast(oNode.MenuItem, Data.Mnu.MenuItem)
        oItem.Text = Path.GetFileName(sFileName)
        ' Same flow as InstallFolder, but with FolderMode False, so the link is edited as a file.
        oItem.Link = Globals.AbsoluteToRelative(sFileName)

        frmProgram.Datasource = oItem
        frmProgram.FolderMode = False
        If frmProgram.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Me.m_TwController.AddNode(Me.m_TwController.SelectedNode, oNode)
            Me.TreeViewMenu.SelectedNode.Expand()
            Me.TreeViewMenu.SelectedNode = oNode.TreeNodeItem
        End If

    End Sub

    Private Sub m_oXInstaller_Notify(ByVal e As XInstaller.EventArgs) Handles m_oXInstaller.Notify
        If Me.InvokeRequired Then
            ' Notifications come from the worker thread. BeginInvoke queues this same handler on
            ' the UI thread without blocking the installer.
            Me.BeginInvoke(New XInstaller.NotifyEventHandler(AddressOf Me.m_oXInstaller_Notify), e)
        Else
            Select Case e.EventType
                Case XInstaller.EventType.Start
                    Me.m_SplashInstalling = New frmOperationInProgress
                    With DirectCast(e, XInstaller.EventArgsStart)
                        Me.m_SplashInstalling.Start(.MaxCycle, MyResources.MSG_INSTALLATION_PENDING)
                    End With

                Case XInstaller.EventType.Next
                    Me.m_SplashInstalling.AddStep()

                Case XInstaller.EventType.Stop
                    With DirectCast(e, XInstaller.EventArgsStop)
                        ' A Stop with an empty package name adds nothing to the tree. When it does
                        ' add something, the parent of the node AddInstalledElementToTree selected
                        ' is expanded.
                        If Not String.IsNullOrEmpty(.PackageName) Then

                            Me.AddInstalledElementToTree(DirectCast(e, XInstaller.EventArgsStop))
                            Me.TreeViewMenu.SelectedNode.Parent.Expand()
                        End If
                    End With

                    If Me.m_SplashInstalling IsNot Nothing Then
                        Me.m_SplashInstalling.Close()
                        Me.m_SplashInstalling.Dispose()
                        Me.m_SplashInstalling = Nothing
                    End If

                    ' The provider is saved only after a successful Stop; Abort saves nothing.
                    Me.m_Provider.Save()

                    Me.m_bInstallPackageInProgress = False

                Case XInstaller.EventType.Abort
                    With DirectCast(e, XInstaller.EventArgsAbort)
                        ' Picks the message by exception type: an invalid package gets a warning,
                        ' a broken zip archive or any other failure gets an error box naming the
                        ' package.
                        If TypeOf .ex Is XInstaller.InvalidXSoftwareException Then
                            Globals.Message.MsgBoxExclamation(Me, MyResources.MSG_INVALID_X_SOFTWARE_PACKAGE, Me.tsmInstallSoftware.Text)

                        Else
                            If TypeOf .ex Is ICSharpCode.SharpZipLib.Zip.ZipException Then
                                Message.MsgBoxError(String.Format(MyResources.MSG_INVALID_ZIP_ARCHIVE, .PackageName), .ex)

                            Else
                                Message.MsgBoxError(String.Format(MyResources.MSG_UNABLE_TO_INSTALL_APPLICATION, .PackageName), .ex)
                            End If
                        End If
                    End With

                    If Me.m_SplashInstalling IsNot Nothing Then
                        Me.m_SplashInstalling.Close()
                        Me.m_SplashInstalling.Dispose()
                        Me.m_SplashInstalling = Nothing
                    End If

                    ' The install menu item is enabled again only when the currently selected
                    ' element is a Node.
                    If Me.m_TwController.SelectedNode.Type = ElementType.Node Then
                        Me.tsmInstallSoftware.Enabled = True
                    End If

                    Me.m_bInstallPackageInProgress = False

            End Select
        End If
    End Sub

    Private Sub AddInstalledElementToTree(ByVal oEventArgsStop As XInstaller.EventArgsStop)

        With oEventArgsStop
            ' Each installed item is matched against the children of the stored node in three
            ' passes, each run only if the one before it found nothing: same WppURLID, then the
            ' same link and parameters, then the same text. Link, parameters and text are compared
            ' case-insensitively. For example, reinstalling "Foo" with a new link still matches an
            ' existing "foo" by its text, so no duplicate is created.
            For Each oItem In .SoftwareList
                Dim nIndex = -1
                If Not String.IsNullOrEmpty(oItem.WppURLID) Then
                    For Each oElement As TreeNode In Me.m_oCurrentInstallTreeNode.Nodes
                        Dim oElementProperty = TryCast(oElement, ITreeNodeComponent)
                        If oElementProperty IsNot Nothing Then
                            Dim oMenuItem = TryCast(oElementProperty.MenuComponent, Data.Mnu.MenuItem)
                            If oMenuItem IsNot Nothing AndAlso (oMenuItem.WppURLID = oItem.WppURLID) Then
                                nIndex = oElement.Index
                                Exit For
                            End If
                        End If
                    Next
                End If

                If nIndex = -1 Then
                    'Try to find if there is an item with the same link param
                    For Each oElement As TreeNode In Me.m_oCurrentInstallTreeNode.Nodes
                        Dim oElemProperty = TryCast(oElement, ITreeNodeComponent)
                        If oElemProperty IsNot Nothing Then
                            Dim oMenuItem = TryCast(oElemProperty.MenuComponent, Data.Mnu.MenuItem)
                            If oMenuItem IsNot Nothing AndAlso (oMenuItem.Link.ToLower = oItem.Link.ToLower) AndAlso (oMenuItem.Parameters.ToLower = oItem.Parameters.ToLower) Then
                                nIndex = oElement.Index
                                Exit For
                            End If
                        End If
                    Next
                End If

                If nIndex = -1 Then
                    For Each oElement As TreeNode In Me.m_oCurrentInstallTreeNode.Nodes
                        If oElement.Text.ToLower = oItem.Text.ToLower Then
                            nIndex = oElement.Index
                            Exit For
                        End If
                    Next
                End If

                ' With no match, a new program node is built from the item's text, link and
                ' description. When a property file is given, its values are read on top of these,
                ' and the icon is cached before the node is added.
                If nIndex = -1 Then
                    Dim oNode = Me.m_TwController.CreateProgram
                    Dim oMenuItem = DirectCast(oNode.MenuItem, Data.Mnu.MenuItem)

                    oMenuItem.Text = oItem.Text
                    oMenuItem.Link = oItem.Link
                    oMenuItem.Description = oItem.Description
                    If Not String.IsNullOrEmpty(.PropertyFile) Then
                        oMenuItem.ReadFromIni(.PropertyFile)
                    End If
                    IconCacher.Istance.UpdateIcon(oMenuItem)

                    Me.m_TwController.AddNode(Me.m_oCurrentInstallTreeNode, oNode)

                    Me.TreeViewMenu.SelectedNode = oNode.TreeNodeItem
                Else
                    ' For an existing match only the icon is refreshed. A failure there is
                    ' ignored, and the match is still selected.
                    Try
                        Dim oMenuComp = DirectCast(Me.m_oCurrentInstallTreeNode.Nodes.Item(nIndex), ITreeNodeComponent).MenuComponent
                        IconCacher.Istance.UpdateIcon(oMenuComp)
                    Catch ex As Exception

                    End Try

                    Me.TreeViewMenu.SelectedNode = Me.m_oCurrentInstallTreeNode.Nodes(nIndex)
                End If
            Next
        End With
    End Sub

#End Region

#Region "Conigs changes notify"

    Private Sub m_Changes_AssociationChancedNotify(ByVal sender As Object, ByVal active As Boolean, ByVal notify As Boolean) Handles m_Changes.AssociationChancedNotify
        If Me.InvokeRequired Then
            Me.BeginInvoke(New ChangesMediator.AssociationChancedNotifyEventHandler(AddressOf Me.m_Changes_AssociationChancedNotify), sender, active, notify)
        Else
            ' The notification is queued only when asked for, but the menu check mark always
            ' follows the new state, and the item is enabled again in both cases.
            If notify Then
                If active Then
                    Controller.NotifyQueuer.Notify(MyResources.MSG_ASSOCIATION_ENABLED)
                Else
                    Controller.NotifyQueuer.Notify(MyResources.MSG_ASSOCIATION_DISABLED)
                End If
            End If

            Me.tsmFileAssociation.Checked = active
            Me.tsmFileAssociation.Enabled = True
        End If
    End Sub

    Private Sub m_Changes_OptionChangesNotify(ByVal sender As Object, ByVal HotKeyChanged As Boolean) Handles m_Changes.OptionChangesNotify
        If Me.InvokeRequired Then
            Me.BeginInvoke(New ChangesMediator.OptionChangesNotifyEventHandler(AddressOf Me.m_Changes_OptionChangesNotify), sender, HotKeyChanged)
        Else

            ' HoldSize picks a fixed or a sizable border, and WindowTitleSmall picks the tool
            ' window or the normal version of it, which gives four combinations.
            If Data.Config.COptions.HoldSize Then
                If Data.Config.COptions.WindowTitleSmall Then
                    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
                Else
                    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
                End If
            Else
                If Data.Config.COptions.WindowTitleSmall Then
                    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
                Else
                    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
                End If
            End If

            Me.TopMost = Data.Config.COptions.MainOnTop

            ' With the tray icon turned off, showing the panel at startup is forced on and the
            ' form is shown now.
            If Not Data.Config.COptions.ActiveTrayIcon Then
                Data.Config.COptions.StartUpShowPanel = True
                Me.doShow()
            End If

            Me.tsmXExpert.Visible = Data.Config.COptions.ExpertMode
            If Data.Config.COptions.ExpertMode Then
                ' The IndexOf checks keep the expert item in the tree menu at most once, however
                ' often options change.
                If Me.m_TreeExpandibleMenu.Items.IndexOf(Me.tsmXExpert) < 0 Then
                    Me.m_TreeExpandibleMenu.Items.Add(Me.tsmXExpert)
                    Me.m_TreeExpandibleMenu.Refresh()
                End If
            Else
                If Me.m_TreeExpandibleMenu.Items.IndexOf(Me.tsmXExpert) >= 0 Then
                    Me.m_TreeExpandibleMenu.Items.Remove(Me.tsmXExpert)
                End If
            End If

            If Data.Config.COptions.AutomaticSearch Then
                Me.btnSearch.Visible = False
                ' Automatic search hides the button, and the text box takes its space. For
                ' example, with a grid 300 wide and a checkbox 80 wide, the box becomes 300 − 85 =
                ' 215. The checkbox is then placed 5 pixels to the right of the box in both modes.
                Me.txtSearch.Width = Me.grdSearchResult.Width - (Me.chkExtendedSearch.Width + 5)
            Else
                Me.btnSearch.Visible = True
                Me.txtSearch.Width = Me.btnSearch.Left - Me.chkExtendedSearch.Width - 10 - Me.txtSearch.Left
            End If

            Me.chkExtendedSearch.Left = Me.txtSearch.Left + Me.txtSearch.Width + 5

            ' Checking for upgrades is possible only when a download URL is configured, and the
            ' tray menu item follows the main one.
            Me.tsmCheckUpgrades.Enabled = Not String.IsNullOrEmpty(Data.Config.COptions.DownloadURL)
            Me.tsmNotifyCheckUpgrades.Enabled = Me.tsmCheckUpgrades.Enabled

            Me.DockEnabled = Data.Config.COptions.DockEnabled
            Me.DockBorderPercentage = Data.Config.COptions.DockBorderPercentage

            If HotKeyChanged Then
                ' Hot keys are registered again only when they changed, which RestoreLayout avoids
                ' by passing False.
                Me.m_GlobalHotKeyHandler.RegisterAll()
            End If
        End If
    End Sub

#End Region

    Private Sub Panels_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Painting is skipped while bResizing is set. Any drawing error is discarded, including
        ' the one LinearGradientBrush throws for a rectangle of zero width or height.
        If Not Me.bResizing Then
            Try
                With e.Graphics
                    Dim oCtrl = DirectCast(sender, Control)
                    Dim rc As Rectangle = oCtrl.ClientRectangle
                    Dim colorTop As Color = Color.White
                    Dim colorBottom As Color = Color.FromArgb(255, 158, 190, 245)
                    ' The gradient runs horizontally, from white on the left to a light blue on
                    ' the right, across the whole client area.
                    Using brush As Brush = New Drawing2D.LinearGradientBrush(rc, colorTop, colorBottom, Drawing2D.LinearGradientMode.Horizontal)
                        .FillRectangle(brush, rc)
                    End Using
                End With

            Catch
            End Try
        End If
    End Sub

    Partial Private MustInherit Class AbstractMenuProcessor
        ''' <summary>
        ''' Back reference to the form whose menu items the processor works on.
        ''' </summary>
        Protected m_Form As frmMain
        ''' <summary>
        ''' Shared fields, so one copied tree element and its pending action exist for all processor
        ''' subclasses together, whatever processor is active.
        ''' </summary>
        Friend Shared CustomClipBoard As ITreeNodeComponent
        Friend Shared ClipBoardAction As CustomClipBoardAction

        ''' <summary>
        ''' Each concrete processor sets which menu items are enabled for its own selection type.
        ''' </summary>
        Friend MustOverride Sub EnableMyItems()
    End Class

End Class
