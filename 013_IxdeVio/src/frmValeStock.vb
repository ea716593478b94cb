Imports BELDETOR.Command.Placa.Stock
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Placa

''' <summary>
''' Warehouse voucher (PlaCA): take an amount of an item with existence out of a stock
''' (PlacaInsertaValeAlmacenCmd) and show the voucher's lines (PlacaObtenerValeAlmacenCmd).
''' </summary>
Public Class frmValeStock

    ''' <summary>
    ''' Moving from no selection to index 0 raises SelectedIndexChanged, which loads the ingredients
    ''' of stock type 1.
    ''' </summary>
    Private Sub frmValeStock_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        cmbTipoStock.SelectedIndex = 0
    End Sub

    Private Sub cmbTipoStock_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTipoStock.SelectedIndexChanged
        ' The stock type key is the combo position plus one (first entry 1, second entry 2), so
        ' the combo items must keep that order.
        Dim cmd As New PlacaObtenerIngredientesStockExistentesCmd(cmbTipoStock.SelectedIndex + 1)
        dc = cmd.Execute()
        ' Any message, fatal or not, goes to the error form, and the ingredient list keeps its
        ' previous contents.
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Vale de Almacén", "- Obtener Ingredientes", dc)
            Exit Sub
        End If
        ' Pairs each stock key with its ingredient's description, so the combo shows names while
        ' SelectedValue yields the key.
        Dim dt As New DataTable()
        dt.Columns.Add("iCveStockAlimentos", GetType(Integer))
        dt.Columns.Add("cIngrediente", GetType(String))
        For Each item As Pca_StockAlimentosDto In cmd.GetResult()
            dt.Rows.Add(item.iCveStockAlimentos, item.Pca_IngredienteDto.cDescripcion)
        Next
        ' Unbinding first and then setting DisplayMember and ValueMember lets the new table bind
        ' once with the right members.
        cmbIngrediente.DataSource = Nothing
        cmbIngrediente.DisplayMember = "cIngrediente"
        cmbIngrediente.ValueMember = "iCveStockAlimentos"
        cmbIngrediente.DataSource = dt
        ' No ingredient is preselected, so btnGenerar_Click refuses to continue until one is
        ' chosen.
        cmbIngrediente.SelectedIndex = -1
    End Sub

    Private Sub btnGenerar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGenerar.Click
        Dim dCantidad As Decimal
        If cmbIngrediente.SelectedIndex < 0 Then
            MsgBox("Seleccione el ingrediente.", MsgBoxStyle.Information, "Vale de Almacén")
            Exit Sub
        End If
        ' Parsed with the current culture. Text that is not a number, zero and negative amounts
        ' are all rejected.
        If Not Decimal.TryParse(txtCantidad.Text, dCantidad) OrElse dCantidad <= 0 Then
            MsgBox("Capture una cantidad mayor a cero.", MsgBoxStyle.Information, "Vale de Almacén")
            Exit Sub
        End If
        If txtJustificacion.Text.Trim() = "" Then
            MsgBox("Capture la justificación.", MsgBoxStyle.Information, "Vale de Almacén")
            Exit Sub
        End If

        ' SelectedValue is the chosen row's iCveStockAlimentos.
        Dim cmd As New PlacaInsertaValeAlmacenCmd(CInt(cmbIngrediente.SelectedValue), dCantidad, txtJustificacion.Text.Trim())
        dc = cmd.Execute()
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Vale de Almacén", "- Generar Vale", dc)
            Exit Sub
        End If
        ' The result is a code: below zero means the amount exceeds the existence, zero means no
        ' voucher was made, and a positive value is the new movement key passed to MostrarVale.
        If cmd.GetResult() < 0 Then
            MsgBox("La cantidad solicitada excede la existencia.", MsgBoxStyle.Exclamation, "Vale de Almacén")
            Exit Sub
        ElseIf cmd.GetResult() = 0 Then
            MsgBox("No se pudo generar el vale.", MsgBoxStyle.Exclamation, "Vale de Almacén")
            Exit Sub
        End If
        MostrarVale(cmd.GetResult())
        ' Cleared only after success; the stock type and ingredient stay selected for another
        ' voucher.
        txtCantidad.Text = ""
        txtJustificacion.Text = ""
    End Sub

    Private Sub MostrarVale(ByVal iCveMovimientoStock As Integer)
        Dim cmd As New PlacaObtenerValeAlmacenCmd(iCveMovimientoStock, False)
        dc = cmd.Execute()
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Vale de Almacén", "- Obtener Vale", dc)
            Exit Sub
        End If
        Dim dt As New DataTable()
        dt.Columns.Add("Folio")
        dt.Columns.Add("Fecha")
        dt.Columns.Add("Ingrediente")
        dt.Columns.Add("Presentacion")
        dt.Columns.Add("Cantidad")
        dt.Columns.Add("Justificacion")
        ' When no voucher lines come back, the table stays empty, so the grid drops the previous
        ' voucher.
        If cmd.GetResultValeAlmacen() IsNot Nothing Then
            For Each vale As tbl_Pca_MovimientosStockExtendedDto In cmd.GetResultValeAlmacen()
                ' Each line reads the ingredient's description through the movement detail, stock
                ' and ingredient DTOs.
                dt.Rows.Add(vale.cFolio, vale.cFechaLargaVale, vale.Pca_StockAlimentos_DetalleDto.Pca_StockAlimentosDto.Pca_IngredienteDto.cDescripcion, _
                            vale.Pca_StockAlimentos_DetalleDto.cPresentacion, vale.cCantidadSolicitada, vale.cJustificacion)
            Next
        End If
        dgvVale.DataSource = dt
    End Sub

    Private Sub btnSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
