<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutAuthor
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
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutAuthor))
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.fraData = New System.Windows.Forms.GroupBox()
        Me.lblSoftwareVersion = New System.Windows.Forms.Label()
        Me.lblOfSoftwareVersion = New System.Windows.Forms.Label()
        Me.lblLauncher = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblRevAuthor = New System.Windows.Forms.Label()
        Me.lblOfLauncher = New System.Windows.Forms.Label()
        Me.lblRevision = New System.Windows.Forms.Label()
        Me.lblOfAuthor = New System.Windows.Forms.Label()
        Me.lblOfRevision = New System.Windows.Forms.Label()
        Me.lblOfRevAuthor = New System.Windows.Forms.Label()
        Me.lblOfDate = New System.Windows.Forms.Label()
        Me.lblAuthor = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraData.SuspendLayout()
        Me.SuspendLayout()
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Image = CType(resources.GetObject("LogoPictureBox.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(12, 12)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Size = New System.Drawing.Size(128, 128)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LogoPictureBox.TabIndex = 0
        Me.LogoPictureBox.TabStop = False
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOk.Image = My.Resources.Resources.IMG_AVVIO
        Me.btnOk.Location = New System.Drawing.Point(368, 272)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "&OK"
        Me.btnOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'fraData
        '
        Me.fraData.Controls.Add(Me.lblSoftwareVersion)
        Me.fraData.Controls.Add(Me.lblOfSoftwareVersion)
        Me.fraData.Controls.Add(Me.lblLauncher)
        Me.fraData.Controls.Add(Me.lblDate)
        Me.fraData.Controls.Add(Me.lblRevAuthor)
        Me.fraData.Controls.Add(Me.lblOfLauncher)
        Me.fraData.Controls.Add(Me.lblRevision)
        Me.fraData.Controls.Add(Me.lblOfAuthor)
        Me.fraData.Controls.Add(Me.lblOfRevision)
        Me.fraData.Controls.Add(Me.lblOfRevAuthor)
        Me.fraData.Controls.Add(Me.lblOfDate)
        Me.fraData.Controls.Add(Me.lblAuthor)
        Me.fraData.Location = New System.Drawing.Point(146, 12)
        Me.fraData.Name = "fraData"
        Me.fraData.Size = New System.Drawing.Size(296, 119)
        Me.fraData.TabIndex = 8
        Me.fraData.TabStop = False
        Me.fraData.Text = "X-Drive"
        '
        'lblSoftwareVersion
        '
        Me.lblSoftwareVersion.Location = New System.Drawing.Point(118, 98)
        Me.lblSoftwareVersion.Name = "lblSoftwareVersion"
        Me.lblSoftwareVersion.Size = New System.Drawing.Size(172, 13)
        Me.lblSoftwareVersion.TabIndex = 19
        '
        'lblOfSoftwareVersion
        '
        Me.lblOfSoftwareVersion.AutoSize = True
        Me.lblOfSoftwareVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOfSoftwareVersion.Location = New System.Drawing.Point(9, 98)
        Me.lblOfSoftwareVersion.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblOfSoftwareVersion.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblOfSoftwareVersion.Name = "lblOfSoftwareVersion"
        Me.lblOfSoftwareVersion.Size = New System.Drawing.Size(103, 13)
        Me.lblOfSoftwareVersion.TabIndex = 18
        Me.lblOfSoftwareVersion.Text = "Software Version"
        Me.lblOfSoftwareVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLauncher
        '
        Me.lblLauncher.Location = New System.Drawing.Point(90, 77)
        Me.lblLauncher.Name = "lblLauncher"
        Me.lblLauncher.Size = New System.Drawing.Size(61, 13)
        Me.lblLauncher.TabIndex = 17
        '
        'lblDate
        '
        Me.lblDate.Location = New System.Drawing.Point(203, 56)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(87, 13)
        Me.lblDate.TabIndex = 16
        '
        'lblRevAuthor
        '
        Me.lblRevAuthor.Location = New System.Drawing.Point(90, 36)
        Me.lblRevAuthor.Name = "lblRevAuthor"
        Me.lblRevAuthor.Size = New System.Drawing.Size(200, 13)
        Me.lblRevAuthor.TabIndex = 15
        '
        'lblOfLauncher
        '
        Me.lblOfLauncher.AutoSize = True
        Me.lblOfLauncher.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOfLauncher.Location = New System.Drawing.Point(9, 77)
        Me.lblOfLauncher.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblOfLauncher.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblOfLauncher.Name = "lblOfLauncher"
        Me.lblOfLauncher.Size = New System.Drawing.Size(60, 13)
        Me.lblOfLauncher.TabIndex = 12
        Me.lblOfLauncher.Text = "Launcher"
        Me.lblOfLauncher.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRevision
        '
        Me.lblRevision.Location = New System.Drawing.Point(93, 56)
        Me.lblRevision.Name = "lblRevision"
        Me.lblRevision.Size = New System.Drawing.Size(61, 13)
        Me.lblRevision.TabIndex = 14
        '
        'lblOfAuthor
        '
        Me.lblOfAuthor.AutoSize = True
        Me.lblOfAuthor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOfAuthor.Location = New System.Drawing.Point(9, 16)
        Me.lblOfAuthor.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblOfAuthor.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblOfAuthor.Name = "lblOfAuthor"
        Me.lblOfAuthor.Size = New System.Drawing.Size(48, 13)
        Me.lblOfAuthor.TabIndex = 11
        Me.lblOfAuthor.Text = "Author:"
        Me.lblOfAuthor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOfRevision
        '
        Me.lblOfRevision.AutoSize = True
        Me.lblOfRevision.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOfRevision.Location = New System.Drawing.Point(9, 56)
        Me.lblOfRevision.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblOfRevision.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblOfRevision.Name = "lblOfRevision"
        Me.lblOfRevision.Size = New System.Drawing.Size(56, 13)
        Me.lblOfRevision.TabIndex = 9
        Me.lblOfRevision.Text = "Revision"
        Me.lblOfRevision.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOfRevAuthor
        '
        Me.lblOfRevAuthor.AutoSize = True
        Me.lblOfRevAuthor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOfRevAuthor.Location = New System.Drawing.Point(9, 36)
        Me.lblOfRevAuthor.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblOfRevAuthor.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblOfRevAuthor.Name = "lblOfRevAuthor"
        Me.lblOfRevAuthor.Size = New System.Drawing.Size(75, 13)
        Me.lblOfRevAuthor.TabIndex = 8
        Me.lblOfRevAuthor.Text = "Rev. Author"
        Me.lblOfRevAuthor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOfDate
        '
        Me.lblOfDate.AutoSize = True
        Me.lblOfDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOfDate.Location = New System.Drawing.Point(163, 56)
        Me.lblOfDate.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblOfDate.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblOfDate.Name = "lblOfDate"
        Me.lblOfDate.Size = New System.Drawing.Size(34, 13)
        Me.lblOfDate.TabIndex = 10
        Me.lblOfDate.Text = "Date"
        Me.lblOfDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAuthor
        '
        Me.lblAuthor.Location = New System.Drawing.Point(90, 16)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.Size = New System.Drawing.Size(200, 13)
        Me.lblAuthor.TabIndex = 13
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDescription.Location = New System.Drawing.Point(12, 143)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(430, 122)
        Me.lblDescription.TabIndex = 9
        Me.lblDescription.Visible = False
        '
        'frmAboutAuthor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnOk
        Me.ClientSize = New System.Drawing.Size(452, 300)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.fraData)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutAuthor"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PrisaNia Credits"
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraData.ResumeLayout(False)
        Me.fraData.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fraData As System.Windows.Forms.GroupBox
    Friend WithEvents lblLauncher As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblRevAuthor As System.Windows.Forms.Label
    Friend WithEvents lblRevision As System.Windows.Forms.Label
    Friend WithEvents lblOfAuthor As System.Windows.Forms.Label
    Friend WithEvents lblOfRevision As System.Windows.Forms.Label
    Friend WithEvents lblOfRevAuthor As System.Windows.Forms.Label
    Friend WithEvents lblOfDate As System.Windows.Forms.Label
    Friend WithEvents lblOfLauncher As System.Windows.Forms.Label
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblSoftwareVersion As System.Windows.Forms.Label
    Friend WithEvents lblOfSoftwareVersion As System.Windows.Forms.Label
End Class
