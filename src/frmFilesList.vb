' Builds a checkable tree of the files that belong to one executable menu entry, then either zips
' the checked files into a package or deletes them. Start fills the tree with the launcher, the
' config files and the app's folders under prisania\Bin, User, Documents, Backups and Downloads,
' plus Cache for removal and the Lib folders for export. The root node is "prisania", so each
' node's FullPath is a relative path. btnOk_Click starts the work on another thread:
' thCreatePackage and CreatePackage write the zip, while thRemovePackage and RemovePackage delete
' files and empty folders. Worker threads report through RepackageNotify, which moves to the UI
' thread and drives the progress bar, the buttons and the chaining from zip to removal.
Imports System.IO
Imports System.IO.Path
Imports ICSharpCode.SharpZipLib.Zip

Public Class frmFilesList

    '-------------------------------------------------------------------------------------------------------
#Region " Class Declaration "

    ''' <summary>
    ''' Keys registered in ImageList1 by New. AddFile and AddFolder assign them as ImageKey, so the
    ''' strings must match the ones added there.
    ''' </summary>
    Private Const IMG_KEY_FOLDER As String = "FOLDER"
    Private Const IMG_KEY_FILE As String = "FILE"

    ''' <summary>
    ''' Chooses what Start collects and what btnOk runs. Export zips the checked files. Remove
    ''' deletes them, and zips them first when chkExportBeforeRemove is checked.
    ''' </summary>
    Public Enum Mode
        Export
        Remove
    End Enum

    ''' <summary>
    ''' Phases that the worker threads report to RepackageNotify. Each value selects one UI update
    ''' there.
    ''' </summary>
    Private Enum RepackageState
        JobStart
        JobStep
        JobZipEnded
        JobRemoveEnded
        JobError
    End Enum

    ''' <summary>
    ''' Payload sent from a worker thread to RepackageNotify. Message is appended to lsbLogJob and
    ''' State picks the UI change.
    ''' </summary>
    Private Class RePackageEventArgs
        Inherits System.EventArgs
        Private m_state As RepackageState
        Protected m_message As String
        Public Sub New(ByVal oType As RepackageState, ByVal Message As String)
            m_state = oType
            m_message = Message
        End Sub
        Public ReadOnly Property State() As RepackageState
            Get
                Return m_state
            End Get
        End Property
        Public ReadOnly Property Message() As String
            Get
                Return m_message
            End Get
        End Property
    End Class

    ''' <summary>
    ''' JobStart carries the number of steps to come. RepackageNotify uses it as the progress bar
    ''' maximum, and each later JobStep adds one.
    ''' </summary>
    Private Class RePackageEventArgsStart
        Inherits RePackageEventArgs
        Private m_Cycle As Integer
        Public Sub New(ByVal nCycle As Integer, ByVal Message As String)
            MyBase.New(RepackageState.JobStart, Message)
            m_Cycle = nCycle
        End Sub
        Public ReadOnly Property Cycle() As Integer
            Get
                Return m_Cycle
            End Get
        End Property
    End Class

    ''' <summary>
    ''' JobError carries the caught exception, so RepackageNotify can show it together with the
    ''' message.
    ''' </summary>
    Private Class RePackageEventArgsError
        Inherits RePackageEventArgs
        Private m_Ex As Exception
        Public Sub New(ByVal ex As Exception, ByVal Message As String)
            MyBase.New(RepackageState.JobError, Message)
            m_Ex = ex
        End Sub
        Public ReadOnly Property ex() As Exception
            Get
                Return m_Ex
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Pairs a file on disk with its name inside the zip. The one-argument constructor uses the
    ''' source path for both, and thCreatePackage rewrites ZipEntryFileName afterwards.
    ''' </summary>
    Private Class FileToZip
        Public OriginalFile As String
        Public ZipEntryFileName As String
        Public Sub New(ByVal Origin As String, ByVal Destination As String)
            OriginalFile = Origin
            ZipEntryFileName = Destination
        End Sub
        Public Sub New(ByVal Origin As String)
            OriginalFile = Origin
            ZipEntryFileName = Origin
        End Sub
    End Class

    'Required for thread safe
    '--------------------------------------------------------------------------------------------------
    Private Delegate Sub RepackageNotify_Callback(ByVal state As RePackageEventArgs)
    ''' <summary>
    ''' Runs on the form's thread. Calls from other threads wait with Invoke until the checks have
    ''' changed, so the remove list built next sees them.
    ''' </summary>
    Private Sub SetBranchCheck(ByVal value As Boolean, ByVal node As TreeNode)
        If Me.InvokeRequired Then
            Me.Invoke(SetBranchCheckCallBack, value, node)
        Else
            ' Walks every descendant recursively, so checking a folder node checks or unchecks the
            ' whole subtree beneath it.
            For Each ChildNode As TreeNode In node.Nodes
                ' Only changed nodes are assigned. Each assignment raises AfterCheck, which
                ' treeZipFiles_AfterCheck ignores because the action is not a mouse or keyboard
                ' one.
                If ChildNode.Checked <> value Then
                    ChildNode.Checked = value
                End If
                SetBranchCheck(value, ChildNode)
            Next
        End If
    End Sub

    'change checkbox for files inside the branch of current node
    Private Delegate Sub SetBranchCheck_Callback(ByVal value As Boolean, ByVal node As TreeNode)
    '--------------------------------------------------------------------------------------------------
#End Region

#Region "Public Function"
    ''' <summary>
    ''' Fills the tree and shows the form without waiting. It returns Abort when the Bin folder
    ''' dialog is cancelled. Other paths reach End Function with no Return, so the result is the
    ''' default DialogResult, None. It throws ArgumentException for a non-executable item or an
    ''' unknown mode.
    ''' </summary>
    Public Function Start(ByVal FrmParent As frmMain, ByVal oMenuItem As Data.Mnu.MenuItem, ByVal mode As Mode) As DialogResult
        Dim sFunction As String

        ' The node selected in the main menu now is the one removed through SilentDelete when
        ' deletion ends.
        Me.m_TargetTreeNode = FrmParent.TreeViewMenu.SelectedNode
        Me.m_Form = FrmParent
        Me.m_CurrentMode = mode
        If oMenuItem.LinkType <> Data.Mnu.MenuLinkType.Executable Then
            Throw New ArgumentException(String.Format(MyResources.MSG_NOT_XSOFTWARE, _
                                                       oMenuItem.Text))
        End If

        Select Case mode
            Case Mode.Export
                sFunction = MyResources.DES_REPACKAGE
                ' Export hides the removal-only options. It then stretches the split container
                ' down to where the checkbox row ended, taking over that space.
                Me.chkExportBeforeRemove.Visible = False
                Me.chkLeaveLibs.Visible = False
                Me.chkPreserveUserFolder.Visible = False
                Me.SplitContainer.Height = chkExportBeforeRemove.Top + _
                                           chkExportBeforeRemove.Height - _
                                           SplitContainer.Top
            ' Remove lays the three option checkboxes in a row, each placed SPACE_GAP pixels to
            ' the right of the one before.
            Case Mode.Remove
                sFunction = MyResources.DES_REMOVE
                '------------------------------------------------------------------
                'code to rollback to older layout positioning
                '------------------------------------------------------------------
                Me.chkPreserveUserFolder.Left = chkExportBeforeRemove.Left + _
                                                Me.chkExportBeforeRemove.Width + _
                                                SPACE_GAP
                Me.chkLeaveLibs.Left = chkPreserveUserFolder.Left + _
                                         Me.chkPreserveUserFolder.Width + _
                                         SPACE_GAP

            Case Else
                Throw New ArgumentException("Unknow mode value")
        End Select
        m_MenuItem = oMenuItem
        'Try to assign image
        '----------------------------------------------------
        Try : tssTargetName.Image = oMenuItem.Icon.ToBitmap
        Catch ex As Exception
            ' Any failure while reading the item's icon falls back to the generic executable
            ' image.
            tssTargetName.Image = My.Resources.IMG_EXECUTABLE
        End Try
        tssTargetName.Text = oMenuItem.Text
        tssMode.Text = sFunction
        ' The current caption is used as a format pattern. It is filled with the mode description
        ' and the item text.
        Me.Text = String.Format(Me.Text, sFunction, oMenuItem.Text)
        ' Resets the tree to the single "prisania" root before any AddFile, so every path hangs
        ' under it.
        Clear()
        Dim sXFileConfigFile As String = oMenuItem.ConfigFileName
        If oMenuItem.IsXSoftware Then
            'Check for x files/lib to show
            '--------------------------------------------------
            Try
                ' The app name picks the per-app folders scanned below. If AppName throws, the
                ' user must point to the app's Bin folder instead.
                m_CurrentAppName = Data.XFiles.AppName(oMenuItem)
            Catch ex As Data.XFiles.XfilesException
                Dim oResult As System.Windows.Forms.DialogResult
                flbDialog.SelectedPath = RelativeToAbsolute("prisania\Bin\")
                flbDialog.Description = Utility.Message.ExpandCtrlChars( _
                                        String.Format(MyResources.MSG_XFILE_INI_NOT_FOUND & "\§" & _
                                                      MyResources.MSG_SELECT_BIN_FOLDER, _
                                                      oMenuItem.Text))
                With flbDialog
                    ' Repeats until a folder under "prisania\Bin\" is picked. Cancelling the
                    ' dialog returns Abort and the form is not shown.
                    Do
                        oResult = .ShowDialog
                        If oResult = Windows.Forms.DialogResult.OK Then
                            ' The path must pass IsWppPath for the Bin folder and contain
                            ' "prisania\Bin\" in any case. The app name is the last segment.
                            ' Example: "...\prisania\Bin\MyApp" gives "MyApp". Picking
                            ' "...\prisania\Bin" itself lacks the trailing backslash and is
                            ' rejected.
                            If IsWppPath(.SelectedPath, WppFolder.Bin) Then
                                If .SelectedPath.ToLower.Contains( _
                                   "prisania\Bin\".ToLower) Then
                                    m_CurrentAppName = IO.Path.GetFileName(.SelectedPath)
                                    Exit Do
                                Else
                                    Message.MsgBoxExclamation(Me, String.Format(MyResources.MSG_SELECT_BIN_FOLDER, _
                                    oMenuItem.Text), Me.Text)
                                End If
                            Else
                                Message.MsgBoxExclamation(Me, _
                                MyResources.MSG_SELECT_WPP_FOLDER, Me.Text)
                            End If
                        Else
                            Return DialogResult.Abort
                        End If
                    Loop While True
                End With
            End Try

            '------------------------------------------------------------------
            'recupero il lancajob
            '------------------------------------------------------------------
            AddFile(oMenuItem.Link, True)
            ' The launcher and the main config start checked. AddFile skips paths that do not
            ' exist, so a missing file adds nothing.
            AddFile(sXFileConfigFile, True)

            ' The language folder goes right after the last backslash. Example:
            ' "prisania\XDrive\app.ini" becomes "prisania\XDrive\EN\app.ini". With no backslash,
            ' LastIndexOf gives -1, so the prefix is inserted at index 0.
            Dim sConfigEN As String = sXFileConfigFile.Insert(sXFileConfigFile.LastIndexOf("\"c) + 1, "EN\")
            If IO.File.Exists(sConfigEN) Then
                AddFile(sConfigEN, True)
            End If

            Dim sConfigIT As String = sXFileConfigFile.Insert(sXFileConfigFile.LastIndexOf("\"c) + 1, "IT\")
            If IO.File.Exists(sConfigIT) Then
                AddFile(sConfigIT, True)
            End If
        Else
            ' Example: the link "prisania\Bin\App\app.exe" splits into prisania, Bin, App,
            ' app.exe, so element 2 is "App".
            If oMenuItem.Link.StartsWith("prisania\Bin\", StringComparison.CurrentCultureIgnoreCase) Then
                'serve per determinare il nome dell'applicazione che andrà
                'a ricercare gli eventuali doc ed aiuti posti da altri
                '-----------------------------------------------------------
                m_CurrentAppName = oMenuItem.Link.Split("\"c)(2)
            Else
                Throw New ApplicationException("Unable to process this portable")
            End If
            ' When the config file is missing, a Version/Web entry holding one space is written
            ' through IniFile. This happens before AddFile, which skips paths that do not exist.
            If Not IO.File.Exists(oMenuItem.ConfigFileName) Then
                Dim oIni As New Utility.IniFile(oMenuItem.ConfigFileName)
                oIni("Version", "Web") = " "
            End If
            AddFile(oMenuItem.ConfigFileName, True)
        End If

        ' Each per-app folder is scanned recursively and its files are added checked. A folder
        ' that does not exist adds nothing.
        ExploreFolder(String.Concat("prisania", IO.Path.DirectorySeparatorChar, _
                                    "Bin", IO.Path.DirectorySeparatorChar, _
                                    m_CurrentAppName), True)
        ExploreFolder(String.Concat("prisania", IO.Path.DirectorySeparatorChar, _
                                    "User", IO.Path.DirectorySeparatorChar, _
                                    m_CurrentAppName), True)
        ExploreFolder(String.Concat("prisania", IO.Path.DirectorySeparatorChar, _
                                    "Documents", IO.Path.DirectorySeparatorChar, _
                                    m_CurrentAppName), True)
        ExploreFolder(String.Concat("prisania", IO.Path.DirectorySeparatorChar, _
                                    "Backups", IO.Path.DirectorySeparatorChar, _
                                    m_CurrentAppName), True)

        ExploreFolder(String.Concat("prisania", IO.Path.DirectorySeparatorChar, _
                                    "Downloads", IO.Path.DirectorySeparatorChar, _
                                    m_CurrentAppName), True)
        ' Cache is listed only for removal. In export, _CreateZipList would drop Cache files
        ' anyway.
        If mode = Mode.Remove Then
            ExploreFolder(String.Concat("prisania", IO.Path.DirectorySeparatorChar, _
                                        "Cache", IO.Path.DirectorySeparatorChar, _
                                        m_CurrentAppName), True)
        End If

        If mode = Mode.Export Then
            Dim sConfig As String = ""
            ' Without the config file, sConfig stays empty, so every Lib folder is added
            ' unchecked.
            If IO.File.Exists(sXFileConfigFile) Then
                sConfig = My.Computer.FileSystem.ReadAllText(sXFileConfigFile).ToLower
            End If
            For Each sFolder As String In IO.Directory.GetDirectories( _
                "prisania\Lib\")
                ' A Lib folder starts checked only if the lowered config text holds
                ' "$lib$\<folder>". Example: prisania\Lib\Java is checked when the config
                ' contains "$lib$\java".
                AddFolder(sFolder, _
                          sConfig.Contains(String.Concat("$lib$" & _
                                           IO.Path.DirectorySeparatorChar, _
                                           IO.Path.GetFileName(sFolder).ToLower)))
            Next
        End If
        ' The form is shown only when at least one node sits under the root. Otherwise the user is
        ' told to use the standard removal and the form stays hidden.
        If treeZipFiles.Nodes(0).Nodes.Count > 0 Then
            Me.Show(m_Form)
        Else
            Message.MsgBoxExclamation(Me, MyResources.MSG_USE_STANDARD_REMOVE, Me.Text)
        End If
    End Function
#End Region

#Region "Click event handler"
    ''' <summary>
    ''' Asks for confirmation before removing. When zipping, it asks for the zip target. The work
    ''' then runs off the UI thread.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnOk.Click
        Dim bContinue As Boolean = False

        If Me.m_CurrentMode = Mode.Remove Then
            bContinue = Message.ConfirmNoYes( _
            String.Format(MyResources.MSG_DELETE_SW_ARE_YOU_SURE, m_TargetTreeNode.Text), _
                         "MSG_DELETE_SW_ARE_YOU_SURE", Me.Text, Utility.Window.eSysIcons.Warning)
        Else
            bContinue = True
        End If

        If Not bContinue Then Exit Sub

        lsbLogJob.Items.Clear()

        ' With export before remove, only the zip thread starts here. RepackageNotify queues
        ' thRemovePackage when JobZipEnded arrives in Remove mode.
        If Me.m_CurrentMode = Mode.Export OrElse _
            chkExportBeforeRemove.Checked Then
            With svfDialog
                .Filter = MyResources.DES_FILES_SUPPORTED & " (*.zip)|*.zip"
                .DefaultExt = "zip"
                .CheckFileExists = False
                .RestoreDirectory = True
                .FileName = m_MenuItem.Text & ".zip"
                .CheckPathExists = True
                ' The relative default under prisania\Documents is set only while InitialDirectory
                ' is empty. Later calls keep whatever it holds.
                If String.IsNullOrEmpty(.InitialDirectory) Then
                    .InitialDirectory = String.Concat("prisania", IO.Path.DirectorySeparatorChar, _
                                                      "Documents", IO.Path.DirectorySeparatorChar)
                End If
            End With
            ' Cancelling the save dialog starts nothing and leaves the form ready for another try.
            If svfDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Me.m_ZipFileName = svfDialog.FileName
                Dim th As Threading.Thread = New Threading.Thread(AddressOf thCreatePackage)
                ' A foreground thread keeps the process running until the zip has been written,
                ' even if the main form closes.
                th.IsBackground = False
                th.Priority = Threading.ThreadPriority.Normal
                th.Start()
            End If
        Else
            ' Removal without export runs on a thread-pool thread. SetBranchCheck calls made from
            ' there switch back to the form's thread through Invoke.
            Threading.ThreadPool.QueueUserWorkItem(AddressOf thRemovePackage, Nothing)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnCancel.Click
        Me.Close()
    End Sub
#End Region

#Region "Thread Procedures"
    ''' <summary>
    ''' Builds the zip list from the checked tree. It rewrites entry names relative to the prisania
    ''' folder, flattening the xdrive files. It drops the main config when an IT copy takes its
    ''' place, then writes the package.
    ''' </summary>
    Private Sub thCreatePackage()
        Dim filesToZip As List(Of FileToZip) = Me.CreateZipList

        Dim baseDir As String = IO.Path.Combine(CurrentDir, "prisania\")
        Dim alternateIsPresent As Boolean = False
        ' Kept lowered for the case-insensitive Contains test on source paths below.
        Dim configFullName As String = m_MenuItem.ConfigFileName.ToLower
        For Each entry As FileToZip In filesToZip
            ' Entries built from full paths lose the base prefix. Example:
            ' "<CurrentDir>\prisania\Bin\App\a.dll" becomes "Bin\App\a.dll".
            If entry.ZipEntryFileName.StartsWith(baseDir, StringComparison.CurrentCultureIgnoreCase) Then
                entry.ZipEntryFileName = entry.ZipEntryFileName.Remove(0, baseDir.Length)
            End If

            ' The part after the last "\" (Path.GetFileName does not split at "\" under Mono).
            Dim sFileName As String = entry.ZipEntryFileName.Substring(entry.ZipEntryFileName.LastIndexOf("\"c) + 1)

            ' Example: "XDrive\EN\app.ini" becomes "English_users\app.ini". The new name no longer
            ' starts with "xdrive\", so the checks below leave it alone.
            If entry.ZipEntryFileName.StartsWith("xdrive\en\", StringComparison.OrdinalIgnoreCase) Then
                entry.ZipEntryFileName = "English_users\" & sFileName
            End If
            ' Example: "XDrive\IT\app.ini" becomes "app.ini" at the zip root, and the flag records
            ' that an alternate config is present.
            If entry.ZipEntryFileName.StartsWith("xdrive\it\", StringComparison.OrdinalIgnoreCase) Then
                entry.ZipEntryFileName = sFileName
                alternateIsPresent = True
            End If

            ' Any other xdrive file goes to the zip root under its bare file name.
            If entry.ZipEntryFileName.StartsWith("xdrive\", StringComparison.OrdinalIgnoreCase) Then
                entry.ZipEntryFileName = sFileName
            End If
        Next


        ' When the main config sits under xdrive, it and its IT copy both become the same root
        ' entry name. The first entry whose lowered source path contains the main config path is
        ' removed, leaving the IT copy. Contains lets a relative config path match an absolute
        ' source.
        If alternateIsPresent Then
            For Each fileEntry As FileToZip In filesToZip
                If fileEntry.OriginalFile.ToLower.Contains(configFullName) Then
                    filesToZip.Remove(fileEntry)
                    'we have to remove the duplicate ini file
                    'just because the user specified an alternate directory for xfilesini
                    Exit For
                End If
            Next
        End If

        CreatePackage(m_ZipFileName, filesToZip)
    End Sub

    ''' <summary>
    ''' Writes every listed file into a new zip at targetName with compression level 9, and
    ''' File.Create replaces any existing file. It reports JobStart with the count, one JobStep per
    ''' file, then JobZipEnded. Any exception turns into a single JobError, and Finally closes the
    ''' zip stream.
    ''' </summary>
    Private Sub CreatePackage(ByVal targetName As String, ByVal list As List(Of FileToZip))
        Dim ZipStrm As ZipOutputStream = Nothing
        Try
            ZipStrm = New ZipOutputStream _
                   (File.Create(targetName))
            ZipStrm.SetLevel(9)
            ' VB array bounds make this 4097 bytes. It is the copy buffer, reused for every entry.
            Dim Buffer(4096) As Byte
            RepackageNotify(New RePackageEventArgsStart(list.Count, MyResources.MSG_START_ZIPPING_FILES))
            For Each oElement As FileToZip In list
                'Modify property to avoid duplicate name into zipfile
                '---------------------------------------------------------
                Dim sZipEntryPathFile As String = oElement.ZipEntryFileName
                ' A source that cannot be opened throws to the outer Catch, which stops the
                ' remaining entries and reports JobError.
                Dim oStream As FileStream = File.OpenRead(oElement.OriginalFile)
                Try
                    RepackageNotify(New RePackageEventArgs(RepackageState.JobStep, _
                                                           String.Format(MyResources.MSG_ZIPPING_FILE, _
                                            oElement.OriginalFile, oElement.ZipEntryFileName)))
                    Dim ZipEntry As ZipEntry = New ZipEntry(sZipEntryPathFile)
                    ZipEntry.DateTime = DateTime.Now
                    ZipEntry.Size = oStream.Length
                    ZipStrm.PutNextEntry(ZipEntry)
                    ICSharpCode.SharpZipLib.Core.StreamUtils.Copy(oStream, ZipStrm, Buffer)
                Finally
                    oStream.Close()
                    oStream.Dispose()
                End Try
            Next
            ' Finish completes the archive before JobZipEnded is sent, so a chained removal starts
            ' only after the zip is whole.
            ZipStrm.Finish()
            RepackageNotify(New RePackageEventArgs(RepackageState.JobZipEnded, _
                                                   MyResources.MSG_END_ZIPPING_FILES))
        Catch ex As Exception
            RepackageNotify(New RePackageEventArgsError(ex, _
                                                        String.Format(MyResources.MSG_ZIP_ERROR, targetName)))
        Finally
            If ZipStrm IsNot Nothing Then
                With ZipStrm
                    .Close()
                    .Dispose()
                End With
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks the branches the user chose to keep, builds the delete list from the leaves still
    ''' checked, and deletes them.
    ''' </summary>
    Private Sub thRemovePackage(ByVal state As Object)
        Try
            'gestione mantiei utenti
            'sTreePrefix delle stringhe che individuano le cartelle
            'da preservare
            '--------------------------------------------------------------
            If chkPreserveUserFolder.Checked Then
                'cerco nodo per le user
                '--------------------------------------------------------------
                Dim oNode As TreeNode = treeZipFiles.Nodes(0).Nodes.Item("User")
                ' Nodes.Item returns Nothing when no child has that key, for example when the app
                ' has no User folder.
                If oNode IsNot Nothing Then
                    SetBranchCheck(False, oNode)
                End If
                oNode = treeZipFiles.Nodes(0).Nodes.Item("Documents")
                If oNode IsNot Nothing Then
                    SetBranchCheck(False, oNode)
                End If
                oNode = treeZipFiles.Nodes(0).Nodes.Item("Downloads")
                If oNode IsNot Nothing Then
                    SetBranchCheck(False, oNode)
                End If
            End If
            ' The preserve and leave-libs boxes can be on only with export before remove.
            ' chkExportBeforeRemove_CheckedChanged clears them otherwise.
            If chkLeaveLibs.Checked Then
                Dim oNode As TreeNode = treeZipFiles.Nodes(0).Nodes("Lib")

                If oNode IsNot Nothing Then
                    SetBranchCheck(False, oNode)
                End If
            End If
            ' The unchecking must be done before this list is built. SetBranchCheck waits through
            ' Invoke, so the order holds.
            RemovePackage(CreateRemoveFilesList())
        Catch ex As Exception
            ' Only failures outside RemovePackage land here. RemovePackage reports its own errors
            ' as JobError.
            Message.MsgBoxError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes each file with a JobStep per file, then prunes folders that have become empty. Any
    ''' failure stops the loop, leaves the files deleted so far gone, and sends JobError, which
    ''' re-enables the controls.
    ''' </summary>
    Private Sub RemovePackage(ByVal list As List(Of String))
        Try
            RepackageNotify(New RePackageEventArgsStart(list.Count, _
                            MyResources.MSG_START_DELETING_FILES))
            For Each sFilePath As String In list
                ' The read-only attribute is cleared first because File.Delete refuses read-only
                ' files.
                If (IO.File.GetAttributes(sFilePath) And _
                    IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                    IO.File.SetAttributes(sFilePath, IO.FileAttributes.Normal)
                End If
                IO.File.Delete(sFilePath)
                'threading
                '-----------------------------------------------
                RepackageNotify(New RePackageEventArgs(RepackageState.JobStep, _
                                                           String.Format(MyResources.MSG_DELETING_FILE, sFilePath)))
            Next
            'Normalmente potrebbero risultare vuote alcune cartelle
            'Provo a cancellarle
            '-----------------------------------------------------------
            list.Reverse()
            ' The list was reversed in place, so folders are tried starting from the last files
            ' collected. TryToRemoveDirs walks upward from each one.
            For Each sFileName As String In list
                Dim sFolder As String = Path.GetDirectoryName(sFileName)
                ' TryToRemoveDirs counts backslashes to know where to stop, so it needs the path
                ' relative, starting at "prisania\".
                sFolder = AbsoluteToRelative(sFolder)
                ' Folders under prisania\XDrive are never pruned, even when deleting left them
                ' empty.
                If Not sFolder.StartsWith(String.Concat("prisania", _
                                                        IO.Path.DirectorySeparatorChar, "XDrive", _
                                                        IO.Path.DirectorySeparatorChar), _
                                          StringComparison.InvariantCultureIgnoreCase) Then
                    TryToRemoveDirs(sFolder)
                End If
            Next

            RepackageNotify(New RePackageEventArgs(RepackageState.JobRemoveEnded, _
                                                    MyResources.MSG_END_DELETING_FILE))
        Catch ex As Exception
            Message.WriteError(ex)
            RepackageNotify(New RePackageEventArgsError(ex, _
                            String.Format(MyResources.MSG_DELETE_SW_ERROR, _
                            m_MenuItem.Text)))
        End Try
    End Sub

    ''' <summary>
    ''' Removes empty folders from the given one upward, one level per pass. It stops at a folder
    ''' that is not empty, at a missing folder, or when only one backslash is left. Example:
    ''' "prisania\Bin\App\sub" tries "sub", then "App", and stops at "prisania\Bin", so the
    ''' top-level prisania folders are never removed.
    ''' </summary>
    Private Shared Sub TryToRemoveDirs(ByVal sNameFolder As String)
        ' Walk-up example: "prisania\Bin\App\sub" & ".txt" is "prisania\Bin\App\sub.txt", and its
        ' GetDirectoryName is "prisania\Bin\App". The loop ends when the first and last backslash
        ' are the same one.
        While sNameFolder.IndexOf("\") <> sNameFolder.LastIndexOf("\") AndAlso _
              IO.Directory.Exists(sNameFolder)
            Try
                'only empty folders are removed
                IO.Directory.Delete(sNameFolder, False)
            Catch ex As Exception
                ' A folder that still has content throws here. That ends the walk, since its
                ' parents cannot be empty either.
                Exit While
            End Try
            'this last char is to walk up the directory structure
            sNameFolder = Path.GetDirectoryName(sNameFolder & ".txt")
        End While
    End Sub

#End Region

#Region "Helper functions"
    Private Sub Clear()
        treeZipFiles.Nodes.Clear()
        ' The root node's text is "prisania". TreeNode.FullPath uses "\" as separator, so a
        ' leaf's FullPath rebuilds the relative path, as in "prisania\Bin\App\app.exe".
        treeZipFiles.Nodes.Add("prisania\".Replace("\", ""))
    End Sub

    ''' <summary>
    ''' Inserts a file as a chain of nodes under the root, keyed by segment name so shared folders
    ''' merge. Example: "prisania\Bin\App\app.exe" splits into four parts; index 0 is the root and
    ''' is skipped, giving Bin, then App, then app.exe.
    ''' </summary>
    Private Sub AddFile(ByVal sNomFile As String, ByVal defaultChecked As Boolean)
        If Not IO.File.Exists(sNomFile) Then Exit Sub
        sNomFile = AbsoluteToRelative(sNomFile)
        Dim sStruct As String() = sNomFile.Split("\"c)
        Dim NewNode As TreeNode = treeZipFiles.Nodes(0)
        'Items(nPos) è il nome del file
        'il path comprende un folder ROOT che viene ignorato
        '-----------------------------------------------------------
        For nPos As Integer = 1 To sStruct.Length - 1
            If NewNode.Nodes.IndexOfKey(sStruct(nPos)) = -1 Then
                NewNode.Nodes.Add(sStruct(nPos), sStruct(nPos))
            End If
            NewNode.SelectedImageKey = IMG_KEY_FOLDER
            NewNode.ImageKey = IMG_KEY_FOLDER
            ' Every folder passed on the way takes defaultChecked, even if it was checked before.
            ' This matters only for display, since the list builders read leaves alone.
            NewNode.Checked = defaultChecked
            NewNode = NewNode.Nodes(sStruct(nPos))
        Next
        NewNode.SelectedImageKey = IMG_KEY_FILE
        NewNode.ImageKey = IMG_KEY_FILE
        NewNode.Checked = defaultChecked
        ' The Tag tells the list builders whether a checked leaf is one file or a folder whose
        ' contents must be enumerated.
        NewNode.Tag = "file"
    End Sub

    ''' <summary>
    ''' Walks the same way as AddFile, but the last node is a folder leaf whose files are listed
    ''' only when the zip or delete list is built. The callers pass folders returned by
    ''' GetDirectories, so existence is not checked here.
    ''' </summary>
    Private Sub AddFolder(ByVal sFolder As String, ByVal defaultChecked As Boolean)
        sFolder = AbsoluteToRelative(sFolder)
        Dim sStruct As String() = sFolder.Split("\"c)
        Dim NewNode As TreeNode = treeZipFiles.Nodes(0)
        'Items(nPos) è il nome del file
        'il path comprende un folder ROOT che viene ignorato
        '-----------------------------------------------------------
        For nPos As Integer = 1 To sStruct.Length - 1
            If NewNode.Nodes.IndexOfKey(sStruct(nPos)) = -1 Then
                NewNode.Nodes.Add(sStruct(nPos), sStruct(nPos))
            End If
            NewNode.SelectedImageKey = IMG_KEY_FOLDER
            NewNode.ImageKey = IMG_KEY_FOLDER
            NewNode = NewNode.Nodes(sStruct(nPos))
            ' Unlike AddFile, folders along the way are only ever switched on. Example: Lib stays
            ' checked once any Lib subfolder was added checked, even if a later one is unchecked.
            If NewNode.Checked = False And defaultChecked = True Then
                NewNode.Checked = True
            End If
        Next
        NewNode.SelectedImageKey = IMG_KEY_FOLDER
        NewNode.ImageKey = IMG_KEY_FOLDER
        NewNode.Checked = defaultChecked
        NewNode.Tag = "folder"
    End Sub

    ''' <summary>
    ''' Applies a worker's report on the UI thread. It logs the message and, by state, locks the
    ''' controls, moves the progress bar, shows the result, chains removal after export, or restores
    ''' the controls after an error.
    ''' </summary>
    Private Sub RepackageNotify(ByVal e As RePackageEventArgs)
        'InvokeRequired required compares the thread ID of the
        'calling thread to the thread ID of the creating thread.
        'If these threads are different, it returns true.
        If Me.InvokeRequired Then
            ' BeginInvoke does not wait, so the worker keeps going. The reports run later on the
            ' UI thread in the order they were posted.
            Me.BeginInvoke(RepackageNotifyCallBack, New Object() {e})
        Else
            ' The "\§" marker is replaced with a space so each report fits on one log line.
            lsbLogJob.Items.Add(e.Message.Replace("\§", " "))
            lsbLogJob.SelectedIndex = lsbLogJob.Items.Count - 1
            Select Case e.State
                Case RepackageState.JobStart
                    treeZipFiles.Enabled = False
                    btnOk.Enabled = False
                    btnCancel.Enabled = False
                    chkExportBeforeRemove.Enabled = False
                    ' Every JobStart sent in this class is a RePackageEventArgsStart, so the cast
                    ' holds.
                    tssProgressBar.Maximum = DirectCast(e, RePackageEventArgsStart).Cycle
                    tssProgressBar.Value = 0
                    tssMessageStatus.Text = e.Message
                Case RepackageState.JobStep
                    ' One step per listed file, so the bar reaches Cycle when the last file is
                    ' done.
                    tssProgressBar.Value += 1
                Case RepackageState.JobZipEnded
                    '--------------------------------------------------------------------------
                    'condizione che verifica se esporto o se cancello il pacchetto
                    '--------------------------------------------------------------------------
                    chkSaveProperty.Enabled = False
                    ' In Remove mode the zip was the export-before-remove step, so deletion is
                    ' queued now. The buttons stay disabled until JobRemoveEnded.
                    If Me.m_CurrentMode = Mode.Export Then
                        Dim sMsg As String = String.Format(MyResources.MSG_ZIP_FILE_CREATED, m_ZipFileName)
                        tssMessageStatus.Text = sMsg
                        If Message.ConfirmYesNo(sMsg & "\§" & _
                                                MyResources.MSG_OPEN_DESTINATION_FOLDER, _
                                                "MSG_ZIP_FILE_CREATED", "", Utility.Window.eSysIcons.Question) Then
                            Utility.Shell.OpenFolder(IO.Path.GetDirectoryName(m_ZipFileName), FormWindowState.Normal)
                        End If
                        btnCancel.Enabled = True
                    Else
                        Threading.ThreadPool.QueueUserWorkItem(AddressOf thRemovePackage, Nothing)
                    End If
                Case RepackageState.JobRemoveEnded
                    'remove item from treeview
                    '--------------------------------------------------------------------------
                    m_Form.SilentDelete(m_TargetTreeNode)
                    Dim sMsg As String = String.Format(MyResources.MSG_ITEM_REMOVED, m_MenuItem.Text)
                    tssMessageStatus.Text = sMsg
                    Message.MsgBoxInformation(Me, sMsg, "")
                    btnCancel.Enabled = True
                Case RepackageState.JobError
                    ' After an error the tree, the buttons and the options are enabled again, so
                    ' the user can retry or close.
                    Message.MsgBoxError(e.Message, DirectCast(e, RePackageEventArgsError).ex)
                    treeZipFiles.Enabled = True
                    btnOk.Enabled = True
                    btnCancel.Enabled = True
                    chkExportBeforeRemove.Enabled = True
                    chkSaveProperty.Enabled = True
            End Select
        End If
    End Sub

#End Region

#Region "Remove list files"

    ''' <summary>
    ''' Collects the paths to delete from the checked leaves, starting at the root.
    ''' </summary>
    Private Function CreateRemoveFilesList() As List(Of String)
        Dim list As New List(Of String)
        Dim root As TreeNode = treeZipFiles.Nodes(0)
        _CreateRemoveFilesList(root, list)
        Return list
    End Function

    Private Sub _CreateRemoveFilesList(ByVal oNode As TreeNode, ByVal list As List(Of String))
        ' Only leaves are read. A parent's check counts only because SetBranchCheck copied it down
        ' to the children.
        If oNode.Nodes.Count > 0 Then
            For Each item As TreeNode In oNode.Nodes
                _CreateRemoveFilesList(item, list)
            Next
        Else
            If oNode.Checked Then
                If CStr(oNode.Tag) = "folder" Then
                    ' FullPath is relative, such as "prisania\Bin\App\data". Directory.Exists and
                    ' GetFiles resolve it against the current directory, and GetFiles returns full
                    ' paths.
                    If Directory.Exists(oNode.FullPath) Then
                        For Each file As String In _
                            My.Computer.FileSystem.GetFiles(oNode.FullPath, _
                                                            FileIO.SearchOption.SearchAllSubDirectories, "*.*")
                            list.Add(file)
                        Next
                    End If
                Else
                    ' Single-file leaves are turned into absolute paths, like the folder results
                    ' above.
                    list.Add(RelativeToAbsolute(oNode.FullPath))
                End If
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Lists the checked files, then adds two generated files under Readme in the zip: the
    ''' description, when there is one, and the menu item's properties.
    ''' </summary>
    Private Function CreateZipList() As List(Of FileToZip)
        Dim list As New List(Of FileToZip)
        Dim root As TreeNode = treeZipFiles.Nodes(0)
        _CreateZipList(root, list)

        If Not String.IsNullOrEmpty(m_MenuItem.Description) Then
            ' An empty or missing description adds no Readme\wpp_description.txt entry.
            Dim tempAbstractFile As String = GetTempFile()
            My.Computer.FileSystem.WriteAllText(tempAbstractFile, m_MenuItem.Description, False)
            list.Add(New FileToZip(tempAbstractFile, "Readme\wpp_description.txt"))
        End If

        Dim tempPropertyFile As String = GetTempFile()
        ' WriteToIni receives the negation of chkSaveProperty.Checked.
        m_MenuItem.WriteToIni(tempPropertyFile, Not chkSaveProperty.Checked)
        ' These names are already inside the zip layout and start with neither the base folder nor
        ' xdrive, so thCreatePackage leaves them as they are.
        list.Add(New FileToZip(tempPropertyFile, "Readme\wpp_property.ini"))

        Return list
    End Function

    Private Sub _CreateZipList(ByVal oNode As TreeNode, ByVal list As List(Of FileToZip))
        If oNode.Nodes.Count > 0 Then
            For Each item As TreeNode In oNode.Nodes
                _CreateZipList(item, list)
            Next
        Else
            If oNode.Checked Then
                If CStr(oNode.Tag) = "folder" Then
                    If Directory.Exists(oNode.FullPath) Then
                        For Each file As String In _
                            My.Computer.FileSystem.GetFiles(oNode.FullPath, _
                                                            FileIO.SearchOption.SearchAllSubDirectories, "*.*")
                            'make relative to absolute file
                            'relative needed for zip creation
                            list.Add(New FileToZip(file))
                        Next
                    End If
                Else
                    ' Cache paths are filtered only for single-file leaves. Folder leaves come
                    ' from AddFolder, which in export is called only for Lib.
                    Dim path As String = RelativeToAbsolute(oNode.FullPath)
                    'in export mode cache folder must be ignored
                    'cache is for temporary file and downloading cache MUST NOT
                    'be transferred along with other software
                    If Not IsWppPath(path, WppFolder.Cache) Then
                        list.Add(New FileToZip(path))
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub ExploreFolder(ByVal sFolder As String, ByVal defaultChecked As Boolean)
        ' Recursively adds every file of an existing folder. A missing folder adds nothing here.
        If Directory.Exists(sFolder) Then
            For Each File As String In My.Computer.FileSystem.GetFiles(sFolder, _
                FileIO.SearchOption.SearchAllSubDirectories, "*.*")
                AddFile(File, defaultChecked)
            Next
        End If
        ' Under Mono a relative path with backslashes is the name of one file in the suite folder:
        ' the files of the folder are the names that start with it.
        If IO.Path.DirectorySeparatorChar <> "\"c Then
            ' Example: "prisania/Bin/App" gives the pattern "prisania\Bin\App\*" searched in
            ' CurrentDir.
            For Each File As String In Directory.GetFiles(CurrentDir, sFolder.Replace(IO.Path.DirectorySeparatorChar, "\"c) & "\*")
                AddFile(File, defaultChecked)
            Next
        End If
    End Sub

    Private Sub treeZipFiles_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treeZipFiles.AfterCheck
        ' Only user clicks and keys propagate to the subtree. The Checked changes made by
        ' SetBranchCheck come with another action and are skipped.
        If e.Action = TreeViewAction.ByKeyboard OrElse e.Action = TreeViewAction.ByMouse Then
            Dim value As Boolean = e.Node.Checked
            SetBranchCheck(value, e.Node)
        End If
    End Sub

    Private Sub frmFilesList_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'Se l'applicazione è chiusa prima della fine dell'elaborazione
        '----------------------------------------------------------------
        Globals.Forms.Remove(Me)
    End Sub

    Private Sub frmFilesList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Registered on Load and removed on FormClosed, so Globals.Forms holds this form only
        ' while it is open.
        Globals.Forms.Add(Me)
    End Sub

    Private Sub chkExportBeforeRemove_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkExportBeforeRemove.CheckedChanged
        ' Keeping user data or libraries and saving properties are offered only when exporting
        ' first. Unchecking clears them, so a plain removal deletes those branches too.
        chkPreserveUserFolder.Enabled = Me.chkExportBeforeRemove.Checked
        chkLeaveLibs.Enabled = Me.chkExportBeforeRemove.Checked
        chkSaveProperty.Enabled = Me.chkExportBeforeRemove.Checked
        chkSaveProperty.Checked = Me.chkExportBeforeRemove.Checked
        If Not chkExportBeforeRemove.Checked Then
            chkPreserveUserFolder.Checked = False
            chkLeaveLibs.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Pixel gap between the option checkboxes in the Remove layout built by Start.
    ''' </summary>
    Private Const SPACE_GAP As Integer = 30

    Private m_MenuItem As Data.Mnu.MenuItem
    Private m_ZipFileName As String
    Private m_CurrentMode As Mode
    Private m_CurrentAppName As String
    Private m_Form As frmMain
    ''' <summary>
    ''' The main-menu node selected when Start ran. It is removed through m_Form once deletion ends.
    ''' </summary>
    Private m_TargetTreeNode As TreeNode
    'Required for thread safe
    '--------------------------------------------------------------------------------------------------
    Private RepackageNotifyCallBack As New RepackageNotify_Callback(AddressOf RepackageNotify)
    Private SetBranchCheckCallBack As New SetBranchCheck_Callback(AddressOf SetBranchCheck)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        tssMessageStatus.Text = ""
        tssMode.Text = ""
        tssTargetName.Text = ""
        Utility.ResourceManagerLite.ManageResource(Me)
        ' Add any initialization after the InitializeComponent() call.
        ImageList1.Images.Add(IMG_KEY_FOLDER, My.Resources.IMG_PINK_CLOSE_FOLDER)
        ImageList1.Images.Add(IMG_KEY_FILE, My.Resources.IMG_GENERIC_FILE)
    End Sub

End Class
