Imports System.IO
Imports System.Windows.Forms
Imports peldeVio.Data.Mnu
Imports peldeVio.Utility

''' <summary>
''' Each test runs in a suite folder of its own, with no language file unless it writes one.
''' </summary>
Public Class ResourcesTests
    Implements IDisposable

    ''' <summary>
    ''' Field initializers run in declaration order, so this value and the next one are read before
    ''' NewSuite below moves the process and Globals into the suite folder; Dispose puts both back.
    ''' </summary>
    Private ReadOnly m_OldDir As String = Directory.GetCurrentDirectory()
    Private ReadOnly m_OldCurrentDir As String = Globals.CurrentDir
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test gets a fresh folder,
    ''' created and made current by NewSuite.
    ''' </summary>
    Private ReadOnly m_Dir As String = NewSuite("res")

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Dispose clears the language file and restores both current folders, then deletes the
        ' suite folder recursively with everything the test wrote.
        ResourceManagerLite.CurrentLanguageFile = ""
        Directory.SetCurrentDirectory(m_OldDir)
        Globals.CurrentDir = m_OldCurrentDir
        Directory.Delete(m_Dir, True)
    End Sub

    <Fact>
    Public Sub AnImageStreamHoldsTheImagesTheDesignerNames()
        Using f As New frmProgram()
            Dim oImages As ImageList = f.TabProperty.ImageList
            ' The tab images must come out of the designer's image stream: five of them, and the
            ' fifth (index 4) keyed by its file name.
            Assert.Equal(5, oImages.Images.Count)
            Assert.Equal("IMG_TAB_PROTOCOL.png", oImages.Images.Keys(4))
        End Using
    End Sub

    <Fact>
    Public Sub TheListsHaveOneTextPerValueOfTheirEnums()
        Using f As New frmGroupProgram()
            ' Each combo must hold exactly one text per enum value, so adding an enum member
            ' without a text fails here.
            Assert.Equal([Enum].GetValues(GetType(MenuAutorunMode)).Length, f.cmbProgramAutorunMode.Items.Count)
            Assert.Equal([Enum].GetValues(GetType(FormWindowState)).Length, f.cmbProgramWindowState.Items.Count)
            Assert.Equal([Enum].GetValues(GetType(MenuActionOnExe)).Length, f.cmbProgramActionOnExe.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub TextsComeFromTheLanguageFileElseFromTheResources()
        ' This is a relative path, resolved in the suite folder; File.WriteAllText needs its Lang
        ' folder to exist already.
        Dim sFile As String = "prisania\User\prisania_launcher\Lang\prisaNia.xx.ini"
        File.WriteAllText(sFile, "[Global.Resources]" & vbCrLf & "MSG_LOAD_ERROR=Menu non caricato" & vbCrLf &
                                 "[frmAboutAuthor]" & vbCrLf & "$frmAboutAuthor.Text=Autore" & vbCrLf)

        ResourceManagerLite.CurrentLanguageFile = sFile
        Assert.Equal("Menu non caricato", MyResources.MSG_LOAD_ERROR)
        ' The file defines MSG_LOAD_ERROR but not MSG_SAVE_ERROR, so the first text comes from the
        ' file and the second falls back to the built-in English text.
        Assert.Equal("Unable to save the menu.", MyResources.MSG_SAVE_ERROR)
        Using f As New frmAboutAuthor()
            ' A form's title is read from the section named after the form, under the key
            ' "$frmAboutAuthor.Text".
            Assert.Equal("Autore", f.Text)
        End Using

        ' This file is never written, so every text falls back to the resources again.
        ResourceManagerLite.CurrentLanguageFile = "prisania\User\prisania_launcher\Lang\prisaNia.yy.ini"
        Assert.Equal("Unable to load the menu.", MyResources.MSG_LOAD_ERROR)
    End Sub

    <Fact>
    Public Sub TheDefaultLanguageFileGetsEveryText()
        ' The test relies on setting the flag to True to write prisaNia.Default.ini, which is read
        ' just below; the flag is turned off again at once.
        ResourceManagerLite.CreateDefaultINI = True
        ResourceManagerLite.CreateDefaultINI = False

        Dim oDefault As New IniFile("prisania\User\prisania_launcher\Lang\prisaNia.Default.ini")
        ' Counting the MyResources properties by reflection means this check covers any text added
        ' later.
        Assert.Equal(GetType(MyResources).GetProperties().Length, oDefault.GetKeys("Global.Resources").Count)
        ' The stored text keeps the {0} and {1} placeholders unformatted, with its parts joined by
        ' the \§ sequence.
        Assert.Equal("peldeVio\§Programs: {0}\§Free space: {1}%", oDefault("Global.Resources", "DES_NOTIFY_ICON"))
    End Sub

End Class
