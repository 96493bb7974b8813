<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCategory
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
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblOfName = New System.Windows.Forms.Label
        Me.txtCategoryName = New System.Windows.Forms.TextBox
        Me.lblOfIcon = New System.Windows.Forms.Label
        Me.txtCategoryIcon = New System.Windows.Forms.TextBox
        Me.btnOpenIcon = New System.Windows.Forms.Button
        Me.lblOfDescription = New System.Windows.Forms.Label
        Me.txtCategoryDescription = New System.Windows.Forms.TextBox
        Me.opfDialog = New System.Windows.Forms.OpenFileDialog
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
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
        Me.btnCancel.Image = My.Resources.Resources.IMG_DELETE
        Me.btnCancel.Location = New System.Drawing.Point(95, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'lblOfName
        '
        Me.lblOfName.AutoSize = True
        Me.lblOfName.Location = New System.Drawing.Point(9, 9)
        Me.lblOfName.Name = "lblOfName"
        Me.lblOfName.Size = New System.Drawing.Size(35, 13)
        Me.lblOfName.TabIndex = 0
        Me.lblOfName.Text = "Name"
        '
        'txtCategoryName
        '
        Me.txtCategoryName.Location = New System.Drawing.Point(12, 25)
        Me.txtCategoryName.Name = "txtCategoryName"
        Me.txtCategoryName.Size = New System.Drawing.Size(368, 20)
        Me.txtCategoryName.TabIndex = 1
        '
        'lblOfIcon
        '
        Me.lblOfIcon.AutoSize = True
        Me.lblOfIcon.Location = New System.Drawing.Point(9, 52)
        Me.lblOfIcon.Name = "lblOfIcon"
        Me.lblOfIcon.Size = New System.Drawing.Size(136, 13)
        Me.lblOfIcon.TabIndex = 2
        Me.lblOfIcon.Text = "Custom Icon path (optional)"
        '
        'txtCategoryIcon
        '
        Me.txtCategoryIcon.Location = New System.Drawing.Point(12, 68)
        Me.txtCategoryIcon.Name = "txtCategoryIcon"
        Me.txtCategoryIcon.Size = New System.Drawing.Size(270, 20)
        Me.txtCategoryIcon.TabIndex = 3
        '
        'btnOpenIcon
        '
        Me.btnOpenIcon.Image = My.Resources.Resources.IMG_EXPLORE_FILES
        Me.btnOpenIcon.Location = New System.Drawing.Point(288, 67)
        Me.btnOpenIcon.Name = "btnOpenIcon"
        Me.btnOpenIcon.Size = New System.Drawing.Size(92, 22)
        Me.btnOpenIcon.TabIndex = 4
        Me.btnOpenIcon.Text = "Browse"
        Me.btnOpenIcon.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOpenIcon.UseVisualStyleBackColor = True
        '
        'lblOfDescription
        '
        Me.lblOfDescription.AutoSize = True
        Me.lblOfDescription.Location = New System.Drawing.Point(9, 95)
        Me.lblOfDescription.Name = "lblOfDescription"
        Me.lblOfDescription.Size = New System.Drawing.Size(86, 13)
        Me.lblOfDescription.TabIndex = 5
        Me.lblOfDescription.Text = "Short description"
        '
        'txtCategoryDescription
        '
        Me.txtCategoryDescription.Location = New System.Drawing.Point(12, 111)
        Me.txtCategoryDescription.Multiline = True
        Me.txtCategoryDescription.Name = "txtCategoryDescription"
        Me.txtCategoryDescription.Size = New System.Drawing.Size(368, 100)
        Me.txtCategoryDescription.TabIndex = 6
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(196, 220)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(184, 29)
        Me.TableLayoutPanel1.TabIndex = 7
        '
        'frmCategory
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(392, 261)
        Me.Controls.Add(Me.lblOfName)
        Me.Controls.Add(Me.txtCategoryName)
        Me.Controls.Add(Me.lblOfIcon)
        Me.Controls.Add(Me.txtCategoryIcon)
        Me.Controls.Add(Me.btnOpenIcon)
        Me.Controls.Add(Me.lblOfDescription)
        Me.Controls.Add(Me.txtCategoryDescription)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCategory"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Category"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblOfName As System.Windows.Forms.Label
    Friend WithEvents txtCategoryName As System.Windows.Forms.TextBox
    Friend WithEvents lblOfIcon As System.Windows.Forms.Label
    Friend WithEvents txtCategoryIcon As System.Windows.Forms.TextBox
    Friend WithEvents btnOpenIcon As System.Windows.Forms.Button
    Friend WithEvents lblOfDescription As System.Windows.Forms.Label
    Friend WithEvents txtCategoryDescription As System.Windows.Forms.TextBox
    Friend WithEvents opfDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
