' Designer half of the main window, a form derived from SnappedForm that declares its controls and
' the fields the rest of the class works through. Dispose frees the designer component container
' and then hands off to the base class. Controls are declared WithEvents, so any handler in the
' class that names one of them in a Handles clause is bound and unbound automatically when the
' field is assigned. The remaining private fields hold the data provider, tab and tray
' controllers, menu processor states, input handlers and the state of one package install.
Imports peldeVio.Utility
Imports peldevio.Controller
Imports peldeVio.Data.Provider
Imports System.Runtime.InteropServices
Imports System.Xml.XPath
Imports System.Windows.Forms
Imports peldeVio.Utility.Window
Imports System.IO.Compression
Imports System.Drawing.Bitmap
Imports Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits peldeVio.Utility.Window.SnappedForm

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even when disposing the component container
        ' throws, so the base form's own cleanup is never skipped.
        Try
            ' When disposing is False the call comes from the finalizer, and other managed objects
            ' must not be touched. The container is Nothing if no designer component was ever
            ' placed in it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs after the form's own container has been released, so the base form tears down
            ' last.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets other code in the same assembly reach these controls. Assigning a new instance
    ''' to any WithEvents field moves its Handles bindings to that instance.
    ''' </summary>
    Friend WithEvents tsmXExpert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmEditXIni As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmEditXLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmToggleXLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPersonalFolders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmUserFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmBinFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmDocumentsFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmExportXSoftware As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmRemoveSwFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmExpandAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmBackupsFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmDownloadsFolder As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Three statistics group boxes follow, each with its own TableLayoutPanel and labels. The
    ''' labels are plain controls, and their text is set elsewhere in the class.
    ''' </summary>
    Friend WithEvents fraStats03 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSwInserted As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblOfTotal As System.Windows.Forms.Label
    Friend WithEvents lblCatInserted As System.Windows.Forms.Label
    Friend WithEvents lblOfCatInserted As System.Windows.Forms.Label
    Friend WithEvents lblOfSwInserted As System.Windows.Forms.Label
    Friend WithEvents fraStats01 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCurrentUser As System.Windows.Forms.Label
    Friend WithEvents lblOfCurrentUser As System.Windows.Forms.Label
    Friend WithEvents lblPcName As System.Windows.Forms.Label
    Friend WithEvents lblOfPcName As System.Windows.Forms.Label
    Friend WithEvents lblSystem As System.Windows.Forms.Label
    Friend WithEvents fraStats02 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDriveSize As System.Windows.Forms.Label
    Friend WithEvents lblFreeSpace As System.Windows.Forms.Label
    Friend WithEvents lblOfFreeSpace As System.Windows.Forms.Label
    Friend WithEvents lblUsedSpace As System.Windows.Forms.Label
    Friend WithEvents lblOfUsedSpace As System.Windows.Forms.Label
    Friend WithEvents lblOfDriveSize As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanelStat03 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanelStat02 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanelStat01 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents imlTabs As System.Windows.Forms.ImageList
    Friend WithEvents tsmLsvGoTree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblDeveloperCredits As System.Windows.Forms.Label
    Friend WithEvents lnkAuthor As System.Windows.Forms.LinkLabel
    Friend WithEvents tsmEditSubMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmCopyElement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmCutElement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPasteElement As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The search result grid's five columns are typed here: the first holds images and the other
    ''' four hold text.
    ''' </summary>
    Friend WithEvents grdSearchResult As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tsmCheckUpgrades As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNotifyCheckUpgrades As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmFileAssociation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panStatGeneral As System.Windows.Forms.Panel
    Friend WithEvents panStatList As System.Windows.Forms.Panel
    ''' <summary>
    ''' Uses the project's DataGridViewEx rather than the stock grid, with a separate set of five
    ''' columns whose first column is again an image column.
    ''' </summary>
    Friend WithEvents grdStatList As Utility.Window.DataGridViewEx
    Friend WithEvents DataGridViewImageColumn1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SlidingPanel1 As Utility.Window.SlidingPanel
    Friend WithEvents tsbSystem As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAssociation As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbProtocols As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbHotKeys As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents panTabAbout As System.Windows.Forms.Panel
    Friend WithEvents tsbShortCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAsAdmin As System.Windows.Forms.ToolStripButton
    Friend WithEvents chkExtendedSearch As Utility.Window.CheckBoxEx

#Region " WinForm Designer Variables "
    ''' <summary>
    ''' Typed as the IDataProvider interface, so whatever implementation is assigned is used only
    ''' through that interface's members.
    ''' </summary>
    Private m_Provider As peldeVio.Data.Provider.IDataProvider
#End Region


    ''' <summary>
    ''' One controller each for the tree, the tray icon and the search, about and statistics tabs.
    ''' All of them are Nothing until assigned.
    ''' </summary>
    Private m_TwController As TreeController
    Private m_TrayController As NotifyIconController
    Private m_TabSearchController As TabSearchController
    Private m_TabAboutController As TabAboutController
    Private m_TabStatsController As TabStatsController

    ''' <summary>
    ''' Declared as the abstract AbstractMenuProcessor type, so it can refer to an instance of any
    ''' subclass. The four fields below keep each processor under its concrete type.
    ''' </summary>
    Private m_ProcessorState As AbstractMenuProcessor
    Private m_CategoryProcessorState As ConcreteCategoryProcessor
    Private m_ProgramProcessorState As ConcreteProgramProcessor
    Private m_SeparatorProcessorState As ConcreteSeparatorProcessor
    Private m_GroupProgramsProcessorState As ConcreteGroupProgramsProcessor

    ''' <summary>
    ''' Handlers for global hot keys, shortcuts and starting processes, held as instance fields so
    ''' they stay referenced while the form is alive.
    ''' </summary>
    Private m_GlobalHotKeyHandler As peldeVio.Controller.ProcessGlobalHotKey
    Private m_ShortCutsHandler As peldeVio.Controller.ProcessShortCuts
    Private m_StarterHandler As peldeVio.Controller.ProcessStarter

    Private m_HeaderImage As Bitmap


    ''' <summary>
    ''' These three fields track one package install. The node and the package String start as
    ''' Nothing, and the in-progress Boolean starts as False until code in the class sets them.
    ''' </summary>
    Private m_oCurrentInstallTreeNode As ITreeNodeComponent
    Private m_sPackageToInstall As String
    Private m_bInstallPackageInProgress As Boolean

End Class
