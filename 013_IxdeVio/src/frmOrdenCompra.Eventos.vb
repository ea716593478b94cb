' These handlers drive two workflows on the form. The first generates purchase orders from the
' developed menus selected in dgvMinutasDesarrolladas. The second browses and edits existing
' orders through three chained grids: a date range fills the orders grid, a click on an order
' fills the food groups, and a click on a group loads that group's detail lines with a supplier
' list filtered by the order's status. Editing is a mode: the start button locks the pickers and
' upper grids and unlocks the detail grid, and both save and cancel reload the detail lines and
' restore browsing. Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Imports BELDETOR.Dto
Imports BELDETOR.Dto.Placa

Partial Public Class frmOrdenCompra
    Inherits AbstractForm

#Region "Botones"

    ''' <summary>
    ''' Validates the selected menu rows and places their dates in Monday-to-Friday slots according
    ''' to the chosen supply option. It then calls GenerarOrdenesCompra, reports the string it
    ''' returns and reloads the menu grid. The reload is skipped when nothing is selected or when a
    ''' per-row check exits early.
    ''' </summary>
    Private Sub btnGenerarOrdenCompra_Click(sender As Object, e As EventArgs) Handles btnGenerarOrdenCompra.Click
        Dim fecha1, fecha2, fecha3, fecha4, fecha5 As DateTime?
        Dim selectedRows As DataGridViewSelectedRowCollection = dgvMinutasDesarrolladas.SelectedRows
        Dim resultadoGeneracionOrdenesCompra As String
        Dim nuevaListaMinutas As List(Of Pca_MinutaDesarrolladaExtendedDto)

        If selectedRows.Count = 0 Then
            'Se requiere seleccionar por lo menos una minuta
            MsgBox("No se ha seleccionado minutas desarrolladas para poder generar sus órdenes de compra.", MsgBoxStyle.Exclamation)
        Else
            ' Every selected row must pass three checks before any generation. Column 4 must be
            ' non-empty, column 6 must not hold "√", and the date in column 3 must be later than
            ' today. The first failing row shows its message and leaves the handler.
            For Each row In selectedRows
                If row.Cells(4).Value = "" Then
                    MsgBox("No se pueden seleccionar minutas con estado pendiente en la selección de frutas.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                If row.Cells(6).Value = "√" Then
                    MsgBox("No se pueden seleccionar minutas con órdenes de compra generadas.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                ' The test is <=, so a menu dated today is rejected as well as past ones; only
                ' dates from tomorrow onward pass. The cell text is parsed with the current
                ' culture.
                If DateTime.Parse(row.Cells(3).Value) <= Date.Now.Date Then
                    MsgBox("No es valido seleccionar minutas con fechas de aplicacion anteriores a la fecha actual.")
                    Exit Sub
                End If
            Next

            ' Options 1 and 2 run identical checks and differ only in the option number, 1 or 2,
            ' passed to GenerarOrdenesCompra.
            If rdbOpcionSurtido1.Checked Then
                'Ejecución por la opción de surtido 1
                If selectedRows.Count = 5 Then
                    'Las cinco minutas ordenadas
                    If DateTime.Parse(selectedRows(0).Cells(3).Value).DayOfWeek = DayOfWeek.Monday Then
                        ' The selected rows can arrive in either order, so either the first or the
                        ' last row must fall on a Monday. The dates are copied forward or backward
                        ' so that fecha1 always holds that Monday. If neither end is a Monday, the
                        ' selection is rejected.
                        fecha1 = DateTime.Parse(selectedRows(0).Cells(3).Value).Date
                        fecha2 = DateTime.Parse(selectedRows(1).Cells(3).Value).Date
                        fecha3 = DateTime.Parse(selectedRows(2).Cells(3).Value).Date
                        fecha4 = DateTime.Parse(selectedRows(3).Cells(3).Value).Date
                        fecha5 = DateTime.Parse(selectedRows(4).Cells(3).Value).Date
                    ElseIf DateTime.Parse(selectedRows(4).Cells(3).Value).DayOfWeek = DayOfWeek.Monday Then
                        fecha1 = DateTime.Parse(selectedRows(4).Cells(3).Value).Date
                        fecha2 = DateTime.Parse(selectedRows(3).Cells(3).Value).Date
                        fecha3 = DateTime.Parse(selectedRows(2).Cells(3).Value).Date
                        fecha4 = DateTime.Parse(selectedRows(1).Cells(3).Value).Date
                        fecha5 = DateTime.Parse(selectedRows(0).Cells(3).Value).Date
                    Else
                        MsgBox("La Seleccion de Minutas Desarrolladas no es valida", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If

                    ' Orders are generated only if ValidarFechasContinuas accepts the five dates.
                    ' Otherwise resultadoGeneracionOrdenesCompra stays Nothing, so the result
                    ' block below shows nothing extra.
                    If ValidarFechasContinuas(fecha1.Value, fecha2.Value, fecha3.Value, fecha4.Value, fecha5.Value) Then
                        resultadoGeneracionOrdenesCompra = GenerarOrdenesCompra(1, fecha1, fecha2, fecha3, fecha4, fecha5)
                    Else
                        MsgBox("Las fechas de las minutas desarrolladas seleccionadas no son válidas.", MsgBoxStyle.Exclamation)
                    End If
                Else
                    MsgBox("La opción de surtido 1. Requiere de 5 Minutas Desarrolladas correspondientes de lunes a viernes.", MsgBoxStyle.Exclamation)
                End If
            ElseIf rdbOpcionSurtido2.Checked Then
                'Ejecución por la opción de surtido 2
                If selectedRows.Count = 5 Then
                    If DateTime.Parse(selectedRows(0).Cells(3).Value).DayOfWeek = DayOfWeek.Monday Then
                        fecha1 = DateTime.Parse(selectedRows(0).Cells(3).Value).Date
                        fecha2 = DateTime.Parse(selectedRows(1).Cells(3).Value).Date
                        fecha3 = DateTime.Parse(selectedRows(2).Cells(3).Value).Date
                        fecha4 = DateTime.Parse(selectedRows(3).Cells(3).Value).Date
                        fecha5 = DateTime.Parse(selectedRows(4).Cells(3).Value).Date
                    ElseIf DateTime.Parse(selectedRows(4).Cells(3).Value).DayOfWeek = DayOfWeek.Monday Then
                        fecha1 = DateTime.Parse(selectedRows(4).Cells(3).Value).Date
                        fecha2 = DateTime.Parse(selectedRows(3).Cells(3).Value).Date
                        fecha3 = DateTime.Parse(selectedRows(2).Cells(3).Value).Date
                        fecha4 = DateTime.Parse(selectedRows(1).Cells(3).Value).Date
                        fecha5 = DateTime.Parse(selectedRows(0).Cells(3).Value).Date
                    Else
                        MsgBox("La Selección de minutas desarrolladas no es válida", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If

                    If ValidarFechasContinuas(fecha1.Value, fecha2.Value, fecha3.Value, fecha4.Value, fecha5.Value) Then
                        resultadoGeneracionOrdenesCompra = GenerarOrdenesCompra(2, fecha1, fecha2, fecha3, fecha4, fecha5)
                    Else
                        MsgBox("Las fechas de las minutas desarrolladas seleccionadas no son válidas.", MsgBoxStyle.Exclamation)
                    End If
                Else
                    MsgBox("La opción de surtido 2. Requiere de 5 minutas desarrolladas correspondientes de lunes a viernes.", MsgBoxStyle.Exclamation)
                End If
            ElseIf rdbOpcionSurtido3.Checked Then
                'Ejecución por la opción de surtido 3
                If selectedRows.Count = 1 Then
                    ' Option 3 takes exactly one menu and puts its date in the slot for its
                    ' weekday. For example, a Wednesday menu fills fecha3 and leaves the other
                    ' four slots Nothing. A Saturday or Sunday date fills no slot, and
                    ' GenerarOrdenesCompra is still called with all five slots Nothing.
                    If DateTime.Parse(selectedRows(0).Cells(3).Value).DayOfWeek = DayOfWeek.Monday Then
                        fecha1 = DateTime.Parse(selectedRows(0).Cells(3).Value).Date
                    ElseIf DateTime.Parse(selectedRows(0).Cells(3).Value).DayOfWeek = DayOfWeek.Tuesday Then
                        fecha2 = DateTime.Parse(selectedRows(0).Cells(3).Value).Date
                    ElseIf DateTime.Parse(selectedRows(0).Cells(3).Value).DayOfWeek = DayOfWeek.Wednesday Then
                        fecha3 = DateTime.Parse(selectedRows(0).Cells(3).Value).Date
                    ElseIf DateTime.Parse(selectedRows(0).Cells(3).Value).DayOfWeek = DayOfWeek.Thursday Then
                        fecha4 = DateTime.Parse(selectedRows(0).Cells(3).Value).Date
                    ElseIf DateTime.Parse(selectedRows(0).Cells(3).Value).DayOfWeek = DayOfWeek.Friday Then
                        fecha5 = DateTime.Parse(selectedRows(0).Cells(3).Value).Date
                    End If

                    resultadoGeneracionOrdenesCompra = GenerarOrdenesCompra(3, fecha1, fecha2, fecha3, fecha4, fecha5)
                Else
                    MsgBox("La opción de surtido 3. Requiere unicamente una minuta desarrollada para generar la orden de compra.", MsgBoxStyle.Exclamation)
                End If
            Else
                ' Ninguna opción de surtido está seleccionada.
                MsgBox("Seleccione una opción de surtido válida.", MsgBoxStyle.Exclamation)
            End If

            ' Verificar si hubo un error.
            If Not String.IsNullOrEmpty(resultadoGeneracionOrdenesCompra) Then
                ' The result is read as text. "True" and "False", compared case-insensitively, map
                ' to the success and failure messages. Any other non-empty string is shown
                ' verbatim as a warning.
                Select Case resultadoGeneracionOrdenesCompra
                    Case "True"
                        MsgBox("Las órdenes de compra se generaron satisfactoriamente.", MsgBoxStyle.Information, "Resultado de la Ejecución")

                    Case "False"
                        MsgBox("Error en la generación de órdenes de compra.", MsgBoxStyle.Critical, "Resultado de la Ejecución")

                    Case Else
                        MsgBox(resultadoGeneracionOrdenesCompra, MsgBoxStyle.Exclamation, "Resultado de la Ejecución")
                End Select
            End If

            ' The menu grid is reloaded for a window from two days before now to 60 days ahead.
            ' This happens whether or not generation ran, so the grid reflects the state after the
            ' attempt.
            nuevaListaMinutas = ObtenerListaMinutasDesarrolladas(Date.Now.AddDays(-2), Date.Now.AddDays(60))
            LlenarDataGridViewMinutasDesarrolladas(nuevaListaMinutas)
        End If
    End Sub

    ''' <summary>
    ''' Runs on CloseUp and KeyUp of both pickers, so each change re-queries at once. A reversed
    ''' range empties all three grids. A valid range reloads the orders and returns the form to
    ''' browse mode. The group and detail grids stay empty until an order and then a group are
    ''' clicked.
    ''' </summary>
    Private Sub dtpBuscarOrdenesCompra_CloseUp(sender As Object, e As EventArgs) Handles dtpFechaInicioOC.CloseUp, dtpFechaFinOC.CloseUp, dtpFechaInicioOC.KeyUp, dtpFechaFinOC.KeyUp
        ' This compares only the dates, as the query uses only .Date.
        If dtpFechaInicioOC.Value.Date > dtpFechaFinOC.Value.Date Then
            MsgBox("La fecha de inicio no puede ser mayor a la fecha final", MsgBoxStyle.Exclamation, "BELDETOR - Validación")
            dgvOrdenesCompra.DataSource = Nothing
            dgvGruposAlimenticios.DataSource = Nothing
            dgvDetalleOrdenCompra.DataSource = Nothing
        Else
            Dim nuevaListaOrdenesCompra As List(Of Pca_OrdenCompraDto)

            nuevaListaOrdenesCompra = ObtenerListaOrdenesCompra(dtpFechaInicioOC.Value.Date, dtpFechaFinOC.Value.Date)
            LlenarDatGridViewOrdenesCompra(nuevaListaOrdenesCompra)
            btnIniciarEdicionCantidades.Enabled = True
            btnGuardarDatos.Enabled = False
            btnCancelarEdicion.Enabled = False
            dgvOrdenesCompra.Enabled = True
            dgvGruposAlimenticios.Enabled = True
            dgvDetalleOrdenCompra.Enabled = False
            dgvGruposAlimenticios.DataSource = Nothing
            dgvDetalleOrdenCompra.DataSource = Nothing
        End If
    End Sub

    Private Sub dtpBuscarOrdenesCompra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpFechaInicioOC.KeyPress, dtpFechaFinOC.KeyPress
        ' Every character typed into either picker is replaced with ChrW(3) before the control
        ' processes it.
        e.KeyChar = ChrW(3)
    End Sub

    ''' <summary>
    ''' Any cell click on a non-empty orders grid reloads the complete food-group list, which does
    ''' not depend on the order. It also clears the detail grid, so lines from the previously chosen
    ''' order or group do not stay visible.
    ''' </summary>
    Private Sub gdvOrdenesCompra_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvOrdenesCompra.CellClick
        If dgvOrdenesCompra.Rows.Count > 0 Then
            Dim nuevaLista As List(Of Pca_CatGrupoAlimenticioDto)

            nuevaLista = ObtenerListaGruposAlimenticios()
            LlenarDataGridViewGruposAlimenticios(nuevaLista)
            dgvDetalleOrdenCompra.DataSource = Nothing
        End If
    End Sub

    Private Sub gdvGruposAlimenticios_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGruposAlimenticios.CellClick

        If dgvGruposAlimenticios.CurrentRow IsNot Nothing Then
            ' A non-numeric key in column 0 of the group row stops the load. The order key comes
            ' from column 0 and the closed flag from column 4 of the orders grid's current row,
            ' both converted implicitly from the cell values.
            If IsNumeric(dgvGruposAlimenticios.CurrentRow.Cells(0).Value) Then
                Dim nuevaListaOrdenCompraDetalle As List(Of Pca_OrdenCompra_DetalleDto)
                Dim nuevaListaProveedores As List(Of Pca_CatProveedorDto)
                Dim var_int_CveOrdenCompra As Integer
                Dim var_bol_Estatus As Boolean
                Dim var_int_CveCatGrupoAlimenticio As Integer

                var_int_CveOrdenCompra = dgvOrdenesCompra.CurrentRow.Cells(0).Value
                var_bol_Estatus = dgvOrdenesCompra.CurrentRow.Cells(4).Value
                var_int_CveCatGrupoAlimenticio = dgvGruposAlimenticios.CurrentRow.Cells(0).Value

                nuevaListaOrdenCompraDetalle = ObtenerListaOrdenCompraDetalle(var_int_CveOrdenCompra, var_int_CveCatGrupoAlimenticio)
                nuevaListaProveedores = New List(Of Pca_CatProveedorDto)
                If var_bol_Estatus Then
                    'El estatus es cerrado, por lo tanto, siempre se mostraran todos los proveedores, independientemente de si están eliminados o no.
                    nuevaListaProveedores = ObtenerListaProveedores()
                Else
                    'Por tratarse de una orden abierta, se requiere filtrar a los proveedores eliminados.
                    nuevaListaProveedores = ObtenerListaProveedores().Where(Function(p) p.bEliminado = False).ToList()
                End If
                ' The supplier list is passed together with the detail lines. Closed orders get
                ' every supplier, while open orders get only those with bEliminado False.
                LlenarDataGridViewOrdenCompraDetalle(nuevaListaOrdenCompraDetalle, nuevaListaProveedores)
            End If

        End If

    End Sub

    ''' <summary>
    ''' DataRow columns hold DBNull rather than Nothing for a missing value. A cleared supplier is
    ''' converted before the change is applied, and a chosen supplier's name (what Mono commits) to its key.
    ''' </summary>
    Private Sub tabla_ColumnChanging(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        ' Only the supplier column is adjusted. A string proposal is replaced with the
        ' SelectedValue of the detail grid's editing control, so this assumes that control is
        ' currently a ComboBox. Any other proposed value type passes through unchanged.
        If e.Column.ColumnName = "ProveedorColumn" Then
            If e.ProposedValue Is Nothing Then
                e.ProposedValue = DBNull.Value
            ElseIf TypeOf e.ProposedValue Is String Then
                e.ProposedValue = CType(dgvDetalleOrdenCompra.EditingControl, ComboBox).SelectedValue
            End If
        End If
    End Sub

    Private Sub btnIniciarEdicionCantidades_Click(sender As Object, e As EventArgs) Handles btnIniciarEdicionCantidades.Click
        ' The selection count is checked, but the order is read from CurrentRow. Column 4 True
        ' marks a closed order, and a closed order cannot enter edit mode.
        If dgvOrdenesCompra.SelectedRows.Count = 0 Then
            'Validando que el usuario haya seleccionado una orden de compra
            MsgBox("Seleccione una órden de compra para iniciar su edición.", MsgBoxStyle.Exclamation)
        Else
            If dgvOrdenesCompra.CurrentRow.Cells(4).Value = True Then
                'El estado de la Órden de compra, previamente seleccionada, se encuentra "cerrada"
                MsgBox("La órden de compra que desea editar se encuentra en estado cerrada.", MsgBoxStyle.Exclamation)
            Else
                If dgvGruposAlimenticios.SelectedRows.Count = 0 Then
                    'Validando que el usuario haya seleccionado un grupo alimenticio
                    MsgBox("Seleccione un grupo alimenticio para su edición.", MsgBoxStyle.Exclamation)
                Else
                    'Se realiza la validación correcta
                    dtpFechaInicioOC.Enabled = False
                    ' Entering edit mode freezes the date range, both upper grids and the start
                    ' button. Only the detail grid and the save and cancel buttons stay usable, so
                    ' the order and group keys cannot change until save or cancel.
                    dtpFechaFinOC.Enabled = False
                    btnIniciarEdicionCantidades.Enabled = False
                    btnGuardarDatos.Enabled = True
                    btnCancelarEdicion.Enabled = True
                    dgvOrdenesCompra.Enabled = False
                    dgvGruposAlimenticios.Enabled = False
                    dgvDetalleOrdenCompra.Enabled = True
                End If
            End If
        End If
    End Sub

    Private Sub gdvDetalleOrdenCompra_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvDetalleOrdenCompra.EditingControlShowing
        Dim columna As Integer = dgvDetalleOrdenCompra.CurrentCell.ColumnIndex
        ' Every column except ProveedorColumn is given a TextBox editor that filters keys through
        ' validar_Keypress. The grid reuses its editing control, so RemoveHandler before
        ' AddHandler keeps exactly one subscription instead of adding another copy on each edit.
        If dgvDetalleOrdenCompra.Columns(columna).Name <> "ProveedorColumn" Then
            Dim txt As TextBox = e.Control
            RemoveHandler txt.KeyPress, AddressOf validar_Keypress
            AddHandler txt.KeyPress, AddressOf validar_Keypress
        End If
    End Sub

    ''' <summary>
    ''' Mono shows the supplier cell's stored key; the supplier with that key is shown by its name, as on Windows.
    ''' </summary>
    Private Sub gdvDetalleOrdenCompra_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvDetalleOrdenCompra.CellFormatting
        ' Only Integer values in the supplier column are looked up in the column's data source
        ' list. If no supplier in that list has the key, the raw number stays displayed.
        If e.ColumnIndex = ProveedorColumn.Index AndAlso TypeOf e.Value Is Integer Then
            Dim proveedor As Pca_CatProveedorDto = CType(ProveedorColumn.DataSource, List(Of Pca_CatProveedorDto)).FirstOrDefault(Function(p) p.iCveCatProveedor = e.Value)
            If proveedor IsNot Nothing Then e.Value = proveedor.cEmpresa
        End If
    End Sub

    Private Sub gdvDetalleOrdenCompra_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDetalleOrdenCompra.CellEndEdit
        ' An edit to column 11, 12 or 13 recomputes column 13 as column 11 times column 12 when
        ' both are numeric. For example, 4 × 12.50 gives 50.00.
        If e.RowIndex >= 0 And (e.ColumnIndex = 11 Or e.ColumnIndex = 12 Or e.ColumnIndex = 13) Then

            If IsNumeric(dgvDetalleOrdenCompra.Rows.Item(e.RowIndex).Cells(11).Value) And IsNumeric(dgvDetalleOrdenCompra.Rows.Item(e.RowIndex).Cells(12).Value) Then
                dgvDetalleOrdenCompra.Rows.Item(e.RowIndex).Cells(13).Value = CDec(dgvDetalleOrdenCompra.Rows.Item(e.RowIndex).Cells(11).Value) * CDec(dgvDetalleOrdenCompra.Rows.Item(e.RowIndex).Cells(12).Value)

                Dim total As Decimal
                ' The label shows the sum of column 13 over every row in the grid, not only the
                ' edited one. For example, rows of 50 and 25.5 display "$ 75.50".
                For x As Integer = 0 To dgvDetalleOrdenCompra.RowCount - 1 Step 1
                    total += dgvDetalleOrdenCompra.Rows.Item(x).Cells(13).Value
                Next

                lblTotalImporte.Text = "$ " & total.ToString("F2")
            End If
        End If
    End Sub

    Private Sub validar_Keypress(sender As Object, e As KeyPressEventArgs)

        Dim columna As Integer = dgvDetalleOrdenCompra.CurrentCell.ColumnIndex
        Dim caracter As Char = e.KeyChar


        ' Columns below 14 accept only digits, Enter, Backspace and '.'. Any other key has its
        ' KeyChar replaced. Column 14, which the save maps to cObservaciones, and later columns
        ' accept any text.
        If columna < 14 Then
            If Not (Char.IsNumber(caracter) Or caracter = ChrW(Keys.Enter) Or caracter = ChrW(Keys.Back) Or caracter = ".") Then
                e.KeyChar = ""
            End If
        End If


    End Sub

    ''' <summary>
    ''' Writes the edited detail lines, then reloads them from storage and leaves edit mode. Each
    ''' row with a non-empty column 0 becomes one DTO. Column 0 is the key, columns 9 to 13 are the
    ''' quantities and costs, 14 is the observations and 15 is the supplier key.
    ''' </summary>
    Private Sub btnGuardarDatos_Click(sender As Object, e As EventArgs) Handles btnGuardarDatos.Click
        Dim listaOrdenCompraDetalle As New List(Of Pca_OrdenCompra_DetalleDto)
        Dim var_int_CveOrdencompra As Integer
        Dim var_bol_Estatus As Boolean
        Dim var_int_CveCatGrupoAlimenticio As Integer
        Dim nuevaListaOrdenCompraDetalle As List(Of Pca_OrdenCompra_DetalleDto)
        Dim nuevaListaProveedores As List(Of Pca_CatProveedorDto)

        For Each row As DataGridViewRow In dgvDetalleOrdenCompra.Rows
            If row.Cells(0).Value <> "" Then
                Dim ordenCompraDetalle As New Pca_OrdenCompra_DetalleDto
                ordenCompraDetalle.iCveOrdenCompra_Detalle = Long.Parse(row.Cells(0).Value.ToString)
                ' Each numeric cell falls back to "0" when its text is empty, so a blank quantity
                ' is saved as zero rather than failing to parse. Parsing uses the current culture.
                ordenCompraDetalle.dCantidadPresentacion = Decimal.Parse(IIf(row.Cells(9).Value.ToString <> "", row.Cells(9).Value.ToString, "0"))
                ordenCompraDetalle.dCantidadSurtida = Decimal.Parse(IIf(row.Cells(10).Value.ToString <> "", row.Cells(10).Value.ToString, "0"))
                ordenCompraDetalle.dCantidadRecibida = Decimal.Parse(IIf(row.Cells(11).Value.ToString <> "", row.Cells(11).Value.ToString, "0"))
                ordenCompraDetalle.dCostoUnitario = Decimal.Parse(IIf(row.Cells(12).Value.ToString <> "", row.Cells(12).Value.ToString, "0"))
                ordenCompraDetalle.dCostoTotal = Decimal.Parse(IIf(row.Cells(13).Value.ToString <> "", row.Cells(13).Value.ToString, "0"))
                ordenCompraDetalle.cObservaciones = row.Cells(14).Value.ToString
                ordenCompraDetalle.iCveCatProveedor = Integer.Parse(IIf(row.Cells(15).Value.ToString <> "", row.Cells(15).Value.ToString, "0"))
                listaOrdenCompraDetalle.Add(ordenCompraDetalle)
            End If
        Next
        ' All collected lines are sent in one call before anything is reloaded, so the refresh
        ' below shows the stored values.
        ActualizarValoresOrdenCompraDetalle(listaOrdenCompraDetalle)

        ' The order and group are read from the current rows of the upper grids. Those grids were
        ' disabled during editing, so they still point to the order and group being edited. The
        ' supplier filter matches the one used when the group was clicked.
        var_int_CveOrdencompra = dgvOrdenesCompra.CurrentRow.Cells(0).Value
        var_bol_Estatus = dgvOrdenesCompra.CurrentRow.Cells(4).Value
        var_int_CveCatGrupoAlimenticio = dgvGruposAlimenticios.CurrentRow.Cells(0).Value
        nuevaListaOrdenCompraDetalle = ObtenerListaOrdenCompraDetalle(var_int_CveOrdencompra, var_int_CveCatGrupoAlimenticio)
        nuevaListaProveedores = New List(Of Pca_CatProveedorDto)
        If var_bol_Estatus Then
            'El estatus es cerrado, por lo tanto, siempre se mostraran todos los proveedores, independientemente de si están eliminados o no.
            nuevaListaProveedores = ObtenerListaProveedores()
        Else
            'Por tratarse de una orden abierta, se requiere filtrar a los proveedores eliminados.
            nuevaListaProveedores = ObtenerListaProveedores().Where(Function(p) p.bEliminado = False).ToList()
        End If
        LlenarDataGridViewOrdenCompraDetalle(nuevaListaOrdenCompraDetalle, nuevaListaProveedores)

        dtpFechaInicioOC.Enabled = True
        dtpFechaFinOC.Enabled = True
        btnIniciarEdicionCantidades.Enabled = True
        btnGuardarDatos.Enabled = False
        btnCancelarEdicion.Enabled = False
        dgvOrdenesCompra.Enabled = True
        dgvGruposAlimenticios.Enabled = True
        dgvDetalleOrdenCompra.Enabled = False
    End Sub

    ''' <summary>
    ''' Cancel writes nothing. It restores browse mode, then discards unsaved edits by reloading the
    ''' detail lines from storage for the same order and group, using the same status-based supplier
    ''' filter.
    ''' </summary>
    Private Sub btnCancelarEdicion_Click(sender As Object, e As EventArgs) Handles btnCancelarEdicion.Click
        Dim var_int_CveOrdencompra As Integer
        Dim var_bol_Estatus As Boolean
        Dim var_int_CveCatGrupoAlimenticio As Integer
        Dim nuevaListaOrdenCompraDetalle As List(Of Pca_OrdenCompra_DetalleDto)
        Dim nuevaListaProveedores As List(Of Pca_CatProveedorDto)

        dtpFechaInicioOC.Enabled = True
        dtpFechaFinOC.Enabled = True
        btnIniciarEdicionCantidades.Enabled = True
        btnGuardarDatos.Enabled = False
        btnCancelarEdicion.Enabled = False
        dgvOrdenesCompra.Enabled = True
        dgvGruposAlimenticios.Enabled = True
        dgvDetalleOrdenCompra.Enabled = False


        var_int_CveOrdencompra = dgvOrdenesCompra.CurrentRow.Cells(0).Value
        var_bol_Estatus = dgvOrdenesCompra.CurrentRow.Cells(4).Value
        var_int_CveCatGrupoAlimenticio = dgvGruposAlimenticios.CurrentRow.Cells(0).Value
        nuevaListaOrdenCompraDetalle = ObtenerListaOrdenCompraDetalle(var_int_CveOrdencompra, var_int_CveCatGrupoAlimenticio)
        nuevaListaProveedores = New List(Of Pca_CatProveedorDto)
        If var_bol_Estatus Then
            'El estatus es cerrado, por lo tanto, siempre se mostraran todos los proveedores, independientemente de si están eliminados o no.
            nuevaListaProveedores = ObtenerListaProveedores()
        Else
            'Por tratarse de una orden abierta, se requiere filtrar a los proveedores eliminados.
            nuevaListaProveedores = ObtenerListaProveedores().Where(Function(p) p.bEliminado = False).ToList()
        End If
        LlenarDataGridViewOrdenCompraDetalle(nuevaListaOrdenCompraDetalle, nuevaListaProveedores)
    End Sub

#End Region

End Class
