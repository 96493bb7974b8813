<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGroupProgram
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGroupProgram))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.TabProperty = New System.Windows.Forms.TabControl
        Me.TabGeneral = New System.Windows.Forms.TabPage
        Me.btnMoveDown = New System.Windows.Forms.Button
        Me.btnMoveUp = New System.Windows.Forms.Button
        Me.lsvLinks = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.imlListLinks = New System.Windows.Forms.ImageList(Me.components)
        Me.btnOpenFolder = New System.Windows.Forms.Button
        Me.btnDeleteProgram = New System.Windows.Forms.Button
        Me.btnReplaceProgram = New System.Windows.Forms.Button
        Me.btnAddProgram = New System.Windows.Forms.Button
        Me.lblOftxtProgramLink = New System.Windows.Forms.Label
        Me.btnOpenFile = New System.Windows.Forms.Button
        Me.txtProgramLink = New System.Windows.Forms.TextBox
        Me.lblOfName = New System.Windows.Forms.Label
        Me.txtProgramName = New System.Windows.Forms.TextBox
        Me.TabDescription = New System.Windows.Forms.TabPage
        Me.txtProgramDescription = New System.Windows.Forms.TextBox
        Me.lblOfDescription = New System.Windows.Forms.Label
        Me.TabAdvanced = New System.Windows.Forms.TabPage
        Me.btnOpenIcon = New System.Windows.Forms.Button
        Me.txtProgramIcon = New System.Windows.Forms.TextBox
        Me.lblOfIcon = New System.Windows.Forms.Label
        Me.chkProgramAsAdmin = New System.Windows.Forms.CheckBox
        Me.chkProgramHideSoftwareMenu = New System.Windows.Forms.CheckBox
        Me.chkProgramIsNotOnMRU = New System.Windows.Forms.CheckBox
        Me.lblOfcmbProgramActionOnExe = New System.Windows.Forms.Label
        Me.cmbProgramActionOnExe = New System.Windows.Forms.ComboBox
        Me.lblOfcmbProgramWindowState = New System.Windows.Forms.Label
        Me.cmbProgramWindowState = New System.Windows.Forms.ComboBox
        Me.lblOfcmbProgramAutorunMode = New System.Windows.Forms.Label
        Me.cmbProgramAutorunMode = New System.Windows.Forms.ComboBox
        Me.imlTabs = New System.Windows.Forms.ImageList(Me.components)
        Me.opfDialog = New System.Windows.Forms.OpenFileDialog
        Me.flbDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TabProperty.SuspendLayout()
        Me.TabGeneral.SuspendLayout()
        Me.TabDescription.SuspendLayout()
        Me.TabAdvanced.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnOK.Image = My.Resources.Resources.IMG_AVVIO
        Me.btnOK.Location = New System.Drawing.Point(3, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(86, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Image = My.Resources.Resources.IMG_DELETE
        Me.btnCancel.Location = New System.Drawing.Point(95, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'TabProperty
        '
        Me.TabProperty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabProperty.Controls.Add(Me.TabGeneral)
        Me.TabProperty.Controls.Add(Me.TabDescription)
        Me.TabProperty.Controls.Add(Me.TabAdvanced)
        Me.TabProperty.ImageList = Me.imlTabs
        Me.TabProperty.Location = New System.Drawing.Point(12, 12)
        Me.TabProperty.Name = "TabProperty"
        Me.TabProperty.SelectedIndex = 0
        Me.TabProperty.Size = New System.Drawing.Size(396, 290)
        Me.TabProperty.TabIndex = 1
        '
        'TabGeneral
        '
        Me.TabGeneral.Controls.Add(Me.btnMoveDown)
        Me.TabGeneral.Controls.Add(Me.btnMoveUp)
        Me.TabGeneral.Controls.Add(Me.lsvLinks)
        Me.TabGeneral.Controls.Add(Me.btnOpenFolder)
        Me.TabGeneral.Controls.Add(Me.btnDeleteProgram)
        Me.TabGeneral.Controls.Add(Me.btnReplaceProgram)
        Me.TabGeneral.Controls.Add(Me.btnAddProgram)
        Me.TabGeneral.Controls.Add(Me.lblOftxtProgramLink)
        Me.TabGeneral.Controls.Add(Me.btnOpenFile)
        Me.TabGeneral.Controls.Add(Me.txtProgramLink)
        Me.TabGeneral.Controls.Add(Me.lblOfName)
        Me.TabGeneral.Controls.Add(Me.txtProgramName)
        Me.TabGeneral.ImageIndex = 0
        Me.TabGeneral.Location = New System.Drawing.Point(4, 23)
        Me.TabGeneral.Name = "TabGeneral"
        Me.TabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.TabGeneral.Size = New System.Drawing.Size(388, 263)
        Me.TabGeneral.TabIndex = 0
        Me.TabGeneral.Text = "General"
        Me.TabGeneral.UseVisualStyleBackColor = True
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Enabled = False
        Me.btnMoveDown.Image = My.Resources.Resources.arrow_down
        Me.btnMoveDown.Location = New System.Drawing.Point(38, 225)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(23, 23)
        Me.btnMoveDown.TabIndex = 14
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Enabled = False
        Me.btnMoveUp.Image = My.Resources.Resources.arrow_up
        Me.btnMoveUp.Location = New System.Drawing.Point(9, 225)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(23, 23)
        Me.btnMoveUp.TabIndex = 13
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'lsvLinks
        '
        Me.lsvLinks.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lsvLinks.HideSelection = False
        Me.lsvLinks.Location = New System.Drawing.Point(9, 58)
        Me.lsvLinks.Name = "lsvLinks"
        Me.lsvLinks.Size = New System.Drawing.Size(368, 135)
        Me.lsvLinks.SmallImageList = Me.imlListLinks
        Me.lsvLinks.TabIndex = 12
        Me.lsvLinks.UseCompatibleStateImageBehavior = False
        Me.lsvLinks.View = System.Windows.Forms.View.List
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Executable/folder/web page path"
        Me.ColumnHeader1.Width = 364
        '
        'imlListLinks
        '
        Me.imlListLinks.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imlListLinks.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlListLinks.TransparentColor = System.Drawing.Color.Transparent
        '
        'btnOpenFolder
        '
        Me.btnOpenFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenFolder.Image = My.Resources.Resources.IMG_EXPLORE_FILES
        Me.btnOpenFolder.Location = New System.Drawing.Point(333, 199)
        Me.btnOpenFolder.Name = "btnOpenFolder"
        Me.btnOpenFolder.Size = New System.Drawing.Size(44, 23)
        Me.btnOpenFolder.TabIndex = 11
        Me.btnOpenFolder.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOpenFolder.UseVisualStyleBackColor = True
        '
        'btnDeleteProgram
        '
        Me.btnDeleteProgram.Enabled = False
        Me.btnDeleteProgram.Image = My.Resources.Resources.IMG_DELETE
        Me.btnDeleteProgram.Location = New System.Drawing.Point(285, 225)
        Me.btnDeleteProgram.Name = "btnDeleteProgram"
        Me.btnDeleteProgram.Size = New System.Drawing.Size(92, 23)
        Me.btnDeleteProgram.TabIndex = 10
        Me.btnDeleteProgram.Text = "Delete"
        Me.btnDeleteProgram.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDeleteProgram.UseVisualStyleBackColor = True
        '
        'btnReplaceProgram
        '
        Me.btnReplaceProgram.Enabled = False
        Me.btnReplaceProgram.Image = My.Resources.Resources.IMG_SAVE
        Me.btnReplaceProgram.Location = New System.Drawing.Point(187, 225)
        Me.btnReplaceProgram.Name = "btnReplaceProgram"
        Me.btnReplaceProgram.Size = New System.Drawing.Size(92, 23)
        Me.btnReplaceProgram.TabIndex = 9
        Me.btnReplaceProgram.Text = "Replace"
        Me.btnReplaceProgram.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnReplaceProgram.UseVisualStyleBackColor = True
        '
        'btnAddProgram
        '
        Me.btnAddProgram.Image = My.Resources.Resources.IMG_ADD_PROGRAMS_GROUP
        Me.btnAddProgram.Location = New System.Drawing.Point(89, 225)
        Me.btnAddProgram.Name = "btnAddProgram"
        Me.btnAddProgram.Size = New System.Drawing.Size(92, 23)
        Me.btnAddProgram.TabIndex = 8
        Me.btnAddProgram.Text = "Add"
        Me.btnAddProgram.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAddProgram.UseVisualStyleBackColor = True
        '
        'lblOftxtProgramLink
        '
        Me.lblOftxtProgramLink.AutoSize = True
        Me.lblOftxtProgramLink.Location = New System.Drawing.Point(6, 42)
        Me.lblOftxtProgramLink.Name = "lblOftxtProgramLink"
        Me.lblOftxtProgramLink.Size = New System.Drawing.Size(167, 13)
        Me.lblOftxtProgramLink.TabIndex = 4
        Me.lblOftxtProgramLink.Text = "Executable/folder/web page path"
        '
        'btnOpenFile
        '
        Me.btnOpenFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenFile.Image = My.Resources.Resources.IMG_GENERIC_FILE
        Me.btnOpenFile.Location = New System.Drawing.Point(285, 199)
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.Size = New System.Drawing.Size(44, 23)
        Me.btnOpenFile.TabIndex = 6
        Me.btnOpenFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOpenFile.UseVisualStyleBackColor = True
        '
        'txtProgramLink
        '
        Me.txtProgramLink.Location = New System.Drawing.Point(9, 199)
        Me.txtProgramLink.Name = "txtProgramLink"
        Me.txtProgramLink.Size = New System.Drawing.Size(270, 20)
        Me.txtProgramLink.TabIndex = 5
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
        Me.txtProgramName.Size = New System.Drawing.Size(368, 20)
        Me.txtProgramName.TabIndex = 1
        '
        'TabDescription
        '
        Me.TabDescription.Controls.Add(Me.txtProgramDescription)
        Me.TabDescription.Controls.Add(Me.lblOfDescription)
        Me.TabDescription.ImageIndex = 2
        Me.TabDescription.Location = New System.Drawing.Point(4, 23)
        Me.TabDescription.Name = "TabDescription"
        Me.TabDescription.Size = New System.Drawing.Size(388, 263)
        Me.TabDescription.TabIndex = 2
        Me.TabDescription.Text = "Description"
        Me.TabDescription.UseVisualStyleBackColor = True
        '
        'txtProgramDescription
        '
        Me.txtProgramDescription.Location = New System.Drawing.Point(6, 21)
        Me.txtProgramDescription.Multiline = True
        Me.txtProgramDescription.Name = "txtProgramDescription"
        Me.txtProgramDescription.Size = New System.Drawing.Size(375, 234)
        Me.txtProgramDescription.TabIndex = 5
        '
        'lblOfDescription
        '
        Me.lblOfDescription.AutoSize = True
        Me.lblOfDescription.Location = New System.Drawing.Point(3, 5)
        Me.lblOfDescription.Name = "lblOfDescription"
        Me.lblOfDescription.Size = New System.Drawing.Size(86, 13)
        Me.lblOfDescription.TabIndex = 4
        Me.lblOfDescription.Text = "Short description"
        '
        'TabAdvanced
        '
        Me.TabAdvanced.Controls.Add(Me.btnOpenIcon)
        Me.TabAdvanced.Controls.Add(Me.txtProgramIcon)
        Me.TabAdvanced.Controls.Add(Me.lblOfIcon)
        Me.TabAdvanced.Controls.Add(Me.chkProgramAsAdmin)
        Me.TabAdvanced.Controls.Add(Me.chkProgramHideSoftwareMenu)
        Me.TabAdvanced.Controls.Add(Me.chkProgramIsNotOnMRU)
        Me.TabAdvanced.Controls.Add(Me.lblOfcmbProgramActionOnExe)
        Me.TabAdvanced.Controls.Add(Me.cmbProgramActionOnExe)
        Me.TabAdvanced.Controls.Add(Me.lblOfcmbProgramWindowState)
        Me.TabAdvanced.Controls.Add(Me.cmbProgramWindowState)
        Me.TabAdvanced.Controls.Add(Me.lblOfcmbProgramAutorunMode)
        Me.TabAdvanced.Controls.Add(Me.cmbProgramAutorunMode)
        Me.TabAdvanced.ImageIndex = 1
        Me.TabAdvanced.Location = New System.Drawing.Point(4, 23)
        Me.TabAdvanced.Name = "TabAdvanced"
        Me.TabAdvanced.Padding = New System.Windows.Forms.Padding(3)
        Me.TabAdvanced.Size = New System.Drawing.Size(388, 263)
        Me.TabAdvanced.TabIndex = 1
        Me.TabAdvanced.Text = "Advanced"
        Me.TabAdvanced.UseVisualStyleBackColor = True
        '
        'btnOpenIcon
        '
        Me.btnOpenIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenIcon.Image = My.Resources.Resources.IMG_EXPLORE_FILES
        Me.btnOpenIcon.Location = New System.Drawing.Point(283, 25)
        Me.btnOpenIcon.Name = "btnOpenIcon"
        Me.btnOpenIcon.Size = New System.Drawing.Size(92, 22)
        Me.btnOpenIcon.TabIndex = 19
        Me.btnOpenIcon.Text = "Browse"
        Me.btnOpenIcon.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOpenIcon.UseVisualStyleBackColor = True
        '
        'txtProgramIcon
        '
        Me.txtProgramIcon.Location = New System.Drawing.Point(7, 26)
        Me.txtProgramIcon.Name = "txtProgramIcon"
        Me.txtProgramIcon.Size = New System.Drawing.Size(270, 20)
        Me.txtProgramIcon.TabIndex = 18
        '
        'lblOfIcon
        '
        Me.lblOfIcon.AutoSize = True
        Me.lblOfIcon.Location = New System.Drawing.Point(4, 10)
        Me.lblOfIcon.Name = "lblOfIcon"
        Me.lblOfIcon.Size = New System.Drawing.Size(136, 13)
        Me.lblOfIcon.TabIndex = 17
        Me.lblOfIcon.Text = "Custom Icon path (optional)"
        '
        'chkProgramAsAdmin
        '
        Me.chkProgramAsAdmin.AutoSize = True
        Me.chkProgramAsAdmin.Location = New System.Drawing.Point(6, 161)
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
        Me.chkProgramHideSoftwareMenu.Location = New System.Drawing.Point(6, 207)
        Me.chkProgramHideSoftwareMenu.Name = "chkProgramHideSoftwareMenu"
        Me.chkProgramHideSoftwareMenu.Size = New System.Drawing.Size(162, 17)
        Me.chkProgramHideSoftwareMenu.TabIndex = 16
        Me.chkProgramHideSoftwareMenu.Text = "Hide this software from menu"
        Me.chkProgramHideSoftwareMenu.UseVisualStyleBackColor = True
        '
        'chkProgramIsNotOnMRU
        '
        Me.chkProgramIsNotOnMRU.AutoSize = True
        Me.chkProgramIsNotOnMRU.Location = New System.Drawing.Point(6, 184)
        Me.chkProgramIsNotOnMRU.Name = "chkProgramIsNotOnMRU"
        Me.chkProgramIsNotOnMRU.Size = New System.Drawing.Size(180, 17)
        Me.chkProgramIsNotOnMRU.TabIndex = 13
        Me.chkProgramIsNotOnMRU.Text = "Don't insert this software in MRU"
        Me.chkProgramIsNotOnMRU.UseVisualStyleBackColor = True
        '
        'lblOfcmbProgramActionOnExe
        '
        Me.lblOfcmbProgramActionOnExe.AutoSize = True
        Me.lblOfcmbProgramActionOnExe.Location = New System.Drawing.Point(3, 111)
        Me.lblOfcmbProgramActionOnExe.Name = "lblOfcmbProgramActionOnExe"
        Me.lblOfcmbProgramActionOnExe.Size = New System.Drawing.Size(70, 13)
        Me.lblOfcmbProgramActionOnExe.TabIndex = 10
        Me.lblOfcmbProgramActionOnExe.Text = "On execution"
        '
        'cmbProgramActionOnExe
        '
        Me.cmbProgramActionOnExe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProgramActionOnExe.FormattingEnabled = True
        Me.cmbProgramActionOnExe.Location = New System.Drawing.Point(7, 127)
        Me.cmbProgramActionOnExe.Name = "cmbProgramActionOnExe"
        Me.cmbProgramActionOnExe.Size = New System.Drawing.Size(178, 21)
        Me.cmbProgramActionOnExe.TabIndex = 11
        '
        'lblOfcmbProgramWindowState
        '
        Me.lblOfcmbProgramWindowState.AutoSize = True
        Me.lblOfcmbProgramWindowState.Location = New System.Drawing.Point(259, 58)
        Me.lblOfcmbProgramWindowState.Name = "lblOfcmbProgramWindowState"
        Me.lblOfcmbProgramWindowState.Size = New System.Drawing.Size(74, 13)
        Me.lblOfcmbProgramWindowState.TabIndex = 5
        Me.lblOfcmbProgramWindowState.Text = "Window State"
        '
        'cmbProgramWindowState
        '
        Me.cmbProgramWindowState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProgramWindowState.FormattingEnabled = True
        Me.cmbProgramWindowState.Location = New System.Drawing.Point(262, 77)
        Me.cmbProgramWindowState.Name = "cmbProgramWindowState"
        Me.cmbProgramWindowState.Size = New System.Drawing.Size(117, 21)
        Me.cmbProgramWindowState.TabIndex = 6
        '
        'lblOfcmbProgramAutorunMode
        '
        Me.lblOfcmbProgramAutorunMode.AutoSize = True
        Me.lblOfcmbProgramAutorunMode.Location = New System.Drawing.Point(3, 58)
        Me.lblOfcmbProgramAutorunMode.Name = "lblOfcmbProgramAutorunMode"
        Me.lblOfcmbProgramAutorunMode.Size = New System.Drawing.Size(68, 13)
        Me.lblOfcmbProgramAutorunMode.TabIndex = 3
        Me.lblOfcmbProgramAutorunMode.Text = "AutoExecute"
        '
        'cmbProgramAutorunMode
        '
        Me.cmbProgramAutorunMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProgramAutorunMode.FormattingEnabled = True
        Me.cmbProgramAutorunMode.Location = New System.Drawing.Point(7, 77)
        Me.cmbProgramAutorunMode.Name = "cmbProgramAutorunMode"
        Me.cmbProgramAutorunMode.Size = New System.Drawing.Size(219, 21)
        Me.cmbProgramAutorunMode.TabIndex = 4
        '
        'imlTabs
        '
        Me.imlTabs.ImageStream = CType(resources.GetObject("imlTabs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlTabs.TransparentColor = System.Drawing.Color.Transparent
        Me.imlTabs.Images.SetKeyName(0, "IMG_TAB_GENERAL.png")
        Me.imlTabs.Images.SetKeyName(1, "IMG_TAB_ADVANCED.png")
        Me.imlTabs.Images.SetKeyName(2, "IMG_PROPERTY.png")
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(224, 308)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(184, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'frmGroupProgram
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(420, 349)
        Me.Controls.Add(Me.TabProperty)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGroupProgram"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Properties"
        Me.TabProperty.ResumeLayout(False)
        Me.TabGeneral.ResumeLayout(False)
        Me.TabGeneral.PerformLayout()
        Me.TabDescription.ResumeLayout(False)
        Me.TabDescription.PerformLayout()
        Me.TabAdvanced.ResumeLayout(False)
        Me.TabAdvanced.PerformLayout()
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
    Friend WithEvents lblOftxtProgramLink As System.Windows.Forms.Label
    Friend WithEvents btnOpenFile As System.Windows.Forms.Button
    Friend WithEvents txtProgramLink As System.Windows.Forms.TextBox
    Friend WithEvents lblOfcmbProgramAutorunMode As System.Windows.Forms.Label
    Friend WithEvents cmbProgramAutorunMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblOfcmbProgramWindowState As System.Windows.Forms.Label
    Friend WithEvents cmbProgramWindowState As System.Windows.Forms.ComboBox
    Friend WithEvents lblOfcmbProgramActionOnExe As System.Windows.Forms.Label
    Friend WithEvents cmbProgramActionOnExe As System.Windows.Forms.ComboBox
    Friend WithEvents chkProgramIsNotOnMRU As System.Windows.Forms.CheckBox
    Friend WithEvents chkProgramHideSoftwareMenu As System.Windows.Forms.CheckBox
    Friend WithEvents opfDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents flbDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkProgramAsAdmin As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents imlTabs As System.Windows.Forms.ImageList
    Friend WithEvents btnOpenIcon As System.Windows.Forms.Button
    Friend WithEvents txtProgramIcon As System.Windows.Forms.TextBox
    Friend WithEvents lblOfIcon As System.Windows.Forms.Label
    Friend WithEvents TabDescription As System.Windows.Forms.TabPage
    Friend WithEvents txtProgramDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblOfDescription As System.Windows.Forms.Label
    Friend WithEvents btnDeleteProgram As System.Windows.Forms.Button
    Friend WithEvents btnReplaceProgram As System.Windows.Forms.Button
    Friend WithEvents btnAddProgram As System.Windows.Forms.Button
    Friend WithEvents btnOpenFolder As System.Windows.Forms.Button
    Friend WithEvents lsvLinks As System.Windows.Forms.ListView
    Friend WithEvents imlListLinks As System.Windows.Forms.ImageList
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
End Class
