Imports System.IO
Imports peldeVio.Data.Mnu
Imports peldeVio.Utility

Namespace Controller
    ''' <summary>
    ''' Keeps the icons of the menu that are not .ico files of their own as .ico files in the cache
    ''' folder (the PathCache of the XML, IconCachePath of a MenuComponent). Paths are relative, as
    ''' the XML keeps them.
    ''' </summary>
    Public Class IconCacher

        Private Const CACHE_FOLDER As String = "prisania\Cache\prisania_launcher\"

        Shared m_Istance As IconCacher

        Public Shared Function Istance() As IconCacher
            If (m_Istance Is Nothing) Then
                m_Istance = New IconCacher
            End If

            Return m_Istance
        End Function

        Private Sub New()

        End Sub

        ''' <summary>
        ''' Gives the component the icon its paths and link call for, the way DataProviderOldXML
        ''' reads them back: an .ico source is used as it is; any other source, or the program of
        ''' an executable link, is cached under IconCachePath; a document gets the icon of its type,
        ''' cached and kept as its icon source. Anything else has no icon. A failure throws and
        ''' leaves Icon as it was.
        ''' </summary>
        Public Sub UpdateIcon(ByVal c As MenuComponent)
            Dim oItem As MenuItem = TryCast(c, MenuItem)

            If oItem IsNot Nothing AndAlso oItem.LinkType = MenuLinkType.Document _
            AndAlso (String.IsNullOrEmpty(c.IconSourcePath) OrElse IsWppPath(c.IconSourcePath, WppFolder.Cache)) Then
                If String.IsNullOrEmpty(c.IconSourcePath) Then
                    c.IconSourcePath = NewCachePath()
                End If
                c.IconCachePath = ""
                RebuildIcon(oItem.Link, c.IconSourcePath)
            ElseIf Not String.IsNullOrEmpty(c.IconSourcePath) Then
                If Path.GetExtension(c.IconSourcePath).ToLower = ".ico" Then
                    c.IconCachePath = ""
                Else
                    If String.IsNullOrEmpty(c.IconCachePath) Then
                        c.IconCachePath = NewCachePath()
                    End If
                    RebuildIcon(c.IconSourcePath, c.IconCachePath)
                End If
            ElseIf oItem IsNot Nothing AndAlso oItem.LinkType = MenuLinkType.Executable Then
                If String.IsNullOrEmpty(c.IconCachePath) Then
                    c.IconCachePath = NewCachePath()
                End If
                RebuildIcon(oItem.Link, c.IconCachePath)
            Else
                c.IconCachePath = ""
                c.Icon = Nothing
                Exit Sub
            End If

            c.Icon = New Icon(c.IconPath)
        End Sub

        ''' <summary>
        ''' Writes the icon of source to cachePath: an .ico is copied, a picture is turned into a
        ''' 16x16 icon, and of any other file the icon that the shell shows for it is taken.
        ''' </summary>
        Public Sub RebuildIcon(ByVal source As String, ByVal cachePath As String)
            Dim sSource As String = RelativeToAbsolute(source)

            Select Case Path.GetExtension(sSource).ToLower
                Case ".ico"
                    File.Copy(sSource, cachePath, True)
                Case ".png", ".bmp", ".gif", ".jpg", ".jpeg"
                    Using oImage As Image = Image.FromFile(sSource)
                        Using oIcon As Icon = IconExtractor.MakeIcon(oImage, 16, True)
                            Using oStream As New FileStream(cachePath, FileMode.Create)
                                oIcon.Save(oStream)
                            End Using
                        End Using
                    End Using
                Case Else
                    Dim oIcon As Icon = IconExtractor.ExtractIcon(sSource, cachePath)
                    If oIcon IsNot Nothing Then
                        oIcon.Dispose()
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Deletes the icons of the cache folder that no component under root names, either as
        ''' IconCachePath or as IconSourcePath.
        ''' </summary>
        Public Sub ClearUnusedIcons(ByVal root As MenuComponent)
            Dim oUsed As New UsedIconsExplorer()
            root.Explore(0, oUsed)

            ' The folder is part of the pattern, so the files are found by the same relative name
            ' they were written with.
            For Each sFile As String In Directory.GetFiles(CurrentDir, CACHE_FOLDER & "*.ico")
                If Not oUsed.Paths.Contains(sFile.ToLower) Then
                    Try
                        File.Delete(sFile)
                    Catch ex As Exception
                        Message.WriteError(ex)
                    End Try
                End If
            Next
        End Sub

        Private Shared Function NewCachePath() As String
            Return CACHE_FOLDER & Guid.NewGuid().ToString("N") & ".ico"
        End Function

        ''' <summary>
        ''' Gathers the icon paths of every node and leaf, absolute and in lower case.
        ''' </summary>
        Private Class UsedIconsExplorer
            Implements IMenuExplorer

            Public ReadOnly Paths As New List(Of String)

            Private Sub Add(ByVal c As MenuComponent)
                If Not String.IsNullOrEmpty(c.IconCachePath) Then
                    Paths.Add(RelativeToAbsolute(c.IconCachePath).ToLower)
                End If
                If Not String.IsNullOrEmpty(c.IconSourcePath) Then
                    Paths.Add(c.IconSourcePathAbsolute.ToLower)
                End If
            End Sub

            Public Sub EntryOnNode(ByVal depth As Integer, ByVal item As MenuNode) Implements IMenuExplorer.EntryOnNode
                Add(item)
            End Sub

            Public Sub ExitOnNode(ByVal depth As Integer, ByVal item As MenuNode) Implements IMenuExplorer.ExitOnNode
            End Sub

            Public Sub EntryOnLeaf(ByVal depth As Integer, ByVal item As MenuLeaf) Implements IMenuExplorer.EntryOnLeaf
                Add(item)
            End Sub
        End Class

    End Class
End Namespace
