' Defines the abstract leaf of the menu tree with its launch options, plus a separator leaf. Every
' option setter passes the property name and backing field to CheckPropertyChanged instead of
' assigning directly. GetLinkType classifies a link string as URL, folder, executable or document.
' Leaves take part in tree walks through Explore, which reports a leaf to the explorer without any
' exit call.
Imports peldeVio.Utility

Namespace Data.Mnu

    Public MustInherit Class MenuLeaf
        Inherits MenuComponent

        Protected m_AutorunMode As MenuAutorunMode
        Protected m_ActionOnExe As MenuActionOnExe
        Protected m_WindowState As FormWindowState

        Public MustOverride ReadOnly Property LeafType() As MenuLeafType

        ''' <summary>
        ''' Protected, so only subclasses such as MenuSeparator can create leaves.
        ''' </summary>
        Protected Sub New()

        End Sub
        ''' <summary>
        ''' The checks run in order and the first match wins: a valid URI, then an existing
        ''' directory after resolving relative paths, then the extension. Only the extension test
        ''' does not need the path to exist. Example: "notes.TXT" lowers to ".txt" and is a Document
        ''' even if missing. A path with no extension becomes a Document only if the file exists;
        ''' otherwise it falls back to Folder.
        ''' </summary>
        Public Shared Function GetLinkType(ByVal sLink As String) As MenuLinkType
            If Validation.IsValidUri(sLink) Then
                Return MenuLinkType.Url
            End If

            If System.IO.Directory.Exists(Globals.RelativeToAbsolute(sLink)) Then
                Return MenuLinkType.Folder
            End If

            Dim sExt As String = System.IO.Path.GetExtension(sLink).ToLower()
            If Not String.IsNullOrEmpty(sExt) Then
                ' Appending ";" makes the match whole-extension. ".bat" finds ".bat;", while a
                ' partial extension like ".ex" gives ".ex;" and matches nothing.
                If (".exe;.com;.bat;".Contains(sExt & ";")) Then
                    Return MenuLinkType.Executable
                Else
                    Return MenuLinkType.Document
                End If
            ElseIf System.IO.File.Exists(Globals.RelativeToAbsolute(sLink)) Then
                Return MenuLinkType.Document
            End If

            Return MenuLinkType.Folder
        End Function

        Protected m_HideSoftwareMenu As Boolean = False

        Public Property HideSoftwareMenu() As Boolean
            Get
                Return m_HideSoftwareMenu
            End Get
            Set(ByVal value As Boolean)
                ' The setter assigns nothing itself. Storing the value and any notification are
                ' left to CheckPropertyChanged, and the other option setters below follow the same
                ' pattern.
                CheckPropertyChanged("HideSoftwareMenu", m_HideSoftwareMenu, value)
            End Set
        End Property


        Protected m_IsNotOnMRU As Boolean = False

        Public Property IsNotOnMRU() As Boolean
            Get
                Return m_IsNotOnMRU
            End Get
            Set(ByVal value As Boolean)
                CheckPropertyChanged("IsNotOnMRU", m_IsNotOnMRU, value)
            End Set
        End Property

        Protected m_AsAdmin As Boolean = False

        Public Property AsAdmin() As Boolean
            Get
                Return m_AsAdmin
            End Get
            Set(ByVal value As Boolean)
                CheckPropertyChanged("AsAdmin", m_AsAdmin, value)
            End Set
        End Property

        Public Property AutorunMode() As MenuAutorunMode
            Get
                Return m_AutorunMode
            End Get
            Set(ByVal value As MenuAutorunMode)
                CheckPropertyChanged("AutorunMode", m_AutorunMode, value)
            End Set
        End Property

        Public Property ActionOnExe() As MenuActionOnExe
            Get
                Return m_ActionOnExe
            End Get
            Set(ByVal value As MenuActionOnExe)
                CheckPropertyChanged("ActionOnExe", m_ActionOnExe, value)
            End Set
        End Property

        Public Property WindowState() As FormWindowState
            Get
                Return m_WindowState
            End Get
            Set(ByVal value As FormWindowState)
                CheckPropertyChanged("WindowState", m_WindowState, value)
            End Set
        End Property

        ''' <summary>
        ''' A leaf has no children, so it gets a single EntryOnLeaf call at the caller's depth, with
        ''' no matching exit.
        ''' </summary>
        Public Overrides Sub Explore(ByVal depth As Integer, ByVal explorer As IMenuExplorer)
            explorer.EntryOnLeaf(depth, Me)
        End Sub
    End Class

    ''' <summary>
    ''' Carries no data of its own. Clone returns a fresh instance, while Copy and Display do
    ''' nothing, and only LeafType sets it apart.
    ''' </summary>
    Public Class MenuSeparator
        Inherits MenuLeaf

#Region "Constructors"

        Public Sub New()
            'NOP
        End Sub
#End Region ' Constructors

        Public Overrides Function Clone() As MenuComponent
            Return New MenuSeparator
        End Function

        Public Overrides Sub Copy(ByVal oOther As MenuComponent)
            'NOP
        End Sub

        Public Overrides Sub Display(ByVal depth As Integer)
            'NOP
        End Sub

        Public Overrides ReadOnly Property LeafType() As MenuLeafType
            Get
                Return MenuLeafType.Separator
            End Get
        End Property
    End Class
End Namespace
