' Extends the standard CheckBox with a ToolTipText string property kept in a private field.
Namespace Utility.Window
Public Class CheckBoxEx
    Inherits CheckBox

    '''<summary>
    '''ToolTipText
    '''</summary>
    Private m_ToolTipText As String
    ''' <summary>
    ''' ToolTipText
    ''' </summary>
    Public Property ToolTipText() As String
        Get
            Return m_ToolTipText
        End Get
        Set(ByVal value As String)
            ' Stores the value exactly as given, Nothing included, with no validation or change
            ' notification.
            m_ToolTipText = value
        End Set
    End Property

End Class
End Namespace
