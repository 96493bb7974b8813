' Stands in for shell32's SHGetFileInfo, user32's GetIconInfo and DestroyIcon and gdi32's
' DeleteObject, which IconExtractor called to get the icon Windows shows for a file. Here the
' icon is System.Drawing's Icon.ExtractAssociatedIcon of the file (under Mono the same default
' icon for every file), and the handles are those of System.Drawing's bitmaps and icons. The
' bitmaps behind the handles are left to the process.
Imports System.Drawing.Imaging

Namespace Utility
Partial Public Class IconExtractor

    ''' <summary>
    ''' Only SHGFI_ICON is served: the icon, small (16) or large (32), goes to psfi.iconHandle. A
    ''' file that does not exist gives IntPtr.Zero, as it does under Windows.
    ''' </summary>
    Public Shared Function SHGetFileInfo(ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr
        If Not IO.File.Exists(pszPath) Then Return IntPtr.Zero

        Dim nSize As Integer = If((uFlags And SHGFI.SHGFI_SMALLICON) <> 0, 16, 32)
        Using oIcon As Icon = Icon.ExtractAssociatedIcon(pszPath)
            Using oBitmap As New Bitmap(oIcon.ToBitmap(), nSize, nSize)
                psfi.iconHandle = oBitmap.GetHicon()
            End Using
        End Using
        Return psfi.iconHandle
    End Function

    ''' <summary>
    ''' The colour bitmap is the icon's own 32-bit image; the mask is all zero (nothing masked
    ''' out), the alpha of the colour bitmap carries the transparency.
    ''' </summary>
    Private Shared Function GetIconInfo(ByVal hIcon As IntPtr, ByRef piconinfo As ICONINFO) As Boolean
        Using oColor As Bitmap = Icon.FromHandle(hIcon).ToBitmap()
            Using oMask As New Bitmap(oColor.Width, oColor.Height, PixelFormat.Format1bppIndexed)
                piconinfo.fIcon = True
                piconinfo.hbmColor = oColor.GetHbitmap()
                piconinfo.hbmMask = oMask.GetHbitmap()
            End Using
        End Using
        Return True
    End Function

    Private Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
        Return True
    End Function

    Public Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Integer
        Return 1
    End Function

End Class
End Namespace
