' Draws a notification window whose gradient background has a separate caption band on top. For
' gradient styles, OnPaintBackground fills a 34-pixel banner from CaptionGradientColor to
' CaptionBackGroundColor. It then fills the rest from GradientColor to BackColor with the same
' direction and Blend, and draws a black border. The solid style fills the display area with
' BackColor alone and has no banner.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Namespace Utility.Window
Public Class NotifyWindowCaptioned
  Inherits peldeVio.Utility.Window.NotifyWindow
  ''' <summary>
  ''' Start and end colors of the caption banner; only gradient styles use them.
  ''' </summary>
  Public CaptionGradientColor As Color
  Public CaptionBackGroundColor As Color
    Public Sub New(ByVal title As String, ByVal text As String)
        MyBase.New(title, text)
    End Sub
  Protected Overrides Sub drawBorder(ByVal fx As System.Drawing.Graphics)
    ' The outline spans the full width and ActualHeight, not the display rectangle.
    fx.DrawRectangle(Pens.Black, 0, 0, Me.Width, Me.ActualHeight)
  End Sub
  Protected Overloads Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)



    Dim rGradient As Rectangle = Me.rDisplay
    ' One pixel narrower than the display area; both banner and body inherit this width.
    rGradient.Width -= 1


    If BackgroundStyle = BackgroundStyles.Solid Then

      Using b As New SolidBrush(BackColor)
        e.Graphics.FillRectangle(b, rDisplay)
      End Using

    Else
      Dim gradientMode As LinearGradientMode


      Select Case BackgroundStyle
        Case BackgroundStyles.BackwardDiagonalGradient
          gradientMode = LinearGradientMode.BackwardDiagonal
        Case BackgroundStyles.ForwardDiagonalGradient
          gradientMode = LinearGradientMode.ForwardDiagonal
        Case BackgroundStyles.HorizontalGradient
          gradientMode = LinearGradientMode.Horizontal
        Case Else
          gradientMode = LinearGradientMode.Vertical
      End Select


      ' Fixed banner height: with a display 120 pixels high, the banner covers 0 to 34 and the
      ' body starts at Y 34 with height 86.
      Dim intTitleHeight As Integer = 34
      Dim rBanner As Rectangle = rGradient


      rBanner.Height = intTitleHeight
      Using b2 As New LinearGradientBrush(rBanner, CaptionGradientColor, CaptionBackGroundColor, gradientMode)
        If Blend IsNot Nothing Then
          b2.Blend = Blend
        End If

        e.Graphics.FillRectangle(b2, rBanner)
      End Using

      ' The body starts at Y equal to the banner height, whatever rDisplay's own Y is.
      rGradient.Y = rBanner.Height
      rGradient.Height -= rBanner.Height

      Using b As New LinearGradientBrush(rGradient, GradientColor, BackColor, gradientMode)

        If Blend IsNot Nothing Then
          b.Blend = Blend
        End If

        e.Graphics.FillRectangle(b, rGradient)
      End Using

    End If



    ' The border is drawn last so that neither fill paints over it.
    drawBorder(e.Graphics)
  End Sub
End Class
End Namespace
