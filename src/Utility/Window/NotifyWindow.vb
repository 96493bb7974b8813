Imports System.Drawing.Drawing2D

Namespace Utility.Window
    ''' <summary>
    ''' A small borderless notice at the bottom right of the screen that shows a title and a text and
    ''' closes by itself after WAIT_TIME milliseconds. A click on the text raises TextClicked and closes it.
    ''' </summary>
    Public Class NotifyWindow
        Inherits Form

        Public Enum BackgroundStyles
            Solid
            BackwardDiagonalGradient
            ForwardDiagonalGradient
            HorizontalGradient
            VerticalGradient
        End Enum

        Public Event TextClicked As EventHandler

        Public BackgroundStyle As BackgroundStyles = BackgroundStyles.VerticalGradient
        Public Blend As Blend
        Public GradientColor As Color = Color.White
        Public TitleColor As Color = SystemColors.ControlText
        Public TitleFont As Font
        Public TextColor As Color = SystemColors.ControlText

        Private Const WAIT_TIME As Integer = 5000

        Protected rDisplay As Rectangle
        Private m_Title As String
        Private m_Text As String
        Private WithEvents m_Timer As New Timer()

        Public Sub New(ByVal title As String, ByVal text As String)
            m_Title = title
            m_Text = Message.ExpandCtrlChars(text)
            TitleFont = Font
            FormBorderStyle = FormBorderStyle.None
            StartPosition = FormStartPosition.Manual
            ShowInTaskbar = False
            TopMost = True
            SetDimensions(Width, Height)
        End Sub

        Public ReadOnly Property ActualHeight() As Integer
            Get
                Return rDisplay.Height - 1
            End Get
        End Property

        Public Sub SetDimensions(ByVal width As Integer, ByVal height As Integer)
            Size = New Size(width, height)
            rDisplay = New Rectangle(0, 0, width, height)
        End Sub

        Public Sub Notify()
            Dim rScreen As Rectangle = Screen.PrimaryScreen.WorkingArea
            Location = New Point(rScreen.Right - Width - 10, rScreen.Bottom - Height - 10)
            Show()
            m_Timer.Interval = WAIT_TIME
            m_Timer.Start()
        End Sub

        Protected Overridable Sub drawBorder(ByVal fx As Graphics)
            fx.DrawRectangle(Pens.Gray, 0, 0, Width - 1, ActualHeight)
        End Sub

        Private ReadOnly Property TextRectangle() As Rectangle
            Get
                Return New Rectangle(8, 40, Width - 16, Height - 48)
            End Get
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            TextRenderer.DrawText(e.Graphics, m_Title, TitleFont, New Rectangle(8, 8, Width - 16, 24), TitleColor, TextFormatFlags.WordBreak)
            TextRenderer.DrawText(e.Graphics, m_Text, Font, TextRectangle, TextColor, TextFormatFlags.WordBreak)
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If TextRectangle.Contains(e.Location) Then
                RaiseEvent TextClicked(Me, EventArgs.Empty)
            End If
            Close()
        End Sub

        Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
            m_Timer.Stop()
            Close()
        End Sub

    End Class
End Namespace
