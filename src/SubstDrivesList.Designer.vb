<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SubstDrivesList
    Inherits System.Windows.Forms.UserControl

    'UserControl1 esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SubstDrivesList))
        Me.dgwList = New System.Windows.Forms.DataGridView()
        Me.dgcPath = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.cmbDrive = New System.Windows.Forms.ComboBox()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.picDrive = New System.Windows.Forms.PictureBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnFindFolder = New System.Windows.Forms.Button()
        Me.flbDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolTipHandler = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.dgwList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDrive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgwList
        '
        Me.dgwList.AllowUserToAddRows = False
        Me.dgwList.AllowUserToDeleteRows = False
        Me.dgwList.AllowUserToResizeColumns = False
        Me.dgwList.AllowUserToResizeRows = False
        Me.dgwList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgwList.BackgroundColor = System.Drawing.Color.White
        Me.dgwList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgwList.ColumnHeadersVisible = False
        Me.dgwList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgcPath})
        Me.dgwList.Location = New System.Drawing.Point(0, 0)
        Me.dgwList.MultiSelect = False
        Me.dgwList.Name = "dgwList"
        Me.dgwList.ReadOnly = True
        Me.dgwList.RowHeadersVisible = False
        Me.dgwList.Size = New System.Drawing.Size(364, 199)
        Me.dgwList.TabIndex = 0
        Me.dgwList.VirtualMode = True
        '
        'dgcPath
        '
        Me.dgcPath.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgcPath.HeaderText = "Column1"
        Me.dgcPath.Name = "dgcPath"
        Me.dgcPath.ReadOnly = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "drive.png")
        Me.ImageList1.Images.SetKeyName(1, "drive_add.png")
        Me.ImageList1.Images.SetKeyName(2, "drive_delete.png")
        Me.ImageList1.Images.SetKeyName(3, "drive_edit.png")
        Me.ImageList1.Images.SetKeyName(4, "IMG_BIN_FOLDER.png")
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd.ImageIndex = 1
        Me.btnAdd.ImageList = Me.ImageList1
        Me.btnAdd.Location = New System.Drawing.Point(0, 232)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(26, 23)
        Me.btnAdd.TabIndex = 1
        Me.ToolTipHandler.SetToolTip(Me.btnAdd, "Add new virtual drive")
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnRemove.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRemove.ImageIndex = 2
        Me.btnRemove.ImageList = Me.ImageList1
        Me.btnRemove.Location = New System.Drawing.Point(32, 232)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(26, 23)
        Me.btnRemove.TabIndex = 2
        Me.ToolTipHandler.SetToolTip(Me.btnRemove, "Remove selected Virtual Drive")
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'cmbDrive
        '
        Me.cmbDrive.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbDrive.FormattingEnabled = True
        Me.cmbDrive.Location = New System.Drawing.Point(3, 205)
        Me.cmbDrive.Name = "cmbDrive"
        Me.cmbDrive.Size = New System.Drawing.Size(40, 21)
        Me.cmbDrive.TabIndex = 3
        '
        'txtPath
        '
        Me.txtPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPath.Location = New System.Drawing.Point(49, 206)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(283, 20)
        Me.txtPath.TabIndex = 4
        '
        'picDrive
        '
        Me.picDrive.Image = CType(resources.GetObject("picDrive.Image"), System.Drawing.Image)
        Me.picDrive.Location = New System.Drawing.Point(220, 74)
        Me.picDrive.Name = "picDrive"
        Me.picDrive.Size = New System.Drawing.Size(32, 32)
        Me.picDrive.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picDrive.TabIndex = 5
        Me.picDrive.TabStop = False
        Me.picDrive.Visible = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSave.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageIndex = 3
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(64, 232)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(26, 23)
        Me.btnSave.TabIndex = 6
        Me.ToolTipHandler.SetToolTip(Me.btnSave, "Save changes")
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnFindFolder
        '
        Me.btnFindFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFindFolder.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnFindFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFindFolder.ImageIndex = 4
        Me.btnFindFolder.ImageList = Me.ImageList1
        Me.btnFindFolder.Location = New System.Drawing.Point(338, 206)
        Me.btnFindFolder.Name = "btnFindFolder"
        Me.btnFindFolder.Size = New System.Drawing.Size(26, 23)
        Me.btnFindFolder.TabIndex = 7
        Me.ToolTipHandler.SetToolTip(Me.btnFindFolder, "Select the desidered folder")
        Me.btnFindFolder.UseVisualStyleBackColor = True
        '
        'SubstDrivesList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.Controls.Add(Me.btnFindFolder)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.picDrive)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.cmbDrive)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.dgwList)
        Me.Name = "SubstDrivesList"
        Me.Size = New System.Drawing.Size(364, 264)
        CType(Me.dgwList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDrive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgwList As System.Windows.Forms.DataGridView
    Friend WithEvents btnAdd As Windows.Forms.Button
    Friend WithEvents btnRemove As Windows.Forms.Button
    Friend WithEvents cmbDrive As Windows.Forms.ComboBox
    Friend WithEvents dgcPath As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtPath As Windows.Forms.TextBox
    Friend WithEvents picDrive As Windows.Forms.PictureBox
    Friend WithEvents btnSave As Windows.Forms.Button
    Friend WithEvents btnFindFolder As Windows.Forms.Button
    Private WithEvents ImageList1 As Windows.Forms.ImageList
    Private WithEvents flbDialog As Windows.Forms.FolderBrowserDialog
    Private WithEvents ToolTipHandler As Windows.Forms.ToolTip

End Class
