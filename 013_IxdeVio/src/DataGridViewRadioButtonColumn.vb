' Draws a read-only text column as radio buttons and lets each such column hold one choice. A cell
' counts as selected when its formatted value is non-empty. Clicking an empty cell in such a
' column clears that column in every row to an empty string and writes "Selected" into the clicked
' cell. Clicking an already selected cell changes nothing. CustomDataGridView paints these cells
' itself through the shared Paint method and marks the painting handled.
Option Strict On
Option Explicit On 

Imports System.Windows.Forms
Imports System.Drawing.Drawing2D

Public Class DataGridViewRadioButtonColumn : Inherits DataGridViewTextBoxColumn

    Friend Const radioButtonSize As Integer = 14

    Public Sub New()
        Me.ReadOnly = True
    End Sub

    Friend Shared Sub Paint(ByVal g As Graphics, ByVal cellBounds As Rectangle, ByVal state As Boolean)

        cellBounds.Inflate(-1, -1)
        Dim b As Brush
        b = New SolidBrush(SystemColors.Control)

        g.FillRectangle(b, cellBounds)

        ' Shrinks the height to the 14-pixel radio size, centred vertically: a 22-pixel cell is 20
        ' after the first inflate, so each side loses (20 - 14) / 2 = 3 pixels.
        cellBounds.Inflate(0, CInt(-((cellBounds.Height - DataGridViewRadioButtonColumn.radioButtonSize) / 2)))
        ControlPaint.DrawRadioButton(g, cellBounds, If(state, ButtonState.Checked, ButtonState.Normal))

        b.Dispose()

    End Sub

End Class

Public Class CustomDataGridView : Inherits DataGridView

    Protected Overrides Sub OnCellClick(ByVal e As DataGridViewCellEventArgs)

        If e.RowIndex > -1 Then
            Dim cell As DataGridViewCell = Me(e.ColumnIndex, e.RowIndex)

            If TypeOf cell.OwningColumn Is DataGridViewRadioButtonColumn Then
                If cell.FormattedValue.ToString.Length = 0 Then
                    For i As Integer = 0 To RowCount - 1
                        Me(e.ColumnIndex, i).Value = String.Empty
                    Next

                    cell.Value = "Selected"
                End If

            End If
        End If

        MyBase.OnCellClick(e)
    End Sub

    Protected Overrides Sub OnCellPainting(ByVal e As DataGridViewCellPaintingEventArgs)

        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso TypeOf Columns(e.ColumnIndex) Is DataGridViewRadioButtonColumn Then
            e.PaintBackground(e.CellBounds, True)
            DataGridViewRadioButtonColumn.Paint(e.Graphics, e.CellBounds, e.FormattedValue.ToString.Length > 0)
            e.Handled = True
        End If

        MyBase.OnCellPainting(e)
    End Sub

End Class
