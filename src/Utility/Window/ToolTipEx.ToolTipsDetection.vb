Namespace Utility.Window
    Partial Public Class ToolTipEx

        ''' <summary>
        ''' Called on every mouse move over an object given to SetObject: its ToolTipText is shown
        ''' after the delay, one item height below the cursor; an object without text hides it.
        ''' </summary>
        Private Sub ToolTipsDetection(ByVal sender As Object)
            Dim sText As String = ToolTipText(sender)

            If String.IsNullOrEmpty(sText) Then
                ToolTipClear()
            Else
                Dim pt As Point = Cursor.Position
                pt.Offset(0, GetSize(sender).Height)
                SetToolTipDelayed(m_control, sText, pt)
            End If
        End Sub

    End Class
End Namespace
