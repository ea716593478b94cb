Imports BELDETOR.Framework.Util
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Expediente
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Command.Sistema

''' <summary>
''' Pre-invoice of a month: the unit's children per room and gender (SistValidaPreFacturaCmd) and
''' the amounts to bill at the chosen percentage (SistGeneraPreFacturaCmd).
''' </summary>
Public Class frmReporteFactura

    Private Sub frmReporteFactura_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The month picker starts on the current month, and only its year and month are used.
        dtpMes.Value = Date.Today
    End Sub

    Private Sub btnGenerar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGenerar.Click
        Dim pct As Decimal
        ' Any parsed value above 0 and up to 100 passes. Text that fails to parse in the current
        ' culture, zero, negatives and values over 100 are rejected.
        If Not Decimal.TryParse(txtPorcentaje.Text, pct) OrElse pct <= 0 OrElse pct > 100 Then
            MsgBox("Capture un porcentaje de pago entre 1 y 100.", MsgBoxStyle.Information, "PreFactura")
            Exit Sub
        End If
        ' Both commands take the month as six digits, year followed by month.
        Dim mes As String = dtpMes.Value.ToString("yyyyMM")

        Dim sala As New SalaNinoDto()
        sala.sCveDelegacion = Constants.gsCveDelegacion
        sala.sCveNumeroUnidad = Constants.gsCveNumeroUnidad
        sala.sMesIngreso = mes
        Dim cmdValida As New SistValidaPreFacturaCmd(sala)
        dc = cmdValida.Execute()
        ' Any message at all, not only a fatal one, stops the process here and goes to the error
        ' form.
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("PreFactura", "- Validar PreFactura", dc)
            Exit Sub
        End If
        Dim dt As New DataTable()
        dt.Columns.Add("Sala")
        dt.Columns.Add("Niños", GetType(Integer))
        dt.Columns.Add("Niñas", GetType(Integer))
        ' A null result leaves the grid with its three columns and no rows. iGeneroA fills the
        ' Niños column and iGeneroB fills the Niñas column.
        If cmdValida.GetResultValidaPreFactura() IsNot Nothing Then
            For Each item As SalaNinoExtendedDto In cmdValida.GetResultValidaPreFactura()
                dt.Rows.Add(item.sCveNumeroSala, item.iGeneroA, item.iGeneroB)
            Next
        End If
        dgvSalas.DataSource = dt

        Dim unidad As New UnidadExtendedDto()
        unidad.sCveDelegacion = Constants.gsCveDelegacion
        unidad.sCveNumeroUnidad = Constants.gsCveNumeroUnidad
        unidad.sMesConsulta = mes
        unidad.sFecha = Date.Today.ToString("dd/MM/yyyy")
        ' The percentage travels as text in sTipoPago, written in the current culture's format.
        unidad.sTipoPago = pct.ToString()
        Dim cmdGenera As New SistGeneraPreFacturaCmd(unidad)
        dc = cmdGenera.Execute()
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("PreFactura", "- Generar PreFactura", dc)
            Exit Sub
        End If
        Dim res As UnidadExtendedDto = cmdGenera.GetResultPreFactura()
        If res Is Nothing Then
            MsgBox("No se encontraron los datos de la unidad.", MsgBoxStyle.Information, "PreFactura")
            Exit Sub
        End If
        lblFolio.Text = res.sFolio
        lblUnidad.Text = res.sNombre & "  " & res.sRFC
        ' Missing amounts show as 0.00. N2 adds group separators and two decimals, so 1234.5 shows
        ' as 1,234.50 under a culture that uses a comma for groups.
        lblPago.Text = res.sPorcientoPago & "   Pago: " & res.fPago.GetValueOrDefault().ToString("N2") & "   IVA: " & res.fIVA.GetValueOrDefault().ToString("N2") & "   Total: " & res.fTotal.GetValueOrDefault().ToString("N2")
    End Sub

    Private Sub btnSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
