Imports System.IO
Imports peldeVio.Controller
Imports peldeVio.Data.Config

Public Class BackupTests

    <Fact>
    Public Sub BackupsAreTrimmedToTheirNumberAndEachEarlierDayKeepsADailyCopy()
        Dim sSuite As String = Path.Combine(Path.GetTempPath(), "backups-" & Guid.NewGuid().ToString("N"))
        Dim sOldDir As String = Directory.GetCurrentDirectory()
        Directory.CreateDirectory(sSuite)
        Directory.SetCurrentDirectory(sSuite)
        Try
            Globals.InitializeEnvironment()
            File.WriteAllText("prisania\User\prisania_launcher\prisania.xml", "<start><files></files></start>")
            For Each sStamp As String In New String() {"2020-01-01-10-00-00", "2020-01-01-11-00-00", "2020-01-02-10-00-00"}
                File.WriteAllText("prisania\Backups\prisania_launcher\prisaNiaLauncher_" & sStamp & ".bck", sStamp)
            Next
            COptions.ActiveBackup = True
            COptions.BackupNumber = 2

            Call New DataProviderOldXML("prisania\User\prisania_launcher\prisania.xml").MakeBackUp()

            Assert.Equal("2020-01-01-10-00-00", File.ReadAllText("prisania\Backups\prisania_launcher\Daily_2020-01-01.bck"))
            Assert.True(File.Exists("prisania\Backups\prisania_launcher\Daily_2020-01-02.bck"))
            Assert.False(File.Exists("prisania\Backups\prisania_launcher\prisaNiaLauncher_2020-01-01-10-00-00.bck"))
            Assert.False(File.Exists("prisania\Backups\prisania_launcher\prisaNiaLauncher_2020-01-01-11-00-00.bck"))
            Assert.True(File.Exists("prisania\Backups\prisania_launcher\prisaNiaLauncher_2020-01-02-10-00-00.bck"))
        Finally
            Directory.SetCurrentDirectory(sOldDir)
        End Try
    End Sub

End Class
