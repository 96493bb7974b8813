Namespace Utility
    ''' <summary>
    ''' Classe gérant un menu de manière extensible
    ''' </summary>
    Public Class ExpandibleMenu

        Private m_cmsTarget As ContextMenuStrip
        Private m_ImageContract As Bitmap
        Private m_ImageExpand As Bitmap
        ''' <summary>
        ''' Items stay visible until Refresh runs or IsExpanded is assigned, even though the start
        ''' state is collapsed.
        ''' </summary>
        Private m_IsExpanded As Boolean = False
        Private m_ExpandibleItems As New List(Of ToolStripItem)
        Private m_ToolTipsExpand As String = "Expand"
        Private m_ToolTipsContract As String = "Contract"

        Private WithEvents m_tsmToggler As ToolStripMenuItem
        Private WithEvents m_Timer As New Timer

        ''' <summary>
        ''' When ToolStripMenuItem Controler is click
        ''' </summary>
        ''' <param name="IsExpanded">New expanded state</param>
        Public Event Click(ByVal sender As Object, ByVal IsExpanded As Boolean)

        ''' <summary>
        ''' Initialize a classic expandible menu
        ''' </summary>
        ''' <param name="menu">Menu to use</param>
        ''' <param name="ImageContract">Image view when IsExpanded = True</param>
        ''' <param name="ImageExpand">Image view when IsExpanded = False</param>
        ''' <param name="tsmToggler">The toggle button</param>
        Public Sub New(ByVal menu As ContextMenuStrip, ByVal ImageContract As Bitmap, ByVal ImageExpand As Bitmap, ByVal tsmToggler As ToolStripMenuItem)
            m_cmsTarget = menu
            m_ImageContract = ImageContract
            m_ImageExpand = ImageExpand

            m_tsmToggler = tsmToggler
            ' Expansion is tracked in m_IsExpanded rather than in Checked, so the check mark stays
            ' off.
            m_tsmToggler.CheckOnClick = False
            m_tsmToggler.Checked = False
        End Sub

        ''' <summary>
        ''' Initialize a classic expandible menu
        ''' </summary>
        ''' <param name="menu">Menu to use</param>
        ''' <param name="ImageContract">Image view when IsExpanded = True</param>
        ''' <param name="ImageExpand">Image view when IsExpanded = False</param>
        Public Sub New(ByVal menu As ContextMenuStrip, ByVal ImageContract As Bitmap, ByVal ImageExpand As Bitmap)
            m_cmsTarget = menu
            m_ImageContract = ImageContract
            m_ImageExpand = ImageExpand

            ' The created toggler is appended as the last menu item. Its image comes only from the
            ' Paint handler.
            m_tsmToggler = New ToolStripMenuItem
            m_cmsTarget.Items.Add(m_tsmToggler)
        End Sub

        ''' <summary>
        ''' All items expandible
        ''' </summary>
        Public Property Items() As List(Of ToolStripItem)
            Get
                Return m_ExpandibleItems
            End Get
            Set(ByVal value As List(Of ToolStripItem))
                m_ExpandibleItems = value
            End Set
        End Property

        ''' <summary>
        ''' Set\Get IsExpanded
        ''' </summary>
        Public Property IsExpanded() As Boolean
            Get
                Return m_IsExpanded
            End Get
            Set(ByVal value As Boolean)
                m_IsExpanded = value
                Refresh()

                If value Then
                    m_tsmToggler.ToolTipText = m_ToolTipsContract
                Else
                    m_tsmToggler.ToolTipText = m_ToolTipsExpand
                End If
            End Set
        End Property

        ''' <summary>
        ''' Event Tick du Timer
        ''' </summary>
        ''' <remarks>This code is to correct Microsoft bug under Windows XP</remarks>
        Public Sub TimerHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Timer.Tick
            ' One-shot: reopens the menu once after the toggle click has closed it, then stops the
            ' timer.
            m_cmsTarget.Show()
            m_Timer.Enabled = False
        End Sub

        ''' <summary>
        ''' Actualisation graphique du composant
        ''' </summary>
        Public Sub Refresh()
            For Each item As ToolStripItem In Items
                ' Replacing Items through the setter hides or shows nothing until the next
                ' Refresh. Items from the old list keep their visibility.
                item.Visible = IsExpanded
            Next
        End Sub

        ''' <summary>
        ''' Gestion du click sur mon ToolBarItem
        ''' </summary>
        Private Sub m_tsmToggler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_tsmToggler.Click
            ' Item visibility and the tooltip are updated before Click is raised, so handlers see
            ' the new state.
            IsExpanded = Not IsExpanded

            RaiseEvent Click(Me, IsExpanded)

            ' The 50 ms delay lets the menu finish closing before the timer reopens it.
            m_Timer.Interval = 50
            m_Timer.Enabled = True
        End Sub

        ''' <summary>
        ''' Gestion du dessin sur mon ToolBarItem
        ''' </summary>
        Private Sub m_tsmToggler_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles m_tsmToggler.Paint
            Dim Image As Image

            If IsExpanded Then
                Image = m_ImageContract
            Else
                Image = m_ImageExpand
            End If

            ' Both images must be set. Example: a 40x20 clip with a 16x16 image draws at (12, 2).
            Dim ImageCenterX As Integer = (e.ClipRectangle.Width \ 2) - (Image.Width \ 2)
            Dim ImageCenterY As Integer = (e.ClipRectangle.Height \ 2) - (Image.Height \ 2)

            e.Graphics.DrawImage(Image, ImageCenterX, ImageCenterY, Image.Width, Image.Height)
        End Sub

        ''' <summary>
        ''' Get\Set tooltips expand
        ''' </summary>
        Public Property ToolTipsExpand() As String
            Get
                Return m_ToolTipsExpand
            End Get
            Set(ByVal value As String)
                m_ToolTipsExpand = value
            End Set
        End Property


        ''' <summary>
        ''' Get\Set tooltips resume
        ''' </summary>
        Public Property ToolTipsContract() As String
            Get
                Return m_ToolTipsContract
            End Get
            Set(ByVal value As String)
                m_ToolTipsContract = value
            End Set
        End Property

    End Class
End Namespace
