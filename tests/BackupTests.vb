Imports System.IO
Imports peldeVio.Controller
Imports peldeVio.Data.Config

''' <summary>
''' Each test runs in a suite folder of its own with an empty menu.
''' </summary>
Public Class BackupTests
    Implements IDisposable

    Private Const BACKUPS As String = "prisania\Backups\prisania_launcher\"

    Private ReadOnly m_OldDir As String = Directory.GetCurrentDirectory()

    Public Sub New()
        NewSuite("backups")
        File.WriteAllText("prisania\User\prisania_launcher\prisania.xml", "<start><files></files></start>")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(m_OldDir)
    End Sub

    ''' <summary>The backups with these stamps are there; then the menu is backed up, keeping nNumber.</summary>
    Private Shared Sub MakeBackUp(ByVal nNumber As Integer, ByVal ParamArray sStamps() As String)
        For Each sStamp As String In sStamps
            File.WriteAllText(BACKUPS & "prisaNiaLauncher_" & sStamp & ".bck", sStamp)
        Next
        COptions.ActiveBackup = True
        COptions.BackupNumber = nNumber

        Call New DataProviderOldXML("prisania\User\prisania_launcher\prisania.xml").MakeBackUp()
    End Sub

    <Fact>
    Public Sub BackupsAreTrimmedToTheirNumberAndEachEarlierDayKeepsADailyCopy()
        MakeBackUp(2, "2020-01-01-10-00-00", "2020-01-01-11-00-00", "2020-01-02-10-00-00")

        Assert.Equal("2020-01-01-10-00-00", File.ReadAllText(BACKUPS & "Daily_2020-01-01.bck"))
        Assert.True(File.Exists(BACKUPS & "Daily_2020-01-02.bck"))
        Assert.False(File.Exists(BACKUPS & "prisaNiaLauncher_2020-01-01-10-00-00.bck"))
        Assert.False(File.Exists(BACKUPS & "prisaNiaLauncher_2020-01-01-11-00-00.bck"))
        Assert.True(File.Exists(BACKUPS & "prisaNiaLauncher_2020-01-02-10-00-00.bck"))
    End Sub

    ''' <summary>
    ''' A copy made an hour earlier is the one trimmed: the new copy's 24-hour stamp sorts after it at any hour.
    ''' </summary>
    <Fact>
    Public Sub TheNewBackupIsKeptAfterAnEarlierOneOfTheSameDay()
        Dim sEarlier As String = Now.AddHours(-1).ToString("yyyy-MM-dd-HH-mm-ss")
        MakeBackUp(1, sEarlier)

        Assert.False(File.Exists(BACKUPS & "prisaNiaLauncher_" & sEarlier & ".bck"))
    End Sub

End Class
