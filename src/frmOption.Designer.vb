<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOption
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabOptions = New System.Windows.Forms.TabControl()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.flpGeneral = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkStartOnWindowsStartup = New System.Windows.Forms.CheckBox()
        Me.chkActiveAutorun = New System.Windows.Forms.CheckBox()
        Me.chkAutorunInf = New System.Windows.Forms.CheckBox()
        Me.chkStartUpShowPanel = New System.Windows.Forms.CheckBox()
        Me.chkHoldSize = New System.Windows.Forms.CheckBox()
        Me.chkWindowTitleSmall = New System.Windows.Forms.CheckBox()
        Me.chkMainOnTop = New System.Windows.Forms.CheckBox()
        Me.lblOpacity = New System.Windows.Forms.Label()
        Me.nudOpacity = New System.Windows.Forms.NumericUpDown()
        Me.chkDockEnabled = New System.Windows.Forms.CheckBox()
        Me.lblDockBorderPercentage = New System.Windows.Forms.Label()
        Me.nudDockBorderPercentage = New System.Windows.Forms.NumericUpDown()
        Me.btnTreeViewFont = New System.Windows.Forms.Button()
        Me.chkExpertMode = New System.Windows.Forms.CheckBox()
        Me.tabTray = New System.Windows.Forms.TabPage()
        Me.flpTray = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkActiveTrayIcon = New System.Windows.Forms.CheckBox()
        Me.lblTrayIconPath = New System.Windows.Forms.Label()
        Me.txtTrayIconPath = New System.Windows.Forms.TextBox()
        Me.btnTrayIconPath = New System.Windows.Forms.Button()
        Me.lblActionClickLeft = New System.Windows.Forms.Label()
        Me.cmbActionClickLeft = New System.Windows.Forms.ComboBox()
        Me.chkActiveMRU = New System.Windows.Forms.CheckBox()
        Me.chkActiveSubMenuMRU = New System.Windows.Forms.CheckBox()
        Me.lblMRUNumber = New System.Windows.Forms.Label()
        Me.nudMRUNumber = New System.Windows.Forms.NumericUpDown()
        Me.btnClearMRU = New System.Windows.Forms.Button()
        Me.tabAdvanced = New System.Windows.Forms.TabPage()
        Me.flpAdvanced = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkActiveBackup = New System.Windows.Forms.CheckBox()
        Me.lblBackupNumber = New System.Windows.Forms.Label()
        Me.nudBackupNumber = New System.Windows.Forms.NumericUpDown()
        Me.chkActiveHotKey = New System.Windows.Forms.CheckBox()
        Me.chkAutomaticSearch = New System.Windows.Forms.CheckBox()
        Me.lblAutomaticSearchMinCharacter = New System.Windows.Forms.Label()
        Me.nudAutomaticSearchMinCharacter = New System.Windows.Forms.NumericUpDown()
        Me.chkHideSearch = New System.Windows.Forms.CheckBox()
        Me.chkHideStats = New System.Windows.Forms.CheckBox()
        Me.chkAutoWebCheck = New System.Windows.Forms.CheckBox()
        Me.lblDownloadURL = New System.Windows.Forms.Label()
        Me.txtDownloadURL = New System.Windows.Forms.TextBox()
        Me.chkAutomaticCulture = New System.Windows.Forms.CheckBox()
        Me.cmbCulture = New System.Windows.Forms.ComboBox()
        Me.tabDrives = New System.Windows.Forms.TabPage()
        Me.flpDrives = New System.Windows.Forms.FlowLayoutPanel()
        Me.SubstDrivesList1 = New peldeVio.SubstDrivesList()
        Me.chkLeaveDrivesOnExit = New System.Windows.Forms.CheckBox()
        Me.chkSubstAlsoAsAdmin = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.fodTreeViewFont = New System.Windows.Forms.FontDialog()
        Me.opfDialog = New System.Windows.Forms.OpenFileDialog()
        CType(Me.nudOpacity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDockBorderPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMRUNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBackupNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAutomaticSearchMinCharacter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOptions.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.flpGeneral.SuspendLayout()
        Me.tabTray.SuspendLayout()
        Me.flpTray.SuspendLayout()
        Me.tabAdvanced.SuspendLayout()
        Me.flpAdvanced.SuspendLayout()
        Me.tabDrives.SuspendLayout()
        Me.flpDrives.SuspendLayout()
        Me.SuspendLayout()
        'tabOptions
        Me.tabOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabOptions.Controls.Add(Me.tabGeneral)
        Me.tabOptions.Controls.Add(Me.tabTray)
        Me.tabOptions.Controls.Add(Me.tabAdvanced)
        Me.tabOptions.Controls.Add(Me.tabDrives)
        Me.tabOptions.Location = New System.Drawing.Point(8, 8)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.SelectedIndex = 0
        Me.tabOptions.Size = New System.Drawing.Size(396, 420)
        Me.tabOptions.TabIndex = 0
        'tabGeneral
        Me.tabGeneral.Controls.Add(Me.flpGeneral)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeneral.Text = "General"
        'flpGeneral
        Me.flpGeneral.AutoScroll = True
        Me.flpGeneral.Controls.Add(Me.chkStartOnWindowsStartup)
        Me.flpGeneral.Controls.Add(Me.chkActiveAutorun)
        Me.flpGeneral.Controls.Add(Me.chkAutorunInf)
        Me.flpGeneral.Controls.Add(Me.chkStartUpShowPanel)
        Me.flpGeneral.Controls.Add(Me.chkHoldSize)
        Me.flpGeneral.Controls.Add(Me.chkWindowTitleSmall)
        Me.flpGeneral.Controls.Add(Me.chkMainOnTop)
        Me.flpGeneral.Controls.Add(Me.lblOpacity)
        Me.flpGeneral.Controls.Add(Me.nudOpacity)
        Me.flpGeneral.Controls.Add(Me.chkDockEnabled)
        Me.flpGeneral.Controls.Add(Me.lblDockBorderPercentage)
        Me.flpGeneral.Controls.Add(Me.nudDockBorderPercentage)
        Me.flpGeneral.Controls.Add(Me.btnTreeViewFont)
        Me.flpGeneral.Controls.Add(Me.chkExpertMode)
        Me.flpGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpGeneral.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpGeneral.Name = "flpGeneral"
        Me.flpGeneral.WrapContents = False
        'chkStartOnWindowsStartup
        Me.chkStartOnWindowsStartup.AutoSize = True
        Me.chkStartOnWindowsStartup.Name = "chkStartOnWindowsStartup"
        Me.chkStartOnWindowsStartup.Text = "Start with Windows"
        'chkActiveAutorun
        Me.chkActiveAutorun.AutoSize = True
        Me.chkActiveAutorun.Name = "chkActiveAutorun"
        Me.chkActiveAutorun.Text = "Start the autorun programs"
        'chkAutorunInf
        Me.chkAutorunInf.AutoSize = True
        Me.chkAutorunInf.Name = "chkAutorunInf"
        Me.chkAutorunInf.Text = "Create XAutorun.ini in the suite folder"
        'chkStartUpShowPanel
        Me.chkStartUpShowPanel.AutoSize = True
        Me.chkStartUpShowPanel.Name = "chkStartUpShowPanel"
        Me.chkStartUpShowPanel.Text = "Show the window at start"
        'chkHoldSize
        Me.chkHoldSize.AutoSize = True
        Me.chkHoldSize.Name = "chkHoldSize"
        Me.chkHoldSize.Text = "Fixed window size"
        'chkWindowTitleSmall
        Me.chkWindowTitleSmall.AutoSize = True
        Me.chkWindowTitleSmall.Name = "chkWindowTitleSmall"
        Me.chkWindowTitleSmall.Text = "Small title bar"
        'chkMainOnTop
        Me.chkMainOnTop.AutoSize = True
        Me.chkMainOnTop.Name = "chkMainOnTop"
        Me.chkMainOnTop.Text = "Always on top"
        'lblOpacity
        Me.lblOpacity.AutoSize = True
        Me.lblOpacity.Name = "lblOpacity"
        Me.lblOpacity.Text = "Opacity when inactive (%)"
        'nudOpacity
        Me.nudOpacity.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudOpacity.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudOpacity.Size = New System.Drawing.Size(60, 20)
        Me.nudOpacity.Value = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudOpacity.Name = "nudOpacity"
        'chkDockEnabled
        Me.chkDockEnabled.AutoSize = True
        Me.chkDockEnabled.Name = "chkDockEnabled"
        Me.chkDockEnabled.Text = "Dock to the screen borders"
        'lblDockBorderPercentage
        Me.lblDockBorderPercentage.AutoSize = True
        Me.lblDockBorderPercentage.Name = "lblDockBorderPercentage"
        Me.lblDockBorderPercentage.Text = "Docking distance (%)"
        'nudDockBorderPercentage
        Me.nudDockBorderPercentage.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudDockBorderPercentage.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudDockBorderPercentage.Size = New System.Drawing.Size(60, 20)
        Me.nudDockBorderPercentage.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudDockBorderPercentage.Name = "nudDockBorderPercentage"
        'btnTreeViewFont
        Me.btnTreeViewFont.AutoSize = True
        Me.btnTreeViewFont.Name = "btnTreeViewFont"
        Me.btnTreeViewFont.Text = "Menu font..."
        'chkExpertMode
        Me.chkExpertMode.AutoSize = True
        Me.chkExpertMode.Name = "chkExpertMode"
        Me.chkExpertMode.Text = "Expert mode"
        'tabTray
        Me.tabTray.Controls.Add(Me.flpTray)
        Me.tabTray.Name = "tabTray"
        Me.tabTray.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTray.Text = "Tray"
        'flpTray
        Me.flpTray.AutoScroll = True
        Me.flpTray.Controls.Add(Me.chkActiveTrayIcon)
        Me.flpTray.Controls.Add(Me.lblTrayIconPath)
        Me.flpTray.Controls.Add(Me.txtTrayIconPath)
        Me.flpTray.Controls.Add(Me.btnTrayIconPath)
        Me.flpTray.Controls.Add(Me.lblActionClickLeft)
        Me.flpTray.Controls.Add(Me.cmbActionClickLeft)
        Me.flpTray.Controls.Add(Me.chkActiveMRU)
        Me.flpTray.Controls.Add(Me.chkActiveSubMenuMRU)
        Me.flpTray.Controls.Add(Me.lblMRUNumber)
        Me.flpTray.Controls.Add(Me.nudMRUNumber)
        Me.flpTray.Controls.Add(Me.btnClearMRU)
        Me.flpTray.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpTray.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpTray.Name = "flpTray"
        Me.flpTray.WrapContents = False
        'chkActiveTrayIcon
        Me.chkActiveTrayIcon.AutoSize = True
        Me.chkActiveTrayIcon.Name = "chkActiveTrayIcon"
        Me.chkActiveTrayIcon.Text = "Show the tray icon"
        'lblTrayIconPath
        Me.lblTrayIconPath.AutoSize = True
        Me.lblTrayIconPath.Name = "lblTrayIconPath"
        Me.lblTrayIconPath.Text = "Tray icon file"
        'txtTrayIconPath
        Me.txtTrayIconPath.Size = New System.Drawing.Size(350, 20)
        Me.txtTrayIconPath.Name = "txtTrayIconPath"
        'btnTrayIconPath
        Me.btnTrayIconPath.AutoSize = True
        Me.btnTrayIconPath.Name = "btnTrayIconPath"
        Me.btnTrayIconPath.Text = "Browse..."
        'lblActionClickLeft
        Me.lblActionClickLeft.AutoSize = True
        Me.lblActionClickLeft.Name = "lblActionClickLeft"
        Me.lblActionClickLeft.Text = "Left click on the tray icon"
        'cmbActionClickLeft
        Me.cmbActionClickLeft.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbActionClickLeft.Size = New System.Drawing.Size(200, 21)
        Me.cmbActionClickLeft.Name = "cmbActionClickLeft"
        'chkActiveMRU
        Me.chkActiveMRU.AutoSize = True
        Me.chkActiveMRU.Name = "chkActiveMRU"
        Me.chkActiveMRU.Text = "Recent programs list"
        'chkActiveSubMenuMRU
        Me.chkActiveSubMenuMRU.AutoSize = True
        Me.chkActiveSubMenuMRU.Name = "chkActiveSubMenuMRU"
        Me.chkActiveSubMenuMRU.Text = "Recent programs in a submenu"
        'lblMRUNumber
        Me.lblMRUNumber.AutoSize = True
        Me.lblMRUNumber.Name = "lblMRUNumber"
        Me.lblMRUNumber.Text = "Recent programs kept"
        'nudMRUNumber
        Me.nudMRUNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMRUNumber.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.nudMRUNumber.Size = New System.Drawing.Size(60, 20)
        Me.nudMRUNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMRUNumber.Name = "nudMRUNumber"
        'btnClearMRU
        Me.btnClearMRU.AutoSize = True
        Me.btnClearMRU.Name = "btnClearMRU"
        Me.btnClearMRU.Text = "Clear the recent programs"
        'tabAdvanced
        Me.tabAdvanced.Controls.Add(Me.flpAdvanced)
        Me.tabAdvanced.Name = "tabAdvanced"
        Me.tabAdvanced.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAdvanced.Text = "Advanced"
        'flpAdvanced
        Me.flpAdvanced.AutoScroll = True
        Me.flpAdvanced.Controls.Add(Me.chkActiveBackup)
        Me.flpAdvanced.Controls.Add(Me.lblBackupNumber)
        Me.flpAdvanced.Controls.Add(Me.nudBackupNumber)
        Me.flpAdvanced.Controls.Add(Me.chkActiveHotKey)
        Me.flpAdvanced.Controls.Add(Me.chkAutomaticSearch)
        Me.flpAdvanced.Controls.Add(Me.lblAutomaticSearchMinCharacter)
        Me.flpAdvanced.Controls.Add(Me.nudAutomaticSearchMinCharacter)
        Me.flpAdvanced.Controls.Add(Me.chkHideSearch)
        Me.flpAdvanced.Controls.Add(Me.chkHideStats)
        Me.flpAdvanced.Controls.Add(Me.chkAutoWebCheck)
        Me.flpAdvanced.Controls.Add(Me.lblDownloadURL)
        Me.flpAdvanced.Controls.Add(Me.txtDownloadURL)
        Me.flpAdvanced.Controls.Add(Me.chkAutomaticCulture)
        Me.flpAdvanced.Controls.Add(Me.cmbCulture)
        Me.flpAdvanced.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpAdvanced.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpAdvanced.Name = "flpAdvanced"
        Me.flpAdvanced.WrapContents = False
        'chkActiveBackup
        Me.chkActiveBackup.AutoSize = True
        Me.chkActiveBackup.Name = "chkActiveBackup"
        Me.chkActiveBackup.Text = "Back up the menu at start"
        'lblBackupNumber
        Me.lblBackupNumber.AutoSize = True
        Me.lblBackupNumber.Name = "lblBackupNumber"
        Me.lblBackupNumber.Text = "Backups kept"
        'nudBackupNumber
        Me.nudBackupNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudBackupNumber.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudBackupNumber.Size = New System.Drawing.Size(60, 20)
        Me.nudBackupNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudBackupNumber.Name = "nudBackupNumber"
        'chkActiveHotKey
        Me.chkActiveHotKey.AutoSize = True
        Me.chkActiveHotKey.Name = "chkActiveHotKey"
        Me.chkActiveHotKey.Text = "Global hot keys"
        'chkAutomaticSearch
        Me.chkAutomaticSearch.AutoSize = True
        Me.chkAutomaticSearch.Name = "chkAutomaticSearch"
        Me.chkAutomaticSearch.Text = "Search while typing"
        'lblAutomaticSearchMinCharacter
        Me.lblAutomaticSearchMinCharacter.AutoSize = True
        Me.lblAutomaticSearchMinCharacter.Name = "lblAutomaticSearchMinCharacter"
        Me.lblAutomaticSearchMinCharacter.Text = "Characters before searching"
        'nudAutomaticSearchMinCharacter
        Me.nudAutomaticSearchMinCharacter.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudAutomaticSearchMinCharacter.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudAutomaticSearchMinCharacter.Size = New System.Drawing.Size(60, 20)
        Me.nudAutomaticSearchMinCharacter.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudAutomaticSearchMinCharacter.Name = "nudAutomaticSearchMinCharacter"
        'chkHideSearch
        Me.chkHideSearch.AutoSize = True
        Me.chkHideSearch.Name = "chkHideSearch"
        Me.chkHideSearch.Text = "Hide the search tab"
        'chkHideStats
        Me.chkHideStats.AutoSize = True
        Me.chkHideStats.Name = "chkHideStats"
        Me.chkHideStats.Text = "Hide the stats tab"
        'chkAutoWebCheck
        Me.chkAutoWebCheck.AutoSize = True
        Me.chkAutoWebCheck.Name = "chkAutoWebCheck"
        Me.chkAutoWebCheck.Text = "Check for upgrades at start"
        'lblDownloadURL
        Me.lblDownloadURL.AutoSize = True
        Me.lblDownloadURL.Name = "lblDownloadURL"
        Me.lblDownloadURL.Text = "Upgrade list address"
        'txtDownloadURL
        Me.txtDownloadURL.Size = New System.Drawing.Size(350, 20)
        Me.txtDownloadURL.Name = "txtDownloadURL"
        'chkAutomaticCulture
        Me.chkAutomaticCulture.AutoSize = True
        Me.chkAutomaticCulture.Name = "chkAutomaticCulture"
        Me.chkAutomaticCulture.Text = "Language of the system"
        'cmbCulture
        Me.cmbCulture.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCulture.Size = New System.Drawing.Size(200, 21)
        Me.cmbCulture.Name = "cmbCulture"
        'tabDrives
        Me.tabDrives.Controls.Add(Me.flpDrives)
        Me.tabDrives.Name = "tabDrives"
        Me.tabDrives.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDrives.Text = "Virtual drives"
        'flpDrives
        Me.flpDrives.AutoScroll = True
        Me.flpDrives.Controls.Add(Me.SubstDrivesList1)
        Me.flpDrives.Controls.Add(Me.chkLeaveDrivesOnExit)
        Me.flpDrives.Controls.Add(Me.chkSubstAlsoAsAdmin)
        Me.flpDrives.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpDrives.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpDrives.Name = "flpDrives"
        Me.flpDrives.WrapContents = False
        'SubstDrivesList1
        Me.SubstDrivesList1.Size = New System.Drawing.Size(364, 264)
        Me.SubstDrivesList1.Name = "SubstDrivesList1"
        'chkLeaveDrivesOnExit
        Me.chkLeaveDrivesOnExit.AutoSize = True
        Me.chkLeaveDrivesOnExit.Name = "chkLeaveDrivesOnExit"
        Me.chkLeaveDrivesOnExit.Text = "Leave the drives on exit"
        'chkSubstAlsoAsAdmin
        Me.chkSubstAlsoAsAdmin.AutoSize = True
        Me.chkSubstAlsoAsAdmin.Name = "chkSubstAlsoAsAdmin"
        Me.chkSubstAlsoAsAdmin.Text = "Also make the drives as administrator"
        'btnOK
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(248, 436)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        'btnCancel
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(329, 436)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        'opfDialog
        Me.opfDialog.Filter = "Icons (*.ico)|*.ico"
        'frmOption
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(412, 467)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.tabOptions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOption"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        CType(Me.nudOpacity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDockBorderPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMRUNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBackupNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAutomaticSearchMinCharacter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flpGeneral.ResumeLayout(False)
        Me.flpGeneral.PerformLayout()
        Me.tabGeneral.ResumeLayout(False)
        Me.flpTray.ResumeLayout(False)
        Me.flpTray.PerformLayout()
        Me.tabTray.ResumeLayout(False)
        Me.flpAdvanced.ResumeLayout(False)
        Me.flpAdvanced.PerformLayout()
        Me.tabAdvanced.ResumeLayout(False)
        Me.flpDrives.ResumeLayout(False)
        Me.flpDrives.PerformLayout()
        Me.tabDrives.ResumeLayout(False)
        Me.tabOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabOptions As System.Windows.Forms.TabControl
    Friend WithEvents tabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents flpGeneral As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents chkStartOnWindowsStartup As System.Windows.Forms.CheckBox
    Friend WithEvents chkActiveAutorun As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutorunInf As System.Windows.Forms.CheckBox
    Friend WithEvents chkStartUpShowPanel As System.Windows.Forms.CheckBox
    Friend WithEvents chkHoldSize As System.Windows.Forms.CheckBox
    Friend WithEvents chkWindowTitleSmall As System.Windows.Forms.CheckBox
    Friend WithEvents chkMainOnTop As System.Windows.Forms.CheckBox
    Friend WithEvents lblOpacity As System.Windows.Forms.Label
    Friend WithEvents nudOpacity As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkDockEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents lblDockBorderPercentage As System.Windows.Forms.Label
    Friend WithEvents nudDockBorderPercentage As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnTreeViewFont As System.Windows.Forms.Button
    Friend WithEvents chkExpertMode As System.Windows.Forms.CheckBox
    Friend WithEvents tabTray As System.Windows.Forms.TabPage
    Friend WithEvents flpTray As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents chkActiveTrayIcon As System.Windows.Forms.CheckBox
    Friend WithEvents lblTrayIconPath As System.Windows.Forms.Label
    Friend WithEvents txtTrayIconPath As System.Windows.Forms.TextBox
    Friend WithEvents btnTrayIconPath As System.Windows.Forms.Button
    Friend WithEvents lblActionClickLeft As System.Windows.Forms.Label
    Friend WithEvents cmbActionClickLeft As System.Windows.Forms.ComboBox
    Friend WithEvents chkActiveMRU As System.Windows.Forms.CheckBox
    Friend WithEvents chkActiveSubMenuMRU As System.Windows.Forms.CheckBox
    Friend WithEvents lblMRUNumber As System.Windows.Forms.Label
    Friend WithEvents nudMRUNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnClearMRU As System.Windows.Forms.Button
    Friend WithEvents tabAdvanced As System.Windows.Forms.TabPage
    Friend WithEvents flpAdvanced As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents chkActiveBackup As System.Windows.Forms.CheckBox
    Friend WithEvents lblBackupNumber As System.Windows.Forms.Label
    Friend WithEvents nudBackupNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkActiveHotKey As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutomaticSearch As System.Windows.Forms.CheckBox
    Friend WithEvents lblAutomaticSearchMinCharacter As System.Windows.Forms.Label
    Friend WithEvents nudAutomaticSearchMinCharacter As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkHideSearch As System.Windows.Forms.CheckBox
    Friend WithEvents chkHideStats As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoWebCheck As System.Windows.Forms.CheckBox
    Friend WithEvents lblDownloadURL As System.Windows.Forms.Label
    Friend WithEvents txtDownloadURL As System.Windows.Forms.TextBox
    Friend WithEvents chkAutomaticCulture As System.Windows.Forms.CheckBox
    Friend WithEvents cmbCulture As System.Windows.Forms.ComboBox
    Friend WithEvents tabDrives As System.Windows.Forms.TabPage
    Friend WithEvents flpDrives As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents SubstDrivesList1 As peldeVio.SubstDrivesList
    Friend WithEvents chkLeaveDrivesOnExit As System.Windows.Forms.CheckBox
    Friend WithEvents chkSubstAlsoAsAdmin As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents fodTreeViewFont As System.Windows.Forms.FontDialog
    Friend WithEvents opfDialog As System.Windows.Forms.OpenFileDialog
End Class
