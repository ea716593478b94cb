Imports BELDETOR.Dto
Imports BELDETOR.Dto.Placa
Imports BELDETOR.Command.Placa.ConcentradoDeRaciones

''' <summary>
''' What frmConcentradoRaciones's other files use: the concentrates list on load, the
''' census of the counting period (PlacaCalcularConcentradoCensoCmd), its review in frmAdministrarCenso
''' (which hands back ConteosCenso and CensoEditado), and the automatic planning (PlacaGenerarPlaneacionCmd).
''' </summary>
Partial Public Class frmConcentradoRaciones

    ''' <summary>The census per counting period, as PlacaCalcularConcentradoCensoCmd returns it; the last one is planned.</summary>
    Private _conteosConcentradoCenso As List(Of Pca_CensoExtendedDto)

    ''' <summary>The counts per ration and meal time of the last census; frmAdministrarCenso replaces them when edited.</summary>
    Public Property ConteosCenso As Pca_ConteosConcentradoRacionesDto

    ''' <summary>True when frmAdministrarCenso saved edited counts: the planning then takes ConteosCenso.</summary>
    Public Property CensoEditado As Boolean

    Private Sub frmConcentradoRaciones_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        dtpFechaInicio.Value = Date.Today.AddDays(-7)
        dtpFechaFin.Value = Date.Today.AddDays(-1)
        btnVisualizarCenso.Enabled = False
        btnGenerarPlaneacionAtomatica.Enabled = False
        CargarConcentrados()
    End Sub

    Private Function Revisar(ByVal accion As String) As Boolean
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Concentrado de Raciones", accion, dc)
            Return False
        End If
        Return True
    End Function

    Private Sub CargarConcentrados()
        Dim cmd As New PlacaObtenerConcentradosRacionesCmd()
        dc = cmd.Execute()
        If Not Revisar("- Obtener Concentrados de Raciones") Then Exit Sub
        LlenarGridViewConcentradosRaciones(If(cmd.GetResult(), New List(Of Pca_ConcentradoRacionesDto)))
    End Sub

    Private Sub btnCalcularCenso_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCalcularCenso.Click
        Dim inicio As Date = dtpFechaInicio.Value.Date
        Dim fin As Date = dtpFechaFin.Value.Date
        If inicio > fin Then
            MsgBox("La fecha de inicio no puede ser mayor a la fecha final.", MsgBoxStyle.Exclamation, "Concentrado de Raciones")
            Exit Sub
        End If
        Dim cmdAsistencia As New PlacaVerificarExisteAsistenciaCmd(inicio, fin)
        dc = cmdAsistencia.Execute()
        If Not Revisar("- Verificar Asistencias") Then Exit Sub
        If Not cmdAsistencia.GetResult() Then
            MsgBox("No hay asistencias registradas en el periodo de conteo.", MsgBoxStyle.Exclamation, "Concentrado de Raciones")
            Exit Sub
        End If

        Dim cmd As New PlacaCalcularConcentradoCensoCmd(inicio, fin)
        dc = cmd.Execute()
        If Not Revisar("- Calcular Censo") Then Exit Sub
        _conteosConcentradoCenso = cmd.GetResultConteosConcentradoCenso()
        If _conteosConcentradoCenso Is Nothing OrElse _conteosConcentradoCenso.Count = 0 Then
            MsgBox("No se pudo calcular el censo del periodo.", MsgBoxStyle.Exclamation, "Concentrado de Raciones")
            Exit Sub
        End If
        ConteosCenso = ObtenerAsistenciasCenso(_conteosConcentradoCenso.Last())
        CensoEditado = False
        btnVisualizarCenso.Enabled = True
        btnGenerarPlaneacionAtomatica.Enabled = True
    End Sub

    Private Sub btnVisualizarCenso_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnVisualizarCenso.Click
        Dim frm As New frmAdministrarCenso()
        frm.dtoConteosConcentradoRaciones = ConteosCenso
        frm.listHorariosValidos = _conteosConcentradoCenso.Last().Lista_Pca_Censo_Detalle.Select(Function(d) d.iCveHorarioAlimentacion).ToList()
        ' ShowDialog(Me) from an MDI child makes frmMain the owner; the dialog writes to its owner.
        frm.Owner = Me
        frm.ShowDialog()
    End Sub

    Private Sub btnGenerarPlaneacionAtomatica_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGenerarPlaneacionAtomatica.Click
        If _conteosConcentradoCenso Is Nothing OrElse _conteosConcentradoCenso.Count = 0 Then
            MsgBox("Calcule primero el censo del periodo.", MsgBoxStyle.Exclamation, "Concentrado de Raciones")
            Exit Sub
        End If
        Dim censo As Pca_CensoExtendedDto = _conteosConcentradoCenso.Last()
        If CensoEditado Then censo.Lista_Pca_Censo_Detalle = ObtenerListaCensoDetalleAutomatico()
        censo.bEditado = CensoEditado
        ' The planning's concentrate: created now, by the automatic planning, for the counting period.
        censo.Pca_ConcentradoRacionesDto = New Pca_ConcentradoRacionesDto() With {.dFechaCreacion = Date.Now, .bAutomatico = True,
            .dFechaInicio = dtpFechaInicio.Value.Date, .dFechaFin = dtpFechaFin.Value.Date}

        Dim cmdSemana As New PlacaObtenerNumeroSemanaCicloActualCmd(Date.Today)
        dc = cmdSemana.Execute()
        If Not Revisar("- Obtener Semana del Ciclo") Then Exit Sub

        Dim cmd As New PlacaGenerarPlaneacionCmd(cmdSemana.GetResult(), censo)
        dc = cmd.Execute()
        If Not Revisar("- Generar Planeación") Then Exit Sub
        ' The result is the new concentrate's key; a text is the command's notice; none means this week plans nothing.
        If String.IsNullOrEmpty(cmd.GetResult()) Then
            MsgBox("No se generó la planeación: la semana actual del ciclo no corresponde a una planeación.", MsgBoxStyle.Exclamation, "Concentrado de Raciones")
            Exit Sub
        ElseIf Not IsNumeric(cmd.GetResult()) Then
            MsgBox(cmd.GetResult(), MsgBoxStyle.Exclamation, "Concentrado de Raciones")
            Exit Sub
        End If
        MsgBox("La planeación se generó correctamente (concentrado " & cmd.GetResult() & ").", MsgBoxStyle.Information, "Concentrado de Raciones")
        btnGenerarPlaneacionAtomatica.Enabled = False
        btnVisualizarCenso.Enabled = False
        CargarConcentrados()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
