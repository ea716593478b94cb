Imports BELDETOR.Framework.Util
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Placa
Imports BELDETOR.Command.Placa.ConcentradoDeRaciones
Imports BELDETOR.Command.Placa.ReporteConcentradoCenso

''' <summary>
''' Concentrate-and-census report (PlaCA): the daily counts of a counting period
''' (PlacaObtenerInformacionReporteConcentradoCmd), or the census saved with a concentrate
''' (PlacaObtenerCensoReporteCmd), written to the Excel template rptConcentradoCenso.xls.
''' </summary>
Public Class frmReportConcentadoCenso

    ''' <summary>
    ''' The period defaults to the seven days ending yesterday. For example, if today is the 10th,
    ''' the range runs from the 3rd to the 9th.
    ''' </summary>
    Private Sub frmReportConcentadoCenso_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        dtpFechaInicio.Value = Date.Today.AddDays(-7)
        dtpFechaFin.Value = Date.Today.AddDays(-1)
        Dim cmd As New PlacaObtenerConcentradosRacionesCmd()
        dc = cmd.Execute()
        ' If the list fails, the grid stays unbound, and the census button then finds no current
        ' row and asks for a selection.
        If Not Revisar("- Obtener Concentrados") Then Exit Sub
        Dim tabla As New DataTable()
        tabla.Columns.Add("Concentrado", GetType(Integer))
        tabla.Columns.Add("Inicio de Conteos", GetType(Date))
        tabla.Columns.Add("Fin de Conteos", GetType(Date))
        If cmd.GetResult() IsNot Nothing Then
            For Each c As Pca_ConcentradoRacionesDto In cmd.GetResult()
                ' Missing start or end dates become DBNull so that the Date-typed columns accept
                ' them. The census handler checks for this DBNull in cell 1.
                tabla.Rows.Add(c.iCveConcentradoRaciones, If(c.dFechaInicio.HasValue, CObj(c.dFechaInicio.Value), DBNull.Value), If(c.dFechaFin.HasValue, CObj(c.dFechaFin.Value), DBNull.Value))
            Next
        End If
        dgvConcentrados.DataSource = tabla
    End Sub

    ''' <summary>
    ''' Any message, even a non-fatal one, counts as a failure here: it is sorted and sent to the
    ''' error form. False tells the caller to stop.
    ''' </summary>
    Private Function Revisar(ByVal accion As String) As Boolean
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Reporte Concentrado y Censo", accion, dc)
            Return False
        End If
        Return True
    End Function

    Private Sub btnConcentrado_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnConcentrado.Click
        ' Only the date parts are compared, so the pickers' time of day cannot make equal days
        ' look out of order.
        If dtpFechaInicio.Value.Date > dtpFechaFin.Value.Date Then
            MsgBox("La fecha de inicio no puede ser mayor a la fecha final.", MsgBoxStyle.Exclamation, "Reporte Concentrado y Censo")
            Exit Sub
        End If
        Dim cmd As New PlacaObtenerInformacionReporteConcentradoCmd(dtpFechaInicio.Value.Date, dtpFechaFin.Value.Date, 10)
        dc = cmd.Execute()
        If Not Revisar("- Obtener Concentrado") Then Exit Sub
        Dim lista As List(Of Pca_CensoExtendedDto) = cmd.GetResultConteosConcentradoCenso()
        ' A missing list and an empty list are both reported as "no information", and no workbook
        ' is opened.
        If lista Is Nothing OrElse lista.Count = 0 Then
            MsgBox("No hay información para el reporte.", MsgBoxStyle.Information, "Reporte Concentrado y Censo")
            Exit Sub
        End If
        Reporte("Concentrado del " & dtpFechaInicio.Value.ToString("dd/MM/yyyy") & " al " & dtpFechaFin.Value.ToString("dd/MM/yyyy"), lista)
    End Sub

    Private Sub btnCenso_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCenso.Click
        If dgvConcentrados.CurrentRow Is Nothing Then
            MsgBox("Seleccione un concentrado.", MsgBoxStyle.Exclamation, "Reporte Concentrado y Censo")
            Exit Sub
        End If
        ' Cell 0 is the "Concentrado" key column, because the load handler adds that column first.
        Dim iCve As Integer = CInt(dgvConcentrados.CurrentRow.Cells(0).Value)
        Dim cmd As New PlacaObtenerCensoReporteCmd(iCve)
        dc = cmd.Execute()
        If Not Revisar("- Obtener Censo") Then Exit Sub
        If cmd.GetResult() Is Nothing Then
            MsgBox("El concentrado no tiene censo.", MsgBoxStyle.Information, "Reporte Concentrado y Censo")
            Exit Sub
        End If
        ' The census counts the concentrate's period: it is dated by the period's start.
        If Not IsDBNull(dgvConcentrados.CurrentRow.Cells(1).Value) Then cmd.GetResult().dFechaConteo = CDate(dgvConcentrados.CurrentRow.Cells(1).Value)
        ' The single census is wrapped in a one-item list so that Reporte handles both buttons
        ' with the same row loop.
        Reporte("Censo del concentrado " & iCve, New List(Of Pca_CensoExtendedDto) From {cmd.GetResult()})
    End Sub

    ''' <summary>One row per census (day), the attendance of each meal time in its own column.</summary>
    Private Sub Reporte(ByVal titulo As String, ByVal censos As List(Of Pca_CensoExtendedDto))
        ' Rows 1 and 2 hold the unit and the title, row 4 holds the headers, and data starts at
        ' row 5.
        Dim oExcel As Excel.Application = Reports.GetExcelApplication(Constants.gsAppPath & "rptConcentradoCenso.xls")
        Dim oSheet As Excel.Worksheet = oExcel.Workbooks.Item(1).Worksheets.Item(1)
        oSheet.Cells(1, 1) = "Guardería: " & Constants.gsCveEsquema & "-" & Trim$(Constants.gsCveNumeroUnidad) & " " & Trim$(Constants.gsDescUnidad)
        oSheet.Cells(2, 1) = titulo
        ' The header set is every distinct meal-time key found in any census detail, in ascending
        ' order. Censuses without a detail list are skipped. For example, keys 5, 2, 5, 7 give 2,
        ' 5, 7, which become columns C, D and E.
        Dim horarios As List(Of Integer) = censos.Where(Function(c) c.Lista_Pca_Censo_Detalle IsNot Nothing).SelectMany(Function(c) c.Lista_Pca_Censo_Detalle).Select(Function(d) d.iCveHorarioAlimentacion).Distinct().OrderBy(Function(h) h).ToList()
        oSheet.Cells(4, 1) = "Fecha"
        oSheet.Cells(4, 2) = "Día"
        For i As Integer = 0 To horarios.Count - 1
            oSheet.Cells(4, 3 + i) = "H" & horarios(i)
        Next
        Dim fila As Integer = 5
        ' Each census takes one row in list order, whether it is a day or a week average.
        For Each censo As Pca_CensoExtendedDto In censos
            ' A week's average row (the counts' second result set) carries no date, only its week (1 on).
            oSheet.Cells(fila, 1) = If(censo.dFechaConteo = Date.MinValue AndAlso censo.iNumeroSemana > 0, "Promedio semana " & censo.iNumeroSemana, censo.dFechaConteo.ToString("dd/MM/yyyy"))
            oSheet.Cells(fila, 2) = censo.sDiaSemana
            If censo.Lista_Pca_Censo_Detalle IsNot Nothing Then
                For Each d As Pca_Censo_DetalleDto In censo.Lista_Pca_Censo_Detalle
                    ' IndexOf always finds the key, since horarios was built from these same
                    ' details. A meal time absent from one census leaves its cell blank.
                    oSheet.Cells(fila, 3 + horarios.IndexOf(d.iCveHorarioAlimentacion)) = d.iAsistencias
                Next
            End If
            fila += 1
        Next
        ' The workbook is shown and left open for the user; nothing here saves or closes it.
        oExcel.Visible = True
    End Sub

    Private Sub btnSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
