Imports System.Drawing
Imports System.IO
Imports peldeVio.Controller
Imports peldeVio.Data.Mnu
Imports peldeVio.Utility

''' <summary>
''' Each test runs in a suite folder of its own. The files are named by the relative paths the
''' program uses, as the menu's XML keeps them.
''' </summary>
Public Class IconCacherTests
    Implements IDisposable

    ''' <summary>
    ''' Relative to the suite folder, as every path here is; a program's cached icon is expected
    ''' under it, and the stray icon in the last icon test is written there too.
    ''' </summary>
    Private Const CACHE As String = "prisania\Cache\prisania_launcher\"

    ''' <summary>
    ''' Field initializers run in declaration order, so the working directory and Globals.CurrentDir
    ''' are taken before NewSuite runs; Dispose puts both back and then deletes the suite folder
    ''' m_Dir with everything in it.
    ''' </summary>
    Private ReadOnly m_OldDir As String = Directory.GetCurrentDirectory()
    Private ReadOnly m_OldCurrentDir As String = Globals.CurrentDir
    Private ReadOnly m_Dir As String = NewSuite("icons")

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(m_OldDir)
        Globals.CurrentDir = m_OldCurrentDir
        Directory.Delete(m_Dir, True)
    End Sub

    ''' <summary>
    ''' The empty file gives the link a real target to take an icon from; every item made here is
    ''' named "Tool" and keeps the relative path as its link.
    ''' </summary>
    Private Shared Function NewItem(ByVal sLink As String) As MenuItem
        File.WriteAllText(sLink, "")
        Dim oItem As New MenuItem("Tool")
        oItem.Link = sLink
        Return oItem
    End Function

    <Fact>
    Public Sub AProgramGetsItsIconFromTheCache()
        Dim oItem As MenuItem = NewItem("prisania\Bin\tool.exe")

        ' For a program, UpdateIcon sets IconCachePath to a file inside CACHE, writes that file
        ' and loads Icon, which the three asserts check in turn.
        IconCacher.Istance.UpdateIcon(oItem)

        Assert.StartsWith(CACHE, oItem.IconCachePath)
        Assert.True(File.Exists(oItem.IconCachePath))
        Assert.NotNull(oItem.Icon)
    End Sub

    <Fact>
    Public Sub ADocumentKeepsItsCachedIconAsItsSource()
        Dim oItem As MenuItem = NewItem("prisania\Documents\notes.txt")

        ' A document is handled differently from a program: IconCachePath stays empty.
        IconCacher.Istance.UpdateIcon(oItem)

        ' As DataProviderOldXML reads a document back: its icon source lies in the cache.
        Assert.Equal("", oItem.IconCachePath)
        ' Instead its IconSourcePath now points into the cache folder, and the file there exists.
        Assert.True(Globals.IsWppPath(oItem.IconSourcePath, Globals.WppFolder.Cache))
        Assert.True(File.Exists(oItem.IconSourcePath))
    End Sub

    <Fact>
    Public Sub APictureBecomesAnIcon()
        ' The picture is 20 by 10, not square, yet the check below expects a 16 by 16 icon, so the
        ' cached icon has that size whatever the picture's shape.
        Using oBitmap As New Bitmap(20, 10)
            oBitmap.Save("prisania\Documents\logo.png", Imaging.ImageFormat.Png)
        End Using
        ' A node has no link; its icon comes only from the IconSourcePath set here.
        Dim oNode As New MenuNode("Pictures")
        oNode.IconSourcePath = "prisania\Documents\logo.png"

        IconCacher.Istance.UpdateIcon(oNode)

        Assert.Equal(New Size(16, 16), New Icon(oNode.IconCachePath).Size)
    End Sub

    <Fact>
    Public Sub ClearUnusedIconsKeepsOnlyTheIconsOfTheMenu()
        Dim oRoot As New MenuNode("root")
        Dim oItem As MenuItem = NewItem("prisania\Bin\tool.exe")
        oRoot.Add(oItem)
        IconCacher.Istance.UpdateIcon(oItem)
        ' RebuildIcon writes an icon at CACHE & "old.ico" that no component of oRoot refers to;
        ' ClearUnusedIcons walks oRoot, deletes that file and leaves the item's own cached icon.
        IconCacher.Istance.RebuildIcon("prisania\Bin\tool.exe", CACHE & "old.ico")

        IconCacher.Istance.ClearUnusedIcons(oRoot)

        Assert.True(File.Exists(oItem.IconCachePath))
        Assert.False(File.Exists(CACHE & "old.ico"))
    End Sub

    <Fact>
    Public Sub FolderIconsGiveTheSuiteFoldersIconAndTooltipOnce()
        ' Folder.ico is joined to sBin with no separator, so these checks rely on the returned
        ' path ending in one, as "prisania\Bin\" does.
        Dim sBin As String = Globals.RelativeToAbsolute("prisania\Bin\")

        ' The first OnStart writes Folder.ico and a Desktop.ini whose IconFile and InfoTip are
        ' checked next.
        FolderIcons.OnStart()
        Dim oDesktop As New IniFile(sBin & "\Desktop.ini")
        Assert.True(File.Exists(sBin & "Folder.ico"))
        Assert.Equal("Folder.ico", oDesktop(".ShellClassInfo", "IconFile"))
        Assert.Equal(MyResources.DES_FOLDER_BIN, oDesktop(".ShellClassInfo", "InfoTip"))

        ' The tooltip is changed through the indexer; the second OnStart must leave it as "mine",
        ' so an existing InfoTip is not written again.
        oDesktop(".ShellClassInfo", "InfoTip") = "mine"
        FolderIcons.OnStart()
        Assert.Equal("mine", oDesktop(".ShellClassInfo", "InfoTip"))
    End Sub

End Class
