Imports System.Text.RegularExpressions

Namespace Utility

    Public NotInheritable Class Validation

        ''' <summary>
        ''' Only the prefix is checked, ignoring case. Nothing makes ToLower throw, which returns
        ''' False.
        ''' </summary>
        Public Shared Function IsValidUri(ByVal uri As String) As Boolean
            Try
                uri = uri.ToLower

                Return uri.StartsWith("http://") OrElse _
                    uri.StartsWith("https://") OrElse _
                    uri.StartsWith("www.")
            Catch ex As Exception
                Return False
            End Try
            
        End Function

        Public Shared Function IsValidPath(ByVal path As String) As Boolean
            ' Needs "X:" or "\" then "\" or "\name" segments. "C:\" and "C:\a\b.txt" match,
            ' "C:\a\" does not. Where "/" separates folders (Mono on Linux) a path from the root is
            ' checked as one on a drive: "/home/a/b.txt" as "C:\home\a\b.txt".
            Dim osObjectPattern As New Regex("^(([a-zA-Z]\:)|(\\))(\\{1}|((\\{1})[^\\]([^/:*?<>""|]*))+)$")
            If IO.Path.DirectorySeparatorChar = "/"c AndAlso path.StartsWith("/") Then path = "C:" & path.Replace("/"c, "\"c)

            Return osObjectPattern.IsMatch(path)
        End Function

    End Class

End Namespace
