Partial Class frmMain
    Inherits peldeVio.Utility.Window.SnappedForm

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.TreeViewMenu = New peldeVio.Utility.Window.TreeViewEx
        Me.cmsTree = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmAvvio = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmAsAdmin = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmOpenProgramFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmSaveList = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmFindFile = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmInstallSoftware = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmExportXSoftware = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmInfoSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.tsmWebSite = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmWppWebSite = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmXCredits = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmCheckUpgrades = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmXExpert = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmEditXIni = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmEditXLog = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmToggleXLog = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmPersonalFolders = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmUserFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmBinFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmDocumentsFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmBackupsFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmDownloadsFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmRemoveSwFiles = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmFileAssociation = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmImportList = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmExportList = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmEditSubMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmCutElement = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmCopyElement = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmPasteElement = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmSortCategoryItems = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmTreeFunctions = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmTreeBranchUp = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmTreeBranchBefore = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmTreeBranchAfter = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmAddCategory = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmAddProgram = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmAddProgramsGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmAddFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmAddSeparator = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmDeleteItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmProperty = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmExpandAll = New System.Windows.Forms.ToolStripMenuItem
        Me.imlTree = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPageList = New System.Windows.Forms.TabPage
        Me.TabPageSearch = New System.Windows.Forms.TabPage
        Me.chkExtendedSearch = New peldeVio.Utility.Window.CheckBoxEx
        Me.grdSearchResult = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewImageColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmsListView = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmLsvAvvio = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmLsvAsAdmin = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmLsvOpenProgramFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmLsvSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmLsvSaveList = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmLsvOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmLsvWebSite = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmLsvWppWebSite = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmLsvXCredits = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmLsvProperty = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmLsvGoTree = New System.Windows.Forms.ToolStripMenuItem
        Me.txtSearch = New System.Windows.Forms.TextBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.TabPageStats = New System.Windows.Forms.TabPage
        Me.SlidingPanel1 = New peldeVio.Utility.Window.SlidingPanel
        Me.panStatGeneral = New System.Windows.Forms.Panel
        Me.fraStats01 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanelStat01 = New System.Windows.Forms.TableLayoutPanel
        Me.lblPcName = New System.Windows.Forms.Label
        Me.lblSystem = New System.Windows.Forms.Label
        Me.lblOfPcName = New System.Windows.Forms.Label
        Me.lblOfCurrentUser = New System.Windows.Forms.Label
        Me.lblCurrentUser = New System.Windows.Forms.Label
        Me.fraStats02 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanelStat02 = New System.Windows.Forms.TableLayoutPanel
        Me.lblDriveSize = New System.Windows.Forms.Label
        Me.lblOfFreeSpace = New System.Windows.Forms.Label
        Me.lblFreeSpace = New System.Windows.Forms.Label
        Me.lblOfUsedSpace = New System.Windows.Forms.Label
        Me.lblUsedSpace = New System.Windows.Forms.Label
        Me.lblOfDriveSize = New System.Windows.Forms.Label
        Me.fraStats03 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanelStat03 = New System.Windows.Forms.TableLayoutPanel
        Me.lblOfSwInserted = New System.Windows.Forms.Label
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblSwInserted = New System.Windows.Forms.Label
        Me.lblCatInserted = New System.Windows.Forms.Label
        Me.lblOfCatInserted = New System.Windows.Forms.Label
        Me.lblOfTotal = New System.Windows.Forms.Label
        Me.panStatList = New System.Windows.Forms.Panel
        Me.grdStatList = New peldeVio.Utility.Window.DataGridViewEx
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tsbSystem = New System.Windows.Forms.ToolStripButton
        Me.tsbAssociation = New System.Windows.Forms.ToolStripButton
        Me.tsbProtocols = New System.Windows.Forms.ToolStripButton
        Me.tsbHotKeys = New System.Windows.Forms.ToolStripButton
        Me.tsbShortCut = New System.Windows.Forms.ToolStripButton
        Me.tsbAsAdmin = New System.Windows.Forms.ToolStripButton
        Me.TabPageAbout = New System.Windows.Forms.TabPage
        Me.panTabAbout = New System.Windows.Forms.Panel
        Me.imgLogo1 = New System.Windows.Forms.PictureBox
        Me.lblAbout = New System.Windows.Forms.Label
        Me.lnkWppSite = New System.Windows.Forms.LinkLabel
        Me.lblWPPLauncherVersion = New System.Windows.Forms.Label
        Me.imgPayPal = New System.Windows.Forms.PictureBox
        Me.lnkLicense = New System.Windows.Forms.LinkLabel
        Me.lnkContact = New System.Windows.Forms.LinkLabel
        Me.lnkSupport = New System.Windows.Forms.LinkLabel
        Me.lblOfPayPal = New System.Windows.Forms.Label
        Me.lnkAuthor = New System.Windows.Forms.LinkLabel
        Me.lblDeveloperCredits = New System.Windows.Forms.Label
        Me.imlTabs = New System.Windows.Forms.ImageList(Me.components)
        Me.NotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.cmsNotifyIcon = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmNotifyConfig = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmNotifyCheckUpgrades = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmNotifyGoWppSite = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmNotifyOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmNotifySaveList = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmStartItemsPlaceHolder = New System.Windows.Forms.ToolStripSeparator
        Me.tsmStartMRUPlaceHolder = New System.Windows.Forms.ToolStripSeparator
        Me.tsmMRURecents = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmEndMRUPlaceHolder = New System.Windows.Forms.ToolStripSeparator
        Me.tsmNotifyExit = New System.Windows.Forms.ToolStripMenuItem
        Me.opfDialog = New System.Windows.Forms.OpenFileDialog
        Me.cmsTree.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPageList.SuspendLayout()
        Me.TabPageSearch.SuspendLayout()
        CType(Me.grdSearchResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsListView.SuspendLayout()
        Me.TabPageStats.SuspendLayout()
        Me.SlidingPanel1.InnerPanelRight.SuspendLayout()
        Me.SlidingPanel1.SuspendLayout()
        Me.panStatGeneral.SuspendLayout()
        Me.fraStats01.SuspendLayout()
        Me.TableLayoutPanelStat01.SuspendLayout()
        Me.fraStats02.SuspendLayout()
        Me.TableLayoutPanelStat02.SuspendLayout()
        Me.fraStats03.SuspendLayout()
        Me.TableLayoutPanelStat03.SuspendLayout()
        Me.panStatList.SuspendLayout()
        CType(Me.grdStatList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageAbout.SuspendLayout()
        Me.panTabAbout.SuspendLayout()
        CType(Me.imgLogo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPayPal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsNotifyIcon.SuspendLayout()
        Me.SuspendLayout()
        '
        'TreeViewMenu
        '
        Me.TreeViewMenu.BackColor = System.Drawing.SystemColors.Window
        Me.TreeViewMenu.ContextMenuStrip = Me.cmsTree
        Me.TreeViewMenu.DefaulIcon = Nothing
        Me.TreeViewMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewMenu.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawText
        Me.TreeViewMenu.HideSelection = False
        Me.TreeViewMenu.HighLightTrackColor = System.Drawing.Color.BlueViolet
        Me.TreeViewMenu.ImageSize = New System.Drawing.Size(16, 16)
        Me.TreeViewMenu.ItemHeight = 18
        Me.TreeViewMenu.LineColor = System.Drawing.Color.FromArgb(CType(CType(109, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(109, Byte), Integer))
        Me.TreeViewMenu.Location = New System.Drawing.Point(4, 4)
        Me.TreeViewMenu.Margin = New System.Windows.Forms.Padding(4)
        Me.TreeViewMenu.Name = "TreeViewMenu"
        Me.TreeViewMenu.Size = New System.Drawing.Size(240, 330)
        Me.TreeViewMenu.TabIndex = 0
        Me.TreeViewMenu.TrackerEnabled = False
        '
        'cmsTree
        '
        Me.cmsTree.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAvvio, Me.tsmAsAdmin, Me.tsmOpenProgramFolder, Me.ToolStripMenuItem1, Me.tsmSaveList, Me.tsmOptions, Me.tsmFindFile, Me.tsmInstallSoftware, Me.tsmExportXSoftware, Me.tsmInfoSeparator, Me.tsmWebSite, Me.tsmWppWebSite, Me.tsmXCredits, Me.tsmCheckUpgrades, Me.tsmXExpert, Me.ToolStripMenuItem9, Me.tsmImportList, Me.tsmExportList, Me.ToolStripMenuItem3, Me.tsmEditSubMenu, Me.tsmSortCategoryItems, Me.tsmTreeFunctions, Me.ToolStripMenuItem4, Me.tsmAddCategory, Me.tsmAddProgram, Me.tsmAddProgramsGroup, Me.tsmAddFolder, Me.tsmAddSeparator, Me.tsmDeleteItem, Me.ToolStripMenuItem5, Me.tsmProperty, Me.tsmExpandAll})
        Me.cmsTree.Name = "cmsTree"
        Me.cmsTree.Size = New System.Drawing.Size(194, 612)
        '
        'tsmAvvio
        '
        Me.tsmAvvio.Image = My.Resources.Resources.IMG_AVVIO
        Me.tsmAvvio.Name = "tsmAvvio"
        Me.tsmAvvio.Size = New System.Drawing.Size(193, 22)
        Me.tsmAvvio.Text = "Run"
        '
        'tsmAsAdmin
        '
        Me.tsmAsAdmin.Image = CType(resources.GetObject("tsmAsAdmin.Image"), System.Drawing.Image)
        Me.tsmAsAdmin.Name = "tsmAsAdmin"
        Me.tsmAsAdmin.Size = New System.Drawing.Size(193, 22)
        Me.tsmAsAdmin.Text = "Run as Admin"
        '
        'tsmOpenProgramFolder
        '
        Me.tsmOpenProgramFolder.Image = My.Resources.Resources.IMG_OPEN_FOLDER
        Me.tsmOpenProgramFolder.Name = "tsmOpenProgramFolder"
        Me.tsmOpenProgramFolder.Size = New System.Drawing.Size(193, 22)
        Me.tsmOpenProgramFolder.Text = "Open software's folder"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(190, 6)
        '
        'tsmSaveList
        '
        Me.tsmSaveList.Image = My.Resources.Resources.IMG_SAVE
        Me.tsmSaveList.Name = "tsmSaveList"
        Me.tsmSaveList.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmSaveList.Size = New System.Drawing.Size(193, 22)
        Me.tsmSaveList.Text = "Save list"
        '
        'tsmOptions
        '
        Me.tsmOptions.Image = My.Resources.Resources.IMG_OPTIONS
        Me.tsmOptions.Name = "tsmOptions"
        Me.tsmOptions.Size = New System.Drawing.Size(193, 22)
        Me.tsmOptions.Text = "Option"
        '
        'tsmFindFile
        '
        Me.tsmFindFile.Enabled = False
        Me.tsmFindFile.Image = My.Resources.Resources.IMG_FILE_FIND
        Me.tsmFindFile.Name = "tsmFindFile"
        Me.tsmFindFile.Size = New System.Drawing.Size(193, 22)
        Me.tsmFindFile.Text = "Scan for files..."
        Me.tsmFindFile.Visible = False
        '
        'tsmInstallSoftware
        '
        Me.tsmInstallSoftware.Image = My.Resources.Resources.IMG_INSTALL_SW
        Me.tsmInstallSoftware.Name = "tsmInstallSoftware"
        Me.tsmInstallSoftware.Size = New System.Drawing.Size(193, 22)
        Me.tsmInstallSoftware.Text = "Install Software..."
        '
        'tsmExportXSoftware
        '
        Me.tsmExportXSoftware.Image = My.Resources.Resources.IMG_ZIP_FILES
        Me.tsmExportXSoftware.Name = "tsmExportXSoftware"
        Me.tsmExportXSoftware.Size = New System.Drawing.Size(193, 22)
        Me.tsmExportXSoftware.Text = "Export Software"
        '
        'tsmInfoSeparator
        '
        Me.tsmInfoSeparator.Name = "tsmInfoSeparator"
        Me.tsmInfoSeparator.Size = New System.Drawing.Size(190, 6)
        '
        'tsmWebSite
        '
        Me.tsmWebSite.Image = My.Resources.Resources.IMG_URL_LINK
        Me.tsmWebSite.Name = "tsmWebSite"
        Me.tsmWebSite.Size = New System.Drawing.Size(193, 22)
        Me.tsmWebSite.Text = "Home page software"
        '
        'tsmWppWebSite
        '
        Me.tsmWppWebSite.Image = My.Resources.Resources.IMG_HOME
        Me.tsmWppWebSite.Name = "tsmWppWebSite"
        Me.tsmWppWebSite.Size = New System.Drawing.Size(193, 22)
        Me.tsmWppWebSite.Text = "Search on prisaNia"
        '
        'tsmXCredits
        '
        Me.tsmXCredits.Image = My.Resources.Resources.IMG_CREDITS
        Me.tsmXCredits.Name = "tsmXCredits"
        Me.tsmXCredits.Size = New System.Drawing.Size(193, 22)
        Me.tsmXCredits.Text = "X Credits"
        '
        'tsmCheckUpgrades
        '
        Me.tsmCheckUpgrades.Image = My.Resources.Resources.IMG_NEW
        Me.tsmCheckUpgrades.Name = "tsmCheckUpgrades"
        Me.tsmCheckUpgrades.Size = New System.Drawing.Size(193, 22)
        Me.tsmCheckUpgrades.Text = "Check Upgrades"
        '
        'tsmXExpert
        '
        Me.tsmXExpert.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmEditXIni, Me.tsmEditXLog, Me.tsmToggleXLog, Me.tsmPersonalFolders, Me.tsmRemoveSwFiles, Me.ToolStripMenuItem2, Me.tsmFileAssociation})
        Me.tsmXExpert.Image = My.Resources.Resources.IMG_XEXPERT
        Me.tsmXExpert.Name = "tsmXExpert"
        Me.tsmXExpert.Size = New System.Drawing.Size(193, 22)
        Me.tsmXExpert.Text = "X Expert"
        '
        'tsmEditXIni
        '
        Me.tsmEditXIni.Image = My.Resources.Resources.IMG_SCRIPT_EDIT
        Me.tsmEditXIni.Name = "tsmEditXIni"
        Me.tsmEditXIni.Size = New System.Drawing.Size(240, 22)
        Me.tsmEditXIni.Text = "Edit X Ini"
        '
        'tsmEditXLog
        '
        Me.tsmEditXLog.Image = My.Resources.Resources.IMG_SCRIPT_LOG
        Me.tsmEditXLog.Name = "tsmEditXLog"
        Me.tsmEditXLog.Size = New System.Drawing.Size(240, 22)
        Me.tsmEditXLog.Text = "Edit Log"
        '
        'tsmToggleXLog
        '
        Me.tsmToggleXLog.Checked = True
        Me.tsmToggleXLog.CheckOnClick = True
        Me.tsmToggleXLog.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmToggleXLog.Name = "tsmToggleXLog"
        Me.tsmToggleXLog.Size = New System.Drawing.Size(240, 22)
        Me.tsmToggleXLog.Text = "Log Active"
        '
        'tsmPersonalFolders
        '
        Me.tsmPersonalFolders.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmUserFolder, Me.tsmBinFolder, Me.tsmDocumentsFolder, Me.tsmBackupsFolder, Me.tsmDownloadsFolder})
        Me.tsmPersonalFolders.Image = My.Resources.Resources.IMG_SPECIAL_FOLDERS
        Me.tsmPersonalFolders.Name = "tsmPersonalFolders"
        Me.tsmPersonalFolders.Size = New System.Drawing.Size(240, 22)
        Me.tsmPersonalFolders.Text = "Personal Folders"
        '
        'tsmUserFolder
        '
        Me.tsmUserFolder.Image = My.Resources.Resources.IMG_USER_FOLDER
        Me.tsmUserFolder.Name = "tsmUserFolder"
        Me.tsmUserFolder.Size = New System.Drawing.Size(135, 22)
        Me.tsmUserFolder.Text = "User"
        '
        'tsmBinFolder
        '
        Me.tsmBinFolder.Image = My.Resources.Resources.IMG_BIN_FOLDER
        Me.tsmBinFolder.Name = "tsmBinFolder"
        Me.tsmBinFolder.Size = New System.Drawing.Size(135, 22)
        Me.tsmBinFolder.Text = "Bin"
        '
        'tsmDocumentsFolder
        '
        Me.tsmDocumentsFolder.Image = My.Resources.Resources.IMG_DOCUMENTS_FOLDER
        Me.tsmDocumentsFolder.Name = "tsmDocumentsFolder"
        Me.tsmDocumentsFolder.Size = New System.Drawing.Size(135, 22)
        Me.tsmDocumentsFolder.Text = "Documents"
        '
        'tsmBackupsFolder
        '
        Me.tsmBackupsFolder.Image = My.Resources.Resources.IMG_BACKUPS_FOLDER
        Me.tsmBackupsFolder.Name = "tsmBackupsFolder"
        Me.tsmBackupsFolder.Size = New System.Drawing.Size(135, 22)
        Me.tsmBackupsFolder.Text = "Backups"
        '
        'tsmDownloadsFolder
        '
        Me.tsmDownloadsFolder.Image = My.Resources.Resources.IMG_DOWNLOADS_FOLDER
        Me.tsmDownloadsFolder.Name = "tsmDownloadsFolder"
        Me.tsmDownloadsFolder.Size = New System.Drawing.Size(135, 22)
        Me.tsmDownloadsFolder.Text = "Downloads"
        '
        'tsmRemoveSwFiles
        '
        Me.tsmRemoveSwFiles.Image = My.Resources.Resources.IMG_DELETE
        Me.tsmRemoveSwFiles.Name = "tsmRemoveSwFiles"
        Me.tsmRemoveSwFiles.Size = New System.Drawing.Size(240, 22)
        Me.tsmRemoveSwFiles.Text = "Remove Software"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(237, 6)
        '
        'tsmFileAssociation
        '
        Me.tsmFileAssociation.CheckOnClick = True
        Me.tsmFileAssociation.Enabled = False
        Me.tsmFileAssociation.Name = "tsmFileAssociation"
        Me.tsmFileAssociation.Size = New System.Drawing.Size(240, 22)
        Me.tsmFileAssociation.Text = "Associations/Protocols Enabled"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(190, 6)
        '
        'tsmImportList
        '
        Me.tsmImportList.Enabled = False
        Me.tsmImportList.Image = My.Resources.Resources.IMG_IMPORT_LIST
        Me.tsmImportList.Name = "tsmImportList"
        Me.tsmImportList.Size = New System.Drawing.Size(193, 22)
        Me.tsmImportList.Text = "Importa lista..."
        Me.tsmImportList.Visible = False
        '
        'tsmExportList
        '
        Me.tsmExportList.Enabled = False
        Me.tsmExportList.Image = My.Resources.Resources.IMG_EXPORT_LIST
        Me.tsmExportList.Name = "tsmExportList"
        Me.tsmExportList.Size = New System.Drawing.Size(193, 22)
        Me.tsmExportList.Text = "Esporta lista..."
        Me.tsmExportList.Visible = False
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(190, 6)
        Me.ToolStripMenuItem3.Visible = False
        '
        'tsmEditSubMenu
        '
        Me.tsmEditSubMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmCutElement, Me.tsmCopyElement, Me.tsmPasteElement})
        Me.tsmEditSubMenu.Image = My.Resources.Resources.IMG_CLIPBOARD
        Me.tsmEditSubMenu.Name = "tsmEditSubMenu"
        Me.tsmEditSubMenu.Size = New System.Drawing.Size(193, 22)
        Me.tsmEditSubMenu.Text = "Edit"
        '
        'tsmCutElement
        '
        Me.tsmCutElement.Image = My.Resources.Resources.IMG_CUT
        Me.tsmCutElement.Name = "tsmCutElement"
        Me.tsmCutElement.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsmCutElement.Size = New System.Drawing.Size(153, 22)
        Me.tsmCutElement.Text = "Cut"
        '
        'tsmCopyElement
        '
        Me.tsmCopyElement.Image = My.Resources.Resources.IMG_COPY
        Me.tsmCopyElement.Name = "tsmCopyElement"
        Me.tsmCopyElement.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.tsmCopyElement.Size = New System.Drawing.Size(153, 22)
        Me.tsmCopyElement.Text = "Copy"
        '
        'tsmPasteElement
        '
        Me.tsmPasteElement.Image = My.Resources.Resources.IMG_PASTE
        Me.tsmPasteElement.Name = "tsmPasteElement"
        Me.tsmPasteElement.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.tsmPasteElement.Size = New System.Drawing.Size(153, 22)
        Me.tsmPasteElement.Text = "Paste"
        '
        'tsmSortCategoryItems
        '
        Me.tsmSortCategoryItems.Enabled = False
        Me.tsmSortCategoryItems.Image = My.Resources.Resources.IMG_ORDER
        Me.tsmSortCategoryItems.Name = "tsmSortCategoryItems"
        Me.tsmSortCategoryItems.Size = New System.Drawing.Size(193, 22)
        Me.tsmSortCategoryItems.Text = "Sort category's items"
        '
        'tsmTreeFunctions
        '
        Me.tsmTreeFunctions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmTreeBranchUp, Me.tsmTreeBranchBefore, Me.tsmTreeBranchAfter})
        Me.tsmTreeFunctions.Image = My.Resources.Resources.sitemap_color
        Me.tsmTreeFunctions.Name = "tsmTreeFunctions"
        Me.tsmTreeFunctions.Size = New System.Drawing.Size(193, 22)
        Me.tsmTreeFunctions.Text = "Move elements"
        '
        'tsmTreeBranchUp
        '
        Me.tsmTreeBranchUp.Image = My.Resources.Resources.arrow_left
        Me.tsmTreeBranchUp.Name = "tsmTreeBranchUp"
        Me.tsmTreeBranchUp.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsmTreeBranchUp.Size = New System.Drawing.Size(177, 22)
        Me.tsmTreeBranchUp.Text = "Parent level"
        '
        'tsmTreeBranchBefore
        '
        Me.tsmTreeBranchBefore.Image = My.Resources.Resources.arrow_up
        Me.tsmTreeBranchBefore.Name = "tsmTreeBranchBefore"
        Me.tsmTreeBranchBefore.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.tsmTreeBranchBefore.Size = New System.Drawing.Size(177, 22)
        Me.tsmTreeBranchBefore.Text = "Up"
        '
        'tsmTreeBranchAfter
        '
        Me.tsmTreeBranchAfter.Image = My.Resources.Resources.arrow_down
        Me.tsmTreeBranchAfter.Name = "tsmTreeBranchAfter"
        Me.tsmTreeBranchAfter.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.tsmTreeBranchAfter.Size = New System.Drawing.Size(177, 22)
        Me.tsmTreeBranchAfter.Text = "Down"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(190, 6)
        '
        'tsmAddCategory
        '
        Me.tsmAddCategory.Image = My.Resources.Resources.IMG_GRAY_CLOSE_FOLDER
        Me.tsmAddCategory.Name = "tsmAddCategory"
        Me.tsmAddCategory.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.tsmAddCategory.Size = New System.Drawing.Size(193, 22)
        Me.tsmAddCategory.Text = "Add category"
        '
        'tsmAddProgram
        '
        Me.tsmAddProgram.Image = My.Resources.Resources.IMG_ADD_PROGRAM
        Me.tsmAddProgram.Name = "tsmAddProgram"
        Me.tsmAddProgram.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.tsmAddProgram.Size = New System.Drawing.Size(193, 22)
        Me.tsmAddProgram.Text = "Add software"
        '
        'tsmAddProgramsGroup
        '
        Me.tsmAddProgramsGroup.Image = My.Resources.Resources.IMG_ADD_PROGRAMS_GROUP
        Me.tsmAddProgramsGroup.Name = "tsmAddProgramsGroup"
        Me.tsmAddProgramsGroup.Size = New System.Drawing.Size(193, 22)
        Me.tsmAddProgramsGroup.Text = "Add software group"
        '
        'tsmAddFolder
        '
        Me.tsmAddFolder.Enabled = False
        Me.tsmAddFolder.Image = My.Resources.Resources.IMG_PINK_CLOSE_FOLDER
        Me.tsmAddFolder.Name = "tsmAddFolder"
        Me.tsmAddFolder.Size = New System.Drawing.Size(193, 22)
        Me.tsmAddFolder.Text = "Add folder"
        '
        'tsmAddSeparator
        '
        Me.tsmAddSeparator.Enabled = False
        Me.tsmAddSeparator.Image = My.Resources.Resources.IMG_ADD_SEPARATOR
        Me.tsmAddSeparator.Name = "tsmAddSeparator"
        Me.tsmAddSeparator.Size = New System.Drawing.Size(193, 22)
        Me.tsmAddSeparator.Text = "Add separator"
        '
        'tsmDeleteItem
        '
        Me.tsmDeleteItem.Image = My.Resources.Resources.IMG_DELETE
        Me.tsmDeleteItem.Name = "tsmDeleteItem"
        Me.tsmDeleteItem.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.tsmDeleteItem.Size = New System.Drawing.Size(193, 22)
        Me.tsmDeleteItem.Text = "Delete"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(190, 6)
        '
        'tsmProperty
        '
        Me.tsmProperty.Image = My.Resources.Resources.IMG_PROPERTY
        Me.tsmProperty.Name = "tsmProperty"
        Me.tsmProperty.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.tsmProperty.Size = New System.Drawing.Size(193, 22)
        Me.tsmProperty.Text = "Properties"
        '
        'tsmExpandAll
        '
        Me.tsmExpandAll.CheckOnClick = True
        Me.tsmExpandAll.Name = "tsmExpandAll"
        Me.tsmExpandAll.Size = New System.Drawing.Size(193, 22)
        Me.tsmExpandAll.ToolTipText = "Expand"
        '
        'imlTree
        '
        Me.imlTree.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imlTree.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlTree.TransparentColor = System.Drawing.Color.Transparent
        '
        'Panel1
        '
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(256, 52)
        Me.Panel1.TabIndex = 3
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPageList)
        Me.TabControl1.Controls.Add(Me.TabPageSearch)
        Me.TabControl1.Controls.Add(Me.TabPageStats)
        Me.TabControl1.Controls.Add(Me.TabPageAbout)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ImageList = Me.imlTabs
        Me.TabControl1.Location = New System.Drawing.Point(0, 52)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(256, 365)
        Me.TabControl1.TabIndex = 4
        '
        'TabPageList
        '
        Me.TabPageList.Controls.Add(Me.TreeViewMenu)
        Me.TabPageList.ImageIndex = 0
        Me.TabPageList.Location = New System.Drawing.Point(4, 23)
        Me.TabPageList.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPageList.Name = "TabPageList"
        Me.TabPageList.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPageList.Size = New System.Drawing.Size(248, 338)
        Me.TabPageList.TabIndex = 0
        Me.TabPageList.Text = "List"
        Me.TabPageList.UseVisualStyleBackColor = True
        '
        'TabPageSearch
        '
        Me.TabPageSearch.Controls.Add(Me.chkExtendedSearch)
        Me.TabPageSearch.Controls.Add(Me.grdSearchResult)
        Me.TabPageSearch.Controls.Add(Me.txtSearch)
        Me.TabPageSearch.Controls.Add(Me.btnSearch)
        Me.TabPageSearch.ImageIndex = 1
        Me.TabPageSearch.Location = New System.Drawing.Point(4, 23)
        Me.TabPageSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPageSearch.Name = "TabPageSearch"
        Me.TabPageSearch.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPageSearch.Size = New System.Drawing.Size(248, 338)
        Me.TabPageSearch.TabIndex = 1
        Me.TabPageSearch.Text = "Search"
        Me.TabPageSearch.UseVisualStyleBackColor = True
        '
        'chkExtendedSearch
        '
        Me.chkExtendedSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkExtendedSearch.AutoSize = True
        Me.chkExtendedSearch.Location = New System.Drawing.Point(146, 12)
        Me.chkExtendedSearch.Name = "chkExtendedSearch"
        Me.chkExtendedSearch.Size = New System.Drawing.Size(15, 14)
        Me.chkExtendedSearch.TabIndex = 4
        Me.chkExtendedSearch.ToolTipText = "Search also in the description"
        Me.chkExtendedSearch.UseVisualStyleBackColor = True
        '
        'grdSearchResult
        '
        Me.grdSearchResult.AllowUserToAddRows = False
        Me.grdSearchResult.AllowUserToDeleteRows = False
        Me.grdSearchResult.AllowUserToOrderColumns = True
        Me.grdSearchResult.AllowUserToResizeRows = False
        Me.grdSearchResult.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSearchResult.BackgroundColor = System.Drawing.Color.White
        Me.grdSearchResult.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.grdSearchResult.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSearchResult.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdSearchResult.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSearchResult.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5})
        Me.grdSearchResult.ContextMenuStrip = Me.cmsListView
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdSearchResult.DefaultCellStyle = DataGridViewCellStyle2
        Me.grdSearchResult.GridColor = System.Drawing.Color.White
        Me.grdSearchResult.Location = New System.Drawing.Point(4, 37)
        Me.grdSearchResult.MultiSelect = False
        Me.grdSearchResult.Name = "grdSearchResult"
        Me.grdSearchResult.ReadOnly = True
        Me.grdSearchResult.RowHeadersVisible = False
        Me.grdSearchResult.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdSearchResult.RowTemplate.Height = 20
        Me.grdSearchResult.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdSearchResult.Size = New System.Drawing.Size(240, 292)
        Me.grdSearchResult.TabIndex = 3
        '
        'Column1
        '
        Me.Column1.Frozen = True
        Me.Column1.HeaderText = ""
        Me.Column1.MinimumWidth = 18
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.Width = 30
        '
        'Column2
        '
        Me.Column2.HeaderText = "Name"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 60
        '
        'Column3
        '
        Me.Column3.HeaderText = "Category"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 74
        '
        'Column4
        '
        Me.Column4.HeaderText = "Version"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 67
        '
        'Column5
        '
        Me.Column5.HeaderText = "Revision"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 73
        '
        'cmsListView
        '
        Me.cmsListView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmLsvAvvio, Me.tsmLsvAsAdmin, Me.tsmLsvOpenProgramFolder, Me.tsmLsvSeparator1, Me.tsmLsvSaveList, Me.tsmLsvOptions, Me.ToolStripSeparator2, Me.tsmLsvWebSite, Me.tsmLsvWppWebSite, Me.tsmLsvXCredits, Me.ToolStripSeparator3, Me.tsmLsvProperty, Me.tsmLsvGoTree})
        Me.cmsListView.Name = "cmsListView"
        Me.cmsListView.Size = New System.Drawing.Size(194, 242)
        '
        'tsmLsvAvvio
        '
        Me.tsmLsvAvvio.Image = My.Resources.Resources.IMG_AVVIO
        Me.tsmLsvAvvio.Name = "tsmLsvAvvio"
        Me.tsmLsvAvvio.Size = New System.Drawing.Size(193, 22)
        Me.tsmLsvAvvio.Text = "Run"
        '
        'tsmLsvAsAdmin
        '
        Me.tsmLsvAsAdmin.Image = CType(resources.GetObject("tsmLsvAsAdmin.Image"), System.Drawing.Image)
        Me.tsmLsvAsAdmin.Name = "tsmLsvAsAdmin"
        Me.tsmLsvAsAdmin.Size = New System.Drawing.Size(193, 22)
        Me.tsmLsvAsAdmin.Text = "Run as Admin"
        '
        'tsmLsvOpenProgramFolder
        '
        Me.tsmLsvOpenProgramFolder.Image = My.Resources.Resources.IMG_OPEN_FOLDER
        Me.tsmLsvOpenProgramFolder.Name = "tsmLsvOpenProgramFolder"
        Me.tsmLsvOpenProgramFolder.Size = New System.Drawing.Size(193, 22)
        Me.tsmLsvOpenProgramFolder.Text = "Open software's folder"
        '
        'tsmLsvSeparator1
        '
        Me.tsmLsvSeparator1.Name = "tsmLsvSeparator1"
        Me.tsmLsvSeparator1.Size = New System.Drawing.Size(190, 6)
        '
        'tsmLsvSaveList
        '
        Me.tsmLsvSaveList.Image = My.Resources.Resources.IMG_SAVE
        Me.tsmLsvSaveList.Name = "tsmLsvSaveList"
        Me.tsmLsvSaveList.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmLsvSaveList.Size = New System.Drawing.Size(193, 22)
        Me.tsmLsvSaveList.Text = "Save list"
        '
        'tsmLsvOptions
        '
        Me.tsmLsvOptions.Image = My.Resources.Resources.IMG_OPTIONS
        Me.tsmLsvOptions.Name = "tsmLsvOptions"
        Me.tsmLsvOptions.Size = New System.Drawing.Size(193, 22)
        Me.tsmLsvOptions.Text = "Option"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(190, 6)
        '
        'tsmLsvWebSite
        '
        Me.tsmLsvWebSite.Image = My.Resources.Resources.IMG_URL_LINK
        Me.tsmLsvWebSite.Name = "tsmLsvWebSite"
        Me.tsmLsvWebSite.Size = New System.Drawing.Size(193, 22)
        Me.tsmLsvWebSite.Text = "Home page software"
        '
        'tsmLsvWppWebSite
        '
        Me.tsmLsvWppWebSite.Image = My.Resources.Resources.IMG_HOME
        Me.tsmLsvWppWebSite.Name = "tsmLsvWppWebSite"
        Me.tsmLsvWppWebSite.Size = New System.Drawing.Size(193, 22)
        Me.tsmLsvWppWebSite.Text = "Search on prisaNia"
        '
        'tsmLsvXCredits
        '
        Me.tsmLsvXCredits.Image = My.Resources.Resources.IMG_CREDITS
        Me.tsmLsvXCredits.Name = "tsmLsvXCredits"
        Me.tsmLsvXCredits.Size = New System.Drawing.Size(193, 22)
        Me.tsmLsvXCredits.Text = "X Credits"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(190, 6)
        '
        'tsmLsvProperty
        '
        Me.tsmLsvProperty.Image = My.Resources.Resources.IMG_PROPERTY
        Me.tsmLsvProperty.Name = "tsmLsvProperty"
        Me.tsmLsvProperty.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.tsmLsvProperty.Size = New System.Drawing.Size(193, 22)
        Me.tsmLsvProperty.Text = "Properties"
        '
        'tsmLsvGoTree
        '
        Me.tsmLsvGoTree.Image = My.Resources.Resources.IMG_TAB_TREE
        Me.tsmLsvGoTree.Name = "tsmLsvGoTree"
        Me.tsmLsvGoTree.Size = New System.Drawing.Size(193, 22)
        Me.tsmLsvGoTree.Text = "Locate on tree"
        '
        'txtSearch
        '
        Me.txtSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearch.Location = New System.Drawing.Point(4, 9)
        Me.txtSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(135, 20)
        Me.txtSearch.TabIndex = 1
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Location = New System.Drawing.Point(169, 9)
        Me.btnSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 20)
        Me.btnSearch.TabIndex = 0
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'TabPageStats
        '
        Me.TabPageStats.BackColor = System.Drawing.Color.Transparent
        Me.TabPageStats.Controls.Add(Me.SlidingPanel1)
        Me.TabPageStats.ImageIndex = 2
        Me.TabPageStats.Location = New System.Drawing.Point(4, 23)
        Me.TabPageStats.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPageStats.Name = "TabPageStats"
        Me.TabPageStats.Size = New System.Drawing.Size(248, 338)
        Me.TabPageStats.TabIndex = 2
        Me.TabPageStats.Text = "Stats"
        '
        'SlidingPanel1
        '
        Me.SlidingPanel1.BackColor = System.Drawing.Color.Transparent
        Me.SlidingPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'SlidingPanel1.InnerPanelRight
        '
        Me.SlidingPanel1.InnerPanelRight.BackColor = System.Drawing.Color.Transparent
        Me.SlidingPanel1.InnerPanelRight.Controls.Add(Me.panStatGeneral)
        Me.SlidingPanel1.InnerPanelRight.Controls.Add(Me.panStatList)
        Me.SlidingPanel1.InnerPanelRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SlidingPanel1.InnerPanelRight.Location = New System.Drawing.Point(36, 0)
        Me.SlidingPanel1.InnerPanelRight.Name = "InnerPanelRight"
        Me.SlidingPanel1.InnerPanelRight.Size = New System.Drawing.Size(212, 338)
        Me.SlidingPanel1.InnerPanelRight.TabIndex = 1
        '
        'SlidingPanel1.InnerTabList
        '
        Me.SlidingPanel1.InnerTabList.AutoSize = False
        Me.SlidingPanel1.InnerTabList.Dock = System.Windows.Forms.DockStyle.Left
        Me.SlidingPanel1.InnerTabList.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.SlidingPanel1.InnerTabList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSystem, Me.tsbAssociation, Me.tsbProtocols, Me.tsbHotKeys, Me.tsbShortCut, Me.tsbAsAdmin})
        Me.SlidingPanel1.InnerTabList.Location = New System.Drawing.Point(0, 0)
        Me.SlidingPanel1.InnerTabList.Name = "InnerTabList"
        Me.SlidingPanel1.InnerTabList.Padding = New System.Windows.Forms.Padding(0)
        Me.SlidingPanel1.InnerTabList.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.SlidingPanel1.InnerTabList.Size = New System.Drawing.Size(30, 338)
        Me.SlidingPanel1.InnerTabList.Stretch = True
        Me.SlidingPanel1.InnerTabList.TabIndex = 1
        Me.SlidingPanel1.InnerTabList.Text = "ToolStrip1"
        Me.SlidingPanel1.InnerTabList.Visible = False
        Me.SlidingPanel1.Location = New System.Drawing.Point(0, 0)
        Me.SlidingPanel1.Name = "SlidingPanel1"
        Me.SlidingPanel1.Size = New System.Drawing.Size(248, 338)
        Me.SlidingPanel1.SplitterIsOpened = True
        Me.SlidingPanel1.TabIndex = 1
        '
        'panStatGeneral
        '
        Me.panStatGeneral.BackColor = System.Drawing.SystemColors.Window
        Me.panStatGeneral.Controls.Add(Me.fraStats01)
        Me.panStatGeneral.Controls.Add(Me.fraStats02)
        Me.panStatGeneral.Controls.Add(Me.fraStats03)
        Me.panStatGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panStatGeneral.Location = New System.Drawing.Point(0, 0)
        Me.panStatGeneral.Name = "panStatGeneral"
        Me.panStatGeneral.Size = New System.Drawing.Size(212, 338)
        Me.panStatGeneral.TabIndex = 6
        '
        'fraStats01
        '
        Me.fraStats01.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.fraStats01.BackColor = System.Drawing.Color.Transparent
        Me.fraStats01.Controls.Add(Me.TableLayoutPanelStat01)
        Me.fraStats01.Location = New System.Drawing.Point(-3, 11)
        Me.fraStats01.Margin = New System.Windows.Forms.Padding(4)
        Me.fraStats01.Name = "fraStats01"
        Me.fraStats01.Padding = New System.Windows.Forms.Padding(4)
        Me.fraStats01.Size = New System.Drawing.Size(218, 94)
        Me.fraStats01.TabIndex = 1
        Me.fraStats01.TabStop = False
        '
        'TableLayoutPanelStat01
        '
        Me.TableLayoutPanelStat01.ColumnCount = 2
        Me.TableLayoutPanelStat01.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanelStat01.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanelStat01.Controls.Add(Me.lblPcName, 1, 1)
        Me.TableLayoutPanelStat01.Controls.Add(Me.lblSystem, 0, 0)
        Me.TableLayoutPanelStat01.Controls.Add(Me.lblOfPcName, 0, 1)
        Me.TableLayoutPanelStat01.Controls.Add(Me.lblOfCurrentUser, 0, 2)
        Me.TableLayoutPanelStat01.Controls.Add(Me.lblCurrentUser, 1, 2)
        Me.TableLayoutPanelStat01.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelStat01.Location = New System.Drawing.Point(4, 17)
        Me.TableLayoutPanelStat01.Name = "TableLayoutPanelStat01"
        Me.TableLayoutPanelStat01.RowCount = 3
        Me.TableLayoutPanelStat01.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanelStat01.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanelStat01.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanelStat01.Size = New System.Drawing.Size(210, 73)
        Me.TableLayoutPanelStat01.TabIndex = 5
        '
        'lblPcName
        '
        Me.lblPcName.AutoSize = True
        Me.lblPcName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPcName.Location = New System.Drawing.Point(96, 24)
        Me.lblPcName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPcName.Name = "lblPcName"
        Me.lblPcName.Size = New System.Drawing.Size(110, 24)
        Me.lblPcName.TabIndex = 2
        Me.lblPcName.Text = "...."
        Me.lblPcName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSystem
        '
        Me.TableLayoutPanelStat01.SetColumnSpan(Me.lblSystem, 2)
        Me.lblSystem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSystem.Location = New System.Drawing.Point(4, 0)
        Me.lblSystem.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSystem.Name = "lblSystem"
        Me.lblSystem.Size = New System.Drawing.Size(194, 24)
        Me.lblSystem.TabIndex = 0
        Me.lblSystem.Text = "System"
        Me.lblSystem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOfPcName
        '
        Me.lblOfPcName.AutoSize = True
        Me.lblOfPcName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOfPcName.Location = New System.Drawing.Point(4, 24)
        Me.lblOfPcName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOfPcName.Name = "lblOfPcName"
        Me.lblOfPcName.Size = New System.Drawing.Size(84, 24)
        Me.lblOfPcName.TabIndex = 1
        Me.lblOfPcName.Text = "Computer name:"
        Me.lblOfPcName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOfCurrentUser
        '
        Me.lblOfCurrentUser.AutoSize = True
        Me.lblOfCurrentUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOfCurrentUser.Location = New System.Drawing.Point(4, 48)
        Me.lblOfCurrentUser.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOfCurrentUser.Name = "lblOfCurrentUser"
        Me.lblOfCurrentUser.Size = New System.Drawing.Size(84, 25)
        Me.lblOfCurrentUser.TabIndex = 3
        Me.lblOfCurrentUser.Text = "Current user:"
        Me.lblOfCurrentUser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCurrentUser
        '
        Me.lblCurrentUser.AutoSize = True
        Me.lblCurrentUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCurrentUser.Location = New System.Drawing.Point(96, 48)
        Me.lblCurrentUser.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCurrentUser.Name = "lblCurrentUser"
        Me.lblCurrentUser.Size = New System.Drawing.Size(110, 25)
        Me.lblCurrentUser.TabIndex = 4
        Me.lblCurrentUser.Text = "...."
        Me.lblCurrentUser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fraStats02
        '
        Me.fraStats02.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.fraStats02.BackColor = System.Drawing.Color.Transparent
        Me.fraStats02.Controls.Add(Me.TableLayoutPanelStat02)
        Me.fraStats02.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraStats02.Location = New System.Drawing.Point(-3, 109)
        Me.fraStats02.Margin = New System.Windows.Forms.Padding(4)
        Me.fraStats02.Name = "fraStats02"
        Me.fraStats02.Padding = New System.Windows.Forms.Padding(4)
        Me.fraStats02.Size = New System.Drawing.Size(218, 94)
        Me.fraStats02.TabIndex = 2
        Me.fraStats02.TabStop = False
        '
        'TableLayoutPanelStat02
        '
        Me.TableLayoutPanelStat02.ColumnCount = 2
        Me.TableLayoutPanelStat02.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 65.0!))
        Me.TableLayoutPanelStat02.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanelStat02.Controls.Add(Me.lblDriveSize, 1, 0)
        Me.TableLayoutPanelStat02.Controls.Add(Me.lblOfFreeSpace, 0, 2)
        Me.TableLayoutPanelStat02.Controls.Add(Me.lblFreeSpace, 1, 2)
        Me.TableLayoutPanelStat02.Controls.Add(Me.lblOfUsedSpace, 0, 1)
        Me.TableLayoutPanelStat02.Controls.Add(Me.lblUsedSpace, 1, 1)
        Me.TableLayoutPanelStat02.Controls.Add(Me.lblOfDriveSize, 0, 0)
        Me.TableLayoutPanelStat02.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelStat02.Location = New System.Drawing.Point(4, 17)
        Me.TableLayoutPanelStat02.Name = "TableLayoutPanelStat02"
        Me.TableLayoutPanelStat02.RowCount = 3
        Me.TableLayoutPanelStat02.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanelStat02.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanelStat02.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanelStat02.Size = New System.Drawing.Size(210, 73)
        Me.TableLayoutPanelStat02.TabIndex = 11
        '
        'lblDriveSize
        '
        Me.lblDriveSize.AutoSize = True
        Me.lblDriveSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDriveSize.Location = New System.Drawing.Point(140, 0)
        Me.lblDriveSize.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDriveSize.Name = "lblDriveSize"
        Me.lblDriveSize.Size = New System.Drawing.Size(66, 24)
        Me.lblDriveSize.TabIndex = 10
        Me.lblDriveSize.Text = "...."
        Me.lblDriveSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOfFreeSpace
        '
        Me.lblOfFreeSpace.AutoSize = True
        Me.lblOfFreeSpace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOfFreeSpace.Location = New System.Drawing.Point(4, 48)
        Me.lblOfFreeSpace.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOfFreeSpace.Name = "lblOfFreeSpace"
        Me.lblOfFreeSpace.Size = New System.Drawing.Size(128, 25)
        Me.lblOfFreeSpace.TabIndex = 8
        Me.lblOfFreeSpace.Text = "Free space:"
        Me.lblOfFreeSpace.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFreeSpace
        '
        Me.lblFreeSpace.AutoSize = True
        Me.lblFreeSpace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFreeSpace.Location = New System.Drawing.Point(140, 48)
        Me.lblFreeSpace.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFreeSpace.Name = "lblFreeSpace"
        Me.lblFreeSpace.Size = New System.Drawing.Size(66, 25)
        Me.lblFreeSpace.TabIndex = 9
        Me.lblFreeSpace.Text = "...."
        Me.lblFreeSpace.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOfUsedSpace
        '
        Me.lblOfUsedSpace.AutoSize = True
        Me.lblOfUsedSpace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOfUsedSpace.Location = New System.Drawing.Point(4, 24)
        Me.lblOfUsedSpace.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOfUsedSpace.Name = "lblOfUsedSpace"
        Me.lblOfUsedSpace.Size = New System.Drawing.Size(128, 24)
        Me.lblOfUsedSpace.TabIndex = 6
        Me.lblOfUsedSpace.Text = "Used space:"
        Me.lblOfUsedSpace.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUsedSpace
        '
        Me.lblUsedSpace.AutoSize = True
        Me.lblUsedSpace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblUsedSpace.Location = New System.Drawing.Point(140, 24)
        Me.lblUsedSpace.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblUsedSpace.Name = "lblUsedSpace"
        Me.lblUsedSpace.Size = New System.Drawing.Size(66, 24)
        Me.lblUsedSpace.TabIndex = 7
        Me.lblUsedSpace.Text = "...."
        Me.lblUsedSpace.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOfDriveSize
        '
        Me.lblOfDriveSize.AutoSize = True
        Me.lblOfDriveSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOfDriveSize.Location = New System.Drawing.Point(4, 0)
        Me.lblOfDriveSize.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOfDriveSize.Name = "lblOfDriveSize"
        Me.lblOfDriveSize.Size = New System.Drawing.Size(128, 24)
        Me.lblOfDriveSize.TabIndex = 5
        Me.lblOfDriveSize.Text = "Size:"
        Me.lblOfDriveSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fraStats03
        '
        Me.fraStats03.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.fraStats03.BackColor = System.Drawing.Color.Transparent
        Me.fraStats03.Controls.Add(Me.TableLayoutPanelStat03)
        Me.fraStats03.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraStats03.Location = New System.Drawing.Point(-3, 211)
        Me.fraStats03.Margin = New System.Windows.Forms.Padding(4)
        Me.fraStats03.Name = "fraStats03"
        Me.fraStats03.Padding = New System.Windows.Forms.Padding(4)
        Me.fraStats03.Size = New System.Drawing.Size(218, 94)
        Me.fraStats03.TabIndex = 3
        Me.fraStats03.TabStop = False
        '
        'TableLayoutPanelStat03
        '
        Me.TableLayoutPanelStat03.ColumnCount = 2
        Me.TableLayoutPanelStat03.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.TableLayoutPanelStat03.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanelStat03.Controls.Add(Me.lblOfSwInserted, 0, 0)
        Me.TableLayoutPanelStat03.Controls.Add(Me.lblTotal, 1, 2)
        Me.TableLayoutPanelStat03.Controls.Add(Me.lblSwInserted, 1, 0)
        Me.TableLayoutPanelStat03.Controls.Add(Me.lblCatInserted, 1, 1)
        Me.TableLayoutPanelStat03.Controls.Add(Me.lblOfCatInserted, 0, 1)
        Me.TableLayoutPanelStat03.Controls.Add(Me.lblOfTotal, 0, 2)
        Me.TableLayoutPanelStat03.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelStat03.Location = New System.Drawing.Point(4, 17)
        Me.TableLayoutPanelStat03.Name = "TableLayoutPanelStat03"
        Me.TableLayoutPanelStat03.RowCount = 3
        Me.TableLayoutPanelStat03.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanelStat03.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanelStat03.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanelStat03.Size = New System.Drawing.Size(210, 73)
        Me.TableLayoutPanelStat03.TabIndex = 17
        '
        'lblOfSwInserted
        '
        Me.lblOfSwInserted.AutoSize = True
        Me.lblOfSwInserted.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOfSwInserted.Location = New System.Drawing.Point(4, 0)
        Me.lblOfSwInserted.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOfSwInserted.Name = "lblOfSwInserted"
        Me.lblOfSwInserted.Size = New System.Drawing.Size(139, 24)
        Me.lblOfSwInserted.TabIndex = 11
        Me.lblOfSwInserted.Text = "Sofware inserted:"
        Me.lblOfSwInserted.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotal.Location = New System.Drawing.Point(151, 48)
        Me.lblTotal.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(55, 25)
        Me.lblTotal.TabIndex = 15
        Me.lblTotal.Text = "...."
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSwInserted
        '
        Me.lblSwInserted.AutoSize = True
        Me.lblSwInserted.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSwInserted.Location = New System.Drawing.Point(151, 0)
        Me.lblSwInserted.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSwInserted.Name = "lblSwInserted"
        Me.lblSwInserted.Size = New System.Drawing.Size(55, 24)
        Me.lblSwInserted.TabIndex = 16
        Me.lblSwInserted.Text = "...."
        Me.lblSwInserted.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCatInserted
        '
        Me.lblCatInserted.AutoSize = True
        Me.lblCatInserted.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCatInserted.Location = New System.Drawing.Point(151, 24)
        Me.lblCatInserted.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCatInserted.Name = "lblCatInserted"
        Me.lblCatInserted.Size = New System.Drawing.Size(55, 24)
        Me.lblCatInserted.TabIndex = 13
        Me.lblCatInserted.Text = "...."
        Me.lblCatInserted.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOfCatInserted
        '
        Me.lblOfCatInserted.AutoSize = True
        Me.lblOfCatInserted.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOfCatInserted.Location = New System.Drawing.Point(4, 24)
        Me.lblOfCatInserted.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOfCatInserted.Name = "lblOfCatInserted"
        Me.lblOfCatInserted.Size = New System.Drawing.Size(139, 24)
        Me.lblOfCatInserted.TabIndex = 12
        Me.lblOfCatInserted.Text = "Categories inserted:"
        Me.lblOfCatInserted.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOfTotal
        '
        Me.lblOfTotal.AutoSize = True
        Me.lblOfTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOfTotal.Location = New System.Drawing.Point(4, 48)
        Me.lblOfTotal.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOfTotal.Name = "lblOfTotal"
        Me.lblOfTotal.Size = New System.Drawing.Size(139, 25)
        Me.lblOfTotal.TabIndex = 14
        Me.lblOfTotal.Text = "Total:"
        Me.lblOfTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panStatList
        '
        Me.panStatList.Controls.Add(Me.grdStatList)
        Me.panStatList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panStatList.Location = New System.Drawing.Point(0, 0)
        Me.panStatList.Name = "panStatList"
        Me.panStatList.Size = New System.Drawing.Size(212, 338)
        Me.panStatList.TabIndex = 1
        Me.panStatList.Visible = False
        '
        'grdStatList
        '
        Me.grdStatList.AllowUserToAddRows = False
        Me.grdStatList.AllowUserToDeleteRows = False
        Me.grdStatList.AllowUserToOrderColumns = True
        Me.grdStatList.AllowUserToResizeRows = False
        Me.grdStatList.BackgroundColor = System.Drawing.Color.White
        Me.grdStatList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdStatList.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.grdStatList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdStatList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.grdStatList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdStatList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewImageColumn1, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdStatList.DefaultCellStyle = DataGridViewCellStyle4
        Me.grdStatList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdStatList.GridColor = System.Drawing.Color.White
        Me.grdStatList.GroupHeader = ""
        Me.grdStatList.Location = New System.Drawing.Point(0, 0)
        Me.grdStatList.MultiSelect = False
        Me.grdStatList.Name = "grdStatList"
        Me.grdStatList.ReadOnly = True
        Me.grdStatList.RowHeadersVisible = False
        Me.grdStatList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdStatList.RowTemplate.Height = 20
        Me.grdStatList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdStatList.Size = New System.Drawing.Size(212, 338)
        Me.grdStatList.TabIndex = 4
        Me.grdStatList.VirtualMode = True
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.Frozen = True
        Me.DataGridViewImageColumn1.HeaderText = ""
        Me.DataGridViewImageColumn1.MinimumWidth = 18
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.ReadOnly = True
        Me.DataGridViewImageColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewImageColumn1.Width = 30
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn1.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 60
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Category"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 74
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Version"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 67
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Revision"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 73
        '
        'tsbSystem
        '
        Me.tsbSystem.Checked = True
        Me.tsbSystem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsbSystem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbSystem.Image = My.Resources.Resources.IMG_TAB_STATS
        Me.tsbSystem.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.tsbSystem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSystem.Name = "tsbSystem"
        Me.tsbSystem.Size = New System.Drawing.Size(29, 61)
        Me.tsbSystem.Text = "System"
        Me.tsbSystem.TextDirection = System.Windows.Forms.ToolStripTextDirection.Vertical90
        Me.tsbSystem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbAssociation
        '
        Me.tsbAssociation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbAssociation.Image = My.Resources.Resources.IMG_FILE_ASSOCIATIONS
        Me.tsbAssociation.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.tsbAssociation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAssociation.Name = "tsbAssociation"
        Me.tsbAssociation.Size = New System.Drawing.Size(29, 86)
        Me.tsbAssociation.Text = "Associations"
        Me.tsbAssociation.TextDirection = System.Windows.Forms.ToolStripTextDirection.Vertical90
        Me.tsbAssociation.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbProtocols
        '
        Me.tsbProtocols.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbProtocols.Image = My.Resources.Resources.IMG_TAB_PROTOCOL
        Me.tsbProtocols.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.tsbProtocols.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbProtocols.Name = "tsbProtocols"
        Me.tsbProtocols.Size = New System.Drawing.Size(29, 71)
        Me.tsbProtocols.Text = "Protocols"
        Me.tsbProtocols.TextDirection = System.Windows.Forms.ToolStripTextDirection.Vertical90
        Me.tsbProtocols.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbHotKeys
        '
        Me.tsbHotKeys.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbHotKeys.Image = My.Resources.Resources.IMG_HOTKEY
        Me.tsbHotKeys.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.tsbHotKeys.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHotKeys.Name = "tsbHotKeys"
        Me.tsbHotKeys.Size = New System.Drawing.Size(29, 62)
        Me.tsbHotKeys.Text = "HotKey"
        Me.tsbHotKeys.TextDirection = System.Windows.Forms.ToolStripTextDirection.Vertical90
        Me.tsbHotKeys.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbShortCut
        '
        Me.tsbShortCut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbShortCut.Image = My.Resources.Resources.IMG_APP_LINK
        Me.tsbShortCut.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.tsbShortCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbShortCut.Name = "tsbShortCut"
        Me.tsbShortCut.Size = New System.Drawing.Size(23, 68)
        Me.tsbShortCut.Text = "ShortCut"
        Me.tsbShortCut.TextDirection = System.Windows.Forms.ToolStripTextDirection.Vertical90
        Me.tsbShortCut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbAsAdmin
        '
        Me.tsbAsAdmin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.tsbAsAdmin.Image = My.Resources.Resources.IMG_EXECUTE_AS_ADMIN
        Me.tsbAsAdmin.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.tsbAsAdmin.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAsAdmin.Name = "tsbAsAdmin"
        Me.tsbAsAdmin.Size = New System.Drawing.Size(23, 71)
        Me.tsbAsAdmin.Text = "As Admin"
        Me.tsbAsAdmin.TextDirection = System.Windows.Forms.ToolStripTextDirection.Vertical90
        Me.tsbAsAdmin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'TabPageAbout
        '
        Me.TabPageAbout.Controls.Add(Me.panTabAbout)
        Me.TabPageAbout.ImageIndex = 3
        Me.TabPageAbout.Location = New System.Drawing.Point(4, 23)
        Me.TabPageAbout.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPageAbout.Name = "TabPageAbout"
        Me.TabPageAbout.Size = New System.Drawing.Size(248, 338)
        Me.TabPageAbout.TabIndex = 3
        Me.TabPageAbout.Text = "About"
        Me.TabPageAbout.UseVisualStyleBackColor = True
        '
        'panTabAbout
        '
        Me.panTabAbout.Controls.Add(Me.imgLogo1)
        Me.panTabAbout.Controls.Add(Me.lblAbout)
        Me.panTabAbout.Controls.Add(Me.lnkWppSite)
        Me.panTabAbout.Controls.Add(Me.lblWPPLauncherVersion)
        Me.panTabAbout.Controls.Add(Me.imgPayPal)
        Me.panTabAbout.Controls.Add(Me.lnkLicense)
        Me.panTabAbout.Controls.Add(Me.lnkContact)
        Me.panTabAbout.Controls.Add(Me.lnkSupport)
        Me.panTabAbout.Controls.Add(Me.lblOfPayPal)
        Me.panTabAbout.Controls.Add(Me.lnkAuthor)
        Me.panTabAbout.Controls.Add(Me.lblDeveloperCredits)
        Me.panTabAbout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTabAbout.Location = New System.Drawing.Point(0, 0)
        Me.panTabAbout.Name = "panTabAbout"
        Me.panTabAbout.Size = New System.Drawing.Size(248, 338)
        Me.panTabAbout.TabIndex = 12
        '
        'imgLogo1
        '
        Me.imgLogo1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.imgLogo1.Image = My.Resources.Resources.IMG_ABOUT_LOGO_ALTO
        Me.imgLogo1.Location = New System.Drawing.Point(50, 8)
        Me.imgLogo1.Margin = New System.Windows.Forms.Padding(4)
        Me.imgLogo1.Name = "imgLogo1"
        Me.imgLogo1.Size = New System.Drawing.Size(162, 56)
        Me.imgLogo1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgLogo1.TabIndex = 0
        Me.imgLogo1.TabStop = False
        '
        'lblAbout
        '
        Me.lblAbout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAbout.Location = New System.Drawing.Point(4, 68)
        Me.lblAbout.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAbout.Name = "lblAbout"
        Me.lblAbout.Size = New System.Drawing.Size(240, 40)
        Me.lblAbout.TabIndex = 1
        Me.lblAbout.Text = "Research and Development of Portable Software"
        Me.lblAbout.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkWppSite
        '
        Me.lnkWppSite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkWppSite.AutoSize = True
        Me.lnkWppSite.Location = New System.Drawing.Point(36, 108)
        Me.lnkWppSite.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkWppSite.Name = "lnkWppSite"
        Me.lnkWppSite.Size = New System.Drawing.Size(146, 13)
        Me.lnkWppSite.TabIndex = 2
        Me.lnkWppSite.TabStop = True
        Me.lnkWppSite.Text = "http://www.portablesuite.example"
        Me.lnkWppSite.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblWPPLauncherVersion
        '
        Me.lblWPPLauncherVersion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblWPPLauncherVersion.Location = New System.Drawing.Point(4, 134)
        Me.lblWPPLauncherVersion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblWPPLauncherVersion.Name = "lblWPPLauncherVersion"
        Me.lblWPPLauncherVersion.Size = New System.Drawing.Size(240, 31)
        Me.lblWPPLauncherVersion.TabIndex = 4
        Me.lblWPPLauncherVersion.Text = "prisaNia Launcher Version: "
        Me.lblWPPLauncherVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'imgPayPal
        '
        Me.imgPayPal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgPayPal.Image = CType(resources.GetObject("imgPayPal.Image"), System.Drawing.Image)
        Me.imgPayPal.Location = New System.Drawing.Point(72, 248)
        Me.imgPayPal.Margin = New System.Windows.Forms.Padding(4)
        Me.imgPayPal.Name = "imgPayPal"
        Me.imgPayPal.Size = New System.Drawing.Size(80, 26)
        Me.imgPayPal.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgPayPal.TabIndex = 5
        Me.imgPayPal.TabStop = False
        '
        'lnkLicense
        '
        Me.lnkLicense.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkLicense.AutoSize = True
        Me.lnkLicense.Location = New System.Drawing.Point(17, 176)
        Me.lnkLicense.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkLicense.Name = "lnkLicense"
        Me.lnkLicense.Size = New System.Drawing.Size(44, 13)
        Me.lnkLicense.TabIndex = 6
        Me.lnkLicense.TabStop = True
        Me.lnkLicense.Text = "License"
        Me.lnkLicense.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkContact
        '
        Me.lnkContact.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkContact.AutoSize = True
        Me.lnkContact.Location = New System.Drawing.Point(93, 176)
        Me.lnkContact.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkContact.Name = "lnkContact"
        Me.lnkContact.Size = New System.Drawing.Size(44, 13)
        Me.lnkContact.TabIndex = 7
        Me.lnkContact.TabStop = True
        Me.lnkContact.Text = "Contact"
        Me.lnkContact.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkSupport
        '
        Me.lnkSupport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkSupport.AutoSize = True
        Me.lnkSupport.Location = New System.Drawing.Point(173, 176)
        Me.lnkSupport.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkSupport.Name = "lnkSupport"
        Me.lnkSupport.Size = New System.Drawing.Size(44, 13)
        Me.lnkSupport.TabIndex = 8
        Me.lnkSupport.TabStop = True
        Me.lnkSupport.Text = "Support"
        Me.lnkSupport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOfPayPal
        '
        Me.lblOfPayPal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOfPayPal.Location = New System.Drawing.Point(5, 198)
        Me.lblOfPayPal.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOfPayPal.Name = "lblOfPayPal"
        Me.lblOfPayPal.Size = New System.Drawing.Size(239, 36)
        Me.lblOfPayPal.TabIndex = 9
        Me.lblOfPayPal.Text = "Support portablesuite.example making a donation:"
        Me.lblOfPayPal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkAuthor
        '
        Me.lnkAuthor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkAuthor.AutoSize = True
        Me.lnkAuthor.Location = New System.Drawing.Point(69, 307)
        Me.lnkAuthor.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkAuthor.Name = "lnkAuthor"
        Me.lnkAuthor.Size = New System.Drawing.Size(92, 13)
        Me.lnkAuthor.TabIndex = 10
        Me.lnkAuthor.TabStop = True
        Me.lnkAuthor.Text = "Paolo Verdi"
        Me.lnkAuthor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDeveloperCredits
        '
        Me.lblDeveloperCredits.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDeveloperCredits.AutoSize = True
        Me.lblDeveloperCredits.Location = New System.Drawing.Point(9, 294)
        Me.lblDeveloperCredits.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDeveloperCredits.Name = "lblDeveloperCredits"
        Me.lblDeveloperCredits.Size = New System.Drawing.Size(199, 13)
        Me.lblDeveloperCredits.TabIndex = 11
        Me.lblDeveloperCredits.Text = "The prisaNia Menù is developed by:"
        Me.lblDeveloperCredits.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'imlTabs
        '
        Me.imlTabs.ImageStream = CType(resources.GetObject("imlTabs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlTabs.TransparentColor = System.Drawing.Color.Transparent
        Me.imlTabs.Images.SetKeyName(0, "IMG_TAB_TREE.png")
        Me.imlTabs.Images.SetKeyName(1, "IMG_FILE_FIND.png")
        Me.imlTabs.Images.SetKeyName(2, "IMG_TAB_STATS.png")
        Me.imlTabs.Images.SetKeyName(3, "IMG_TAB_INFO.png")
        '
        'NotifyIcon
        '
        Me.NotifyIcon.Text = "prisaNia"
        Me.NotifyIcon.Visible = True
        '
        'cmsNotifyIcon
        '
        Me.cmsNotifyIcon.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmNotifyConfig, Me.tsmNotifyCheckUpgrades, Me.tsmNotifyGoWppSite, Me.ToolStripMenuItem6, Me.tsmNotifyOptions, Me.tsmNotifySaveList, Me.tsmStartItemsPlaceHolder, Me.tsmStartMRUPlaceHolder, Me.tsmMRURecents, Me.tsmEndMRUPlaceHolder, Me.tsmNotifyExit})
        Me.cmsNotifyIcon.Name = "cmsNotifyIcon"
        Me.cmsNotifyIcon.ShowItemToolTips = False
        Me.cmsNotifyIcon.Size = New System.Drawing.Size(175, 182)
        '
        'tsmNotifyConfig
        '
        Me.tsmNotifyConfig.Image = My.Resources.Resources.IMG_WPP
        Me.tsmNotifyConfig.Name = "tsmNotifyConfig"
        Me.tsmNotifyConfig.Size = New System.Drawing.Size(174, 22)
        Me.tsmNotifyConfig.Text = "Configuration"
        '
        'tsmNotifyCheckUpgrades
        '
        Me.tsmNotifyCheckUpgrades.Name = "tsmNotifyCheckUpgrades"
        Me.tsmNotifyCheckUpgrades.Size = New System.Drawing.Size(174, 22)
        Me.tsmNotifyCheckUpgrades.Text = "Check Upgrades"
        '
        'tsmNotifyGoWppSite
        '
        Me.tsmNotifyGoWppSite.Image = My.Resources.Resources.IMG_HOME
        Me.tsmNotifyGoWppSite.Name = "tsmNotifyGoWppSite"
        Me.tsmNotifyGoWppSite.Size = New System.Drawing.Size(174, 22)
        Me.tsmNotifyGoWppSite.Text = "prisaNia Home"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(171, 6)
        '
        'tsmNotifyOptions
        '
        Me.tsmNotifyOptions.Image = My.Resources.Resources.IMG_OPTIONS
        Me.tsmNotifyOptions.Name = "tsmNotifyOptions"
        Me.tsmNotifyOptions.Size = New System.Drawing.Size(174, 22)
        Me.tsmNotifyOptions.Text = "Option"
        '
        'tsmNotifySaveList
        '
        Me.tsmNotifySaveList.Image = My.Resources.Resources.IMG_SAVE
        Me.tsmNotifySaveList.Name = "tsmNotifySaveList"
        Me.tsmNotifySaveList.Size = New System.Drawing.Size(174, 22)
        Me.tsmNotifySaveList.Text = "Save list"
        '
        'tsmStartItemsPlaceHolder
        '
        Me.tsmStartItemsPlaceHolder.Name = "tsmStartItemsPlaceHolder"
        Me.tsmStartItemsPlaceHolder.Size = New System.Drawing.Size(171, 6)
        '
        'tsmStartMRUPlaceHolder
        '
        Me.tsmStartMRUPlaceHolder.Name = "tsmStartMRUPlaceHolder"
        Me.tsmStartMRUPlaceHolder.Size = New System.Drawing.Size(171, 6)
        '
        'tsmMRURecents
        '
        Me.tsmMRURecents.Image = My.Resources.Resources.IMG_RECENTS
        Me.tsmMRURecents.Name = "tsmMRURecents"
        Me.tsmMRURecents.Size = New System.Drawing.Size(174, 22)
        Me.tsmMRURecents.Text = "Recents"
        '
        'tsmEndMRUPlaceHolder
        '
        Me.tsmEndMRUPlaceHolder.Name = "tsmEndMRUPlaceHolder"
        Me.tsmEndMRUPlaceHolder.Size = New System.Drawing.Size(171, 6)
        '
        'tsmNotifyExit
        '
        Me.tsmNotifyExit.Image = My.Resources.Resources.IMG_EXIT
        Me.tsmNotifyExit.Name = "tsmNotifyExit"
        Me.tsmNotifyExit.Size = New System.Drawing.Size(174, 22)
        Me.tsmNotifyExit.Text = "Exit"
        '
        'opfDialog
        '
        Me.opfDialog.FileName = "OpenFileDialog1"
        '
        'frmMain
        '
        Me.AcceptButton = Me.btnSearch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(256, 417)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimumSize = New System.Drawing.Size(250, 440)
        Me.Name = "frmMain"
        Me.Text = "prisaNia"
        Me.cmsTree.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageList.ResumeLayout(False)
        Me.TabPageSearch.ResumeLayout(False)
        Me.TabPageSearch.PerformLayout()
        CType(Me.grdSearchResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsListView.ResumeLayout(False)
        Me.TabPageStats.ResumeLayout(False)
        Me.SlidingPanel1.InnerPanelRight.ResumeLayout(False)
        Me.SlidingPanel1.ResumeLayout(False)
        Me.panStatGeneral.ResumeLayout(False)
        Me.fraStats01.ResumeLayout(False)
        Me.TableLayoutPanelStat01.ResumeLayout(False)
        Me.TableLayoutPanelStat01.PerformLayout()
        Me.fraStats02.ResumeLayout(False)
        Me.TableLayoutPanelStat02.ResumeLayout(False)
        Me.TableLayoutPanelStat02.PerformLayout()
        Me.fraStats03.ResumeLayout(False)
        Me.TableLayoutPanelStat03.ResumeLayout(False)
        Me.TableLayoutPanelStat03.PerformLayout()
        Me.panStatList.ResumeLayout(False)
        CType(Me.grdStatList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageAbout.ResumeLayout(False)
        Me.panTabAbout.ResumeLayout(False)
        Me.panTabAbout.PerformLayout()
        CType(Me.imgLogo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPayPal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsNotifyIcon.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
