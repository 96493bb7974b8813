<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpgrades
    Inherits peldeVio.Utility.Window.SnappedForm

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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpgrades))
        Me.grdUpgrades = New System.Windows.Forms.DataGridView
        Me.cmsGrdUpgrades = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmAvvio = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmAsAdmin = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmWebSite = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmToggleAppLink = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmCopyVersionData = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmIgnoreUpgrades = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmProperty = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmGoTree = New System.Windows.Forms.ToolStripMenuItem
        Me.PanelTop = New System.Windows.Forms.Panel
        Me.txtSearch = New System.Windows.Forms.TextBox
        Me.lblTopTitle = New System.Windows.Forms.Label
        Me.picTop = New System.Windows.Forms.PictureBox
        Me.PanelCentre = New System.Windows.Forms.Panel
        Me.PanelBottom = New System.Windows.Forms.Panel
        Me.dtpLastPubDate = New System.Windows.Forms.DateTimePicker
        Me.lblDesTotNews = New System.Windows.Forms.Label
        Me.lblDesTotUpgrades = New System.Windows.Forms.Label
        Me.lblQuaTotNews = New System.Windows.Forms.Label
        Me.lblQuaTotUpgrades = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.Column1 = New System.Windows.Forms.DataGridViewImageColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewLinkColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewImageColumn
        Me.Column8 = New System.Windows.Forms.DataGridViewImageColumn
        Me.Column9 = New System.Windows.Forms.DataGridViewImageColumn
        CType(Me.grdUpgrades, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsGrdUpgrades.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        CType(Me.picTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCentre.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdUpgrades
        '
        Me.grdUpgrades.AllowUserToAddRows = False
        Me.grdUpgrades.AllowUserToDeleteRows = False
        Me.grdUpgrades.AllowUserToResizeRows = False
        Me.grdUpgrades.BackgroundColor = System.Drawing.Color.White
        Me.grdUpgrades.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdUpgrades.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.grdUpgrades.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.grdUpgrades.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdUpgrades.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9})
        Me.grdUpgrades.ContextMenuStrip = Me.cmsGrdUpgrades
        Me.grdUpgrades.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdUpgrades.GridColor = System.Drawing.Color.White
        Me.grdUpgrades.Location = New System.Drawing.Point(0, 0)
        Me.grdUpgrades.MultiSelect = False
        Me.grdUpgrades.Name = "grdUpgrades"
        Me.grdUpgrades.ReadOnly = True
        Me.grdUpgrades.RowHeadersVisible = False
        Me.grdUpgrades.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdUpgrades.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdUpgrades.Size = New System.Drawing.Size(651, 215)
        Me.grdUpgrades.TabIndex = 0
        Me.grdUpgrades.VirtualMode = True
        '
        'cmsGrdUpgrades
        '
        Me.cmsGrdUpgrades.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAvvio, Me.tsmAsAdmin, Me.tsmSeparator1, Me.tsmWebSite, Me.tsmToggleAppLink, Me.tsmSeparator2, Me.tsmCopyVersionData, Me.tsmIgnoreUpgrades, Me.tsmSeparator3, Me.tsmProperty, Me.tsmGoTree})
        Me.cmsGrdUpgrades.Name = "cmsListView"
        Me.cmsGrdUpgrades.Size = New System.Drawing.Size(185, 198)
        '
        'tsmAvvio
        '
        Me.tsmAvvio.Image = My.Resources.Resources.IMG_AVVIO
        Me.tsmAvvio.Name = "tsmAvvio"
        Me.tsmAvvio.Size = New System.Drawing.Size(184, 22)
        Me.tsmAvvio.Text = "Run"
        '
        'tsmAsAdmin
        '
        Me.tsmAsAdmin.Image = CType(resources.GetObject("tsmAsAdmin.Image"), System.Drawing.Image)
        Me.tsmAsAdmin.Name = "tsmAsAdmin"
        Me.tsmAsAdmin.Size = New System.Drawing.Size(184, 22)
        Me.tsmAsAdmin.Text = "Run as Admin"
        '
        'tsmSeparator1
        '
        Me.tsmSeparator1.Name = "tsmSeparator1"
        Me.tsmSeparator1.Size = New System.Drawing.Size(181, 6)
        '
        'tsmWebSite
        '
        Me.tsmWebSite.Image = My.Resources.Resources.IMG_URL_LINK
        Me.tsmWebSite.Name = "tsmWebSite"
        Me.tsmWebSite.Size = New System.Drawing.Size(184, 22)
        Me.tsmWebSite.Text = "Home page software"
        '
        'tsmToggleAppLink
        '
        Me.tsmToggleAppLink.Image = My.Resources.Resources.IMG_APP_LINK
        Me.tsmToggleAppLink.Name = "tsmToggleAppLink"
        Me.tsmToggleAppLink.Size = New System.Drawing.Size(184, 22)
        Me.tsmToggleAppLink.Text = "Toggle App Link "
        '
        'tsmSeparator2
        '
        Me.tsmSeparator2.Name = "tsmSeparator2"
        Me.tsmSeparator2.Size = New System.Drawing.Size(181, 6)
        '
        'tsmCopyVersionData
        '
        Me.tsmCopyVersionData.Image = My.Resources.Resources.IMG_COPY
        Me.tsmCopyVersionData.Name = "tsmCopyVersionData"
        Me.tsmCopyVersionData.Size = New System.Drawing.Size(184, 22)
        Me.tsmCopyVersionData.Text = "Copy version data"
        '
        'tsmIgnoreUpgrades
        '
        Me.tsmIgnoreUpgrades.Checked = True
        Me.tsmIgnoreUpgrades.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmIgnoreUpgrades.Name = "tsmIgnoreUpgrades"
        Me.tsmIgnoreUpgrades.Size = New System.Drawing.Size(184, 22)
        Me.tsmIgnoreUpgrades.Text = "Ignore Upgrades"
        '
        'tsmSeparator3
        '
        Me.tsmSeparator3.Name = "tsmSeparator3"
        Me.tsmSeparator3.Size = New System.Drawing.Size(181, 6)
        '
        'tsmProperty
        '
        Me.tsmProperty.Image = My.Resources.Resources.IMG_PROPERTY
        Me.tsmProperty.Name = "tsmProperty"
        Me.tsmProperty.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.tsmProperty.Size = New System.Drawing.Size(184, 22)
        Me.tsmProperty.Text = "Properties"
        '
        'tsmGoTree
        '
        Me.tsmGoTree.Image = My.Resources.Resources.IMG_TAB_TREE
        Me.tsmGoTree.Name = "tsmGoTree"
        Me.tsmGoTree.Size = New System.Drawing.Size(184, 22)
        Me.tsmGoTree.Text = "Locate on tree"
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.txtSearch)
        Me.PanelTop.Controls.Add(Me.lblTopTitle)
        Me.PanelTop.Controls.Add(Me.picTop)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(653, 85)
        Me.PanelTop.TabIndex = 2
        '
        'txtSearch
        '
        Me.txtSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearch.Location = New System.Drawing.Point(427, 59)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(223, 20)
        Me.txtSearch.TabIndex = 3
        '
        'lblTopTitle
        '
        Me.lblTopTitle.AutoSize = True
        Me.lblTopTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTopTitle.Font = New System.Drawing.Font("Arial Narrow", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTopTitle.ForeColor = System.Drawing.Color.Navy
        Me.lblTopTitle.Location = New System.Drawing.Point(70, 12)
        Me.lblTopTitle.Name = "lblTopTitle"
        Me.lblTopTitle.Size = New System.Drawing.Size(337, 31)
        Me.lblTopTitle.TabIndex = 1
        Me.lblTopTitle.Text = "prisaNia Upgrade Manager"
        Me.lblTopTitle.Visible = False
        '
        'picTop
        '
        Me.picTop.BackColor = System.Drawing.Color.White
        Me.picTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picTop.Location = New System.Drawing.Point(0, 0)
        Me.picTop.Name = "picTop"
        Me.picTop.Size = New System.Drawing.Size(653, 85)
        Me.picTop.TabIndex = 2
        Me.picTop.TabStop = False
        '
        'PanelCentre
        '
        Me.PanelCentre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCentre.Controls.Add(Me.grdUpgrades)
        Me.PanelCentre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelCentre.Location = New System.Drawing.Point(0, 85)
        Me.PanelCentre.Name = "PanelCentre"
        Me.PanelCentre.Size = New System.Drawing.Size(653, 217)
        Me.PanelCentre.TabIndex = 3
        '
        'PanelBottom
        '
        Me.PanelBottom.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelBottom.Controls.Add(Me.dtpLastPubDate)
        Me.PanelBottom.Controls.Add(Me.lblDesTotNews)
        Me.PanelBottom.Controls.Add(Me.lblDesTotUpgrades)
        Me.PanelBottom.Controls.Add(Me.lblQuaTotNews)
        Me.PanelBottom.Controls.Add(Me.lblQuaTotUpgrades)
        Me.PanelBottom.Controls.Add(Me.btnOK)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(0, 302)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(653, 50)
        Me.PanelBottom.TabIndex = 4
        '
        'dtpLastPubDate
        '
        Me.dtpLastPubDate.Location = New System.Drawing.Point(114, 26)
        Me.dtpLastPubDate.Name = "dtpLastPubDate"
        Me.dtpLastPubDate.Size = New System.Drawing.Size(200, 20)
        Me.dtpLastPubDate.TabIndex = 7
        '
        'lblDesTotNews
        '
        Me.lblDesTotNews.AutoSize = True
        Me.lblDesTotNews.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblDesTotNews.ForeColor = System.Drawing.Color.Navy
        Me.lblDesTotNews.Location = New System.Drawing.Point(46, 30)
        Me.lblDesTotNews.Name = "lblDesTotNews"
        Me.lblDesTotNews.Size = New System.Drawing.Size(65, 13)
        Me.lblDesTotNews.TabIndex = 5
        Me.lblDesTotNews.Text = "News since:"
        '
        'lblDesTotUpgrades
        '
        Me.lblDesTotUpgrades.AutoSize = True
        Me.lblDesTotUpgrades.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblDesTotUpgrades.ForeColor = System.Drawing.Color.Navy
        Me.lblDesTotUpgrades.Location = New System.Drawing.Point(47, 8)
        Me.lblDesTotUpgrades.Name = "lblDesTotUpgrades"
        Me.lblDesTotUpgrades.Size = New System.Drawing.Size(98, 13)
        Me.lblDesTotUpgrades.TabIndex = 4
        Me.lblDesTotUpgrades.Text = "Upgrade availables"
        '
        'lblQuaTotNews
        '
        Me.lblQuaTotNews.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuaTotNews.ForeColor = System.Drawing.Color.Navy
        Me.lblQuaTotNews.Location = New System.Drawing.Point(3, 30)
        Me.lblQuaTotNews.Name = "lblQuaTotNews"
        Me.lblQuaTotNews.Size = New System.Drawing.Size(37, 13)
        Me.lblQuaTotNews.TabIndex = 3
        Me.lblQuaTotNews.Text = "0"
        Me.lblQuaTotNews.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblQuaTotUpgrades
        '
        Me.lblQuaTotUpgrades.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuaTotUpgrades.ForeColor = System.Drawing.Color.Navy
        Me.lblQuaTotUpgrades.Location = New System.Drawing.Point(3, 8)
        Me.lblQuaTotUpgrades.Name = "lblQuaTotUpgrades"
        Me.lblQuaTotUpgrades.Size = New System.Drawing.Size(38, 13)
        Me.lblQuaTotUpgrades.TabIndex = 2
        Me.lblQuaTotUpgrades.Text = "0"
        Me.lblQuaTotUpgrades.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Image = My.Resources.Resources.IMG_AVVIO
        Me.btnOK.Location = New System.Drawing.Point(560, 15)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "Close"
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'Column1
        '
        Me.Column1.Frozen = True
        Me.Column1.HeaderText = ""
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 18
        '
        'Column2
        '
        Me.Column2.Frozen = True
        Me.Column2.HeaderText = "Name"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'Column3
        '
        Me.Column3.HeaderText = "Current Version"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'Column4
        '
        Me.Column4.HeaderText = "Current Revision"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        '
        'Column5
        '
        Me.Column5.HeaderText = "New Version"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        '
        'Column6
        '
        Me.Column6.HeaderText = "New Revision"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        '
        'Column7
        '
        Me.Column7.HeaderText = "URL"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column7.Width = 30
        '
        'Column8
        '
        Me.Column8.HeaderText = "Language"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column8.Width = 70
        '
        'Column9
        '
        Me.Column9.HeaderText = ""
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column9.Width = 25
        '
        'frmUpgrades
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(653, 352)
        Me.Controls.Add(Me.PanelCentre)
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.PanelTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(661, 390)
        Me.Name = "frmUpgrades"
        Me.Text = "List Of Upgrades Available"
        CType(Me.grdUpgrades, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsGrdUpgrades.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.PanelTop.PerformLayout()
        CType(Me.picTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCentre.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelBottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdUpgrades As System.Windows.Forms.DataGridView
    Friend WithEvents cmsGrdUpgrades As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmAvvio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAsAdmin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmWebSite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmProperty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmGoTree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents PanelCentre As System.Windows.Forms.Panel
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents lblTopTitle As System.Windows.Forms.Label
    Friend WithEvents picTop As System.Windows.Forms.PictureBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents tsmToggleAppLink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents tsmCopyVersionData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmIgnoreUpgrades As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblQuaTotNews As System.Windows.Forms.Label
    Friend WithEvents lblQuaTotUpgrades As System.Windows.Forms.Label
    Friend WithEvents lblDesTotNews As System.Windows.Forms.Label
    Friend WithEvents lblDesTotUpgrades As System.Windows.Forms.Label
    Friend WithEvents dtpLastPubDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewImageColumn
End Class
