' Carries out the IElevatedOperations registry and process work directly in the current process.
' It resets a file extension's per-user UserChoice key, deletes a per-user key tree, and starts a
' program through Shell.ExecuteProcess. RemoteOperations forwards its registry calls to an
' instance of this class.
Imports System.IO
Imports Microsoft.Win32
Imports peldeVio.Utility
Imports System.Windows.Forms
Imports System.Security
Imports System.Security.AccessControl


Public Class LocalOperations
	Implements IElevatedOperations

	Private Const KEY_SOFTWARE_EXPLORER_FILE_EXTS As String = "Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts"

	''' <summary>
	''' For ext "txt" the key is FileExts\.txt\UserChoice under HKEY_CURRENT_USER. If that key
	''' exists, the current user gets full control on it and its progid is set to className when
	''' different; the key is then deleted and recreated with ProgId "Applications\" plus className.
	''' Returns True also when the key is absent, and any exception gives False.
	''' </summary>
	Public Function ChangeUserChoice(ByVal ext As String, ByVal className As String) As Boolean Implements IElevatedOperations.ChangeUserChoice

		Dim UserChoiceRegKey As RegistryKey
		Dim sRegUserChoice As String = KEY_SOFTWARE_EXPLORER_FILE_EXTS & "\." & ext & "\UserChoice"
		Dim user As String = Environment.UserDomainName & "\" & Environment.UserName

		Try
			' Opened with ChangePermissions so that the access rule below can be written back to
			' the key.
			UserChoiceRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sRegUserChoice, RegistryKeyPermissionCheck.ReadWriteSubTree, RegistryRights.ChangePermissions Or RegistryRights.QueryValues Or RegistryRights.ReadPermissions Or RegistryRights.EnumerateSubKeys Or RegistryRights.Notify)

			If Not UserChoiceRegKey Is Nothing Then
				Dim regSecurity As RegistrySecurity = UserChoiceRegKey.GetAccessControl(AccessControlSections.All)

				Dim revoke As RegistryAccessRule = New RegistryAccessRule(user, RegistryRights.FullControl, InheritanceFlags.ContainerInherit, PropagationFlags.None, AccessControlType.Allow)
				regSecurity.ResetAccessRule(revoke)
				UserChoiceRegKey.SetAccessControl(regSecurity)


				Dim val As Object = UserChoiceRegKey.GetValue("progid")
				If (val Is Nothing OrElse val.ToString <> className) Then
					UserChoiceRegKey.Close()
					' Reopened writable, after the access change, because the first handle
					' requested no right to set values.
					UserChoiceRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sRegUserChoice, True)
					UserChoiceRegKey.SetValue("progid", className)
				End If
				UserChoiceRegKey.Close()

				Using RegFileKey As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(KEY_SOFTWARE_EXPLORER_FILE_EXTS & "\." & ext)
					If Not RegFileKey Is Nothing Then
						RegFileKey.DeleteSubKey("UserChoice", False)
						Using NewUserChoiceKey As RegistryKey = RegFileKey.CreateSubKey("UserChoice")
							NewUserChoiceKey.SetValue("ProgId", "Applications\" & className)
						End Using
					End If
				End Using
			End If
			Return True
		Catch ex As UnauthorizedAccessException
			Return False
		Catch ex As SecurityException
			Return False
		Catch ex As Exception
			Return False
		End Try

	End Function

	Public Sub SilentDeleteSubKeyTree(ByVal sKeyDestination As String) Implements IElevatedOperations.SilentDeleteSubKeyTree

		' Opened only to test whether the key exists; when it is missing, the method has no
		' effect.
		Dim KeyDestination As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sKeyDestination)
		If Not KeyDestination Is Nothing Then
			KeyDestination.Close()
			Try
				Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(sKeyDestination)
			Catch ex As ArgumentException
				'sometimes there aren't sub keys
			End Try
		End If

	End Sub

	Public Function ExecuteProcess(ByVal Exedir As String, ByVal Parameter As String, ByVal WorkDir As String, Optional ByVal WindowState As FormWindowState = FormWindowState.Normal) As Boolean Implements IElevatedOperations.ExecuteProcess
		' Passes True where RemoteOperations passes False for the same Shell.ExecuteProcess
		' argument.
		Return Shell.ExecuteProcess(Exedir, Parameter, WorkDir, WindowState, True, ProcessWindowStyle.Normal)
	End Function

	''' <summary>
	''' Does nothing in-process, whereas RemoteOperations.Terminate exits its application.
	''' </summary>
	Public Sub Terminate() Implements IElevatedOperations.Terminate

	End Sub
End Class
