' Stores the launcher's user settings in one shared INI file, plus its start-with-Windows
' registration under the current user's Run registry key. Almost every member is a shared get/set
' pair that maps to one section and key, returns a built-in default when the key is absent, and
' converts on the way in and out: Yes/No text, percentages, relative paths, or a placeholder for
' the current folder. Form and grid layouts are saved and restored under section names built from
' the form's Name. The MRU list is read once into a cached CSettingsList by GetMru, changes there
' stay in memory, and SaveMru must be called to write them back. CSettingsList is a string
' dictionary whose indexer returns an empty string for a missing key instead of throwing.
Imports Microsoft.Win32
Imports peldeVio.Controller
Imports peldeVio.Utility
Imports peldeVio.Data.Provider

Namespace Data.Config

Public Class COptions

    ''' <summary>
    ''' Created once, when the class is first touched, and shared by every property and method
    ''' below, so all settings go through this one instance.
    ''' </summary>
    Private Shared oIniFile As New IniFile("prisania\User\prisania_launcher\prisaNia.ini")

    ''' <summary>
    ''' SECTION_SETTINGS and SECTION_OPTION hold the same section name, so properties using either
    ''' constant, and the calls that pass "Option" literally, all read and write the same INI
    ''' section.
    ''' </summary>
    Public Const SECTION_SETTINGS As String = "Option"
    Public Const SECTION_MRU As String = "MRU"
    Public Const SECTION_OPTION As String = "Option"
    Public Const SECTION_DEBUG As String = "Debug"

    Public Shared Provider As IDataProvider
#Region "Option"

    Public Shared ReadOnly Property StartOnWindowsStartupAllowed() As Boolean
        Get
            ' Starts as True, so a missing Run key counts as allowed.
            Dim bReturn As Boolean = True
            Dim RegKey As RegistryKey = _
                My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", False)
            If Not RegKey Is Nothing Then
                ' Both sides are lowercased before comparing, so a Run entry that differs only in
                ' letter case from this executable's path still counts as ours.
                Dim sValue As String = Utility.Registry.NvlGetValue(RegKey, My.Application.Info.ProductName).ToLower()
                ' Allowed when the Run entry under the product name is empty or points at this
                ' executable. It is refused only when it points at some other path, so one copy
                ' never overwrites another copy's registration.
                If sValue = (My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName + ".exe").ToLower() _
                OrElse String.IsNullOrEmpty(sValue) Then
                    bReturn = True
                Else
                    bReturn = False
                End If
            End If
            If Not RegKey Is Nothing Then RegKey.Close()
            Return bReturn
        End Get
    End Property

    Public Shared Property StartOnWindowsStartup() As Boolean
        Get
            Dim bReturn As Boolean = False
            Dim RegKey As RegistryKey = _
                My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", False)
            ' AndAlso skips the registry read when the Run key could not be opened, and the result
            ' is True only when the stored path matches this executable case-insensitively.
            If Not RegKey Is Nothing AndAlso _
            Utility.Registry.NvlGetValue(RegKey, My.Application.Info.ProductName).ToLower() = (My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName + ".exe").ToLower() Then
                bReturn = True
            End If
            If Not RegKey Is Nothing Then RegKey.Close()
            Return bReturn
        End Get
        Set(ByVal value As Boolean)
            ' When another executable owns the Run entry, the setter does nothing, for both True
            ' and False, so the other copy's entry is neither replaced nor deleted.
            If Not StartOnWindowsStartupAllowed Then
                Exit Property
            End If

            Dim RegKey As RegistryKey = _
            My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
            If RegKey Is Nothing Then
                RegKey = My.Computer.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
            End If
            If value Then
                ' The same path expression is used in both getters, so a value written here reads
                ' back as enabled and allowed.
                RegKey.SetValue(My.Application.Info.ProductName, My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName + ".exe")
            Else
                Try
                    ' RegistryKey.DeleteValue throws when the value is absent; the empty Catch
                    ' makes turning off an already-off setting a no-op.
                    RegKey.DeleteValue(My.Application.Info.ProductName)
                Catch ex As Exception
                End Try
            End If
            RegKey.Close()
        End Set
    End Property

    Public Shared Property StartUpShowPanel() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_SETTINGS, "StartUpShowPanel", True)
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_SETTINGS, "StartUpShowPanel") = value
        End Set
    End Property

    Public Shared Property ActiveAutorun() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_SETTINGS, "ActiveAutorun", True)
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_SETTINGS, "ActiveAutorun") = value
        End Set
    End Property

    Public Shared Property AutorunInf() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_SETTINGS, "AutorunInf")
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_SETTINGS, "AutorunInf") = value
        End Set
    End Property


    Public Shared Property HoldSize() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_SETTINGS, "HoldSize")
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_SETTINGS, "HoldSize") = value
        End Set
    End Property

    Public Shared Property MainOnTop() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_SETTINGS, "MainOnTop")
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_SETTINGS, "MainOnTop") = value
        End Set
    End Property

    Public Shared Property Opacity() As Double
        Get
            ' Stored as a whole percentage and returned as a fraction; a missing key gives 100,
            ' read as 1.0. The division is VB's floating-point "/", so 85 reads back as 0.85.
            Return oIniFile.KeyInt(SECTION_SETTINGS, "Opacity", 100) / 100
        End Get
        Set(ByVal value As Double)
            ' The fraction is scaled back to a percentage and rounded by CInt, so 0.85 is written
            ' as 85.
            oIniFile.KeyInt(SECTION_SETTINGS, "Opacity") = CInt(value * 100)
        End Set
    End Property

    Public Shared Property WindowTitleSmall() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_SETTINGS, "WindowTitleSmall", False)
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_SETTINGS, "WindowTitleSmall") = value
        End Set
    End Property

    Public Shared Property DockEnabled() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_SETTINGS, "DockEnabled", True)
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_SETTINGS, "DockEnabled") = value
        End Set
    End Property

    Public Shared Property DockBorderPercentage() As Integer
        Get
            Return oIniFile.KeyInt(SECTION_SETTINGS, "DockBorderPercentage", 5)
        End Get
        Set(ByVal value As Integer)
            oIniFile.KeyInt(SECTION_SETTINGS, "DockBorderPercentage") = value
        End Set
    End Property

    Public Shared Property HideSearch() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_SETTINGS, "HideSearch")
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_SETTINGS, "HideSearch") = value
        End Set
    End Property

    Public Shared Property HideStats() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_SETTINGS, "HideStats")
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_SETTINGS, "HideStats") = value
        End Set
    End Property

    Public Shared Property ActiveMRU() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_SETTINGS, "ActiveMRU", True)
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_SETTINGS, "ActiveMRU") = value
        End Set
    End Property

    Public Shared Property ActiveSubMenuMRU() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_SETTINGS, "ActiveSubMenuMRU", False)
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_SETTINGS, "ActiveSubMenuMRU") = value
        End Set
    End Property

    Public Shared Property MRUNumber() As Integer
        Get
            Return oIniFile.KeyInt(SECTION_SETTINGS, "MRUNumber", 5)
        End Get
        Set(ByVal value As Integer)
            oIniFile.KeyInt(SECTION_SETTINGS, "MRUNumber") = value
        End Set
    End Property

    Public Shared Property ActiveBackup() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_SETTINGS, "ActiveBackup", False)
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_SETTINGS, "ActiveBackup") = value
        End Set
    End Property

    Public Shared Property BackupNumber() As Integer
        Get
            Return oIniFile.KeyInt(SECTION_SETTINGS, "BackupNumber", 5)
        End Get
        Set(ByVal value As Integer)
            oIniFile.KeyInt(SECTION_SETTINGS, "BackupNumber") = value
        End Set
    End Property

    Public Shared Property ActiveHotKey() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_SETTINGS, "ActiveHotKey", False)
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_SETTINGS, "ActiveHotKey") = value
        End Set
    End Property

    Public Shared Property ExpertMode() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_SETTINGS, "ExpertMode", False)
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_SETTINGS, "ExpertMode") = value
        End Set
    End Property

    Public Shared Property AutomaticSearch() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_SETTINGS, "AutomaticSearch", False)
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_SETTINGS, "AutomaticSearch") = value
        End Set
    End Property

    ''' <summary>
    ''' Zero means not loaded yet; the getter fills the cache on first use and the setter keeps it
    ''' in step with the file.
    ''' </summary>
    Private Shared AutomaticSearchMinCharacter_Cache As Integer = 0
    Public Shared Property AutomaticSearchMinCharacter() As Integer
        Get
            ' A stored value of 0 leaves the cache at 0, so in that case the file is read again on
            ' every get.
            If AutomaticSearchMinCharacter_Cache = 0 Then
                ' Read as text with a default of "3" and converted by CInt, which throws when the
                ' stored text is not numeric.
                AutomaticSearchMinCharacter_Cache = CInt(oIniFile.KeyEx(SECTION_SETTINGS, "AutomaticSearchMinCharacter", "3"))
            End If
            Return AutomaticSearchMinCharacter_Cache
        End Get
        Set(ByVal value As Integer)
            oIniFile.KeyInt(SECTION_SETTINGS, "AutomaticSearchMinCharacter") = value
            AutomaticSearchMinCharacter_Cache = value
        End Set
    End Property

    Public Shared Property wppHomePage() As String
        Get
            Return oIniFile(SECTION_SETTINGS, "wppHomePage", "http://www.portable-suite.example")
        End Get
        Set(ByVal value As String)
            oIniFile(SECTION_SETTINGS, "wppHomePage") = value
        End Set
    End Property

    ''' <summary>
    ''' Used to Download update on Web
    ''' </summary>
    Public Shared Property DownloadURL() As String
        Get
            Return oIniFile(SECTION_SETTINGS, "DownloadListURL", "http://www.portable-suite.example/update/update.xml.zip")
        End Get
        Set(ByVal value As String)
            oIniFile(SECTION_SETTINGS, "DownloadListURL") = value
        End Set
    End Property

    Public Shared Property AutoWebCheck() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_SETTINGS, "AutoWebCheck", True)
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_SETTINGS, "AutoWebCheck") = value
        End Set
    End Property

    Public Shared Property ActiveTrayIcon() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_SETTINGS, "ActiveTrayIcon", True)
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_SETTINGS, "ActiveTrayIcon") = value
        End Set
    End Property

    Public Enum enuActionClickLeft
        NoAction = 0
        ShowWindow = 1
        ShowMenu = 2
    End Enum
    Public Shared Property ActionClickLeft() As enuActionClickLeft
        Get
            ' The enum default is passed as its integer value, 0. The stored integer is cast back
            ' without range checking, so a value such as 7 comes back as an undefined
            ' enuActionClickLeft.
            Return CType(oIniFile.KeyInt(SECTION_OPTION, "ActionClickLeft", enuActionClickLeft.NoAction), enuActionClickLeft)
        End Get
        Set(ByVal value As enuActionClickLeft)
            oIniFile.KeyInt(SECTION_OPTION, "ActionClickLeft") = CInt(value)
        End Set
    End Property

    Public Shared Property TrayIconPath() As String
        Get
            ' The path is passed through AbsoluteToRelative on write and RelativeToAbsolute on
            ' read, so the two conversions are always paired for this key.
            Return Globals.RelativeToAbsolute(oIniFile(SECTION_OPTION, "TrayIconPath", ""))
        End Get
        Set(ByVal value As String)
            oIniFile(SECTION_OPTION, "TrayIconPath") = Globals.AbsoluteToRelative(value)
        End Set
    End Property

#End Region

#Region "Language"

    Public Shared Property Culture() As String
        Get
            ' When no culture is stored, the current UI culture's two-letter ISO name is returned,
            ' for example "en".
            Return oIniFile("Globalization", "Culture", System.Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName)
        End Get
        Set(ByVal value As String)
            oIniFile("Globalization", "Culture") = value
            ' The change notification follows the write, so a handler that reads Culture sees the
            ' new value.
            ChangesMediator.Istance.OptionChange(Nothing, ChangesMediator.ChangeType.Language, "", "")
        End Set
    End Property

    Public Shared Property PreviousCulture() As String
        Get
            Return oIniFile("Globalization", "PreviousCulture", "")
        End Get
        Set(ByVal value As String)
            oIniFile("Globalization", "PreviousCulture") = value
        End Set
    End Property

    Public Shared Property AutomaticCulture() As Boolean
        Get
            Return oIniFile.KeyBool("Globalization", "Automatic", True)
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool("Globalization", "Automatic") = value
        End Set
    End Property

    Public Shared Property CreateDefaultLanguageFile() As Boolean
        Get
            ' Read as text and compared in upper case, so "yes", "Yes" and "YES" all give True and
            ' anything else, including a missing key with its "No" default, gives False.
            Return oIniFile.KeyEx("Globalization", "CreateDefaultLanguageFile", "No").ToUpper() = "YES"
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool("Globalization", "CreateDefaultLanguageFile") = value
        End Set
    End Property
#End Region

#Region "DocumentType"

    ''' <summary>
    ''' A read-only property with parameters: the stored wildcards for DocumentType in the
    ''' DocumentTypes section, or DefaultWildCards when that key is absent.
    ''' </summary>
    Public Shared ReadOnly Property GetDocumentWildCard(ByVal DocumentType As String, ByVal DefaultWildCards As String) As String
        Get
            Return oIniFile.KeyEx("DocumentTypes", DocumentType, DefaultWildCards)
        End Get
    End Property

    Public Shared ReadOnly Property CustomDocumentTypes() As List(Of String)
        Get
            ' The key names of the section are the custom type names; GetCustomDocumentWildCard
            ' then looks up each one's wildcards.
            Return oIniFile.GetKeys("CustomDocumentTypes")
        End Get
    End Property

    Public Shared ReadOnly Property GetCustomDocumentWildCard(ByVal DocumentType As String, ByVal DefaultWildCards As String) As String
        Get
            Return oIniFile.KeyEx("CustomDocumentTypes", DocumentType, DefaultWildCards)
        End Get
    End Property


#End Region

#Region "Subst"

    Public Shared Property LeaveDrivesOnExit() As Boolean
        Get
            ' Defaults to "Yes", so drives are left in place unless the file says otherwise.
            Return oIniFile.KeyEx("Subst Option", "LeaveDrivesOnExit", "Yes").ToUpper = "YES"
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool("Subst Option", "LeaveDrivesOnExit") = value
        End Set
    End Property

    Public Shared Property SubstAlsoAsAdmin() As Boolean
        Get
            Return oIniFile.KeyEx("Subst Option", "SubstAlsoAsAdmin", "No").ToUpper = "YES"
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool("Subst Option", "SubstAlsoAsAdmin") = value
        End Set
    End Property

    Public Shared ReadOnly Property SubstDrives() As List(Of String)
        Get
            ' The key names of the section are the drive letters; SubstPath gives the folder
            ' stored for each one.
            Return oIniFile.GetKeys("Subst Drives")
        End Get
    End Property

    Public Shared Property SubstPath(ByVal Drive As String) As String
        Get
            ' Only the first character of Drive is used as the key, so "X", "X:" and "X:\" all map
            ' to key "X". An empty string makes Substring throw.
            Return oIniFile("Subst Drives", Drive.Substring(0, 1))
        End Get
        Set(ByVal value As String)
            oIniFile("Subst Drives", Drive.Substring(0, 1)) = value
        End Set
    End Property

    Public Shared Sub SubstClear()
        ' Removes the whole section at once, so SubstDrives returns no keys afterwards.
        oIniFile.RemoveApplication("Subst Drives")
    End Sub

#End Region


#Region "Associations"
    Public Shared ReadOnly Property AssociatedExtension() As List(Of String)
        Get
            Return oIniFile.GetKeys("Associations")
        End Get
    End Property

    Public Shared Property AssociatedProgram(ByVal ext As String) As String
        Get
            Return oIniFile("Associations", ext)
        End Get
        Set(ByVal value As String)
            ' A Nothing or empty program removes the key instead of storing a blank, so the
            ' extension also drops out of AssociatedExtension.
            If String.IsNullOrEmpty(value) Then
                oIniFile.RemoveKey("Associations", ext)
            Else
                oIniFile("Associations", ext) = value
            End If
        End Set
    End Property

    Public Shared ReadOnly Property AssociatedExtensionAlt() As List(Of String)
        Get
            Return oIniFile.GetKeys("alternative")
        End Get
    End Property

    Public Shared Property AssociatedProgramAlt(ByVal ext As String) As String
        Get
            Return oIniFile("alternative", ext)
        End Get
        Set(ByVal value As String)
            ' Same rule as AssociatedProgram, applied to the "alternative" section.
            If String.IsNullOrEmpty(value) Then
                oIniFile.RemoveKey("alternative", ext)
            Else
                oIniFile("alternative", ext) = value
            End If
        End Set
    End Property
#End Region

#Region "Internet"
    Private Const SECTION_MAILTO As String = "mailto"
    Private Const SECTION_HTTP As String = "http"
    Private Const SECTION_FTP As String = "ftp"

    Public Shared Property Mailto() As String
        Get
            Return oIniFile(SECTION_MAILTO, "Application", "")
        End Get
        Set(ByVal value As String)
            oIniFile(SECTION_MAILTO, "Application") = value
        End Set
    End Property

    Public Shared Property MailtoCurrentCommand() As String
        Get
            ' Two lookups: Mailto gives the name of the chosen program, and that name is then used
            ' as the key whose value is the command line.
            Return MailtoCommand(Mailto)
        End Get
        Set(ByVal value As String)
            MailtoCommand(Mailto) = value
        End Set
    End Property

    Public Shared Property MailtoCommand(ByVal pgm As String) As String
        Get
            Return oIniFile(SECTION_MAILTO, pgm, "").Replace("$ASuite", Globals.CurrentDir())
        End Get
        Set(ByVal value As String)
            ' The current directory is swapped for the "$ASuite" placeholder before storing, and
            ' the getter swaps it back. With a current directory of D:\Suite, "D:\Suite\mail.exe
            ' %1" is stored as "$ASuite\mail.exe %1" wrapped in double quotes.
            value = value.Replace(Globals.CurrentDir(), "$ASuite")
            oIniFile(SECTION_MAILTO, pgm) = """" & value & """"
        End Set
    End Property

    Public Shared Property HTTP() As String
        Get
            Return oIniFile(SECTION_HTTP, "Application", "")
        End Get
        Set(ByVal value As String)
            oIniFile(SECTION_HTTP, "Application") = value
        End Set
    End Property

    Public Shared Property HTTPCurrentCommand() As String
        Get
            ' Same two-step lookup as MailtoCurrentCommand: HTTP names the program, and
            ' HTTPCommand reads that program's command.
            Return HTTPCommand(HTTP)
        End Get
        Set(ByVal value As String)
            HTTPCommand(HTTP) = value
        End Set
    End Property

    Public Shared Property HTTPCommand(ByVal pgm As String) As String
        Get
            Return oIniFile(SECTION_HTTP, pgm, "").Replace("$ASuite", Globals.CurrentDir())
        End Get
        Set(ByVal value As String)
            ' Same placeholder swap and double-quote wrapping as MailtoCommand, in the http
            ' section.
            value = value.Replace(Globals.CurrentDir(), "$ASuite")
            oIniFile(SECTION_HTTP, pgm) = """" & value & """"
        End Set
    End Property

    Public Shared Property DefaultSuiteBrowser() As String
        Get
            Return oIniFile(SECTION_HTTP, "DefaultSuiteBrowser", "")
        End Get
        Set(ByVal value As String)
            oIniFile(SECTION_HTTP, "DefaultSuiteBrowser") = value
        End Set
    End Property

    Public Shared Property FTP() As String
        Get
            Return oIniFile(SECTION_FTP, "Application", "")
        End Get
        Set(ByVal value As String)
            oIniFile(SECTION_FTP, "Application") = value
        End Set
    End Property

    Public Shared Property FTPCurrentCommand() As String
        Get
            ' Same two-step lookup as MailtoCurrentCommand: FTP names the program, and FTPCommand
            ' reads that program's command.
            Return FTPCommand(FTP)
        End Get
        Set(ByVal value As String)
            FTPCommand(FTP) = value
        End Set
    End Property

    Public Shared Property FTPCommand(ByVal pgm As String) As String
        Get
            Return oIniFile(SECTION_FTP, pgm, "").Replace("$ASuite", Globals.CurrentDir())
        End Get
        Set(ByVal value As String)
            ' Same placeholder swap and double-quote wrapping as MailtoCommand, in the ftp
            ' section.
            value = value.Replace(Globals.CurrentDir(), "$ASuite")
            oIniFile(SECTION_FTP, pgm) = """" & value & """"
        End Set
    End Property
#End Region

#Region "Tree View"

    Public Shared Property TreeView_Font() As Font
        Get
            ' Any failure, such as a stored size the Font constructor rejects, falls back to the
            ' same default font and size.
            Try
                Dim sFontName As String = oIniFile("Option", "TreeViewFontName", "MS Sans Serif")
                Dim iFontSize As Integer = oIniFile.KeyInt("Option", "TreeViewFontSize", 8)
                Return New Font(sFontName, iFontSize)
            Catch ex As Exception
                Return New Font("MS Sans Serif", 8)
            End Try
        End Get
        Set(ByVal value As Font)
            oIniFile("Option", "TreeViewFontName") = value.Name
            ' The size is stored as a whole number, so a font of 8.25 points is saved and restored
            ' as 8.
            oIniFile.KeyInt("Option", "TreeViewFontSize") = CInt(value.Size)
        End Set
    End Property

    Public Shared Property TreeView_Location() As Point
        Get
            Try
                ' Both coordinates default to 10 when the keys are missing, and the same point is
                ' returned when anything in this block throws.
                Dim ix As Integer = oIniFile.KeyInt("Option", "ListFormLeft", 10)
                Dim iy As Integer = oIniFile.KeyInt("Option", "ListFormTop", 10)
                Dim pt As New Point(ix, iy)
                If pt.X > My.Computer.Screen.Bounds.Width Then ' if screen is smaller after a resolution change, put the window in the center.
                    ' On a primary screen 1920 wide, a stored X of 2500 becomes 960. Y is handled
                    ' the same way against the screen height.
                    pt.X = CInt(My.Computer.Screen.Bounds.Width / 2)
                End If
                If pt.Y > My.Computer.Screen.Bounds.Height Then ' if screen is smaller after a resolution change, put the window in the center.
                    pt.Y = CInt(My.Computer.Screen.Bounds.Height / 2)
                End If
                Return pt
            Catch ex As Exception
                Return New Point(10, 10)
            End Try
        End Get
        Set(ByVal value As Point)
            ' Negative coordinates, which can come from a window partly off the left or top edge,
            ' are stored as 0.
            oIniFile.KeyInt("Option", "ListFormLeft") = Math.Max(0, value.X)
            oIniFile.KeyInt("Option", "ListFormTop") = Math.Max(0, value.Y)
        End Set
    End Property

    Public Shared Property TreeView_Size() As Size
        Get
            Try
                ' These read defaults are not clamped, so a missing key gives a width of 242,
                ' below the 256 floor the setter applies.
                Dim iw As Integer = oIniFile.KeyInt("Option", "ListFormWidth", 242)
                Dim ih As Integer = oIniFile.KeyInt("Option", "ListFormHeight", 521)
                Return New Size(iw, ih)
            Catch ex As Exception
                Return New Size(242, 521)
            End Try
        End Get
        Set(ByVal value As Size)
            ' Saving enforces a floor of 256 by 410, so a 200 by 300 window is stored as 256 by
            ' 410.
            oIniFile.KeyInt("Option", "ListFormWidth") = Math.Max(256, value.Width)
            oIniFile.KeyInt("Option", "ListFormHeight") = Math.Max(410, value.Height)
        End Set
    End Property
#End Region

    Public Shared Sub SaveLayout(ByVal DataGridView As DataGridView)
        ' A grid that is not on any form is skipped, because the section name needs the form's
        ' Name.
        Dim f As Form = DataGridView.FindForm
        If f Is Nothing Then Exit Sub

        For i As Integer = 0 To DataGridView.ColumnCount - 1 Step 1
            ' The section is "FormName:GridName" and the keys are H0, H1 and so on by column
            ' index. Widths are therefore matched by position, and restoring only works while the
            ' column order stays the same.
            oIniFile.KeyInt(f.Name & ":" & DataGridView.Name, "H" & i) = DataGridView.Columns(i).Width
        Next i
    End Sub

    Public Shared Sub RestoreLayout(ByVal DataGridView As DataGridView)
        Dim f As Form = DataGridView.FindForm
        If f Is Nothing Then Exit Sub

        For i As Integer = 0 To DataGridView.ColumnCount - 1 Step 1
            ' The column's current width is the default, so a column with no saved width is left
            ' unchanged.
            DataGridView.Columns(i).Width = oIniFile.KeyInt(f.Name & ":" & DataGridView.Name, "H" & i, DataGridView.Columns(i).Width)
        Next i
    End Sub

    Public Shared Sub SaveLayout(ByVal f As Form)
        ' Minimized or maximized forms are not saved, so their bounds never replace the last
        ' normal-state layout.
        If f.WindowState <> FormWindowState.Normal Then Exit Sub
        ' The size is skipped when the client height is 0, while the position is still saved.
        ' Client size is stored because RestoreLayout sets ClientSize, not the outer size.
        If f.ClientSize.Height <> 0 Then
            oIniFile.KeyInt(f.Name & ":$Layout", "Width") = f.ClientSize.Width
            oIniFile.KeyInt(f.Name & ":$Layout", "Height") = f.ClientSize.Height
        End If
        oIniFile.KeyInt(f.Name & ":$Layout", "Top") = f.Top
        oIniFile.KeyInt(f.Name & ":$Layout", "Left") = f.Left
    End Sub

    Public Shared Sub RestoreLayout(ByVal f As Form)
        ' Any exception ends the restore silently and leaves the form as far as it got.
        Try
            ' The restored size is never smaller than the form's MinimumSize, and a missing key
            ' gives exactly that minimum, or the current client size where no minimum is set.
            Dim newsz As New Size( _
                Math.Max(oIniFile.KeyInt(f.Name & ":$Layout", "Width", If(f.MinimumSize.Width = 0, f.ClientSize.Width, f.MinimumSize.Width)), f.MinimumSize.Width), _
                Math.Max(oIniFile.KeyInt(f.Name & ":$Layout", "Height", If(f.MinimumSize.Height = 0, f.ClientSize.Height, f.MinimumSize.Height)), f.MinimumSize.Height))
            ' A missing position defaults to the top-left corner at 0,0.
            Dim newpt As New Point( _
                oIniFile.KeyInt(f.Name & ":$Layout", "Left", 0), _
                oIniFile.KeyInt(f.Name & ":$Layout", "Top", 0))
            ' The size is applied before the location so that the edge checks below use the
            ' restored Width and Height.
            f.ClientSize = newsz
            f.Location = newpt
            ' The right and bottom edges are pulled back inside the working area of the form's
            ' screen. For example, with a working area ending at 1920 and a form 800 wide, a saved
            ' Left of 1500 becomes 1120. Top is floored at 0, but Left is not.
            If (f.Location.X > (Screen.FromControl(f).WorkingArea.Right - f.Width)) Then
                f.Left = (Screen.FromControl(f).WorkingArea.Right - f.Width)
            End If
            If (f.Location.Y > (Screen.FromControl(f).WorkingArea.Bottom - f.Height)) Then
                f.Top = Math.Max(0, (Screen.FromControl(f).WorkingArea.Bottom - f.Height))
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Property MenuExpanded() As Boolean
        Get
            ' Defaults to "Yes", and the comparison ignores letter case.
            Return oIniFile("Option", "MenuExpanded", "Yes").ToUpper = "YES"
        End Get
        Set(ByVal value As Boolean)
            oIniFile("Option", "MenuExpanded") = If(value, "Yes", "No")
        End Set
    End Property

    Public Shared Property ShitMode() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_SETTINGS, "ShitMode", True)
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_SETTINGS, "ShitMode") = value
        End Set
    End Property

    ''' <summary>
    ''' Should the language selector show all languages or only translated?
    ''' </summary>
    Public Shared Property ShowAllCulture() As Boolean
        Get
            Return oIniFile.KeyEx("Globalization", "ShowAllCulture", "No").ToUpper = "YES"
        End Get
        Set(ByVal value As Boolean)
            oIniFile("Globalization", "ShowAllCulture") = If(value, "Yes", "No")
        End Set
    End Property

    ''' <summary>
    ''' Date of last good web update
    ''' </summary>
    Public Shared Property LastGoodWebUpdate() As Date
        Get
            Try
                ' Date.MinValue is returned both when no update date is stored and when reading it
                ' fails.
                Return oIniFile.KeyDate("Option", "LastGoodWebUpdate", Date.MinValue)
            Catch ex As Exception
                Return Date.MinValue
            End Try
        End Get
        Set(ByVal value As Date)
            oIniFile.KeyDate("Option", "LastGoodWebUpdate") = value
        End Set
    End Property

    ''' <summary>
    ''' Stores last Vcontainer state
    ''' </summary>
    Public Shared Property SplitterOpened() As Boolean
        Get
            Return oIniFile.KeyEx("Option", "SplitterOpened", "No").ToUpper = "YES"
        End Get
        Set(ByVal value As Boolean)
            oIniFile("Option", "SplitterOpened") = If(value, "Yes", "No")
        End Set
    End Property

    ''' <summary>
    ''' Se preventivamente abilito la notifica di non esistenza esito associazioni
    ''' </summary>
    Public Shared Property AssociationActiveNotify() As Boolean
        Get
            Return oIniFile.KeyEx("Option", "AssociationActiveNotify", "No").ToUpper = "YES"
        End Get
        Set(ByVal value As Boolean)
            oIniFile("Option", "AssociationActiveNotify") = If(value, "Yes", "No")
        End Set
    End Property

    Public Shared ReadOnly Property GradientBackGround() As Boolean
        Get
            ' Read-only here; the value only changes by editing the file, and any case of "yes"
            ' counts as True.
            Return oIniFile("Option", "GradientBackGround", "No").ToUpper = "YES"
        End Get
    End Property

    Private Shared m_Mru As CSettingsList
    Public Shared ReadOnly Property GetMru() As CSettingsList
        Get
            ' Loaded only on the first call; later calls return the same cached list, including
            ' any changes callers have made to it.
            If m_Mru Is Nothing Then
                m_Mru = New CSettingsList()
                ' remember to call SaveMru() before program end, to save changes.
                For Each k As String In oIniFile.GetKeys(SECTION_MRU)
                    ' Each key and value of the MRU section is copied through CSettingsList's
                    ' default indexer.
                    m_Mru(k) = oIniFile(SECTION_MRU, k)
                Next
            End If
            Return m_Mru
        End Get
    End Property

    ''' <summary>
    ''' SaveMru replaces the whole MRU section with the loaded list. Before GetMru has loaded it,
    ''' the stored entries are left untouched.
    ''' </summary>
    Public Shared Sub SaveMru()
        If Not m_Mru Is Nothing Then
            ' The section is removed before writing, so entries removed from the in-memory list
            ' also disappear from the file.
            oIniFile.RemoveApplication(SECTION_MRU)
            For Each kvp As KeyValuePair(Of String, String) In m_Mru
                oIniFile(SECTION_MRU, kvp.Key) = kvp.Value
            Next
        End If
    End Sub


    Public Shared Property DebugAssociationOff() As Boolean
        Get
            ' A missing key reads as False, as does DebugSendToOff below.
            Return oIniFile.KeyBool(SECTION_DEBUG, "AssociationOff", False)
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_DEBUG, "AssociationOff") = value
        End Set
    End Property

    ''' <summary>
    ''' Notify is a waste of time!
    ''' </summary>
    Public Shared Property DebugSendToOff() As Boolean
        Get
            Return oIniFile.KeyBool(SECTION_DEBUG, "SendToOff", False)
        End Get
        Set(ByVal value As Boolean)
            oIniFile.KeyBool(SECTION_DEBUG, "SendToOff") = value
        End Set
    End Property

End Class




#Region "Special Class"
''' <summary>
''' dummy class to help store a string dictionary
''' </summary>
Public Class CSettingsList
    Inherits Dictionary(Of String, String)

    Public Sub New()
        MyBase.New
    End Sub

    Public Sub Display()
        For Each kvp As KeyValuePair(Of String, String) In Me
        Next
    End Sub
#Region "Property"
    ''' <summary>
    ''' The default indexer, used by GetMru. A missing key reads as an empty string instead of
    ''' throwing, and assigning to a missing key adds it, so callers can set entries without
    ''' checking first.
    ''' </summary>
    Default Overloads Property ValueAsString(ByVal name As String) As String
        Get
            Try
                If MyBase.ContainsKey(name) Then
                    Return MyBase.Item(name)
                Else
                    Return ""
                End If
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal value As String)
            Try
                If MyBase.ContainsKey(name) Then
                    MyBase.Item(name) = value
                Else
                    MyBase.Add(name, value)
                End If
            Catch ex As Exception
                MyBase.Add(name, value)
            End Try
        End Set
    End Property

    Property ValueAsInteger(ByVal name As String) As Integer
        Get
            ' Unlike ValueAsString, this reads through MyBase.Item directly, so a missing key
            ' throws KeyNotFoundException and non-numeric text makes Integer.Parse throw.
            Return Integer.Parse(MyBase.Item(name))
        End Get
        Set(ByVal value As Integer)
            Try
                ' Integers are stored as their string form, so ValueAsString reads back the same
                ' entry as text.
                If MyBase.ContainsKey(name) Then
                    MyBase.Item(name) = value.ToString
                Else
                    MyBase.Add(name, value.ToString())
                End If
            Catch ex As Exception
                MyBase.Add(name, value.ToString())
            End Try
        End Set
    End Property
#End Region
End Class
#End Region

End Namespace
