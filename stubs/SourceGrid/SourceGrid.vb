' Replaces the SourceGrid grid (SourceGrid is not served here): only what regress_dess and
' Export_Ellipse use. A control that paints its cells and ticks a checkbox cell on click.
Namespace DevAge.Drawing
    Public Enum ContentAlignment
        TopLeft = 1
        TopCenter = 2
        TopRight = 4
        MiddleLeft = 16
        MiddleCenter = 32
        MiddleRight = 64
        BottomLeft = 256
        BottomCenter = 512
        BottomRight = 1024
    End Enum
End Namespace

Namespace SourceGrid

    Public Enum CellOptimizeMode
        [Default]
        ForRows
        ForColumns
    End Enum

    Public Enum GridSelectionMode
        Cell
        Row
        Column
    End Enum

    Public Enum ClipboardMode
        None
        Copy
    End Enum

    Public Class SelectionBase
        Public Property EnableMultiSelection As Boolean = True
    End Class

    Public Class ColumnInfo
        Public Property Width As Integer = 80
    End Class

    Public Class Grid
        Inherits Panel

        ''' <summary>
        ''' Every row here is 20 pixels high, whereas SourceGrid rows each carry their own height.
        ''' </summary>
        Const hauteur As Integer = 20
        Private cellules(-1, -1) As Cells.Cell
        Public ReadOnly Property Columns As New List(Of ColumnInfo)
        Public ReadOnly Property Selection As New SelectionBase
        ''' <summary>
        ''' These settings are only stored: nothing here sorts, selects, copies to the clipboard or
        ''' shows a tooltip, as SourceGrid does from them.
        ''' </summary>
        Public Property EnableSort As Boolean
        Public Property OptimizeMode As CellOptimizeMode
        Public Property SelectionMode As GridSelectionMode
        Public Property ClipboardMode As ClipboardMode
        Public Property ToolTipText As String
        ''' <summary>
        ''' Fixed rows and columns paint and scroll like all the others here, whereas SourceGrid
        ''' keeps them in view.
        ''' </summary>
        Public Property FixedRows As Integer
        Public Property FixedColumns As Integer
        Public Property AutoStretchColumnsToFitWidth As Boolean

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
            AutoScroll = True
            BackColor = SystemColors.Window
        End Sub

        ''' <summary>Vide la grille et lui donne rows lignes et cols colonnes.</summary>
        Public Sub [Redim](rows As Integer, cols As Integer)
            ' All cells are dropped here, whereas SourceGrid's Redim keeps the cells that still
            ' fall inside the new size.
            cellules = New Cells.Cell(rows - 1, cols - 1) {}
            Columns.Clear()
            For i As Integer = 1 To cols
                Columns.Add(New ColumnInfo)
            Next
            ' A zero width gives no horizontal scrolling, so columns past the right edge are cut
            ' off, unlike in SourceGrid.
            AutoScrollMinSize = New Size(0, rows * hauteur)
            Invalidate()
        End Sub

        Public ReadOnly Property RowsCount As Integer
            Get
                Return cellules.GetLength(0)
            End Get
        End Property

        Default Public Property Item(row As Integer, col As Integer) As Cells.Cell
            Get
                Return cellules(row, col)
            End Get
            Set(value As Cells.Cell)
                cellules(row, col) = value
                Invalidate()
            End Set
        End Property

        ' Largeurs peintes : la dernière colonne prend la place restante si on étire.
        Private Function largeurs() As Integer()
            Dim l() As Integer = Columns.Select(Function(c) c.Width).ToArray()
            If AutoStretchColumnsToFitWidth AndAlso l.Length > 0 Then l(l.Length - 1) += Math.Max(0, ClientSize.Width - l.Sum())
            Return l
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim l() As Integer = largeurs()
            Dim x, y As Integer
            For r As Integer = 0 To RowsCount - 1
                x = AutoScrollPosition.X
                y = AutoScrollPosition.Y + r * hauteur
                For c As Integer = 0 To l.Length - 1
                    Dim cel As Cells.Cell = cellules(r, c)
                    If cel IsNot Nothing Then
                        Dim w As Integer = 0
                        For k As Integer = c To Math.Min(c + cel.ColumnSpan, l.Length) - 1
                            w += l(k)
                        Next
                        cel.Dessine(e.Graphics, New Rectangle(x, y, w - 1, hauteur - 1), Font)
                        c += cel.ColumnSpan - 1
                        x += w
                    Else
                        x += l(c)
                    End If
                Next
            Next
        End Sub

        ' Un clic sur une case à cocher l'inverse.
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim r As Integer = (e.Y - AutoScrollPosition.Y) \ hauteur
            Dim x As Integer = e.X - AutoScrollPosition.X
            Dim l() As Integer = largeurs()
            For c As Integer = 0 To l.Length - 1
                If x < l(c) Then
                    If r < RowsCount AndAlso TypeOf cellules(r, c) Is Cells.CheckBox Then
                        cellules(r, c).Value = Not CBool(cellules(r, c).Value)
                        Invalidate()
                    End If
                    Exit For
                End If
                x -= l(c)
            Next
        End Sub
    End Class

End Namespace

Namespace SourceGrid.Cells

    Public Class Cell
        Public Property Value As Object
        Public Property View As New Views.Cell
        Public Property ColumnSpan As Integer = 1

        Public Sub New()
        End Sub

        Public Sub New(valeur As Object)
            Value = valeur
        End Sub

        Protected Friend Overridable Sub Dessine(g As Graphics, rect As Rectangle, police As Font)
            Using fond As New SolidBrush(View.BackColor)
                g.FillRectangle(fond, rect)
            End Using
            g.DrawRectangle(SystemPens.ControlDark, rect)
            Dim a As Integer = View.TextAlignment
            Dim format As New StringFormat
            format.Alignment = If((a And &H111) <> 0, StringAlignment.Near, If((a And &H222) <> 0, StringAlignment.Center, StringAlignment.Far))
            format.LineAlignment = If(a < 16, StringAlignment.Near, If(a < 256, StringAlignment.Center, StringAlignment.Far))
            g.DrawString(Convert.ToString(Value), police, SystemBrushes.ControlText, rect, format)
        End Sub
    End Class

    Public Class ColumnHeader
        Inherits Cell
        Public Sub New(Optional valeur As Object = Nothing)
            MyBase.New(valeur)
            View.BackColor = SystemColors.Control
        End Sub
    End Class

    Public Class RowHeader
        Inherits ColumnHeader
    End Class

    Public Class CheckBox
        Inherits Cell
        Public Sub New()
            MyBase.New(False)
        End Sub

        Protected Friend Overrides Sub Dessine(g As Graphics, rect As Rectangle, police As Font)
            g.FillRectangle(Brushes.White, rect)
            g.DrawRectangle(SystemPens.ControlDark, rect)
            ControlPaint.DrawCheckBox(g, rect.X + (rect.Width - 13) \ 2, rect.Y + (rect.Height - 13) \ 2, 13, 13,
                                      If(CBool(Value), ButtonState.Checked, ButtonState.Normal))
        End Sub
    End Class

End Namespace

Namespace SourceGrid.Cells.Views
    Public Class Cell
        Public Property BackColor As Color = Color.White
        Public Property TextAlignment As DevAge.Drawing.ContentAlignment = DevAge.Drawing.ContentAlignment.MiddleLeft
    End Class
End Namespace

Namespace SourceGrid.Cells.Editors
    Public Class TextBox
        ''' <summary>
        ''' The value type is ignored and no cell can be edited in this stub, unlike with
        ''' SourceGrid's editors.
        ''' </summary>
        Public Sub New(type As Type)
        End Sub
    End Class

    Public Class TextBoxNumeric
        Inherits TextBox
        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub
    End Class
End Namespace

Namespace SourceGrid.Cells.Controllers
    Public Class CustomEvents
    End Class
End Namespace
