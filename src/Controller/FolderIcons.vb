Imports System.IO
Imports peldeVio.Utility

Namespace Controller
    ''' <summary>
    ''' Gives the folders of the suite their own icon and tooltip (Desktop.ini). A folder is done
    ''' once: when its icon file is already there, it is left as it is.
    ''' </summary>
    Public Class FolderIcons

        Private Const ICON_FILE As String = "Folder.ico"

        Public Shared Sub OnStart()
            ' The folder names are those of Globals.InitializeEnvironment.
            SetIcon("prisania\", My.Resources.ICO_PEN_ico, "")
            SetIcon("prisania\Backups\", My.Resources.ICO_BACKUPS_ico, MyResources.DES_FOLDER_BACKUPS)
            SetIcon("prisania\Bin\", My.Resources.ICO_BIN_ico, MyResources.DES_FOLDER_BIN)
            SetIcon("prisania\Documents\", My.Resources.ICO_DOCUMENTS_ico, MyResources.DES_FOLDER_DOCUMENTS)
            SetIcon("prisania\Downloads\", My.Resources.ICO_DOWNLOADS_ico, MyResources.DES_FOLDER_DOWNLOADS)
            SetIcon("prisania\Lib\", My.Resources.ICO_LIB_ico, MyResources.DES_FOLDER_LIB)
            SetIcon("prisania\User\", My.Resources.ICO_USER_ico, MyResources.DES_FOLDER_USER)
            SetIcon("prisania\User\prisania_launcher\", My.Resources.ICO_USER_WPP_ico, "")
            SetIcon("prisania\XDrive\", My.Resources.ICO_XDRIVE_ico, MyResources.DES_FOLDER_XDRIVE)
        End Sub

        ''' <summary>
        ''' The icon is written into the folder and named without a path in Desktop.ini, so it
        ''' still works when the suite moves to another drive.
        ''' </summary>
        Private Shared Sub SetIcon(ByVal sRelativeFolder As String, ByVal aIcon As Byte(), ByVal sInfoTip As String)
            ' Desktop.ini is written through the profile functions, which want a full path.
            Dim sFolder As String = RelativeToAbsolute(sRelativeFolder)
            If Directory.Exists(sFolder) AndAlso Not File.Exists(sFolder & ICON_FILE) Then
                EmbeddedFile.SaveToDisk(aIcon, sFolder & ICON_FILE)
                FolderIconized.SetIconFolder(sFolder, ICON_FILE, sInfoTip)
            End If
        End Sub

    End Class
End Namespace
