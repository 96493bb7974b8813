Imports System.Globalization
Imports System.IO
Imports peldeVio.Controller
Imports peldeVio.Data.Config
Imports peldeVio.Utility.Window

''' <summary>
''' Options dialog. The options are read each time it is shown and written only on OK, which then
''' tells frmMain, the tray and the tree through ChangesMediator. Clear MRU acts at once.
''' </summary>
Public Class frmOption

    ''' <summary>
    ''' Set by ListChanged and cleared each time the dialog is shown, so btnOK rebuilds the
    ''' substituted drives only when the list was edited during the current showing.
    ''' </summary>
    Private m_bDrivesChanged As Boolean

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ManageResource(Me)

        ' The items follow the values of COptions.enuActionClickLeft.
        cmbActionClickLeft.Items.AddRange(MyResources.LST_ACTION_TRAYICON.Split(";"c))

        ' LoadCultures fills the combo with CultureInfo objects, so DisplayMember makes each entry
        ' show its NativeName property instead of its ToString text.
        cmbCulture.DisplayMember = "NativeName"
    End Sub

    ''' <summary>
    ''' Every control is reloaded from COptions whenever the form becomes visible, so edits left
    ''' from a cancelled showing are dropped; becoming hidden returns early and changes nothing.
    ''' </summary>
    Private Sub frmOption_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Return

        chkStartOnWindowsStartup.Checked = COptions.StartOnWindowsStartup
        ' Another copy of the program holds the Run entry: the option cannot be set from here.
        chkStartOnWindowsStartup.Enabled = COptions.StartOnWindowsStartupAllowed
        chkActiveAutorun.Checked = COptions.ActiveAutorun
        chkAutorunInf.Checked = COptions.AutorunInf
        chkStartUpShowPanel.Checked = COptions.StartUpShowPanel
        chkHoldSize.Checked = COptions.HoldSize
        chkWindowTitleSmall.Checked = COptions.WindowTitleSmall
        chkMainOnTop.Checked = COptions.MainOnTop
        ' Opacity is kept as a fraction but edited as a percentage: 0.85 shows as 85, and btnOK
        ' divides by 100 to store 0.85 again.
        SetValue(nudOpacity, CDec(COptions.Opacity * 100))
        chkDockEnabled.Checked = COptions.DockEnabled
        SetValue(nudDockBorderPercentage, COptions.DockBorderPercentage)
        fodTreeViewFont.Font = COptions.TreeView_Font
        chkExpertMode.Checked = COptions.ExpertMode

        chkActiveTrayIcon.Checked = COptions.ActiveTrayIcon
        txtTrayIconPath.Text = COptions.TrayIconPath
        ' The enum's underlying value is used directly as the item index, the reverse of the cast
        ' in btnOK; an index beyond the item count would make SelectedIndex throw.
        cmbActionClickLeft.SelectedIndex = CInt(COptions.ActionClickLeft)
        chkActiveMRU.Checked = COptions.ActiveMRU
        chkActiveSubMenuMRU.Checked = COptions.ActiveSubMenuMRU
        SetValue(nudMRUNumber, COptions.MRUNumber)

        chkActiveBackup.Checked = COptions.ActiveBackup
        SetValue(nudBackupNumber, COptions.BackupNumber)
        chkActiveHotKey.Checked = COptions.ActiveHotKey
        chkAutomaticSearch.Checked = COptions.AutomaticSearch
        SetValue(nudAutomaticSearchMinCharacter, COptions.AutomaticSearchMinCharacter)
        chkHideSearch.Checked = COptions.HideSearch
        chkHideStats.Checked = COptions.HideStats
        chkAutoWebCheck.Checked = COptions.AutoWebCheck
        txtDownloadURL.Text = COptions.DownloadURL

        ' The combo is filled before the checkbox is set, and Enabled is also set directly because
        ' CheckedChanged fires only when the checked state actually changes.
        LoadCultures()
        chkAutomaticCulture.Checked = COptions.AutomaticCulture
        cmbCulture.Enabled = Not chkAutomaticCulture.Checked

        ' RemoveAt keeps the control's grid in step; Clear would not.
        While SubstDrivesList1.Items.Count > 0
            SubstDrivesList1.Items.RemoveAt(0)
        End While
        For Each sDrive As String In COptions.SubstDrives
            ' Paths are shown absolute here and turned back to relative by btnOK when they are
            ' saved.
            SubstDrivesList1.Items.Add(sDrive & ":", RelativeToAbsolute(COptions.SubstPath(sDrive)))
        Next
        ' Reset after the fill, so any ListChanged raised while loading is not counted as a user
        ' edit.
        m_bDrivesChanged = False
        chkLeaveDrivesOnExit.Checked = COptions.LeaveDrivesOnExit
        chkSubstAlsoAsAdmin.Checked = COptions.SubstAlsoAsAdmin
    End Sub

    ''' <summary>
    ''' A value outside the box's range is taken to its nearest bound.
    ''' </summary>
    Private Shared Sub SetValue(ByVal nud As NumericUpDown, ByVal value As Decimal)
        ' For a box with Minimum 0 and Maximum 100, 150 becomes 100 and -5 becomes 0; assigning an
        ' out-of-range value to Value directly would throw ArgumentOutOfRangeException.
        nud.Value = Math.Max(nud.Minimum, Math.Min(nud.Maximum, value))
    End Sub

    ''' <summary>
    ''' English, the language of the program's own texts, and the languages of the files in the
    ''' Lang folder; every language with ShowAllCulture.
    ''' </summary>
    Private Sub LoadCultures()
        Dim names As New List(Of String)
        names.Add("en")
        If COptions.ShowAllCulture Then
            ' Any entry with the invariant culture's two-letter name is dropped by the check in
            ' the loop below.
            For Each ci As CultureInfo In CultureInfo.GetCultures(CultureTypes.NeutralCultures)
                names.Add(ci.TwoLetterISOLanguageName)
            Next
        Else
            ' Language files are named as CultureController builds them: prisaNia.it.ini.
            For Each sFile As String In Directory.GetFiles(".", "prisania\User\prisania_launcher\Lang\prisaNia.??.ini")
                ' Takes the two characters just before ".ini", counted from the end so the folder
                ' prefix does not matter: "prisaNia.it.ini" has length 15, and Substring(9, 2)
                ' gives "it".
                names.Add(sFile.Substring(sFile.Length - 6, 2))
            Next
        End If

        cmbCulture.Items.Clear()
        For Each sName As String In names
            ' Contains uses CultureInfo equality, so a new instance matches one already added;
            ' "en" goes first and appears only once even if a language file or the full list
            ' repeats it.
            If sName <> CultureInfo.InvariantCulture.TwoLetterISOLanguageName AndAlso Not cmbCulture.Items.Contains(New CultureInfo(sName)) Then
                cmbCulture.Items.Add(New CultureInfo(sName))
            End If
        Next
        ' Selection works through the same equality, matching a fresh instance against the items
        ' added above.
        cmbCulture.SelectedItem = New CultureInfo(COptions.Culture)
    End Sub

    Private Sub chkAutomaticCulture_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutomaticCulture.CheckedChanged
        cmbCulture.Enabled = Not chkAutomaticCulture.Checked
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Compared before COptions.ActiveHotKey is overwritten further down; after that assignment
        ' the difference could no longer be seen.
        Dim bHotKeyChanged As Boolean = (COptions.ActiveHotKey <> chkActiveHotKey.Checked)

        ' When the checkbox is disabled its state is not written, so the stored option keeps the
        ' value that was loaded.
        If chkStartOnWindowsStartup.Enabled Then
            COptions.StartOnWindowsStartup = chkStartOnWindowsStartup.Checked
        End If
        COptions.ActiveAutorun = chkActiveAutorun.Checked
        COptions.AutorunInf = chkAutorunInf.Checked
        COptions.StartUpShowPanel = chkStartUpShowPanel.Checked
        COptions.HoldSize = chkHoldSize.Checked
        COptions.WindowTitleSmall = chkWindowTitleSmall.Checked
        COptions.MainOnTop = chkMainOnTop.Checked
        COptions.Opacity = nudOpacity.Value / 100
        COptions.DockEnabled = chkDockEnabled.Checked
        COptions.DockBorderPercentage = CInt(nudDockBorderPercentage.Value)
        COptions.TreeView_Font = fodTreeViewFont.Font
        COptions.ExpertMode = chkExpertMode.Checked

        COptions.ActiveTrayIcon = chkActiveTrayIcon.Checked
        COptions.TrayIconPath = txtTrayIconPath.Text
        COptions.ActionClickLeft = CType(cmbActionClickLeft.SelectedIndex, COptions.enuActionClickLeft)
        COptions.ActiveMRU = chkActiveMRU.Checked
        COptions.ActiveSubMenuMRU = chkActiveSubMenuMRU.Checked
        COptions.MRUNumber = CInt(nudMRUNumber.Value)

        COptions.ActiveBackup = chkActiveBackup.Checked
        COptions.BackupNumber = CInt(nudBackupNumber.Value)
        COptions.ActiveHotKey = chkActiveHotKey.Checked
        COptions.AutomaticSearch = chkAutomaticSearch.Checked
        COptions.AutomaticSearchMinCharacter = CInt(nudAutomaticSearchMinCharacter.Value)
        COptions.HideSearch = chkHideSearch.Checked
        COptions.HideStats = chkHideStats.Checked
        COptions.AutoWebCheck = chkAutoWebCheck.Checked
        COptions.DownloadURL = txtDownloadURL.Text

        ' The language is applied at the next start, by CultureController.
        COptions.AutomaticCulture = chkAutomaticCulture.Checked
        ' With automatic culture on, or with no entry selected, the stored Culture is left as it
        ' was.
        If Not chkAutomaticCulture.Checked AndAlso cmbCulture.SelectedItem IsNot Nothing Then
            COptions.Culture = CType(cmbCulture.SelectedItem, CultureInfo).TwoLetterISOLanguageName
        End If

        COptions.LeaveDrivesOnExit = chkLeaveDrivesOnExit.Checked
        COptions.SubstAlsoAsAdmin = chkSubstAlsoAsAdmin.Checked
        ' OnStop runs while COptions still holds the old list, before SubstClear empties it, and
        ' OnStart runs only after every new path has been written.
        If m_bDrivesChanged Then
            ' The old drives are removed and the new list made at once.
            SubstController.OnStop(True)
            COptions.SubstClear()
            For Each oDrive As SubstDrivesList.DriveItem In SubstDrivesList1.Items
                COptions.SubstPath(oDrive.Drive) = AbsoluteToRelative(oDrive.Path)
            Next
            SubstController.OnStart()
        End If

        ' Sent only after every option has been written, so listeners read the new values from
        ' COptions; bHotKeyChanged tells them whether the hotkey switch was flipped.
        ChangesMediator.Istance.OptionChangesExecuted(Me, bHotKeyChanged)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Acts at once through the mediator, whatever button later closes the dialog.
    ''' </summary>
    Private Sub btnClearMRU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearMRU.Click
        ChangesMediator.Istance.MRUListClear(Me)
    End Sub

    Private Sub btnTreeViewFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTreeViewFont.Click
        ' The font is kept in the dialog and saved on OK.
        fodTreeViewFont.ShowDialog(Me)
    End Sub

    Private Sub btnTrayIconPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTrayIconPath.Click
        ' The file dialog opens on the current path, and the text box changes only when the user
        ' confirms a file.
        opfDialog.FileName = txtTrayIconPath.Text
        If opfDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            txtTrayIconPath.Text = opfDialog.FileName
        End If
    End Sub

#Region "Virtual drives"
    ''' <summary>
    ''' Any edit marks the whole list as changed; btnOK then rebuilds every drive rather than
    ''' applying single changes.
    ''' </summary>
    Private Sub SubstDrivesList1_ListChanged(ByVal sender As Object, ByVal e As SubstDrivesList.ListChangedEventArg) Handles SubstDrivesList1.ListChanged
        m_bDrivesChanged = True
    End Sub

    ''' <summary>
    ''' The control reports its errors and its save question through this event.
    ''' </summary>
    Private Sub SubstDrivesList1_MessageRequired(ByVal sender As Object, ByVal e As SubstDrivesList.MessageEventArg) Handles SubstDrivesList1.MessageRequired
        ' Message types not listed here leave the event arguments untouched.
        Select Case e.MessageType
            Case SubstDrivesList.MessageType.DriveAlreadyUsedError
                Globals.Message.MsgBoxExclamation(Me, MyResources.MSG_DRIVE_ALREADY_USED, tabDrives.Text)
            Case SubstDrivesList.MessageType.SameDriveError
                Globals.Message.MsgBoxExclamation(Me, MyResources.MSG_UNABLE_TO_USE_SAME_DRIVE, tabDrives.Text)
            Case SubstDrivesList.MessageType.SomeFieldsIsEmpty
                Globals.Message.MsgBoxExclamation(Me, MyResources.MSG_FILL_NECESSARY_FIELDS, tabDrives.Text)
            Case SubstDrivesList.MessageType.SaveChangesQuestion
                ' Yes sets Answer to Yes and any other reply sets it to No, so the control always
                ' receives one of the two.
                If Globals.Message.ConfirmYesNo(MyResources.MSG_SAVE_THE_CHANGES, "", tabDrives.Text, eSysIcons.Question) Then
                    e.Answer = System.Windows.Forms.DialogResult.Yes
                Else
                    e.Answer = System.Windows.Forms.DialogResult.No
                End If
        End Select
    End Sub
#End Region

End Class
