' Copies bytes to a file on disk, either from a resource embedded in the running assembly or from
' a byte array the caller already holds. The resource overload matches names by a case-insensitive
' substring test and writes only the first resource that matches.
Imports System.Reflection
Imports System.IO

Namespace Utility
	Public Class EmbeddedFile
		Public Shared Sub SaveToDisk(ByVal sResourceName As String, ByVal fileName As String)
			Dim _assembly As Assembly = Assembly.GetExecutingAssembly()
			Dim _resources As String() = _assembly.GetManifestResourceNames()

			For Each _resource As String In _resources
				' Substring test ignoring case: "logo.png" matches "App.Images.Logo.png". When
				' several names contain it, manifest order decides which one is saved, and with no
				' match no file is written.
				If _resource.ToLower.IndexOf(sResourceName.ToLower) <> -1 Then
					Using resourceStream As Stream = _assembly.GetManifestResourceStream(_resource)
						If resourceStream IsNot Nothing Then
							Using binaryReader As New BinaryReader(resourceStream)
								' FileMode.Create replaces any existing file at fileName.
								Using fileStream As New FileStream(fileName, FileMode.Create)
									Using binaryWriter As New BinaryWriter(fileStream)
										Dim _buffer As Byte() = binaryReader.ReadBytes(CInt(resourceStream.Length))
										binaryWriter.Write(_buffer)
									End Using
								End Using
							End Using
						End If
					End Using
					Exit For
				End If
			Next
		End Sub
		''' <summary>
		''' Writes the buffer unchanged; File.Create truncates any existing file.
		''' </summary>
		Public Shared Sub SaveToDisk(ByVal aResourceBuffer As Byte(), ByVal fileName As String)
			Using _writer As New BinaryWriter(File.Create(fileName))
				_writer.Write(aResourceBuffer)
				_writer.Close()
			End Using
		End Sub
	End Class
End Namespace
