' Gives a folder a custom shell icon by writing its Desktop.ini: any old file is deleted, the
' .ShellClassInfo keys are written through IniFile, then file and folder attributes are set. Any
' exception is passed to Message.WriteError and never reaches the caller.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Runtime.InteropServices


Namespace Utility
    ''' <summary>
    ''' Indiquer une icone pour un dossier
    ''' </summary>
    Public Class FolderIconized

        ''' <summary>
        ''' Définir une icone sur un dossier
        ''' </summary>
        ''' <param name="sNomFolder">Dossier cible</param>
        ''' <param name="IconFile">Fichier icone</param>
        Public Shared Sub SetIconFolder(ByVal sNomFolder As String, ByVal IconFile As String, Optional ByVal InfoTip As String = "")
            Try
                ' Deleting first means no keys from an earlier Desktop.ini survive alongside the
                ' new ones.
                If File.Exists(sNomFolder + "\Desktop.ini") = True Then File.Delete(sNomFolder + "\Desktop.ini")

                Dim sDesktopFile As String = sNomFolder + "\Desktop.ini"
                Dim iniDossier As New IniFile(sDesktopFile)

                ' CrLf is replaced before lone Cr or Lf, so "a" & vbCrLf & "b" becomes "a b" with
                ' one space, keeping the tooltip on one ini line.
                iniDossier(".ShellClassInfo", "InfoTip") = InfoTip.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")

                iniDossier(".ShellClassInfo", "IconFile") = IconFile
                iniDossier(".ShellClassInfo", "IconIndex") = "0"

                File.SetAttributes(sDesktopFile, File.GetAttributes(sDesktopFile) Or FileAttributes.System Or FileAttributes.Hidden)
                ' Windows Explorer reads a folder's Desktop.ini only when the folder has the
                ' System or ReadOnly attribute.
                File.SetAttributes(sNomFolder, File.GetAttributes(sNomFolder) Or FileAttributes.System)
            Catch ex As Exception
                Message.WriteError(ex)
            End Try
        End Sub

    End Class

End Namespace
