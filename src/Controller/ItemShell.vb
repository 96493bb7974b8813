Imports System.IO
Imports peldeVio.Data.Mnu
Imports peldeVio.Utility

Namespace Controller
    ''' <summary>
    ''' Runs the menu leaves: a program, document, folder or web link of a MenuItem, or every link
    ''' of a MenuGroupSoftware. User errors come back as ApplicationException with the text to show.
    ''' </summary>
    Public Class ItemShell

        Shared m_Istance As ItemShell

        Public Shared Function Istance() As ItemShell
            If (m_Istance Is Nothing) Then
                m_Istance = New ItemShell
            End If

            Return m_Istance
        End Function

        Private Sub New()

        End Sub

        ''' <summary>
        ''' Runs the leaf. With TrackMru the run is notified through ChangesMediator.ShellExecuted
        ''' (the tray's recent items). The leaf's own AsAdmin setting also runs it as administrator.
        ''' With CheckInstances a program that is already running is not started again.
        ''' </summary>
        Public Sub Execute(ByVal leaf As MenuLeaf, ByVal TrackMru As Boolean, ByVal AsAdmin As Boolean, ByVal CheckInstances As Boolean)
            Dim bAsAdmin As Boolean = AsAdmin OrElse leaf.AsAdmin

            If TypeOf leaf Is MenuItem Then
                ExecuteMenuItem(CType(leaf, MenuItem), leaf.WindowState, bAsAdmin, CheckInstances)
            ElseIf TypeOf leaf Is MenuGroupSoftware Then
                ' Every link is tried; the errors are gathered and shown together at the end.
                Dim sErrors As New List(Of String)
                For Each sLink As String In CType(leaf, MenuGroupSoftware).Links
                    Dim oItem As New MenuItem(leaf.Text)
                    oItem.Link = sLink
                    Try
                        ExecuteMenuItem(oItem, leaf.WindowState, bAsAdmin, CheckInstances)
                    Catch ex As ApplicationException
                        sErrors.Add(ex.Message)
                    End Try
                Next
                If sErrors.Count > 0 Then
                    Throw New ApplicationException(String.Join(Environment.NewLine, sErrors.ToArray))
                End If
            Else
                Return
            End If

            If TrackMru Then
                ChangesMediator.Istance.ShellExecuted(Me, leaf)
            End If
        End Sub

        Private Shared Sub ExecuteMenuItem(ByVal item As MenuItem, ByVal WindowState As FormWindowState, ByVal AsAdmin As Boolean, ByVal CheckInstances As Boolean)
            Select Case item.LinkType
                Case MenuLinkType.Url
                    ExecuteExplorer(item.Link)
                    Return
                Case MenuLinkType.Folder
                    If Not Directory.Exists(item.LinkAbsolute) Then
                        Throw New ApplicationException(MyResources.MSG_FOLDER_NOT_EXIST & Environment.NewLine & item.LinkAbsolute)
                    End If
            End Select

            ' X-Software is started through the real executable named in its ini file.
            Dim sPath As String = If(item.IsXSoftware, item.XRealExePath, item.LinkAbsolute)
            If item.LinkType <> MenuLinkType.Folder AndAlso Not File.Exists(sPath) Then
                Throw New ApplicationException(MyResources.MSG_FILE_NOT_EXIST & Environment.NewLine & sPath)
            End If

            If CheckInstances AndAlso item.LinkType = MenuLinkType.Executable AndAlso Shell.IsProcessRunning(sPath) Then
                Return
            End If

            ' Without a working folder the program starts in its own folder.
            Dim sWorkDir As String = item.WorkingDirAbsolute
            If String.IsNullOrEmpty(sWorkDir) AndAlso item.LinkType <> MenuLinkType.Folder Then
                sWorkDir = Path.GetDirectoryName(sPath)
            End If

            If AsAdmin Then
                Dim bStarted As Boolean
                Try
                    bStarted = ElevatedOperations.Istance.ExecuteProcess(sPath, item.Parameters, sWorkDir, WindowState)
                Catch ex As Exception
                    Utility.Message.WriteError(ex)
                    Throw New ApplicationException(MyResources.MSG_ELEVATION_FAILED, ex)
                End Try
                If Not bStarted Then
                    Throw New ApplicationException(MyResources.MSG_UNABLE_START_APPLICATION & Environment.NewLine & sPath)
                End If
                NotifyQueuer.Notify(MyResources.MSG_PGM_EXECUTED_ASADMIN)
            ElseIf Not Shell.ExecuteProcess(sPath, item.Parameters, sWorkDir, WindowState) Then
                Throw New ApplicationException(MyResources.MSG_UNABLE_START_APPLICATION & Environment.NewLine & sPath)
            End If
        End Sub

        ''' <summary>
        ''' Opens a web address with the system's browser. Failures are only logged.
        ''' </summary>
        Public Shared Sub ExecuteExplorer(ByVal url As String)
            Shell.ExecuteProcess(url, "", "")
        End Sub

        ''' <summary>
        ''' Opens the folder that holds the item's program (the folder itself for a folder link).
        ''' </summary>
        Public Shared Sub OpenProgramFolder(ByVal item As MenuItem)
            Dim sFolder As String
            If item.LinkType = MenuLinkType.Folder Then
                sFolder = item.LinkAbsolute
            Else
                sFolder = Path.GetDirectoryName(If(item.IsXSoftware, item.XRealExePath, item.LinkAbsolute))
            End If

            If String.IsNullOrEmpty(sFolder) OrElse Not Directory.Exists(sFolder) Then
                Throw New ApplicationException(MyResources.MSG_FOLDER_NOT_EXIST)
            End If
            If Not Shell.OpenFolder(sFolder) Then
                Throw New ApplicationException(MyResources.MSG_UNABLE_START_APPLICATION & Environment.NewLine & sFolder)
            End If
        End Sub

    End Class
End Namespace
