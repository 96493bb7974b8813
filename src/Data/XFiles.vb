' Static helpers that read and write settings in an X-software item's own ini file, the one named
' by MenuItem.ConfigFileName. Each access first requires that the item is X software
' (ArgumentException otherwise) and that the ini file exists (XfilesException otherwise), then
' points a shared IniFile at it. Read failures give an empty string, while write failures raise
' ApplicationException, unlike MenuItem's own helpers, which absorb write errors.
Imports System.IO
Imports peldeVio.Utility
Imports peldeVio.Data.Mnu

Namespace Data

    Public Class XFiles

        ''' <summary>
        ''' Separate from MenuItem's shared IniFile; FileName is reassigned before every access.
        ''' </summary>
        Private Shared oIniFile As IniFile = New IniFile("")

        ' ----------------------------------------------------------------------------
        Public Shared ReadOnly Property AppName(oMenuItem As MenuItem) As String
            Get
                Return GetExternalParameter(oMenuItem, "Setup", "AppName")
            End Get
        End Property

        Public Shared Property WriteLog(oMenuItem As MenuItem) As Boolean
            Get
                ' For an item that is not X software, the getter throws ArgumentException, while
                ' the setter below silently does nothing; only "true" in any case reads as True.
                Return GetExternalParameter(oMenuItem, "Options", "WriteLog", "false").ToLower = "true"
            End Get
            Set(value As Boolean)
                If oMenuItem.IsXSoftware Then
                    SetExternalParameter(oMenuItem, "Options", "WriteLog", If(value, "true", "false"))
                End If
            End Set
        End Property
        ' ----------------------------------------------------------------------------

        Private Shared Function GetExternalParameter(oMenuItem As MenuItem, section As String, key As String, Optional defaultValue As String = Nothing) As String

            If oMenuItem.IsXSoftware Then

                ' Exception if doesn't exist
                checkIniExist(oMenuItem)

                ' Reached only after the ini file was found, which already needs a non-empty path.
                If Not String.IsNullOrEmpty(oMenuItem.LinkAbsolute) Then
                    Try
                        oIniFile.FileName = oMenuItem.ConfigFileName
                        If IsNothing(defaultValue) Then
                            Return oIniFile(section, key)
                        Else
                            Return oIniFile(section, key, defaultValue)
                        End If

                    Catch ex As Exception
                        Return ""
                    End Try
                Else
                    Return ""
                End If

            Else
                Throw New ArgumentException($"XFiles: {oMenuItem.Text} is not a X-Software!")
            End If

        End Function

        Private Shared Sub SetExternalParameter(oMenuItem As MenuItem, section As String, key As String, Value As String)

            If oMenuItem.IsXSoftware Then

                ' Exception if doesn't exist
                checkIniExist(oMenuItem)

                If Not String.IsNullOrEmpty(oMenuItem.LinkAbsolute) Then
                    Try
                        oIniFile.FileName = oMenuItem.ConfigFileName
                        oIniFile(section, key) = Value
                    Catch ex As Exception
                        Throw New ApplicationException($"XFiles: Unable to set External Parameter")
                    End Try
                Else
                    Throw New ApplicationException($"XFiles: Unable to set External Parameter")
                End If

            Else
                Throw New ArgumentException($"XFiles: {oMenuItem.Text} is not a X-Software!")
            End If

        End Sub

        ''' <summary>
        ''' Tests the same ConfigFileName the callers then open, so the existence check and the
        ''' access agree on the file.
        ''' </summary>
        Private Shared Sub checkIniExist(oMenuItem As MenuItem)
            If Not File.Exists(oMenuItem.ConfigFileName) Then
                Throw New XfilesException(oMenuItem.ConfigFileName + " not found")
            End If
        End Sub

        ''' <summary>
        ''' A distinct type lets callers tell a missing ini file apart from the ApplicationException
        ''' raised by failed writes.
        ''' </summary>
        Public Class XfilesException : Inherits ApplicationException
            Public Sub New(message As String)
                MyBase.New(message)
            End Sub
        End Class

    End Class

End Namespace
