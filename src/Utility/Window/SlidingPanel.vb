' User control with a collapsible left strip of vertical tab buttons (TabList) beside a content
' panel (PanelRight). Clicking the Splitter toggles SplitterIsOpened, which shows or hides
' TabList, resizes PanelLeft and then raises SplitterStatus. Clicking a tab makes it the only
' checked button and re-raises ItemClicked. The splitter paints its own gradient and grip dots,
' and myControlDesigner exposes the inner panel and tool strip for design-time editing.
Imports System.ComponentModel
Imports System.Windows.Forms.Design

Namespace Utility.Window
	<Designer(GetType(myControlDesigner))> _
	Public Class SlidingPanel
		Public Sub New()
			InitializeComponent()
			' Runs the setter after InitializeComponent so the child controls exist when widths
			' are computed.
			SplitterIsOpened = True
		End Sub

		Public Event ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs)
		Public Event SplitterStatus(ByVal sender As Object, ByVal Opened As Boolean)

		Private m_SplitterIsOpened As Boolean = True
		Public Property SplitterIsOpened() As Boolean
			Get
				Return m_SplitterIsOpened
			End Get
			Set(value As Boolean)
				m_SplitterIsOpened = value
				TabList.Visible = value

				If value Then
					' Open width is the tab strip plus the splitter, and closed leaves only the
					' splitter: with TabList 60 and Splitter 8 that is 68 versus 8.
					PanelLeft.Width = TabList.Width + Splitter.Width
				Else
					PanelLeft.Width = Splitter.Width
				End If
			End Set
		End Property

		Private Sub Splitter_Click(sender As Object, e As EventArgs) Handles Splitter.Click
			Me.SplitterIsOpened = Not Me.SplitterIsOpened

			' Raised after the layout change, carrying the new state.
			RaiseEvent SplitterStatus(Me, m_SplitterIsOpened)
		End Sub

		Private Sub Splitter_Paint(sender As Object, e As PaintEventArgs) Handles Splitter.Paint
			Const MAX_GRIPS As Integer = 9
			Const GRIP_SPACING As Integer = 4
			Const GRIP_SIZE As Integer = 2

			Dim ct As New ProfessionalColorTable
			' The whole splitter, not the clip, so a partial repaint draws the same gradient and grips.
			Dim r As Rectangle = Splitter.ClientRectangle

			If r.Width > 0 AndAlso r.Height > 0 Then
				Dim g As Graphics = e.Graphics

				Dim c1 = Color.FromArgb(255, 88, 140, 200)
				Dim c2 = Color.FromArgb(255, 0, 80, 166)


				' Each repaint also sets PanelLeft's background to the gradient's start colour.
				PanelLeft.BackColor = c1

				Using b As Brush = New Drawing2D.LinearGradientBrush(r, c1, c2, Drawing2D.LinearGradientMode.Horizontal)
					g.FillRectangle(b, r)
				End Using

				If r.Height > GRIP_SPACING AndAlso r.Width > GRIP_SPACING Then
					' The height divided by 4, capped at 9. For height 200 this gives 9 grips with
					' y = (200 - 36) / 2 = 82, so the grips start at 82, 86 and so on up to 114.
					Dim grips As Integer = CInt(Math.Min((r.Height / GRIP_SPACING), MAX_GRIPS))
					Dim y As Integer = CInt((r.Height - (grips * GRIP_SPACING)) / 2)
					Dim x As Integer = r.X + 1

					Dim DarkBrush As Brush = New SolidBrush(ct.GripDark)
					Dim VeryDarkBrush As Brush = New SolidBrush(ct.ToolStripBorder)
					Dim LightBrush As Brush = New SolidBrush(ct.ToolStripDropDownBackground)

					For i As Integer = 0 To grips - 1
						' Each grip is three layered fills: a dark 2x2 square shifted down, a
						' light 2x2 square shifted right, and one very dark pixel where they
						' overlap.
						g.FillRectangle(DarkBrush, x, y + 1, GRIP_SIZE, GRIP_SIZE)
						g.FillRectangle(LightBrush, x + 1, y, GRIP_SIZE, GRIP_SIZE)

						g.FillRectangle(VeryDarkBrush, x + 1, y + 1, 1, 1)

						y += GRIP_SPACING
					Next

					DarkBrush.Dispose()
					VeryDarkBrush.Dispose()
					LightBrush.Dispose()
				End If
			End If
		End Sub

		Private Sub SlidingPanel_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
			' Re-applies the stored open state on every layout pass.
			TabList.Visible = m_SplitterIsOpened
		End Sub

		Private Sub SlidingPanel_Resize(sender As Object, e As EventArgs) Handles Me.Resize
			' Repaints the splitter so the grips are re-centred for the new height.
			Splitter.Invalidate()
		End Sub

		Private Sub TabList_ItemAdded(sender As Object, e As ToolStripItemEventArgs) Handles TabList.ItemAdded
			With e.Item
				.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
				.ImageAlign = ContentAlignment.TopCenter
				.TextDirection = ToolStripTextDirection.Vertical90
				.TextImageRelation = TextImageRelation.ImageAboveText

				' The first item added becomes checked. A non-button item fails the cast, and that
				' exception is ignored.
				If e.Item.Owner.Items.Count = 1 Then
					Try
						DirectCast(e.Item, ToolStripButton).Checked = True
					Catch ex As Exception
					End Try
				End If
			End With
		End Sub

		''' <summary>
		''' Content serialisation makes the designer save the children placed inside the inner
		''' panel.
		''' </summary>
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
		Public Property InnerPanelRight() As Panel
			Get
				Return PanelRight
			End Get
			Set(value As Panel)
				PanelRight = value
			End Set
		End Property

		<DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
		Public Property InnerTabList() As ToolStrip
			Get
				Return TabList
			End Get
			Set(ByVal value As ToolStrip)
				TabList = value
			End Set
		End Property

		Private Sub TabList_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles TabList.ItemClicked
			' Unchecks every button before checking the clicked one, so at most one tab is checked
			' at a time.
			For Each x As ToolStripItem In TabList.Items
				Dim ToolStripButtonX = TryCast(x, ToolStripButton)
				If ToolStripButtonX IsNot Nothing Then
					ToolStripButtonX.Checked = False
				End If
			Next

			Try
				' A clicked item that is not a ToolStripButton gives Nothing here, and the
				' resulting exception is ignored, leaving no tab checked.
				TryCast(e.ClickedItem, ToolStripButton).Checked = True
			Catch ex As Exception
			End Try

			' Passes on the original sender, the TabList, rather than this control.
			RaiseEvent ItemClicked(sender, e)
		End Sub
	End Class

	Class myControlDesigner
		Inherits ParentControlDesigner
		''' <summary>
		''' Enables design-time editing of the inner panel and tool strip under their property
		''' names, so controls can be dropped into them in the designer.
		''' </summary>
		Public Overrides Sub Initialize(ByVal component As System.ComponentModel.IComponent)
			MyBase.Initialize(component)
			Dim c = TryCast(component, SlidingPanel)
			EnableDesignMode(c.InnerPanelRight, "InnerPanelRight")
			EnableDesignMode(c.InnerTabList, "InnerTabList")
		End Sub
	End Class
End Namespace
