Imports BELDETOR.Command.Placa.Stock
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Placa
Imports BELDETOR.Framework.Exceptions

''' <summary>
''' Stock entry (PlaCA): choose a stock and one of its items, see its existence and enter an amount
''' in a presentation (PlacaModificaStockIngredienteCmd).
''' </summary>
Public Class frmIngresaStock

    Private Sub frmIngresaStock_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Setting index 0 raises SelectedIndexChanged, which loads the items of the first stock
        ' type.
        cmbTipoStock.SelectedIndex = 0
    End Sub

    Private Sub cmbTipoStock_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTipoStock.SelectedIndexChanged
        ' The stock type key is the list position plus one, so the combo's item order must match
        ' the keys: the first item is 1.
        Dim cmd As New PlacaObtenerIngredientesStockCmd(cmbTipoStock.SelectedIndex + 1)
        dc = cmd.Execute()
        ' Any message, fatal or not, is sent to the error form.
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Ingreso de Stock", "- Obtener Ingredientes", dc)
            Exit Sub
        End If
        Dim dt As New DataTable()
        dt.Columns.Add("iCveStockAlimentos", GetType(Integer))
        dt.Columns.Add("cIngrediente", GetType(String))
        For Each item As Pca_StockAlimentosDto In cmd.GetResult()
            dt.Rows.Add(item.iCveStockAlimentos, item.Pca_IngredienteDto.cDescripcion)
        Next
        ' The source is cleared before the members change so the new table binds with them.
        cmbIngrediente.DataSource = Nothing
        cmbIngrediente.DisplayMember = "cIngrediente"
        cmbIngrediente.ValueMember = "iCveStockAlimentos"
        cmbIngrediente.DataSource = dt
        ' No item is selected, so the user has to pick one before an existence is shown.
        cmbIngrediente.SelectedIndex = -1
        lblExistencia.Text = ""
    End Sub

    Private Sub cmbIngrediente_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbIngrediente.SelectedIndexChanged
        lblExistencia.Text = ""
        ' While the table is binding, SelectedValue may not yet be the Integer key; those calls
        ' are skipped.
        If cmbIngrediente.SelectedIndex < 0 OrElse Not TypeOf cmbIngrediente.SelectedValue Is Integer Then Exit Sub
        MostrarExistencia(CInt(cmbIngrediente.SelectedValue))
    End Sub

    Private Sub MostrarExistencia(ByVal iCveStockAlimentos As Integer)
        Dim cmd As New PlacaObtenerStockPorIngredienteCmd(iCveStockAlimentos)
        dc = cmd.Execute()
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Ingreso de Stock", "- Obtener Existencia", dc)
            Exit Sub
        End If
        Dim dto As Pca_StockAlimentos_DetalleExtendedDto = cmd.GetResult()
        If dto IsNot Nothing Then
            ' Shows up to three decimals, e.g. 12.5 followed by the presentation's unit; with no
            ' result the label stays blank.
            lblExistencia.Text = dto.dExistencia.ToString("0.###") & " " & dto.cUnidadMedidaPresentacion
        End If
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGuardar.Click
        Dim dPresentacion As Decimal
        Dim dCantidad As Decimal
        If cmbIngrediente.SelectedIndex < 0 Then
            MsgBox("Seleccione el ingrediente.", MsgBoxStyle.Information, "Ingreso de Stock")
            Exit Sub
        End If
        ' The presentation must be positive and have a unit; the unit is sent trimmed and
        ' upper-cased.
        If Not Decimal.TryParse(txtPresentacion.Text, dPresentacion) OrElse dPresentacion <= 0 OrElse txtUnidad.Text.Trim() = "" Then
            MsgBox("Capture la presentación y su unidad.", MsgBoxStyle.Information, "Ingreso de Stock")
            Exit Sub
        End If
        If Not Decimal.TryParse(txtCantidad.Text, dCantidad) OrElse dCantidad <= 0 Then
            MsgBox("Capture una cantidad mayor a cero.", MsgBoxStyle.Information, "Ingreso de Stock")
            Exit Sub
        End If

        Dim cmd As New PlacaModificaStockIngredienteCmd(CInt(cmbIngrediente.SelectedValue), dPresentacion, txtUnidad.Text.Trim().ToUpper(), dCantidad)
        dc = cmd.Execute()
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Ingreso de Stock", "- Ingresar Stock", dc)
            Exit Sub
        End If
        ' A result of zero or less is treated as a failed entry, even without messages.
        If cmd.GetResult() <= 0 Then
            MsgBox("No se pudo ingresar el stock.", MsgBoxStyle.Exclamation, "Ingreso de Stock")
            Exit Sub
        End If
        MsgBox("El stock se ingresó correctamente.", MsgBoxStyle.Information, "Ingreso de Stock")
        ' Presentation and unit are kept for the next entry, and the existence is refreshed to
        ' show the amount just added.
        txtCantidad.Text = ""
        MostrarExistencia(CInt(cmbIngrediente.SelectedValue))
    End Sub

    Private Sub btnSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
