''' <summary>
''' The picture shown while the launcher starts; frmMain closes it, fading, on its first activation.
''' </summary>
Public Class frmSplashScreen
    Inherits Form

    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.CenterScreen
        ShowInTaskbar = False
        BackgroundImage = My.Resources.IMG_SPLASH
        ClientSize = BackgroundImage.Size
    End Sub

    Public Sub CloseFading()
        While Opacity > 0.1
            Opacity -= 0.1
            Refresh()
            Threading.Thread.Sleep(30)
        End While
        Close()
    End Sub

End Class
