' Edits one menu group software item in a dialog: its name, icon, description, three combo
' options, three check options and an ordered list of links. Assigning Datasource binds the
' controls to the item and fills the link list. Text and check controls write back to the item as
' they change, and each combo writes its index through ComboBox_SelectedIndexChanged. Links are
' edited only in the list view, using the link text box, the browse dialogs and the add, replace,
' delete and move buttons. They reach the item only when OK passes ChkForm, so Datasource must be
' set before the form is used.
Imports peldeVio.Utility
Imports peldeVio.Data
Imports peldeVio.Data.Mnu
Imports peldeVio.Data.Config

Public Class frmGroupProgram

    Private WithEvents m_MenuItem As MenuGroupSoftware
    ''' <summary>
    ''' Shared, so the last folder picked in btnOpenFile is remembered across every instance of this
    ''' form for the life of the process. It holds the absolute folder, while the link box gets the
    ''' path after AbsoluteToRelative.
    ''' </summary>
    Private Shared m_LastProgramFolder As String = IO.Path.Combine(CurrentDir, "prisania\Bin\")

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ManageResource(Me)

        ' Impostazione Tipologia AutoExecute
        cmbProgramAutorunMode.Items.AddRange(My.Resources.LST_AUTOEXECUTE.Split(";"c))

        ' Impostazione Stato Finestra
        cmbProgramWindowState.Items.AddRange(My.Resources.LST_WINDOW_STATE.Split(";"c))

        ' Impostazione Azione su Exe
        cmbProgramActionOnExe.Items.AddRange(My.Resources.LST_ACTION_ON_EXE.Split(";"c))

    End Sub


    Public Property Datasource() As MenuGroupSoftware
        Get
            Return m_MenuItem
        End Get
        Set(ByVal oValue As MenuGroupSoftware)

            m_MenuItem = oValue
            ' The flag is cleared before any binding exists, so assigning the item does not count
            ' as a change.
            m_MenuItem.IsChanged = False

            ' With three arguments, the Control overload is used, so the name is written on every
            ' property change.
            Me.BindFields(txtProgramName, "Text", "Text")
            ' txtProgramIcon is not a ComboBox, so the Control overload binds its Text.
            Me.BindFields(txtProgramIcon, "IconSourcePath")
            Me.BindFields(txtProgramDescription, "Description")
            '
            Me.BindFields(cmbProgramAutorunMode, "AutorunMode")
            ' The ComboBox overload is the more specific match, so these combos bind SelectedIndex
            ' and get the index handler.
            Me.BindFields(cmbProgramWindowState, "WindowState")
            Me.BindFields(cmbProgramActionOnExe, "ActionOnExe")
            '
            Me.BindFields(chkProgramAsAdmin, "AsAdmin", "Checked")
            ' Check boxes go through the Control overload with "Checked", so toggling writes the
            ' flag at once.
            Me.BindFields(chkProgramIsNotOnMRU, "IsNotOnMRU", "Checked")
            Me.BindFields(chkProgramHideSoftwareMenu, "HideSoftwareMenu", "Checked")
            '
            Me.LoadIcons()
            '
            ' The default instance is reused, so the links of the previous group go first.
            Me.lsvLinks.Items.Clear()
            For Each sLink As String In oValue.Links
                Dim oItem As ListViewItem = Me.lsvLinks.Items.Add(sLink)
                ' The key is the link type's name, which matches the keys LoadIcons gives the
                ' images.
                oItem.ImageKey = MenuLeaf.GetLinkType(sLink).ToString
            Next sLink

        End Set
    End Property

    ''' <summary>
    ''' Clearing first lets the same control be rebound when Datasource is assigned another item.
    ''' OnPropertyChanged pushes each keystroke or toggle into m_MenuItem rather than waiting for
    ''' validation.
    ''' </summary>
    Private Sub BindFields(ByVal oControl As Control, ByVal dataMember As String, Optional ByVal propertyName As String = "Text")

        oControl.DataBindings.Clear()
        oControl.DataBindings.Add(propertyName, m_MenuItem, dataMember, False, DataSourceUpdateMode.OnPropertyChanged)

    End Sub

    ''' <summary>
    ''' The Tag keeps the data member name so the shared handler knows which property to set. The
    ''' binding uses the default update mode, so the handler writes the value at once.
    ''' </summary>
    Private Sub BindFields(ByVal oComboBox As ComboBox, ByVal dataMember As String)

        oComboBox.DataBindings.Clear()
        oComboBox.DataBindings.Add("SelectedIndex", m_MenuItem, dataMember)
        oComboBox.Tag = dataMember

        AddHandler oComboBox.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If Me.ChkForm Then

            With Me.Datasource

                ' The item's links are rebuilt from scratch in list view order, so any reordering
                ' with the move buttons is what gets saved.
                .LinksClear()
                '
                For Each oItem As ListViewItem In lsvLinks.Items
                    .LinksAdd(oItem.Text)
                Next

            End With

            '
            ' Chiusura
            '
            Me.DialogResult = DialogResult.OK
            ' Close only runs when ChkForm passes. On failure the dialog stays open with the
            ' message shown.
            Me.Close()
        End If

    End Sub

    Private Function ChkForm() As Boolean

        Try

            ' Datasource.Text is bound to txtProgramName, so this checks the name as typed. The
            ' exception sends the message to a single MsgBoxExclamation call.
            If String.IsNullOrEmpty(Me.Datasource.Text) Then
                Throw New ApplicationException(My.Resources.MSG_NAME_NOT_INSERTED)
            End If
            '
            Return True
            '
        Catch Ex As ApplicationException
            Message.MsgBoxExclamation(Me, Ex.Message, Me.Text)
            Return False
        End Try

    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        '
        ' Chiusura
        '
        Me.DialogResult = DialogResult.Cancel
        ' Bound fields and combo handlers have already written into the item while editing. Only
        ' the link list is left as it was.
        Me.Close()

    End Sub

#Region "Browse File System"

    ''' <summary>
    ''' Apre il dialog per la navigazione nel file system
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOpenIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenIcon.Click

        opfDialog.Filter = My.Resources.DES_FILES_SUPPORTED & " (*.ico;*.exe)|*.ico;*.exe"
        opfDialog.DefaultExt = "exe"

        opfDialog.CheckFileExists = True
        opfDialog.RestoreDirectory = True
        opfDialog.FileName = ""

        If String.IsNullOrEmpty(m_MenuItem.IconSourcePath) Then
            ' With no icon set, a relative folder is offered. Otherwise the dialog opens in the
            ' folder of the absolute icon path.
            opfDialog.InitialDirectory = "prisania\Cache\prisania_launcher\"
        Else
            opfDialog.InitialDirectory = IO.Path.GetDirectoryName(m_MenuItem.IconSourcePathAbsolute)
        End If

        Select Case opfDialog.ShowDialog
            Case DialogResult.OK
                ' The chosen file passes through AbsoluteToRelative before being stored in the
                ' item's IconSourcePath.
                m_MenuItem.IconSourcePath = AbsoluteToRelative(opfDialog.FileName)
            Case DialogResult.Cancel
            Case DialogResult.Abort
        End Select

    End Sub

    Private Sub btnOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenFile.Click

        ' The filter is built from description|pattern pairs, each pair joined to the next by "|".
        ' The order is executables, text, sheets, presentations, then each custom type, with all
        ' files last.
        Dim sFilter As New System.Text.StringBuilder

        ' Fill the Filter...
        sFilter.Append(My.Resources.DES_TYPE_EXECUTABLES & "|" & COptions.GetDocumentWildCard("Executables", "*.exe"))
        sFilter.Append("|")
        sFilter.Append(My.Resources.DES_TYPE_TEXT_DOCUMENT & "|" & COptions.GetDocumentWildCard("Text", "*.TXT;*.DOC?;*.ODT;*.SXW;*.RTF;*.SDW;*.HTM?;*.PDF"))
        sFilter.Append("|")
        sFilter.Append(My.Resources.DES_TYPE_SHEET_DOCUMENT & "|" & COptions.GetDocumentWildCard("Sheets", "*.XLS;*.XLC;*.XLM;*.XLW;*.XLT; *.ODS;*.OTS;*.SXC;*.STC"))
        sFilter.Append("|")
        sFilter.Append(My.Resources.DES_TYPE_PRESENTATIONS & "|" & COptions.GetDocumentWildCard("Presentations", "*.ODP;*.OTP;*.SXI;*.STI; *.PPT;*.PPS;*.PPTM;*.PPTX"))
        '
        ' Insert the CustomType...
        For Each sText As String In COptions.CustomDocumentTypes
            sFilter.Append("|")
            sFilter.Append(sText & "|" & COptions.GetCustomDocumentWildCard(sText, "*.*"))
        Next sText
        ' Last Filters
        sFilter.Append("|")
        sFilter.Append(My.Resources.DES_TYPE_ALL & "|" & COptions.GetDocumentWildCard("AllFiles", "*.*"))
        '
        opfDialog.Filter = sFilter.ToString
        opfDialog.DefaultExt = "exe"

        opfDialog.CheckFileExists = True
        opfDialog.RestoreDirectory = True
        opfDialog.FileName = ""

        If String.IsNullOrEmpty(txtProgramLink.Text) Then
            ' The starting folder is picked from the link text. An existing file gives its folder
            ' and an existing folder gives itself. Any other text gives its path root, for example
            ' D:\missing\a.exe opens at D:\. Relative text is checked against the process current
            ' directory.
            opfDialog.InitialDirectory = m_LastProgramFolder
        Else
            If IO.File.Exists(txtProgramLink.Text) Then
                opfDialog.InitialDirectory = IO.Path.GetDirectoryName(txtProgramLink.Text)
            ElseIf IO.Directory.Exists(txtProgramLink.Text) Then
                opfDialog.InitialDirectory = txtProgramLink.Text
            Else
                opfDialog.InitialDirectory = IO.Path.GetPathRoot(txtProgramLink.Text)
            End If
        End If

        Select Case opfDialog.ShowDialog
            Case DialogResult.OK
                ' The absolute folder is kept for the next browse, while the link box receives the
                ' converted path.
                m_LastProgramFolder = IO.Path.GetDirectoryName(opfDialog.FileName)
                txtProgramLink.Text = AbsoluteToRelative(opfDialog.FileName)
            Case DialogResult.Cancel
            Case DialogResult.Abort
        End Select

    End Sub

    Private Sub btnOpenFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenFolder.Click

        ' Seleziono la cartella attuale
        If String.IsNullOrEmpty(txtProgramLink.Text) Then
            ' The same starting-folder rule as btnOpenFile is used, except that an empty link
            ' starts at CurrentDir.
            flbDialog.SelectedPath = CurrentDir
        Else
            If IO.File.Exists(txtProgramLink.Text) Then
                flbDialog.SelectedPath = IO.Path.GetDirectoryName(txtProgramLink.Text)
            ElseIf IO.Directory.Exists(txtProgramLink.Text) Then
                flbDialog.SelectedPath = txtProgramLink.Text
            Else
                flbDialog.SelectedPath = IO.Path.GetPathRoot(txtProgramLink.Text)
            End If
        End If

        '
        ' Apertura del Dialog
        '
        Dim oDialogResult As DialogResult = flbDialog.ShowDialog()
        If oDialogResult = DialogResult.OK Then
            txtProgramLink.Text = AbsoluteToRelative(flbDialog.SelectedPath)
        End If

    End Sub

#End Region

#Region "Handling Events"

    ''' <summary>
    ''' Carica le icone dei files all'interno di ImageCollection
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadIcons()

        ' The image list outlives each Datasource assignment, so the four images are added only
        ' once. Adding them again would repeat the keys.
        If imlListLinks.Images.Count = 0 Then
            imlListLinks.Images.Add(MenuLinkType.Executable.ToString, My.Resources.IMG_EXECUTABLE)
            imlListLinks.Images.Add(MenuLinkType.Folder.ToString, My.Resources.IMG_PINK_CLOSE_FOLDER)
            imlListLinks.Images.Add(MenuLinkType.Url.ToString, My.Resources.IMG_URL_LINK)
            imlListLinks.Images.Add(MenuLinkType.Document.ToString, My.Resources.IMG_GENERIC_FILE)
        End If

    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.TabProperty.TabIndex = 0

    End Sub

    Private Sub ComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Static keeps the flag across calls on this instance. It stops the handler from
        ' re-entering itself if writing the property pushes an index back through a binding.
        Static IsUpdate As Boolean = False

        If Not IsUpdate Then

            IsUpdate = True

            Dim oComboBox As ComboBox = TryCast(sender, ComboBox)
            Select Case oComboBox.Tag.ToString
                ' The raw index is cast straight to the enum, so combo item order must match the
                ' enum values, for example index 2 becomes value 2.
                Case "AutorunMode" : m_MenuItem.AutorunMode = CType(oComboBox.SelectedIndex, MenuAutorunMode)
                Case "WindowState" : m_MenuItem.WindowState = CType(oComboBox.SelectedIndex, Windows.Forms.FormWindowState)
                Case "ActionOnExe" : m_MenuItem.ActionOnExe = CType(oComboBox.SelectedIndex, MenuActionOnExe)
            End Select

            IsUpdate = False

        End If

    End Sub

    Private Sub txtProgramLink_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProgramLink.KeyPress

        Dim IsBadChar As Boolean = False
        ' Control characters such as Backspace are never blocked. Printable keys are rejected when
        ' invalid in a file name, except \ / : ?. They are also rejected when invalid in a path,
        ' except \ /. So "C:\dir" can be typed, but * or | cannot.
        If Not Char.IsControl(e.KeyChar) Then
            For Each oChar As Char In IO.Path.GetInvalidFileNameChars
                Select Case oChar
                    Case "\"c, "/"c, ":"c, "?"c
                        ' Non faccio nulla
                    Case Else
                        If e.KeyChar = oChar Then IsBadChar = True
                End Select
            Next oChar
            If Not IsBadChar Then
                For Each oChar As Char In IO.Path.GetInvalidPathChars
                    Select Case oChar
                        Case "\"c, "/"c
                            ' Non faccio nulla
                        Case Else
                            If e.KeyChar = oChar Then IsBadChar = True
                    End Select
                Next oChar
            End If
            If IsBadChar Then e.Handled = True
        End If

        ' Any accepted key disables Delete, so typing a new link detaches the box from the
        ' selected entry until a list item is selected again.
        If Not e.Handled Then
            Me.btnDeleteProgram.Enabled = False
        End If

    End Sub

    Private Sub TabProperty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabProperty.SelectedIndexChanged

        Try
            With Me.TabProperty
                If .SelectedIndex <> -1 Then
                End If
            End With
        Catch exp As Exception
            Message.MsgBoxError("frmGroupProgram:TabProperty_SelectedIndexChanged", exp)
        End Try

    End Sub

    Private Sub lsvLinks_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvLinks.SelectedIndexChanged

        ' Replace, delete and move all act on SelectedItems(0), so they are enabled only while
        ' something is selected.
        Dim bIsSelected As Boolean = (lsvLinks.SelectedItems.Count > 0)
        btnReplaceProgram.Enabled = bIsSelected
        btnDeleteProgram.Enabled = bIsSelected
        btnMoveDown.Enabled = bIsSelected
        btnMoveUp.Enabled = bIsSelected
        '
        If bIsSelected Then
            ' Copying the selected link into the box also fires txtProgramLink_TextChanged, which
            ' enables Add.
            txtProgramLink.Text = lsvLinks.SelectedItems(0).Text
        End If

    End Sub

    Private Sub txtProgramLink_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProgramLink.TextChanged

        Dim bIsValorized As Boolean = Not String.IsNullOrEmpty(txtProgramLink.Text)
        btnAddProgram.Enabled = bIsValorized

    End Sub

    Private Sub btnAddProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddProgram.Click

        Try

            If String.IsNullOrEmpty(Me.txtProgramLink.Text) Then
                Throw New ApplicationException(My.Resources.MSG_LINK_NOT_INSERTED)
            End If
            '
            Dim oItem As ListViewItem = Me.lsvLinks.Items.Add(Me.txtProgramLink.Text)
            ' Duplicates are not checked. The same link can be added more than once, and each copy
            ' is saved on OK.
            oItem.ImageKey = MenuLeaf.GetLinkType(Me.txtProgramLink.Text).ToString

        Catch ex As ApplicationException
            Message.MsgBoxExclamation(Me, ex.Message, Me.Text)
        End Try

    End Sub

    Private Sub btnReplaceProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplaceProgram.Click

        Try

            If String.IsNullOrEmpty(Me.txtProgramLink.Text) Then
                Throw New ApplicationException(My.Resources.MSG_LINK_NOT_INSERTED)
            End If
            '
            Me.lsvLinks.SelectedItems(0).Text = Me.txtProgramLink.Text
            ' Both the text and the icon key are updated, so a link that changes type, such as
            ' from a file to a folder, shows the right image.
            Me.lsvLinks.SelectedItems(0).ImageKey = MenuLeaf.GetLinkType(Me.txtProgramLink.Text).ToString

        Catch ex As ApplicationException
            Message.MsgBoxExclamation(Me, ex.Message, Me.Text)
        End Try

    End Sub

    Private Sub btnDeleteProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteProgram.Click

        Dim bIsSelected As Boolean = (lsvLinks.SelectedItems.Count > 0)
        If bIsSelected Then
            lsvLinks.SelectedItems(0).Remove()
        End If

    End Sub

    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click

        Dim bIsSelected As Boolean = (lsvLinks.SelectedItems.Count > 0)
        If bIsSelected Then
            Dim oListViewItem As ListViewItem = lsvLinks.SelectedItems(0)
            Dim iIndex As Integer = oListViewItem.Index
            If iIndex > 0 Then
                oListViewItem.Remove()
                ' Removing and reinserting one slot earlier swaps the item with its upper
                ' neighbour. For example, in A,B,C moving C gives A,C,B, and the first item is
                ' left alone.
                lsvLinks.Items.Insert(iIndex - 1, oListViewItem)
            End If
        End If

    End Sub

    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click

        Dim bIsSelected As Boolean = (lsvLinks.SelectedItems.Count > 0)
        If bIsSelected Then
            Dim oListViewItem As ListViewItem = lsvLinks.SelectedItems(0)
            Dim iIndex As Integer = oListViewItem.Index
            If iIndex < lsvLinks.Items.Count - 1 Then
                oListViewItem.Remove()
                ' After Remove the list is one shorter, so inserting at iIndex+1 places the item
                ' after its former lower neighbour. For example, in A,B,C moving A gives B,A,C,
                ' and the last item is left alone.
                lsvLinks.Items.Insert(iIndex + 1, oListViewItem)
            End If
        End If

    End Sub

#End Region

End Class
