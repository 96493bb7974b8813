<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilesList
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFilesList))
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.treeZipFiles = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lsbLogJob = New System.Windows.Forms.ListBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.chkExportBeforeRemove = New System.Windows.Forms.CheckBox()
        Me.chkPreserveUserFolder = New System.Windows.Forms.CheckBox()
        Me.chkLeaveLibs = New System.Windows.Forms.CheckBox()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.tssTargetName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssMode = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssMessageStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.flbDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.svfDialog = New System.Windows.Forms.SaveFileDialog()
        Me.chkSaveProperty = New System.Windows.Forms.CheckBox()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer
        '
        Me.SplitContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer.Location = New System.Drawing.Point(12, 12)
        Me.SplitContainer.Name = "SplitContainer"
        Me.SplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.treeZipFiles)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.lsbLogJob)
        Me.SplitContainer.Size = New System.Drawing.Size(621, 289)
        Me.SplitContainer.SplitterDistance = 223
        Me.SplitContainer.TabIndex = 8
        '
        'treeZipFiles
        '
        Me.treeZipFiles.CheckBoxes = True
        Me.treeZipFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeZipFiles.ImageIndex = 0
        Me.treeZipFiles.ImageList = Me.ImageList1
        Me.treeZipFiles.Location = New System.Drawing.Point(0, 0)
        Me.treeZipFiles.Margin = New System.Windows.Forms.Padding(2)
        Me.treeZipFiles.Name = "treeZipFiles"
        Me.treeZipFiles.SelectedImageIndex = 0
        Me.treeZipFiles.Size = New System.Drawing.Size(621, 223)
        Me.treeZipFiles.TabIndex = 3
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'lsbLogJob
        '
        Me.lsbLogJob.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lsbLogJob.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsbLogJob.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lsbLogJob.FormattingEnabled = True
        Me.lsbLogJob.Location = New System.Drawing.Point(0, 0)
        Me.lsbLogJob.Name = "lsbLogJob"
        Me.lsbLogJob.Size = New System.Drawing.Size(621, 56)
        Me.lsbLogJob.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(642, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Visible = False
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Image = My.Resources.Resources.IMG_AVVIO
        Me.btnOk.Location = New System.Drawing.Point(11, 329)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(2)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 22)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "Ok"
        Me.btnOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Image = My.Resources.Resources.IMG_DELETE
        Me.btnCancel.Location = New System.Drawing.Point(90, 329)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 22)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'chkExportBeforeRemove
        '
        Me.chkExportBeforeRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkExportBeforeRemove.AutoSize = True
        Me.chkExportBeforeRemove.Checked = True
        Me.chkExportBeforeRemove.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExportBeforeRemove.Location = New System.Drawing.Point(11, 307)
        Me.chkExportBeforeRemove.Name = "chkExportBeforeRemove"
        Me.chkExportBeforeRemove.Size = New System.Drawing.Size(121, 17)
        Me.chkExportBeforeRemove.TabIndex = 7
        Me.chkExportBeforeRemove.Text = "Export before delete"
        Me.chkExportBeforeRemove.UseVisualStyleBackColor = True
        '
        'chkPreserveUserFolder
        '
        Me.chkPreserveUserFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkPreserveUserFolder.AutoSize = True
        Me.chkPreserveUserFolder.Location = New System.Drawing.Point(170, 307)
        Me.chkPreserveUserFolder.Name = "chkPreserveUserFolder"
        Me.chkPreserveUserFolder.Size = New System.Drawing.Size(125, 17)
        Me.chkPreserveUserFolder.TabIndex = 10
        Me.chkPreserveUserFolder.Text = "Preserve User Folder"
        Me.chkPreserveUserFolder.UseVisualStyleBackColor = True
        '
        'chkLeaveLibs
        '
        Me.chkLeaveLibs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLeaveLibs.AutoSize = True
        Me.chkLeaveLibs.Location = New System.Drawing.Point(301, 307)
        Me.chkLeaveLibs.Name = "chkLeaveLibs"
        Me.chkLeaveLibs.Size = New System.Drawing.Size(78, 17)
        Me.chkLeaveLibs.TabIndex = 11
        Me.chkLeaveLibs.Text = "Leave Libs"
        Me.chkLeaveLibs.UseVisualStyleBackColor = True
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssTargetName, Me.tssMode, Me.tssMessageStatus, Me.tssProgressBar})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 362)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(642, 22)
        Me.StatusStrip.TabIndex = 12
        Me.StatusStrip.Text = "...."
        '
        'tssTargetName
        '
        Me.tssTargetName.Name = "tssTargetName"
        Me.tssTargetName.Size = New System.Drawing.Size(19, 17)
        Me.tssTargetName.Text = "...."
        '
        'tssMode
        '
        Me.tssMode.Name = "tssMode"
        Me.tssMode.Size = New System.Drawing.Size(19, 17)
        Me.tssMode.Text = "...."
        '
        'tssMessageStatus
        '
        Me.tssMessageStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tssMessageStatus.Name = "tssMessageStatus"
        Me.tssMessageStatus.Size = New System.Drawing.Size(487, 17)
        Me.tssMessageStatus.Spring = True
        Me.tssMessageStatus.Text = "...."
        Me.tssMessageStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tssProgressBar
        '
        Me.tssProgressBar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tssProgressBar.Name = "tssProgressBar"
        Me.tssProgressBar.Size = New System.Drawing.Size(100, 16)
        '
        'svfDialog
        '
        Me.svfDialog.RestoreDirectory = True
        '
        'chkSaveProperty
        '
        Me.chkSaveProperty.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSaveProperty.AutoSize = True
        Me.chkSaveProperty.Checked = True
        Me.chkSaveProperty.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSaveProperty.Location = New System.Drawing.Point(170, 333)
        Me.chkSaveProperty.Name = "chkSaveProperty"
        Me.chkSaveProperty.Size = New System.Drawing.Size(93, 17)
        Me.chkSaveProperty.TabIndex = 13
        Me.chkSaveProperty.Text = "Save Property"
        Me.chkSaveProperty.UseVisualStyleBackColor = True
        '
        'frmFilesList
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(642, 384)
        Me.Controls.Add(Me.chkSaveProperty)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.chkLeaveLibs)
        Me.Controls.Add(Me.chkPreserveUserFolder)
        Me.Controls.Add(Me.SplitContainer)
        Me.Controls.Add(Me.chkExportBeforeRemove)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(471, 348)
        Me.Name = "frmFilesList"
        Me.Text = "Software {0} ( {1} )"
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        Me.SplitContainer.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents treeZipFiles As System.Windows.Forms.TreeView
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkExportBeforeRemove As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents lsbLogJob As System.Windows.Forms.ListBox
    Friend WithEvents chkPreserveUserFolder As CheckBox
    Friend WithEvents chkLeaveLibs As CheckBox
    Friend WithEvents StatusStrip As StatusStrip
    Friend WithEvents tssTargetName As ToolStripStatusLabel
    Friend WithEvents tssMode As ToolStripStatusLabel
    Friend WithEvents tssMessageStatus As ToolStripStatusLabel
    Friend WithEvents tssProgressBar As ToolStripProgressBar
    Friend WithEvents flbDialog As FolderBrowserDialog
    Friend WithEvents svfDialog As SaveFileDialog
    Friend WithEvents chkSaveProperty As CheckBox

End Class
