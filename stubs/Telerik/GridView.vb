' Stand-in for Telerik UI for WinForms (Telerik.WinControls.UI): RadGridView with its columns,
' rows, cells and cell formatting, built on DataGridView. Written from the client's calls.
Imports System.Drawing.Drawing2D

Namespace Telerik.WinControls.UI

    ''' <summary>A column; FieldName is the name it was made with.</summary>
    Public Class GridViewDataColumn
        Inherits DataGridViewTextBoxColumn

        Public Sub New(fieldName As String)
            Name = fieldName
            HeaderText = fieldName
        End Sub

        ''' <summary>
        ''' Read-only and the same as Name, whereas Telerik's FieldName can be set apart from Name
        ''' and binds the column to a data field.
        ''' </summary>
        Public ReadOnly Property FieldName As String
            Get
                Return Name
            End Get
        End Property
    End Class

    Public Class GridViewTextBoxColumn
        Inherits GridViewDataColumn

        Public Sub New(fieldName As String)
            MyBase.New(fieldName)
        End Sub
    End Class

    ''' <summary>A column whose cells hold Decimal values.</summary>
    Public Class GridViewDecimalColumn
        Inherits GridViewDataColumn

        Public Sub New(fieldName As String)
            MyBase.New(fieldName)
            ValueType = GetType(Decimal)
        End Sub
    End Class

    Public Class GridViewTemplate
        Private ReadOnly grid As DataGridView

        Friend Sub New(grid As DataGridView)
            Me.grid = grid
        End Sub

        Public Property AllowAddNewRow As Boolean
            Get
                Return grid.AllowUserToAddRows
            End Get
            Set(value As Boolean)
                grid.AllowUserToAddRows = value
            End Set
        End Property
    End Class

    Public Class GridViewCellInfo
        Private ReadOnly cell As DataGridViewCell

        Friend Sub New(cell As DataGridViewCell)
            Me.cell = cell
        End Sub

        ''' <summary>A decimal column's cells store what they are given as Decimal.</summary>
        Public Property Value As Object
            Get
                Return cell.Value
            End Get
            Set(value As Object)
                cell.Value = ToCellValue(cell.OwningColumn, value)
            End Set
        End Property

        Public ReadOnly Property ColumnInfo As GridViewDataColumn
            Get
                Return TryCast(cell.OwningColumn, GridViewDataColumn)
            End Get
        End Property

        Public ReadOnly Property RowInfo As GridViewRowInfo
            Get
                ' Each call wraps the row anew, so results for one row are different objects,
                ' unlike Telerik's persistent row infos.
                Return New GridViewRowInfo(cell.OwningRow)
            End Get
        End Property

        Friend Shared Function ToCellValue(column As DataGridViewColumn, value As Object) As Object
            If TypeOf column Is GridViewDecimalColumn AndAlso value IsNot Nothing Then Return Convert.ToDecimal(value)
            Return value
        End Function
    End Class

    Public Class GridViewRowInfo
        Private ReadOnly row As DataGridViewRow

        Friend Sub New(row As DataGridViewRow)
            Me.row = row
        End Sub

        Public ReadOnly Property Cells(index As Integer) As GridViewCellInfo
            Get
                Return New GridViewCellInfo(row.Cells(index))
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return row.Index
            End Get
        End Property

        ''' <summary>True when all of the row's cells are selected; setting it selects or deselects them.</summary>
        Public Property IsSelected As Boolean
            Get
                Return row.Cells.Cast(Of DataGridViewCell)().All(Function(c) c.Selected)
            End Get
            Set(value As Boolean)
                For Each c As DataGridViewCell In row.Cells
                    c.Selected = value
                Next
            End Set
        End Property

        ''' <summary>True when the grid's current cell is in this row.</summary>
        Public Property IsCurrent As Boolean
            Get
                Return row.DataGridView.CurrentCell IsNot Nothing AndAlso row.DataGridView.CurrentCell.RowIndex = row.Index
            End Get
            Set(value As Boolean)
                If value Then
                    row.DataGridView.CurrentCell = row.Cells(0)
                ElseIf IsCurrent Then
                    row.DataGridView.CurrentCell = Nothing
                End If
            End Set
        End Property
    End Class

    Public Class GridViewRowCollection
        Private ReadOnly grid As DataGridView

        Friend Sub New(grid As DataGridView)
            Me.grid = grid
        End Sub

        Public Function Add(ParamArray values() As Object) As GridViewRowInfo
            Dim cellValues = values.Select(Function(v, i) GridViewCellInfo.ToCellValue(grid.Columns(i), v)).ToArray()
            Return New GridViewRowInfo(grid.Rows(grid.Rows.Add(cellValues)))
        End Function

        Public Sub Clear()
            grid.Rows.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                ' With AllowAddNewRow on, DataGridView counts its new-row placeholder, so Count is
                ' one higher than Telerik's, which leaves the new row out of Rows.
                Return grid.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As GridViewRowInfo
            Get
                Return New GridViewRowInfo(grid.Rows(index))
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The look of one cell as it is painted: CellFormatting handlers set its fill, colours and text.
    ''' </summary>
    Public Class GridCellElement
        Inherits RadElement
        Public ReadOnly Property ColumnInfo As GridViewDataColumn
        Public ReadOnly Property RowInfo As GridViewRowInfo
        Public ReadOnly Property Value As Object
        Public Property Text As String
        Public Property DrawFill As Boolean
        Public Property NumberOfColors As Integer = 1
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        Public Property BackColor3 As Color
        Public Property GradientStyle As GradientStyles = GradientStyles.Linear
        Public Property GradientAngle As Single = 90
        Public Property ForeColor As Color

        ''' <summary>
        ''' A new element is made for each paint, starting from the cell style's colours, so nothing
        ''' set in an earlier CellFormatting call carries over, unlike Telerik, which reuses cell
        ''' elements and keeps such settings until they are reset.
        ''' </summary>
        Friend Sub New(cell As GridViewCellInfo)
            ColumnInfo = cell.ColumnInfo
            RowInfo = cell.RowInfo
            Value = cell.Value
        End Sub

        ''' <summary>Fills the bounds with BackColor, or a linear blend of the first NumberOfColors colours at GradientAngle.</summary>
        Friend Sub PaintFill(g As Graphics, bounds As Rectangle)
            ' Every GradientStyle but Solid is drawn as a linear blend and colours past the third
            ' are ignored, whereas Telerik also draws radial and other styles and a fourth colour.
            If NumberOfColors <= 1 OrElse GradientStyle = GradientStyles.Solid Then
                Using brush As New SolidBrush(BackColor)
                    g.FillRectangle(brush, bounds)
                End Using
            Else
                Using brush As New LinearGradientBrush(bounds, BackColor, BackColor2, GradientAngle)
                    If NumberOfColors >= 3 Then
                        brush.InterpolationColors = New ColorBlend With {.Colors = {BackColor, BackColor2, BackColor3}, .Positions = {0F, 0.5F, 1F}}
                    End If
                    g.FillRectangle(brush, bounds)
                End Using
            End If
        End Sub
    End Class

    Public Class CellFormattingEventArgs
        Inherits EventArgs
        Public ReadOnly Property CellElement As GridCellElement

        Public Sub New(cellElement As GridCellElement)
            Me.CellElement = cellElement
        End Sub
    End Class

    Public Class ComponentElementTree
        Private ReadOnly grid As DataGridView

        Friend Sub New(grid As DataGridView)
            Me.grid = grid
        End Sub

        ''' <summary>The cell element under a point of the grid, or Nothing off the cells.</summary>
        Public Function GetElementAtPoint(point As Point) As RadElement
            Dim hit = grid.HitTest(point.X, point.Y)
            ' Only cells are found and headers give Nothing; the element is new with default
            ' colours, not the one painted, unlike Telerik, which returns the element actually
            ' there.
            If hit.Type <> DataGridViewHitTestType.Cell Then Return Nothing
            Return New GridCellElement(New GridViewCellInfo(grid.Rows(hit.RowIndex).Cells(hit.ColumnIndex)))
        End Function
    End Class

    ''' <summary>
    ''' A DataGridView whose cells are painted through CellFormatting: each paint makes a
    ''' GridCellElement, raises CellFormatting with it and draws its fill and text.
    ''' </summary>
    Public Class RadGridView
        Inherits DataGridView
        Public Property ThemeName As String
        Public ReadOnly Property MasterTemplate As GridViewTemplate
        Public Shadows ReadOnly Property Rows As GridViewRowCollection
        Public ReadOnly Property ElementTree As ComponentElementTree
        Public Shadows Event CellFormatting(sender As Object, e As CellFormattingEventArgs)

        Public Sub New()
            MasterTemplate = New GridViewTemplate(Me)
            Rows = New GridViewRowCollection(Me)
            ElementTree = New ComponentElementTree(Me)
        End Sub

        ''' <summary>The row of the current cell, or the first row while no cell is current.</summary>
        Public Shadows ReadOnly Property CurrentRow As GridViewRowInfo
            Get
                Dim row = If(MyBase.CurrentRow, MyBase.Rows.Cast(Of DataGridViewRow)().FirstOrDefault())
                Return If(row Is Nothing, Nothing, New GridViewRowInfo(row))
            End Get
        End Property

        Public Shadows ReadOnly Property SelectedCells As List(Of GridViewCellInfo)
            Get
                Return MyBase.SelectedCells.Cast(Of DataGridViewCell)().OrderBy(Function(c) c.RowIndex).ThenBy(Function(c) c.ColumnIndex).
                    Select(Function(c) New GridViewCellInfo(c)).ToList()
            End Get
        End Property

        Private dragStart As DataGridViewCell

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim hit = HitTest(e.X, e.Y)
            dragStart = If(hit.Type = DataGridViewHitTestType.Cell, MyBase.Rows(hit.RowIndex).Cells(hit.ColumnIndex), Nothing)
        End Sub

        ''' <summary>Dragging with the left button selects the block of cells from the pressed cell to the one under the mouse.</summary>
        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim hit = HitTest(e.X, e.Y)
            If dragStart Is Nothing OrElse e.Button <> MouseButtons.Left OrElse hit.Type <> DataGridViewHitTestType.Cell Then Return
            For Each row As DataGridViewRow In MyBase.Rows
                For Each cell As DataGridViewCell In row.Cells
                    cell.Selected = Math.Min(dragStart.RowIndex, hit.RowIndex) <= cell.RowIndex AndAlso cell.RowIndex <= Math.Max(dragStart.RowIndex, hit.RowIndex) AndAlso
                        Math.Min(dragStart.ColumnIndex, hit.ColumnIndex) <= cell.ColumnIndex AndAlso cell.ColumnIndex <= Math.Max(dragStart.ColumnIndex, hit.ColumnIndex)
                Next
            Next
        End Sub

        Protected Overrides Sub OnCellPainting(e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            If e.Handled OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim element As New GridCellElement(New GridViewCellInfo(MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex))) With {
                .BackColor = e.CellStyle.BackColor, .ForeColor = e.CellStyle.ForeColor, .Text = CStr(e.FormattedValue)}
            RaiseEvent CellFormatting(Me, New CellFormattingEventArgs(element))
            e.Paint(e.ClipBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.SelectionBackground)
            If element.DrawFill AndAlso e.CellBounds.Width > 0 AndAlso e.CellBounds.Height > 0 Then element.PaintFill(e.Graphics, e.CellBounds)
            ' Text is always centred, whatever alignment the cell style holds, which
            ' DataGridView's own painting would follow.
            TextRenderer.DrawText(e.Graphics, element.Text, e.CellStyle.Font, e.CellBounds, element.ForeColor,
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            e.Paint(e.ClipBounds, DataGridViewPaintParts.Border)
            e.Handled = True
        End Sub
    End Class

End Namespace
