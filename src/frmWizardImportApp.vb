Imports System.IO

Public Class frmWizardImportApp
    Private m_FileName As String
    Private m_FolderNameUserChanged As Boolean = False

    Public Sub New()

        InitializeComponent()

        ' Traduzione in runtime della lingua attiva
        Utility.ResourceManagerLite.ManageResource(Me)

    End Sub

    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal value As String)
            m_FileName = value
            ' For C:\Tools\Foo\foo.exe this gives folder Foo and application foo.
            txtFolderName.Text = Path.GetFileName(Path.GetDirectoryName(m_FileName))
            txtAppName.Text = Path.GetFileNameWithoutExtension(m_FileName)
            ' Case-insensitive match, so a program already under prisania\Bin can only be copied;
            ' nothing here enables Move again.
            If Path.GetDirectoryName(m_FileName).ToLower.Contains("prisania\Bin\".ToLower) Then
                optMoveFolder.Enabled = False
            End If
        End Set
    End Property

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtFolderName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFolderName.KeyPress
        m_FolderNameUserChanged = True
    End Sub

    Private Sub chkOnlySelectedFile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOnlySelectedFile.CheckedChanged
        ' Runs on both check and uncheck: checked gives the file-based name, unchecked gives back
        ' the folder name that FileName set.
        If Not m_FolderNameUserChanged Then
            txtFolderName.Text = If(chkOnlySelectedFile.Checked, Path.GetFileNameWithoutExtension(Me.FileName), Path.GetFileName(Path.GetDirectoryName(Me.FileName)))
        End If
    End Sub

End Class
