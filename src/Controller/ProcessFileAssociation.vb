Imports Microsoft.Win32
Imports System.IO
Imports peldeVio.Data.Config

Namespace Controller
    ''' <summary>
    ''' While associations are active, the programs of the [Associations] and [alternative]
    ''' sections and the mailto, http and ftp commands are registered in the current user's
    ''' classes. Before a key is first written it is copied under KEY_BACKUP, whose values name
    ''' the copied keys; restoring a key puts its copy back (or removes the key if it did not exist)
    ''' and drops the copy. OnStop restores every copied key.
    ''' </summary>
    Public Class ProcessFileAssociation

        Private Const KEY_CLASSES As String = "Software\Classes\"
        Private Const KEY_USER_CHOICE As String = "Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts\.{0}\UserChoice"
        Private Const KEY_BACKUP As String = "Software\peldeVio\AssociationsBackup"

        Private Shared m_Active As Boolean = False

        ''' <summary>
        ''' The registry work runs in this process, not through ElevatedOperations: Mono keeps the
        ''' registry in a store of each process's own, so a listener's changes would not be seen here.
        ''' </summary>
        Private Shared ReadOnly m_Operations As IElevatedOperations = New LocalOperations()

        Public Shared Sub OnStart(ByVal notify As Boolean)
            If Not COptions.DebugAssociationOff Then
                m_Active = True

                For Each ext As String In COptions.AssociatedExtension
                    Associate(ext, COptions.AssociatedProgram(ext), False)
                Next
                For Each ext As String In COptions.AssociatedExtensionAlt
                    Associate(ext, COptions.AssociatedProgramAlt(ext), True)
                Next

                If Not String.IsNullOrEmpty(COptions.Mailto) Then
                    RegisterProtocol(ProtocolNames.MAILTO, COptions.MailtoCurrentCommand)
                End If
                ' http and https share one entry, as in frmProgram.
                If Not String.IsNullOrEmpty(COptions.HTTP) Then
                    RegisterProtocol(ProtocolNames.HTTP, COptions.HTTPCurrentCommand)
                    RegisterProtocol(ProtocolNames.HTTPS, COptions.HTTPCurrentCommand)
                End If
                If Not String.IsNullOrEmpty(COptions.FTP) Then
                    RegisterProtocol(ProtocolNames.FTP, COptions.FTPCurrentCommand)
                End If
            End If

            ChangesMediator.Istance.AssociationChanged(m_Active, notify)
        End Sub

        Public Shared Sub OnStop(ByVal notify As Boolean)
            m_Active = False

            ' Every key written since the start is put back, also those the options no longer list.
            Dim sKeys() As String = New String() {}
            Using oBackup As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(KEY_BACKUP)
                If oBackup IsNot Nothing Then
                    sKeys = oBackup.GetValueNames()
                End If
            End Using
            For Each sKey As String In sKeys
                RestoreKey(sKey)
            Next
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(KEY_BACKUP, False)

            ChangesMediator.Istance.AssociationChanged(False, notify)
        End Sub

        ''' <summary>
        ''' The program is registered as Applications\exe name. The primary one becomes the
        ''' extension's default and its user choice; an alternative one is only added to the
        ''' extension's Open With list. Nothing is written while associations are off: OnStart
        ''' reads the options again.
        ''' </summary>
        Public Shared Sub Associate(ByVal ext As String, ByVal pgm As String, ByVal alternate As Boolean)
            If Not m_Active Then Return

            Dim sPgmPath As String = Globals.RelativeToAbsolute(pgm)
            Dim sExeName As String = Path.GetFileName(sPgmPath)
            Dim sApplicationKey As String = KEY_CLASSES & "Applications\" & sExeName
            Dim sExtKey As String = KEY_CLASSES & "." & ext

            BackupKey(sApplicationKey)
            Using oKey As RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sApplicationKey & "\shell\open\command")
                oKey.SetValue("", String.Format("""{0}"" ""%1""", sPgmPath))
            End Using

            BackupKey(sExtKey)
            Using oKey As RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sExtKey)
                If alternate Then
                    oKey.CreateSubKey("OpenWithList\" & sExeName).Close()
                Else
                    oKey.SetValue("", "Applications\" & sExeName)
                End If
            End Using

            If Not alternate Then
                BackupKey(String.Format(KEY_USER_CHOICE, ext))
                m_Operations.ChangeUserChoice(ext, sExeName)
            End If
        End Sub

        ''' <summary>
        ''' Puts back the extension's keys as they were before the first change; nothing is
        ''' registered again.
        ''' </summary>
        Public Shared Sub DeAssociate(ByVal ext As String)
            RestoreKey(KEY_CLASSES & "." & ext)
            RestoreKey(String.Format(KEY_USER_CHOICE, ext))
        End Sub

        ''' <summary>
        ''' "$ASuite" in the command stands for the suite's folder, as in the options.
        ''' </summary>
        Public Shared Sub RegisterProtocol(ByVal name As String, ByVal command As String)
            If Not m_Active Then Return

            Dim sKey As String = KEY_CLASSES & name
            BackupKey(sKey)
            Using oKey As RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sKey)
                oKey.SetValue("", "URL:" & name)
                oKey.SetValue("URL Protocol", "")
                Using oCommand As RegistryKey = oKey.CreateSubKey("shell\open\command")
                    oCommand.SetValue("", command.Replace("$ASuite", Globals.CurrentDir))
                End Using
            End Using
        End Sub

        Public Shared Sub RestoreProtocol(ByVal name As String)
            RestoreKey(KEY_CLASSES & name)
        End Sub

        ''' <summary>
        ''' Only the first copy is kept: it holds the key as it was before any change of ours. A key
        ''' that did not exist leaves an empty copy.
        ''' </summary>
        Private Shared Sub BackupKey(ByVal sKey As String)
            Using oBackup As RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KEY_BACKUP)
                If oBackup.GetValue(sKey) IsNot Nothing Then Return

                Using oCopy As RegistryKey = oBackup.CreateSubKey(sKey)
                    Using oSource As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sKey)
                        If oSource IsNot Nothing Then
                            Utility.Registry.CopyTree(oSource, oCopy)
                        End If
                    End Using
                End Using
                oBackup.SetValue(sKey, "")
            End Using
        End Sub

        Private Shared Sub RestoreKey(ByVal sKey As String)
            Using oBackup As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(KEY_BACKUP, True)
                If oBackup Is Nothing OrElse oBackup.GetValue(sKey) Is Nothing Then Return

                m_Operations.SilentDeleteSubKeyTree(sKey)
                Using oCopy As RegistryKey = oBackup.OpenSubKey(sKey)
                    If oCopy.ValueCount > 0 OrElse oCopy.SubKeyCount > 0 Then
                        Using oKey As RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sKey)
                            Utility.Registry.CopyTree(oCopy, oKey)
                        End Using
                    End If
                End Using
                oBackup.DeleteSubKeyTree(sKey)
                oBackup.DeleteValue(sKey)
            End Using
        End Sub

    End Class
End Namespace
