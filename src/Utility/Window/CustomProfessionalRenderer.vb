' Custom toolbar and menu rendering that replaces the default item backgrounds with simple shapes
' in the ProfessionalColors.SeparatorLight colour.
Imports System.Windows.Forms
Imports System.Drawing

Namespace Utility.Window
    Friend Class CustomProfessionalRenderer
        Inherits ToolStripProfessionalRenderer

        ''' <summary>
        ''' A menu item gets a filled ellipse when selected and only an outline otherwise; the base
        ''' method is not called, so the default background is not drawn.
        ''' </summary>
        Protected Overrides Sub OnRenderMenuItemBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
            If (e.Item.Selected = True) Then
                Using selectedBrush As New SolidBrush(ProfessionalColors.SeparatorLight)
                    e.Graphics.FillEllipse(selectedBrush, e.Item.ContentRectangle)
                End Using
            Else
                Using borderPen As New Pen(ProfessionalColors.SeparatorLight)
                    e.Graphics.DrawEllipse(borderPen, e.Item.ContentRectangle)
                End Using
            End If
        End Sub

        Protected Overrides Sub OnRenderButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
            ' Shrinks the content rectangle by 2 pixels on every side. For example, 20x20 at (0,0)
            ' becomes 16x16 at (2,2), so the shape stays inside the item's edge.
            Dim bounds As Rectangle = Rectangle.Inflate(e.Item.ContentRectangle, -2, -2)

            If (e.Item.Selected = True) Then
                Using selectedBrush As New SolidBrush(ProfessionalColors.SeparatorLight)
                    e.Graphics.FillRectangle(selectedBrush, bounds)
                End Using
            Else
                Using borderPen As New Pen(ProfessionalColors.SeparatorLight)
                    e.Graphics.DrawRectangle(borderPen, bounds)
                End Using
            End If
        End Sub

    End Class
End Namespace
