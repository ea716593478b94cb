''' <summary>
''' DataGrid column that edits its cell with a combo box (ColumnComboBox) laid over the cell; the
''' text chosen is written to the row when the cell is left.
''' </summary>
Public Class DataGridComboBoxColumn
    Inherits DataGridTextBoxColumn

    ''' <summary>
    ''' One combo is created for the column and reused for every row it edits. It starts hidden and
    ''' is only placed on the grid by Edit.
    ''' </summary>
    Public WithEvents ColumnComboBox As NoKeyUpCombo
    ''' <summary>
    ''' _source and _rowNum hold the cell that Edit last opened, so ColumnComboBox_Leave can write
    ''' back to the right row even though Leave gets no row argument.
    ''' </summary>
    Private _source As CurrencyManager
    Private _rowNum As Integer
    ''' <summary>
    ''' Commit and Leave both write the value only while this is True, and each clears it first.
    ''' That way one edit is stored once, whichever of them runs first.
    ''' </summary>
    Private _isEditing As Boolean

    Public Sub New()
        MyBase.New()
        ColumnComboBox = New NoKeyUpCombo()
        ColumnComboBox.Visible = False
    End Sub

    ''' <summary>True while the combo is shown over a cell.</summary>
    Public ReadOnly Property IsEditing() As Boolean
        Get
            Return _isEditing
        End Get
    End Property

    Protected Overloads Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
        MyBase.Edit(source, rowNum, bounds, [readOnly], instantText, cellIsVisible)
        _rowNum = rowNum
        _source = source
        ' The combo has no parent only on the first edit, so it is added to the grid's controls a
        ' single time.
        If ColumnComboBox.Parent Is Nothing Then Me.DataGridTableStyle.DataGrid.Controls.Add(ColumnComboBox)
        ColumnComboBox.Location = Me.TextBox.Location
        ColumnComboBox.Size = New Size(Me.TextBox.Size.Width, ColumnComboBox.Size.Height)
        _isEditing = True
        ' FindStringExact returns -1 when the cell's text matches no item, which leaves nothing
        ' selected.
        ColumnComboBox.SelectedIndex = ColumnComboBox.FindStringExact(CStr(GetColumnValueAtRow(source, rowNum)))
        ' The base Edit shows its TextBox at the cell, and the combo takes that position and width
        ' before the TextBox is hidden.
        Me.TextBox.Visible = False
        ColumnComboBox.Visible = True
        ColumnComboBox.BringToFront()
        ColumnComboBox.Focus()
    End Sub

    Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
        If _isEditing Then
            _isEditing = False
            ' What is stored is the combo's Text, not its selected index.
            SetColumnValueAtRow(dataSource, rowNum, ColumnComboBox.Text)
            ColumnComboBox.Visible = False
            Invalidate()
        End If
        ' True is returned in every case, including when no edit was open.
        Return True
    End Function

    Private Sub ColumnComboBox_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles ColumnComboBox.Leave
        If _isEditing Then
            _isEditing = False
            SetColumnValueAtRow(_source, _rowNum, ColumnComboBox.Text)
            Invalidate()
        End If
        ColumnComboBox.Visible = False
    End Sub
End Class
