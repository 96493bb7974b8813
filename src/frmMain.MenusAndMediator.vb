' Holds two expandible menus and a changes mediator, declared WithEvents so frmMain methods can
' handle their events.
Imports peldeVio.Controller
Imports peldeVio.Utility

Partial Public Class frmMain
    Inherits peldeVio.Utility.Window.SnappedForm

    Dim WithEvents m_TreeExpandibleMenu As peldeVio.Utility.ExpandibleMenu

    Dim WithEvents m_LsvExpandibleMenu As peldeVio.Utility.ExpandibleMenu

    Private WithEvents m_Changes As ChangesMediator
End Class
