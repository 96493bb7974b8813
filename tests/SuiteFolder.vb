Imports System.IO

Friend Module SuiteFolder

    ''' <summary>
    ''' A new suite folder in the temp folder, holding the launcher's folders, that becomes the
    ''' current one (of the process and of Globals).
    ''' </summary>
    Friend Function NewSuite(ByVal sName As String) As String
        Dim sSuite As String = Path.Combine(Path.GetTempPath(), "peldeVio-" & sName & "-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(sSuite)
        Directory.SetCurrentDirectory(sSuite)
        Globals.CurrentDir = sSuite
        Globals.InitializeEnvironment()
        Return sSuite
    End Function

    ''' <summary>
    ''' An executable shell script at sPath that runs the one command line.
    ''' </summary>
    Friend Sub WriteScript(ByVal sPath As String, ByVal sCommand As String)
        File.WriteAllText(sPath, "#!/bin/sh" & vbLf & sCommand & vbLf)
        Process.Start("chmod", "+x """ & sPath & """").WaitForExit()
    End Sub

End Module
