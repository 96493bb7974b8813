' Defines URI scheme names as public string constants, without trailing colons.
Namespace Controller
Public Class ProtocolNames

    Public Const MAILTO As String = "mailto"
    Public Const HTTP As String = "http"
    Public Const HTTPS As String = "https"
    Public Const FTP As String = "ftp"

End Class
End Namespace
