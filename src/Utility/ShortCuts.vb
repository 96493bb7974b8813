' Creates, checks and deletes Windows .lnk shortcuts in a special folder through the Windows
' Script Host COM objects. All three methods build the path through ShortCutFileName, so a link
' name with or without ".lnk" maps to the same file. Create and Delete turn any exception into a
' False result instead of throwing.
Imports System.IO
Imports IWshRuntimeLibrary

Namespace Utility
	Public Class ShortCuts
		Public Shared Function CreateShortCut(ByVal nSpecialFolder As Environment.SpecialFolder, ByVal sLinkName As String, ByVal sDescription As String, ByVal sTargetPath As String, Optional ByVal sParameter As String = "", Optional ByVal sWorkingDirectory As String = "", Optional ByVal nWindowStyle As FormWindowState = FormWindowState.Normal, Optional ByVal sIconLocation As String = "") As Boolean
			Try
				Dim wsh As WshShell = New WshShellClass()
				Dim link As IWshShortcut = DirectCast(wsh.CreateShortcut(ShortCutFileName(nSpecialFolder, sLinkName)), IWshShortcut)

				' An empty working directory defaults to the target's folder:
				' "C:\Apps\Tool\tool.exe" gives "C:\Apps\Tool".
				If String.IsNullOrEmpty(sWorkingDirectory) Then
					sWorkingDirectory = Path.GetDirectoryName(sTargetPath)
				End If

				With link
					.TargetPath = sTargetPath
					' The Minimized case uses the raw style value 7; Normal and any other state
					' fall back to normal focus.
					Select Case nWindowStyle
						Case FormWindowState.Minimized
							.WindowStyle = 7
						Case FormWindowState.Maximized
							.WindowStyle = WshWindowStyle.WshMaximizedFocus
						Case Else
							.WindowStyle = WshWindowStyle.WshNormalFocus
					End Select
					.Description = sDescription
					.WorkingDirectory = sWorkingDirectory
					' An empty icon location leaves IconLocation unset on the link.
					If Not String.IsNullOrEmpty(sIconLocation) Then
						.IconLocation = sIconLocation
					End If
					.Arguments = sParameter
					.Save()
				End With

				Return True
			Catch ex As Exception
				' COM, path and save failures are all reported only as False.
				Return False
			End Try
		End Function

		Public Shared Function IsShortCutExists(ByVal nSpecialFolder As Environment.SpecialFolder, ByVal sLinkName As String) As Boolean
			Return File.Exists(ShortCutFileName(nSpecialFolder, sLinkName))
		End Function

		Public Shared Function DeleteShortCut(ByVal nSpecialFolder As Environment.SpecialFolder, ByVal sLinkName As String) As Boolean
			Try
				' File.Delete does not throw for an absent file, so deleting a missing shortcut
				' still returns True.
				File.Delete(ShortCutFileName(nSpecialFolder, sLinkName))
				Return True
			Catch ex As Exception
				Return False
			End Try
		End Function

		Private Shared Function ShortCutFileName(ByVal nSpecialFolder As Environment.SpecialFolder, ByVal sLinkName As String) As String
			' Case-insensitive check: "Game.LNK" is kept, while "Game" becomes "Game.lnk".
			If Not sLinkName.ToLower.EndsWith(".lnk") Then
				sLinkName &= ".lnk"
			End If

			Return Path.Combine(Environment.GetFolderPath(nSpecialFolder), sLinkName)
		End Function
	End Class
End Namespace
