' Visitor callbacks for a menu tree walk: node entry and exit, and leaf entry, each with its
' depth.
Namespace Data.Mnu
    Public Interface IMenuExplorer
    
        Sub EntryOnNode(ByVal depth As Integer, ByVal item As MenuNode)
        Sub ExitOnNode(ByVal depth As Integer, ByVal item As MenuNode)
        Sub EntryOnLeaf(ByVal depth As Integer, ByVal item As MenuLeaf)    

    End Interface
End Namespace
