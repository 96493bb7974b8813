Imports System.IO

' The program keeps its state in the current directory and in shared members, so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartupTests

    <Fact>
    Public Sub PathsAreKeptRelativeToTheSuiteFolder()
        ' The folder need not exist; only the path conversion is checked.
        Globals.CurrentDir = Path.Combine(Path.GetTempPath(), "suite")
        Dim sAbs As String = Globals.RelativeToAbsolute("prisania\Bin\app.exe")
        Assert.Equal(Path.Combine(Globals.CurrentDir, "prisania\Bin\app.exe"), sAbs)
        ' The conversion round-trips: the absolute path turns back into the same relative one.
        Assert.Equal("prisania\Bin\app.exe", Globals.AbsoluteToRelative(sAbs))
        ' IsWppPath recognises the file as under Bin and not under Cache.
        Assert.True(Globals.IsWppPath(sAbs, Globals.WppFolder.Bin))
        Assert.False(Globals.IsWppPath(sAbs, Globals.WppFolder.Cache))
    End Sub

    <Fact>
    Public Sub EmptyPathsUrlsAndOuterPathsStayAsTheyAre()
        Globals.CurrentDir = Path.Combine(Path.GetTempPath(), "suite")
        ' An empty string and a URL pass through unchanged.
        Assert.Equal("", Globals.RelativeToAbsolute(""))
        Assert.Equal("http://example.org/a", Globals.RelativeToAbsolute("http://example.org/a"))
        ' An absolute path outside the suite folder stays absolute.
        Assert.Equal("/usr/bin/env", Globals.AbsoluteToRelative("/usr/bin/env"))
        ' A sibling folder whose name starts like the suite's is not inside it.
        Dim sSibling As String = Globals.CurrentDir & "2" & Path.DirectorySeparatorChar & "a.exe"
        ' The sibling path starts with the suite path's characters followed by "2", so it must be
        ' told apart from a real child folder.
        Assert.Equal(sSibling, Globals.AbsoluteToRelative(sSibling))
    End Sub

    <Fact>
    Public Sub ASecondStartFromTheSameFolderEnds()
        Dim sExeDir As String = Path.GetDirectoryName(GetType(Globals).Assembly.Location)
        Dim sOldDir As String = Directory.GetCurrentDirectory()
        Directory.SetCurrentDirectory(sExeDir)
        Try
            ' This process takes the folder's lock first, so the second instance finds it held.
            Assert.True(Globals.LockThisPathWPP())
            Using p As Process = Process.Start(New ProcessStartInfo("mono", "peldeVio.exe") With {.UseShellExecute = False, .WorkingDirectory = sExeDir})
                ' The second instance must end by itself, with exit code 0, within sixty seconds;
                ' it is killed otherwise so that it does not linger.
                Dim bEnded As Boolean = p.WaitForExit(60000)
                If Not bEnded Then p.Kill()
                Assert.True(bEnded)
                Assert.Equal(0, p.ExitCode)
            End Using
        Finally
            Directory.SetCurrentDirectory(sOldDir)
        End Try
    End Sub

End Class
