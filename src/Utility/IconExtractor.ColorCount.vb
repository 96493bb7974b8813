Namespace Utility
Partial Public Class IconExtractor

    ''' <summary>
    ''' The number of colours of a palette image, as the ColorCount of an icon entry wants it: 2 for
    ''' a 1-bit image, 16 for a 4-bit one.
    ''' </summary>
    Private Shared Function getColorCount(ByVal bmp As Bitmap) As Byte
        Return CType(bmp.Palette.Entries.Length, Byte)
    End Function

End Class
End Namespace
