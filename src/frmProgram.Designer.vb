<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgram
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProgram))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.TabProperty = New System.Windows.Forms.TabControl()
        Me.TabGeneral = New System.Windows.Forms.TabPage()
        Me.btnOpenExecutable = New peldeVio.Utility.Window.ChoiceButton()
        Me.cmsLinkBrowse = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmFolderBrowse = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDocumentsBrowse = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblOfProgramParameters = New System.Windows.Forms.Label()
        Me.lblOftxtProgramLink = New System.Windows.Forms.Label()
        Me.txtProgramLink = New System.Windows.Forms.TextBox()
        Me.txtProgramParameters = New System.Windows.Forms.TextBox()
        Me.btnOpenIcon = New System.Windows.Forms.Button()
        Me.txtProgramIcon = New System.Windows.Forms.TextBox()
        Me.lblOfIcon = New System.Windows.Forms.Label()
        Me.txtProgramDescription = New System.Windows.Forms.TextBox()
        Me.lblOfDescription = New System.Windows.Forms.Label()
        Me.lblOfName = New System.Windows.Forms.Label()
        Me.txtProgramName = New System.Windows.Forms.TextBox()
        Me.TabAdvanced = New System.Windows.Forms.TabPage()
        Me.chkAssociationsPriority = New System.Windows.Forms.CheckBox()
        Me.chkSendTo = New System.Windows.Forms.CheckBox()
        Me.chkProgramAsAdmin = New System.Windows.Forms.CheckBox()
        Me.chkProgramHideSoftwareMenu = New System.Windows.Forms.CheckBox()
        Me.chkProgramShortcutDesktop = New System.Windows.Forms.CheckBox()
        Me.chkProgramIsNotOnMRU = New System.Windows.Forms.CheckBox()
        Me.lblOfcmbProgramActionOnExe = New System.Windows.Forms.Label()
        Me.cmbProgramActionOnExe = New System.Windows.Forms.ComboBox()
        Me.cmbProgramHotKeyCode = New System.Windows.Forms.ComboBox()
        Me.cmbProgramHotKeyModifier = New System.Windows.Forms.ComboBox()
        Me.chkProgramHotKey = New System.Windows.Forms.CheckBox()
        Me.lblOfcmbProgramWindowState = New System.Windows.Forms.Label()
        Me.cmbProgramWindowState = New System.Windows.Forms.ComboBox()
        Me.lblOfcmbProgramAutorunMode = New System.Windows.Forms.Label()
        Me.cmbProgramAutorunMode = New System.Windows.Forms.ComboBox()
        Me.lblOftxtProgramWorkingDir = New System.Windows.Forms.Label()
        Me.btnOpenWorkingFolder = New System.Windows.Forms.Button()
        Me.txtProgramWorkingDir = New System.Windows.Forms.TextBox()
        Me.TabInfo = New System.Windows.Forms.TabPage()
        Me.chkIgnoreUpgradesAlert = New System.Windows.Forms.CheckBox()
        Me.lblOfTxtWppURL = New System.Windows.Forms.Label()
        Me.txtWppURL = New System.Windows.Forms.TextBox()
        Me.lblOftxtSoftwareVersion = New System.Windows.Forms.Label()
        Me.lblOftxtOfficialWebSite = New System.Windows.Forms.Label()
        Me.txtOfficialWebSite = New System.Windows.Forms.TextBox()
        Me.txtSoftwareVersion = New System.Windows.Forms.TextBox()
        Me.TabAssociation = New System.Windows.Forms.TabPage()
        Me.fraSectionAssociation = New System.Windows.Forms.GroupBox()
        Me.optAlternativeSection = New System.Windows.Forms.RadioButton()
        Me.optPrimarySection = New System.Windows.Forms.RadioButton()
        Me.fraAddAssociation = New System.Windows.Forms.GroupBox()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.btnImportCAFE = New System.Windows.Forms.Button()
        Me.lblOfAddExt = New System.Windows.Forms.Label()
        Me.txtExtension = New System.Windows.Forms.TextBox()
        Me.btnAssociate = New System.Windows.Forms.Button()
        Me.btnBrowswExtension = New System.Windows.Forms.Button()
        Me.fraListAssociation = New System.Windows.Forms.GroupBox()
        Me.lisExtensions = New System.Windows.Forms.ListBox()
        Me.btnRemoveAssociation = New System.Windows.Forms.Button()
        Me.TabProtocol = New System.Windows.Forms.TabPage()
        Me.panProtocols = New System.Windows.Forms.Panel()
        Me.chkFtpActive = New System.Windows.Forms.CheckBox()
        Me.lblOfTxtFtpCmd = New System.Windows.Forms.Label()
        Me.chkHttpActive = New System.Windows.Forms.CheckBox()
        Me.lblOfTxtHttpCmd = New System.Windows.Forms.Label()
        Me.chkMailToActive = New System.Windows.Forms.CheckBox()
        Me.txtFtpCmd = New System.Windows.Forms.TextBox()
        Me.lblOftxtMailToCmd = New System.Windows.Forms.Label()
        Me.txtHttpCmd = New System.Windows.Forms.TextBox()
        Me.txtMailToCmd = New System.Windows.Forms.TextBox()
        Me.imlTabs = New System.Windows.Forms.ImageList(Me.components)
        Me.opfDialog = New System.Windows.Forms.OpenFileDialog()
        Me.flbDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TabProperty.SuspendLayout()
        Me.TabGeneral.SuspendLayout()
        Me.cmsLinkBrowse.SuspendLayout()
        Me.TabAdvanced.SuspendLayout()
        Me.TabInfo.SuspendLayout()
        Me.TabAssociation.SuspendLayout()
        Me.fraSectionAssociation.SuspendLayout()
        Me.fraAddAssociation.SuspendLayout()
        Me.fraListAssociation.SuspendLayout()
        Me.TabProtocol.SuspendLayout()
        Me.panProtocols.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOK.Image = My.Resources.Resources.IMG_AVVIO
        Me.btnOK.Location = New System.Drawing.Point(3, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Image = My.Resources.Resources.IMG_DELETE
        Me.btnCancel.Location = New System.Drawing.Point(99, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(91, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'TabProperty
        '
        Me.TabProperty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabProperty.Controls.Add(Me.TabGeneral)
        Me.TabProperty.Controls.Add(Me.TabAdvanced)
        Me.TabProperty.Controls.Add(Me.TabInfo)
        Me.TabProperty.Controls.Add(Me.TabAssociation)
        Me.TabProperty.Controls.Add(Me.TabProtocol)
        Me.TabProperty.ImageList = Me.imlTabs
        Me.TabProperty.Location = New System.Drawing.Point(12, 12)
        Me.TabProperty.Name = "TabProperty"
        Me.TabProperty.SelectedIndex = 0
        Me.TabProperty.Size = New System.Drawing.Size(410, 290)
        Me.TabProperty.TabIndex = 1
        '
        'TabGeneral
        '
        Me.TabGeneral.Controls.Add(Me.btnOpenExecutable)
        Me.TabGeneral.Controls.Add(Me.lblOfProgramParameters)
        Me.TabGeneral.Controls.Add(Me.lblOftxtProgramLink)
        Me.TabGeneral.Controls.Add(Me.txtProgramLink)
        Me.TabGeneral.Controls.Add(Me.txtProgramParameters)
        Me.TabGeneral.Controls.Add(Me.btnOpenIcon)
        Me.TabGeneral.Controls.Add(Me.txtProgramIcon)
        Me.TabGeneral.Controls.Add(Me.lblOfIcon)
        Me.TabGeneral.Controls.Add(Me.txtProgramDescription)
        Me.TabGeneral.Controls.Add(Me.lblOfDescription)
        Me.TabGeneral.Controls.Add(Me.lblOfName)
        Me.TabGeneral.Controls.Add(Me.txtProgramName)
        Me.TabGeneral.ImageIndex = 0
        Me.TabGeneral.Location = New System.Drawing.Point(4, 23)
        Me.TabGeneral.Name = "TabGeneral"
        Me.TabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.TabGeneral.Size = New System.Drawing.Size(402, 263)
        Me.TabGeneral.TabIndex = 0
        Me.TabGeneral.Text = "General"
        Me.TabGeneral.UseVisualStyleBackColor = True
        '
        'btnOpenExecutable
        '
        Me.btnOpenExecutable.ContextMenuStrip = Me.cmsLinkBrowse
        Me.btnOpenExecutable.Image = My.Resources.Resources.IMG_EXPLORE_FILES
        Me.btnOpenExecutable.Location = New System.Drawing.Point(299, 136)
        Me.btnOpenExecutable.Name = "btnOpenExecutable"
        Me.btnOpenExecutable.Size = New System.Drawing.Size(92, 23)
        Me.btnOpenExecutable.TabIndex = 12
        Me.btnOpenExecutable.Text = "Browse"
        Me.btnOpenExecutable.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOpenExecutable.UseVisualStyleBackColor = True
        '
        'cmsLinkBrowse
        '
        Me.cmsLinkBrowse.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFolderBrowse, Me.tsmDocumentsBrowse})
        Me.cmsLinkBrowse.Name = "cmsLinkBrowse"
        Me.cmsLinkBrowse.Size = New System.Drawing.Size(136, 48)
        '
        'tsmFolderBrowse
        '
        Me.tsmFolderBrowse.Image = My.Resources.Resources.IMG_PINK_CLOSE_FOLDER
        Me.tsmFolderBrowse.Name = "tsmFolderBrowse"
        Me.tsmFolderBrowse.Size = New System.Drawing.Size(135, 22)
        Me.tsmFolderBrowse.Text = "Folder"
        '
        'tsmDocumentsBrowse
        '
        Me.tsmDocumentsBrowse.Image = My.Resources.Resources.IMG_GENERIC_FILE
        Me.tsmDocumentsBrowse.Name = "tsmDocumentsBrowse"
        Me.tsmDocumentsBrowse.Size = New System.Drawing.Size(135, 22)
        Me.tsmDocumentsBrowse.Text = "Documents"
        '
        'lblOfProgramParameters
        '
        Me.lblOfProgramParameters.AutoSize = True
        Me.lblOfProgramParameters.Location = New System.Drawing.Point(6, 161)
        Me.lblOfProgramParameters.Name = "lblOfProgramParameters"
        Me.lblOfProgramParameters.Size = New System.Drawing.Size(106, 13)
        Me.lblOfProgramParameters.TabIndex = 7
        Me.lblOfProgramParameters.Text = "Parameters (optional)"
        '
        'lblOftxtProgramLink
        '
        Me.lblOftxtProgramLink.AutoSize = True
        Me.lblOftxtProgramLink.Location = New System.Drawing.Point(6, 122)
        Me.lblOftxtProgramLink.Name = "lblOftxtProgramLink"
        Me.lblOftxtProgramLink.Size = New System.Drawing.Size(167, 13)
        Me.lblOftxtProgramLink.TabIndex = 4
        Me.lblOftxtProgramLink.Text = "Executable/folder/web page path"
        '
        'txtProgramLink
        '
        Me.txtProgramLink.AllowDrop = True
        Me.txtProgramLink.Location = New System.Drawing.Point(9, 138)
        Me.txtProgramLink.Name = "txtProgramLink"
        Me.txtProgramLink.Size = New System.Drawing.Size(270, 20)
        Me.txtProgramLink.TabIndex = 5
        '
        'txtProgramParameters
        '
        Me.txtProgramParameters.Location = New System.Drawing.Point(9, 177)
        Me.txtProgramParameters.Name = "txtProgramParameters"
        Me.txtProgramParameters.Size = New System.Drawing.Size(270, 20)
        Me.txtProgramParameters.TabIndex = 8
        '
        'btnOpenIcon
        '
        Me.btnOpenIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenIcon.Image = My.Resources.Resources.IMG_EXPLORE_FILES
        Me.btnOpenIcon.Location = New System.Drawing.Point(299, 215)
        Me.btnOpenIcon.Name = "btnOpenIcon"
        Me.btnOpenIcon.Size = New System.Drawing.Size(92, 22)
        Me.btnOpenIcon.TabIndex = 11
        Me.btnOpenIcon.Text = "Browse"
        Me.btnOpenIcon.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOpenIcon.UseVisualStyleBackColor = True
        '
        'txtProgramIcon
        '
        Me.txtProgramIcon.AllowDrop = True
        Me.txtProgramIcon.Location = New System.Drawing.Point(9, 216)
        Me.txtProgramIcon.Name = "txtProgramIcon"
        Me.txtProgramIcon.Size = New System.Drawing.Size(270, 20)
        Me.txtProgramIcon.TabIndex = 10
        '
        'lblOfIcon
        '
        Me.lblOfIcon.AutoSize = True
        Me.lblOfIcon.Location = New System.Drawing.Point(6, 200)
        Me.lblOfIcon.Name = "lblOfIcon"
        Me.lblOfIcon.Size = New System.Drawing.Size(136, 13)
        Me.lblOfIcon.TabIndex = 9
        Me.lblOfIcon.Text = "Custom Icon path (optional)"
        '
        'txtProgramDescription
        '
        Me.txtProgramDescription.Location = New System.Drawing.Point(9, 58)
        Me.txtProgramDescription.Multiline = True
        Me.txtProgramDescription.Name = "txtProgramDescription"
        Me.txtProgramDescription.Size = New System.Drawing.Size(382, 61)
        Me.txtProgramDescription.TabIndex = 3
        '
        'lblOfDescription
        '
        Me.lblOfDescription.AutoSize = True
        Me.lblOfDescription.Location = New System.Drawing.Point(6, 42)
        Me.lblOfDescription.Name = "lblOfDescription"
        Me.lblOfDescription.Size = New System.Drawing.Size(86, 13)
        Me.lblOfDescription.TabIndex = 2
        Me.lblOfDescription.Text = "Short description"
        '
        'lblOfName
        '
        Me.lblOfName.AutoSize = True
        Me.lblOfName.Location = New System.Drawing.Point(6, 3)
        Me.lblOfName.Name = "lblOfName"
        Me.lblOfName.Size = New System.Drawing.Size(35, 13)
        Me.lblOfName.TabIndex = 0
        Me.lblOfName.Text = "Name"
        '
        'txtProgramName
        '
        Me.txtProgramName.Location = New System.Drawing.Point(9, 19)
        Me.txtProgramName.Name = "txtProgramName"
        Me.txtProgramName.Size = New System.Drawing.Size(282, 20)
        Me.txtProgramName.TabIndex = 1
        '
        'TabAdvanced
        '
        Me.TabAdvanced.Controls.Add(Me.chkAssociationsPriority)
        Me.TabAdvanced.Controls.Add(Me.chkSendTo)
        Me.TabAdvanced.Controls.Add(Me.chkProgramAsAdmin)
        Me.TabAdvanced.Controls.Add(Me.chkProgramHideSoftwareMenu)
        Me.TabAdvanced.Controls.Add(Me.chkProgramShortcutDesktop)
        Me.TabAdvanced.Controls.Add(Me.chkProgramIsNotOnMRU)
        Me.TabAdvanced.Controls.Add(Me.lblOfcmbProgramActionOnExe)
        Me.TabAdvanced.Controls.Add(Me.cmbProgramActionOnExe)
        Me.TabAdvanced.Controls.Add(Me.cmbProgramHotKeyCode)
        Me.TabAdvanced.Controls.Add(Me.cmbProgramHotKeyModifier)
        Me.TabAdvanced.Controls.Add(Me.chkProgramHotKey)
        Me.TabAdvanced.Controls.Add(Me.lblOfcmbProgramWindowState)
        Me.TabAdvanced.Controls.Add(Me.cmbProgramWindowState)
        Me.TabAdvanced.Controls.Add(Me.lblOfcmbProgramAutorunMode)
        Me.TabAdvanced.Controls.Add(Me.cmbProgramAutorunMode)
        Me.TabAdvanced.Controls.Add(Me.lblOftxtProgramWorkingDir)
        Me.TabAdvanced.Controls.Add(Me.btnOpenWorkingFolder)
        Me.TabAdvanced.Controls.Add(Me.txtProgramWorkingDir)
        Me.TabAdvanced.ImageIndex = 1
        Me.TabAdvanced.Location = New System.Drawing.Point(4, 23)
        Me.TabAdvanced.Name = "TabAdvanced"
        Me.TabAdvanced.Padding = New System.Windows.Forms.Padding(3)
        Me.TabAdvanced.Size = New System.Drawing.Size(402, 263)
        Me.TabAdvanced.TabIndex = 1
        Me.TabAdvanced.Text = "Advanced"
        Me.TabAdvanced.UseVisualStyleBackColor = True
        '
        'chkAssociationsPriority
        '
        Me.chkAssociationsPriority.AutoSize = True
        Me.chkAssociationsPriority.Location = New System.Drawing.Point(7, 240)
        Me.chkAssociationsPriority.Name = "chkAssociationsPriority"
        Me.chkAssociationsPriority.Size = New System.Drawing.Size(159, 17)
        Me.chkAssociationsPriority.TabIndex = 17
        Me.chkAssociationsPriority.Text = "Priority to menù associations"
        Me.chkAssociationsPriority.UseVisualStyleBackColor = True
        '
        'chkSendTo
        '
        Me.chkSendTo.AutoSize = True
        Me.chkSendTo.Location = New System.Drawing.Point(7, 202)
        Me.chkSendTo.Name = "chkSendTo"
        Me.chkSendTo.Size = New System.Drawing.Size(153, 17)
        Me.chkSendTo.TabIndex = 15
        Me.chkSendTo.Text = "Make a 'Send To' Shortcut"
        Me.chkSendTo.UseVisualStyleBackColor = True
        '
        'chkProgramAsAdmin
        '
        Me.chkProgramAsAdmin.AutoSize = True
        Me.chkProgramAsAdmin.Location = New System.Drawing.Point(7, 146)
        Me.chkProgramAsAdmin.Name = "chkProgramAsAdmin"
        Me.chkProgramAsAdmin.Size = New System.Drawing.Size(145, 17)
        Me.chkProgramAsAdmin.TabIndex = 12
        Me.chkProgramAsAdmin.Text = "Run As Admin if up to XP"
        Me.chkProgramAsAdmin.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkProgramAsAdmin.UseVisualStyleBackColor = True
        '
        'chkProgramHideSoftwareMenu
        '
        Me.chkProgramHideSoftwareMenu.AutoSize = True
        Me.chkProgramHideSoftwareMenu.Location = New System.Drawing.Point(7, 221)
        Me.chkProgramHideSoftwareMenu.Name = "chkProgramHideSoftwareMenu"
        Me.chkProgramHideSoftwareMenu.Size = New System.Drawing.Size(162, 17)
        Me.chkProgramHideSoftwareMenu.TabIndex = 16
        Me.chkProgramHideSoftwareMenu.Text = "Hide this software from menu"
        Me.chkProgramHideSoftwareMenu.UseVisualStyleBackColor = True
        '
        'chkProgramShortcutDesktop
        '
        Me.chkProgramShortcutDesktop.Location = New System.Drawing.Point(7, 183)
        Me.chkProgramShortcutDesktop.Name = "chkProgramShortcutDesktop"
        Me.chkProgramShortcutDesktop.Size = New System.Drawing.Size(390, 17)
        Me.chkProgramShortcutDesktop.TabIndex = 14
        Me.chkProgramShortcutDesktop.Text = "Create shortcut on desktop when wPP launcher is running"
        Me.chkProgramShortcutDesktop.UseVisualStyleBackColor = True
        '
        'chkProgramIsNotOnMRU
        '
        Me.chkProgramIsNotOnMRU.AutoSize = True
        Me.chkProgramIsNotOnMRU.Location = New System.Drawing.Point(7, 164)
        Me.chkProgramIsNotOnMRU.Name = "chkProgramIsNotOnMRU"
        Me.chkProgramIsNotOnMRU.Size = New System.Drawing.Size(180, 17)
        Me.chkProgramIsNotOnMRU.TabIndex = 13
        Me.chkProgramIsNotOnMRU.Text = "Don't insert this software in MRU"
        Me.chkProgramIsNotOnMRU.UseVisualStyleBackColor = True
        '
        'lblOfcmbProgramActionOnExe
        '
        Me.lblOfcmbProgramActionOnExe.AutoSize = True
        Me.lblOfcmbProgramActionOnExe.Location = New System.Drawing.Point(215, 96)
        Me.lblOfcmbProgramActionOnExe.Name = "lblOfcmbProgramActionOnExe"
        Me.lblOfcmbProgramActionOnExe.Size = New System.Drawing.Size(70, 13)
        Me.lblOfcmbProgramActionOnExe.TabIndex = 10
        Me.lblOfcmbProgramActionOnExe.Text = "On execution"
        '
        'cmbProgramActionOnExe
        '
        Me.cmbProgramActionOnExe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProgramActionOnExe.FormattingEnabled = True
        Me.cmbProgramActionOnExe.Location = New System.Drawing.Point(218, 118)
        Me.cmbProgramActionOnExe.Name = "cmbProgramActionOnExe"
        Me.cmbProgramActionOnExe.Size = New System.Drawing.Size(178, 21)
        Me.cmbProgramActionOnExe.TabIndex = 11
        '
        'cmbProgramHotKeyCode
        '
        Me.cmbProgramHotKeyCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProgramHotKeyCode.FormattingEnabled = True
        Me.cmbProgramHotKeyCode.Items.AddRange(New Object() {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z", "F1", "F2", "F3", "F4", "F5", "F6", "F7", "F8", "F9", "F10", "F11", "F12"})
        Me.cmbProgramHotKeyCode.Location = New System.Drawing.Point(134, 118)
        Me.cmbProgramHotKeyCode.Name = "cmbProgramHotKeyCode"
        Me.cmbProgramHotKeyCode.Size = New System.Drawing.Size(51, 21)
        Me.cmbProgramHotKeyCode.TabIndex = 9
        '
        'cmbProgramHotKeyModifier
        '
        Me.cmbProgramHotKeyModifier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProgramHotKeyModifier.FormattingEnabled = True
        Me.cmbProgramHotKeyModifier.Items.AddRange(New Object() {"Alt", "Ctrl", "Shift", "Ctrl + Alt", "Shift + Alt", "Shift + Ctrl", "Shift + Ctrl + Alt"})
        Me.cmbProgramHotKeyModifier.Location = New System.Drawing.Point(6, 118)
        Me.cmbProgramHotKeyModifier.Name = "cmbProgramHotKeyModifier"
        Me.cmbProgramHotKeyModifier.Size = New System.Drawing.Size(122, 21)
        Me.cmbProgramHotKeyModifier.TabIndex = 8
        '
        'chkProgramHotKey
        '
        Me.chkProgramHotKey.AutoSize = True
        Me.chkProgramHotKey.Location = New System.Drawing.Point(7, 95)
        Me.chkProgramHotKey.Name = "chkProgramHotKey"
        Me.chkProgramHotKey.Size = New System.Drawing.Size(168, 17)
        Me.chkProgramHotKey.TabIndex = 7
        Me.chkProgramHotKey.Text = "Active hotkey for this software"
        Me.chkProgramHotKey.UseVisualStyleBackColor = True
        '
        'lblOfcmbProgramWindowState
        '
        Me.lblOfcmbProgramWindowState.AutoSize = True
        Me.lblOfcmbProgramWindowState.Location = New System.Drawing.Point(276, 48)
        Me.lblOfcmbProgramWindowState.Name = "lblOfcmbProgramWindowState"
        Me.lblOfcmbProgramWindowState.Size = New System.Drawing.Size(74, 13)
        Me.lblOfcmbProgramWindowState.TabIndex = 5
        Me.lblOfcmbProgramWindowState.Text = "Window State"
        '
        'cmbProgramWindowState
        '
        Me.cmbProgramWindowState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProgramWindowState.FormattingEnabled = True
        Me.cmbProgramWindowState.Location = New System.Drawing.Point(279, 67)
        Me.cmbProgramWindowState.Name = "cmbProgramWindowState"
        Me.cmbProgramWindowState.Size = New System.Drawing.Size(117, 21)
        Me.cmbProgramWindowState.TabIndex = 6
        '
        'lblOfcmbProgramAutorunMode
        '
        Me.lblOfcmbProgramAutorunMode.AutoSize = True
        Me.lblOfcmbProgramAutorunMode.Location = New System.Drawing.Point(3, 48)
        Me.lblOfcmbProgramAutorunMode.Name = "lblOfcmbProgramAutorunMode"
        Me.lblOfcmbProgramAutorunMode.Size = New System.Drawing.Size(68, 13)
        Me.lblOfcmbProgramAutorunMode.TabIndex = 3
        Me.lblOfcmbProgramAutorunMode.Text = "AutoExecute"
        '
        'cmbProgramAutorunMode
        '
        Me.cmbProgramAutorunMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProgramAutorunMode.FormattingEnabled = True
        Me.cmbProgramAutorunMode.Location = New System.Drawing.Point(7, 67)
        Me.cmbProgramAutorunMode.Name = "cmbProgramAutorunMode"
        Me.cmbProgramAutorunMode.Size = New System.Drawing.Size(266, 21)
        Me.cmbProgramAutorunMode.TabIndex = 4
        '
        'lblOftxtProgramWorkingDir
        '
        Me.lblOftxtProgramWorkingDir.AutoSize = True
        Me.lblOftxtProgramWorkingDir.Location = New System.Drawing.Point(3, 5)
        Me.lblOftxtProgramWorkingDir.Name = "lblOftxtProgramWorkingDir"
        Me.lblOftxtProgramWorkingDir.Size = New System.Drawing.Size(171, 13)
        Me.lblOftxtProgramWorkingDir.TabIndex = 0
        Me.lblOftxtProgramWorkingDir.Text = "Custom working directory (optional)"
        '
        'btnOpenWorkingFolder
        '
        Me.btnOpenWorkingFolder.Image = My.Resources.Resources.IMG_EXPLORE_FILES
        Me.btnOpenWorkingFolder.Location = New System.Drawing.Point(300, 20)
        Me.btnOpenWorkingFolder.Name = "btnOpenWorkingFolder"
        Me.btnOpenWorkingFolder.Size = New System.Drawing.Size(96, 22)
        Me.btnOpenWorkingFolder.TabIndex = 2
        Me.btnOpenWorkingFolder.Text = "Browse"
        Me.btnOpenWorkingFolder.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOpenWorkingFolder.UseVisualStyleBackColor = True
        '
        'txtProgramWorkingDir
        '
        Me.txtProgramWorkingDir.Location = New System.Drawing.Point(6, 21)
        Me.txtProgramWorkingDir.Name = "txtProgramWorkingDir"
        Me.txtProgramWorkingDir.Size = New System.Drawing.Size(288, 20)
        Me.txtProgramWorkingDir.TabIndex = 1
        '
        'TabInfo
        '
        Me.TabInfo.Controls.Add(Me.chkIgnoreUpgradesAlert)
        Me.TabInfo.Controls.Add(Me.lblOfTxtWppURL)
        Me.TabInfo.Controls.Add(Me.txtWppURL)
        Me.TabInfo.Controls.Add(Me.lblOftxtSoftwareVersion)
        Me.TabInfo.Controls.Add(Me.lblOftxtOfficialWebSite)
        Me.TabInfo.Controls.Add(Me.txtOfficialWebSite)
        Me.TabInfo.Controls.Add(Me.txtSoftwareVersion)
        Me.TabInfo.ImageIndex = 2
        Me.TabInfo.Location = New System.Drawing.Point(4, 23)
        Me.TabInfo.Margin = New System.Windows.Forms.Padding(2)
        Me.TabInfo.Name = "TabInfo"
        Me.TabInfo.Padding = New System.Windows.Forms.Padding(2)
        Me.TabInfo.Size = New System.Drawing.Size(402, 263)
        Me.TabInfo.TabIndex = 2
        Me.TabInfo.Text = "Info"
        Me.TabInfo.UseVisualStyleBackColor = True
        '
        'chkIgnoreUpgradesAlert
        '
        Me.chkIgnoreUpgradesAlert.AutoSize = True
        Me.chkIgnoreUpgradesAlert.Location = New System.Drawing.Point(8, 97)
        Me.chkIgnoreUpgradesAlert.Name = "chkIgnoreUpgradesAlert"
        Me.chkIgnoreUpgradesAlert.Size = New System.Drawing.Size(105, 17)
        Me.chkIgnoreUpgradesAlert.TabIndex = 15
        Me.chkIgnoreUpgradesAlert.Text = "Ignore Upgrades"
        Me.chkIgnoreUpgradesAlert.UseVisualStyleBackColor = True
        '
        'lblOfTxtWppURL
        '
        Me.lblOfTxtWppURL.AutoSize = True
        Me.lblOfTxtWppURL.Location = New System.Drawing.Point(3, 117)
        Me.lblOfTxtWppURL.Name = "lblOfTxtWppURL"
        Me.lblOfTxtWppURL.Size = New System.Drawing.Size(108, 13)
        Me.lblOfTxtWppURL.TabIndex = 13
        Me.lblOfTxtWppURL.Text = "wPP Download Page"
        '
        'txtWppURL
        '
        Me.txtWppURL.Location = New System.Drawing.Point(6, 133)
        Me.txtWppURL.Name = "txtWppURL"
        Me.txtWppURL.Size = New System.Drawing.Size(385, 20)
        Me.txtWppURL.TabIndex = 14
        '
        'lblOftxtSoftwareVersion
        '
        Me.lblOftxtSoftwareVersion.AutoSize = True
        Me.lblOftxtSoftwareVersion.Location = New System.Drawing.Point(5, 50)
        Me.lblOftxtSoftwareVersion.Name = "lblOftxtSoftwareVersion"
        Me.lblOftxtSoftwareVersion.Size = New System.Drawing.Size(42, 13)
        Me.lblOftxtSoftwareVersion.TabIndex = 11
        Me.lblOftxtSoftwareVersion.Text = "Version"
        '
        'lblOftxtOfficialWebSite
        '
        Me.lblOftxtOfficialWebSite.AutoSize = True
        Me.lblOftxtOfficialWebSite.Location = New System.Drawing.Point(5, 11)
        Me.lblOftxtOfficialWebSite.Name = "lblOftxtOfficialWebSite"
        Me.lblOftxtOfficialWebSite.Size = New System.Drawing.Size(89, 13)
        Me.lblOftxtOfficialWebSite.TabIndex = 9
        Me.lblOftxtOfficialWebSite.Text = "Official web page"
        '
        'txtOfficialWebSite
        '
        Me.txtOfficialWebSite.Location = New System.Drawing.Point(8, 27)
        Me.txtOfficialWebSite.Name = "txtOfficialWebSite"
        Me.txtOfficialWebSite.Size = New System.Drawing.Size(385, 20)
        Me.txtOfficialWebSite.TabIndex = 10
        '
        'txtSoftwareVersion
        '
        Me.txtSoftwareVersion.Location = New System.Drawing.Point(8, 66)
        Me.txtSoftwareVersion.Name = "txtSoftwareVersion"
        Me.txtSoftwareVersion.Size = New System.Drawing.Size(270, 20)
        Me.txtSoftwareVersion.TabIndex = 12
        '
        'TabAssociation
        '
        Me.TabAssociation.Controls.Add(Me.fraSectionAssociation)
        Me.TabAssociation.Controls.Add(Me.fraAddAssociation)
        Me.TabAssociation.Controls.Add(Me.fraListAssociation)
        Me.TabAssociation.ImageIndex = 3
        Me.TabAssociation.Location = New System.Drawing.Point(4, 23)
        Me.TabAssociation.Name = "TabAssociation"
        Me.TabAssociation.Size = New System.Drawing.Size(402, 263)
        Me.TabAssociation.TabIndex = 3
        Me.TabAssociation.Text = "File Association"
        Me.TabAssociation.UseVisualStyleBackColor = True
        '
        'fraSectionAssociation
        '
        Me.fraSectionAssociation.Controls.Add(Me.optAlternativeSection)
        Me.fraSectionAssociation.Controls.Add(Me.optPrimarySection)
        Me.fraSectionAssociation.Location = New System.Drawing.Point(111, 4)
        Me.fraSectionAssociation.Name = "fraSectionAssociation"
        Me.fraSectionAssociation.Size = New System.Drawing.Size(285, 52)
        Me.fraSectionAssociation.TabIndex = 7
        Me.fraSectionAssociation.TabStop = False
        Me.fraSectionAssociation.Text = "Association Type"
        '
        'optAlternativeSection
        '
        Me.optAlternativeSection.AutoSize = True
        Me.optAlternativeSection.Location = New System.Drawing.Point(135, 18)
        Me.optAlternativeSection.Name = "optAlternativeSection"
        Me.optAlternativeSection.Size = New System.Drawing.Size(75, 17)
        Me.optAlternativeSection.TabIndex = 1
        Me.optAlternativeSection.Text = "Alternative"
        Me.optAlternativeSection.UseVisualStyleBackColor = True
        '
        'optPrimarySection
        '
        Me.optPrimarySection.AutoSize = True
        Me.optPrimarySection.Checked = True
        Me.optPrimarySection.Location = New System.Drawing.Point(10, 18)
        Me.optPrimarySection.Name = "optPrimarySection"
        Me.optPrimarySection.Size = New System.Drawing.Size(59, 17)
        Me.optPrimarySection.TabIndex = 0
        Me.optPrimarySection.TabStop = True
        Me.optPrimarySection.Text = "Primary"
        Me.optPrimarySection.UseVisualStyleBackColor = True
        '
        'fraAddAssociation
        '
        Me.fraAddAssociation.Controls.Add(Me.lblWarning)
        Me.fraAddAssociation.Controls.Add(Me.btnImportCAFE)
        Me.fraAddAssociation.Controls.Add(Me.lblOfAddExt)
        Me.fraAddAssociation.Controls.Add(Me.txtExtension)
        Me.fraAddAssociation.Controls.Add(Me.btnAssociate)
        Me.fraAddAssociation.Controls.Add(Me.btnBrowswExtension)
        Me.fraAddAssociation.Location = New System.Drawing.Point(111, 62)
        Me.fraAddAssociation.Name = "fraAddAssociation"
        Me.fraAddAssociation.Size = New System.Drawing.Size(285, 198)
        Me.fraAddAssociation.TabIndex = 6
        Me.fraAddAssociation.TabStop = False
        Me.fraAddAssociation.Text = "Add an association"
        '
        'lblWarning
        '
        Me.lblWarning.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblWarning.Location = New System.Drawing.Point(7, 113)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(272, 45)
        Me.lblWarning.TabIndex = 6
        Me.lblWarning.Text = "Warning... This actions have immediate effect!"
        Me.lblWarning.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'btnImportCAFE
        '
        Me.btnImportCAFE.Enabled = False
        Me.btnImportCAFE.Location = New System.Drawing.Point(10, 169)
        Me.btnImportCAFE.Name = "btnImportCAFE"
        Me.btnImportCAFE.Size = New System.Drawing.Size(111, 23)
        Me.btnImportCAFE.TabIndex = 5
        Me.btnImportCAFE.Text = "Import CAFE"
        Me.btnImportCAFE.UseVisualStyleBackColor = True
        '
        'lblOfAddExt
        '
        Me.lblOfAddExt.Location = New System.Drawing.Point(7, 20)
        Me.lblOfAddExt.Name = "lblOfAddExt"
        Me.lblOfAddExt.Size = New System.Drawing.Size(272, 64)
        Me.lblOfAddExt.TabIndex = 4
        Me.lblOfAddExt.Text = "You can either use the browser button to get a file with the chosen extension, or " & _
        "you can directly type the chosen extension, beginning with the dot."
        '
        'txtExtension
        '
        Me.txtExtension.AllowDrop = True
        Me.txtExtension.Location = New System.Drawing.Point(6, 89)
        Me.txtExtension.Name = "txtExtension"
        Me.txtExtension.Size = New System.Drawing.Size(235, 20)
        Me.txtExtension.TabIndex = 2
        '
        'btnAssociate
        '
        Me.btnAssociate.Enabled = False
        Me.btnAssociate.Location = New System.Drawing.Point(195, 169)
        Me.btnAssociate.Name = "btnAssociate"
        Me.btnAssociate.Size = New System.Drawing.Size(84, 23)
        Me.btnAssociate.TabIndex = 4
        Me.btnAssociate.Text = "Associate"
        Me.btnAssociate.UseVisualStyleBackColor = True
        '
        'btnBrowswExtension
        '
        Me.btnBrowswExtension.Image = My.Resources.Resources.IMG_EXPLORE_FILES
        Me.btnBrowswExtension.Location = New System.Drawing.Point(247, 87)
        Me.btnBrowswExtension.Name = "btnBrowswExtension"
        Me.btnBrowswExtension.Size = New System.Drawing.Size(32, 23)
        Me.btnBrowswExtension.TabIndex = 3
        Me.btnBrowswExtension.UseVisualStyleBackColor = True
        '
        'fraListAssociation
        '
        Me.fraListAssociation.Controls.Add(Me.lisExtensions)
        Me.fraListAssociation.Controls.Add(Me.btnRemoveAssociation)
        Me.fraListAssociation.Location = New System.Drawing.Point(3, 3)
        Me.fraListAssociation.Name = "fraListAssociation"
        Me.fraListAssociation.Size = New System.Drawing.Size(102, 257)
        Me.fraListAssociation.TabIndex = 1
        Me.fraListAssociation.TabStop = False
        Me.fraListAssociation.Text = "Extensions List"
        '
        'lisExtensions
        '
        Me.lisExtensions.FormattingEnabled = True
        Me.lisExtensions.Location = New System.Drawing.Point(6, 19)
        Me.lisExtensions.Name = "lisExtensions"
        Me.lisExtensions.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lisExtensions.Size = New System.Drawing.Size(90, 199)
        Me.lisExtensions.TabIndex = 0
        '
        'btnRemoveAssociation
        '
        Me.btnRemoveAssociation.Enabled = False
        Me.btnRemoveAssociation.Location = New System.Drawing.Point(6, 228)
        Me.btnRemoveAssociation.Name = "btnRemoveAssociation"
        Me.btnRemoveAssociation.Size = New System.Drawing.Size(90, 23)
        Me.btnRemoveAssociation.TabIndex = 5
        Me.btnRemoveAssociation.Text = "Remove"
        Me.btnRemoveAssociation.UseVisualStyleBackColor = True
        '
        'TabProtocol
        '
        Me.TabProtocol.Controls.Add(Me.panProtocols)
        Me.TabProtocol.ImageIndex = 4
        Me.TabProtocol.Location = New System.Drawing.Point(4, 23)
        Me.TabProtocol.Name = "TabProtocol"
        Me.TabProtocol.Size = New System.Drawing.Size(402, 263)
        Me.TabProtocol.TabIndex = 4
        Me.TabProtocol.Text = "Protocols"
        Me.TabProtocol.UseVisualStyleBackColor = True
        '
        'panProtocols
        '
        Me.panProtocols.Controls.Add(Me.chkFtpActive)
        Me.panProtocols.Controls.Add(Me.lblOfTxtFtpCmd)
        Me.panProtocols.Controls.Add(Me.chkHttpActive)
        Me.panProtocols.Controls.Add(Me.lblOfTxtHttpCmd)
        Me.panProtocols.Controls.Add(Me.chkMailToActive)
        Me.panProtocols.Controls.Add(Me.txtFtpCmd)
        Me.panProtocols.Controls.Add(Me.lblOftxtMailToCmd)
        Me.panProtocols.Controls.Add(Me.txtHttpCmd)
        Me.panProtocols.Controls.Add(Me.txtMailToCmd)
        Me.panProtocols.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panProtocols.Location = New System.Drawing.Point(0, 0)
        Me.panProtocols.Name = "panProtocols"
        Me.panProtocols.Size = New System.Drawing.Size(402, 263)
        Me.panProtocols.TabIndex = 3
        '
        'chkFtpActive
        '
        Me.chkFtpActive.AutoSize = True
        Me.chkFtpActive.Location = New System.Drawing.Point(3, 127)
        Me.chkFtpActive.Name = "chkFtpActive"
        Me.chkFtpActive.Size = New System.Drawing.Size(41, 17)
        Me.chkFtpActive.TabIndex = 0
        Me.chkFtpActive.Text = "Ftp"
        Me.chkFtpActive.UseVisualStyleBackColor = True
        '
        'lblOfTxtFtpCmd
        '
        Me.lblOfTxtFtpCmd.AutoSize = True
        Me.lblOfTxtFtpCmd.Location = New System.Drawing.Point(0, 147)
        Me.lblOfTxtFtpCmd.Name = "lblOfTxtFtpCmd"
        Me.lblOfTxtFtpCmd.Size = New System.Drawing.Size(57, 13)
        Me.lblOfTxtFtpCmd.TabIndex = 1
        Me.lblOfTxtFtpCmd.Text = "Command:"
        '
        'chkHttpActive
        '
        Me.chkHttpActive.AutoSize = True
        Me.chkHttpActive.Location = New System.Drawing.Point(3, 65)
        Me.chkHttpActive.Name = "chkHttpActive"
        Me.chkHttpActive.Size = New System.Drawing.Size(82, 17)
        Me.chkHttpActive.TabIndex = 0
        Me.chkHttpActive.Text = "Http / Https"
        Me.chkHttpActive.UseVisualStyleBackColor = True
        '
        'lblOfTxtHttpCmd
        '
        Me.lblOfTxtHttpCmd.AutoSize = True
        Me.lblOfTxtHttpCmd.Location = New System.Drawing.Point(0, 85)
        Me.lblOfTxtHttpCmd.Name = "lblOfTxtHttpCmd"
        Me.lblOfTxtHttpCmd.Size = New System.Drawing.Size(57, 13)
        Me.lblOfTxtHttpCmd.TabIndex = 1
        Me.lblOfTxtHttpCmd.Text = "Command:"
        '
        'chkMailToActive
        '
        Me.chkMailToActive.AutoSize = True
        Me.chkMailToActive.Location = New System.Drawing.Point(3, 3)
        Me.chkMailToActive.Name = "chkMailToActive"
        Me.chkMailToActive.Size = New System.Drawing.Size(58, 17)
        Me.chkMailToActive.TabIndex = 0
        Me.chkMailToActive.Text = "MailTo"
        Me.chkMailToActive.UseVisualStyleBackColor = True
        '
        'txtFtpCmd
        '
        Me.txtFtpCmd.Location = New System.Drawing.Point(3, 163)
        Me.txtFtpCmd.Name = "txtFtpCmd"
        Me.txtFtpCmd.Size = New System.Drawing.Size(394, 20)
        Me.txtFtpCmd.TabIndex = 2
        '
        'lblOftxtMailToCmd
        '
        Me.lblOftxtMailToCmd.AutoSize = True
        Me.lblOftxtMailToCmd.Location = New System.Drawing.Point(0, 23)
        Me.lblOftxtMailToCmd.Name = "lblOftxtMailToCmd"
        Me.lblOftxtMailToCmd.Size = New System.Drawing.Size(57, 13)
        Me.lblOftxtMailToCmd.TabIndex = 1
        Me.lblOftxtMailToCmd.Text = "Command:"
        '
        'txtHttpCmd
        '
        Me.txtHttpCmd.Location = New System.Drawing.Point(3, 101)
        Me.txtHttpCmd.Name = "txtHttpCmd"
        Me.txtHttpCmd.Size = New System.Drawing.Size(394, 20)
        Me.txtHttpCmd.TabIndex = 2
        '
        'txtMailToCmd
        '
        Me.txtMailToCmd.Location = New System.Drawing.Point(3, 39)
        Me.txtMailToCmd.Name = "txtMailToCmd"
        Me.txtMailToCmd.Size = New System.Drawing.Size(394, 20)
        Me.txtMailToCmd.TabIndex = 2
        '
        'imlTabs
        '
        Me.imlTabs.ImageStream = CType(resources.GetObject("imlTabs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlTabs.TransparentColor = System.Drawing.Color.Transparent
        Me.imlTabs.Images.SetKeyName(0, "IMG_TAB_GENERAL.png")
        Me.imlTabs.Images.SetKeyName(1, "IMG_TAB_ADVANCED.png")
        Me.imlTabs.Images.SetKeyName(2, "IMG_TAB_INFO.png")
        Me.imlTabs.Images.SetKeyName(3, "IMG_FILE_ASSOCIATIONS.png")
        Me.imlTabs.Images.SetKeyName(4, "IMG_TAB_PROTOCOL.png")
        '
        'opfDialog
        '
        Me.opfDialog.FileName = "OpenFileDialog1"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(229, 308)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(193, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'frmProgram
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(434, 349)
        Me.Controls.Add(Me.TabProperty)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProgram"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Properties"
        Me.TabProperty.ResumeLayout(False)
        Me.TabGeneral.ResumeLayout(False)
        Me.TabGeneral.PerformLayout()
        Me.cmsLinkBrowse.ResumeLayout(False)
        Me.TabAdvanced.ResumeLayout(False)
        Me.TabAdvanced.PerformLayout()
        Me.TabInfo.ResumeLayout(False)
        Me.TabInfo.PerformLayout()
        Me.TabAssociation.ResumeLayout(False)
        Me.fraSectionAssociation.ResumeLayout(False)
        Me.fraSectionAssociation.PerformLayout()
        Me.fraAddAssociation.ResumeLayout(False)
        Me.fraAddAssociation.PerformLayout()
        Me.fraListAssociation.ResumeLayout(False)
        Me.TabProtocol.ResumeLayout(False)
        Me.panProtocols.ResumeLayout(False)
        Me.panProtocols.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents TabProperty As System.Windows.Forms.TabControl
    Friend WithEvents TabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents TabAdvanced As System.Windows.Forms.TabPage
    Friend WithEvents lblOfName As System.Windows.Forms.Label
    Friend WithEvents txtProgramName As System.Windows.Forms.TextBox
    Friend WithEvents txtProgramDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblOfDescription As System.Windows.Forms.Label
    Friend WithEvents lblOftxtProgramLink As System.Windows.Forms.Label
    Friend WithEvents txtProgramLink As System.Windows.Forms.TextBox
    Friend WithEvents txtProgramParameters As System.Windows.Forms.TextBox
    Friend WithEvents btnOpenIcon As System.Windows.Forms.Button
    Friend WithEvents txtProgramIcon As System.Windows.Forms.TextBox
    Friend WithEvents lblOfIcon As System.Windows.Forms.Label
    Friend WithEvents lblOfProgramParameters As System.Windows.Forms.Label
    Friend WithEvents lblOftxtProgramWorkingDir As System.Windows.Forms.Label
    Friend WithEvents btnOpenWorkingFolder As System.Windows.Forms.Button
    Friend WithEvents txtProgramWorkingDir As System.Windows.Forms.TextBox
    Friend WithEvents lblOfcmbProgramAutorunMode As System.Windows.Forms.Label
    Friend WithEvents cmbProgramAutorunMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblOfcmbProgramWindowState As System.Windows.Forms.Label
    Friend WithEvents cmbProgramWindowState As System.Windows.Forms.ComboBox
    Friend WithEvents chkProgramHotKey As System.Windows.Forms.CheckBox
    Friend WithEvents lblOfcmbProgramActionOnExe As System.Windows.Forms.Label
    Friend WithEvents cmbProgramActionOnExe As System.Windows.Forms.ComboBox
    Friend WithEvents cmbProgramHotKeyCode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbProgramHotKeyModifier As System.Windows.Forms.ComboBox
    Friend WithEvents chkProgramIsNotOnMRU As System.Windows.Forms.CheckBox
    Friend WithEvents chkProgramHideSoftwareMenu As System.Windows.Forms.CheckBox
    Friend WithEvents chkProgramShortcutDesktop As System.Windows.Forms.CheckBox
    Friend WithEvents opfDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents flbDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkProgramAsAdmin As System.Windows.Forms.CheckBox
    Friend WithEvents TabInfo As System.Windows.Forms.TabPage
    Friend WithEvents lblOftxtSoftwareVersion As System.Windows.Forms.Label
    Friend WithEvents lblOftxtOfficialWebSite As System.Windows.Forms.Label
    Friend WithEvents txtOfficialWebSite As System.Windows.Forms.TextBox
    Friend WithEvents txtSoftwareVersion As System.Windows.Forms.TextBox
    Friend WithEvents chkSendTo As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents imlTabs As System.Windows.Forms.ImageList
    Friend WithEvents TabAssociation As System.Windows.Forms.TabPage
    Friend WithEvents fraListAssociation As System.Windows.Forms.GroupBox
    Friend WithEvents lisExtensions As System.Windows.Forms.ListBox
    Friend WithEvents fraAddAssociation As System.Windows.Forms.GroupBox
    Friend WithEvents lblOfAddExt As System.Windows.Forms.Label
    Friend WithEvents txtExtension As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowswExtension As System.Windows.Forms.Button
    Friend WithEvents btnRemoveAssociation As System.Windows.Forms.Button
    Friend WithEvents btnAssociate As System.Windows.Forms.Button
    Friend WithEvents btnImportCAFE As System.Windows.Forms.Button
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents fraSectionAssociation As System.Windows.Forms.GroupBox
    Friend WithEvents optAlternativeSection As System.Windows.Forms.RadioButton
    Friend WithEvents optPrimarySection As System.Windows.Forms.RadioButton
    Friend WithEvents TabProtocol As System.Windows.Forms.TabPage
    Friend WithEvents txtMailToCmd As System.Windows.Forms.TextBox
    Friend WithEvents lblOftxtMailToCmd As System.Windows.Forms.Label
    Friend WithEvents chkMailToActive As System.Windows.Forms.CheckBox
    Friend WithEvents txtHttpCmd As System.Windows.Forms.TextBox
    Friend WithEvents lblOfTxtHttpCmd As System.Windows.Forms.Label
    Friend WithEvents chkHttpActive As System.Windows.Forms.CheckBox
    Friend WithEvents txtFtpCmd As System.Windows.Forms.TextBox
    Friend WithEvents lblOfTxtFtpCmd As System.Windows.Forms.Label
    Friend WithEvents chkFtpActive As System.Windows.Forms.CheckBox
    Friend WithEvents panProtocols As System.Windows.Forms.Panel
    Friend WithEvents lblOfTxtWppURL As System.Windows.Forms.Label
    Friend WithEvents txtWppURL As System.Windows.Forms.TextBox
    Friend WithEvents chkIgnoreUpgradesAlert As System.Windows.Forms.CheckBox
    Friend WithEvents chkAssociationsPriority As System.Windows.Forms.CheckBox
    Friend WithEvents btnOpenExecutable As peldeVio.Utility.Window.ChoiceButton
    Friend WithEvents cmsLinkBrowse As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmFolderBrowse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmDocumentsBrowse As System.Windows.Forms.ToolStripMenuItem
End Class
