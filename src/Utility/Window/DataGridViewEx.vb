Imports System.Windows.Forms.VisualStyles
Imports System.ComponentModel
Imports System.Drawing.Drawing2D


Namespace Utility.Window
    ''' <summary>
    ''' Classe handicap de la DataGridView
    ''' </summary>
    Public Class DataGridViewEx
        Inherits DataGridView

        ''' <summary>
        ''' Enregistrement de la grille (Obligatoire)
        ''' </summary>
        Public Class GridRecord
            ''' <summary>
            ''' A non-empty Header makes this record a group header row, drawn 50 px high by
            ''' RowPostPaint.
            ''' </summary>
            Public Header As String
        End Class

        'Liste des variables
        Dim m_GridValues As New List(Of GridRecord)
        Dim m_GroupHeader As String = ""

        ''' <summary>
        ''' Event pour déssiner le background
        ''' </summary>
        Public Event GridPaintBackground(ByVal sender As Object, ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal gridBounds As Rectangle)


        Public Sub New()
            ' Rows are supplied only by count from m_GridValues. The VirtualMode overload below
            ' always returns True and ignores assignments.
            MyBase.VirtualMode = True
        End Sub

#Region "Surcharge des méthodes"

        ''' <summary>
        ''' Surcharge du déssin de fond ajout d'un event "GridPaintBackground"
        ''' </summary>
        Protected Overrides Sub PaintBackground(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal gridBounds As System.Drawing.Rectangle)
            MyBase.PaintBackground(graphics, clipBounds, gridBounds)
            RaiseEvent GridPaintBackground(Me, graphics, clipBounds, gridBounds)
        End Sub

        ''' <summary>
        ''' Refresh de l'objet (gère automatiquement la taille de la liste "m_GridValues")
        ''' </summary>
        Public Overrides Sub Refresh()
            ' RowCount is synced to the list before the base repaint, so painting never indexes
            ' past the list.
            RefreshRows()
            MyBase.Refresh()
        End Sub

        ''' <summary>
        ''' Surcharge de l'event MouseDown
        ''' </summary>
        Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
            MyBase.OnMouseDown(e)

            'Seléctionner le row
            Dim HitInfo As DataGridView.HitTestInfo = HitTest(e.Location.X, e.Location.Y)
            ' HitTest returns -1 over column headers or empty space. Any mouse button, right
            ' included, selects the row under the pointer.
            If HitInfo.RowIndex > -1 Then
                Rows(HitInfo.RowIndex).Selected = True
            End If
        End Sub

#End Region

#Region "Propriétés"

        Public Property GroupHeader() As String
            Get
                Return m_GroupHeader
            End Get
            Set(ByVal value As String)
                m_GroupHeader = value
            End Set
        End Property

        ''' <summary>
        ''' Permet de rafraichir les colonnes
        ''' </summary>
        Public Sub RefreshRows()
            ' AddValue does not change RowCount, so call this after adding to Values. The row
            ' event handlers index m_GridValues by row index and need the two to match.
            RowCount = m_GridValues.Count
        End Sub

        ''' <summary>
        ''' TRUE pour activer le mode virtual
        ''' </summary>
        Public Overloads Property VirtualMode() As Boolean
            Get
                Return True
            End Get
            Set(ByVal value As Boolean)
            End Set
        End Property

        ''' <summary>
        ''' Tableau interne de la DataGridView
        ''' </summary>
        Public ReadOnly Property Values() As List(Of GridRecord)
            Get
                Return m_GridValues
            End Get
        End Property

        ''' <summary>
        ''' Ajouter une valeur au tableau de la DataGrid
        ''' </summary>
        Public Function AddValue(ByVal value As GridRecord) As GridRecord
            m_GridValues.Add(value)
            Return value
        End Function

#End Region

#Region "Gestion interne"

        Private Sub DataGridViewEx_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
            Dim i As Integer = 0

            For Each oValue As GridRecord In m_GridValues
                ' Rows(i) relies on RowCount being at least the list size, as set by RefreshRows.
                If Rows(i).Visible Then
                    If Not String.IsNullOrEmpty(oValue.Header) Then
                        ' Header rows are repainted on resize because their text and gradient line
                        ' span the full row width.
                        InvalidateRow(i)
                    End If
                End If

                i += 1
            Next
        End Sub

        Private Sub DataGridViewEx_RowHeightInfoNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowHeightInfoNeededEventArgs) Handles Me.RowHeightInfoNeeded
            ' In Visual Basic a Nothing string compares equal to "", so records with no Header
            ' keep the default height.
            If m_GridValues(e.RowIndex).Header <> "" Then
                e.Height = 50
            End If
        End Sub

        Private Sub DataGridViewEx_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles Me.RowPostPaint
            If m_GridValues(e.RowIndex).Header <> "" Then
                Try
                    ' Mono passes RowsDefaultCellStyle as it is, without the font and colours the
                    ' grid's DefaultCellStyle gives: that one is read then.
                    Dim RowStyle As DataGridViewCellStyle = e.InheritedRowStyle
                    If RowStyle.Font Is Nothing Then RowStyle = DefaultCellStyle
                    Dim BrushBack As New SolidBrush(RowStyle.BackColor)
                    Dim RectAround As Rectangle = e.RowBounds
                    Select Case BorderStyle
                        Case System.Windows.Forms.BorderStyle.FixedSingle
                            ' The fill is shortened by the border thickness: 1 px for FixedSingle,
                            ' 2 px for Fixed3D.
                            RectAround.Height -= 1
                        Case System.Windows.Forms.BorderStyle.Fixed3D
                            RectAround.Height -= 2
                    End Select

                    ' Filling with the row back colour covers the cells already painted, so a
                    ' header row shows only its text and line.
                    e.Graphics.FillRectangle(BrushBack, RectAround)

                    Dim FolderFont As New System.Drawing.Font(RowStyle.Font, FontStyle.Bold)
                    If String.IsNullOrEmpty(m_GroupHeader) Then
                        ' Text sits 20 px below the row top, which is well inside the 50 px height
                        ' set for header rows.
                        e.Graphics.DrawString(m_GridValues(e.RowIndex).Header, FolderFont, Brushes.Blue, RectAround.X + 2, RectAround.Y + 20)
                    Else
                        e.Graphics.DrawString(m_GroupHeader + " " + m_GridValues(e.RowIndex).Header, FolderFont, Brushes.Blue, RectAround.X + 2, RectAround.Y + 20)
                    End If

                    'Line
                    Dim CouleurDepart As Color = Color.Blue
                    Dim CouleurFin As Color = Color.White

                    ' A 50 px row at y = 0 gets a 4 px line at y 37 to 40, fading from blue to
                    ' white left to right.
                    Dim rect As New Rectangle(RectAround.X, RectAround.Bottom - 13, RectAround.Width, 4)
                    Using LinearBrush As Brush = New LinearGradientBrush(rect, CouleurDepart, CouleurFin, LinearGradientMode.Horizontal)
                        e.Graphics.FillRectangle(LinearBrush, rect)
                    End Using

                    BrushBack.Dispose()
                    FolderFont.Dispose()
                    ' The fill also covers the row header, so it is redrawn here without the
                    ' selection background. Mono would paint a hidden one too.
                    If RowHeadersVisible Then e.PaintHeader(False)
                Catch ex As Exception
                    ' Drawing errors are only written to the console, and the row may be left
                    ' partly drawn.
                    Console.WriteLine(ex.Message)
                End Try
            End If
        End Sub

#End Region

    End Class

End Namespace
