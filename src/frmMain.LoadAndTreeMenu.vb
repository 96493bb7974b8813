' Runs the launcher's main window from start to shutdown and routes the tree menu's commands. The
' constructor wires the image lists, two expandible context menus, docking, gradient painting and
' the session-ending handler, then publishes the form in Globals. Load creates and loads the XML
' data provider first, then the controllers, the processor states and the hotkey, shortcut and
' starter handlers, and feeds each the provider's menu. Selecting a tree node swaps
' m_ProcessorState among objects built once in Load, and most menu handlers pass their work to
' whichever state is current and show any exception in a message box. Closing either hides the
' form to the tray, refuses while other forms are open, or saves the layout; FormClosed then saves
' the data and unregisters hotkeys and shortcuts.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Collections.Generic
Imports Microsoft.Win32

Imports peldeVio.Utility
Imports peldeVio.Utility.Window
Imports peldeVio.Data
Imports peldeVio.Data.Config
Imports peldeVio.Data.Provider
Imports peldeVio.Data.Mnu
Imports peldeVio.Controller

Partial Public Class frmMain
    Inherits SnappedForm

    ''' <summary>
    ''' Set True on ResizeBegin and back to False on ResizeEnd, so it is True only while the user is
    ''' dragging the window's size.
    ''' </summary>
    Dim bResizing As Boolean = False

#Region "Construct and Load"
    ''' <summary>
    ''' InitializeComponent must run first, because every later line uses designer controls;
    ''' Globals.frmMain is assigned last, so the reference is published only after the form is fully
    ''' wired.
    ''' </summary>
    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Installa le liste di immagini dell'Interfaccia Utente per il controllo Treeview
        DirectCast(TreeViewMenu, TreeView).ImageList = imlTree

        ' Installa le liste di immagini dell'Interfaccia Utente per tutti i controlli
        ResourceManagerLite.ManageResource(Me)

        ' Istanzio Expandible Menu per il Tree
        m_TreeExpandibleMenu = New ExpandibleMenu(cmsTree, My.Resources.IMG_CONTRACT_ITEM, My.Resources.IMG_EXPAND_ITEM, tsmExpandAll)
        ' These are the items handed to the tree's expandible menu, and tsmExpandAll is passed as
        ' its toggle item; tsmXExpert is appended later in Load, and only in expert mode.
        m_TreeExpandibleMenu.Items.AddRange(New ToolStripItem() {tsmAsAdmin, tsmExportXSoftware, tsmInfoSeparator, tsmWebSite, tsmWppWebSite, tsmCheckUpgrades, tsmEditSubMenu, tsmXCredits})
        m_TreeExpandibleMenu.ToolTipsContract = MyResources.DES_TOOLTIP_CONTRACT
        m_TreeExpandibleMenu.ToolTipsExpand = MyResources.DES_TOOLTIP_EXPAND

        ' Istanzio Expandible Menu per il ListView
        m_LsvExpandibleMenu = New ExpandibleMenu(cmsListView, My.Resources.IMG_CONTRACT_ITEM, My.Resources.IMG_EXPAND_ITEM)
        ' The list view's menu gets no toggle item of its own; in Load its IsExpanded value is
        ' copied from the tree menu.
        m_LsvExpandibleMenu.Items.AddRange(New ToolStripItem() {tsmLsvAsAdmin, tsmLsvOpenProgramFolder, tsmLsvSeparator1, tsmLsvSaveList, tsmLsvOptions})
        m_LsvExpandibleMenu.ToolTipsContract = MyResources.DES_TOOLTIP_CONTRACT
        m_LsvExpandibleMenu.ToolTipsExpand = MyResources.DES_TOOLTIP_EXPAND

        ' Io uso il docking della mia finestra facendola splittare per 'aggrappare'
        ' il bordo della form solo se il boder è impostato
        DockEnabled = COptions.DockEnabled
        ' The docking settings are read once, here, so later changes to COptions do not reach this
        ' form unless they are assigned again.
        DockBorderPercentage = COptions.DockBorderPercentage

        ' Imposta lo SfumaSfondo
        If COptions.GradientBackGround Then
            ' The gradient Paint handlers are attached only if the option is on at construction;
            ' turning the option on or off later does not add or remove them.
            AddHandler panStatGeneral.Paint, AddressOf Panels_Paint
            AddHandler panTabAbout.Paint, AddressOf Panels_Paint
        End If

        ' Manage the user logout and the system shut down
        AddHandler SystemEvents.SessionEnding, AddressOf Me.SessionEnding
        ' Var globale per ricevere il riferimento
        Globals.frmMain = Me

    End Sub

    ''' <summary>
    ''' The provider must be created and loaded, and handed to COptions, before anything else here,
    ''' because every step after it reads options or calls m_Provider.GetMenu().
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The path is relative, so .NET resolves it against the current working directory, not the
        ' folder that holds the executable.
        m_Provider = New DataProviderOldXML("prisania\User\prisania_launcher\prisania.xml")
        m_Provider.Load()
        COptions.Provider = m_Provider

        ' Controllo se esiste il file XAutorun.ini
        CreateAutoInf()

        ' Copia su Backups il file XML con la configurazione
        m_Provider.MakeBackUp()

        ' Gets the single shared ChangesMediator through its Istance accessor instead of creating
        ' a new one.
        m_Changes = ChangesMediator.Istance()

        ' Instanzio tree Controller
        m_TwController = New TreeController()
        ' The tab controllers receive the form itself, so they can reach its controls.
        m_TabSearchController = New TabSearchController(Me)
        m_TabAboutController = New TabAboutController(Me)
        m_TabStatsController = New TabStatsController(Me)
        m_TrayController = New NotifyIconController()

        ' Istanzio gli ascoltatori, ho bisogno del tree e delle liste quindi lo Stato viene creato qui
        m_ProgramProcessorState = New ConcreteProgramProcessor(Me)
        m_CategoryProcessorState = New ConcreteCategoryProcessor(Me)
        m_GroupProgramsProcessorState = New ConcreteGroupProgramsProcessor(Me)
        m_SeparatorProcessorState = New ConcreteSeparatorProcessor(Me)
        ' The empty-list processor is the starting state, so commands issued before any tree
        ' selection go to it; JustEnableItems applies its menu enablement at once.
        m_ProcessorState = New ConcreteEmptyListProcessor(Me)
        m_ProcessorState.JustEnableItems()

        ' Register Global Hot Keys
        m_GlobalHotKeyHandler = New ProcessGlobalHotKey(m_Provider.GetMenu, Me)
        ' The hotkey, shortcut and starter handlers are all built on the same menu from GetMenu;
        ' only the global hotkey handler also receives the form.
        m_ShortCutsHandler = New ProcessShortCuts(m_Provider.GetMenu)
        m_StarterHandler = New ProcessStarter(m_Provider.GetMenu)

        ' The file association isn't a property but a database on the windows registry
        ProcessFileAssociation.OnStart(COptions.AssociationActiveNotify)

        ' Load the tree
        m_TwController.Load(m_Provider.GetMenu())

        ' Calc Stats
        m_TabStatsController.Recalc()

        ' Carico il Tray
        m_TrayController.Load(m_Provider.GetMenu())

        ' Carico i Tasti di scelta RAPIDA GLOBALI
        m_GlobalHotKeyHandler.RegisterAll()

        ' Carico i Tasti di Scelta Rapida
        m_ShortCutsHandler.OnStart()

        ' Gestisco lavvio di WhenPack
        If COptions.ActiveAutorun Then
            ' The starter runs only when ActiveAutorun is on; FormClosed calls OnStop under the
            ' same option.
            m_StarterHandler.OnStart()
        End If

        ' Nasconde la forma lanciando l'applicazione se
        ' l'opzione 'mostra all'avvio' non è attiva e
        ' sono attive le icone nella system tray
        If Not COptions.StartUpShowPanel AndAlso COptions.ActiveTrayIcon Then
            ' Places the form entirely above the screen while it loads; with Height 400, Top
            ' becomes -500. Shown then hides it, and doShow treats a negative Top as the cue to
            ' restore the saved layout.
            Top = -Height - 100
        Else
            RestoreLayout()
        End If

        If COptions.ExpertMode Then
            ' The expert item is added to the tree menu only in expert mode, and the next line
            ' sets its visibility in both cases, so it stays hidden otherwise.
            m_TreeExpandibleMenu.Items.Add(tsmXExpert)
        End If
        tsmXExpert.Visible = COptions.ExpertMode

        ' Carico la configurazione dei menu
        m_TreeExpandibleMenu.IsExpanded = COptions.MenuExpanded
        ' Only the tree menu's expanded state is saved in FormClosed; the list view menu simply
        ' mirrors it at startup.
        m_LsvExpandibleMenu.IsExpanded = m_TreeExpandibleMenu.IsExpanded

        ' Prulisce la cache delle icone
        IconCacher.Istance.ClearUnusedIcons(m_Provider.GetMenu())

        ' Cerco i cambiamenti dalle cartelle
        FolderIcons.OnStart()

        ' Check for Upgrades
        If COptions.AutoWebCheck AndAlso Not String.IsNullOrEmpty(COptions.DownloadURL) Then
            ' The automatic check at startup passes False, while the manual menu command passes
            ' True; it runs only if a download URL is configured.
            UpgradesController.OnStart(m_Provider.GetMenu(), False)
        End If

    End Sub

    ''' <summary>
    ''' With the AutorunInf option on, the suite folder gets an XAutorun.ini that starts the launcher.
    ''' </summary>
    Private Sub CreateAutoInf()
        ' An existing XAutorun.ini is never rewritten. Both keys receive only the executable's
        ' file name without its folder, and the relative ini name resolves against the current
        ' directory.
        If COptions.AutorunInf AndAlso Not IO.File.Exists("XAutorun.ini") Then
            Dim oIni As New IniFile("XAutorun.ini")
            oIni("autorun", "open") = IO.Path.GetFileName(Application.ExecutablePath)
            oIni("autorun", "icon") = IO.Path.GetFileName(Application.ExecutablePath)
        End If
    End Sub

    ''' <summary>
    ''' Delegates to NotifyIconController.GetBitMap, so tree icons and tray icons come from the same
    ''' source.
    ''' </summary>
    Private Shared Function DefaultIcon(ByVal c As MenuComponent) As Bitmap
        Return NotifyIconController.GetBitMap(c)
    End Function

    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Nasconde la forma anche se IOloder l'ha caricata posizionandola correttamente
        If Not COptions.StartUpShowPanel AndAlso COptions.ActiveTrayIcon Then
            ' Hides the form whenever the tray-only startup conditions from Load hold.
            Visible = False
        End If
        ' The layout is restored in both cases, so a hidden form is already in its saved position
        ' when it is shown later.
        RestoreLayout()
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' A user close with the tray icon active is turned into hiding to the tray. Other close
        ' reasons, such as ApplicationExitCall, skip this branch even with the tray on.
        If e.CloseReason = CloseReason.UserClosing AndAlso COptions.ActiveTrayIcon Then
            e.Cancel = True
            Hide()
        ElseIf Forms.Count <> 0 Then
            e.Cancel = True
            Message.MsgBoxExclamation(Me, MyResources.MSG_CLOSE_ALL_WINDOW, "")
        End If

        ' The layout is saved only when the close actually goes ahead, not when it was cancelled
        ' above.
        If Not e.Cancel Then
            SaveLayout()
            ' Mono's Application.Exit raises FormClosing but not FormClosed.
            If e.CloseReason = CloseReason.ApplicationExitCall AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then frmMain_FormClosed(Me, New FormClosedEventArgs(e.CloseReason))
        End If
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' --- Dump data to File
        COptions.MenuExpanded = m_TreeExpandibleMenu.IsExpanded
        Try
            ' The MRU settings are refreshed before Save so they are included in it. A failed save
            ' is reported, but the hotkey, shortcut and starter cleanup below still runs.
            m_TrayController.MRURefreshSettings()
            m_Provider.Save()
        Catch ex As Exception
            Utility.Message.MsgBoxError(MyResources.MSG_SAVE_ERROR, ex)
        End Try

        '--- Remove HotKeys
        m_GlobalHotKeyHandler.UnregisterAll()
        '--- Remove short cuts
        m_ShortCutsHandler.OnStop()
        ' Proccesso Avvio se richiesto all'apertura di WhenPack
        If COptions.ActiveAutorun And e.CloseReason <> CloseReason.WindowsShutDown Then
            ' The starter's stop step is skipped when Windows itself is shutting down.
            m_StarterHandler.OnStop()
        End If

        ' Hides the tray icon so it does not stay in the notification area after the form has
        ' closed.
        m_TrayController.Visible = False
    End Sub

#End Region

#Region "Events"


    Private Sub frmMain_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' The splash is closed on the first activation and then set to Nothing, so later
        ' activations skip this step.
        If Not SplashForm Is Nothing Then
            SplashForm.CloseFading()
            SplashForm = Nothing
        End If

        Opacity = 1
        Panel1.Invalidate()
    End Sub

    Private Sub frmMain_Deactivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        ' Only a TopMost window becomes translucent, using the configured Opacity, while inactive;
        ' any other window stays fully opaque.
        If TopMost Then
            Opacity = COptions.Opacity
        Else
            Opacity = 1
        End If
    End Sub

    ''' <summary>
    ''' Mono answers the ShortcutKeys of a context menu item only when they were set before the
    ''' item joined its menu, and the designer sets them after. Here the focused control's own
    ''' ContextMenuStrip answers them, as on Windows.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As Keys) As Boolean
        ' Type.GetType("Mono.Runtime") returns non-Nothing only under Mono, so on .NET every key
        ' goes straight to the base processing.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            ' Looks up the managed control that owns the message's window handle; if that handle
            ' has no managed control, the result is Nothing and the key falls through to the base.
            Dim oControl As Control = Control.FromHandle(msg.HWnd)
            If oControl IsNot Nothing AndAlso oControl.ContextMenuStrip IsNot Nothing Then
                Dim tsmItem As ToolStripMenuItem = ShortcutItem(oControl.ContextMenuStrip.Items, keyData)
                If tsmItem IsNot Nothing Then
                    tsmItem.PerformClick()
                    ' Returning True marks the key as handled, so base processing, and any second
                    ' firing of the same shortcut, is skipped.
                    Return True
                End If
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' The enabled item of oItems, or of their enabled sub menus, whose ShortcutKeys are keyData.
    ''' </summary>
    Private Shared Function ShortcutItem(ByVal oItems As ToolStripItemCollection, ByVal keyData As Keys) As ToolStripMenuItem
        ' A depth-first search in item order: each item is tested before its submenu, and the
        ' first match wins. Separators and other non-menu items are skipped, and a disabled item
        ' hides its whole submenu from the search.
        For Each oItem As ToolStripItem In oItems
            Dim tsmItem As ToolStripMenuItem = TryCast(oItem, ToolStripMenuItem)
            If tsmItem Is Nothing OrElse Not tsmItem.Enabled Then Continue For
            If tsmItem.ShortcutKeys = keyData Then Return tsmItem
            tsmItem = ShortcutItem(tsmItem.DropDownItems, keyData)
            If tsmItem IsNot Nothing Then Return tsmItem
        Next
        Return Nothing
    End Function

    Private Sub frmMain_ResizeBegin(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ResizeBegin
        bResizing = True
    End Sub

    Private Sub frmMain_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        bResizing = False
        ' After a drag-resize ends, the tab images are shown or hidden for the new size, the
        ' layout is saved, and the gradient panels are invalidated so they repaint at their new
        ' size.
        HideShowTabImages()
        ' Salvo le impostazioni
        COptions.SaveLayout(Me)
        panStatGeneral.Invalidate()
        panTabAbout.Invalidate()
    End Sub

#End Region

#Region "Public"
    Public Sub doShow()
        ' Ritorno alla dimensione normale
        WindowState = FormWindowState.Normal
        ' A negative Top means the form is still at the off-screen position set in Load, so the
        ' saved layout is restored before the form is shown.
        If Top < 0 Then
            RestoreLayout()
        End If
        Show()
        Activate()
    End Sub

    Public ReadOnly Property Provider() As IDataProvider
        Get
            ' Exposes the provider created in Load; it is Nothing before Load runs.
            Return m_Provider
        End Get
    End Property

    Public Sub ShowXCredits(ByVal oMenuItem As MenuItem)
        If Not oMenuItem Is Nothing Then
            ' CR LF pairs are removed from the description before it reaches the credits dialog; a
            ' Nothing item shows nothing at all.
            Dim sDescription As String = Replace(oMenuItem.Description, Chr(13) & Chr(10), "")
            frmAboutAuthor.doShow(Me, oMenuItem.Text, oMenuItem.XAuthor, oMenuItem.XRevision, oMenuItem.XRevisionAuthor, oMenuItem.XINIDate, oMenuItem.XLauncherVersion, oMenuItem.SoftwareVersion, sDescription)
        End If
    End Sub

    Public Shared Sub SearchOnWppWebSite(ByVal oMenuItem As MenuItem)
        Dim sWebPage As String
        ' Without a stored URL, a search URL is built from the item text. "+" is escaped before
        ' spaces become "+", so "C++ Editor" becomes "C%2B%2B+Editor"; in the reverse order, the
        ' plus signs made from spaces would be escaped too.
        If String.IsNullOrEmpty(oMenuItem.WppURL) Then
            ' Ricerca, basta preparare una pagina web nella forma appropriata
            ' in questo caso ricerca clamorosa
            sWebPage = String.Format("http://www.launcher-suite.example/main/search.php?q={0}&r=0&s=Cerca&in=&ex=&ep=&be=&t=downloads&adv=0", oMenuItem.Text.Replace("+", "%2B").Replace(" ", "+"))
        Else
            ' Indirizzo a WPP
            sWebPage = oMenuItem.WppURL
        End If

        ' Both the stored URL and the built search URL are opened through
        ' ItemShell.ExecuteExplorer.
        ItemShell.ExecuteExplorer(sWebPage)
    End Sub

    ''' <summary>
    ''' Brings the form up, selects the component in the tree, switches to the first tab and gives
    ''' the tree the focus, so keyboard commands act on that node at once.
    ''' </summary>
    Public Sub GoTree(ByVal MenuComponent As MenuComponent)
        ' Porto in primo piano il form
        Show()

        ' Connettimi
        m_TwController.SelectItem(MenuComponent)

        ' Mi focallizzo sul menu
        TabControl1.SelectedIndex = 0
        TreeViewMenu.Focus()
    End Sub

    Public Shared Sub GoToWebSite(ByVal oMenuItem As MenuItem)
        Dim sWebSite As String = oMenuItem.OfficialWebSite
        ' A site that is empty or fails IsValidUri is ignored without any message.
        If Not String.IsNullOrEmpty(sWebSite) AndAlso Utility.Validation.IsValidUri(sWebSite) Then
            ItemShell.ExecuteExplorer(sWebSite)
        End If
    End Sub

    Public Sub ExecuteItem(ByVal item As MenuLeaf, ByVal AsAdmin As Boolean)
        Try
            ' After a successful launch, ActionOnExe decides whether the form is minimized or the
            ' application exits; any other value leaves the window as it is. Application.Exit
            ' reaches FormClosing as ApplicationExitCall, so the data is saved rather than the
            ' form being hidden to the tray.
            ItemShell.Istance.Execute(item, True, AsAdmin, False)

            Select Case item.ActionOnExe
                Case MenuActionOnExe.ExecuteAndHideWpp
                    WindowState = FormWindowState.Minimized
                Case MenuActionOnExe.ExecuteAndCloseWpp
                    Application.Exit()
            End Select

        Catch ex As ApplicationException
            ' ApplicationException carries a message meant for the user and is shown as a warning;
            ' any other exception gets the generic error box.
            Message.MsgBoxExclamation(Me, ex.Message, "")
        Catch ex As Exception
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub

    Public Sub OpenProgramFolder(ByVal Item As MenuItem)
        Try
            ItemShell.OpenProgramFolder(Item)

        Catch ex As ApplicationException
            ' The warning box is titled with the context menu item's text.
            Message.MsgBoxExclamation(Me, ex.Message, tsmOpenProgramFolder.Text)
        Catch ex As Exception
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub

    Public Sub SilentDelete(ByVal treeNode As TreeNode)
        ' Deletes through the current processor state, so the outcome depends on what kind of node
        ' was last selected.
        m_ProcessorState.SilentDeleteItem(Me, treeNode)
    End Sub

#End Region

#Region "Select Tree Events"
    Private Sub TreeViewMenu_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeViewMenu.MouseDown
        ' With no nodes, AfterSelect cannot fire, so a fresh empty-list processor is installed on
        ' each click to keep the menu enablement right.
        If TreeViewMenu.Nodes.Count = 0 Then
            m_ProcessorState = New ConcreteEmptyListProcessor(Me)
            m_ProcessorState.JustEnableItems()
        End If
    End Sub

    Private Sub TreeViewMenu_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewMenu.AfterSelect
        ' The checks run in order: category, then program, then group. Anything else falls to the
        ' separator processor, and the chosen state refreshes its menu enablement.
        If SelectedIsMenuNode() Then
            m_ProcessorState = m_CategoryProcessorState
        ElseIf SelectedIsMenuItem() Then
            m_ProcessorState = m_ProgramProcessorState
        ElseIf SelectedIsMenuGroup() Then
            m_ProcessorState = m_GroupProgramsProcessorState
        Else
            m_ProcessorState = m_SeparatorProcessorState
        End If
        m_ProcessorState.JustEnableItems()
    End Sub


#End Region

#Region "ProcessorState"

    Private Sub tsmAvvio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeViewMenu.DoubleClick, tsmAvvio.Click, tsmAsAdmin.Click
        Try
            ' One handler serves double-click, Avvio and AsAdmin; only the AsAdmin item asks for
            ' elevated execution.
            m_ProcessorState.Execute(sender Is tsmAsAdmin)
        Catch ex As ApplicationException
            Message.MsgBoxExclamation(Me, ex.Message, tsmAvvio.Text)
        Catch ex As Exception
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub

    Private Sub tsmOpenProgramFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmOpenProgramFolder.Click
        Try
            m_ProcessorState.OpenProgramFolder()
        Catch ex As Exception
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub

    Private Sub tsmSaveList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmSaveList.Click, tsmNotifySaveList.Click, tsmLsvSaveList.Click
        Try
            ' The same save path as FormClosed, reachable from three menus, with a confirmation
            ' message once it succeeds.
            m_TrayController.MRURefreshSettings()
            m_Provider.Save()
            Message.MsgBoxInformation(Me, MyResources.MSG_SAVE_COMPLETED, "")
        Catch ex As Exception
            Utility.Message.MsgBoxError(MyResources.MSG_SAVE_ERROR, ex)
        End Try
    End Sub

    Private Sub tsmOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmOptions.Click, tsmNotifyOptions.Click, tsmLsvOptions.Click
        ' Se il form è aperto lo focallizzo
        If My.Forms.frmOption.Visible Then
            My.Forms.frmOption.Focus()
        Else
            ' Mostrò il mioformODialogo
            My.Forms.frmOption.ShowDialog(Me)
        End If
    End Sub

    Private Sub tsmXCredits_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmXCredits.Click
        ' The credits, site-search and website commands all act on the tree's selected item.
        ShowXCredits(m_TwController.SelectedMenuItem)
    End Sub

    Private Sub tsmWppWebSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmWppWebSite.Click
        SearchOnWppWebSite(m_TwController.SelectedMenuItem)
    End Sub

    Private Sub tsmWebSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmWebSite.Click
        GoToWebSite(m_TwController.SelectedMenuItem)
    End Sub

    Private Sub tsmCheckUpgrades_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmCheckUpgrades.Click, tsmNotifyCheckUpgrades.Click
        ' True marks the check as started by the user, unlike the False passed at startup.
        UpgradesController.OnStart(m_Provider.GetMenu(), True)
    End Sub

    Private Sub tsmEditXIni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmEditXIni.Click
        Dim oItem As New MenuItem("XIniFile")
        With oItem
            ' A temporary item points at the selected program's config file and is flagged
            ' IsNotOnMRU; it runs only if the file exists, otherwise a warning is shown.
            .Link = m_TwController.SelectedMenuItem.ConfigFileName
            .IsNotOnMRU = True
            If System.IO.File.Exists(.Link) Then
                ItemShell.Istance.Execute(oItem, False, False, False)
            Else
                Message.MsgBoxExclamation(Me, MyResources.MSG_XFILE_INI_NOT_FOUND, tsmEditXIni.Text)
            End If
        End With
    End Sub

    Private Sub tsmEditXLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmEditXLog.Click
        Dim oItem As New MenuItem("XIniFile")
        With oItem
            ' Uses the config file path with its extension changed, so App.ini becomes App.log.
            ' Unlike the ini command, this one does not check that the file exists before running
            ' it.
            .Link = System.IO.Path.ChangeExtension(m_TwController.SelectedMenuItem.ConfigFileName, ".log")
            .IsNotOnMRU = True
            ItemShell.Istance.Execute(oItem, False, False, False)
        End With
    End Sub

    Private Sub tsmToggleXLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmToggleXLog.Click
        Try
            ' Cambio l'attributo xwritelog
            m_TwController.SelectedMenuItem.XWriteLog = tsmToggleXLog.Checked
        Catch ex As Exception
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub

    Private Sub tsmXFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmUserFolder.Click, tsmBinFolder.Click, tsmDocumentsFolder.Click, tsmBackupsFolder.Click, tsmDownloadsFolder.Click
        ' sCaption is declared outside the Try so both catch blocks can title their message with
        ' the clicked item's text.
        Dim sCaption As String = ""
        Try
            ' Controllo se esistono le cartelle
            Dim sAppName As String = XFiles.AppName(m_TwController.SelectedMenuItem)
            Dim sPath As String = ""
            Dim oTsmFolder As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
            If Not oTsmFolder Is Nothing Then
                sCaption = oTsmFolder.Text
            End If


            ' Select Case True picks the branch whose sender test is true. With tsmBackupsFolder
            ' and the app name "Foo", for example, the path is "prisania\Backups\Foo".
            Select Case True
                Case sender Is tsmUserFolder
                    ' These folder paths are relative too. For example, tsmUserFolder with the
                    ' app name "Foo" checks "prisania\User\Foo" under the current directory.
                    sPath = "prisania\User\" & sAppName
                Case sender Is tsmDocumentsFolder
                    sPath = "prisania\Documents\" & sAppName
                Case sender Is tsmBinFolder
                    sPath = "prisania\Bin\" & sAppName
                Case sender Is tsmBackupsFolder
                    sPath = "prisania\Backups\" & sAppName
                Case sender Is tsmDownloadsFolder
                    sPath = "prisania\Downloads\" & sAppName
            End Select

            ' The relative path is checked against the current directory; a missing folder only
            ' produces a warning.
            If System.IO.Directory.Exists(sPath) Then
                Shell.OpenFolder(sPath, FormWindowState.Normal)
            Else
                Message.MsgBoxExclamation(Me, MyResources.MSG_FOLDER_NOT_EXIST, sCaption)
            End If
        Catch ex As XFiles.XfilesException
            Message.MsgBoxExclamation(Me, MyResources.MSG_XFILE_INI_NOT_FOUND, sCaption)
        Catch ex As System.Exception
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub

    Private Sub tsmInstallSoftware_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmInstallSoftware.Click
        Try
            ' Installation is delegated to the current processor state, like the other tree
            ' commands.
            m_ProcessorState.InstallSoftware()
        Catch ex As Exception
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub

    Private Sub tsmExportXSoftware_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmExportXSoftware.Click
        Try
            ' Export and remove share frmFilesList and differ only in the Mode passed. Export
            ' shows any failure as a warning, while remove warns only on XfilesException.
            With New frmFilesList()
                ' Ricordarsi di mettere il modal, altrimenti lo stato cambiera
                ' durante l'azione
                .Start(Me, m_TwController.SelectedMenuItem, frmFilesList.Mode.Export)
            End With
        Catch ex As Exception
            Message.MsgBoxExclamation(Me, ex.Message, tsmExportXSoftware.Text)
        End Try
    End Sub

    Private Sub tsmRemoveSwFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmRemoveSwFiles.Click
        Try
            With New frmFilesList()
                ' Ricordarsi di mettere il modal, altrimenti lo stato cambiera
                ' durante l'azione
                .Start(Me, m_TwController.SelectedMenuItem, frmFilesList.Mode.Remove)
            End With
        Catch ex As XFiles.XfilesException
            Message.MsgBoxExclamation(Me, ex.Message, tsmRemoveSwFiles.Text)
        Catch ex As Exception
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub

    Private Sub tsmFileAssociation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmFileAssociation.Click
        Try
            ' Disabled while the association is applied or removed; only the catch blocks
            ' re-enable it here, so after success it stays disabled in this handler.
            tsmFileAssociation.Enabled = False
            If tsmFileAssociation.Checked Then
                ' Se ho premuto l'opzione per richiedere l'attivazione vado in rinotify
                NotifyQueuer.Notify(MyResources.MSG_WAIT_WHILE_ENABLING_ASSOCIATION)
                ' A checked item means the user asked to turn the association on, so a wait notice
                ' is queued first; an unchecked item stops it.
                ProcessFileAssociation.OnStart(True)
            Else
                ProcessFileAssociation.OnStop(True)
            End If
        Catch ex As ApplicationException
            tsmFileAssociation.Enabled = True
            Message.MsgBoxExclamation(Me, ex.Message, tsmFileAssociation.Text)
        Catch ex As Exception
            tsmFileAssociation.Enabled = True
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub


    Private Sub tsmCutElement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmCutElement.Click
        Try
            ' Cut, copy, paste and sort go to the current processor state with no save here.
            m_ProcessorState.CutItem()
        Catch ex As Exception
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub

    Private Sub tsmCopyElement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmCopyElement.Click
        Try
            m_ProcessorState.CopyItem()
        Catch ex As Exception
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub

    Private Sub tsmPasteElement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmPasteElement.Click
        Try
            m_ProcessorState.PasteItem()
        Catch ex As Exception
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub


    Private Sub tsmSortCategoryItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmSortCategoryItems.Click
        Try
            m_ProcessorState.SortCategories()
        Catch ex As Exception
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub

    Private Sub tsmAddCategory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmAddCategory.Click
        Try
            ' The data is saved right after each add; Save is skipped if the add threw, and
            ' ApplicationException is shown as a warning.
            m_ProcessorState.AddCategory()
            m_Provider.Save()
        Catch ex As ApplicationException
            Message.MsgBoxExclamation(Me, ex.Message, tsmAddCategory.Text)
        Catch ex As Exception
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub

    Private Sub tsmAddProgram_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmAddProgram.Click
        Try
            m_ProcessorState.AddProgram()
            m_Provider.Save()
        Catch ex As ApplicationException
            Message.MsgBoxExclamation(Me, ex.Message, tsmAddProgram.Text)
        Catch ex As Exception
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub

    Private Sub tsmAddFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmAddFolder.Click
        Try
            ' Folder and separator adds save in the same way, but any failure gets the generic
            ' error box.
            m_ProcessorState.AddFolder()
            m_Provider.Save()
        Catch ex As Exception
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub

    Private Sub tsmAddSeparator_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmAddSeparator.Click
        Try
            m_ProcessorState.AddSeparator()
            m_Provider.Save()
        Catch ex As Exception
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub


    Private Sub tsmDeleteItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmDeleteItem.Click
        Try
            ' Deletion does not save here; the change is written at the next Save.
            m_ProcessorState.DeleteItem()
        Catch ex As Exception
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub


    Private Sub tsmProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmProperty.Click
        Try
            ' Saves right after the properties are edited; an ApplicationException skips the save
            ' and is shown as a warning.
            m_ProcessorState.EditProperty()
            m_Provider.Save()
        Catch ex As ApplicationException
            Message.MsgBoxExclamation(Me, ex.Message, tsmProperty.Text)
        Catch ex As Exception
            Utility.Message.MsgBoxError(ex)
        End Try
    End Sub

#End Region

End Class
