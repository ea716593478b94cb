''' <summary>
''' The menu items of Solicitudes Pendientes and Solicitudes en Trámite that list the requests:
''' frmListaSolicitud with the status it lists (1 pending, 2 in process); the purge of the expired
''' pending requests.
''' </summary>
Partial Public Class frmMain

    Private Sub opcSolPenListadoSolPendientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcSolPenListadoSolPendientes.Click
        Dim frmToLoad As New frmListaSolicitud
        frmToLoad.tipo = 1
        frmToLoad.MdiParent = Me
        frmToLoad.Text = "Listado de Solicitudes Pendientes"
        frmToLoad.Show()
    End Sub

    Private Sub opcSolTramListadoSolTramite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcSolTramListadoSolTramite.Click
        Dim frmToLoad As New frmListaSolicitud
        frmToLoad.tipo = 2
        frmToLoad.MdiParent = Me
        frmToLoad.Text = "Listado de Solicitudes en Trámite"
        frmToLoad.Show()
    End Sub

    ''' <summary>
    ''' Depurar Solicitudes: the pending requests (status 1) issued before the unit's current cycle
    ''' began (a year before its end of cycle, FechaFinCiclo) have expired; each is deleted with its
    ''' child, and its insured person while still registered only
    ''' (InscripcionDepurarSolicitudPendienteCmd).
    ''' </summary>
    Private Sub opcSolPenDepurarSolicitudes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcSolPenDepurarSolicitudes.Click
        Dim unidadCmd As New BELDETOR.Command.DataSync.DataSyncBuscarDatosUnidadCmd(New BELDETOR.Dto.UnidadDto)
        dc = unidadCmd.Execute()
        If dc.Count = 0 Then
            Dim corte As New BELDETOR.Dto.SolicitudDto
            corte.dFechaEmision = unidadCmd.GetResultUnidad().dFechaFinCiclo.AddYears(-1)
            Dim buscarCmd As New BELDETOR.Command.Inscripcion.InscripcionBuscarSolPenMenorFechaCmd(corte)
            dc = buscarCmd.Execute()
            If dc.Count = 0 Then
                Dim vencidas As List(Of BELDETOR.Dto.SolicitudDto) = buscarCmd.GetResultSolicitudPendiente()
                If vencidas.Count = 0 Then
                    MsgBox("No hay solicitudes pendientes anteriores al " & corte.dFechaEmision.Value.ToShortDateString() & ".", MsgBoxStyle.Information, "Depurar Solicitudes")
                    Exit Sub
                End If
                If MsgBox("Se depurarán " & vencidas.Count & " solicitudes pendientes anteriores al " & corte.dFechaEmision.Value.ToShortDateString() & ". ¿Desea continuar?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Depurar Solicitudes") = MsgBoxResult.No Then Exit Sub
                For Each solicitud As BELDETOR.Dto.SolicitudDto In vencidas
                    dc = New BELDETOR.Command.Inscripcion.InscripcionDepurarSolicitudPendienteCmd(solicitud).Execute()
                    If dc.Count > 0 Then Exit For
                Next
            End If
        End If
        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Depurar Solicitudes", "- Depurar Solicitudes Pendientes :", dc)
            Else
                RedirectToValidationForm("Depurar Solicitudes", "- Depurar Solicitudes Pendientes :", dc)
            End If
            Exit Sub
        End If
        MsgBox("Las solicitudes pendientes se depuraron correctamente.", MsgBoxStyle.Information, "Depurar Solicitudes")
    End Sub

End Class
