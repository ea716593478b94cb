Imports BELDETOR.Framework.Util
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Placa
Imports BELDETOR.Command.Placa.ConcentradoDeRaciones

''' <summary>
''' Monthly served-ration concentrate report (PlaCA): the month's rations per day and ration group
''' (PlacaGenerarConcentradoReportCmd), written to the Excel template rptConcentradoMensual.xls; the
''' concentrates of the unit are listed (PlacaObtenerConcentradosRacionesCmd).
''' </summary>
Public Class frmReporteConcentradoMensual

    ''' <summary>
    ''' The month picker starts on the current month; only its year and month are used later.
    ''' </summary>
    Private Sub frmReporteConcentradoMensual_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        dtpMes.Value = Date.Today
        Dim cmd As New PlacaObtenerConcentradosRacionesCmd()
        dc = cmd.Execute()
        If Not Revisar("- Obtener Concentrados") Then Exit Sub
        Dim tabla As New DataTable()
        tabla.Columns.Add("Concentrado", GetType(Integer))
        tabla.Columns.Add("Creación", GetType(Date))
        tabla.Columns.Add("Planeado")
        If cmd.GetResult() IsNot Nothing Then
            For Each c As Pca_ConcentradoRacionesDto In cmd.GetResult()
                ' A null bPlaneado reads as False through GetValueOrDefault and is shown as "No
                ' Planeado".
                tabla.Rows.Add(c.iCveConcentradoRaciones, c.dFechaCreacion, If(c.bPlaneado.GetValueOrDefault(), "Planeado", "No Planeado"))
            Next
        End If
        dgvConcentrados.DataSource = tabla
    End Sub

    ''' <summary>
    ''' Any message from the last command stops the caller and is shown on the error form, even when
    ''' it is not fatal.
    ''' </summary>
    Private Function Revisar(ByVal accion As String) As Boolean
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Reporte Concentrado Mensual", accion, dc)
            Return False
        End If
        Return True
    End Function

    Private Sub btnGenerar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGenerar.Click
        ' The chosen month is reduced to its first day. The current month passes because its first
        ' day is not after today, and every later month is rejected.
        Dim inicio As New Date(dtpMes.Value.Year, dtpMes.Value.Month, 1)
        If inicio > Date.Today Then
            MsgBox("El mes no puede ser posterior al mes actual.", MsgBoxStyle.Exclamation, "Reporte Concentrado Mensual")
            Exit Sub
        End If
        Dim dto As New tbl_Pca_ConcentradoRacionesDto()
        dto.dFechaInicio = inicio
        ' Adding one month to the 1st and stepping back one day gives the month's last day. For
        ' example, a 30-day month yields the range 1 to 30, whatever the month's length.
        dto.dFechaFin = inicio.AddMonths(1).AddDays(-1)
        Dim cmd As New PlacaGenerarConcentradoReportCmd(dto)
        dc = cmd.Execute()
        If Not Revisar("- Generar Concentrado") Then Exit Sub
        Dim lista As List(Of Pca_ConcentradoRacExtendedDto) = cmd.GetConcentradoRaciones()
        ' A missing or empty result stops here, before Excel is started.
        If lista Is Nothing OrElse lista.Count = 0 Then
            MsgBox("No hay raciones servidas en el mes.", MsgBoxStyle.Information, "Reporte Concentrado Mensual")
            Exit Sub
        End If

        Dim oExcel As Excel.Application = Reports.GetExcelApplication(Constants.gsAppPath & "rptConcentradoMensual.xls")
        Dim oSheet As Excel.Worksheet = oExcel.Workbooks.Item(1).Worksheets.Item(1)
        oSheet.Cells(1, 1) = "Guardería: " & Constants.gsCveEsquema & "-" & Trim$(Constants.gsCveNumeroUnidad) & " " & Trim$(Constants.gsDescUnidad)
        oSheet.Cells(2, 1) = "Concentrado de raciones servidas: " & inicio.ToString("MM/yyyy")
        ' The ration columns are the DTO's decimal properties, in their declared order.
        Dim columnas = GetType(Pca_ConcentradoRacExtendedDto).GetProperties().Where(Function(p) p.PropertyType Is GetType(Decimal)).ToList()
        oSheet.Cells(4, 1) = "Día"
        oSheet.Cells(4, 2) = "Fecha"
        For i As Integer = 0 To columnas.Count - 1
            ' Each header is the property name without its first character. The columns and the
            ' row values below come from the same list, so header i always matches value i.
            oSheet.Cells(4, 3 + i) = columnas(i).Name.Substring(1)
        Next
        Dim fila As Integer = 5
        For Each renglon As Pca_ConcentradoRacExtendedDto In lista
            oSheet.Cells(fila, 1) = renglon.sDia
            ' The date is written as dd/MM/yyyy text, not as an Excel date.
            oSheet.Cells(fila, 2) = renglon.dFecha.ToString("dd/MM/yyyy")
            For i As Integer = 0 To columnas.Count - 1
                ' GetValue returns the boxed decimal, so the cell receives a number rather than
                ' text.
                oSheet.Cells(fila, 3 + i) = columnas(i).GetValue(renglon, Nothing)
            Next
            fila += 1
        Next
        ' Excel is made visible with the workbook unsaved; closing it is left to the user.
        oExcel.Visible = True
    End Sub

    Private Sub btnSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
