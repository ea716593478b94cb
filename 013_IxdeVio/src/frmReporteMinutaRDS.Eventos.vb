Imports BELDETOR.Framework.Util
Imports BELDETOR.Command.Placa.ReporteMinutaDesarrollada
Imports BELDETOR.Dto.Placa

''' <summary>
''' The handlers frmReporteMinutaRDS lacks: its periods (the concentrates of the developed menus),
''' the menus of the chosen period in the range combos, and the report of the range, original or
''' with the substitutions, on the Excel template rptMinutaRDS.xls (frmReporteMinutaRDS.ExcelReport).
''' </summary>
Partial Public Class frmReporteMinutaRDS

    ''' <summary>
    ''' Loads every developed menu once and turns them into one grid row per ration concentrate. If
    ''' the command reports any message, the handler leaves through the error form before
    ''' _minutasDesarrolladas is assigned, and the selection handler below then stops at its Nothing
    ''' check.
    ''' </summary>
    Private Sub frmReporteMinutaRDS_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim cmd As New PlacaObtenerMinutasDesarrolladasCmd(0, 0, Date.Today, Date.Today)
        dc = cmd.Execute()
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Reporte Minuta Desarrollada", "- Obtener Minutas Desarrolladas", dc)
            Exit Sub
        End If
        ' A Nothing result becomes an empty list, so the grouping below and the later filters
        ' never run on Nothing. An empty list gives an empty grid.
        _minutasDesarrolladas = If(cmd.GetResult(), New List(Of Pca_MinutaDesarrolladaExtendedDto))
        Dim tabla As New DataTable()
        tabla.Columns.Add("Concentrado", GetType(Integer))
        tabla.Columns.Add("Primera Minuta")
        tabla.Columns.Add("Última Minuta")
        ' Menus lacking a concentrate key or an application date are dropped. Grouping by key
        ' gives one row per concentrate, highest key first, and the two date columns hold the
        ' earliest and latest application dates of that group as dd/MM/yyyy text. Example: a
        ' concentrate with three menus yields one row whose first date is the smallest of the
        ' three and whose last date is the largest.
        For Each periodo In _minutasDesarrolladas.Where(Function(m) m.iCveConcentradoRaciones.HasValue AndAlso m.dFechaAplicacion.HasValue) _
                                                 .GroupBy(Function(m) m.iCveConcentradoRaciones.Value).OrderByDescending(Function(g) g.Key)
            ' Column 0 is typed Integer so that the selection and report handlers can read it back
            ' with CInt. The date columns are plain text and are only for display.
            tabla.Rows.Add(periodo.Key, periodo.Min(Function(m) m.dFechaAplicacion.Value).ToString("dd/MM/yyyy"), periodo.Max(Function(m) m.dFechaAplicacion.Value).ToString("dd/MM/yyyy"))
        Next
        dgvPeriodosMinutas.DataSource = tabla
    End Sub

    ''' <summary>
    ''' Both DataSource properties are cleared first, so the range combos end up empty whenever
    ''' there is no current row or no loaded menu list.
    ''' </summary>
    Private Sub dgvPeriodosMinutas_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvPeriodosMinutas.SelectionChanged
        cmbMinutaInicial.DataSource = Nothing
        cmbMinutaFinal.DataSource = Nothing
        If dgvPeriodosMinutas.CurrentRow Is Nothing OrElse _minutasDesarrolladas Is Nothing Then Exit Sub
        Dim concentrado As Integer = CInt(dgvPeriodosMinutas.CurrentRow.Cells(0).Value)
        ' Comparing the nullable key with concentrado yields Nothing for menus without a key, and
        ' Where treats that as not matching. Ascending date order puts the earliest menu at index
        ' 0 and the latest at the end.
        Dim minutas = _minutasDesarrolladas.Where(Function(m) m.iCveConcentradoRaciones = concentrado AndAlso m.dFechaAplicacion.HasValue).OrderBy(Function(m) m.dFechaAplicacion).ToList()
        ' Each combo is bound to its own DataTable. Two combos bound to one table would share a
        ' currency manager in the form's binding context, so picking the start menu would also
        ' move the end menu.
        For Each combo As ComboBox In {cmbMinutaInicial, cmbMinutaFinal}
            Dim tabla As New DataTable()
            tabla.Columns.Add("dFechaAplicacion", GetType(Date))
            tabla.Columns.Add("cDescripcion")
            For Each m In minutas
                tabla.Rows.Add(m.dFechaAplicacion.Value, "Minuta " & m.iNumeroMinuta & " - " & m.dFechaAplicacion.Value.ToString("dd/MM/yyyy"))
            Next
            combo.DisplayMember = "cDescripcion"
            ' ValueMember is the Date column, so SelectedValue in btnVerMinuta_Click is the menu's
            ' application date, while the visible text shows the menu number and its date.
            combo.ValueMember = "dFechaAplicacion"
            combo.DataSource = tabla
        Next
        ' The final combo is moved to the last, latest menu, so the default range covers the whole
        ' period. The initial combo keeps the first item that binding selects.
        If cmbMinutaFinal.Items.Count > 0 Then cmbMinutaFinal.SelectedIndex = cmbMinutaFinal.Items.Count - 1
    End Sub

    ''' <summary>
    ''' Checks that a period and both range ends are chosen and in order, then fetches the detail of
    ''' every menu of the concentrate and keeps those inside the range. Each menu is printed in date
    ''' order through ExcelReport.Imprime, which returns the row where the next menu starts.
    ''' </summary>
    Private Sub btnVerMinuta_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnVerMinuta.Click
        If dgvPeriodosMinutas.CurrentRow Is Nothing OrElse cmbMinutaInicial.SelectedIndex < 0 OrElse cmbMinutaFinal.SelectedIndex < 0 Then
            MsgBox("Seleccione el periodo y el rango de minutas.", MsgBoxStyle.Exclamation, "Reporte Minuta Desarrollada")
            Exit Sub
        End If
        Dim inicial As Date = CDate(cmbMinutaInicial.SelectedValue)
        Dim final As Date = CDate(cmbMinutaFinal.SelectedValue)
        ' Equal dates are allowed and give a one-menu report.
        If inicial > final Then
            MsgBox("La minuta inicial no puede ser posterior a la minuta final.", MsgBoxStyle.Exclamation, "Reporte Minuta Desarrollada")
            Exit Sub
        End If
        Dim concentrado As Integer = CInt(dgvPeriodosMinutas.CurrentRow.Cells(0).Value)

        ' Type 2: the menus of the concentrate; the range is taken from them.
        Dim detalle As List(Of Pca_MinutaDesarrollada_DetalleExtendedDto)
        ' The radio button picks the substituted or the original detail. Both commands set dc and
        ' return the same list type, so the rest of the handler is shared.
        If rdbMinutaSustituida.Checked Then
            Dim cmd As New PlacaObtenerMinutaDesarrolladaDetalleSustituidaCmd(2, Nothing, concentrado)
            dc = cmd.Execute()
            detalle = cmd.GetResult()
        Else
            Dim cmd As New PlacaObtenerMinutaDesarrolladaDetalleOriginalCmd(2, Nothing, concentrado)
            dc = cmd.Execute()
            detalle = cmd.GetResult()
        End If
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Reporte Minuta Desarrollada", "- Obtener Detalle de las Minutas", dc)
            Exit Sub
        End If
        ' The range test compares the date part of each detail's menu date with the two combo
        ' dates, inclusive at both ends. Rows are grouped by menu key, and the groups are ordered
        ' by the date of each group's first row. A Nothing detail list becomes empty and ends in
        ' the message below.
        Dim porMinuta = If(detalle, New List(Of Pca_MinutaDesarrollada_DetalleExtendedDto)) _
            .Where(Function(d) d.Pca_MinutaDesarrolladaDto.dFechaAplicacion.HasValue AndAlso d.Pca_MinutaDesarrolladaDto.dFechaAplicacion.Value.Date >= inicial AndAlso d.Pca_MinutaDesarrolladaDto.dFechaAplicacion.Value.Date <= final) _
            .GroupBy(Function(d) d.iCveMinutaDesarrollada).OrderBy(Function(g) g.First().Pca_MinutaDesarrolladaDto.dFechaAplicacion).ToList()
        ' This is reached both when the command returned nothing and when none of the range's
        ' menus has detail rows. Excel is not opened in either case.
        If porMinuta.Count = 0 Then
            MsgBox("Las minutas del rango no tienen detalle.", MsgBoxStyle.Information, "Reporte Minuta Desarrollada")
            Exit Sub
        End If

        Dim oExcel As Excel.Application = Reports.GetExcelApplication(Constants.gsAppPath & "rptMinutaRDS.xls")
        Dim oSheet As Excel.Worksheet = oExcel.Workbooks.Item(1).Worksheets.Item(1)
        ' Cell B1 gets the unit header and B2 the chosen variant, original or substituted.
        oSheet.Cells(1, 2) = Constants.gsCveEsquema & " - " & Trim$(Constants.gsCveNumeroUnidad) & " " & Trim$(Constants.gsDescUnidad)
        oSheet.Cells(2, 2) = If(rdbMinutaSustituida.Checked, "Minuta desarrollada sustituida", "Minuta desarrollada original")
        Dim reporte As New ExcelReport(oSheet)
        ' Row 4 holds the first menu's heading. Each Imprime call returns the next free row, which
        ' becomes the start of the following menu, so the menus stack down the one sheet.
        Dim fila As Integer = 4
        ' The progress bar and the label advance once per menu. With five menus the label reads 1
        ' / 5 up to 5 / 5, and the bar's value reaches its maximum of 5.
        pgbMinutaGrupal.Maximum = porMinuta.Count
        For i As Integer = 0 To porMinuta.Count - 1
            lblNumeroReporteMinutaProcess.Text = (i + 1) & " / " & porMinuta.Count
            fila = reporte.Imprime(porMinuta(i).ToList(), fila)
            pgbMinutaGrupal.Value = i + 1
        Next
        ' Excel is shown only after all menus are written.
        oExcel.Visible = True
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

End Class
