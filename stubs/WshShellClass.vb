' Stands in for the Windows Script Host's WshShell COM class (IWshRuntimeLibrary.WshShellClass),
' which Utility.ShortCuts uses to make desktop and Send To shortcuts. There is no COM here:
' CreateShortcut returns a shortcut object whose Save writes the file at FullName as text, one
' "Name=value" line for each field that was set, and whose Load reads such a file back.
Imports System.IO

Namespace Global.IWshRuntimeLibrary
    Public Class WshShellClass
        Implements WshShell

        ''' <summary>
        ''' Any path is accepted here, and the object is always the full shortcut kind. WSH raises
        ''' an error unless the name ends in .lnk or .url, and it gives a URL shortcut object for
        ''' .url.
        ''' </summary>
        Public Function CreateShortcut(ByVal PathLink As String) As Object Implements WshShell.CreateShortcut
            Dim link As New ShortcutFile(PathLink)
            ' As with WSH, an existing shortcut is read first, so the fields not set keep their values.
            If File.Exists(PathLink) Then
                link.Load(PathLink)
            End If
            Return link
        End Function

        Private Class ShortcutFile
            Implements WshShortcut

            Private m_FullName As String
            Private m_Fields As New Dictionary(Of String, String)

            Public Sub New(ByVal PathLink As String)
                m_FullName = PathLink
            End Sub

            Private Property Field(ByVal name As String) As String
                Get
                    If m_Fields.ContainsKey(name) Then
                        Return m_Fields(name)
                    End If
                    Return ""
                End Get
                Set(ByVal value As String)
                    m_Fields(name) = value
                End Set
            End Property

            Public ReadOnly Property FullName() As String Implements IWshShortcut.FullName
                Get
                    Return m_FullName
                End Get
            End Property

            Public Property Arguments() As String Implements IWshShortcut.Arguments
                Get
                    Return Field("Arguments")
                End Get
                Set(ByVal value As String)
                    Field("Arguments") = value
                End Set
            End Property

            Public Property Description() As String Implements IWshShortcut.Description
                Get
                    Return Field("Description")
                End Get
                Set(ByVal value As String)
                    Field("Description") = value
                End Set
            End Property

            Public Property Hotkey() As String Implements IWshShortcut.Hotkey
                Get
                    Return Field("Hotkey")
                End Get
                Set(ByVal value As String)
                    Field("Hotkey") = value
                End Set
            End Property

            Public Property IconLocation() As String Implements IWshShortcut.IconLocation
                Get
                    Return Field("IconLocation")
                End Get
                Set(ByVal value As String)
                    Field("IconLocation") = value
                End Set
            End Property

            Public WriteOnly Property RelativePath() As String Implements IWshShortcut.RelativePath
                Set(ByVal value As String)
                    Field("RelativePath") = value
                End Set
            End Property

            Public Property TargetPath() As String Implements IWshShortcut.TargetPath
                Get
                    Return Field("TargetPath")
                End Get
                Set(ByVal value As String)
                    Field("TargetPath") = value
                End Set
            End Property

            ''' <summary>
            ''' 1, a normal window, until set.
            ''' </summary>
            Public Property WindowStyle() As Integer Implements IWshShortcut.WindowStyle
                Get
                    If String.IsNullOrEmpty(Field("WindowStyle")) Then
                        Return 1
                    End If
                    Return CInt(Field("WindowStyle"))
                End Get
                Set(ByVal value As Integer)
                    Field("WindowStyle") = value.ToString()
                End Set
            End Property

            Public Property WorkingDirectory() As String Implements IWshShortcut.WorkingDirectory
                Get
                    Return Field("WorkingDirectory")
                End Get
                Set(ByVal value As String)
                    Field("WorkingDirectory") = value
                End Set
            End Property

            Public Sub Load(ByVal PathLink As String) Implements IWshShortcut.Load
                m_FullName = PathLink
                m_Fields.Clear()
                For Each sLine As String In File.ReadAllLines(PathLink)
                    Dim nPos As Integer = sLine.IndexOf("="c)
                    If nPos > 0 Then
                        m_Fields(sLine.Substring(0, nPos)) = sLine.Substring(nPos + 1)
                    End If
                Next
            End Sub

            ''' <summary>
            ''' Overwrites the file; a missing folder makes it throw, as WSH fails then too.
            ''' </summary>
            Public Sub Save() Implements IWshShortcut.Save
                Dim lines As New List(Of String)
                For Each kvp As KeyValuePair(Of String, String) In m_Fields
                    lines.Add(kvp.Key & "=" & kvp.Value)
                Next
                File.WriteAllLines(m_FullName, lines.ToArray())
            End Sub
        End Class
    End Class
End Namespace
