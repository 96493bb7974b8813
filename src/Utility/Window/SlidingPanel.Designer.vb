Namespace Utility.Window
	<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
	Partial Class SlidingPanel
		Inherits System.Windows.Forms.UserControl

		'UserControl overrides dispose to clean up the component list.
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
			Me.PanelLeft = New System.Windows.Forms.Panel()
			Me.TabList = New System.Windows.Forms.ToolStrip()
			Me.Splitter = New System.Windows.Forms.PictureBox()
			Me.PanelRight = New System.Windows.Forms.Panel()
			Me.PanelLeft.SuspendLayout()
			CType(Me.Splitter, System.ComponentModel.ISupportInitialize).BeginInit()
			Me.SuspendLayout()
			'
			'PanelLeft
			'
			Me.PanelLeft.BackColor = System.Drawing.SystemColors.Control
			Me.PanelLeft.Controls.Add(Me.TabList)
			Me.PanelLeft.Controls.Add(Me.Splitter)
			Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Left
			Me.PanelLeft.Location = New System.Drawing.Point(0, 0)
			Me.PanelLeft.Name = "PanelLeft"
			Me.PanelLeft.Size = New System.Drawing.Size(111, 365)
			Me.PanelLeft.TabIndex = 0
			'
			'TabList
			'
			Me.TabList.AutoSize = False
			Me.TabList.Dock = System.Windows.Forms.DockStyle.Left
			Me.TabList.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
			Me.TabList.Location = New System.Drawing.Point(0, 0)
			Me.TabList.Name = "TabList"
			Me.TabList.Padding = New System.Windows.Forms.Padding(0)
			Me.TabList.Size = New System.Drawing.Size(30, 365)
			Me.TabList.Stretch = True
			Me.TabList.TabIndex = 1
			Me.TabList.Text = "ToolStrip1"
			'
			'Splitter
			'
			Me.Splitter.BackColor = System.Drawing.SystemColors.Control
			Me.Splitter.Cursor = System.Windows.Forms.Cursors.Hand
			Me.Splitter.Dock = System.Windows.Forms.DockStyle.Right
			Me.Splitter.Location = New System.Drawing.Point(105, 0)
			Me.Splitter.Name = "Splitter"
			Me.Splitter.Size = New System.Drawing.Size(6, 365)
			Me.Splitter.TabIndex = 0
			Me.Splitter.TabStop = False
			'
			'PanelRight
			'
			Me.PanelRight.BackColor = System.Drawing.SystemColors.Control
			Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Fill
			Me.PanelRight.Location = New System.Drawing.Point(111, 0)
			Me.PanelRight.Name = "PanelRight"
			Me.PanelRight.Size = New System.Drawing.Size(277, 365)
			Me.PanelRight.TabIndex = 1
			'
			'SlidingPanel
			'
			Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
			Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
			Me.BackColor = System.Drawing.SystemColors.Control
			Me.Controls.Add(Me.PanelRight)
			Me.Controls.Add(Me.PanelLeft)
			Me.Name = "SlidingPanel"
			Me.Size = New System.Drawing.Size(388, 365)
			Me.PanelLeft.ResumeLayout(False)
			CType(Me.Splitter, System.ComponentModel.ISupportInitialize).EndInit()
			Me.ResumeLayout(False)

		End Sub
		Friend WithEvents PanelLeft As System.Windows.Forms.Panel
		Friend WithEvents Splitter As System.Windows.Forms.PictureBox
		Friend WithEvents PanelRight As System.Windows.Forms.Panel
		Friend WithEvents TabList As System.Windows.Forms.ToolStrip

	End Class

End Namespace
