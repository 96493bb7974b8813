' Lists programs with an upgrade available, one grid row each, and lets the user open their pages,
' launch them, copy version data, toggle links and silence alerts. DoShow loads the list on the
' main form's thread, hooks each item's PropertyChanged and copies the items into a view list; the
' grid runs in virtual mode and pulls cell values from that view by row index. Search text and the
' two sortable headers rebuild or reorder the view, while the full list feeds the totals and, on
' closing, the newest date saved for the next run. The date picker sets the threshold for the
' "new" badge and for the count of new items.
Imports peldeVio.Utility
Public Class frmUpgrades
    Inherits Utility.Window.SnappedForm

    ''' <summary>
    ''' Values must match the grid's column order, because CellValueNeeded, the tooltip and
    ''' header-click handlers compare DataGridView column indexes directly with these members; New
    ''' is 8.
    ''' </summary>
    Private Enum GridCells
        Icon = 0
        Name = 1
        CurrentVersion
        CurrentRevision
        NewVersion
        NewRevision
        IsLinked
        Language
        [New]
    End Enum
    '
    ' declarations
    '
    Dim m_ListUpgradedPgm As List(Of Data.Mnu.MenuItemMached)
    ''' <summary>
    ''' Rows the grid shows: the full list filtered by the search text and reordered by the header
    ''' sort. Grid row n is always element n of this list, so RowCount must be reset whenever it is
    ''' rebuilt.
    ''' </summary>
    Dim m_ListUpgradedPgmView As New List(Of Data.Mnu.MenuItemMached)
    ' new gestione denamic NonClientAreaSnappedForm
    Private Delegate Sub DoShow_Callback(ByVal oList As List(Of Data.Mnu.MenuItemMached))
    ''' <summary>
    ''' Used by DoShow to post itself back onto the main form's thread when called from elsewhere.
    ''' </summary>
    Dim DoShowCallBack As DoShow_Callback = AddressOf DoShow
    '
    Private Shared m_Istance As frmUpgrades
    Public Shared ReadOnly Property Istance() As frmUpgrades
        Get
            If m_Istance Is Nothing OrElse
                m_Istance.IsDisposed Then
                m_Istance = New frmUpgrades
            End If
            Return m_Istance
        End Get
    End Property

    '
    ' class initialization
    Private Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Utility.ResourceManagerLite.ManageResource(Me)
        ' Image cells that receive Nothing from CellValueNeeded draw blank instead of the grid's
        ' default missing-image glyph.
        Column1.ImageLayout = DataGridViewImageCellLayout.Zoom
        Column1.ValuesAreIcons = True
        Column7.DefaultCellStyle.NullValue = Nothing
        Column8.DefaultCellStyle.NullValue = Nothing
        Column9.DefaultCellStyle.NullValue = Nothing

        '
        ' attacco handler eventi
        m_Changes = Controller.ChangesMediator.Istance
        ' end class initialization
    End Sub
    '
    ' esempio di delega per gestire gli aggiornamenti degli oggetti
    ' dall'esterno con garanzia di aggiornamento nel core thread
    Public Sub DoShow(ByVal oList As List(Of Data.Mnu.MenuItemMached))
        ' Checks the main form rather than this one, and posts the same call with BeginInvoke, so
        ' the rest runs only on the UI thread and the caller does not wait.
        If Globals.frmMain.InvokeRequired Then
            Globals.frmMain.BeginInvoke(DoShowCallBack, New Object() {oList})
        Else
            Try
                ' The picker throws on a value outside its MinDate and MaxDate range; an empty
                ' list at close stores DateTime.MinValue, which lands here and falls to the
                ' oldest-date fallback.
                dtpLastPubDate.Value = Data.Config.COptions.LastGoodWebUpdate
            Catch
                Try
                    ' Fallback is the oldest pubDate, capped at today. With items from 3 and 10
                    ' days ago, the picker shows 10 days ago, so every item gets
                    ' the new badge.
                    Dim oDateMin As DateTime = DateTime.Today
                    ' cerco la data minore nella mia lista di upgrades
                    For Each MenuItemMached As Data.Mnu.MenuItemMached In oList
                        If MenuItemMached.pubDate < oDateMin Then
                            oDateMin = MenuItemMached.pubDate
                        End If
                    Next
                    dtpLastPubDate.Value = oDateMin
                Catch
                    dtpLastPubDate.Value = DateTime.Today
                End Try
            End Try
            ' Keeps the picker 5 pixels right of its label, whose width follows the translated
            ' text.
            dtpLastPubDate.Left = lblDesTotNews.Left + lblDesTotNews.Width + 5
            ' Zeroing the rows first stops the grid from requesting cells for indexes the view
            ' list is about to lose.
            grdUpgrades.RowCount = 0
            ' Handlers from a previous DoShow are removed before the list is swapped, so a reused
            ' form does not keep redrawing for items it no longer shows.
            If Me.m_ListUpgradedPgm IsNot Nothing Then
                For Each menuItemMached As Data.Mnu.MenuItemMached In Me.m_ListUpgradedPgm
                    RemoveHandler menuItemMached.MenuItem.PropertyChanged, AddressOf m_MenuComponent_PropertyChanged
                Next
            End If
            Me.m_ListUpgradedPgm = oList
            m_ListUpgradedPgmView.Clear()
            For Each menuItemMached As Data.Mnu.MenuItemMached In Me.m_ListUpgradedPgm
                AddHandler menuItemMached.MenuItem.PropertyChanged, AddressOf m_MenuComponent_PropertyChanged
                m_ListUpgradedPgmView.Add(menuItemMached)
            Next
            ' The New header's glyph is flipped from its current state: on a fresh form None
            ' becomes Descending; a second DoShow on the same form flips it to Ascending.
            Call Me.ToggleGridSort(GridCells.New)
            ' Counts are taken after the list is assigned because UpdateStatistic walks
            ' m_ListUpgradedPgm.
            Call Me.UpdateStatistic()
            grdUpgrades.RowCount = m_ListUpgradedPgmView.Count
            Me.Show()
        End If
    End Sub

#Region " gestione evento ListView "

    ''' <summary>
    ''' Stores the newest pubDate shown. Next time, the badge in column 8 covers only items from
    ''' that day on. The closed form is disposed, so it leaves the listed items.
    ''' </summary>
    Private Sub frmUpgrades_FormClosing(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing
        ' Save initial size and position 
        Dim lastGoodWebUpdate As DateTime = Nothing
        ' Only the grid layout is saved here; the form's own size and position are saved on
        ' ResizeEnd.
        Call Data.Config.COptions.SaveLayout(grdUpgrades)
        ' memorizzo ultima data di controllo
        For Each upgrade As Data.Mnu.MenuItemMached In Me.m_ListUpgradedPgm
            ' Starts from DateTime.MinValue, so an empty list stores MinValue.
            If upgrade.pubDate > lastGoodWebUpdate Then
                lastGoodWebUpdate = upgrade.pubDate
            End If
            RemoveHandler upgrade.MenuItem.PropertyChanged, AddressOf m_MenuComponent_PropertyChanged
        Next
        Data.Config.COptions.LastGoodWebUpdate = lastGoodWebUpdate
    End Sub

    ''' <summary>
    ''' Form layout and dock settings are read from the saved options; the grid layout follows later
    ''' in Shown.
    ''' </summary>
    Private Sub frmUpgrades_Load(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles MyBase.Load
        ' Restore size and position
        Call Data.Config.COptions.RestoreLayout(Me)
        Me.DockEnabled = Data.Config.COptions.DockEnabled
        Me.DockBorderPercentage = Data.Config.COptions.DockBorderPercentage
    End Sub

    ''' <summary>
    ''' The gradient brush in picTop_Paint spans the clip rectangle, so a partial repaint after
    ''' resizing would stretch it over a strip only; invalidating the whole box repaints it evenly.
    ''' </summary>
    Private Sub frmUpgrades_Resize(ByVal sender As Object, _
       ByVal e As System.EventArgs) _
       Handles Me.Resize
        ' force re-draw on size-change:
        Me.picTop.Invalidate()
    End Sub

    Private Sub frmUpgrades_ResizeEnd(ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles Me.ResizeEnd
        Me.picTop.Invalidate()
        ' Save size and position
        Call Data.Config.COptions.SaveLayout(Me)
    End Sub

    ''' <summary>
    ''' The grid layout is restored once the form is on screen, after the form layout from Load.
    ''' </summary>
    Private Sub frmUpgrades_Shown(ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles MyBase.Shown
        Call Data.Config.COptions.RestoreLayout(grdUpgrades)
        Me.Activate()
    End Sub

    Private Sub picTop_Paint(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.PaintEventArgs) _
        Handles picTop.Paint
        ' draw picTop
        Using LGB As New Drawing2D.LinearGradientBrush( _
          e.ClipRectangle, Color.White, Color.FromArgb(231, 230, 230), _
          Drawing2D.LinearGradientMode.Vertical)
            ' The gradient stops 5 pixels above the search box, so the box sits on the plain
            ' background.
            Dim rec As Rectangle = e.ClipRectangle
            rec.Height = Me.txtSearch.Top - 5
            e.Graphics.FillRectangle(LGB, rec)
        End Using
        Using brs As New SolidBrush(Color.FromArgb(32, 81, 128))
            e.Graphics.DrawString(lblTopTitle.Text, _
              lblTopTitle.Font, brs, 90, 10)
        End Using
        ' The title text is drawn at x = 90 to clear this image drawn at the top-left corner.
        e.Graphics.DrawImage(My.Resources.IMG_UPD_MANAGER, _
                             0, 0)
        ' The search icon sits 25 pixels left of the search box, on the box's top line.
        e.Graphics.DrawImage(My.Resources.IMG_FILE_FIND, _
                             txtSearch.Location.X - 25, txtSearch.Location.Y)
    End Sub

#Region "gestione lista"
    Private Sub grdUpgrades_CellContentClick(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles grdUpgrades.CellContentClick
        ' Only a click on the Name column opens a page; header clicks come with row -1 and are
        ' skipped.
        If e.ColumnIndex = GridCells.Name AndAlso e.RowIndex > -1 Then
            If Controller.CultureController.GetCurrentCulture = "it" Then
                Call Controller.ItemShell.ExecuteExplorer(Me.m_ListUpgradedPgmView(e.RowIndex).WppURL)
            Else
                ' For any other culture the "/main/" path segment is replaced with "/en/" before
                ' the URL is opened.
                Call Controller.ItemShell.ExecuteExplorer(Me.m_ListUpgradedPgmView(e.RowIndex).WppURL.Replace("/main/", "/en/"))
            End If
        End If
    End Sub

    Private Sub grdUpgrades_CellDoubleClick(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles grdUpgrades.CellDoubleClick
        If e.RowIndex > -1 Then
            ' Toggles the link between the item and its matched page: empty or different becomes
            ' the matched WppURL, an equal one is cleared.
            Dim _WppURL As String = m_ListUpgradedPgmView(e.RowIndex).MenuItem.WppURL
            If _WppURL = "" Then
                m_ListUpgradedPgmView(e.RowIndex).MenuItem.WppURL = m_ListUpgradedPgmView(e.RowIndex).WppURL
            ElseIf _WppURL = m_ListUpgradedPgmView(e.RowIndex).WppURL Then
                m_ListUpgradedPgmView(e.RowIndex).MenuItem.WppURL = ""
            Else
                m_ListUpgradedPgmView(e.RowIndex).MenuItem.WppURL = m_ListUpgradedPgmView(e.RowIndex).WppURL
            End If
        End If
    End Sub

    Private Sub grdUpgrades_CellToolTipTextNeeded(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs) _
        Handles grdUpgrades.CellToolTipTextNeeded
        ' set tooltip 
        If e.RowIndex > -1 Then
            ' Columns 0 and 1, icon and name, show the description, passed to Message.SplitToolTip
            ' with 80.
            If e.ColumnIndex < 2 Then
                e.ToolTipText = Message.SplitToolTip(m_ListUpgradedPgmView(e.RowIndex).MenuItem.Description, 80)
            ElseIf e.ColumnIndex = GridCells.[New] Then
                e.ToolTipText = m_ListUpgradedPgmView(e.RowIndex).pubDate.ToLongDateString()
            Else
                e.ToolTipText = ""
            End If
        End If
    End Sub

    Private Sub grdUpgrades_CellValueNeeded(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) _
    Handles grdUpgrades.CellValueNeeded
        ' Any exception, such as an index past the end of the view while it is being rebuilt, is
        ' swallowed and leaves the cell empty.
        Try
            '  enum GridCells name, currentversion, currentrevision, newversion, newrevision, [new]
            Select Case e.ColumnIndex
                Case GridCells.Icon
                    e.Value = m_ListUpgradedPgmView(e.RowIndex).MenuItem.Icon
                Case GridCells.Name
                    e.Value = m_ListUpgradedPgmView(e.RowIndex).MenuItem.Text
                Case GridCells.CurrentVersion
                    e.Value = m_ListUpgradedPgmView(e.RowIndex).MenuItem.SoftwareVersion
                Case GridCells.CurrentRevision
                    e.Value = m_ListUpgradedPgmView(e.RowIndex).MenuItem.XRevision
                Case GridCells.NewVersion
                    e.Value = m_ListUpgradedPgmView(e.RowIndex).Version
                Case GridCells.NewRevision
                    e.Value = m_ListUpgradedPgmView(e.RowIndex).Revision
                Case GridCells.IsLinked
                    ' The link icon needs both a non-empty URL on the menu item and a WppURLID
                    ' equal to the matched one; a URL alone is not enough.
                    If m_ListUpgradedPgmView(e.RowIndex).MenuItem.WppURL <> "" AndAlso
                        m_ListUpgradedPgmView(e.RowIndex).MenuItem.WppURLID = m_ListUpgradedPgmView(e.RowIndex).WppURLID Then
                        e.Value = My.Resources.IMG_APP_LINK
                    Else
                        e.Value = Nothing
                    End If
                Case GridCells.Language
                    ' Matches only the exact codes "IT" and "EN"; any other value, lower case
                    ' included, shows no flag.
                    Select Case m_ListUpgradedPgmView(e.RowIndex).Language
                        Case "IT"
                            e.Value = My.Resources.IMG_IT
                        Case "EN"
                            e.Value = My.Resources.IMG_EN
                        Case Else
                            e.Value = Nothing
                    End Select
                Case GridCells.[New]
                    ' Compares dates only: with the picker at 10 days ago, an item published 10
                    ' days ago in the afternoon still gets the badge.
                    If m_ListUpgradedPgmView(e.RowIndex).pubDate.Date >= Me.dtpLastPubDate.Value.Date Then
                        e.Value = My.Resources.IMG_NEW
                    Else
                        e.Value = Nothing
                    End If
            End Select
        Catch ex As Exception

        End Try
    End Sub


    Private Sub grdUpgrades_ColumnHeaderMouseClick(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) _
            Handles grdUpgrades.ColumnHeaderMouseClick
        ' Only Name and New are passed on; sortUpgradeList throws for any other column, so this
        ' filter keeps clicks elsewhere harmless.
        If e.RowIndex = -1 Then
            Select Case CType(e.ColumnIndex, GridCells)
                Case GridCells.Name, GridCells.New
                    Call Me.ToggleGridSort(CType(e.ColumnIndex, GridCells))
                Case Else
            End Select
        End If
    End Sub

    Private Sub grdUpgrades_KeyDown(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles grdUpgrades.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marking the key handled stops the grid moving to the next row before the selected
            ' item is launched.
            e.Handled = True
            ' Sender is the grid, not tsmAsAdmin, so the launch runs without the admin flag.
            Call Me.tsmAvvio_Click(sender, New System.EventArgs())
        End If
    End Sub

    Private Sub grdUpgrades_MouseDown(ByVal sender As Object, _
            ByVal e As MouseEventArgs) _
            Handles grdUpgrades.MouseDown
        Try
            ' Selecting the row under the pointer on any button lets the menu commands, which read
            ' ListSelectedItem, act on the clicked row.
            Dim currentMouseRow As Integer = Me.grdUpgrades.HitTest(e.Location.X, e.Location.Y).RowIndex
            If currentMouseRow > -1 Then
                Me.grdUpgrades.Rows(currentMouseRow).Selected = True
            End If
        Catch ex As Exception
            Call Message.MsgBoxError(ex)
        End Try
    End Sub

    Private Sub grdUpgrades_SelectionChanged(ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles grdUpgrades.SelectionChanged
        ' Keeps the ignore-alerts check mark in step with the newly selected item.
        Dim item As Data.Mnu.MenuItemMached = Me.ListSelectedItem
        If item IsNot Nothing Then
            Me.tsmIgnoreUpgrades.Checked = item.MenuItem.IgnoreUpgradesAlert
        End If
    End Sub

#End Region

    Private Sub tsmGoTree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmGoTree.Click
        If Me.ListSelectedItem Is Nothing Then
        Else
            Globals.frmMain.GoTree(Me.ListSelectedItem.MenuItem)
        End If
    End Sub


    ''' <summary>
    ''' Shared by the normal and admin menu items; the admin flag is true only when the sender is
    ''' tsmAsAdmin.
    ''' </summary>
    Private Sub tsmAvvio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        tsmAvvio.Click, tsmAsAdmin.Click
        Try
            ' An ApplicationException is shown as a warning with its message; anything else goes
            ' to the generic error box.
            Call Globals.frmMain.ExecuteItem(Me.ListSelectedItem.MenuItem, sender Is tsmAsAdmin)
        Catch ex As ApplicationException
            Call Globals.Message.MsgBoxExclamation(Me, ex.Message, tsmAvvio.Text)
        Catch ex As Exception
            Message.MsgBoxError(ex)
        End Try
    End Sub

    Private Sub tsmProperty_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmProperty.Click
        If Me.ListSelectedItem Is Nothing Then Return
        Dim oMenuItem As Data.Mnu.MenuItem
        oMenuItem = Me.ListSelectedItem.MenuItem
        Call frmProgram.Edit(oMenuItem, Me)
    End Sub

    Private Sub tsmWebSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmWebSite.Click
        If Me.ListSelectedItem Is Nothing Then Return
        Call frmMain.GoToWebSite(Me.ListSelectedItem.MenuItem)
    End Sub

    Private Sub tsmToggleAppLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmToggleAppLink.Click
        If grdUpgrades.SelectedRows.Count > 0 Then
            ' Only the first selected row is toggled; the column passed is ignored by the
            ' double-click handler.
            Dim rowIndex As Integer = grdUpgrades.SelectedRows(0).Index
            If rowIndex > -1 Then
                Call grdUpgrades_CellDoubleClick(grdUpgrades, New DataGridViewCellEventArgs(grdUpgrades.CurrentCell.ColumnIndex, rowIndex))
            End If
        End If
    End Sub

    Private Sub tsmCopyVersionData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmCopyVersionData.Click
        Dim item As Data.Mnu.MenuItemMached = Me.ListSelectedItem
        If item IsNot Nothing Then
            ' OrElse skips the confirmation for items that are not X software; for those,
            ' declining leaves the item unchanged.
            If Not item.MenuItem.IsXSoftware OrElse
                    Globals.Message.ConfirmYesNo(MyResources.MSG_WRITE_XINI_FILE, "MSG_WRITE_XINI_FILE", "", Utility.Window.eSysIcons.Question) Then
                ' Copies the newly found version and page URL onto the installed menu item.
                item.MenuItem.SoftwareVersion = item.Version
                item.MenuItem.WppURL = item.WppURL
            End If
        End If
    End Sub

    Private Sub tsmIgnoreUpgrades_Click(sender As Object, e As EventArgs) Handles tsmIgnoreUpgrades.Click
        Dim item As Data.Mnu.MenuItemMached = Me.ListSelectedItem
        If item IsNot Nothing Then
            ' The check mark is flipped by hand and its new state written to the item.
            Me.tsmIgnoreUpgrades.Checked = Not Me.tsmIgnoreUpgrades.Checked
            item.MenuItem.IgnoreUpgradesAlert = Me.tsmIgnoreUpgrades.Checked
        End If
    End Sub

    Private Function ListSelectedItem() As Data.Mnu.MenuItemMached
        ' Grid row indexes map straight onto m_ListUpgradedPgmView, so this returns the view item,
        ' not the one at that index in the full list.
        If grdUpgrades.SelectedRows.Count > 0 AndAlso
                    grdUpgrades.SelectedRows(0).Index > -1 Then
            Return m_ListUpgradedPgmView(grdUpgrades.SelectedRows(0).Index)
        End If
        Return Nothing
    End Function

    Private Sub ToggleGridSort(ByVal ColumnIndex As GridCells)
        ' The glyph is read before the loop below clears every programmatic column, so the toggle
        ' still knows the prior state.
        Dim startingSortOrder As SortOrder = grdUpgrades.Columns(ColumnIndex).HeaderCell.SortGlyphDirection
        ' rimuovere il segno dalle grid columns selezionate
        For Each col As DataGridViewColumn In Me.grdUpgrades.Columns
            If col.SortMode = DataGridViewColumnSortMode.Programmatic Then
                col.HeaderCell.SortGlyphDirection = SortOrder.None
            End If
        Next
        ' None and Ascending both go to Descending; first click on Name sorts with
        ' CompareByNameDesc, a second with CompareByName.
        If startingSortOrder = SortOrder.Ascending OrElse
            startingSortOrder = SortOrder.None Then
            grdUpgrades.Columns(ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending
        Else
            grdUpgrades.Columns(ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
        End If
        ' Only the view list is sorted; the full list keeps its original order.
        Call Me.sortUpgradeList(ColumnIndex, _
                        grdUpgrades.Columns(ColumnIndex).HeaderCell.SortGlyphDirection)
        grdUpgrades.Invalidate()
    End Sub

    Private Sub sortUpgradeList(ByVal ColumnIndex As GridCells, ByVal columnSortOrder As SortOrder)
        ' None is handled like Ascending here, though ToggleGridSort always passes a set
        ' direction.
        If columnSortOrder = SortOrder.Ascending OrElse
            columnSortOrder = SortOrder.None Then
            Select Case ColumnIndex
                Case GridCells.Name
                    m_ListUpgradedPgmView.Sort(AddressOf Data.Mnu.MenuItemMached.CompareByName)
                Case GridCells.New
                    m_ListUpgradedPgmView.Sort(AddressOf Data.Mnu.MenuItemMached.CompareByDate)
                Case Else
                    ' Only the Name and New columns have comparers.
                    Throw New ArgumentOutOfRangeException("ColumnIndex", "Unable to sort this column")
            End Select
        Else
            Select Case ColumnIndex
                Case GridCells.Name
                    m_ListUpgradedPgmView.Sort(AddressOf Data.Mnu.MenuItemMached.CompareByNameDesc)
                Case GridCells.New
                    m_ListUpgradedPgmView.Sort(AddressOf Data.Mnu.MenuItemMached.CompareByDateDesc)
                Case Else
                    Throw New ArgumentOutOfRangeException("ColumnIndex", "Unable to sort this column")
            End Select
        End If
    End Sub

    Private Sub UpdateStatistic()
        Dim totaliNuoviProgrammi As Integer = 0
        ' Counts over the full list, not the filtered view, so the totals do not change with the
        ' search text.
        For Each upgrade As Data.Mnu.MenuItemMached In Me.m_ListUpgradedPgm
            ' The same test as column 8: dates only, with >=, so every item with the badge is
            ' counted.
            If upgrade.pubDate.Date >= Me.dtpLastPubDate.Value.Date Then
                totaliNuoviProgrammi += 1
            End If
        Next
        ' Both labels take the integer counts through implicit conversion to text.
        lblQuaTotNews.Text = totaliNuoviProgrammi
        lblQuaTotUpgrades.Text = Me.m_ListUpgradedPgm.Count
    End Sub

    ''' <summary>
    ''' Up and Down move the grid's current cell from the search box; at the first or last row, or
    ''' with no current cell, the resulting exception is ignored and nothing moves.
    ''' </summary>
    Private Sub txtSearch_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyUp
        Try
            With grdUpgrades
                Select Case e.KeyCode
                    Case Keys.Up
                        .CurrentCell = .Item(.CurrentCell.ColumnIndex, .CurrentRow.Index - 1)
                    Case Keys.Down
                        .CurrentCell = .Item(.CurrentCell.ColumnIndex, .CurrentRow.Index + 1)
                    Case Keys.Enter
                        Call tsmAvvio_Click(sender, New EventArgs())
                End Select
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        ' The row count drops to zero before the view is cleared, so the grid does not ask for
        ' rows that are gone.
        grdUpgrades.RowCount = 0
        m_ListUpgradedPgmView.Clear()
        For Each _MenuItemMached As Data.Mnu.MenuItemMached In Me.m_ListUpgradedPgm
            ' Case-insensitive substring match on the item text; empty search text matches every
            ' item and restores the full list in its original order.
            If _MenuItemMached.MenuItem.Text.ToLower.Contains(txtSearch.Text.ToLower) Then
                m_ListUpgradedPgmView.Add(_MenuItemMached)
            End If
        Next
        ' The view is rebuilt in the order of m_ListUpgradedPgm; the sort from ToggleGridSort is
        ' not applied again here.
        grdUpgrades.RowCount = m_ListUpgradedPgmView.Count
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any property change on any listed item redraws the whole grid and resyncs the check mark for
    ''' the selected item.
    ''' </summary>
    Private Sub m_MenuComponent_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Dim item As Data.Mnu.MenuItemMached = Me.ListSelectedItem
        If item IsNot Nothing Then
            Me.tsmIgnoreUpgrades.Checked = item.MenuItem.IgnoreUpgradesAlert
        End If
        grdUpgrades.Invalidate()
    End Sub

#End Region

#Region " gestione eventi Options "
    ''' <summary>
    ''' Bound in the constructor to the shared ChangesMediator instance, which attaches the Handles
    ''' methods below.
    ''' </summary>
    Private WithEvents m_Changes As Controller.ChangesMediator

    ''' <summary>
    ''' The mediator outlives the form: a disposed form, shown or not, leaves it.
    ''' </summary>
    Private Sub frmUpgrades_Disposed(ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles Me.Disposed
        ' Assigning Nothing to a WithEvents field detaches every handler bound through Handles
        ' clauses.
        m_Changes = Nothing
    End Sub

    ''' <summary>
    ''' Reapplies dock settings after the options change; the HotKeyChanged flag is not used.
    ''' </summary>
    Private Sub m_Changes_OptionChangesNotify(ByVal sender As Object, ByVal HotKeyChanged As Boolean) Handles m_Changes.OptionChangesNotify
        Me.DockEnabled = Data.Config.COptions.DockEnabled
        Me.DockBorderPercentage = Data.Config.COptions.DockBorderPercentage

    End Sub

    Private Sub m_Changes_ProgramInstalledNotify(ByVal sender As Object, ByVal name As String) Handles m_Changes.ProgramInstalledNotify
        ' The notification can arrive on another thread; it is posted back to this form's thread
        ' with the same arguments.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Controller.ChangesMediator.ProgramInstalledNotifyEventHandler(AddressOf m_Changes_ProgramInstalledNotify), sender, name)
        Else
            grdUpgrades.Invalidate()
        End If
    End Sub

#End Region

    Private Sub dtpLastPubDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpLastPubDate.ValueChanged
        ' No redraw or recount before the form has a handle; DoShow sets the picker before loading
        ' the list and then calls UpdateStatistic itself.
        If Me.IsHandleCreated Then
            grdUpgrades.Invalidate()
            Me.UpdateStatistic()
        End If
    End Sub
End Class
