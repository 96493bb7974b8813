' A modal dialog that edits one menu entry. It shows a clone of the entry and copies the edits
' back only when the user confirms. The link text sets the link type, and that type decides which
' fields the form enables. Before saving, the form checks for a hotkey clash by passing itself to
' a walk over the whole menu, so the walk calls back into the form for each node and leaf. On the
' association tab, one of two controller objects writes file associations to the primary or
' alternative section, and these writes happen at once. Protocol handlers are written only on OK,
' and only if the protocol tab was opened.
Imports peldeVio.Utility.Window
Imports peldeVio.Data
Imports peldeVio.Data.Config
Imports peldeVio.Data.Mnu
Imports peldeVio.Controller
Imports System.IO
''' <summary>
''' The form implements the menu explorer interface so that IsHotKeyUsed can pass the form itself to
''' the menu walk and collect a result in m_HotKeyUsed.
''' </summary>
Public Class frmProgram
    Implements Data.Mnu.IMenuExplorer

#Region "Private Classes"
    ''' <summary>
    ''' Base for two controllers that share the same steps but read and write different config maps.
    ''' The form switches m_AssociationController between them. m_Form lets each controller read the
    ''' link text box and change the extension list on the form.
    ''' </summary>
    Private MustInherit Class AssociationConstrollerState
        Protected m_Form As frmProgram
        Public MustOverride Sub LoadList()
        ''' <summary>
        ''' Default indexed property keyed by extension, with no leading dot. It reads or writes the
        ''' program stored for that extension in the controller's own config section.
        ''' </summary>
        Default Public MustOverride Property AssociatedProgram(ByVal ext As String) As String
        Public MustOverride Sub ImportFromCAFE()
        Public MustOverride Sub AddEstensionToProgram(ByVal ext As String, ByVal pgm As String)
    End Class
    Private Class AssociationControllerPrimary
        Inherits AssociationConstrollerState
        Public Sub New(ByVal f As frmProgram)
            m_Form = f
        End Sub

        ''' <summary>
        ''' Refills the list with every extension whose stored program equals the current link text
        ''' exactly. Each extension is shown in lowercase, which matches the lowercase check in
        ''' AddEstensionToProgram.
        ''' </summary>
        Public Overrides Sub LoadList()
            m_Form.lisExtensions.Items.Clear()
            For Each ext As String In COptions.AssociatedExtension
                Dim pgm As String = COptions.AssociatedProgram(ext)
                If pgm = m_Form.txtProgramLink.Text Then
                    m_Form.lisExtensions.Items.Add(ext.ToLower)
                End If
            Next
        End Sub
        Default Public Overrides Property AssociatedProgram(ByVal ext As String) As String
            Get
                Return COptions.AssociatedProgram(ext)
            End Get
            Set(ByVal value As String)
                COptions.AssociatedProgram(ext) = value
            End Set
        End Property

        ''' <summary>
        ''' Imports the extensions from the ini "Associations" section whose program has the same
        ''' file name as the link, ignoring case. For example, an ini value of "apps\Foo.exe"
        ''' matches a link of "Bin\foo.exe", because both file names become "foo.exe".
        ''' </summary>
        Public Overrides Sub ImportFromCAFE()
            Dim sCAFEINI As String = Path.Combine(Globals.CurrentDir, "prisania\Bin\cafe\cafe.ini")
            Dim CafeIni As New Utility.IniFile(sCAFEINI)
            Dim PgmName As String = Path.GetFileName(m_Form.txtProgramLink.Text)
            For Each ext As String In CafeIni.GetKeys("Associations")
                Dim cafepgm As String = Path.GetFileName(CafeIni("Associations", ext))
                If cafepgm.ToLower = PgmName.ToLower Then
                    Me.AddEstensionToProgram(ext, m_Form.txtProgramLink.Text)
                End If
            Next
        End Sub
        ''' <summary>
        ''' Lowercases the extension first so that the check against the list, the stored key and
        ''' the shown item all use the same form. If the extension is already listed, nothing is
        ''' written.
        ''' </summary>
        Public Overrides Sub AddEstensionToProgram(ByVal ext As String, ByVal pgm As String)
            ext = ext.ToLower

            For Each obj In m_Form.lisExtensions.Items
                Dim listExtendion As String = CType(obj, String)

                If listExtendion = ext Then
                    'This extension is already in the list
                    Return
                End If

            Next

            ' The config entry is written, and the association is registered with False for the
            ' primary section, before the extension appears in the list. These writes happen at
            ' once and do not wait for OK.
            Me.AssociatedProgram(ext) = pgm
            ProcessFileAssociation.Associate(ext, pgm, False)
            m_Form.lisExtensions.Items.Add(ext)
        End Sub
    End Class
    ''' <summary>
    ''' Mirror of the primary controller that uses the alternative config maps and the ini
    ''' "Alternative" section. It passes True to Associate.
    ''' </summary>
    Private Class AssociationControllerAlternative
        Inherits AssociationConstrollerState
        Public Sub New(ByVal f As frmProgram)
            m_Form = f
        End Sub

        Default Public Overrides Property AssociatedProgram(ByVal ext As String) As String
            Get
                Return COptions.AssociatedProgramAlt(ext)
            End Get
            Set(ByVal value As String)
                COptions.AssociatedProgramAlt(ext) = value
            End Set
        End Property
        ''' <summary>
        ''' Same filter as the primary list, applied to the alternative extension set.
        ''' </summary>
        Public Overrides Sub LoadList()
            m_Form.lisExtensions.Items.Clear()
            For Each ext As String In COptions.AssociatedExtensionAlt
                Dim pgm As String = COptions.AssociatedProgramAlt(ext)
                If pgm = m_Form.txtProgramLink.Text Then
                    m_Form.lisExtensions.Items.Add(ext.ToLower)
                End If
            Next

        End Sub
        ''' <summary>
        ''' Same import as the primary controller, read from the ini "Alternative" section.
        ''' </summary>
        Public Overrides Sub ImportFromCAFE()
            Dim sCAFEINI As String = Path.Combine(Globals.CurrentDir, "prisania\Bin\cafe\cafe.ini")
            Dim CafeIni As New Utility.IniFile(sCAFEINI)
            Dim PgmName As String = Path.GetFileName(m_Form.txtProgramLink.Text)
            For Each ext As String In CafeIni.GetKeys("Alternative")
                Dim cafepgm As String = Path.GetFileName(CafeIni("Alternative", ext))
                If cafepgm.ToLower = PgmName.ToLower Then
                    Me.AddEstensionToProgram(ext, m_Form.txtProgramLink.Text)
                End If
            Next
        End Sub
        ''' <summary>
        ''' Same duplicate check and write order as the primary controller, but it registers with
        ''' True and stores to the alternative map.
        ''' </summary>
        Public Overrides Sub AddEstensionToProgram(ByVal ext As String, ByVal pgm As String)
            ext = ext.ToLower

            For Each obj In m_Form.lisExtensions.Items
                Dim listExtendion As String = CType(obj, String)

                If listExtendion = ext Then
                    'This extension is already in the list
                    Return
                End If

            Next

            Me.AssociatedProgram(ext) = pgm
            ProcessFileAssociation.Associate(ext, pgm, True)
            m_Form.lisExtensions.Items.Add(ext)
        End Sub
    End Class
#End Region
    ''' <summary>
    ''' This field is shared, so the last folder chosen in the program browser carries over to later
    ''' dialogs in the same session.
    ''' </summary>
    Private Shared m_LastProgramFolder As String = Path.Combine(Globals.CurrentDir, "prisania\Bin\")
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Utility.ResourceManagerLite.ManageResource(Me)

        ' The enum values are used as combo indexes in Datasource and btnOK_Click. This only works
        ' if the order of items in these resource lists matches the order of the enum values, and
        ' these items must be added before Datasource is set.
        cmbProgramAutorunMode.Items.AddRange(MyResources.LST_AUTOEXECUTE.Split(";"c))
        cmbProgramWindowState.Items.AddRange(MyResources.LST_WINDOW_STATE.Split(";"c))
        cmbProgramActionOnExe.Items.AddRange(MyResources.LST_ACTION_ON_EXE.Split(";"c))
    End Sub

    ''' <summary>
    ''' The dialog works on a clone, so Cancel leaves oMenuItem untouched. On OK, Copy moves the
    ''' edited fields back into the original.
    ''' </summary>
    Public Shared Sub Edit(ByVal oMenuItem As MenuItem, ByVal Owner As Form)
        Dim form As New frmProgram
        form.Datasource = CType(oMenuItem.Clone(), Data.Mnu.MenuItem)
        If form.ShowDialog(Owner) = Windows.Forms.DialogResult.OK Then
            oMenuItem.Copy(form.Datasource)
        End If
        form.Dispose()
    End Sub

    Private m_MenuItem As MenuItem
    ''' <summary>
    ''' This flag is True for folder and URL links. It makes the browse button open the folder
    ''' picker instead of the file picker.
    ''' </summary>
    Private m_bFolderMode As Boolean = False
    ''' <summary>
    ''' Link type found from the link text. Datasource sets it, and it is reset each time the link
    ''' text is validated. EnableFields and mShowIfIsValidLink read it.
    ''' </summary>
    Private m_LinkType As MenuLinkType
    Public Property FolderMode() As Boolean
        Get
            Return m_bFolderMode
        End Get
        Set(ByVal Value As Boolean)
            m_bFolderMode = Value
        End Set
    End Property
    ''' <summary>
    ''' Turns the fields that apply only to executables on or off. When they are enabled, the fields
    ''' are refilled from the current link. When they are disabled, the fields are cleared, so
    ''' btnOK_Click never saves stale values for a non-executable.
    ''' </summary>
    Private Sub EnableFields(ByVal bEnabled As Boolean)
        lblOfProgramParameters.Enabled = bEnabled
        txtProgramParameters.Enabled = bEnabled
        lblOftxtOfficialWebSite.Enabled = bEnabled
        txtOfficialWebSite.Enabled = bEnabled
        lblOftxtSoftwareVersion.Enabled = bEnabled
        txtSoftwareVersion.Enabled = bEnabled
        fraListAssociation.Enabled = bEnabled
        fraAddAssociation.Enabled = bEnabled
        fraSectionAssociation.Enabled = bEnabled
        panProtocols.Enabled = bEnabled
        lblOftxtProgramWorkingDir.Enabled = bEnabled
        txtProgramWorkingDir.Enabled = bEnabled
        chkSendTo.Enabled = bEnabled
        chkIgnoreUpgradesAlert.Enabled = bEnabled
        txtWppURL.Enabled = bEnabled
        lblOfTxtWppURL.Enabled = bEnabled
        ' This checkbox follows a different rule. It is enabled only for document links, whatever
        ' bEnabled is.
        chkAssociationsPriority.Enabled = (m_LinkType = MenuLinkType.Document)
        If (bEnabled) Then
            ' A throwaway MenuItem is given the current link so that its website, version and
            ' update URL properties can be read for that link without touching the item being
            ' edited.
            Dim oDummy As New MenuItem("Dummy")
            oDummy.Link = txtProgramLink.Text
            txtOfficialWebSite.Text = oDummy.OfficialWebSite
            txtSoftwareVersion.Text = oDummy.SoftwareVersion
            txtWppURL.Text = oDummy.WppURL
        Else
            txtOfficialWebSite.Text = ""
            txtSoftwareVersion.Text = ""
            txtWppURL.Text = ""
            chkSendTo.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Assigning this property fills every control from the item. IsChanged is reset first, so the
    ''' item starts clean whatever its earlier state was.
    ''' </summary>
    Public Property Datasource() As MenuItem
        Get
            Return m_MenuItem
        End Get
        Set(ByVal Value As MenuItem)
            m_MenuItem = Value
            m_MenuItem.IsChanged = False
            With m_MenuItem
                m_LinkType = .LinkType
                txtProgramName.Text = .Text
                txtProgramIcon.Text = .IconSourcePath
                txtProgramDescription.Text = .Description
                txtProgramLink.Text = .Link
                txtProgramParameters.Text = .Parameters
                txtProgramWorkingDir.Text = .WorkingDir
                cmbProgramAutorunMode.SelectedIndex = CType(.AutorunMode, Integer)
                cmbProgramWindowState.SelectedIndex = CType(.WindowState, Integer)
                chkProgramHotKey.Checked = .HotKey
                cmbProgramHotKeyModifier.SelectedIndex = CType(.HotKeyModifier, Integer)
                cmbProgramHotKeyCode.SelectedIndex = CType(.HotKeyCode, Integer)
                cmbProgramActionOnExe.SelectedIndex = CType(.ActionOnExe, Integer)
                chkProgramAsAdmin.Checked = .AsAdmin
                chkProgramIsNotOnMRU.Checked = .IsNotOnMRU
                chkProgramShortcutDesktop.Checked = .ShortcutDesktop
                chkSendTo.Checked = .SendTo
                chkProgramHideSoftwareMenu.Checked = .HideSoftwareMenu
                chkIgnoreUpgradesAlert.Checked = .IgnoreUpgradesAlert
                chkAssociationsPriority.Checked = .AssociationsPriority

                ' These run after every control is filled, because EnableFields reloads the
                ' executable-only text boxes from the link text that was just set.
                EnableFields(m_LinkType = MenuLinkType.Executable)
                Me.FolderMode = (m_LinkType = MenuLinkType.Folder OrElse m_LinkType = MenuLinkType.Url)
                mShowIfIsValidLink()
            End With

        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ChkForm() Then
            Dim oMenuItem As MenuItem = Datasource
            Dim bSetIcon As Boolean = False
            With oMenuItem
                ' A new icon is fetched only when the icon source or the link changed, or when no
                ' icon is loaded. For example, renaming the entry alone keeps the cached icon.
                If .IconSourcePath <> txtProgramIcon.Text Or .Link <> txtProgramLink.Text OrElse .Icon Is Nothing Then
                    bSetIcon = True
                End If

                .Text = txtProgramName.Text
                .IconSourcePath = txtProgramIcon.Text
                .Description = txtProgramDescription.Text
                .Link = txtProgramLink.Text
                .Parameters = txtProgramParameters.Text
                .WorkingDir = txtProgramWorkingDir.Text
                .AutorunMode = CType(cmbProgramAutorunMode.SelectedIndex, MenuAutorunMode)
                .WindowState = CType(cmbProgramWindowState.SelectedIndex, FormWindowState)
                .HotKey = chkProgramHotKey.Checked
                .HotKeyModifier = CType(cmbProgramHotKeyModifier.SelectedIndex, MenuHotKeyModifier)
                .HotKeyCode = CType(cmbProgramHotKeyCode.SelectedIndex, MenuHotKeyCode)
                .ActionOnExe = CType(cmbProgramActionOnExe.SelectedIndex, MenuActionOnExe)
                .AsAdmin = chkProgramAsAdmin.Checked
                .IsNotOnMRU = chkProgramIsNotOnMRU.Checked
                .ShortcutDesktop = chkProgramShortcutDesktop.Checked
                .SendTo = chkSendTo.Checked
                .HideSoftwareMenu = chkProgramHideSoftwareMenu.Checked
                .IgnoreUpgradesAlert = chkIgnoreUpgradesAlert.Checked
                .AssociationsPriority = chkAssociationsPriority.Checked

                ' For non-executables the icon cache path and the parameters are cleared, so no
                ' leftover executable settings stay on a document, folder or URL entry.
                If (.LinkType = MenuLinkType.Executable) Then
                    .OfficialWebSite = txtOfficialWebSite.Text
                    .SoftwareVersion = txtSoftwareVersion.Text
                    .WppURL = txtWppURL.Text
                Else
                    .IconCachePath = ""
                    .Parameters = ""
                End If
                If bSetIcon Then
                    ' Icon is set to Nothing before the update, so a failed update leaves no icon
                    ' at all. The Catch clears it again for the same reason.
                    Try
                        .Icon = Nothing
                        Controller.IconCacher.Istance.UpdateIcon(m_MenuItem)
                    Catch ex As Exception
                        .Icon = Nothing
                    End Try

                End If
            End With

            ' Protocol settings are applied on OK, after validation, using the final link text.
            ' The protocol boxes are loaded only when their tab is shown; unloaded, they would
            ' clear a protocol this link holds.
            If m_bProtocolsLoaded Then
                makeMailToChanges()
                makeHttpChanges()
                makeFtpChanges()
            End If

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Runs the checks in a fixed order: name, hotkey clash, link present, link valid. Only the
    ''' first failure is shown. Each failure is thrown as an ApplicationException and caught here to
    ''' show the message and return False. Any other exception type is not caught.
    ''' </summary>
    Private Function ChkForm() As Boolean
        Try

            If String.IsNullOrEmpty(txtProgramName.Text) Then
                Throw New ApplicationException(MyResources.MSG_NAME_NOT_INSERTED)
            End If
            ' The hotkey clash check walks the whole menu, so it runs only when a hotkey is turned
            ' on.
            If chkProgramHotKey.Checked AndAlso IsHotKeyUsed() Then
                Throw New ApplicationException(MyResources.MSG_UNABLE_USE_THIS_HOTKEY)
            End If
            If String.IsNullOrEmpty(txtProgramLink.Text) Then
                Throw New ApplicationException(MyResources.MSG_LINK_NOT_INSERTED)
            End If
            If Not CheckValidLink() Then
                Throw New ApplicationException(MyResources.MSG_INVALID_LINK)
            End If
            Return True
        Catch exApp As ApplicationException
            Globals.Message.MsgBoxExclamation(Me, exApp.Message, Me.Text)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Tries three checks in turn and accepts the link on the first success: a URI, a path as
    ''' typed, and a path made absolute from the program's base. An exception while making the path
    ''' absolute counts as an invalid link.
    ''' </summary>
    Private Function CheckValidLink() As Boolean
        Dim bOK As Boolean = peldeVio.Utility.Validation.IsValidUri(txtProgramLink.Text)
        If Not bOK Then
            bOK = peldeVio.Utility.Validation.IsValidPath(txtProgramLink.Text)
        End If
        If Not bOK Then
            Try
                bOK = peldeVio.Utility.Validation.IsValidPath(Globals.RelativeToAbsolute(txtProgramLink.Text))
            Catch ex As Exception
                'Error accessing the path: we've an invalid link
                bOK = False
            End Try

        End If
        Return bOK
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOpenIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenIcon.Click
        ' The filter string uses the dialog's pattern of description|patterns. Here one entry
        ' lists both .ico and .exe.
        opfDialog.Filter = MyResources.DES_FILES_SUPPORTED & " (*.ico;*.exe)|*.ico;*.exe"
        opfDialog.DefaultExt = "exe"
        opfDialog.CheckFileExists = True
        opfDialog.RestoreDirectory = True
        opfDialog.FileName = ""
        ' With no icon set, the dialog opens at a relative folder. Otherwise it opens in the
        ' folder of the current icon, made absolute.
        If String.IsNullOrEmpty(txtProgramIcon.Text) Then
            opfDialog.InitialDirectory = "prisania\Cache\prisania_launcher\"
        Else
            opfDialog.InitialDirectory = Path.GetDirectoryName(Globals.RelativeToAbsolute(txtProgramIcon.Text))
        End If
        Select Case opfDialog.ShowDialog
            Case System.Windows.Forms.DialogResult.OK
                txtProgramIcon.Text = Globals.AbsoluteToRelative(opfDialog.FileName)
            Case System.Windows.Forms.DialogResult.Cancel
            Case System.Windows.Forms.DialogResult.Abort
        End Select
    End Sub

    ''' <summary>
    ''' One handler serves three controls, and the sender chooses the picker. The main button
    ''' follows FolderMode, and the two menu items force the folder picker or the file picker.
    ''' </summary>
    Private Sub btnOpenExecutable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmDocumentsBrowse.Click, tsmFolderBrowse.Click, btnOpenExecutable.Click
        Dim bFolderSw As Boolean = False
        Select Case True
            Case sender Is btnOpenExecutable
                bFolderSw = Me.FolderMode
            Case sender Is tsmFolderBrowse
                bFolderSw = True
            Case sender Is tsmDocumentsBrowse
                bFolderSw = False
        End Select

        If Not bFolderSw Then
            ' Builds a filter made of description|pattern pairs joined by "|". Each pattern comes
            ' from config, with the literal as the fallback. For example, the first pair is the
            ' executables label, "|", then "*.exe" unless config gives another pattern. Each
            ' custom document type uses its own name both as the label and as the config key.
            Dim sb As New System.Text.StringBuilder
            sb.Append(MyResources.DES_TYPE_EXECUTABLES)
            sb.Append("|")
            sb.Append(COptions.GetDocumentWildCard("Executables", "*.exe"))

            sb.Append("|")
            sb.Append(MyResources.DES_TYPE_TEXT_DOCUMENT)
            sb.Append("|")
            sb.Append(COptions.GetDocumentWildCard("Text", "*.TXT;*.DOC?;*.ODT;*.SXW;*.RTF;*.SDW;*.HTM?;*.PDF"))

            sb.Append("|")
            sb.Append(MyResources.DES_TYPE_SHEET_DOCUMENT)
            sb.Append("|")
            sb.Append(COptions.GetDocumentWildCard("Sheets", "*.XLS;*.XLC;*.XLM;*.XLW;*.XLT; *.ODS;*.OTS;*.SXC;*.STC"))

            sb.Append("|")
            sb.Append(MyResources.DES_TYPE_PRESENTATIONS)
            sb.Append("|")
            sb.Append(COptions.GetDocumentWildCard("Presentations", "*.ODP;*.OTP;*.SXI;*.STI; *.PPT;*.PPS;*.PPTM;*.PPTX"))

            For Each sElem As String In COptions.CustomDocumentTypes
                sb.Append("|")
                sb.Append(sElem)
                sb.Append("|")
                sb.Append(COptions.GetCustomDocumentWildCard(sElem, "*.*"))
            Next
            sb.Append("|")
            sb.Append(MyResources.DES_TYPE_ALL)
            sb.Append("|")
            sb.Append(COptions.GetDocumentWildCard("AllFiles", "*.*"))

            opfDialog.Filter = sb.ToString
            opfDialog.DefaultExt = "exe"
            opfDialog.CheckFileExists = True
            opfDialog.RestoreDirectory = True
            opfDialog.FileName = ""
            ' Opens in the folder of the current link when that folder exists. Otherwise it opens
            ' in the last folder chosen. mLinkAbsolute falls back to the base folder when the link
            ' cannot be resolved.
            If String.IsNullOrEmpty(txtProgramLink.Text) OrElse Not Directory.Exists(Path.GetDirectoryName(Me.mLinkAbsolute)) Then
                opfDialog.InitialDirectory = m_LastProgramFolder
            Else
                opfDialog.InitialDirectory = Path.GetDirectoryName(Me.mLinkAbsolute)
            End If
            Select Case opfDialog.ShowDialog
                Case System.Windows.Forms.DialogResult.OK

                    ' Remembers the absolute folder, but stores the link relative. The entry's
                    ' name is replaced only while it still starts with "New Program", so a name
                    ' the user typed is kept.
                    m_LastProgramFolder = Path.GetDirectoryName(opfDialog.FileName)
                    txtProgramLink.Text = Globals.AbsoluteToRelative(opfDialog.FileName)
                    If txtProgramName.Text.StartsWith("New Program") Then
                        txtProgramName.Text = Path.GetFileNameWithoutExtension(opfDialog.FileName)
                    End If
                    ' Setting Text from code does not raise Validated, so the handler is called by
                    ' hand to update the link type, the enabled fields and the link colour.
                    txtProgramLink_Validated(txtProgramLink, New EventArgs)
                Case System.Windows.Forms.DialogResult.Cancel
                Case System.Windows.Forms.DialogResult.Abort
            End Select
        Else

            ' The folder picker starts at the base folder unless the current link passes
            ' CheckValidLink.
            If String.IsNullOrEmpty(txtProgramLink.Text) OrElse Not CheckValidLink() Then
                flbDialog.SelectedPath = Globals.CurrentDir
            Else
                flbDialog.SelectedPath = Me.mLinkAbsolute
            End If
            Dim res As System.Windows.Forms.DialogResult = flbDialog.ShowDialog
            If res = System.Windows.Forms.DialogResult.OK Then
                txtProgramLink.Text = Globals.AbsoluteToRelative(flbDialog.SelectedPath)
                txtProgramLink_Validated(txtProgramLink, New EventArgs)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The working folder is stored relative and made absolute only to seed the picker.
    ''' </summary>
    Private Sub btnOpenWorkingFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenWorkingFolder.Click
        If String.IsNullOrEmpty(txtProgramWorkingDir.Text) Then
            flbDialog.SelectedPath = Globals.CurrentDir
        Else
            flbDialog.SelectedPath = Globals.RelativeToAbsolute(txtProgramWorkingDir.Text)
        End If
        Dim res As System.Windows.Forms.DialogResult = flbDialog.ShowDialog
        If res = System.Windows.Forms.DialogResult.OK Then
            txtProgramWorkingDir.Text = Globals.AbsoluteToRelative(flbDialog.SelectedPath)
        End If
    End Sub

    Private Sub frmProgram_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TabProperty.TabIndex = 0
        ' Calls the handler by hand so that the hotkey combos match the checkbox even when
        ' Datasource left Checked unchanged and raised no event.
        chkProgramHotKey_CheckedChanged(chkProgramHotKey, New EventArgs)
    End Sub

    Private Sub chkProgramHotKey_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProgramHotKey.CheckedChanged
        cmbProgramHotKeyCode.Enabled = chkProgramHotKey.Checked
        cmbProgramHotKeyModifier.Enabled = chkProgramHotKey.Checked
    End Sub

    ''' <summary>
    ''' Clears the flag, then walks the full menu from depth 0 with this form as the explorer.
    ''' EntryOnLeaf sets the flag when it finds a clash, and the result is read after the walk
    ''' returns.
    ''' </summary>
    Private Function IsHotKeyUsed() As Boolean
        m_HotKeyUsed = False
        My.Forms.frmMain.Provider.GetMenu.Explore(0, Me)
        Return m_HotKeyUsed
    End Function

    Private m_HotKeyUsed As Boolean

    ''' <summary>
    ''' A clash is another item, with a different Key from the one being edited, that has its hotkey
    ''' on and the same code and modifier indexes as the combos now show. Comparing against the
    ''' combos checks the unsaved choice. Once a clash is found, later leaves are skipped.
    ''' </summary>
    Public Sub EntryOnLeaf(ByVal depth As Integer, ByVal itemLeaf As Data.Mnu.MenuLeaf) Implements Data.Mnu.IMenuExplorer.EntryOnLeaf
        If itemLeaf.LeafType = MenuLeafType.Item Then
            Dim Pgm As Data.Mnu.MenuItem = CType(itemLeaf, Data.Mnu.MenuItem)
            If Not m_HotKeyUsed Then
                If Pgm.HotKey AndAlso Pgm.Key <> m_MenuItem.Key AndAlso CInt(Pgm.HotKeyCode) = cmbProgramHotKeyCode.SelectedIndex AndAlso CInt(Pgm.HotKeyModifier) = cmbProgramHotKeyModifier.SelectedIndex Then
                    m_HotKeyUsed = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The interface requires these node callbacks. Hotkey checking needs only leaves, so the node
    ''' callbacks do nothing.
    ''' </summary>
    Public Sub EntryOnNode(ByVal depth As Integer, ByVal item As Data.Mnu.MenuNode) Implements Data.Mnu.IMenuExplorer.EntryOnNode

    End Sub
    Public Sub ExitOnNode(ByVal depth As Integer, ByVal item As Data.Mnu.MenuNode) Implements Data.Mnu.IMenuExplorer.ExitOnNode

    End Sub

    Private Sub TabProperty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabProperty.SelectedIndexChanged
        Try
            With TabProperty
                If .SelectedIndex <> -1 Then
                    Select Case True
                        ' Association edits are written at once, not on OK, and Cancel is disabled
                        ' while this tab is shown. The list is loaded only the first time this
                        ' form shows the tab; later loads happen when the section option is
                        ' clicked.
                        Case .TabPages(.SelectedIndex) Is TabAssociation
                            btnCancel.Enabled = False
                            Static bInitialized As Boolean = False
                            If Not bInitialized Then
                                m_AssociationController.LoadList()
                                bInitialized = True
                            End If

                            ' Importing is offered only when the ini file exists under the base
                            ' folder.
                            Dim sCAFEINI As String = Path.Combine(Globals.CurrentDir, "prisania\Bin\cafe\cafe.ini")
                            btnImportCAFE.Enabled = File.Exists(sCAFEINI)

                        ' The protocol boxes are reloaded from config each time this tab is shown.
                        ' Setting Checked raises the CheckedChanged handlers first, and then the
                        ' command text is overwritten with the stored command for this link.
                        ' m_bProtocolsLoaded lets btnOK_Click apply these boxes.
                        Case .TabPages(.SelectedIndex) Is TabProtocol
                            btnCancel.Enabled = False
                            chkMailToActive.Checked = (peldeVio.Data.Config.COptions.Mailto = txtProgramLink.Text)
                            txtMailToCmd.Enabled = chkMailToActive.Checked
                            txtMailToCmd.Text = peldeVio.Data.Config.COptions.MailtoCommand(txtProgramLink.Text)


                            chkHttpActive.Checked = (peldeVio.Data.Config.COptions.HTTP = txtProgramLink.Text)
                            txtHttpCmd.Enabled = chkHttpActive.Checked
                            txtHttpCmd.Text = peldeVio.Data.Config.COptions.HTTPCommand(txtProgramLink.Text)

                            chkFtpActive.Checked = (peldeVio.Data.Config.COptions.FTP = txtProgramLink.Text)
                            txtFtpCmd.Enabled = chkFtpActive.Checked
                            txtFtpCmd.Text = peldeVio.Data.Config.COptions.FTPCommand(txtProgramLink.Text)
                            m_bProtocolsLoaded = True
                        Case Else
                            btnCancel.Enabled = True
                    End Select
                End If
            End With
        Catch ex As Exception
            Utility.Message.MsgBoxError("frmProgram:TabProperty_SelectedIndexChanged", ex)
        End Try
    End Sub

    Private Sub chkIgnoreUpgradesAlert_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIgnoreUpgradesAlert.CheckedChanged
        txtWppURL.Enabled = Not chkIgnoreUpgradesAlert.Checked
    End Sub

    ''' <summary>
    ''' Control keys such as backspace always pass. Other characters are blocked if they are invalid
    ''' in file names or paths, but "\", "/", ":" and "?" are let through so that paths and URLs can
    ''' be typed. For example, "*" and "|" are rejected, while ":" is accepted.
    ''' </summary>
    Private Sub txtProgramLink_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProgramLink.KeyPress
        Dim bIsInvalid As Boolean = False
        If Not Char.IsControl(e.KeyChar) Then
            For Each car As Char In Path.GetInvalidFileNameChars
                Select Case car
                    Case "\"c, "/"c, ":"c, "?"c
                    Case Else
                        If (e.KeyChar = car) Then bIsInvalid = True
                End Select
            Next
            If Not bIsInvalid Then
                For Each car As Char In Path.GetInvalidPathChars
                    Select Case car
                        Case "\"c, "/"c
                        Case Else
                            If (e.KeyChar = car) Then bIsInvalid = True
                    End Select
                Next
            End If
            If bIsInvalid Then e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Works out the link type again from the text. If that throws, bIsExecutable stays False, so
    ''' the executable-only fields are disabled and cleared. m_LinkType then keeps its earlier
    ''' value.
    ''' </summary>
    Private Sub txtProgramLink_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProgramLink.Validated
        Dim bIsExecutable As Boolean = False
        Try
            m_LinkType = MenuLeaf.GetLinkType(txtProgramLink.Text)
            bIsExecutable = (m_LinkType = MenuLinkType.Executable)
            mShowIfIsValidLink()
        Catch ex As Exception
        End Try
        EnableFields(bIsExecutable)
    End Sub

    Private Sub txtProgramLink_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtProgramLink.DragDrop
        ' A drop is acted on only when DragOver chose Move, which it does only for file drops.
        ' Exactly one existing file is accepted, and it is stored relative.
        If e.Effect = DragDropEffects.Move AndAlso e.Data.GetDataPresent(DataFormats.FileDrop) Then

            Dim files() As String = e.Data.GetData(DataFormats.FileDrop)

            If files.Length = 1 AndAlso File.Exists(files(0)) Then
                txtProgramLink.Text = Globals.AbsoluteToRelative(files(0))
                txtProgramLink_Validated(txtProgramLink, New EventArgs)
            End If
        End If
    End Sub

    Private Sub txtProgramLink_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtProgramLink.DragOver
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub txtProgramIcon_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtProgramIcon.DragDrop
        If e.Effect = DragDropEffects.Move AndAlso e.Data.GetDataPresent(DataFormats.FileDrop) Then

            Dim files() As String = e.Data.GetData(DataFormats.FileDrop)

            If files.Length = 1 AndAlso File.Exists(files(0)) Then
                txtProgramIcon.Text = Globals.AbsoluteToRelative(files(0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Offers a Move only for a single file whose extension is exactly ".ico" or ".exe". The
    ''' comparison is case-sensitive.
    ''' </summary>
    Private Sub txtProgramIcon_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtProgramIcon.DragOver
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim files() As String = e.Data.GetData(DataFormats.FileDrop)

            If files.Length = 1 Then
                Dim ext As String = Path.GetExtension(files(0))
                If ext = ".ico" OrElse ext = ".exe" Then
                    e.Effect = DragDropEffects.Move
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Colours the link red or black. Executables and documents must exist as files, and folders as
    ''' directories, each checked on the text as typed. Every other type goes through
    ''' CheckValidLink.
    ''' </summary>
    Private Sub mShowIfIsValidLink()
        Select Case m_LinkType
            Case MenuLinkType.Executable, MenuLinkType.Document
                If File.Exists(txtProgramLink.Text) Then
                    txtProgramLink.ForeColor = Color.Black
                Else
                    txtProgramLink.ForeColor = Color.Red
                End If
            Case MenuLinkType.Folder
                If Directory.Exists(txtProgramLink.Text) Then
                    txtProgramLink.ForeColor = Color.Black
                Else
                    txtProgramLink.ForeColor = Color.Red
                End If

            Case Else
                If CheckValidLink() Then
                    txtProgramLink.ForeColor = Color.Black
                Else
                    txtProgramLink.ForeColor = Color.Red
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Never throws. If the link cannot be made absolute, it returns the base folder, which the
    ''' browse code uses as a safe starting folder.
    ''' </summary>
    Private Function mLinkAbsolute() As String
        Try
            Return Globals.RelativeToAbsolute(txtProgramLink.Text)
        Catch ex As Exception
            Return Globals.CurrentDir
        End Try
    End Function

#Region "File Association"
    ''' <summary>
    ''' Both controllers are made once for each form and receive this form. The primary one is
    ''' active until a section option is clicked.
    ''' </summary>
    Private ReadOnly m_AssociationControllerPrimary As AssociationConstrollerState = New AssociationControllerPrimary(Me)
    Private ReadOnly m_AssociationControllerAlternative As AssociationConstrollerState = New AssociationControllerAlternative(Me)
    Private m_AssociationController As AssociationConstrollerState = m_AssociationControllerPrimary

    ''' <summary>
    ''' Switches the active section and reloads the list, so the list always shows the section that
    ''' will receive later edits.
    ''' </summary>
    Private Sub optSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPrimarySection.Click, optAlternativeSection.Click
        Select Case True
            Case sender Is optPrimarySection
                m_AssociationController = m_AssociationControllerPrimary
            Case sender Is optAlternativeSection
                m_AssociationController = m_AssociationControllerAlternative
        End Select
        m_AssociationController.LoadList()
    End Sub

    Private Sub txtExtension_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtExtension.DragDrop
        If e.Effect = DragDropEffects.Move AndAlso e.Data.GetDataPresent(DataFormats.FileDrop) Then

            Dim files() As String = e.Data.GetData(DataFormats.FileDrop)

            If files.Length = 1 AndAlso File.Exists(files(0)) Then
                ' Only the extension of the dropped file is taken, with its leading dot.
                txtExtension.Text = Path.GetExtension(files(0))
            End If
        End If
    End Sub

    Private Sub txtExtension_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtExtension.DragOver
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub
    Private Sub txtExtension_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtExtension.TextChanged
        ' Associating needs the text to start with ".", because btnAssociate_Click strips the
        ' first character.
        btnAssociate.Enabled = txtExtension.Text.StartsWith(".")
    End Sub
    Private Sub btnBrowswExtension_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowswExtension.Click
        opfDialog.Filter = MyResources.DES_FILES_SUPPORTED & " (*.*)|*.*"
        opfDialog.CheckFileExists = True
        opfDialog.RestoreDirectory = True
        opfDialog.FileName = ""
        opfDialog.InitialDirectory = Path.Combine(Globals.CurrentDir, "prisania\Documents\")
        Select Case opfDialog.ShowDialog
            Case System.Windows.Forms.DialogResult.OK

                txtExtension.Text = Path.GetExtension(opfDialog.FileName)

            Case System.Windows.Forms.DialogResult.Cancel
            Case System.Windows.Forms.DialogResult.Abort

        End Select

    End Sub
    Private Sub btnAssociate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAssociate.Click

        ' Strips the dot, so ".TXT" becomes "TXT". AddEstensionToProgram then lowercases it to
        ' "txt". If any program is already stored for it, the user must confirm, and this includes
        ' the case where the stored program is this same link.
        Dim ext As String = txtExtension.Text.Substring(1)
        Dim PgmAssociated As String = m_AssociationController.AssociatedProgram(ext)
        If String.IsNullOrEmpty(PgmAssociated) OrElse Globals.Message.ConfirmYesNo(String.Format(MyResources.MSG_EXTENSION_ALREADY_ASSOCIATED, PgmAssociated), "", TabAssociation.Text, eSysIcons.Question) Then
            m_AssociationController.AddEstensionToProgram(ext, txtProgramLink.Text)
        End If


        ' Clearing the box also disables the button through TextChanged, whatever happened above.
        txtExtension.Text = ""
    End Sub

    Private Sub btnImportCAFE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportCAFE.Click
        m_AssociationController.ImportFromCAFE()
    End Sub

    Private Sub btnRemoveAssociation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAssociation.Click
        Try
            ' The loop runs from the last index down, so RemoveAt does not shift the indexes still
            ' to be visited. Any error ends the loop silently, and items already removed stay
            ' removed.
            For iter As Integer = lisExtensions.Items.Count - 1 To 0 Step -1
                If lisExtensions.GetSelected(iter) Then
                    Dim ext As String = lisExtensions.Items.Item(iter).ToString
                    ProcessFileAssociation.DeAssociate(ext)
                    m_AssociationController.AssociatedProgram(ext) = ""
                    lisExtensions.Items.RemoveAt(iter)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lisExtensions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lisExtensions.SelectedIndexChanged
        btnRemoveAssociation.Enabled = (lisExtensions.SelectedIndex > -1)
    End Sub
    ''' <summary>
    ''' Moves the extension from the active section to the other one. It is unregistered and cleared
    ''' here, then added through the other controller. That controller adds it to the same list box,
    ''' so the last item is removed again to leave the list showing only the active section.
    ''' </summary>
    Private Sub lisExtensions_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lisExtensions.DoubleClick
        If lisExtensions.SelectedIndex > -1 Then
            Dim ext As String = lisExtensions.Text
            ProcessFileAssociation.DeAssociate(ext)
            m_AssociationController.AssociatedProgram(ext) = ""
            lisExtensions.Items.RemoveAt(lisExtensions.SelectedIndex)

            Dim nextAssociationController As AssociationConstrollerState
            If m_AssociationController Is m_AssociationControllerPrimary Then
                nextAssociationController = m_AssociationControllerAlternative
            Else
                nextAssociationController = m_AssociationControllerPrimary
            End If
            nextAssociationController.AddEstensionToProgram(ext, txtProgramLink.Text)

            lisExtensions.Items.RemoveAt(lisExtensions.Items.Count - 1)
        End If
    End Sub
#End Region

#Region "Protocol Association"
    ''' <summary>
    ''' Set once the protocol tab has filled its boxes. btnOK_Click writes protocol settings only
    ''' when this is True.
    ''' </summary>
    Private m_bProtocolsLoaded As Boolean = False

    Private Sub chkMailToActive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMailToActive.CheckedChanged
        Dim pgm As String = Me.txtProgramLink.Text
        Dim sAssociatedPgm As String = Data.Config.COptions.Mailto
        ' If another program already holds the protocol, the user must confirm the takeover.
        ' Declining unchecks the box, which raises this handler again with Checked False.
        If chkMailToActive.Checked AndAlso sAssociatedPgm <> pgm AndAlso Not String.IsNullOrEmpty(sAssociatedPgm) AndAlso Not Globals.Message.ConfirmYesNo(String.Format(MyResources.MSG_PROTOCOL_ALREADY_ASSOCIATED, sAssociatedPgm), "", TabProtocol.Text, eSysIcons.Question) Then
            chkMailToActive.Checked = False
        End If

        txtMailToCmd.Enabled = chkMailToActive.Checked
        If txtMailToCmd.Enabled AndAlso String.IsNullOrEmpty(txtMailToCmd.Text) Then
            If Me.txtProgramLink.Text.ToLower.Contains("thunderbird") Then
                txtMailToCmd.Text = """$ASuite\" & pgm & """ -compose ""%1"""
            Else
                txtMailToCmd.Text = """$ASuite\" & pgm & """ <parameter> ""%1"""
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same takeover prompt and default template as mailto. The one HTTP command is later used for
    ''' both http and https.
    ''' </summary>
    Private Sub chkHttpActive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHttpActive.CheckedChanged
        Dim pgm As String = Me.txtProgramLink.Text
        Dim sAssociatedPgm As String = Data.Config.COptions.HTTP
        If chkHttpActive.Checked AndAlso sAssociatedPgm <> pgm AndAlso Not String.IsNullOrEmpty(sAssociatedPgm) AndAlso Not Globals.Message.ConfirmYesNo(String.Format(MyResources.MSG_PROTOCOL_ALREADY_ASSOCIATED, sAssociatedPgm), "", TabProtocol.Text, eSysIcons.Question) Then
            chkHttpActive.Checked = False
        End If

        txtHttpCmd.Enabled = chkHttpActive.Checked
        If txtHttpCmd.Enabled AndAlso String.IsNullOrEmpty(txtHttpCmd.Text) Then
            txtHttpCmd.Text = """$ASuite\" & pgm & """ ""%1"""

        End If

    End Sub
    ''' <summary>
    ''' Same takeover prompt and default template as mailto, for ftp.
    ''' </summary>
    Private Sub chkFtpActive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFtpActive.CheckedChanged
        Dim pgm As String = Me.txtProgramLink.Text
        Dim sAssociatedPgm As String = Data.Config.COptions.FTP
        If chkFtpActive.Checked AndAlso sAssociatedPgm <> pgm AndAlso Not String.IsNullOrEmpty(sAssociatedPgm) AndAlso Not Globals.Message.ConfirmYesNo(String.Format(MyResources.MSG_PROTOCOL_ALREADY_ASSOCIATED, sAssociatedPgm), "", TabProtocol.Text, eSysIcons.Question) Then
            chkFtpActive.Checked = False
        End If

        txtFtpCmd.Enabled = chkFtpActive.Checked
        If txtFtpCmd.Enabled AndAlso String.IsNullOrEmpty(txtFtpCmd.Text) Then
            txtFtpCmd.Text = """$ASuite\" & pgm & """ ""%1"""
        End If
    End Sub
    ''' <summary>
    ''' Three cases. If the box is checked, any other holder's registration is restored first, then
    ''' this link and its command are saved and registered. If the box is unchecked and this link
    ''' was the holder, the previous registration is restored and the holder is cleared. Otherwise
    ''' nothing changes. For example, unchecking for a program that never held mailto does nothing.
    ''' </summary>
    Private Sub makeMailToChanges()
        Dim pgm As String = Me.txtProgramLink.Text
        Dim sAssociatedPgm As String = Data.Config.COptions.Mailto
        If chkMailToActive.Checked Then
            If pgm <> sAssociatedPgm And Not String.IsNullOrEmpty(sAssociatedPgm) Then
                'Restore the previous associated program command
                ProcessFileAssociation.RestoreProtocol("mailto")
            End If
            'Save the new program 
            Data.Config.COptions.Mailto = Me.txtProgramLink.Text
            Data.Config.COptions.MailtoCurrentCommand = Me.txtMailToCmd.Text
            'And register the new program command
            ProcessFileAssociation.RegisterProtocol("mailto", Data.Config.COptions.MailtoCurrentCommand)

        ElseIf (pgm = sAssociatedPgm) Then
            'Restore the previous associated program command
            ProcessFileAssociation.RestoreProtocol("mailto")
            'and clear the config
            Data.Config.COptions.Mailto = ""
        End If
    End Sub

    ''' <summary>
    ''' Same three cases as mailto, with each restore and register done for both http and https.
    ''' </summary>
    Private Sub makeHttpChanges()
        Dim pgm As String = Me.txtProgramLink.Text
        Dim sAssociatedPgm As String = Data.Config.COptions.HTTP
        If chkHttpActive.Checked Then
            If pgm <> sAssociatedPgm And Not String.IsNullOrEmpty(sAssociatedPgm) Then
                'Restore the previous associated program command
                ProcessFileAssociation.RestoreProtocol("http")
                ProcessFileAssociation.RestoreProtocol("https")
            End If
            'Save the new program 
            Data.Config.COptions.HTTP = Me.txtProgramLink.Text
            Data.Config.COptions.HTTPCurrentCommand = Me.txtHttpCmd.Text
            'And register the new program command
            ProcessFileAssociation.RegisterProtocol("http", Me.txtHttpCmd.Text)
            ProcessFileAssociation.RegisterProtocol("https", Me.txtHttpCmd.Text)
        ElseIf (pgm = sAssociatedPgm) Then
            'Restore the previous associated program command
            ProcessFileAssociation.RestoreProtocol("http")
            ProcessFileAssociation.RestoreProtocol("https")
            'and clear the config
            Data.Config.COptions.HTTP = ""
        End If
    End Sub
    ''' <summary>
    ''' Same three cases as mailto, for ftp alone.
    ''' </summary>
    Private Sub makeFtpChanges()
        Dim pgm As String = Me.txtProgramLink.Text
        Dim sAssociatedPgm As String = Data.Config.COptions.FTP
        If chkFtpActive.Checked Then
            If pgm <> sAssociatedPgm And Not String.IsNullOrEmpty(sAssociatedPgm) Then
                'Restore the previous associated program command
                ProcessFileAssociation.RestoreProtocol("ftp")
            End If
            'Save the new program 
            Data.Config.COptions.FTP = Me.txtProgramLink.Text
            Data.Config.COptions.FTPCurrentCommand = Me.txtFtpCmd.Text
            'And register the new program command
            ProcessFileAssociation.RegisterProtocol("ftp", Me.txtFtpCmd.Text)
        ElseIf (pgm = sAssociatedPgm) Then
            'Restore the previous associated program command
            ProcessFileAssociation.RestoreProtocol("ftp")
            'and clear the config
            Data.Config.COptions.FTP = ""
        End If
    End Sub
#End Region

End Class
