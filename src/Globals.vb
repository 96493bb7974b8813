Imports System.IO
Imports peldeVio.Utility.Window

''' <summary>
''' State and path rules shared by the whole launcher. Paths are kept relative to CurrentDir, the
''' folder of the suite, so the suite can move with its drive.
''' </summary>
Public Module Globals

    Public Enum WppFolder
        Bin
        Cache
    End Enum

    Public frmMain As frmMain
    Public Forms As New List(Of Form)
    Public SplashForm As frmSplashScreen

    Private m_CurrentDir As String = Directory.GetCurrentDirectory()
    Private m_TempFiles As New List(Of String)
    Private m_IsFirstInstance As Boolean?
    Private m_Locks As New List(Of FileStream)

    Public Property CurrentDir() As String
        Get
            Return m_CurrentDir
        End Get
        Set(ByVal value As String)
            m_CurrentDir = value
        End Set
    End Property

    ''' <summary>
    ''' An empty path, a rooted path and an URL are returned unchanged.
    ''' </summary>
    Public Function RelativeToAbsolute(ByVal sPath As String) As String
        If String.IsNullOrEmpty(sPath) OrElse Path.IsPathRooted(sPath) OrElse sPath.Contains("://") Then
            Return sPath
        End If
        Return Path.Combine(CurrentDir, sPath)
    End Function

    ''' <summary>
    ''' Only a path inside CurrentDir becomes relative; "&lt;CurrentDir&gt;\Bin\a.exe" gives "Bin\a.exe".
    ''' </summary>
    Public Function AbsoluteToRelative(ByVal sPath As String) As String
        If Not String.IsNullOrEmpty(sPath) AndAlso sPath.Length > CurrentDir.Length _
        AndAlso sPath.StartsWith(CurrentDir, StringComparison.OrdinalIgnoreCase) Then
            Dim sRest As String = sPath.Substring(CurrentDir.Length)
            If sRest.StartsWith(Path.DirectorySeparatorChar) OrElse sRest.StartsWith("\") Then
                Return sRest.Substring(1)
            End If
        End If
        Return sPath
    End Function

    Public Function IsWppPath(ByVal sPath As String, ByVal folder As WppFolder) As Boolean
        Dim sFolder As String = RelativeToAbsolute("prisania\" & folder.ToString() & "\")
        Return RelativeToAbsolute(sPath).StartsWith(sFolder, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' True for a relative path and for a path on the drive of the suite.
    ''' </summary>
    Public Function IsWppDrivePath(ByVal sPath As String) As Boolean
        If String.IsNullOrEmpty(sPath) Then Return False
        Return Not Path.IsPathRooted(sPath) OrElse _
            String.Equals(Path.GetPathRoot(sPath), Path.GetPathRoot(CurrentDir), StringComparison.OrdinalIgnoreCase)
    End Function

    Public Sub CreateDirIfNotExist(ByVal sPath As String)
        If Not Directory.Exists(sPath) Then
            Directory.CreateDirectory(sPath)
        End If
    End Sub

    Public Function GetTempFile() As String
        Dim sFile As String = Path.GetTempFileName()
        m_TempFiles.Add(sFile)
        Return sFile
    End Function

    Public Sub TryToDeleteAllTempFiles()
        For Each sFile As String In m_TempFiles
            Try
                File.Delete(sFile)
            Catch ex As Exception
            End Try
        Next
        m_TempFiles.Clear()
    End Sub

    ''' <summary>
    ''' True when no other launcher runs on this machine. The answer of the first call is kept.
    ''' </summary>
    Public Function IsFirstInstance() As Boolean
        If Not m_IsFirstInstance.HasValue Then
            m_IsFirstInstance = TryLock(Path.Combine(Path.GetTempPath(), "prisaNia.lock"))
        End If
        Return m_IsFirstInstance.Value
    End Function

    ''' <summary>
    ''' False when another launcher already runs from this folder.
    ''' </summary>
    Public Function LockThisPathWPP() As Boolean
        Return TryLock(Path.Combine(Directory.GetCurrentDirectory(), "prisaNia.lock"))
    End Function

    ''' <summary>
    ''' The lock lasts as long as the process, which keeps the file open.
    ''' </summary>
    Private Function TryLock(ByVal sLockFile As String) As Boolean
        Try
            Dim fs As New FileStream(sLockFile, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
            Try
                fs.Lock(0, 1)
            Catch ex As IOException
                fs.Dispose()
                Return False
            End Try
            m_Locks.Add(fs)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub InitializeEnvironment()
        For Each sDir As String In New String() {"prisania\User\prisania_launcher\", "prisania\User\prisania_launcher\Lang\", _
                "prisania\Cache\prisania_launcher\", "prisania\Backups\prisania_launcher\", "prisania\Bin\", "prisania\Lib\", _
                "prisania\Documents\", "prisania\Downloads\", "prisania\XDrive\"}
            CreateDirIfNotExist(sDir)
        Next
    End Sub

    ''' <summary>
    ''' The message boxes of the launcher. A question asked with a key can be answered once for
    ''' the rest of the session with "don't ask again".
    ''' </summary>
    Public Class Message
        Inherits Utility.Message

        Private Shared m_Answers As New Dictionary(Of String, Boolean)

        Public Shared Sub MsgBoxExclamation(ByVal owner As IWin32Window, ByVal text As String, ByVal caption As String)
            MessageBox.Show(owner, ExpandCtrlChars(text), CaptionOrTitle(caption), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Sub

        Public Shared Sub MsgBoxExclamation(ByVal text As String, ByVal caption As String)
            MsgBoxExclamation(Nothing, text, caption)
        End Sub

        Public Shared Sub MsgBoxInformation(ByVal owner As IWin32Window, ByVal text As String, ByVal caption As String)
            MessageBox.Show(owner, ExpandCtrlChars(text), CaptionOrTitle(caption), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        ''' <summary>Yes is the default button.</summary>
        Public Shared Function ConfirmYesNo(ByVal text As String, ByVal key As String, ByVal caption As String, ByVal icon As eSysIcons) As Boolean
            Return Confirm(text, key, caption, icon, eTaskDialogButtonCode.Yes)
        End Function

        ''' <summary>No is the default button.</summary>
        Public Shared Function ConfirmNoYes(ByVal text As String, ByVal key As String, ByVal caption As String, ByVal icon As eSysIcons) As Boolean
            Return Confirm(text, key, caption, icon, eTaskDialogButtonCode.No)
        End Function

        Private Shared Function Confirm(ByVal text As String, ByVal key As String, ByVal caption As String, ByVal icon As eSysIcons, ByVal defaultButton As eTaskDialogButtonCode) As Boolean
            If Not String.IsNullOrEmpty(key) AndAlso m_Answers.ContainsKey(key) Then Return m_Answers(key)

            Using dlg As New TaskDialog(ExpandCtrlChars(text), CaptionOrTitle(caption), icon, defaultButton, Not String.IsNullOrEmpty(key))
                Dim bYes As Boolean = dlg.ShowDialog() = DialogResult.Yes
                If dlg.DontAskAgain Then m_Answers(key) = bYes
                Return bYes
            End Using
        End Function

        Private Shared Function CaptionOrTitle(ByVal caption As String) As String
            Return If(String.IsNullOrEmpty(caption), My.Application.Info.Title, caption)
        End Function

    End Class

End Module
