Imports BELDETOR.Dto
Imports BELDETOR.Dto.Bajas
Imports BELDETOR.Command.Placa
Imports BELDETOR.Command.Placa.DiasNoLaborables
Imports BELDETOR.Command.ControlPoblacion
Imports BELDETOR.Command.Sistema

''' <summary>
''' Non-working days (PlaCA): for a chosen date, whether it is a working day, whether it is in the
''' calendar, the calendar's days of its year from that day on, and the withdrawals and enrolments
''' registered on non-working days of its month.
''' </summary>
Public Class frmDiasNoLaborables

    Private Sub frmDiasNoLaborables_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        dtpFecha.Value = Date.Today
        ' Runs the query at once, so the form opens showing today's date.
        btnConsultar_Click(sender, e)
    End Sub

    Private Sub btnConsultar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnConsultar.Click
        Dim dia As New DiaNoLaborableDto()
        ' Only the date part is kept. The same dto feeds the three day queries.
        dia.dFechaProgramada = dtpFecha.Value.Date

        Dim cmdVerifica As New PlacaVerificarDiaNoLaborableCmd(dia)
        dc = cmdVerifica.Execute()
        ' Each step stops at the first message, so the grids below keep whatever they showed
        ' before.
        If Not Revisar("- Verificar Día") Then Exit Sub

        Dim cmdCalendario As New CtrlPobDiaNoLaborableCmd(dia)
        dc = cmdCalendario.Execute()
        If Not Revisar("- Buscar Día en Calendario") Then Exit Sub

        ' A calendar entry wins: a calendar day that GetResultEsDia also flags shows
        ' "(calendario)".
        If cmdCalendario.GetResultDiaNoLaborable() Then
            lblResultado.Text = "Día no laborable (calendario)"
        ElseIf cmdVerifica.GetResultEsDia() Then
            lblResultado.Text = "Día no laborable (fin de semana)"
        Else
            lblResultado.Text = "Día laborable"
        End If

        Dim cmdDias As New PlacaBuscarDiaNoLaborableFechaCmd(dia)
        dc = cmdDias.Execute()
        If Not Revisar("- Buscar Días No Laborables") Then Exit Sub
        ' A new table on each query replaces the grid's source, so no rows pile up.
        Dim dtDias As New DataTable()
        dtDias.Columns.Add("Fecha", GetType(Date))
        dtDias.Columns.Add("Descripción")
        ' With a Nothing result the grid shows the column headers and no rows.
        If cmdDias.GetDiasNoLaborables() IsNot Nothing Then
            For Each item As DiaNoLaborableDto In cmdDias.GetDiasNoLaborables()
                dtDias.Rows.Add(item.dFechaProgramada, item.sDescripcion)
            Next
        End If
        dgvDias.DataSource = dtDias

        Dim baja As New BajaExtendedDto()
        ' Only the month and year are passed, so the movements cover the whole month whatever day
        ' is chosen.
        baja.iMes = dtpFecha.Value.Month
        baja.iAnio = dtpFecha.Value.Year
        Dim cmdMovimientos As New SistBuscarMovimientosDiasNoLaborablesCmd(baja)
        dc = cmdMovimientos.Execute()
        If Not Revisar("- Buscar Movimientos") Then Exit Sub
        Dim dtMov As New DataTable()
        dtMov.Columns.Add("CURP")
        dtMov.Columns.Add("Nombre")
        dtMov.Columns.Add("Sala")
        dtMov.Columns.Add("Fecha")
        dtMov.Columns.Add("Movimiento")
        If cmdMovimientos.GetResultBajaExtendedDto() IsNot Nothing Then
            For Each item As BajaExtendedDto In cmdMovimientos.GetResultBajaExtendedDto()
                dtMov.Rows.Add(item.sCURPNino, item.sNombre, item.sDescSala, item.dFechaBaja, item.sDescMoviemiento)
            Next
        End If
        dgvMovimientos.DataSource = dtMov
    End Sub

    Private Function Revisar(ByVal accion As String) As Boolean
        ' Any message, fatal or not, is sorted by severity and sent to the error form. False tells
        ' the caller to stop.
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Días No Laborables", accion, dc)
            Return False
        End If
        Return True
    End Function

    Private Sub btnSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
