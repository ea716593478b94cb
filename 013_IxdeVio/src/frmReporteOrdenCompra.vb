Imports BELDETOR.Framework.Util
Imports BELDETOR.Command.Placa.OrdenCompra
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Placa

''' <summary>
''' Purchase-order report (PlaCA): the orders supplied in a period (PlacaObtenerOrdenesCompraPeriodoSurtidoCmd);
''' the chosen order's lines (PlacaObtenerOrdenCompraDetalleReporteCmd) go to the Excel template
''' rptOrdenCompra.xls.
''' </summary>
Public Class frmReporteOrdenCompra

    ''' <summary>
    ''' Holds the last search result and is replaced on every successful search. btnImprimir_Click
    ''' reads the order key from the grid, not from this list.
    ''' </summary>
    Private _ordenes As New List(Of Pca_OrdenCompraDto)

    Private Sub frmReporteOrdenCompra_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The default search window runs from 30 days before today to 30 days after, a 60-day span
        ' centred on today.
        dtpFechaInicial.Value = Date.Today.AddDays(-30)
        dtpFechaFinal.Value = Date.Today.AddDays(30)
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBuscar.Click
        ' Only the date parts are compared, so the pickers' time of day does not matter. Equal
        ' dates are accepted as a one-day period.
        If dtpFechaFinal.Value.Date < dtpFechaInicial.Value.Date Then
            MsgBox("La fecha final debe ser mayor o igual a la fecha inicial.", MsgBoxStyle.Information, "Reporte de Orden de Compra")
            Exit Sub
        End If
        Dim cmd As New PlacaObtenerOrdenesCompraPeriodoSurtidoCmd(dtpFechaInicial.Value.Date, dtpFechaFinal.Value.Date)
        dc = cmd.Execute()
        ' On any message the handler leaves before rebinding, so the grid keeps the previous
        ' result.
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Reporte de Orden de Compra", "- Obtener Órdenes de Compra", dc)
            Exit Sub
        End If
        ' A Nothing result becomes an empty list, so the loop below and the count check run
        ' unchanged.
        _ordenes = If(cmd.GetResult(), New List(Of Pca_OrdenCompraDto))
        Dim dt As New DataTable()
        ' Column 0 is typed Integer because btnImprimir_Click reads the key back from it with
        ' CInt.
        dt.Columns.Add("Orden", GetType(Integer))
        dt.Columns.Add("Elaboración", GetType(Date))
        dt.Columns.Add("Surtido", GetType(Date))
        dt.Columns.Add("Cerrada", GetType(Boolean))
        For Each orden As Pca_OrdenCompraDto In _ordenes
            dt.Rows.Add(orden.iCveOrdenCompra, orden.dFechaElaboracion, orden.dFechaSurtido, orden.bOrdenCerrada)
        Next
        ' The grid is rebound even for an empty result, which clears a previous search before the
        ' message appears.
        dgvOrdenesCompra.DataSource = dt
        If _ordenes.Count = 0 Then
            MsgBox("No hay órdenes de compra en el periodo.", MsgBoxStyle.Information, "Reporte de Orden de Compra")
        End If
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImprimir.Click
        ' CurrentRow is Nothing when the grid has no rows, for example before the first search or
        ' after an empty one.
        If dgvOrdenesCompra.CurrentRow Is Nothing Then
            MsgBox("Seleccione una orden de compra.", MsgBoxStyle.Information, "Reporte de Orden de Compra")
            Exit Sub
        End If
        Dim iCveOrdenCompra As Integer = CInt(dgvOrdenesCompra.CurrentRow.Cells(0).Value)
        Dim cmd As New PlacaObtenerOrdenCompraDetalleReporteCmd(iCveOrdenCompra)
        dc = cmd.Execute()
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Reporte de Orden de Compra", "- Obtener Detalle", dc)
            Exit Sub
        End If
        Dim detalles As List(Of Pca_OrdenCompra_DetalleExtendedDto) = cmd.GetResultOrdenCompraDetalles()
        ' A Nothing or empty detail list stops here, before the Excel template is opened.
        If detalles Is Nothing OrElse detalles.Count = 0 Then
            MsgBox("La orden de compra no tiene detalle.", MsgBoxStyle.Information, "Reporte de Orden de Compra")
            Exit Sub
        End If
        ReporteOrdenCompra(detalles)
    End Sub

    ''' <summary>
    ''' Writes the order header in rows 1 to 5, the nine column titles in row 7, and one line per
    ''' detail from row 8 down in list order, then shows Excel. The caller passes at least one
    ''' detail.
    ''' </summary>
    Private Sub ReporteOrdenCompra(ByVal detalles As List(Of Pca_OrdenCompra_DetalleExtendedDto))
        Dim oExcel As Excel.Application = Reports.GetExcelApplication(Constants.gsAppPath & "rptOrdenCompra.xls")
        Dim oSheet As Excel.Worksheet = oExcel.Workbooks.Item(1).Worksheets.Item(1)
        ' The folio, both dates and the supplier are taken from the first detail only.
        Dim primero As Pca_OrdenCompra_DetalleExtendedDto = detalles(0)
        oSheet.Cells(1, 1) = "Guardería: " & Constants.gsCveEsquema & "-" & Trim$(Constants.gsCveNumeroUnidad) & " " & Trim$(Constants.gsDescUnidad)
        oSheet.Cells(2, 1) = "Orden de Compra: " & primero.cFolioOrdenCompra
        ' Both dates are written as dd/MM/yyyy text inside the header cell.
        oSheet.Cells(3, 1) = "Fecha de Elaboración: " & primero.Pca_OrdenCompraDto.dFechaElaboracion.ToString("dd/MM/yyyy")
        oSheet.Cells(4, 1) = "Fecha de Surtido: " & primero.Pca_OrdenCompraDto.dFechaSurtido.ToString("dd/MM/yyyy")
        oSheet.Cells(5, 1) = "Proveedor: " & primero.Pca_CatProveedorDto.cEmpresa & " " & primero.Pca_CatProveedorDto.cRFC
        ' The nine titles match the nine cells written for each line, columns 1 to 9.
        Dim titulos As String() = {"Grupo", "Clave CBA", "Ingrediente", "Unidad", "Total", "Presentación", "Costo Unitario", "Costo Total", "Observaciones"}
        For c As Integer = 0 To titulos.Length - 1
            oSheet.Cells(7, c + 1) = titulos(c)
        Next
        Dim fila As Integer = 8
        For Each item As Pca_OrdenCompra_DetalleExtendedDto In detalles
            ' The group text is reached through ingredient, subgroup and group, and the unit
            ' through the ingredient's unit. Each link must be present for the line to be written.
            oSheet.Cells(fila, 1) = item.Pca_IngredienteDto.Pca_CatSubGrupoAlimenticioDto.Pca_CatGrupoAlimenticioDto.cDescripcion
            oSheet.Cells(fila, 2) = item.Pca_IngredienteDto.cClaveCBA
            oSheet.Cells(fila, 3) = item.Pca_IngredienteDto.cDescripcion
            oSheet.Cells(fila, 4) = item.Pca_IngredienteDto.Pca_CatUnidadMedidaDto.cAbreviacionSingular
            ' Quantities and costs are assigned as values, not text, so Excel keeps them numeric.
            ' Example: three lines fill rows 8, 9 and 10.
            oSheet.Cells(fila, 5) = item.dCantidadTotal
            oSheet.Cells(fila, 6) = item.dCantidadPresentacion
            oSheet.Cells(fila, 7) = item.dCostoUnitario
            oSheet.Cells(fila, 8) = item.dCostoTotal
            oSheet.Cells(fila, 9) = item.cObservaciones
            fila += 1
        Next
        oExcel.Visible = True
    End Sub

    Private Sub btnSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
