' When the form loads, it asks the alert command for children whose fault counts fall between 3
' and 11, and shows them in a grid with their total. If the command returns any messages, the
' results are skipped and the messages go to an error or validation form instead.
Imports BELDETOR.Command
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Command.Alarmas


Public Class frmAlarmaFaltas

    ' Arreglo que contine la asistencia obtenida
    Private listAlarmaSinSalidas As New List(Of AsistenciaExtendedDto)


    Private Sub frmAlarmaFaltas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      
        Dim filtro As AsistenciaExtendedDto = New AsistenciaExtendedDto()
        ' Both bounds go to the command through the filter object, so changing this range changes
        ' which children are listed.
        filtro.iNumFaltasInicial = 3
        filtro.iNumFaltasFinal = 11
        Dim cmdAsistencia As New AlertBuscarFaltasCmd(filtro)

        ' dc is a class-level message collection; any entry, even a non-fatal one, means no
        ' results are shown.
        dc = cmdAsistencia.Execute()

        ' Los mensajes suceden al ejecutar el comando

        If dc.Count > 0 Then

            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Niños con 3 faltas consecutivas o más ", "- Buscar Faltas", dc)
            Else
                RedirectToValidationForm("Niños con 3 faltas consecutivas o más ", "- Buscar Faltas", dc)
            End If

        Else
            ' Se obtienen los resultados
            listAlarmaSinSalidas = cmdAsistencia.GetResultSinSalidas()
            ' An empty list still continues below, so the text box shows 0 and the grid is bound
            ' to an empty table.
            If listAlarmaSinSalidas.Count = 0 Then
                MsgBox("Todos los niños tienen sus asistencias completas.", vbOKOnly + MsgBoxStyle.Information, "Niños con 3 faltas consecutivas o más")
            End If

            txtSalidas.Text = listAlarmaSinSalidas.Count
            Dim dt As DataTable = ListToTable(Of AsistenciaExtendedDto).ListToDatatable(listAlarmaSinSalidas)
            ' Columns are mapped by position, so the grid's first four columns must keep this
            ' order and these property names must match the DTO.
            dgvAlarma.Columns(0).DataPropertyName = "sCURPNino"
            dgvAlarma.Columns(1).DataPropertyName = "sNombreNino"
            dgvAlarma.Columns(2).DataPropertyName = "sDescSala"
            dgvAlarma.Columns(3).DataPropertyName = "iNumFaltas"
            dgvAlarma.DataSource = dt
            dgvAlarma.Refresh()
        End If
        


    End Sub
End Class
