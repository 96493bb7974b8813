Imports System.ComponentModel


Namespace Utility.Window
    ''' <summary>
    ''' Bouton permettant de contenir un menu de séléction de valeur
    ''' </summary>
    Public Class ChoiceButton
        Inherits Button

        ''' <summary>
        ''' ARROW_SPACE is the pixel width of the arrow zone at the right edge. ARROW_PAN keeps the
        ''' separator bar that many pixels away from the top and bottom edges.
        ''' </summary>
        Private Const ARROW_SPACE As Integer = 15
        Private Const ARROW_PAN As Integer = 4

        'Déterminer si l'utilisateur a cliqué sur la zone de fleche
        Private m_IsInArrowArea As Boolean = False


        ''' <summary>
        ''' Dessiner la barre et la fleche
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            DrawBar(e.Graphics)
            DrawArrow(e.Graphics)
        End Sub

        ''' <summary>
        ''' Traiter le clic, si le clic est dans la zone de la fleche ouvrir le menu contextuel
        ''' </summary>
        Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
            If m_IsInArrowArea AndAlso Not Me.ContextMenuStrip Is Nothing Then
                ' Show(Parent, point) takes coordinates in the parent's space, so the button's
                ' Location is added. The menu then opens just below the button, lined up with the
                ' separator bar.
                Dim PosPoint As Point = New Point(Me.Location.X + BarAreaStart, Me.Location.Y + Me.Height)
                Me.ContextMenuStrip.Show(Me.Parent, PosPoint)
            Else
                MyBase.OnClick(e)
            End If
        End Sub

        ''' <summary>
        ''' Traiter le début du clic pour savoir si on clique dans la zone de la fleche
        ''' </summary>
        Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
            ' The arrow zone is decided here because OnClick receives no mouse coordinates.
            If e.Location.X >= BarAreaStart Then
                m_IsInArrowArea = True
            Else
                m_IsInArrowArea = False
            End If

            MyBase.OnMouseDown(e)
        End Sub


#Region "Graphique"

        ''' <summary>
        ''' Obtenir la colonne de départ de la barre de menu
        ''' </summary>
        Private ReadOnly Property BarAreaStart() As Integer
            Get
                ' For example, a client width of 100 puts the bar at x = 85.
                Return ClientSize.Width - ARROW_SPACE
            End Get
        End Property

        ''' <summary>
        ''' Dessiner la barre
        ''' </summary>
        Private Sub DrawBar(ByVal g As Graphics)
            With g
                .DrawLine(Pens.Black, BarAreaStart, ARROW_PAN, BarAreaStart, ClientSize.Height - ARROW_PAN)
                .DrawLine(Pens.White, BarAreaStart + 1, ARROW_PAN, BarAreaStart + 1, ClientSize.Height - ARROW_PAN)
            End With
        End Sub

        ''' <summary>
        ''' Dessiner la fleche
        ''' </summary>
        Private Sub DrawArrow(ByVal g As Graphics)
            With g
                Dim iArrowStart As Integer = BarAreaStart + 3
                ' The arrow is drawn at a fixed height (y 8 to 15) and is not centred on the
                ' button's height.
                Dim ptArrowStart As New Point(iArrowStart, 8)
                ' CInt rounds halves to even, so the tip lands at X+4 when X is even (88 -> 92)
                ' and at X+3 when X is odd (89 -> 92).
                Dim ptArrowMilieu As New Point(CInt(ptArrowStart.X + 3.5), ptArrowStart.Y + 7)
                Dim ptArrowEnd As New Point(ptArrowStart.X + 7, ptArrowStart.Y)

                Dim PtArrow() As Point = {ptArrowStart, ptArrowMilieu, ptArrowEnd}

                .DrawPolygon(Pens.Black, PtArrow)
                Dim BrsArrow As SolidBrush = New SolidBrush(Color.Black)
                .FillPolygon(BrsArrow, PtArrow)
                BrsArrow.Dispose()
                .DrawLine(Pens.White, ptArrowMilieu, ptArrowEnd)
            End With
        End Sub

#End Region

    End Class
End Namespace
