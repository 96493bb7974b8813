Imports System.IO
Imports System.Threading
Imports System.Threading.Thread

Imports peldeVio.Data
Imports peldeVio.Utility

Namespace Controller
    Public Class SubstController
        ''' <summary>
        ''' Holds the drive letters copied from the options by OnStart. thOnStart and OnStop use
        ''' this copy, not the live setting.
        ''' </summary>
        Private Shared oSubstDrives As List(Of String)
        ''' <summary>
        ''' This is a relative path, so it resolves against the current directory when the file is
        ''' written or run.
        ''' </summary>
        Private Const REMOVE_DRIVE_BAT_FILE As String = "prisania\User\prisania_launcher\removeVirtualDrives.bat"
        Private Const MAKE_DRIVE_BAT_FILE As String = "prisania\User\prisania_launcher\VirtualDrives.bat"
        ''' <summary>
        ''' Letters that already existed as drives when the start thread ran, so no subst lines were
        ''' written for them.
        ''' </summary>
        Private Shared oSkippedDrives As New List(Of String)
        ''' <summary>
        ''' The skipped letters that are not already mapped to their configured path; these are
        ''' reported to the user.
        ''' </summary>
        Private Shared oSkippedDrivesToNotify As New List(Of String)

        Public Shared Sub OnStart()
            'Here we get the results from readFromXmlsAnyWay, so we are sure to view the last list of drives to subst
            oSubstDrives = Config.COptions.SubstDrives

            ' The snapshot is taken before the thread starts. The thread then writes and runs the
            ' batch files at the lowest priority.
            Dim th As New Thread(AddressOf thOnStart)
            th.IsBackground = True
            th.Priority = ThreadPriority.Lowest
            th.Start()
        End Sub

        Public Shared Sub thOnStart()
            ' Both lists are rebuilt from scratch on every run.
            oSkippedDrives.Clear()
            oSkippedDrivesToNotify.Clear()

            If oSubstDrives.Count > 0 Then
                'create bat file
                Using OutputFile As StreamWriter = New StreamWriter(MAKE_DRIVE_BAT_FILE)
                    For Each substdrv As String In oSubstDrives
                        Dim rowPath As String = RelativeToAbsolute(Config.COptions.SubstPath(substdrv))
                        ' Normalizes the trailing separator: "D:\Data\" becomes "D:\Data", while
                        ' "D:\" becomes "D:" and then gets its separator back on the next line, so
                        ' a root is written as "D:\".
                        If rowPath.EndsWith(System.IO.Path.DirectorySeparatorChar) Then rowPath = rowPath.Substring(0, rowPath.Length - 1)
                        If rowPath.EndsWith(":") Then rowPath &= System.IO.Path.DirectorySeparatorChar

                        ' For a free letter, the /d line first removes any stale mapping, and the
                        ' second line maps the letter to the quoted path, e.g. subst.exe P:
                        ' "D:\Data".
                        If Not DriveExists(substdrv & ":\") Then
                            'prepare batch file to subst drives
                            OutputFile.WriteLine(String.Format("{0}\subst.exe {1}: /d", Environment.GetFolderPath(Environment.SpecialFolder.System), substdrv))
                            OutputFile.WriteLine(String.Format("{0}\subst.exe {1}: ""{2}""", Environment.GetFolderPath(Environment.SpecialFolder.System), substdrv, rowPath))
                        Else
                            'register problem
                            oSkippedDrives.Add(substdrv)

                            ' A letter already mapped to the same path is counted as skipped but
                            ' is not reported, so a second start with unchanged settings stays
                            ' silent.
                            If Not IsSameDrive(substdrv & ":\", rowPath) Then
                                oSkippedDrivesToNotify.Add(substdrv)
                            End If
                        End If
                    Next
                End Using

                ' The batch file runs only when at least one letter got subst lines; with three
                ' letters and one skipped, it still runs.
                If oSubstDrives.Count - oSkippedDrives.Count > 0 Then
                    'in any case if bat exists, try to proceed, maybe exists from previous incomplete subst attempt
                    ExecuteProcess(MAKE_DRIVE_BAT_FILE, "", "", FormWindowState.Minimized, False, ProcessWindowStyle.Hidden)
                    'in On XP seems not that the subst bat file is executed anytime
                    If Environment.OSVersion.Version.Major > 5 AndAlso Config.COptions.SubstAlsoAsAdmin Then
                        ' On Windows versions with a major number above 5, the same file runs a
                        ' second time through ElevatedOperations when SubstAlsoAsAdmin is set.
                        ElevatedOperations.Istance.ExecuteProcess(MAKE_DRIVE_BAT_FILE, "", "", FormWindowState.Minimized)
                    End If
                End If

                If oSkippedDrivesToNotify.Count > 0 Then
                    Dim tmp As String = ""
                    For Each itm As String In oSkippedDrivesToNotify
                        ' Builds a list such as "P: Q: ", which is appended to the message.
                        tmp &= itm & ": "
                    Next


                    NotifyQueuer.Notify(MyResources.MSG_UNABLE_SUBST_DRIVES & " " & tmp)
                End If
            End If


            'start executing at shutdown
            Using OutputFile As StreamWriter = New StreamWriter(REMOVE_DRIVE_BAT_FILE)
                ' The removal file lists every configured letter, skipped ones included. It is
                ' written even when no letters are set; in that case it is empty, and OnStop's
                ' size check skips it.
                For Each substdrv As String In oSubstDrives
                    OutputFile.WriteLine(String.Format("{0}\subst.exe {1}: /d", Environment.GetFolderPath(Environment.SpecialFolder.System), substdrv))
                Next
            End Using
        End Sub

        Public Shared Sub OnStop(Optional ByVal executeAnyway As Boolean = False)

            ' executeAnyway runs the removal even when LeaveDrivesOnExit asks to keep the drives.
            If Not Config.COptions.LeaveDrivesOnExit OrElse executeAnyway Then
                If System.IO.File.Exists(REMOVE_DRIVE_BAT_FILE) AndAlso FileSize(REMOVE_DRIVE_BAT_FILE) > 0 Then
                    ExecuteProcess(REMOVE_DRIVE_BAT_FILE, "", "", FormWindowState.Minimized, False, ProcessWindowStyle.Hidden)

                    'in On XP seems not that the subst bat file is executed anytime
                    If Environment.OSVersion.Version.Major > 5 AndAlso Config.COptions.SubstAlsoAsAdmin Then
                        ElevatedOperations.Istance.ExecuteProcess(REMOVE_DRIVE_BAT_FILE, "", "", FormWindowState.Minimized)
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Strips one trailing backslash from the path and all of them from the mapped target, then
        ''' compares case-insensitively. For example, P: mapped to "D:\Data" matches "d:\data\".
        ''' </summary>
        Private Shared Function IsSameDrive(ByVal sDrive As String, ByVal sPath As String) As Boolean
            If sPath.EndsWith("\", StringComparison.Ordinal) Then
                sPath = sPath.Remove(sPath.Length - 1, 1)
            End If

            Return GetPathOfSubstitutedDrive(sDrive).TrimEnd("\"c).ToLower = sPath.ToLower
        End Function

        Private Shared Function GetPathOfSubstitutedDrive(ByVal sPath As String) As String
            If String.IsNullOrEmpty(sPath) Then Throw New ArgumentNullException("sPath")

            ' Reduces the path to its root, e.g. "P:\". The backslash is then removed because
            ' QueryDosDevice takes a device name such as "P:".
            sPath = System.IO.Path.GetPathRoot(sPath)
            If String.IsNullOrEmpty(sPath) Then Throw New ArgumentNullException("sPath")

            Dim sDrive As String = sPath.Replace("\", "")
            Dim sKey As String = "\??\"
            Dim oSb As New System.Text.StringBuilder(250)

            If QueryDosDevice(sDrive, oSb, 250) <> 0 Then
                Dim sPathFound As String
                ' For a subst drive, QueryDosDevice returns the target prefixed with "\??\", and
                ' stripping that prefix leaves a plain path. Other drives give no such prefix, so
                ' the root itself is returned.
                If oSb.ToString.StartsWith(sKey) Then
                    sPathFound = oSb.ToString.Remove(0, sKey.Length)
                Else
                    sPathFound = sPath
                End If
                Return sPathFound
            Else
                ' A zero result from QueryDosDevice means the lookup failed, and an empty string
                ' is returned instead of throwing.
                Return ""
            End If
        End Function

    End Class
End Namespace
