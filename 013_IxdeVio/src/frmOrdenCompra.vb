' Drives a purchase-order form with three tabs: developed menus, purchase orders and suppliers.
' Loading sets default date ranges and then runs the tab-change handler. That handler sizes the
' window, sets which buttons and grids are enabled, and fills the current tab's grid from the
' list-fetching methods. The menus grid colors its status cells by their "X" or "√" mark and
' clears the selection on cells marked "X". Its date pickers re-run the query when a calendar
' closes or a key is released, and Option Compare Text makes the mark comparisons
' case-insensitive.
Option Compare Text

Imports BELDETOR.Dto
Imports BELDETOR.Dto.Placa
Imports BELDETOR.Common.Enums
Imports BELDETOR.Common.Messages

Partial Public Class frmOrdenCompra
    Inherits IxdeVio.AbstractForm

#Region "Ordenes de compra - métodos generales"

    'Eventos de acción'
    Private Sub frmOrdenCompra_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Minutes default to a window from five days back to sixty days ahead, and orders to five
        ' days back through ten ahead; opening on day 10 shows minutes from day 5 onward.
        dtpFechaInicioMinutas.Value = DateTime.Now().AddDays(-5)
        dtpFechaFinMinutas.Value = DateTime.Now().AddDays(60)
        dtpFechaInicioOC.Value = DateTime.Now().AddDays(-5)
        dtpFechaFinOC.Value = DateTime.Now().AddDays(10)
        ' The tab already selected at startup raises no change event by itself, so the handler is
        ' called here to fill the first grid.
        TabControl1_SelectedIndexChanged(sender, e)

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tbcOrdenesCompra.SelectedIndexChanged

        ' Each tab reloads its data every time it is shown, so the grids reflect the current
        ' pickers and stored records rather than a cached list.
        Select Case (tbcOrdenesCompra.SelectedIndex)
            Case 0
                Me.Width = 830
                btnGenerarOrdenCompra.Enabled = True
                'Cargar la lista de minutas desarrolladas           
                Dim lista As List(Of Pca_MinutaDesarrolladaExtendedDto)
                lista = ObtenerListaMinutasDesarrolladas(dtpFechaInicioMinutas.Value.Date, dtpFechaFinMinutas.Value.Date)
                LlenarDataGridViewMinutasDesarrolladas(lista)
            ' The orders tab always opens in viewing mode: editing can start, save and cancel stay
            ' off, and the detail grid is locked until editing begins.
            Case 1
                Me.Width = 990
                btnCerarOrdenCompra.Enabled = True
                'Cargar la lista de ordenes de compra
                Dim listaOC As List(Of Pca_OrdenCompraDto)
                listaOC = ObtenerListaOrdenesCompra(dtpFechaInicioOC.Value.Date, dtpFechaFinOC.Value.Date)
                LlenarDatGridViewOrdenesCompra(listaOC)
                btnIniciarEdicionCantidades.Enabled = True
                btnGuardarDatos.Enabled = False
                btnCancelarEdicion.Enabled = False
                dgvOrdenesCompra.Enabled = True
                dgvGruposAlimenticios.Enabled = True
                dgvDetalleOrdenCompra.Enabled = False
            Case 2
                Me.Width = 990
                HabilitarCamposProveedor(False)
                dgvProveedores.Enabled = True
                btnLimpiarCamposProveedor.Enabled = False
                ' Suppliers flagged bEliminado are dropped before binding, so deleted ones never
                ' appear in the grid.
                LlenarDataGridViewProveedores(ObtenerListaProveedores().Where(Function(p) p.bEliminado = False).ToList)
        End Select

    End Sub

#End Region

#Region "Minutas Desarrolladas"

    Private Sub dgvMinutasDesarrolladas_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles dgvMinutasDesarrolladas.RowPostPaint
        ' Checks the row index against RowCount before the row is read from Rows.
        If e.RowIndex < dgvMinutasDesarrolladas.RowCount Then
            Dim rowId As DataGridViewRow = dgvMinutasDesarrolladas.Rows(e.RowIndex)
            ' Cells 4, 5 and 6 each turn amber for "X" and green for "√"; any other value keeps
            ' the default color.
            If rowId.Cells(4).Value = "X" Then
                rowId.Cells(4).Style.BackColor = System.Drawing.Color.FromArgb(232, 202, 104)
            ElseIf rowId.Cells(4).Value = "√" Then
                rowId.Cells(4).Style.BackColor = System.Drawing.Color.FromArgb(171, 219, 134)
            End If
            If rowId.Cells(5).Value = "X" Then
                rowId.Cells(5).Style.BackColor = System.Drawing.Color.FromArgb(232, 202, 104)
            ElseIf rowId.Cells(5).Value = "√" Then
                rowId.Cells(5).Style.BackColor = System.Drawing.Color.FromArgb(171, 219, 134)
            End If
            If rowId.Cells(6).Value = "X" Then
                rowId.Cells(6).Style.BackColor = System.Drawing.Color.FromArgb(232, 202, 104)
            ElseIf rowId.Cells(6).Value = "√" Then
                rowId.Cells(6).Style.BackColor = System.Drawing.Color.FromArgb(171, 219, 134)
            End If
        End If
    End Sub

    Private Sub dgvMinutasDesarrolladas_SelectionChanged(sender As Object, e As EventArgs) Handles dgvMinutasDesarrolladas.SelectionChanged
        For Each rowSeleccionada In dgvMinutasDesarrolladas.SelectedRows
            ' The DBNull check comes before ToString, so empty database values are skipped instead
            ' of compared.
            If rowSeleccionada.Cells(4).Value.GetType.FullName <> "System.DBNull" Then
                If rowSeleccionada.Cells(4).Value.ToString() = "X" Then
                    ' Only cell 4 is affected: when it holds "X" its selection is cleared, while
                    ' other marks and other cells stay as they are.
                    rowSeleccionada.Cells(4).Selected = False
                End If
            End If
        Next
    End Sub

    Private Sub dtpBuscarMinutasDesarrolladas_CloseUp(sender As Object, e As EventArgs) Handles dtpFechaInicioMinutas.CloseUp, dtpFechaFinMinutas.CloseUp, dtpFechaInicioMinutas.KeyUp, dtpFechaFinMinutas.KeyUp
        ' Only the date parts are compared, so equal days with different times pass; an inverted
        ' range clears the grid instead of leaving the previous results on screen.
        If dtpFechaInicioMinutas.Value.Date > dtpFechaFinMinutas.Value.Date Then
            MsgBox("La fecha de inicio no puede ser mayor a la fecha final", vbExclamation, "BELDETOR - Validación")
            dgvMinutasDesarrolladas.DataSource = Nothing
        Else
            'Cargar la lista de minutas desarrolladas           
            Dim lista As List(Of Pca_MinutaDesarrolladaExtendedDto)
            lista = ObtenerListaMinutasDesarrolladas(dtpFechaInicioMinutas.Value.Date, dtpFechaFinMinutas.Value.Date)
            LlenarDataGridViewMinutasDesarrolladas(lista)
        End If
    End Sub

    Private Sub dtpBuscadorMinutasDesarrolladas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpFechaInicioMinutas.KeyPress, dtpFechaFinMinutas.KeyPress
        ' Every typed character is swapped for Chr(3), a non-printing control character, so typing
        ' cannot set the dates. The grid reloads on CloseUp and on KeyUp, since arrow keys change
        ' the date without going through KeyPress.
        e.KeyChar = Chr(3)
    End Sub

#End Region

End Class
