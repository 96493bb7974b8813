Imports System.IO
Imports peldeVio.Utility
Imports peldeVio.Data.Config

Public Class IniFileTests
    Implements IDisposable

    ''' <summary>
    ''' A GUID in the folder name keeps each test's ini apart from any other run; Dispose deletes
    ''' the folder recursively.
    ''' </summary>
    Private ReadOnly m_Dir As String = Path.Combine(Path.GetTempPath(), "inifiletests-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(m_Dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_Dir, True)
    End Sub

    Private Function IniPath() As String
        Return Path.Combine(m_Dir, "test.ini")
    End Function

    <Fact>
    Public Sub DefaultIsReturnedOnlyWhenKeyIsAbsent()
        ' Reading a missing key gives back the default and, as the next assert shows, does not
        ' create the file.
        Dim oIni As New IniFile(IniPath())
        Assert.Equal("def", oIni("Option", "Missing", "def"))
        Assert.False(File.Exists(IniPath()))

        ' A key holding an empty string counts as present, so "" comes back, not "def".
        oIni("Option", "Empty") = ""
        Assert.Equal("", oIni("Option", "Empty", "def"))
    End Sub

    <Fact>
    Public Sub TypedKeysReadBackWhatTheyWrite()
        Dim oIni As New IniFile(IniPath())
        oIni.KeyBool("Option", "ActiveMRU") = True
        oIni.KeyInt("Option", "MRUNumber") = 7
        oIni.KeyDate("Option", "LastCheck") = New Date(2011, 3, 4, 5, 6, 7)
        oIni("Option", "BadDate") = "2011,13"

        Assert.True(oIni.KeyBool("Option", "ActiveMRU"))
        ' KeyBool gives False for a missing key, or the default when one is passed; KeyInt and
        ' KeyDate do the same with theirs.
        Assert.False(oIni.KeyBool("Option", "Missing"))
        Assert.True(oIni.KeyBool("Option", "Missing", True))
        Assert.Equal(7, oIni.KeyInt("Option", "MRUNumber"))
        Assert.Equal(5, oIni.KeyInt("Option", "Missing", 5))
        Assert.Equal(New Date(2011, 3, 4, 5, 6, 7), oIni.KeyDate("Option", "LastCheck"))
        Assert.Equal(New Date(2010, 1, 2, 3, 4, 5), oIni.KeyDate("Option", "Missing", New Date(2010, 1, 2, 3, 4, 5)))
        Assert.Equal(Date.MinValue, oIni.KeyDate("Option", "BadDate"))
    End Sub

    <Fact>
    Public Sub KeyExWritesTheDefaultBackForAMissingKey()
        Dim oIni As New IniFile(IniPath())
        ' KeyEx returns the default and also writes it; the plain read that follows passes "x" as
        ' its default yet gets "3", which proves the write.
        Assert.Equal("3", oIni.KeyEx("Option", "AutomaticSearchMinCharacter", "3"))
        Assert.Equal("3", oIni("Option", "AutomaticSearchMinCharacter", "x"))
    End Sub

    <Fact>
    Public Sub COptionsReadsPrisaNiaIniInTheCurrentDirectory()
        ' The keys vary in case ("mrunumber") and the boolean is "yes"; the asserts show COptions
        ' still finds MRUNumber and reads "yes" as True.
        File.WriteAllText(Path.Combine(m_Dir, "prisania\User\prisania_launcher\prisaNia.ini"), _
            "[Option]" & vbCrLf & "Opacity=80" & vbCrLf & "mrunumber=9" & vbCrLf & "ActiveHotKey=yes" & vbCrLf & _
            "[Globalization]" & vbCrLf & "Culture=it" & vbCrLf & _
            "[Subst Drives]" & vbCrLf & "X=prisania\Documents" & vbCrLf & "Y=prisania\Music" & vbCrLf)
        Dim sOldDir As String = Environment.CurrentDirectory
        ' COptions looks for the ini relative to the current directory, so the test moves there
        ' and moves back in Finally, whatever the asserts do.
        Environment.CurrentDirectory = m_Dir
        Try
            ' Opacity is kept as a percentage: 80 reads as 0.8. BackupNumber is absent from the
            ' file and gives 5.
            Assert.Equal(0.8, COptions.Opacity)
            Assert.Equal(9, COptions.MRUNumber)
            Assert.Equal(5, COptions.BackupNumber)
            Assert.True(COptions.ActiveHotKey)
            Assert.Equal("it", COptions.Culture)
            ' SubstDrives lists the keys of [Subst Drives] in file order; SubstPath accepts a
            ' drive root such as "Y:\" and finds key Y.
            Assert.Equal(New String() {"X", "Y"}, COptions.SubstDrives.ToArray())
            Assert.Equal("prisania\Music", COptions.SubstPath("Y:\"))
        Finally
            Environment.CurrentDirectory = sOldDir
        End Try
    End Sub

    ''' <summary>
    ''' Two threads read the key lists of two sections of one file at once; here a thousand reads on
    ''' each side are enough to catch one list taken while the other is read.
    ''' </summary>
    <Fact>
    Public Sub GetKeysOfTwoSectionsOnTwoThreadsReturnsEachItsOwnKeys()
        ' The two sections have different keys, "txt,doc" and "X", so a list read from the wrong
        ' section cannot pass as the right one.
        File.WriteAllText(IniPath(), "[Associations]" & vbCrLf & "txt=notepad" & vbCrLf & "doc=writer" & vbCrLf & "[Subst Drives]" & vbCrLf & "X=prisania\Documents" & vbCrLf)
        Dim oIni As New IniFile(IniPath())
        ' Both threads add to this bag, so it must be a concurrent collection.
        Dim lWrong As New Concurrent.ConcurrentBag(Of String)
        Dim oThread As New Threading.Thread(
            Sub()
                For n As Integer = 1 To 1000
                    Dim sDrives As String = String.Join(",", oIni.GetKeys("Subst Drives"))
                    If sDrives <> "X" Then lWrong.Add(sDrives)
                Next
            End Sub)
        oThread.Start()
        For n As Integer = 1 To 1000
            Dim sTypes As String = String.Join(",", oIni.GetKeys("Associations"))
            If sTypes <> "txt,doc" Then lWrong.Add(sTypes)
        Next
        ' Join comes before the assert, so all thousand reads of the other thread have been
        ' checked.
        oThread.Join()
        Assert.Empty(lWrong)
    End Sub

End Class
