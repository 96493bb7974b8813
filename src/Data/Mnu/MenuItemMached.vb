' Holds one matched menu entry (name, version, URL, language, publication date) and provides
' static comparisons, usable as Comparison delegates, for sorting lists of entries by name or
' date. The Revision setter also derives Language from the revision text.
Namespace Data.Mnu

  Public Class MenuItemMached

    Public MenuItem As MenuItem

    Public Name As String
    Public Version As String


    Public WppURL As String

    Public Language As String = ""

    Public pubDate As Date

    ''' <summary>
    ''' Orders by Name with String.CompareTo, which is culture-sensitive; the Desc variant swaps the
    ''' arguments to reverse the order.
    ''' </summary>
    Public Shared Function CompareByName(ByVal X As MenuItemMached, ByVal Y As MenuItemMached) As Integer
      Return X.Name.CompareTo(Y.Name)
    End Function
    Public Shared Function CompareByNameDesc(ByVal X As MenuItemMached, ByVal Y As MenuItemMached) As Integer
      Return Y.Name.CompareTo(X.Name)
    End Function


    Public Shared Function CompareByDate(ByVal X As MenuItemMached, ByVal Y As MenuItemMached) As Integer
      Return X.pubDate.CompareTo(Y.pubDate)
    End Function
    Public Shared Function CompareByDateDesc(ByVal X As MenuItemMached, ByVal Y As MenuItemMached) As Integer
      Return Y.pubDate.CompareTo(X.pubDate)
    End Function

    Private m_Revision As String

    Public Property Revision() As String
      Get
        Return m_Revision
      End Get
      Set(ByVal value As String)
        m_Revision = value
        If m_Revision.ToLower.Contains("english") Then
          Language = "EN"
        End If
        If m_Revision.ToLower.Contains("italian") Then
          Language = "IT"
        End If

        m_Revision = Val(m_Revision).ToString()
      End Set
    End Property

    ''' <summary>
    ''' Returns WppURL from the first "view." (matched without regard to case) to the end, keeping
    ''' the original casing. Example: "a/View.42" gives "View.42". When the marker is absent,
    ''' IndexOf returns -1 and Substring throws, so the catch leaves the result "".
    ''' </summary>
    Public ReadOnly Property WppURLID() As String
      Get
        Dim sWppURL As String = Me.WppURL
        Dim sKey As String = ""
        Try
          sKey = sWppURL.Substring(sWppURL.ToLower.IndexOf("view."))
        Catch ex As Exception

        End Try

        Return sKey
      End Get
    End Property

  End Class
End Namespace
