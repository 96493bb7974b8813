' Keeps a list of drive-letter-to-folder pairs and shows them in a grid whose rows are not bound
' to data: the DriveList sets the grid's RowCount to its own count on each add or remove, and the
' paint, tooltip and selection handlers read entries by row index from that list. Edits go through
' the drive combo box and path text box, whose TextChanged handlers raise a pending-changes flag
' that the Save, Add, Remove and selection handlers clear. Validation failures and the
' save-changes question are raised as MessageRequired events for the host to show, and each
' successful change raises ListChanged with its action.
Imports System.Drawing.Drawing2D

Public Class SubstDrivesList

    ''' <summary>
    ''' Given to every row by RowHeightInfoNeeded; the painter's layout assumes it: icon at +9 and
    ''' 32 high, text lines at +5 and +23 inside a 3 px inset.
    ''' </summary>
    Const ROW_HEIGHT As Integer = 50
    ''' <summary>
    ''' Set by any change to the combo or path text, including programmatic ones; the selection
    ''' handler writes both texts first and clears the flag afterwards, so loading a row is not
    ''' counted as an edit.
    ''' </summary>
    Dim m_bPendingChanges As Boolean = False

#Region "Events"
    Public Event MessageRequired As MessageRequiredEventHandler
    Public Event ListChanged As ListChangedEventHandler
#End Region

#Region "Members"
    ''' <summary>
    ''' Created in the constructor and tied to dgwList, so its count drives the grid's row count.
    ''' </summary>
    Private m_Items As DriveList
    ''' <summary>
    ''' Shown as the folder browser's description.
    ''' </summary>
    Private m_BrowseFolderDescription As String = "Please select the desidered folder"
    ''' <summary>
    ''' Prefixed with a space to the drive letter in the bold first line of each painted row.
    ''' </summary>
    Private m_VirtualDriveDescription As String = "Virtual Drive"
#End Region

#Region "Exeptions"
    ''' <summary>
    ''' Private, so outside code calling Items.Add can catch it only as ApplicationException; inside
    ''' the control the button handlers turn it into a DriveAlreadyUsedError message.
    ''' </summary>
    Private Class DriveAlreadyUsedException
        Inherits ApplicationException
        Public Sub New()
            MyBase.New("Drive already used!")
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Private Class SameDriveOfPathException
        Inherits ApplicationException
        Public Sub New()
            MyBase.New("Unable to use the same drive of path!")
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class
#End Region

#Region "Structures"
    ''' <summary>
    ''' Fields are changed in place by Save, after which the grid is repainted to show them.
    ''' </summary>
    Public Class DriveItem
        Public Drive As String
        Public [Path] As String

        Public Sub New(ByVal driveLetter As String, ByVal folderPath As String)
            Me.Drive = driveLetter
            Me.Path = folderPath
        End Sub

    End Class

    ''' <summary>
    ''' Add, Remove and RemoveAt use Overloads, which hides rather than overrides the List members,
    ''' so the grid row count is refreshed only when they are called through a DriveList reference.
    ''' </summary>
    Public Class DriveList
        Inherits List(Of DriveItem)

        Dim grid As DataGridView
        ''' <summary>
        ''' Search key for FindByDrive, because the Predicate passed to FindIndex receives only the
        ''' item; each DriveExist call overwrites it before searching.
        ''' </summary>
        Private m_FindByDrive As String

        Protected Friend Sub New(ByVal g As DataGridView)
            Me.grid = g
        End Sub

        ''' <summary>
        ''' The item is built before the check, but nothing is added when the drive is already
        ''' present; Me.Add then resolves to the DriveItem overload, which refreshes the grid.
        ''' </summary>
        Public Overloads Sub Add(ByVal Drive As String, ByVal Path As String)
            Dim di As New DriveItem(Drive, Path)
            If DriveExist(Drive) Then
                Throw New DriveAlreadyUsedException
            End If
            Me.Add(di)
        End Sub

        ''' <summary>
        ''' Adds without any duplicate check; only the string overload rejects a used drive.
        ''' </summary>
        Public Overloads Sub Add(ByVal item As DriveItem)
            MyBase.Add(item)
            Me.RefreshGrid()
        End Sub

        Public Overloads Sub Remove(ByVal item As DriveItem)
            MyBase.Remove(item)
            Me.RefreshGrid()
        End Sub

        ''' <summary>
        ''' An index outside the list throws from MyBase.RemoveAt before the grid is touched.
        ''' </summary>
        Public Overloads Sub RemoveAt(ByVal index As Integer)
            MyBase.RemoveAt(index)
            Me.RefreshGrid()
        End Sub

        ''' <summary>
        ''' FindIndex returns -1 when no item has that drive, so any index of zero or more means it
        ''' is taken.
        ''' </summary>
        Public Overloads Function DriveExist(ByVal drive As String) As Boolean
            Me.m_FindByDrive = drive
            Dim found As Integer = Me.FindIndex(AddressOf FindByDrive)
            Return found > -1
        End Function

        Private Overloads Function FindByDrive(ByVal listItem As DriveItem) As Boolean
            Return (listItem.Drive = Me.m_FindByDrive)
        End Function

        ''' <summary>
        ''' Only changes the row count; rows that stay in place are not repainted, which is why Save
        ''' calls dgwList.Refresh itself.
        ''' </summary>
        Private Sub RefreshGrid()
            Me.grid.RowCount = Me.Count
        End Sub

        ''' <summary>
        ''' Throws when called through a DriveList reference, so additions go one at a time through
        ''' Add.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
        Public Overloads Sub AddRange(ByVal items As IEnumerable(Of DriveItem))
            Throw New NotImplementedException("AddRange() method not upported!")
        End Sub

        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
        Public Overloads Sub RemoveRange(ByVal items As IEnumerable(Of DriveItem))
            Throw New NotImplementedException("RemoveRange() method not upported!")
        End Sub

    End Class
#End Region

#Region "EventArgs e Delegate"
    ''' <summary>
    ''' Tells the MessageRequired handler what kind of message it is; only the SaveChangesQuestion
    ''' answer is read back by the control.
    ''' </summary>
    Public Enum MessageType
        None = 0
        DriveAlreadyUsedError = 1
        SameDriveError = 2
        SaveChangesQuestion = 3
        SomeFieldsIsEmpty = 4
    End Enum
    Public Enum ActionState
        Save = 0
        Add = 1
        Remove = 2
    End Enum

    Public Class ListChangedEventArg
        Inherits EventArgs

        Dim m_Action As ActionState

        Public Sub New(ByVal newAction As ActionState)
            Me.Action = newAction
        End Sub

        Public Property Action() As ActionState
            Get
                Return Me.m_Action
            End Get
            Set(ByVal value As ActionState)
                Me.m_Action = value
            End Set
        End Property

    End Class

    Public Class MessageEventArg
        Inherits EventArgs

        Private m_MessageType As MessageType
        Private m_Message As String
        ''' <summary>
        ''' Starts as Cancel, so if no handler sets it the save question counts as not answered Yes
        ''' and nothing is saved.
        ''' </summary>
        Private m_Answer As DialogResult

        Public Sub New(ByVal messageText As String, ByVal msgType As MessageType)
            Me.m_MessageType = msgType
            Me.m_Message = messageText
            Me.m_Answer = Windows.Forms.DialogResult.Cancel
        End Sub

        Public ReadOnly Property Message() As String
            Get
                Return Me.m_Message
            End Get
        End Property

        Public ReadOnly Property MessageType() As MessageType
            Get
                Return Me.m_MessageType
            End Get
        End Property
        Public Property Answer() As DialogResult
            Get
                Return Me.m_Answer
            End Get
            Set(ByVal value As DialogResult)
                Me.m_Answer = value
            End Set
        End Property
    End Class

    Public Delegate Sub ListChangedEventHandler(ByVal sender As Object, ByVal e As ListChangedEventArg)
    Public Delegate Sub MessageRequiredEventHandler(ByVal sender As Object, ByVal e As MessageEventArg)

#End Region

#Region "Properties"
    ''' <summary>
    ''' Read-only reference, but the list behind it can still be changed through Add and Remove.
    ''' </summary>
    Public ReadOnly Property Items() As DriveList
        Get
            Return Me.m_Items
        End Get
    End Property
    Public Property BrowseFolderDescription() As String
        Get
            Return Me.m_BrowseFolderDescription
        End Get
        Set(ByVal value As String)
            Me.m_BrowseFolderDescription = value
        End Set
    End Property
    Public Property VirtualDriveDescription() As String
        Get
            Return Me.m_VirtualDriveDescription
        End Get
        Set(ByVal value As String)
            Me.m_VirtualDriveDescription = value
        End Set
    End Property
    ''' <summary>
    ''' These tooltip properties have no backing field; they read and write the ToolTip component's
    ''' text for the matching button.
    ''' </summary>
    Public Property ToolTipTextOfAdd() As String
        Get
            Return Me.ToolTipHandler.GetToolTip(Me.btnAdd)
        End Get
        Set(ByVal value As String)
            Me.ToolTipHandler.SetToolTip(Me.btnAdd, value)
        End Set
    End Property
    Public Property ToolTipTextOfRemove() As String
        Get
            Return Me.ToolTipHandler.GetToolTip(Me.btnRemove)
        End Get
        Set(ByVal value As String)
            Me.ToolTipHandler.SetToolTip(Me.btnRemove, value)
        End Set
    End Property
    Public Property ToolTipTextOfSave() As String
        Get
            Return Me.ToolTipHandler.GetToolTip(Me.btnSave)
        End Get
        Set(ByVal value As String)
            Me.ToolTipHandler.SetToolTip(Me.btnSave, value)
        End Set
    End Property
    Public Property ToolTipTextOfFindFolder() As String
        Get
            Return Me.ToolTipHandler.GetToolTip(Me.btnFindFolder)
        End Get
        Set(ByVal value As String)
            Me.ToolTipHandler.SetToolTip(Me.btnFindFolder, value)
        End Set
    End Property
#End Region

#Region "Constructor"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Must come after InitializeComponent, since dgwList exists only once the designer code
        ' has run.
        Me.m_Items = New DriveList(Me.dgwList)
        Dim aDriveLetter As Byte = 68 'D
        ' Do...Loop While runs the body before testing, adding D: through Z: (23 entries); after Z
        ' the byte becomes 91 and the loop stops, so A: to C: are never offered.
        Do
            cmbDrive.Items.Add(ChrW(aDriveLetter) & ":")
            aDriveLetter = CByte(aDriveLetter + 1)
        Loop While aDriveLetter <= 90

        ' Add any initialization after the InitializeComponent() call.
    End Sub
#End Region

#Region "Paints Methods"
    ''' <summary>
    ''' Owner-draws only column 0: clears the cell to white, insets it by 3 px, draws a gradient
    ''' rounded box with an outer and inner border on the current row, then the drive icon, a bold
    ''' title and the path, and sets Handled to skip default painting.
    ''' </summary>
    Private Sub dgwList_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgwList.CellPainting
        ' If there is no current row or the row index is outside m_Items, the exception is
        ' swallowed and the cell is left as far as drawing got.
        Try
            If e.ColumnIndex = 0 Then
                With e.Graphics
                    'clear just this part for flicker proof drawing
                    .FillRectangle(Brushes.White, e.CellBounds)

                    ' For cell bounds (0,0,200,50) this gives (3,3,194,44).
                    Dim r As Rectangle = SubstDrivesList.RefileRectangle(e.CellBounds, 3)

                    If e.RowIndex = Me.dgwList.CurrentRow.Index Then
                        Using b As Brush = New LinearGradientBrush(r, Color.FromArgb(210, 240, 250), Color.FromArgb(186, 216, 250), LinearGradientMode.Vertical)
                            SubstDrivesList.FillRoundRect(e.Graphics, b, r, 10)
                        End Using

                        Using p1 As Pen = New Pen(Color.FromArgb(170, 200, 245))
                            SubstDrivesList.DrawRoundRect(e.Graphics, p1, r, 10)
                        End Using

                        Using p2 As Pen = New Pen(Color.FromArgb(230, 250, 250))
                            ' The inner border is inset one more pixel, e.g. (4,4,192,42), for a
                            ' light highlight inside the darker outline.
                            SubstDrivesList.DrawRoundRect(e.Graphics, p2, SubstDrivesList.RefileRectangle(r, 1), 10)
                        End Using
                    End If

                    ' With r at (3,3) the 32 px icon sits at (13,12) and ends at y 44, inside the
                    ' inset box.
                    .DrawImage(Me.picDrive.Image, r.X + 10, r.Y + 9, 32, 32)

                    Using f As Font = New Font(Me.dgwList.RowHeadersDefaultCellStyle.Font, FontStyle.Bold)
                        Dim r1 As New Rectangle(r.X + 52, r.Y + 5, r.Width, f.Height)
                        ' Width is taken from r.Width minus the absolute X: with r.X 3, r1.X is 55
                        ' and width 194 - 55 = 139, ending at x 194.
                        r1.Width = r.Width - r1.X
                        TextRenderer.DrawText(e.Graphics, Me.m_VirtualDriveDescription & " " & Me.m_Items(e.RowIndex).Drive, f, r1, Color.Black, TextFormatFlags.WordEllipsis)
                    End Using

                    With Me.dgwList.RowHeadersDefaultCellStyle.Font
                        ' Second line starts 23 px below the inset top, in the regular header
                        ' font, under the bold title.
                        Dim r2 As New Rectangle(r.X + 52, r.Y + 23, r.Width, .Height)
                        r2.Width = r.Width - r2.X
                        TextRenderer.DrawText(e.Graphics, Me.m_Items(e.RowIndex).Path, Me.dgwList.RowHeadersDefaultCellStyle.Font, r2, Color.Black, TextFormatFlags.WordEllipsis)
                    End With

                    e.Handled = True
                End With
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shrinks a rectangle by the same amount on every side; negative values grow it instead.
    ''' </summary>
    Public Shared Function RefileRectangle(ByVal rect As Rectangle, ByVal value As Integer) As Rectangle
        Return RefileRectangle(rect, value, value)
    End Function
    ''' <summary>
    ''' Width and height lose twice the margin because both opposite sides move in, e.g. X 3 on
    ''' width 200 gives 194 starting 3 px further right.
    ''' </summary>
    Public Shared Function RefileRectangle(ByVal rect As Rectangle, ByVal X As Integer, ByVal Y As Integer) As Rectangle
        Dim r As Rectangle = rect
        r.Width = r.Width - (X * 2)
        r.Height = r.Height - (Y * 2)
        r.X = r.X + X
        r.Y = r.Y + Y
        Return r
    End Function
    Public Shared Sub DrawRoundRect(ByVal g As Graphics, ByVal p As Pen, ByVal rect As Rectangle, ByVal radius As Integer)
        SubstDrivesList.DrawRoundRect(g, p, rect.X, rect.Y, rect.Width, rect.Height, radius)
    End Sub
    ''' <summary>
    ''' The radius is the width and height of each corner's arc box, so the curve drawn has half
    ''' that radius; GraphicsPath joins each line's end to the next arc's start with a straight
    ''' segment, and the arcs at 270, 0, 90 and 180 degrees trace the corners clockwise from
    ''' top-right.
    ''' </summary>
    Public Shared Sub DrawRoundRect(ByVal g As Graphics, ByVal p As Pen, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal radius As Integer)

        Dim gp As GraphicsPath = New GraphicsPath
        gp.AddLine(x + radius, y, x + width - radius, y)
        gp.AddArc(x + width - radius, y, radius, radius, 270, 90)
        gp.AddLine(x + width, y + radius, x + width, y + height - radius)
        gp.AddArc(x + width - radius, y + height - radius, radius, radius, 0, 90)
        gp.AddLine(x + width - radius, y + height, x + radius, y + height)
        gp.AddArc(x, y + height - radius, radius, radius, 90, 90)
        gp.AddLine(x, y + height - radius, x, y + radius)
        gp.AddArc(x, y, radius, radius, 180, 90)
        gp.CloseFigure()
        g.DrawPath(p, gp)
        gp.Dispose()
    End Sub

    Public Shared Sub FillRoundRect(ByVal g As Graphics, ByVal b As Brush, ByVal rect As Rectangle, ByVal radius As Integer)
        SubstDrivesList.FillRoundRect(g, b, rect.X, rect.Y, rect.Width, rect.Height, radius)
    End Sub
    ''' <summary>
    ''' Builds the same outline as DrawRoundRect and fills it, so fill and border match when given
    ''' the same rectangle and radius.
    ''' </summary>
    Public Shared Sub FillRoundRect(ByVal g As Graphics, ByVal b As Brush, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal radius As Integer)

        Dim gp As GraphicsPath = New GraphicsPath
        gp.AddLine(x + radius, y, x + width - radius, y)
        gp.AddArc(x + width - radius, y, radius, radius, 270, 90)
        gp.AddLine(x + width, y + radius, x + width, y + height - radius)
        gp.AddArc(x + width - radius, y + height - radius, radius, radius, 0, 90)
        gp.AddLine(x + width - radius, y + height, x + radius, y + height)
        gp.AddArc(x, y + height - radius, radius, radius, 90, 90)
        gp.AddLine(x, y + height - radius, x, y + radius)
        gp.AddArc(x, y, radius, radius, 180, 90)
        gp.CloseFigure()
        g.FillPath(b, gp)
        gp.Dispose()
    End Sub

#End Region

#Region "Grid Events"
    Private Sub dgwList_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs) Handles dgwList.CellToolTipTextNeeded
        Try
            ' Shows the full path, which the painted second line may cut off with an ellipsis; a
            ' row index outside m_Items, such as -1 for a header, throws and the exception is
            ' swallowed, leaving no tooltip.
            e.ToolTipText = Me.m_Items(e.RowIndex).Path
        Catch ex As Exception
        End Try
    End Sub

    Private Sub dgwList_RowHeightInfoNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowHeightInfoNeededEventArgs) Handles dgwList.RowHeightInfoNeeded
        e.Height = ROW_HEIGHT
    End Sub
    ''' <summary>
    ''' Shared by the grid's RowValidating and the control's Validated; asks the host only when
    ''' there are pending edits, and a Yes answer saves them into the current row. The row change
    ''' itself is never cancelled.
    ''' </summary>
    Private Sub dgwList_RowValidating()
        If (Me.m_bPendingChanges AndAlso Me.Message(MessageType.SaveChangesQuestion) = Windows.Forms.DialogResult.Yes) Then
            Me.btnSave_Click(Me.btnSave, New System.EventArgs)
        End If
    End Sub
    Private Sub dgwList_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgwList.RowValidating
        Me.dgwList_RowValidating()
    End Sub
    ''' <summary>
    ''' RowValidating fires before this, so any save question is about the old row before its edits
    ''' are overwritten here.
    ''' </summary>
    Private Sub dgwList_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgwList.SelectionChanged
        Try
            If Me.dgwList.RowCount > 0 Then
                Dim index As Integer = Me.dgwList.CurrentRow.Index
                Me.cmbDrive.Text = Me.m_Items(index).Drive
                Me.txtPath.Text = Me.m_Items(index).Path
                Me.m_bPendingChanges = False
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Buttons Events"
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If Me.dgwList.RowCount > 0 Then
                ' The uniqueness check runs only when the drive differs from the current row's,
                ' since otherwise the row would find its own drive and be rejected.
                If (Me.m_Items(Me.dgwList.CurrentRow.Index).Drive <> Me.cmbDrive.Text) Then
                    If Me.Items.DriveExist(Me.cmbDrive.Text) Then
                        Throw New DriveAlreadyUsedException
                    End If
                End If
                ' Rejects mapping a drive onto a folder on that same drive, e.g. E: with e:\data
                ' gives "e:" on both sides; a combo or path text shorter than two characters makes
                ' Substring throw ArgumentOutOfRangeException, reported as SomeFieldsIsEmpty.
                If Me.cmbDrive.Text.Substring(0, 2).ToLower = Me.txtPath.Text.Substring(0, 2).ToLower Then
                    Throw New SameDriveOfPathException
                End If
                Me.m_Items(Me.dgwList.CurrentRow.Index).Drive = Me.cmbDrive.Text
                Me.m_Items(Me.dgwList.CurrentRow.Index).Path = Me.txtPath.Text
                ' The row count is unchanged, so a repaint is needed to show the edited entry.
                Me.dgwList.Refresh()
                Me.m_bPendingChanges = False
                RaiseEvent ListChanged(Me, New ListChangedEventArg(ActionState.Save))
            End If
        Catch ex As DriveAlreadyUsedException
            RaiseEvent MessageRequired(Me, New MessageEventArg(ex.Message, MessageType.DriveAlreadyUsedError))
        Catch ex As SameDriveOfPathException
            RaiseEvent MessageRequired(Me, New MessageEventArg(ex.Message, MessageType.SameDriveError))
        Catch ex As ArgumentOutOfRangeException
            RaiseEvent MessageRequired(Me, New MessageEventArg(ex.Message, MessageType.SomeFieldsIsEmpty))
        End Try
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            ' Same same-drive and short-field checks as Save; a duplicate drive is caught by
            ' DriveList.Add throwing DriveAlreadyUsedException.
            If Me.cmbDrive.Text.Substring(0, 2).ToLower = Me.txtPath.Text.Substring(0, 2).ToLower Then
                Throw New SameDriveOfPathException
            End If
            Me.Items.Add(Me.cmbDrive.Text, Me.txtPath.Text)
            Me.m_bPendingChanges = False
            RaiseEvent ListChanged(Me, New ListChangedEventArg(ActionState.Add))
        Catch ex As DriveAlreadyUsedException
            RaiseEvent MessageRequired(Me, New MessageEventArg(ex.Message, MessageType.DriveAlreadyUsedError))
        Catch ex As SameDriveOfPathException
            RaiseEvent MessageRequired(Me, New MessageEventArg(ex.Message, MessageType.SameDriveError))
        Catch ex As ArgumentOutOfRangeException
            RaiseEvent MessageRequired(Me, New MessageEventArg(ex.Message, MessageType.SomeFieldsIsEmpty))
        End Try
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        If Me.dgwList.RowCount > 0 Then
            ' RemoveAt also shrinks the grid row count, which moves the selection and reloads the
            ' editors from the new current row.
            Me.Items.RemoveAt(Me.dgwList.CurrentRow.Index)
            Me.m_bPendingChanges = False
            RaiseEvent ListChanged(Me, New ListChangedEventArg(ActionState.Remove))
        End If
    End Sub

    Private Sub btnFindFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindFolder.Click
        Me.flbDialog.Description = Me.m_BrowseFolderDescription
        ' Opens the browser at the folder already typed, and leaves the text unchanged when the
        ' dialog is cancelled.
        Me.flbDialog.SelectedPath = Me.txtPath.Text
        If (Me.flbDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            Me.txtPath.Text = Me.flbDialog.SelectedPath
        End If
    End Sub
#End Region

#Region "ComboBox e  TextBoxes Events"
    Private Sub cmbDrive_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDrive.TextChanged
        Me.m_bPendingChanges = True
    End Sub
    Private Sub txtPath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPath.TextChanged
        Me.m_bPendingChanges = True
    End Sub
#End Region

#Region "MessageBox Handler"
    ''' <summary>
    ''' Raises MessageRequired synchronously and returns whatever Answer the handler set, or Cancel
    ''' if none did.
    ''' </summary>
    Private Function Message(ByVal msgType As MessageType) As DialogResult
        Dim e As New MessageEventArg("Save changes?", MessageType.SaveChangesQuestion)
        RaiseEvent MessageRequired(Me, e)
        Return e.Answer
    End Function
#End Region

#Region "Pending Changes Save"
    ''' <summary>
    ''' When focus leaves the control and it validates, unsaved edits get the same save question as
    ''' a row change.
    ''' </summary>
    Private Sub SubstDrivesList_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Validated
        Me.dgwList_RowValidating()
    End Sub
#End Region

End Class
