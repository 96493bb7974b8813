Imports System.IO
Imports System.Windows.Forms
Imports peldeVio.Data.Mnu
Imports peldeVio.Utility

''' <summary>
''' Each test runs in a suite folder of its own, with no language file unless it writes one.
''' </summary>
Public Class ResourcesTests
    Implements IDisposable

    Private ReadOnly m_OldDir As String = Directory.GetCurrentDirectory()
    Private ReadOnly m_OldCurrentDir As String = Globals.CurrentDir

    Public Sub New()
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "peldeVio-res-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(sDir)
        Directory.SetCurrentDirectory(sDir)
        Globals.CurrentDir = sDir
        Globals.InitializeEnvironment()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ResourceManagerLite.CurrentLanguageFile = ""
        Directory.SetCurrentDirectory(m_OldDir)
        Globals.CurrentDir = m_OldCurrentDir
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal f As Control, ByVal name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub AFormGetsTheImageOfItsResx()
        Using f As New frmAboutAuthor()
            Assert.NotNull(Find(Of PictureBox)(f, "LogoPictureBox").Image)
        End Using
    End Sub

    <Fact>
    Public Sub AnImageStreamHoldsTheImagesTheDesignerNames()
        Using f As New frmProgram()
            Dim oImages As ImageList = Find(Of TabControl)(f, "TabProperty").ImageList
            Assert.Equal(5, oImages.Images.Count)
            Assert.Equal("IMG_TAB_PROTOCOL.png", oImages.Images.Keys(4))
        End Using
    End Sub

    <Fact>
    Public Sub TheListsHaveOneTextPerValueOfTheirEnums()
        Using f As New frmGroupProgram()
            Assert.Equal([Enum].GetValues(GetType(MenuAutorunMode)).Length, Find(Of ComboBox)(f, "cmbProgramAutorunMode").Items.Count)
            Assert.Equal([Enum].GetValues(GetType(FormWindowState)).Length, Find(Of ComboBox)(f, "cmbProgramWindowState").Items.Count)
            Assert.Equal([Enum].GetValues(GetType(MenuActionOnExe)).Length, Find(Of ComboBox)(f, "cmbProgramActionOnExe").Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub TextsComeFromTheLanguageFileElseFromTheResources()
        Dim sFile As String = "prisania\User\prisania_launcher\Lang\prisaNia.xx.ini"
        File.WriteAllText(sFile, "[Global.Resources]" & vbCrLf & "MSG_LOAD_ERROR=Menu non caricato" & vbCrLf &
                                 "[frmAboutAuthor]" & vbCrLf & "$frmAboutAuthor.Text=Autore" & vbCrLf)

        ResourceManagerLite.CurrentLanguageFile = sFile
        Assert.Equal("Menu non caricato", MyResources.MSG_LOAD_ERROR)
        Assert.Equal("Unable to save the menu.", MyResources.MSG_SAVE_ERROR)
        Using f As New frmAboutAuthor()
            Assert.Equal("Autore", f.Text)
        End Using

        ResourceManagerLite.CurrentLanguageFile = "prisania\User\prisania_launcher\Lang\prisaNia.yy.ini"
        Assert.Equal("Unable to load the menu.", MyResources.MSG_LOAD_ERROR)
    End Sub

End Class
