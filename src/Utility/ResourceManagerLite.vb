' Localises Windows Forms by reflection. ManageResource reads the current language INI section
' named after the form, splits each "object.Property" key, finds the form's field "_object" and
' assigns the stored string to that property. When CreateDefaultINI is true, it first harvests the
' form's caption and the Text, ToolTipText and HeaderText of its controls, plus any registered
' custom properties, into a default-language INI. GetString reads global strings from the
' "Global.Resources" section. Both IniFile objects and the custom property map are shared state
' created in the shared constructor.
Imports System.Reflection
Imports peldeVio.Utility.Window

Namespace Utility
	Public Class ResourceManagerLite
		''' <summary>
		''' Maps a runtime type name (Type.Name, e.g. "NumericUpDown") to extra property names to
		''' harvest. Callers fill it through CustomProperties.
		''' </summary>
		Private Shared m_CustomProperties As Dictionary(Of String, List(Of String))
		Private Shared m_CreateDefaultINI As Boolean

		Shared Sub New()
			m_CreateDefaultINI = False
			' Default-language file that CreateResources and the CreateDefaultINI setter write
			' harvested strings into.
			oIniDefaultLanguage = New IniFile("prisania\User\prisania_launcher\Lang\prisaNia.Default.ini")
			' Current language file. It keeps this empty name until CurrentLanguageFile is set.
			oIniFile = New IniFile("")
			m_CustomProperties = New Dictionary(Of String, List(Of String))
		End Sub

		Public Shared Property CurrentLanguageFile() As String
			Get
				Return oIniFile.FileName
			End Get
			Set(ByVal value As String)
				oIniFile.FileName = value
			End Set
		End Property
		Public Shared Sub ManageResource(ByVal f As Form)
			If m_CreateDefaultINI Then
				CreateResources(f)
			End If

			For Each key As String In oIniFile.GetKeys(f.Name)
				' "btnOk.Text" splits into "btnOk" and "Text". A key with no dot leaves infos(1)
				' out of range, which the Try below catches and logs when the object exists.
				Dim infos = key.Split(New Char() {"."c})

				Dim oobj = GetObjectByName(f, infos(0))

				If oobj IsNot Nothing Then
					Try
						SetProperty(oobj, infos(1), oIniFile(f.Name, key))
					Catch e As Exception
						Message.WriteLineLog(String.Format("Resources: Unable to set '{0}' = '{1}' on form: '{2}'", key, oIniFile(f.Name, key), f.Name))
					End Try
				ElseIf infos(0) = "$" & f.Name Then
					f.Text = oIniFile(f.Name, key)
				Else
					Message.WriteLineLog(String.Format("Resources: Object '{0}.{1}' not found", f.Name, key))
				End If
			Next
		End Sub

		Private Shared Sub CreateResources(ByVal f As Form)
			' Stored in section f.Name, e.g. key "$MainForm.Text" for a form named MainForm.
			oIniDefaultLanguage(f.Name, "$" & f.Name & ".Text") = f.Text
			ExploreFields(f)
		End Sub

		Private Shared Sub ExploreFields(ByVal f As Form)
			Const BF As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

			Dim cts As FieldInfo() = f.GetType.GetFields(BF)

			For Each p As FieldInfo In cts
				' Drops the first character of designer backing fields such as "_btnOk".
				' GetObjectByName adds the underscore back, so fields not named that way resolve
				' to Nothing and are skipped.
				Dim sobjName = p.Name.Substring(1)

				Dim oObj = GetObjectByName(f, sobjName)
				If oObj Is Nothing Then
					Continue For
				End If

				' Only controls, tool strip items, context menus and column types are harvested.
				' Other fields, such as components or plain data, are ignored.
				If TypeOf oObj Is Control Then
					SerializeStringProperties(f, oObj, sobjName)
				ElseIf TypeOf oObj Is ToolStripItem Then
					SerializeStringProperties(f, oObj, sobjName)
				ElseIf TypeOf oObj Is ContextMenuStrip Then
					SerializeStringProperties(f, oObj, sobjName)
				ElseIf TypeOf oObj Is ColumnHeader OrElse TypeOf oObj Is DataGridViewTextBoxColumn Then
					SerializeStringProperties(f, oObj, sobjName)
				End If
			Next
		End Sub

		Private Shared Sub SerializeStringProperties(ByVal f As Form, ByVal value As Object, ByVal objName As String)
			Dim myType = value.GetType

			' A lookup is skipped when the type lacks the property, so a Button contributes only
			' Text, while a DataGridViewTextBoxColumn can add HeaderText and ToolTipText.
			SerializeSingleProperty(f.Name, value, objName, myType, "Text")
			SerializeSingleProperty(f.Name, value, objName, myType, "ToolTipText")
			SerializeSingleProperty(f.Name, value, objName, myType, "HeaderText")

			' Uses the exact runtime type name, so a registration under a base class name does not
			' apply to derived types.
			Dim sTypeName = value.GetType.Name
			If m_CustomProperties.ContainsKey(sTypeName) Then
				For Each myKey In m_CustomProperties.Item(sTypeName)
					SerializeSingleProperty(f.Name, value, objName, myType, myKey)
				Next
			End If
		End Sub

		Private Shared Sub SerializeSingleProperty(ByVal FormName As String, ByVal myObject As Object, ByVal objName As String, ByVal typeObject As Type, ByVal PropertyName As String)
			Dim pinfo = myObject.GetType.GetProperty(PropertyName)
			If pinfo IsNot Nothing Then
				Dim oval = typeObject.GetProperty(PropertyName).GetValue(myObject, Nothing)

				' Null and empty values are not written, so keys exist only for non-empty text.
				If oval IsNot Nothing AndAlso Not String.IsNullOrEmpty(oval.ToString) Then
					Dim s = oval.ToString
					' The values "...." and "X" are left out; every other string is written as key
					' "objName.PropertyName".
					Select Case s
						Case "...."
						Case "X"

						Case Else
							oIniDefaultLanguage(FormName, objName & "." & PropertyName) = s
					End Select
				End If
			End If
		End Sub

		''' <summary>
		''' Assigns the INI string directly. A property that is missing is ignored, while one that
		''' cannot take a String raises an exception that ManageResource catches and logs.
		''' </summary>
		Private Shared Sub SetProperty(ByVal myObject As Object, ByVal PropertyName As String, ByVal Value As Object)
			Dim pinfo = myObject.GetType().GetProperty(PropertyName)

			If pinfo IsNot Nothing Then
				pinfo.SetValue(myObject, Value, Nothing)
			End If
		End Sub

		Private Shared Function GetObjectByName(ByVal f As Form, ByVal CtrlName As String) As Object
			' IgnoreCase lets an INI key "BTNOK.Text" find the field "_btnOk".
			Const BF As BindingFlags = BindingFlags.IgnoreCase Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

			Dim pinfo = f.GetType.GetField("_" & CtrlName, BF)
			If pinfo Is Nothing Then
				Return Nothing
			End If

			Return pinfo.GetValue(f)
		End Function

		Public Shared Function GetString(ByVal name As String, ByVal defaultValue As String) As String
			Return oIniFile("Global.Resources", name, defaultValue)

		End Function

		Private Shared oIniDefaultLanguage As IniFile
		Private Shared oIniFile As IniFile

		Public Shared Property CreateDefaultINI() As Boolean
			Get
				Return m_CreateDefaultINI
			End Get
			'Start INI Creator
			Set(ByVal value As Boolean)
				m_CreateDefaultINI = value

				' Setting true copies every public shared property of MyResources into the default
				' file's "Global.Resources" section, the same section GetString reads. Setting
				' false writes nothing.
				If value Then
					Dim rm As Type = GetType(MyResources)
					Dim cts As PropertyInfo() = rm.GetProperties(BindingFlags.Static Or BindingFlags.Public)

					For Each p As PropertyInfo In cts
						oIniDefaultLanguage("Global.Resources", p.Name) = p.GetValue(rm, Nothing).ToString
					Next
				End If
			End Set
		End Property

		''' <summary>
		''' Entries added here take effect on harvesting during ManageResource while
		''' CreateDefaultINI is true.
		''' </summary>
		Public Shared ReadOnly Property CustomProperties() As Dictionary(Of String, List(Of String))
			Get
				Return m_CustomProperties
			End Get
		End Property

	End Class
End Namespace
