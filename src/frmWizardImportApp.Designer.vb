<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWizardImportApp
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.fraActions = New System.Windows.Forms.GroupBox()
        Me.optCopyFolder = New System.Windows.Forms.RadioButton()
        Me.optMoveFolder = New System.Windows.Forms.RadioButton()
        Me.lblOfFolderName = New System.Windows.Forms.Label()
        Me.txtFolderName = New System.Windows.Forms.TextBox()
        Me.txtAppName = New System.Windows.Forms.TextBox()
        Me.lblOfAppName = New System.Windows.Forms.Label()
        Me.chkCreateDocumentsFolder = New System.Windows.Forms.CheckBox()
        Me.fraOptions = New System.Windows.Forms.GroupBox()
        Me.chkCreateDownloadsFolder = New System.Windows.Forms.CheckBox()
        Me.chkOnlySelectedFile = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.fraActions.SuspendLayout()
        Me.fraOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnOk, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(159, 198)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(179, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnOk
        '
        Me.btnOk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOk.Image = My.Resources.Resources.IMG_AVVIO
        Me.btnOk.Location = New System.Drawing.Point(3, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(83, 23)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        Me.btnOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCancel.Image = My.Resources.Resources.IMG_DELETE
        Me.btnCancel.Location = New System.Drawing.Point(92, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(84, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'fraActions
        '
        Me.fraActions.Controls.Add(Me.optCopyFolder)
        Me.fraActions.Controls.Add(Me.optMoveFolder)
        Me.fraActions.Location = New System.Drawing.Point(12, 96)
        Me.fraActions.Name = "fraActions"
        Me.fraActions.Size = New System.Drawing.Size(117, 96)
        Me.fraActions.TabIndex = 1
        Me.fraActions.TabStop = False
        Me.fraActions.Text = "Action"
        '
        'optCopyFolder
        '
        Me.optCopyFolder.AutoSize = True
        Me.optCopyFolder.Checked = True
        Me.optCopyFolder.Location = New System.Drawing.Point(6, 19)
        Me.optCopyFolder.Name = "optCopyFolder"
        Me.optCopyFolder.Size = New System.Drawing.Size(49, 17)
        Me.optCopyFolder.TabIndex = 1
        Me.optCopyFolder.TabStop = True
        Me.optCopyFolder.Text = "Copy"
        Me.optCopyFolder.UseVisualStyleBackColor = True
        '
        'optMoveFolder
        '
        Me.optMoveFolder.AutoSize = True
        Me.optMoveFolder.Location = New System.Drawing.Point(6, 42)
        Me.optMoveFolder.Name = "optMoveFolder"
        Me.optMoveFolder.Size = New System.Drawing.Size(52, 17)
        Me.optMoveFolder.TabIndex = 0
        Me.optMoveFolder.Text = "Move"
        Me.optMoveFolder.UseVisualStyleBackColor = True
        '
        'lblOfFolderName
        '
        Me.lblOfFolderName.AutoSize = True
        Me.lblOfFolderName.Location = New System.Drawing.Point(13, 13)
        Me.lblOfFolderName.Name = "lblOfFolderName"
        Me.lblOfFolderName.Size = New System.Drawing.Size(65, 13)
        Me.lblOfFolderName.TabIndex = 2
        Me.lblOfFolderName.Text = "Folder name"
        '
        'txtFolderName
        '
        Me.txtFolderName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFolderName.Location = New System.Drawing.Point(16, 30)
        Me.txtFolderName.Name = "txtFolderName"
        Me.txtFolderName.Size = New System.Drawing.Size(319, 20)
        Me.txtFolderName.TabIndex = 3
        '
        'txtAppName
        '
        Me.txtAppName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAppName.Location = New System.Drawing.Point(16, 70)
        Me.txtAppName.Name = "txtAppName"
        Me.txtAppName.Size = New System.Drawing.Size(319, 20)
        Me.txtAppName.TabIndex = 5
        '
        'lblOfAppName
        '
        Me.lblOfAppName.AutoSize = True
        Me.lblOfAppName.Location = New System.Drawing.Point(13, 53)
        Me.lblOfAppName.Name = "lblOfAppName"
        Me.lblOfAppName.Size = New System.Drawing.Size(88, 13)
        Me.lblOfAppName.TabIndex = 4
        Me.lblOfAppName.Text = "Application name"
        '
        'chkCreateDocumentsFolder
        '
        Me.chkCreateDocumentsFolder.AutoSize = True
        Me.chkCreateDocumentsFolder.Location = New System.Drawing.Point(7, 19)
        Me.chkCreateDocumentsFolder.Name = "chkCreateDocumentsFolder"
        Me.chkCreateDocumentsFolder.Size = New System.Drawing.Size(143, 17)
        Me.chkCreateDocumentsFolder.TabIndex = 6
        Me.chkCreateDocumentsFolder.Text = "Create Documents folder"
        Me.chkCreateDocumentsFolder.UseVisualStyleBackColor = True
        '
        'fraOptions
        '
        Me.fraOptions.Controls.Add(Me.chkOnlySelectedFile)
        Me.fraOptions.Controls.Add(Me.chkCreateDownloadsFolder)
        Me.fraOptions.Controls.Add(Me.chkCreateDocumentsFolder)
        Me.fraOptions.Location = New System.Drawing.Point(135, 96)
        Me.fraOptions.Name = "fraOptions"
        Me.fraOptions.Size = New System.Drawing.Size(200, 96)
        Me.fraOptions.TabIndex = 7
        Me.fraOptions.TabStop = False
        Me.fraOptions.Text = "Options"
        '
        'chkCreateDownloadsFolder
        '
        Me.chkCreateDownloadsFolder.AutoSize = True
        Me.chkCreateDownloadsFolder.Location = New System.Drawing.Point(7, 44)
        Me.chkCreateDownloadsFolder.Name = "chkCreateDownloadsFolder"
        Me.chkCreateDownloadsFolder.Size = New System.Drawing.Size(142, 17)
        Me.chkCreateDownloadsFolder.TabIndex = 7
        Me.chkCreateDownloadsFolder.Text = "Create Downloads folder"
        Me.chkCreateDownloadsFolder.UseVisualStyleBackColor = True
        '
        'chkOnlySelectedFile
        '
        Me.chkOnlySelectedFile.AutoSize = True
        Me.chkOnlySelectedFile.Location = New System.Drawing.Point(7, 67)
        Me.chkOnlySelectedFile.Name = "chkOnlySelectedFile"
        Me.chkOnlySelectedFile.Size = New System.Drawing.Size(111, 17)
        Me.chkOnlySelectedFile.TabIndex = 8
        Me.chkOnlySelectedFile.Text = "Only Selected File"
        Me.chkOnlySelectedFile.UseVisualStyleBackColor = True
        '
        'frmWizardImportApp
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(350, 239)
        Me.Controls.Add(Me.fraOptions)
        Me.Controls.Add(Me.txtAppName)
        Me.Controls.Add(Me.lblOfAppName)
        Me.Controls.Add(Me.txtFolderName)
        Me.Controls.Add(Me.lblOfFolderName)
        Me.Controls.Add(Me.fraActions)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWizardImportApp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Application"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.fraActions.ResumeLayout(False)
        Me.fraActions.PerformLayout()
        Me.fraOptions.ResumeLayout(False)
        Me.fraOptions.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents fraActions As System.Windows.Forms.GroupBox
    Friend WithEvents optCopyFolder As System.Windows.Forms.RadioButton
    Friend WithEvents optMoveFolder As System.Windows.Forms.RadioButton
    Friend WithEvents lblOfFolderName As System.Windows.Forms.Label
    Friend WithEvents txtFolderName As System.Windows.Forms.TextBox
    Friend WithEvents txtAppName As System.Windows.Forms.TextBox
    Friend WithEvents lblOfAppName As System.Windows.Forms.Label
    Friend WithEvents chkCreateDocumentsFolder As System.Windows.Forms.CheckBox
    Friend WithEvents fraOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkCreateDownloadsFolder As System.Windows.Forms.CheckBox
    Friend WithEvents chkOnlySelectedFile As System.Windows.Forms.CheckBox
End Class
