Public Class frmFirstChoice
   Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
       'Salvo il file
       Me.DialogResult = Windows.Forms.DialogResult.OK
       Dim strFileLanguage As String = Me.lsbMenuFiles.SelectedItem.ToString
       ' Skips the 9 characters of "prisania_", so "prisania_it.xml" gives "it".
       Dim strCulture As String = strFileLanguage.Substring(9, 2)
       ' Copy does not overwrite; it throws if prisania.xml already exists.
       System.IO.File.Copy("prisania\User\prisania_launcher\" & strFileLanguage, "prisania\User\prisania_launcher\prisania.xml")
       peldeVio.Data.Config.COptions.Culture = strCulture
       peldeVio.Data.Config.COptions.AutomaticCulture = False
       Me.Close()
    End Sub

   Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
      Me.DialogResult = Windows.Forms.DialogResult.Cancel
      Me.Close()
   End Sub

   Private Sub frmFirstChoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      ' The folder is part of the pattern: under Mono "\" separates nothing, and the templates are
      ' files named "prisania\User\prisania_launcher\prisania_??.xml" in the current folder.
      Dim MyDir As New System.IO.DirectoryInfo(".")
      Dim arrXmlFiles() As System.IO.FileInfo
      arrXmlFiles = MyDir.GetFiles("prisania\User\prisania_launcher\prisania_??.xml")
      Dim i As Integer
      For i = 0 To arrXmlFiles.Length - 1
         lsbMenuFiles.Items.Add(System.IO.Path.GetFileName(arrXmlFiles(i).Name.Replace("\"c, System.IO.Path.DirectorySeparatorChar)))
      Next
      If arrXmlFiles.Length = 0 Then
         ' With no language files the dialog closes at once.
         Me.Close()
      Else
         ' Preselecting the first file keeps SelectedItem set when OK is clicked.
         lsbMenuFiles.SelectedIndex = 0
      End If
   End Sub
End Class
