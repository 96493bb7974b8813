' Reads and writes values in an INI-style file through the private-profile functions, addressing
' each value by section (the Application argument) and key. The string, integer, date and Yes/No
' properties all funnel into GetKey and SetKey, which convert values to and from text, while
' removals and key listing call the profile functions directly. Every file access happens under
' one per-instance lock object, which also guards the reused key-list buffer.
Namespace Utility
	Public Class IniFile

		#Region " Variables "

			Private smFileName As String
			Private oLockObject As New Object
			Private sBuffer As String

		#End Region

		#Region " Constructors "

			''' <summary>
			''' The file need not exist yet; each call passes this path to the profile functions
			''' (stubs/PrivateProfile.vb), which resolve a relative path against the current
			''' directory.
			''' </summary>
			Public Sub New(ByVal FileName As String)
				smFileName = FileName
			End Sub

		#End Region

		#Region " Public Methods "

			Public Sub RemoveKey(ByVal Application As String, ByVal Key As String)
				SyncLock (oLockObject)
					' Passing a null value rather than an empty string follows the profile-string
					' convention for deleting the key instead of storing an empty value.
					WritePrivateProfileString(Application, Key, vbNullString, smFileName)
				End SyncLock
			End Sub

			''' <summary>
			''' A missing key reads as an empty string, because GetKey's default is "".
			''' </summary>
			Default Public Property Key(ByVal sApplication As String, ByVal sKey As String) As String
				Get
					Return GetKey(sApplication, sKey)
				End Get
				Set(ByVal value As String)
					SetKey(sApplication, sKey, value)
				End Set
			End Property

			Default Public ReadOnly Property Key(ByVal sApplication As String, ByVal sKey As String, ByVal sDefault As String) As String
				Get
					Return GetKey(sApplication, sKey, sDefault)
				End Get
			End Property

			Public ReadOnly Property KeyEx(ByVal sApplication As String, ByVal sKey As String, ByVal sDefault As String) As String
				Get
					' The sentinel tells a missing key apart from one stored as empty. When it
					' comes back, the default is written to the file and returned, so the next
					' read finds the key. A key whose stored text is exactly the sentinel is
					' treated the same way.
					Dim sVal As String = GetKey(sApplication, sKey, "§*§*§*§*")
					If sVal = "§*§*§*§*" Then
						Key(sApplication, sKey) = sDefault
						sVal = sDefault
					End If
					Return sVal
				End Get
			End Property

			Public Property KeyInt(ByVal sApplication As String, ByVal sKey As String) As Integer
				Get
					' A missing key yields an empty string, which CInt cannot convert, so this
					' getter throws rather than returning zero.
					Return CInt(GetKey(sApplication, sKey))
				End Get
				Set(ByVal value As Integer)
					SetKey(sApplication, sKey, CStr(value))
				End Set
			End Property

			Public ReadOnly Property KeyInt(ByVal sApplication As String, ByVal sKey As String, ByVal nDefault As Integer) As Integer
				Get
					' The default is passed as text, so a missing key parses back to nDefault;
					' non-numeric stored text still makes CInt throw.
					Return CInt(GetKey(sApplication, sKey, CStr(nDefault)))
				End Get
			End Property

			Public Property KeyDate(ByVal sApplication As String, ByVal sKey As String) As Date
				Get
					Try
						Dim sValue As String = GetKey(sApplication, sKey)
						Dim sVals() As String = Split(sValue, ",")
						' The value holds six comma-separated numbers: year, month, day, hour,
						' minute and second, in the order the setter writes them. A missing key, a
						' short list or a non-number lands in the Catch and returns Nothing, which
						' for Date is its default value.
						Return New Date(CInt(sVals(0)), CInt(sVals(1)), CInt(sVals(2)), CInt(sVals(3)), CInt(sVals(4)), CInt(sVals(5)))
					Catch ex As Exception
						Return Nothing
					End Try
				End Get
				Set(ByVal value As Date)
					SetKey(sApplication, sKey, Format(value, "yyyy,MM,dd,HH,mm,ss"))
				End Set
			End Property

			Public ReadOnly Property KeyDate(ByVal sApplication As String, ByVal sKey As String, ByVal dDefault As Date) As Date
				Get
					' The default goes through the same text format, so a missing key parses back
					' to dDefault; only malformed stored text reaches the Catch.
					Dim sValue As String = GetKey(sApplication, sKey, Format(dDefault, "yyyy,MM,dd,HH,mm,ss"))
					Try
						Dim sVals() As String = Split(sValue, ",")
						Return New Date(CInt(sVals(0)), CInt(sVals(1)), CInt(sVals(2)), CInt(sVals(3)), CInt(sVals(4)), CInt(sVals(5)))
					Catch ex As Exception
						Return dDefault
					End Try
				End Get
			End Property

			Public Property KeyBool(ByVal sApplication As String, ByVal sKey As String) As Boolean
				Get
					' The comparison ignores case, and any text other than "yes", including a
					' missing key, reads as False.
					Return GetKey(sApplication, sKey).ToLower = "yes"
				End Get
				Set(ByVal bVal As Boolean)
					SetKey(sApplication, sKey, If(bVal, "Yes", "No"))
				End Set
			End Property

			Public ReadOnly Property KeyBool(ByVal sApplication As String, ByVal sKey As String, ByVal bDefault As Boolean) As Boolean
				Get
					Dim sBool As String = GetKey(sApplication, sKey, If(bDefault, "Yes", "No"))
					Return (sBool.ToLower = "yes")
				End Get
			End Property

			Public Function GetKeys(ByVal Application As String) As List(Of String)
				Dim lsList As New List(Of String)

				Dim nLen As Integer
				Dim sKeys() As String
				SyncLock (oLockObject)
					' The 20000-character buffer is allocated once and reused, so it is filled and
					' read under the lock. A longer list of key names comes back truncated.
					If Len(sBuffer) = 0 Then
						sBuffer = Space$(20000)
					End If

					' A null key makes the profile function list every key name in the section,
					' separated by null characters. nLen counts the characters written, so Mid
					' keeps only that part of the reused buffer.
					nLen = GetPrivateProfileString(Application, vbNullString, "", sBuffer, Len(sBuffer), smFileName)
					sKeys = Split(Mid(sBuffer, 1, nLen), vbNullChar)
				End SyncLock

				Dim nKey As Integer
				For nKey = LBound(sKeys) To UBound(sKeys)
					' Splitting on the separators leaves empty entries, for example after a
					' trailing null, and they are skipped here.
					If sKeys(nKey) <> "" Then
						lsList.Add(sKeys(nKey))
					End If
				Next

				Return lsList
			End Function

			Public Sub RemoveApplication(ByVal Application As String)
				SyncLock (oLockObject)
					' A null key, as opposed to a null value, asks the profile functions to remove
					' the whole section.
					WritePrivateProfileString(Application, vbNullString, vbNullString, smFileName)
				End SyncLock
			End Sub

		#End Region

		#Region " Properties "

			Public Property FileName() As String
				Get
					Return smFileName
				End Get
				Set(ByVal Value As String)
					' The path is swapped without taking the lock, and each call reads smFileName
					' when it runs, so later calls use the new file.
					smFileName = Value
				End Set
			End Property

		#End Region

		#Region " Private Methods "

			Private Function GetKey(ByVal Application As String, ByVal Key As String, Optional ByVal sDefault As String = "") As String
				SyncLock (oLockObject)
					Dim sTmp As String
					Dim nLen As Integer

					' Values longer than the 255-character buffer come back truncated. Left keeps
					' only the nLen characters the function reports, dropping the unused null
					' padding.
					sTmp = New String(vbNullChar, 255)
					nLen = GetPrivateProfileString(Application, Key, sDefault, sTmp, Len(sTmp), smFileName)
					sTmp = Left(sTmp, nLen)
					GetKey = sTmp
				End SyncLock
			End Function

			Private Sub SetKey(ByVal Application As String, ByVal Key As String, ByVal Value As String)
				SyncLock (oLockObject)
					WritePrivateProfileString(Application, Key, Value, smFileName)
				End SyncLock
			End Sub

		#End Region

	End Class
End Namespace
