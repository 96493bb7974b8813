Imports System.Windows.Forms

Namespace Utility.Window
    ''' <summary>
    ''' Moves itself flush to a working-area edge after a non-client drag ends near that edge, but
    ''' only while DockEnabled is set.
    ''' </summary>
    Public Class SnappedForm
        Inherits System.Windows.Forms.Form
        ' Win32 Messages
        Const WM_NCLBUTTONDOWN As Int32 = &HA1
        Const WM_NCMOUSEMOVE As Int32 = &HA0
        Const WM_WINDOWPOSCHANGING As Int32 = &H46

        Dim m_FormIsDocked As Boolean = False
        Dim m_MouseDownPressed As Boolean = False
        Dim m_IsDockActive As Boolean = False

        ''' <summary>
        ''' The edge band is this percentage of the working area, so 10 on a 1920 pixel wide area
        ''' gives 192 pixels.
        ''' </summary>
        Dim m_DockBorderPercentage As Integer = 10

        ' Provide access to the internals to set the docking functionality
        Public Property DockEnabled() As Boolean
            Get
                Return m_IsDockActive
            End Get
            Set(ByVal value As Boolean)
                m_IsDockActive = value
            End Set
        End Property

        ' There is a border around the screen, the form gets docked if you stay with your mouse in this area
        ' Clamp between 0 and 40 percent
        Public Property DockBorderPercentage() As Integer
            Get
                Return m_DockBorderPercentage
            End Get
            Set(ByVal value As Integer)
                ' Values outside 0 to 40 are clamped, so -5 becomes 0 and 55 becomes 40.
                m_DockBorderPercentage = Math.Max(0, Math.Min(40, value))
            End Set
        End Property


        <System.Diagnostics.DebuggerHidden()>
        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

            If m_IsDockActive Then
                Select Case m.Msg
                    Case WM_NCLBUTTONDOWN
                        If Not m_MouseDownPressed Then
                            ' A press on the non-client area, such as the title bar, marks a
                            ' possible drag.
                            m_MouseDownPressed = True
                        End If
                        Exit Select
                    Case WM_NCMOUSEMOVE
                        ' Only the first non-client move after a press triggers a docking check,
                        ' so the check runs once per press.
                        If m_MouseDownPressed Then
                            m_MouseDownPressed = False
                            TryToDock()
                        End If
                        Exit Select
                    Case WM_WINDOWPOSCHANGING
                        ' Any position change clears the docked flag, including the Left and Top
                        ' assignments made by TryToDock.
                        m_FormIsDocked = False
                        Exit Select
                End Select
            End If

            ' Base handling always runs, so docking never consumes a message.
            MyBase.WndProc(m)
        End Sub

        ' Find out if we should dock or not based on the location the form gets dropped
        Private Sub TryToDock()
            If Not m_FormIsDocked Then

                Dim iScreenWidth As Integer = Screen.FromControl(Me).WorkingArea.Width
                Dim iScreenHeight As Integer = Screen.FromControl(Me).WorkingArea.Height
                ' The working area need not start at 0,0: a taskbar on the left or top, or a
                ' second monitor, moves its origin.
                Dim oOrigin As Point = Screen.FromControl(Me).WorkingArea.Location
                ' Division gives a fraction that is rounded on assignment, so 1366 at 10 percent
                ' gives 136.6, stored as 137.
                Dim iRenderedDockWidth As Integer = iScreenWidth * m_DockBorderPercentage / 100
                Dim iRenderedDockHeight As Integer = iScreenHeight * m_DockBorderPercentage / 100

                ' Right
                If Me.Location.X > oOrigin.X + iScreenWidth - Me.Width - iRenderedDockWidth Then
                    Me.Left = oOrigin.X + iScreenWidth - Me.Width
                    m_FormIsDocked = True
                End If
                ' Left
                If Me.Location.X < oOrigin.X + iRenderedDockWidth Then
                    ' If both the right and left tests pass, this assignment runs last and wins.
                    Me.Left = oOrigin.X
                    m_FormIsDocked = True
                End If
                ' Top
                If Me.Top < oOrigin.Y + iRenderedDockHeight Then
                    Me.Top = oOrigin.Y
                    m_FormIsDocked = True
                End If
                ' Bottom
                If Me.Location.Y > oOrigin.Y + iScreenHeight - Me.Height - iRenderedDockHeight Then
                    ' Max keeps the top edge on screen when the form is taller than the working
                    ' area.
                    Me.Top = oOrigin.Y + Math.Max(0, iScreenHeight - Me.Height)
                    m_FormIsDocked = True
                End If
            End If
        End Sub
    End Class
End Namespace
