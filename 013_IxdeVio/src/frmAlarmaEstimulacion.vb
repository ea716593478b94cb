Imports BELDETOR.Command
Imports BELDETOR.Dto.EvDesarrollo
Imports BELDETOR.Command.Alarmas

''' <summary>
''' Alarm list of the early-stimulation programme: the areas scored low in the evaluations applied
''' this month (AlertBuscarProgramaEstimulacionCmd).
''' </summary>
Public Class frmAlarmaEstimulacion

    Private listEstimulacion As New List(Of CargaCapturaEvaluacionDto)

    Private Sub frmAlarmaEstimulacion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim filtro As New CargaCapturaEvaluacionDto()
        ' Month and year come from the local clock when the form loads, so reopening the form
        ' after the month changes gives a different list.
        filtro.iMes = Date.Now.Month
        filtro.iAnio = Date.Now.Year
        Dim cmd As New AlertBuscarProgramaEstimulacionCmd(filtro)

        ' Any message in the returned collection stops the load. Fatal messages are sorted by
        ' severity and sent to the error form, the rest go to the validation form, and the grid
        ' stays unbound.
        dc = cmd.Execute()

        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Programa de estimulación ", "- Buscar Programa de Estimulación", dc)
            Else
                RedirectToValidationForm("Programa de estimulación ", "- Buscar Programa de Estimulación", dc)
            End If
        Else
            listEstimulacion = cmd.GetResultProgramaEstimulacion()
            ' An empty result still reaches the binding below, so the total shows 0 and the grid
            ' is bound to an empty table.
            If listEstimulacion.Count = 0 Then
                MsgBox("No hay niños que requieran el programa de estimulación.", vbOKOnly + MsgBoxStyle.Information, "Programa de estimulación")
            End If

            txtTotal.Text = listEstimulacion.Count
            Dim dt As DataTable = ListToTable(Of CargaCapturaEvaluacionDto).ListToDatatable(listEstimulacion)
            ' Columns are matched by position, so the first six designer columns must keep this
            ' order or each shows another property.
            dgvAlarma.Columns(0).DataPropertyName = "sCURPNino"
            dgvAlarma.Columns(1).DataPropertyName = "sNombre"
            dgvAlarma.Columns(2).DataPropertyName = "sExamenSala"
            dgvAlarma.Columns(3).DataPropertyName = "sDsArea"
            dgvAlarma.Columns(4).DataPropertyName = "fPorcentaje"
            dgvAlarma.Columns(5).DataPropertyName = "dFechaAplicacion"
            dgvAlarma.DataSource = dt
            dgvAlarma.Refresh()
        End If
    End Sub
End Class
