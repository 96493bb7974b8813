' Picks the UI culture at start-up and points ResourceManagerLite at the language INI file for it.
' When the two-letter language differs from the one saved at the previous run, it swaps the
' language-specific INI files of the XDrive folder. OnStart sets the thread culture before it
' builds the file name, so the name follows COptions.Culture when automatic culture is off.
' SwapINI reuses the single shared IniFile by repointing its FileName before each read.
Imports System.Threading
Imports System.Globalization
Imports peldeVio.Utility
Imports peldeVio.Data.Config
Imports System.IO

Namespace Controller
	Public Class CultureController

		Private Shared oIniFile As IniFile = New IniFile("")

		Public Shared Sub OnStart()

			' When automatic culture is on, the thread keeps whatever UI culture it already has.
			If (Not COptions.AutomaticCulture) Then
				Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(COptions.Culture)
			End If

			' Relative path, resolved against the current directory. "it" gives
			' ...\Lang\prisaNia.it.ini.
			Dim fileName As String = String.Format("prisania\User\prisania_launcher\Lang\prisaNia.{0}.ini", GetCurrentCulture())
			Utility.ResourceManagerLite.CurrentLanguageFile = fileName
			Utility.ResourceManagerLite.CreateDefaultINI = COptions.CreateDefaultLanguageFile

			'controllo se è cambiata la lingua configurata
			If (String.IsNullOrEmpty(COptions.PreviousCulture)) Then
			ElseIf (Not (COptions.PreviousCulture = GetCurrentCulture())) Then
				' An empty PreviousCulture, as on a first run, skips the swap; previous "en" with
				' current "it" triggers it.
				ChangeLanguageOfXFile()
			End If

			'modifico la preferenza a quella corrente
			COptions.PreviousCulture = GetCurrentCulture()

		End Sub

		''' <summary>
		''' Two-letter ISO code of the thread's UI culture, for example "it" for it-IT.
		''' </summary>
		Public Shared ReadOnly Property GetCurrentCulture() As String
			Get
				Return Thread.CurrentThread().CurrentUICulture.TwoLetterISOLanguageName
			End Get
		End Property

		Private Shared Sub ChangeLanguageOfXFile()

			'Modifica di file associati a tale lingua nel caso in cui funzionalita' x drive attiva
			If (COptions.ShitMode) Then

				Globals.CreateDirIfNotExist("prisania\XDrive\it\")
				Globals.CreateDirIfNotExist("prisania\XDrive\en\")

				' The "en" folder created above. Only .ini files found there are swapped.
				Dim Files() As String = System.IO.Directory.GetFiles("prisania\XDrive\en\", "*.ini")
				For Each file As String In Files
					Dim sFileName As String = Path.GetFileName(file).ToLower
					If GetCurrentCulture().ToLower = "it" Then
						SwapINI(sFileName, "en", "it")
					Else
						SwapINI(sFileName, "it", "en")
					End If
				Next

			End If

		End Sub

		''' <summary>
		''' First saves the active XDrive copy into the old-language folder if its Ini Locale value
		''' is sOldLang. Then it overwrites the active copy from the new-language folder if that
		''' copy is marked sNewLang. Saving first keeps the active file from being lost by the
		''' overwrite, and each step is skipped when its file is missing.
		''' </summary>
		Private Shared Sub SwapINI(ByVal sFileName As String, ByVal sOldLang As String, ByVal sNewLang As String)

			Dim sFileSource As String = String.Concat("prisania\XDrive\", sFileName)
			Dim sFileNewDest As String = String.Concat("prisania\XDrive\", sOldLang, "\", sFileName)
			Dim sFileOldDest As String = String.Concat("prisania\XDrive\", sNewLang, "\", sFileName)
			If File.Exists(sFileSource) Then

				oIniFile.FileName = sFileSource

				If (oIniFile("Version", "Ini Locale").ToLower = sOldLang) Then
					File.Copy(sFileSource, sFileNewDest, True)
				End If
			End If

			If File.Exists(sFileOldDest) Then
				oIniFile.FileName = sFileOldDest

				If (oIniFile("Version", "Ini Locale").ToLower = sNewLang) Then
					File.Copy(sFileOldDest, sFileSource, True)
				End If

			End If

		End Sub

	End Class
End Namespace
