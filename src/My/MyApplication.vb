Imports peldeVio.Controller
Imports peldeVio.Utility

Namespace My
    Partial Friend Class MyApplication

        ''' <summary>
        ''' Each change in network state is passed to NotifyQueuer as a short text message.
        ''' </summary>
        Private Sub MyApplication_NetworkAvailabilityChanged(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.Devices.NetworkAvailableEventArgs) Handles Me.NetworkAvailabilityChanged
            If e.IsNetworkAvailable Then
                NotifyQueuer.Notify("Network Available")
            Else
                NotifyQueuer.Notify("Network Not Available!")
            End If
        End Sub

        Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
            ' Temp files are removed first, then both controllers are stopped, and the elevated
            ' side is terminated last.
            TryToDeleteAllTempFiles()

            SubstController.OnStop(False)
            ProcessFileAssociation.OnStop(False)


            ElevatedOperations.Terminate()
        End Sub

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' Relative paths, such as the prisania.xml check below, resolve against the
            ' executable's folder and not the caller's working directory.
            IO.Directory.SetCurrentDirectory(My.Application.Info.DirectoryPath)

            ' A process started with /LISTENER only hosts AdminListener, and it skips the instance
            ' lock and all startup UI.
            If RemoteConnector.IsAsListener Then
                My.Application.MainForm = AdminListener
            Else
                IsFirstInstance()

                ' When the lock fails, the existing window titled prisaNia is brought forward and
                ' this process ends through End.
                If LockThisPathWPP() Then
                    NotifyQueuer.OnStart()

                    CurrentDir = IO.Directory.GetCurrentDirectory()
                    InitializeEnvironment()

                    ' The first-choice dialog is modal, so startup waits here until it closes.
                    If Not IO.File.Exists("prisania\User\prisania_launcher\prisania.xml") Then
                        frmFirstChoice.ShowDialog()
                    End If

                    ' TopMost keeps the splash above the dialogs and forms that open while the
                    ' controllers start.
                    SplashForm = New frmSplashScreen()
                    SplashForm.TopMost = True
                    SplashForm.Show()

                    peldeVio.Controller.CultureController.OnStart()
                    peldeVio.Controller.SubstController.OnStart()

                    ' These resource keys are stored in CustomProperties under "SubstDrivesList".
                    Dim l As New List(Of String)()
                    l.Add("BrowseFolderDescription")
                    l.Add("VirtualDriveDescription")
                    l.Add("ToolTipTextOfAdd")
                    l.Add("ToolTipTextOfFindFolder")
                    l.Add("ToolTipTextOfRemove")
                    l.Add("ToolTipTextOfSave")
                    Utility.ResourceManagerLite.CustomProperties.Add("SubstDrivesList", l)
                Else
                    Try
                        ' An AppActivate failure is swallowed so that End below still runs.
                        AppActivate("prisaNia")
                    Catch ex As Exception

                    End Try

                    End
                End If
            End If
        End Sub

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Message.MsgBoxError(e.Exception)
            ' After the error is shown, the elevated side is terminated and End stops the process
            ' at once.
            e.ExitApplication = True

            ElevatedOperations.Terminate()

            End
        End Sub


    End Class
End Namespace
