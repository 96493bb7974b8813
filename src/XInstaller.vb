Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports peldeVio.Controller

''' <summary>
''' Installs a software package: the zip that frmFilesList exports, or an X-Software package with
''' the same layout. Entries at the zip root go to prisania\XDrive\, English_users\ to
''' prisania\XDrive\EN\, every other entry to prisania\ under its own path. Readme\wpp_property.ini
''' and Readme\wpp_description.txt describe the program and are not copied into the suite.
''' Progress and result are reported through the shared Notify event, on the installing thread.
''' </summary>
Public Class XInstaller

#Region " Declarations "

    Private Const PROPERTY_ENTRY As String = "Readme\wpp_property.ini"
    Private Const DESCRIPTION_ENTRY As String = "Readme\wpp_description.txt"
    Private Const ENGLISH_ENTRY As String = "English_users\"

    Public Enum EventType
        Start
        [Next]
        [Stop]
        Abort
    End Enum

    Public Enum PackageType
        XSoftware
        PortableSoftware
    End Enum

    Public Shared Event Notify(ByVal e As EventArgs)

#End Region

#Region " Event Args "

    Public Class EventArgs
        Inherits System.EventArgs
        Private m_EventType As EventType
        Public Sub New(ByVal oType As EventType)
            m_EventType = oType
        End Sub
        Public ReadOnly Property EventType() As EventType
            Get
                Return m_EventType
            End Get
        End Property
    End Class

    Public Class EventArgsStart
        Inherits EventArgs
        Private m_MaxCycle As Integer
        ''' <summary>
        ''' nMaxCycle is the number of Next events that follow.
        ''' </summary>
        Public Sub New(ByVal nMaxCycle As Integer)
            MyBase.New(EventType.Start)
            m_MaxCycle = nMaxCycle
        End Sub
        Public ReadOnly Property MaxCycle() As Integer
            Get
                Return m_MaxCycle
            End Get
        End Property
    End Class

    ''' <summary>
    ''' SoftwareList starts with the named program; a package that holds more adds them.
    ''' </summary>
    Public Class EventArgsStop
        Inherits EventArgs
        Private m_PackageName As String
        Private m_PackageType As PackageType
        Private m_PropertyFile As String
        Private m_SoftwareList As New List(Of Data.Mnu.MenuItem)
        Public Sub New(ByVal sAppName As String, ByVal oType As PackageType, ByVal sLink As String, ByVal sPropertyFile As String)
            MyBase.New(EventType.Stop)
            m_PackageName = sAppName
            m_PackageType = oType
            m_PropertyFile = sPropertyFile
            Dim oItem As New Data.Mnu.MenuItem(sAppName)
            oItem.Link = sLink
            m_SoftwareList.Add(oItem)
        End Sub
        Public ReadOnly Property PackageName() As String
            Get
                Return m_PackageName
            End Get
        End Property
        Public ReadOnly Property PackageType() As PackageType
            Get
                Return m_PackageType
            End Get
        End Property
        Public ReadOnly Property PropertyFile() As String
            Get
                Return m_PropertyFile
            End Get
        End Property
        Public ReadOnly Property SoftwareList() As List(Of Data.Mnu.MenuItem)
            Get
                Return m_SoftwareList
            End Get
        End Property
    End Class

    Public Class EventArgsAbort
        Inherits EventArgs
        Private m_Ex As Exception
        Private m_PackageName As String
        Public Sub New(ByVal ex As Exception, ByVal sPackageName As String)
            MyBase.New(EventType.Abort)
            m_Ex = ex
            m_PackageName = sPackageName
        End Sub
        Public ReadOnly Property ex() As Exception
            Get
                Return m_Ex
            End Get
        End Property
        Public ReadOnly Property PackageName() As String
            Get
                Return m_PackageName
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The zip holds no program: neither Readme\wpp_property.ini nor an executable at its root.
    ''' </summary>
    Public Class InvalidXSoftwareException
        Inherits ApplicationException
        Public Sub New(ByVal sPackageName As String)
            MyBase.New(sPackageName)
        End Sub
    End Class

#End Region

#Region " Public Functions "

    ''' <summary>
    ''' Start, one Next per zip entry, then Stop with the installed programs, or Abort with the
    ''' error. Nothing is copied when the package holds no program. After Stop every installed
    ''' program is announced through ChangesMediator.ProgramInstalled; an error of a listener there
    ''' is not one of the install.
    ''' </summary>
    Public Shared Sub Install(ByVal sPackageFileName As String)
        Dim sPackageName As String = Path.GetFileName(sPackageFileName)
        Dim oStop As EventArgsStop
        Try
            Using oZip As New ZipFile(sPackageFileName)
                oStop = ReadPackage(oZip, sPackageName)

                RaiseEvent Notify(New EventArgsStart(CInt(oZip.Count)))
                For Each oEntry As ZipEntry In oZip
                    Dim sTarget As String = TargetFileName(oEntry.Name)
                    If oEntry.IsFile AndAlso sTarget IsNot Nothing Then
                        ExtractEntry(oZip, oEntry, Globals.RelativeToAbsolute(sTarget))
                    End If
                    RaiseEvent Notify(New EventArgs(EventType.Next))
                Next

                RaiseEvent Notify(oStop)
            End Using

        Catch ex As Exception
            RaiseEvent Notify(New EventArgsAbort(ex, sPackageName))
            Return
        End Try

        For Each oItem As Data.Mnu.MenuItem In oStop.SoftwareList
            ChangesMediator.Istance().ProgramInstalled(Nothing, oItem.Text)
        Next
    End Sub

    ''' <summary>
    ''' True when a program of the package is already in the suite and the package's copy of its
    ''' config file carries the same "Soft.Version" as the installed one. When the package has no
    ''' such file, the program being there is enough. A zip that cannot be read, or that holds no
    ''' program, gives False: Install then reports why.
    ''' </summary>
    Public Shared Function DetectIfSamePackageExist(ByVal sZipFileName As String) As Boolean
        Try
            Using oZip As New ZipFile(sZipFileName)
                For Each oItem As Data.Mnu.MenuItem In ReadPackage(oZip, Path.GetFileName(sZipFileName)).SoftwareList
                    If File.Exists(oItem.LinkAbsolute) Then
                        Dim sPackageVersion As String = oItem.SoftwareVersion
                        For Each oEntry As ZipEntry In oZip
                            Dim sTarget As String = TargetFileName(oEntry.Name)
                            If oEntry.IsFile AndAlso sTarget IsNot Nothing AndAlso _
                               String.Compare(Globals.RelativeToAbsolute(sTarget), oItem.ConfigFileName, True) = 0 Then
                                Dim sTempFile As String = Globals.GetTempFile()
                                ExtractEntry(oZip, oEntry, sTempFile)
                                Dim oIni As New Utility.IniFile(sTempFile)
                                sPackageVersion = oIni("Version", "Soft.Version")
                                Exit For
                            End If
                        Next
                        If sPackageVersion = oItem.SoftwareVersion Then
                            Return True
                        End If
                    End If
                Next
            End Using
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

#End Region

#Region " Helper Functions "

    ''' <summary>
    ''' Builds the Stop notice from the package, before anything is unpacked. The property file
    ''' describes the program; without one, every executable at the zip root is an X-Software.
    ''' </summary>
    Private Shared Function ReadPackage(ByVal oZip As ZipFile, ByVal sPackageName As String) As EventArgsStop
        Dim oStop As EventArgsStop = Nothing
        Dim oProperty As ZipEntry = Nothing
        Dim oDescription As ZipEntry = Nothing
        Dim oRootExes As New List(Of String)

        For Each oEntry As ZipEntry In oZip
            Dim sName As String = oEntry.Name.Replace("/", "\")
            If String.Compare(sName, PROPERTY_ENTRY, True) = 0 Then
                oProperty = oEntry
            ElseIf String.Compare(sName, DESCRIPTION_ENTRY, True) = 0 Then
                oDescription = oEntry
            ElseIf oEntry.IsFile AndAlso Not sName.Contains("\") AndAlso _
                   String.Compare(Path.GetExtension(sName), ".exe", True) = 0 Then
                oRootExes.Add(sName)
            End If
        Next

        If oProperty IsNot Nothing Then
            Dim sPropertyFile As String = Globals.GetTempFile()
            ExtractEntry(oZip, oProperty, sPropertyFile)
            Dim oIni As New Utility.IniFile(sPropertyFile)
            Dim oItem As New Data.Mnu.MenuItem(oIni("MenuData", "Text"))
            oItem.Link = oIni("MenuData", "Link")
            oStop = New EventArgsStop(oItem.Text, If(oItem.IsXSoftware, PackageType.XSoftware, PackageType.PortableSoftware), oItem.Link, sPropertyFile)
        Else
            For Each sName As String In oRootExes
                If oStop Is Nothing Then
                    oStop = New EventArgsStop(Path.GetFileNameWithoutExtension(sName), PackageType.XSoftware, "prisania\XDrive\" & sName, "")
                Else
                    Dim oItem As New Data.Mnu.MenuItem(Path.GetFileNameWithoutExtension(sName))
                    oItem.Link = "prisania\XDrive\" & sName
                    oStop.SoftwareList.Add(oItem)
                End If
            Next
        End If

        If oStop Is Nothing Then
            Throw New InvalidXSoftwareException(sPackageName)
        End If

        If oDescription IsNot Nothing Then
            Dim sTempFile As String = Globals.GetTempFile()
            ExtractEntry(oZip, oDescription, sTempFile)
            Dim sDescription As String = File.ReadAllText(sTempFile)
            For Each oItem As Data.Mnu.MenuItem In oStop.SoftwareList
                oItem.Description = sDescription
            Next
        End If
        Return oStop
    End Function

    ''' <summary>
    ''' The suite path, relative, of a zip entry; Nothing for the two Readme files read by
    ''' ReadPackage. Example: "English_users\X-App.ini" goes to "prisania\XDrive\EN\X-App.ini".
    ''' </summary>
    Private Shared Function TargetFileName(ByVal sEntryName As String) As String
        Dim sName As String = sEntryName.Replace("/", "\")
        If String.Compare(sName, PROPERTY_ENTRY, True) = 0 OrElse String.Compare(sName, DESCRIPTION_ENTRY, True) = 0 Then
            Return Nothing
        ElseIf sName.StartsWith(ENGLISH_ENTRY, StringComparison.OrdinalIgnoreCase) Then
            Return "prisania\XDrive\EN\" & sName.Substring(ENGLISH_ENTRY.Length)
        ElseIf Not sName.Contains("\") Then
            Return "prisania\XDrive\" & sName
        Else
            Return "prisania\" & sName
        End If
    End Function

    Private Shared Sub ExtractEntry(ByVal oZip As ZipFile, ByVal oEntry As ZipEntry, ByVal sFileName As String)
        Dim sFolder As String = Path.GetDirectoryName(sFileName)
        If Not String.IsNullOrEmpty(sFolder) Then
            Directory.CreateDirectory(sFolder)
        End If
        ' An installed file replaces the one already in the suite.
        Using oInput As Stream = oZip.GetInputStream(oEntry)
            Using oOutput As FileStream = File.Create(sFileName)
                Dim Buffer(4096) As Byte
                ICSharpCode.SharpZipLib.Core.StreamUtils.Copy(oInput, oOutput, Buffer)
            End Using
        End Using
    End Sub

#End Region

End Class
