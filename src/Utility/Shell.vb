Imports System.Diagnostics
Imports System.IO

Namespace Utility
	Public Class Shell
		''' <summary>
		''' starts a process
		''' </summary>
		''' <param name="Exedir">executable to start</param>
		''' <param name="Parameter">paramters for starting the process; if no parameters are needed, it can be empty ("")</param>
		''' <param name="WorkDir">set the working directory to the specified path; if no specified working directory is needed, it can be empty ("")</param>
		''' <param name="WindowState">sets the state of the application shown</param>
		''' <param name="AsAdmin">start this process with admin privileges</param>
		''' <returns>if the process could be started or not</returns>
		''' <remarks>You can execute for example with ExecuteProcess("explorer.exe", String.Format("/e,/root,""d:\""", d:\) `opens an explorer to d:\</remarks>
		Public Shared Function ExecuteProcess(ByVal Exedir As String, ByVal Parameter As String, ByVal WorkDir As String, Optional ByVal WindowState As FormWindowState = FormWindowState.Normal, Optional ByVal AsAdmin As Boolean = False, Optional ByVal ProcessWindowStyle As ProcessWindowStyle = ProcessWindowStyle.Normal) As Boolean
			' Any failure is logged through WriteError and reported as False instead of being
			' thrown.
			Try
				Dim processInfo As New ProcessStartInfo

				processInfo.WindowStyle = ProcessWindowStyle

				Try
					' An existing relative path is made absolute against the current directory.
					' Anything else is passed on as given, so the shell can still resolve bare
					' names like "explorer.exe" or folders.
					If File.Exists(Path.GetFullPath(Exedir)) Then
						processInfo.FileName = Path.GetFullPath(Exedir)
					Else
						processInfo.FileName = Exedir
					End If
					' Shell execution is needed both for the "runas" verb and for opening folders.
					processInfo.UseShellExecute = True
				Catch ex As Exception
					processInfo.FileName = Exedir
					processInfo.UseShellExecute = True
				End Try

				If AsAdmin Then
					' If the user declines the elevation prompt, Process.Start throws and the
					' result is False.
					processInfo.Verb = "runas" ' As admin
				Else
					processInfo.Verb = "open" ' As User
				End If

				processInfo.WorkingDirectory = WorkDir
				processInfo.Arguments = Parameter

				' A window style other than Normal, such as Hidden, is kept whatever the window state.
				If ProcessWindowStyle = ProcessWindowStyle.Normal Then
					Select Case WindowState
						Case FormWindowState.Normal
							processInfo.WindowStyle = ProcessWindowStyle.Normal
						Case FormWindowState.Minimized
							processInfo.WindowStyle = ProcessWindowStyle.Minimized
						Case FormWindowState.Maximized
							processInfo.WindowStyle = ProcessWindowStyle.Maximized
					End Select
				End If

				' Under Mono a program's name may not hold "\" (Mono reads each one as a folder), and
				' shell execute never runs the desktop's opener. A .NET program or a script of such a
				' name runs through mono or /bin/sh with its literal name as the first argument; what
				' is not a program (a document, a folder, an address) is handed to xdg-open.
				If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso Not String.IsNullOrEmpty(processInfo.FileName) Then
					Dim sHeader As String = ""
					If File.Exists(processInfo.FileName) Then
						Dim aHeader(1) As Byte
						Using oFile As FileStream = File.OpenRead(processInfo.FileName)
							oFile.Read(aHeader, 0, 2)
						End Using
						sHeader = System.Text.Encoding.ASCII.GetString(aHeader)
					End If
					If sHeader = "MZ" OrElse sHeader = "#!" OrElse sHeader = Chr(127) & "E" Then
						If processInfo.FileName.Contains("\") Then
							processInfo.Arguments = String.Format("""{0}"" {1}", processInfo.FileName, Parameter)
							processInfo.FileName = If(sHeader = "MZ", "mono", "/bin/sh")
							processInfo.UseShellExecute = False
						End If
					Else
						processInfo.Arguments = String.Format("""{0}""", processInfo.FileName)
						processInfo.FileName = "xdg-open"
						processInfo.UseShellExecute = False
					End If
				End If

				Process.Start(processInfo)
				Return True
			Catch ex As Exception
				Message.WriteError(ex)
				Return False
			End Try
		End Function

		Public Shared Function OpenFolder(ByVal sPath As String, Optional ByVal WindowState As FormWindowState = FormWindowState.Normal) As Boolean
			' A folder is opened through the shell's "open" verb.
			Return ExecuteProcess(sPath, "", "", WindowState)
		End Function

		Public Shared Function IsProcessRunning(ByVal name As String) As Boolean
			' The directory and extension are stripped and case is ignored, so "C:\x\App.EXE"
			' matches the process name "app".
			name = Path.GetFileNameWithoutExtension(name).ToLower

			For Each clsProcess As Process In Process.GetProcesses()
				Try
					If name = clsProcess.ProcessName.ToLower Then
						Return True
					End If
				Catch ex As InvalidOperationException
					' The process ended after the list was taken.
				End Try
			Next
			Return False
		End Function

		Public Shared Function DriveExists(ByVal sDrive As String) As Boolean
			Dim d As DriveInfo() = DriveInfo.GetDrives

			For Each myD As DriveInfo In d
				' The comparison is exact and case-sensitive against names like "C:\". Both "C:"
				' and "c:\" fail to match.
				If myD.Name = sDrive Then
					Return True
				End If
			Next
			Return False
		End Function

		Public Shared Function FileSize(ByVal sFilePath As String) As Long
			Dim fi As New FileInfo(sFilePath)

			' Throws if the file does not exist.
			Return fi.Length
		End Function
	End Class
End Namespace
