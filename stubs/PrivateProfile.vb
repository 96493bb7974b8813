' Stands in for kernel32's GetPrivateProfileString and WritePrivateProfileString, the Windows
' profile (INI file) functions that IniFile calls. Files are read as UTF-8 (a byte order mark
' for UTF-16 is honoured) and written as UTF-8 with CRLF line ends. A relative path is taken
' against the current directory.
Imports System.IO

Namespace Utility
	Friend Module PrivateProfile

		#Region " Variables "

			' One lock for every file, as Windows serialises all profile access.
			Private oProfileLock As New Object
			Private oEncoding As New System.Text.UTF8Encoding(False)

		#End Region

		#Region " Functions "

			''' <summary>
			''' lpReturnedString is ByRef where the Declare had ByVal: VB handed the String buffer to
			''' the DLL to be filled in place, which a managed function can only do by reference. The
			''' text and its null terminator overwrite the start of the buffer.
			''' </summary>
			Public Function GetPrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByRef lpReturnedString As String, ByVal nSize As Int32, ByVal lpFileName As String) As Int32
				Dim sResult As String = Nothing
				Dim nLen As Integer

				SyncLock (oProfileLock)
					Dim lsLines As List(Of String) = ReadLines(lpFileName)
					Dim nSection As Integer = FindSection(lsLines, lpApplicationName)

					If lpKeyName Is Nothing Then
						' Every key name of the section, each followed by a null character.
						sResult = ""
						If nSection >= 0 Then
							For nLine As Integer = nSection + 1 To SectionEnd(lsLines, nSection) - 1
								Dim sName As String = KeyName(lsLines(nLine))
								If sName IsNot Nothing Then sResult &= sName & vbNullChar
							Next
						End If
						nLen = Len(sResult)
						' A list too long is cut to nSize - 2 characters and ends with two nulls.
						If nLen > nSize - 1 Then
							sResult = Left(sResult, nSize - 2) & vbNullChar
							nLen = nSize - 2
						End If
					Else
						Dim nKey As Integer = FindKey(lsLines, nSection, lpKeyName)
						If nKey >= 0 Then
							sResult = KeyValue(lsLines(nKey))
						ElseIf lpDefault IsNot Nothing Then
							sResult = lpDefault
						Else
							sResult = ""
						End If
						sResult = Left(sResult, nSize - 1)
						nLen = Len(sResult)
					End If
				End SyncLock

				sResult &= vbNullChar
				lpReturnedString = sResult & Mid(lpReturnedString, Len(sResult) + 1)
				Return nLen
			End Function

			''' <summary>
			''' A Nothing lpString deletes the key, a Nothing lpKeyName the whole section. A missing
			''' file is created by the first write; 0 is returned when the file cannot be written.
			''' </summary>
			Public Function WritePrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Int32
				SyncLock (oProfileLock)
					Try
						Dim lsLines As List(Of String) = ReadLines(lpFileName)
						Dim nSection As Integer = FindSection(lsLines, lpApplicationName)

						If lpKeyName Is Nothing Then
							If nSection < 0 Then Return 1
							lsLines.RemoveRange(nSection, SectionEnd(lsLines, nSection) - nSection)
						ElseIf lpString Is Nothing Then
							Dim nKey As Integer = FindKey(lsLines, nSection, lpKeyName)
							If nKey < 0 Then Return 1
							lsLines.RemoveAt(nKey)
						ElseIf nSection < 0 Then
							lsLines.Add("[" & lpApplicationName & "]")
							lsLines.Add(lpKeyName & "=" & lpString)
						Else
							Dim nKey As Integer = FindKey(lsLines, nSection, lpKeyName)
							If nKey >= 0 Then
								lsLines(nKey) = lpKeyName & "=" & lpString
							Else
								' A new key goes after the last non-blank line of its section.
								Dim nInsert As Integer = SectionEnd(lsLines, nSection)
								Do While nInsert - 1 > nSection AndAlso lsLines(nInsert - 1).Trim() = ""
									nInsert -= 1
								Loop
								lsLines.Insert(nInsert, lpKeyName & "=" & lpString)
							End If
						End If

						File.WriteAllText(lpFileName, String.Concat(lsLines.ConvertAll(Function(s) s & vbCrLf)), oEncoding)
						Return 1
					Catch ex As Exception
						Return 0
					End Try
				End SyncLock
			End Function

		#End Region

		#Region " Private Methods "

			Private Function ReadLines(ByVal sFileName As String) As List(Of String)
				If File.Exists(sFileName) Then
					Return New List(Of String)(File.ReadAllLines(sFileName, oEncoding))
				End If
				Return New List(Of String)
			End Function

			''' <summary>
			''' Index of the first "[name]" line matching without regard to letter case, or -1.
			''' </summary>
			Private Function FindSection(ByVal lsLines As List(Of String), ByVal sSection As String) As Integer
				For nLine As Integer = 0 To lsLines.Count - 1
					Dim sLine As String = lsLines(nLine).Trim()
					Dim nEnd As Integer = sLine.IndexOf("]"c)
					If sLine.StartsWith("[") AndAlso nEnd > 0 AndAlso String.Equals(sLine.Substring(1, nEnd - 1).Trim(), sSection, StringComparison.OrdinalIgnoreCase) Then
						Return nLine
					End If
				Next
				Return -1
			End Function

			''' <summary>
			''' Index of the next section's header line, or the line count.
			''' </summary>
			Private Function SectionEnd(ByVal lsLines As List(Of String), ByVal nSection As Integer) As Integer
				For nLine As Integer = nSection + 1 To lsLines.Count - 1
					If lsLines(nLine).TrimStart().StartsWith("[") Then
						Return nLine
					End If
				Next
				Return lsLines.Count
			End Function

			Private Function FindKey(ByVal lsLines As List(Of String), ByVal nSection As Integer, ByVal sKey As String) As Integer
				If nSection >= 0 Then
					For nLine As Integer = nSection + 1 To SectionEnd(lsLines, nSection) - 1
						If String.Equals(KeyName(lsLines(nLine)), sKey, StringComparison.OrdinalIgnoreCase) Then
							Return nLine
						End If
					Next
				End If
				Return -1
			End Function

			''' <summary>
			''' The trimmed text before the first "="; Nothing for comment lines and lines without "=".
			''' </summary>
			Private Function KeyName(ByVal sLine As String) As String
				Dim nEqual As Integer = sLine.IndexOf("="c)
				If nEqual < 0 OrElse sLine.TrimStart().StartsWith(";") Then
					Return Nothing
				End If
				Return sLine.Substring(0, nEqual).Trim()
			End Function

			''' <summary>
			''' The trimmed text after the first "=", without a pair of enclosing single or double
			''' quotation marks.
			''' </summary>
			Private Function KeyValue(ByVal sLine As String) As String
				Dim sValue As String = sLine.Substring(sLine.IndexOf("="c) + 1).Trim()
				If sValue.Length >= 2 AndAlso (sValue(0) = """"c OrElse sValue(0) = "'"c) AndAlso sValue(sValue.Length - 1) = sValue(0) Then
					sValue = sValue.Substring(1, sValue.Length - 2)
				End If
				Return sValue
			End Function

		#End Region

	End Module
End Namespace
