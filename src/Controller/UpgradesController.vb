Imports peldeVio.Data.Config
Imports peldeVio.Data.Mnu
Imports peldeVio.Utility
Imports System.Net
Imports System.IO
Imports System.Threading
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Xml

Namespace Controller
Public Class UpgradesController

#Region "Privates"
    Private Const WEB_PAGE_DOWNLOAD_APPLICATION As String = "http://www.launcher-downloads.example/main/download.php?view.1303"

    Private Shared m_MenuTree As MenuComponent
    Private Shared m_UpgradedList As List(Of peldeVio.Data.Mnu.MenuItemMached)

    Private Shared m_IsUpgradePending As Boolean = False
    Private Shared m_UpgradePendingLock As New Object
    Private Shared m_IsManualMode As Boolean = False
#End Region

#Region "Publics"
    Public Shared Sub OnStart(ByVal MenuTree As MenuComponent,
                              Optional ByVal bManualMode As Boolean = False)
        ' Only one check runs at a time. A second request only gets a notice.
        If m_IsUpgradePending = False Then

            ' Set before the thread starts, so that a second request right after this one is refused
            SyncLock m_UpgradePendingLock
                m_IsUpgradePending = True
            End SyncLock

            ' Set parameters as local variables
            m_MenuTree = MenuTree
            ' In manual mode the user is also told when no upgrades are found.
            m_IsManualMode = bManualMode

            ' Notify to user that a check are starting
            If bManualMode = True Then
                NotifyQueuer.Notify(MyResources.MSG_STARTING_NEW_CHECK_UPGRADE)
            End If

            ' Start thread for checking and downloading list
            Dim t1 As New Threading.Thread(AddressOf thOnStart)
            ' A foreground thread keeps the process alive until the check finishes.
            t1.IsBackground = False
            t1.Priority = Threading.ThreadPriority.Lowest
            t1.Start()

            ' Close any windows of upgrade
            frmUpgrades.Istance.Close()
        Else
            NotifyQueuer.Notify(MyResources.MSG_UPGRADE_CHECK_ALREADY_IN_PROGRESS)
        End If
    End Sub

    ''' <summary>
    ''' This is the entry point of the check thread. The pending flag is cleared in Finally, so any
    ''' failure still allows a new check.
    ''' </summary>
    Public Shared Sub thOnStart()
        Try

            ' Start check
            Call thChekUpdate()

        Catch Zex As ICSharpCode.SharpZipLib.Zip.ZipException
            ' Notifica del problema
            NotifyQueuer.Notify(MyResources.MSG_CORRUPTED_ZIP_DOWNLOAD_LIST)

        Catch ex As WebException
            ' Notifica del problema
            NotifyQueuer.Notify(MyResources.MSG_UNREACHABLE_DOWNLOAD_LIST_URL)

        Catch ex As Exception
            ' Notifica del problema
            NotifyQueuer.Notify(MyResources.MSG_UNABLE_TO_CHECK_UPGRADES)

        Finally
            ' Set the end of thread
            SyncLock m_UpgradePendingLock
                m_IsUpgradePending = False
            End SyncLock
        End Try
    End Sub

#End Region

#Region "Check di aggiornamento"
    Private Shared Sub Text_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        ' Apre la pagina per informazioni sul download
        If peldeVio.Data.Config.COptions.Culture = "it" Then
            ItemShell.ExecuteExplorer(WEB_PAGE_DOWNLOAD_APPLICATION)
        Else
            ' Cultures other than Italian get the English page by swapping the path segment.
            ItemShell.ExecuteExplorer(WEB_PAGE_DOWNLOAD_APPLICATION.Replace("/main/", "/en/"))
        End If
    End Sub

    ''' <summary>
    ''' GetWebListUpdate is outside the Try on purpose. Its download and zip exceptions must reach
    ''' thOnStart, which turns them into specific messages.
    ''' </summary>
    Private Shared Sub thChekUpdate()
        ' Get Info file from the server PrisaNia
        GetWebListUpdate()

        Try

            ' Build a full menu list
            Dim oListMaker As New ListProgramsMaker(m_MenuTree)
            Dim l As List(Of peldeVio.Data.Mnu.MenuItem) = oListMaker.MakeList()

            ' Check if there are some upgrades
            m_UpgradedList = GetUpgradedPrograms(l)

            ' Verifica se ci sono aggiornamenti
            If (Not m_UpgradedList Is Nothing) AndAlso (m_UpgradedList.Count > 0) Then

                ' Build the text message
                Dim sText As String
                ' A single upgrade uses its own message. Otherwise the count, for example 3, is
                ' put into the text.
                If m_UpgradedList.Count = 1 Then
                    sText = MyResources.MSG_ONE_UPGRADE_AVAILABLE

                Else
                    sText = peldeVio.Utility.Message.Format(MyResources.MSG_NEW_UPGRADES_AVAILABLE, New Object() {m_UpgradedList.Count})

                End If

                Dim nw As peldeVio.Utility.Window.NotifyWindow = NotifyQueuer.GetWindowTemplate(sText)
                ' The click reads the shared m_UpgradedList at click time. An older notice
                ' therefore shows the latest result.
                AddHandler nw.TextClicked, New EventHandler(AddressOf TextUpgrades_Clicked)
                NotifyQueuer.Notify(nw)

            Else
                If m_IsManualMode Then
                    NotifyQueuer.Notify(MyResources.MSG_NO_UPGRADE_AVAILABLE)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Shared Sub TextUpgrades_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        ' Visualizza la finestra di selezione degli upgrades
        frmUpgrades.Istance.DoShow(m_UpgradedList)
    End Sub

    Private Shared Function GetUpgradedPrograms(ByVal oPgmList As List(Of peldeVio.Data.Mnu.MenuItem)) As List(Of peldeVio.Data.Mnu.MenuItemMached)

        ' Prepara la lista temporanea degli aggiornabili
        Dim l As New List(Of peldeVio.Data.Mnu.MenuItemMached)
        Dim aUpg As New List(Of peldeVio.Data.Mnu.MenuItem)

        '#Create HashTables
        Dim UrlHash As New Dictionary(Of String, peldeVio.Data.Mnu.MenuItem)
        Dim NameHash As New Dictionary(Of String, peldeVio.Data.Mnu.MenuItem)

        ' Imposta i programmi che possono essere aggiornati
        For Each opm As peldeVio.Data.Mnu.MenuItem In oPgmList

            ' Seleziona le voci da verificare
            If opm.WppURL = "" Then

                aUpg.Add(opm)

                Try
                    '### Inserisce nello storico dela ricerca per nome
                    If Not NameHash.ContainsKey(opm.Text.ToLower) Then
                        NameHash.Add(opm.Text.ToLower, opm)
                    End If
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try

                Continue For
            End If

            ' A duplicate WppURLID makes Add throw, so the first item with that ID is kept.
            Try
                '### Inserisce nello storico delle ricerche per ID
                UrlHash.Add(opm.WppURLID, opm)
            Catch ex As Exception

            End Try

        Next

        ' Legge le URL da testare
        Try
            ' These relative paths resolve against the current working directory.
            If File.Exists("prisania\User\prisania_launcher\update.xml") Then

                ' Given a name, the reader takes it for an URI and turns "\" into "/", which under
                ' Mono names another file than File.Exists checked: the file is opened here.
                Using xmlRtd As New XmlTextReader(File.OpenRead("prisania\User\prisania_launcher\update.xml"))
                    ' External DTDs and entities named in the downloaded file are not resolved,
                    ' because no resolver is set.
                    xmlRtd.XmlResolver = Nothing

                    ' Cicla sui nodi del file XML
                    While xmlRtd.Read

                        Select Case xmlRtd.NodeType
                            Case XmlNodeType.Element
                                ' An empty item has no closing tag. processItemElem would read on
                                ' into the next item and swallow it.
                                If (Not xmlRtd.IsEmptyElement) Then
                                    Select Case xmlRtd.Name
                                        Case "item"
                                            Dim oUpdateItem As peldeVio.Data.Mnu.MenuItemMached = processItemElem(xmlRtd)

                                            ' Verifica che ci siano elementi da esaminare
                                            If Not String.IsNullOrEmpty(oUpdateItem.Name) Then

                                                ' Verifica eventuale upgrade launcher
                                                Try
                                                    ' An item whose link holds the same page id as
                                                    ' WEB_PAGE_DOWNLOAD_APPLICATION describes the
                                                    ' launcher itself. It is still matched against the
                                                    ' menu below like any other item.
                                                    If oUpdateItem.WppURL.ToLower.Contains("view.1303") Then
                                                        Dim currentVersion As String = oUpdateItem.Version.Trim

                                                        ' The launcher check runs only when the version text
                                                        ' has a space after the number. For example,
                                                        ' "2.1.358 beta" becomes "2.1.358", and the part
                                                        ' after the last dot, 358, is compared with the
                                                        ' assembly Build number.
                                                        If currentVersion.Contains(" ") Then
                                                            currentVersion = currentVersion.Substring(0, currentVersion.IndexOf(" "c))
                                                            ' A non-numeric last part makes CInt throw. The
                                                            ' empty catch then skips only the launcher notice,
                                                            ' not the matching.
                                                            Dim iCurVer As Integer = CInt(currentVersion.Substring(currentVersion.LastIndexOf("."c) + 1))
                                                            Dim iLchVer As Integer = My.Application.Info.Version.Build
                                                            If iCurVer > iLchVer Then

                                                                ' Autorizza l'aggiornamento di prisaNia
                                                                Dim sText As String = peldeVio.Utility.Message.Format(MyResources.MSG_MENU_UPGRADE_AVAILABLE,
                                                                                          New Object() {"peldeVio", iLchVer, iCurVer})
                                                                Dim nw As peldeVio.Utility.Window.NotifyWindow = NotifyQueuer.GetWindowTemplate(sText)
                                                                AddHandler nw.TextClicked, New EventHandler(AddressOf Text_Clicked)
                                                                NotifyQueuer.Notify(nw)
                                                            End If
                                                        End If
                                                    End If

                                                Catch ex As Exception
                                                End Try

                                                '@ Starts a Hashtable lookup
                                                Dim bAlreadyFound As Boolean = False

                                                '#Query Hash
                                                Try
                                                    If UrlHash.ContainsKey(oUpdateItem.WppURLID) Then

                                                        ' Ottiene il riferimento dall Hash di comodo
                                                        Dim t As peldeVio.Data.Mnu.MenuItem = UrlHash(oUpdateItem.WppURLID)

                                                        ' Verifica se il programma è aggiornabile
                                                        If (t.SoftwareVersion <> oUpdateItem.Version) OrElse
                                                                (t.XRevision <> oUpdateItem.Revision) Then

                                                            ' Predispone la struttura legando la voce MenuItem
                                                            oUpdateItem.MenuItem = t

                                                            ' Inserisce la struttura nella lista di ritorno
                                                            l.Add(oUpdateItem)
                                                        End If
                                                        ' An ID match ends the search even when the versions
                                                        ' are equal. An up-to-date item therefore never
                                                        ' falls through to the name lookup.
                                                        bAlreadyFound = True
                                                    End If
                                                Catch ex As Exception

                                                End Try

                                                '@ ENDS a Hashtable lookup for the LINK ##############################################

                                                '@ Starts a Hashtable lookup if item is not already FOUND 

                                                '## Prosegue nella ciclatura della voci di menu solo
                                                ' se non è stata trovato corrispondenza con URL
                                                If bAlreadyFound = False Then

                                                    ''#Query Hash
                                                    Try
                                                        If NameHash.ContainsKey(oUpdateItem.Name.ToLower) Then

                                                            ' Ottiene il riferimento dall Hash di comodo
                                                            Dim t As peldeVio.Data.Mnu.MenuItem = NameHash(oUpdateItem.Name.ToLower)

                                                            ' Verifica se il programma è aggiornabile
                                                            If (t.SoftwareVersion <> oUpdateItem.Version) OrElse
                                                                    (t.XRevision <> oUpdateItem.Revision) Then

                                                                ' Predispone la struttura legando la voce MenuItem
                                                                oUpdateItem.MenuItem = t

                                                                ' Inserisce la struttura nella lista di ritorno
                                                                l.Add(oUpdateItem)
                                                            End If
                                                        End If
                                                    Catch ex As Exception

                                                    End Try


                                                End If
                                                '@ ENDS a Hashtable lookup for the NAME ##############################
                                            End If


                                    End Select

                                End If
                        End Select
                    End While
                End Using
            End If

        Catch ex As Exception
            ' Any error reading the list shows an error box and returns the items matched before
            ' the failure.
            peldeVio.Utility.Message.MsgBoxError(ex)
        End Try

        ' Torna la lista degli eseguibili aggiornabili
        Return l
    End Function


    ''' <summary>
    ''' Reads the children of one item up to its closing tag. Text is stored under the name of the
    ''' element that is currently open. The reader is left after the closing tag so the caller's
    ''' loop continues from there.
    ''' </summary>
    Private Shared Function processItemElem(ByVal Xml As XmlReader) _
                                                        As peldeVio.Data.Mnu.MenuItemMached

        Dim sCurElem As String = ""
        Dim sOutput As String = ""

        '@ prepara la voce di ritorno da profilare
        Dim MyItem As New peldeVio.Data.Mnu.MenuItemMached

        '* Legge dal xml
        While Xml.Read

            ' This check comes before the Select so that the closing item tag ends the read
            ' instead of only clearing sCurElem.
            If (Xml.NodeType = XmlNodeType.EndElement AndAlso Xml.Name = "item") Then Exit While

            Select Case Xml.NodeType

                Case XmlNodeType.Text
                    Dim Text As String = Xml.Value.Trim

                    '* Inserisce nella struttura le informazioni del nodo letto
                    If sCurElem.Length <> 0 AndAlso Text.Length <> 0 Then
                        
                        Select Case sCurElem
                            Case "name"
                                MyItem.Name = Text
                            Case "version"
                                MyItem.Version = Text
                            Case "revision"
                                MyItem.Revision = Text
                            Case "link"
                                MyItem.WppURL = Text
                            Case "pubDate"
                                ' CDate uses the current culture. An unparsable date throws out of
                                ' the whole read into the handler in GetUpgradedPrograms.
                                MyItem.pubDate = CDate(Text)
                        End Select
                    End If
                    
                Case XmlNodeType.Element
                    ' Memorizza il tipo di tag in sCurElem
                    sCurElem = Xml.Name

                Case XmlNodeType.EndElement
                    sCurElem = ""

                Case Else

            End Select
        End While

        ' Traccia l'output
        Console.WriteLine(sOutput)

        ' Torna la voce analizzata
        Return MyItem
    End Function

    ''' <summary>
    ''' The old list and archive are deleted first, so a failed download leaves no stale update.xml
    ''' to compare against.
    ''' </summary>
    Private Shared Sub GetWebListUpdate()

        ' Se esiste il file da scaricare viene cancellato
        If File.Exists("prisania\User\prisania_launcher\update.xml") Then File.Delete("prisania\User\prisania_launcher\update.xml")

        ' Scarica dalla Chache il file compresso
        Dim tempFileName As String = "prisania\Cache\prisania_launcher\update.xml.zip"
        If File.Exists(tempFileName) Then File.Delete(tempFileName)

        ' Carica la lista degli aggiornamenti disponibili
        My.Computer.Network.DownloadFile(peldeVio.Data.Config.COptions.DownloadURL, tempFileName)

        ' Unzip the file and remove temp var
        UnZipList(tempFileName, "prisania\User\prisania_launcher\update.xml")

        If File.Exists(tempFileName) Then File.Delete(tempFileName)
    End Sub

    ''' <summary>
    ''' Only the first entry of the archive is extracted. An archive with no entries writes no XML,
    ''' and the check then finds no upgrades.
    ''' </summary>
    Private Shared Sub UnZipList(ByVal sZipFileName As String, ByVal sXMLFileName As String)
        Using s As ZipInputStream = New ZipInputStream(File.OpenRead(sZipFileName))

            Dim theEntry As ZipEntry

            theEntry = s.GetNextEntry()
            If theEntry IsNot Nothing Then

                Using oOutput As FileStream = File.Create(sXMLFileName)
                    Dim size As Integer = 2048
                    Dim data(2047) As Byte
                    While True
                        ' Read returns 0 at the end of the entry, which ends the copy.
                        size = s.Read(data, 0, data.Length)
                        If size > 0 Then
                            oOutput.Write(data, 0, size)
                        Else
                            Exit While
                        End If
                    End While
                End Using
            End If
        End Using

    End Sub

#End Region

#Region "Utility"
    ''' <summary>
    ''' Walks the menu tree and collects the executable items not flagged IgnoreUpgradesAlert.
    ''' Folders and other leaf types are skipped.
    ''' </summary>
    Private Class ListProgramsMaker
        Implements peldeVio.Data.Mnu.IMenuExplorer

#Region "Member, Property e Construtor"
        Private m_MenuTree As peldeVio.Data.Mnu.MenuComponent
        Private m_ListPrograms As List(Of peldeVio.Data.Mnu.MenuItem)

        Public Sub New(ByVal root As peldeVio.Data.Mnu.MenuComponent)
            m_MenuTree = root
            m_ListPrograms = New List(Of peldeVio.Data.Mnu.MenuItem)
        End Sub
#End Region

        ''' <summary>
        ''' The same list instance is cleared and refilled on every call.
        ''' </summary>
        Public Function MakeList() As List(Of peldeVio.Data.Mnu.MenuItem)
            '* Pulisce la lista corrente
            m_ListPrograms.Clear()

            '* Effettua la scansione e popola l'array dei programmi
            m_MenuTree.Explore(0, Me)

            '* Torna l'array
            Return m_ListPrograms
        End Function

#Region "Riferimenti all'interfaccia MenuExplorer"
        Private Sub OnLeaf(ByVal depth As Integer, ByVal item As peldeVio.Data.Mnu.MenuLeaf) Implements peldeVio.Data.Mnu.IMenuExplorer.EntryOnLeaf
            '* Verifica il tipo del DataLeaf
            If item.LeafType = peldeVio.Data.Mnu.MenuLeafType.Item Then

                Dim oItem As peldeVio.Data.Mnu.MenuItem = TryCast(item, peldeVio.Data.Mnu.MenuItem)
                If oItem IsNot Nothing AndAlso
                        oItem.LinkType = peldeVio.Data.Mnu.MenuLinkType.Executable AndAlso
                        oItem.IgnoreUpgradesAlert = False Then
                    '* Memorizza i Menu Item delle Path di scansione
                    m_ListPrograms.Add(oItem)
                End If

            Else
                '* Il DataLeaf non è una voce di programma per cui 
                '* non viene considerata nel numero delle voci da
                '* TRACCIARE OVVERO PER la lista degli elementi da UPGRADARE
            End If
        End Sub

        Private Sub OnNode(ByVal depth As Integer, ByVal item As peldeVio.Data.Mnu.MenuNode) Implements peldeVio.Data.Mnu.IMenuExplorer.EntryOnNode
            '* Non conta le directory
        End Sub

        Private Sub ExitOnNode(ByVal depth As Integer, ByVal item As peldeVio.Data.Mnu.MenuNode) Implements peldeVio.Data.Mnu.IMenuExplorer.ExitOnNode
            '* non conta le uscite delle directory
        End Sub

#End Region
    End Class

#End Region

End Class
End Namespace
