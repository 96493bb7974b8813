' Builds .ico files and Icon objects from a file's shell-associated icon, and converts between
' images and icons at a chosen size. ExtractIcon drives the main path: AssociatedIcon gets an icon
' handle from the shell, and GetIconInfo splits it into color and mask bitmaps. BuildIconFile
' packs those into one ICONDIR, one ICONDIRENTRY and one ICONIMAGE, whose Save methods write their
' fields in declaration order, and the written file is reloaded as an Icon. MakeIcon, MakeImage
' and CopyBitmap redraw images with bicubic scaling.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.IO

Namespace Utility
Partial Public Class IconExtractor
    ''' <summary>
    ''' Save writes three 16-bit fields (6 bytes) and then each entry, so Entries must be set first;
    ''' EntryCount is written as stored and is not compared with Entries.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure ICONDIR
        Public Reserved As UInt16
        Public ResourceType As UInt16
        Public EntryCount As UInt16
        Public Entries As ICONDIRENTRY()

        Public Sub Save(ByVal bw As BinaryWriter)
            bw.Write(Me.Reserved)
            bw.Write(Me.ResourceType)
            bw.Write(Me.EntryCount)
            For i = 0 To Me.Entries.Length - 1
                Me.Entries(i).Save(bw)
            Next
        End Sub
    End Structure

    ''' <summary>
    ''' Save writes 16 bytes per entry: four single bytes, two UInt16 and two UInt32.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure ICONDIRENTRY
        Public Width As Byte
        Public Height As Byte
        Public ColorCount As Byte
        Public Reserved As Byte
        Public Planes As UInt16
        Public BitCount As UInt16
        Public BytesInRes As UInt32
        Public ImageOffset As UInt32

        Public Sub Save(ByVal bw As BinaryWriter)
            bw.Write(Me.Width)
            bw.Write(Me.Height)
            bw.Write(Me.ColorCount)
            bw.Write(Me.Reserved)
            bw.Write(Me.Planes)
            bw.Write(Me.BitCount)
            bw.Write(Me.BytesInRes)
            bw.Write(Me.ImageOffset)
        End Sub

    End Structure

    ''' <summary>
    ''' Save writes 40 bytes, matching Size.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure BITMAPINFOHEADER
        Public Const Size As Integer = 40
        Public biSize As UInt32
        Public biWidth As Int32
        Public biHeight As Int32
        Public biPlanes As UInt16
        Public biBitCount As UInt16
        Public biCompression As UInt32
        Public biSizeImage As UInt32
        Public biXPelsPerMeter As Int32
        Public biYPelsPerMeter As Int32
        Public biClrUsed As UInt32
        Public biClrImportant As UInt32

        Public Sub Save(ByVal bw As BinaryWriter)
            bw.Write(Me.biSize)
            bw.Write(Me.biWidth)
            bw.Write(Me.biHeight)
            bw.Write(Me.biPlanes)
            bw.Write(Me.biBitCount)
            bw.Write(Me.biCompression)
            bw.Write(Me.biSizeImage)
            bw.Write(Me.biXPelsPerMeter)
            bw.Write(Me.biYPelsPerMeter)
            bw.Write(Me.biClrUsed)
            bw.Write(Me.biClrImportant)
        End Sub
    End Structure

    ''' <summary>
    ''' Save writes four raw bytes in blue, green, red, alpha order.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure RGBQUAD
        Public Const Size As Integer = 4
        Public blue As Byte
        Public green As Byte
        Public red As Byte
        Public alpha As Byte

        ''' <summary>
        ''' Uses the first three elements as blue, green and red, so the array needs at least three;
        ''' alpha becomes 0.
        ''' </summary>
        Public Sub New(ByVal bgr As Byte())
            Me.New(bgr(0), bgr(1), bgr(2))
        End Sub

        Public Sub New(ByVal blue As Byte, ByVal green As Byte, ByVal red As Byte)
            Me.blue = blue
            Me.green = green
            Me.red = red
            Me.alpha = 0
        End Sub

        Public Sub New(ByVal blue As Byte, ByVal green As Byte, ByVal red As Byte, ByVal alpha As Byte)
            Me.blue = blue
            Me.green = green
            Me.red = red
            Me.alpha = alpha
        End Sub

        Public Sub Save(ByVal bw As BinaryWriter)
            bw.BaseStream.WriteByte(Me.blue)
            bw.BaseStream.WriteByte(Me.green)
            bw.BaseStream.WriteByte(Me.red)
            bw.BaseStream.WriteByte(Me.alpha)
        End Sub

    End Structure

    ''' <summary>
    ''' Written after the directory as header, palette, color bits, then mask bits; Colors may be
    ''' empty but not Nothing, since Save loops over it.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure ICONIMAGE
        Public Header As BITMAPINFOHEADER
        Public Colors As RGBQUAD()
        Public [XOR] As Byte()
        Public [AND] As Byte()

        Public Sub Save(ByVal bw As BinaryWriter)
            Me.Header.Save(bw)
            For i = 0 To Me.Colors.Length - 1
                Me.Colors(i).Save(bw)
            Next
            bw.Write(Me.XOR)
            bw.Write(Me.AND)
        End Sub
    End Structure

#Region "'GetIcon Extraction'"

#Region "'shell32.dll declarations'"
    ''' <summary>
    ''' displayName and typeName are inline fixed-length strings of 260 and 80 characters, so
    ''' Marshal.SizeOf counts them in the size given to SHGetFileInfo.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure SHFILEINFO
        Public iconHandle As IntPtr
        Public iconIndex As Integer
        Public attributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=260)> _
        Public displayName As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=80)> _
        Public typeName As String
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure ICONINFO
        Public fIcon As Boolean
        Public xHotspot As UInt32
        Public yHotspot As UInt32
        Public hbmMask As IntPtr
        Public hbmColor As IntPtr
    End Structure

    Public Enum SHGFI As Integer
        SHGFI_ICON = &H100
        SHGFI_SMALLICON = &H1
        SHGFI_LARGEICON = &H0
    End Enum

#End Region

    ''' <summary>
    ''' Asks for the small icon by default and, if that call returns zero, repeats it at the other
    ''' size; the handle in shfi goes to the caller, who must release it, as ExtractIcon does with
    ''' DestroyIcon.
    ''' </summary>
    Public Shared Function AssociatedIcon(ByVal applicationName As String, Optional ByVal largeIcon As Boolean = False) As IntPtr

        'Return the Icon from the file
        Dim shfi As New SHFILEINFO()
        shfi.displayName = New String(Chr(0), 260)
        shfi.typeName = New String(Chr(0), 80)

        ' Example: largeIcon False selects SHGFI_SMALLICON (&H1), so the flags are &H101; a retry
        ' would use &H100.
        Dim iconSize As Integer = IIf(largeIcon, SHGFI.SHGFI_LARGEICON, SHGFI.SHGFI_SMALLICON)
        Dim hI As IntPtr = SHGetFileInfo(applicationName, 0, shfi, Marshal.SizeOf(shfi), SHGFI.SHGFI_ICON Or iconSize)
        If hI = IntPtr.Zero Then
            'maybe for directory or some weird Windows file, like IExplore.exe or Media Player Classic
            'ListView uses those 2 flags when it is in 'LargeIcon' mode.
            'Empirically I noticed those files only have Large Icon, the small one shows the shortcut arrow.
            iconSize = IIf(Not largeIcon, SHGFI.SHGFI_LARGEICON, SHGFI.SHGFI_SMALLICON)
            hI = SHGetFileInfo(applicationName, 0, shfi, Marshal.SizeOf(shfi), SHGFI.SHGFI_ICON Or iconSize)
        End If
        Return shfi.iconHandle
    End Function

    ''' <summary>
    ''' Writes the small associated icon of fileName to icoFileName and returns it loaded from that
    ''' path, or Nothing when no icon handle comes back.
    ''' </summary>
    Public Shared Function ExtractIcon(ByVal fileName As String, ByVal icoFileName As String) As Icon
        Dim hIcon As IntPtr = AssociatedIcon(fileName)
        If hIcon <> IntPtr.Zero Then
            Dim info As New ICONINFO()
            GetIconInfo(hIcon, info)

            ' FromHbitmap copies the GDI bitmap, so the native handles can be deleted below while
            ' bmColor and bmMask stay usable.
            Dim bmColor As Bitmap = Image.FromHbitmap(info.hbmColor)
            ' On major version 5 or lower the color bitmap is replaced by a 16 by 16, 24bpp copy.
            If Environment.OSVersion.Version.Major <= 5 Then
                Dim bmOriginal As Bitmap = bmColor
                bmColor = CopyBitmap(bmOriginal, 16)
                bmOriginal.Dispose()
            End If
            Dim bmMask As Bitmap = Image.FromHbitmap(info.hbmMask)

            DestroyIcon(hIcon)
            DeleteObject(info.hbmColor)
            DeleteObject(info.hbmMask)

            ' File.Create inside BuildIconFile overwrites any existing file, and the Icon then
            ' reads the file just written.
            BuildIconFile(bmColor, bmMask, icoFileName)
            bmColor.Dispose()
            bmMask.Dispose()
            Return New Icon(icoFileName)
        End If
        Return Nothing
    End Function
#End Region


    ''' <summary>
    ''' One directory (6 bytes) plus one entry (16 bytes) is 22 bytes, which is why the image starts
    ''' at offset 22.
    ''' </summary>
    Private Shared Sub BuildIconFile(ByVal bmColor As Bitmap, ByVal bmMask As Bitmap, ByVal filename As String)
        Dim iImage = New ICONIMAGE()
        Dim iHead = New ICONDIR()

        iHead.Reserved = 0
        iHead.ResourceType = 1
        iHead.EntryCount = 1
        iHead.Entries = New ICONDIRENTRY(0) {}
        Dim rEntry = iHead.Entries
        ' Width and height are stored as single bytes, so each must be at most 255 pixels.
        rEntry(0).Width = CType(bmColor.Width, Byte)
        rEntry(0).Height = CType(bmColor.Height, Byte)
        rEntry(0).BitCount = CType(Image.GetPixelFormatSize(bmColor.PixelFormat), UInt16)
        ' Example: a 24bpp bitmap gives BitCount 24 and ColorCount 0; getColorCount is consulted
        ' only below 8 bits.
        If Image.GetPixelFormatSize(bmColor.PixelFormat) >= 8 Then
            rEntry(0).ColorCount = 0
        Else
            rEntry(0).ColorCount = getColorCount(bmColor)
        End If
        rEntry(0).Reserved = 0
        rEntry(0).Planes = 0
        rEntry(0).ImageOffset = 22UI


        iImage.Header.biBitCount = iHead.Entries(0).BitCount
        iImage.Header.biWidth = iHead.Entries(0).Width
        ' The header height covers both the color and mask halves, so a 16-pixel icon records 32.
        iImage.Header.biHeight = iHead.Entries(0).Height * 2
        iImage.Header.biPlanes = 1
        iImage.Header.biSize = CUInt(BITMAPINFOHEADER.Size)
        iImage.Colors = New RGBQUAD(-1) {}
        iImage.AND = CreateBitmapBuffer(bmMask)
        iImage.XOR = CreateBitmapBuffer(bmColor)
        iImage.Header.biSizeImage = CType(iImage.XOR.Length, UInt32)
        ' Example for 16 by 16 at 24bpp: XOR is 16 rows of 48 bytes, 768, so BytesInRes is 40 + 0
        ' + 768 plus the mask length.
        iHead.Entries(0).BytesInRes = CType(iImage.Header.biSize + iImage.Colors.Length * RGBQUAD.Size + iImage.XOR.Length + iImage.AND.Length, UInt32)


        Using writer = New BinaryWriter(File.Create(filename))
            iHead.Save(writer)
            iImage.Save(writer)
            writer.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Copies the locked pixel rows, stride padding included, into a byte array in reverse row
    ''' order, giving the bottom-up layout of bitmap data with positive height.
    ''' </summary>
    Private Shared Function CreateBitmapBuffer(ByVal bmSource As Bitmap) As Byte()
        Dim bmpData = bmSource.LockBits(New Rectangle(0, 0, bmSource.Width, bmSource.Height), ImageLockMode.[ReadOnly], bmSource.PixelFormat)
        Dim arr = New Byte((Math.Abs(bmpData.Stride) * bmpData.Height) - 1) {}
        Dim h = bmpData.Height
        Dim w = Math.Abs(bmpData.Stride)
        For y = 0 To h - 1
            For x = 0 To w - 1
                Dim arrIndex = x + y * bmpData.Stride
                ' Example with 16 rows: source row 0 lands at array row 15, starting at byte 15 *
                ' w.
                Dim matrixIndex = x + (h - 1 - y) * w
                Dim v = Marshal.ReadByte(bmpData.Scan0, arrIndex)
                arr(matrixIndex) = v
            Next
        Next
        bmSource.UnlockBits(bmpData)
        Return arr
    End Function

    ''' <summary>
    ''' Draws img into a size by size square and wraps the bitmap's HICON in an Icon; with
    ''' keepAspectRatio and a non-square image, the longer side fills size and the shorter one is
    ''' centered.
    ''' </summary>
    Public Shared Function MakeIcon(ByVal img As Image, ByVal size As Integer, ByVal keepAspectRatio As Boolean) As Icon
        Dim Bitmap As Bitmap = New Bitmap(size, size)
        Dim Graphic As Graphics = Graphics.FromImage(Bitmap)
        Dim X As Integer
        Dim Y As Integer
        Dim Width As Integer
        Dim Height As Integer
        If keepAspectRatio = False OrElse img.Height = img.Width Then
            X = 0
            Y = 0
            Width = size
            Height = size
        Else
            Dim ratio As Single = CSng(img.Width) / CSng(img.Height)
            ' Example: a 200 by 100 image at size 32 has ratio 2, so it is drawn 32 by 16 at Y =
            ' (32 - 16) \ 2 = 8.
            If ratio > 1 Then
                Width = size
                Height = CInt(Math.Truncate((size / ratio)))
                X = 0
                Y = (size - Height) \ 2
            Else
                Width = CInt(Math.Truncate((size * ratio)))
                Height = size
                Y = 0
                X = (size - Width) \ 2
            End If
        End If

        Graphic.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        Graphic.DrawImage(img, X, Y, Width, Height)
        Graphic.Flush()
        Graphic.Dispose()
        Return System.Drawing.Icon.FromHandle(Bitmap.GetHicon())
    End Function

    ''' <summary>
    ''' Stretches the icon over a size by size ARGB bitmap, so transparency is kept.
    ''' </summary>
    Public Shared Function MakeImage(ByVal Icon As Icon, ByVal size As Integer) As Image
        Dim Bitmap As Bitmap = New Bitmap(size, size, PixelFormat.Format32bppArgb)
        Dim Graphic As Graphics = Graphics.FromImage(Bitmap)
        Dim Rectangle As Rectangle = New Rectangle(0, 0, size, size)
        Graphic.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        Graphic.DrawIcon(Icon, Rectangle)
        Graphic.Flush()
        Graphic.Dispose()
        Return Bitmap
    End Function

    ''' <summary>
    ''' The 24bpp RGB target has no alpha channel, so transparency in the source is not carried
    ''' over.
    ''' </summary>
    Public Shared Function CopyBitmap(ByVal Bitmap As Bitmap, ByVal size As Integer) As Bitmap
        Dim newBitmap As Bitmap = New Bitmap(size, size, PixelFormat.Format24bppRgb)
        Dim graphic As Graphics = Graphics.FromImage(newBitmap)
        Dim destRect As Rectangle = New Rectangle(0, 0, size, size)
        graphic.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        graphic.DrawImage(Bitmap, destRect)
        graphic.Flush()
        graphic.Dispose()
        Return newBitmap
    End Function
End Class
End Namespace
