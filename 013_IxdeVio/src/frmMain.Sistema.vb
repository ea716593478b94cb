Imports System.IO
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Bajas
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Dto.Sistema
Imports BELDETOR.Dto.WebServices
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Command.Sistema
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Util

''' <summary>
''' The Sistema menu's month close, sync now and the sync log files.
''' </summary>
Partial Public Class frmMain

#Region "Cierre de Mes"
    ''' <summary>
    ''' Closes the month the user picks in frmMesCierre: the children without exits, room change or
    ''' evaluation hold the close back; then the month's rights validity is closed, the close's
    ''' processes run (withdrawals for absences, room changes, evaluations) and the close is logged.
    ''' </summary>
    Private Sub CierreMes()
        Dim fMes As New frmMesCierre
        fMes.gsAppPath = gsAppPath
        If fMes.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim mes As Integer = fMes.mes
        Dim anio As Integer = fMes.year
        Dim sMesCierre As String = anio.ToString() & mes.ToString("00")

        If Not ValidaPendientesCierre(mes, anio, sMesCierre) Then Exit Sub

        Dim vigencia As New VigenciaDto
        vigencia.iAnio = anio
        vigencia.iMes = mes
        vigencia.sMesInfo = sMesCierre
        vigencia.sCveDelegacion = Constants.gsCveDelegacion
        vigencia.sCveNumUnidad = Constants.gsCveNumeroUnidad
        Dim validarCmd As New SistValidarCierreMesCmd(vigencia)
        dc = validarCmd.Execute()
        If dc.Count > 0 Then
            MuestraErroresCierre("- Validar Cierre de Mes :")
            Exit Sub
        End If

        Dim baja As New BajaExtendedDto
        baja.iMes = mes
        baja.iAnio = anio
        baja.sMesInfo = sMesCierre
        Dim procesoCmd As New SistEjecutarProcesoCierreMesCmd(baja)
        Me.Cursor = Cursors.WaitCursor
        dc = procesoCmd.Execute()
        Me.Cursor = Cursors.Default
        If dc.Count > 0 Then
            MuestraErroresCierre("- Proceso de Cierre de Mes :")
            Exit Sub
        End If

        Dim bitacora As New BitacoraCierreDto
        bitacora.sMesCierre = sMesCierre
        bitacora.bEstatus = True
        Dim bitacoraCmd As New SistInsertarBitacoraCierreCmd(bitacora)
        dc = bitacoraCmd.Execute()
        If dc.Count > 0 Then
            MuestraErroresCierre("- Bitácora de Cierre de Mes :")
            Exit Sub
        End If
        MessageBox.Show("El cierre del mes " & Constants.RegresaMes(mes) & " de " & anio.ToString() & " se realizó correctamente.", "Cierre de Mes", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' The month cannot be closed while children lack an exit, a withdrawal is pending, a room
    ''' change the close does not make or an evaluation is due; each list is shown to the user.
    ''' </summary>
    Private Function ValidaPendientesCierre(ByVal mes As Integer, ByVal anio As Integer, ByVal sMesCierre As String) As Boolean
        Dim asistencia As New AsistenciaExtendedDto
        asistencia.sMesIngreso = sMesCierre
        Dim sinSalidasCmd As New SistBuscarAlarmaSinSalidasCierreCmd(asistencia)
        dc = sinSalidasCmd.Execute()
        If dc.Count > 0 Then
            MuestraErroresCierre("- Niños sin Salida :")
            Return False
        End If
        If sinSalidasCmd.GetResultNinosSinSalida().Count > 0 Then
            MuestraPendientes("Existen niños con asistencia sin registro de salida en el mes:", sinSalidasCmd.GetResultNinosSinSalida().ConvertAll(Function(a) a.sNombreNino))
            Return False
        End If

        Dim baja As New BajaExtendedDto
        baja.sMesBaja = sMesCierre
        ' Withdrawals dated in the month of children still enrolled (3): not yet applied.
        baja.sCveEstatus = "3"
        Dim antesCmd As New SistEjecutarAntesCierreMesCmd(baja)
        dc = antesCmd.Execute()
        If dc.Count > 0 Then
            MuestraErroresCierre("- Bajas Pendientes :")
            Return False
        End If
        If antesCmd.GetResultNinosSinSalida().Count > 0 Then
            MuestraPendientes("Existen bajas pendientes de aplicar en el mes:", antesCmd.GetResultNinosSinSalida().ConvertAll(Function(b) b.sCURPNino & " " & b.sNombre))
            Return False
        End If

        Dim salaNino As New SalaNinoExtendedDto
        salaNino.iMesCierre = mes
        salaNino.iAnioCierre = anio
        Dim sinCambioCmd As New SistBuscarNinoSinCambioSalaCmd(salaNino)
        dc = sinCambioCmd.Execute()
        If dc.Count > 0 Then
            MuestraErroresCierre("- Niños sin Cambio de Sala :")
            Return False
        End If
        If Not sinCambioCmd.GetResultOpcion() AndAlso sinCambioCmd.GetResultNinosSinCambioSala().Count > 0 Then
            MuestraPendientes("Existen niños que deben cambiar de sala:", sinCambioCmd.GetResultNinosSinCambioSala().ConvertAll(Function(s) s.sCURPNino))
            Return False
        End If

        Dim evaluacion As New EvDTipoEvaluacionExtendedDto
        evaluacion.iMes = mes
        evaluacion.iAnio = anio
        Dim sinEvaluacionCmd As New SistBuscarNinoSinEvaluacionCmd(evaluacion)
        dc = sinEvaluacionCmd.Execute()
        If dc.Count > 0 Then
            MuestraErroresCierre("- Niños sin Evaluación :")
            Return False
        End If
        If sinEvaluacionCmd.GetResultNinosSinEvaluacion().Count > 0 Then
            MuestraPendientes("Existen niños con evaluación de desarrollo pendiente en el mes:", sinEvaluacionCmd.GetResultNinosSinEvaluacion().ConvertAll(Function(ev) ev.sCURPNino))
            Return False
        End If
        Return True
    End Function

    Private Sub MuestraPendientes(ByVal titulo As String, ByVal lista As List(Of String))
        MessageBox.Show(titulo & vbCr & String.Join(vbCr, lista.ToArray()) & vbCr & vbCr & "No es posible realizar el cierre de mes.", "Cierre de Mes", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Private Sub MuestraErroresCierre(ByVal accion As String)
        If ErrorHandler.HasFatalErrors(dc) Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Cierre de Mes", accion, dc)
        Else
            RedirectToValidationForm("Cierre de Mes", accion, dc)
        End If
    End Sub
#End Region

#Region "Sincronización"
    ''' <summary>
    ''' Runs on its own thread (opcSistSincronizar): frmAvance is shown and closed on the window's
    ''' thread, the sync fills its bars and message from this one.
    ''' </summary>
    Private Sub PantallaSincronizar()
        Dim fAvance As frmAvance = Nothing
        Me.Invoke(New MethodInvoker(Sub()
                                        fAvance = New frmAvance
                                        fAvance.Show()
                                    End Sub))
        Dim resultado As String = ""
        Dim bError As Boolean = False
        Try
            Dim dataSync As New AldeVan.DataSync
            resultado = dataSync.SincronizaIxdeVio(gsServerBELDETORSync, fAvance.pgAvanceSC, fAvance.pgAvanceCS, fAvance.lblAvisoAvance, gsServerBELDETORSync)
        Catch ex As Exception
            bError = True
            resultado = ex.Message
            log.EscribeLogSync("Sincronización desde el aplicativo: " & ex.Message)
        End Try
        ' Kept apart, as the sync service does: a failure to save the date is only logged.
        Try
            If Not bError Then objDSConfig.GuardaUltimaSync()
        Catch ex As Exception
            log.EscribeLogSync("No fué posible guardar la fecha de la última sincronización. " & ex.Message)
        End Try
        Me.Invoke(New MethodInvoker(Sub()
                                        fAvance.CerrarForma = True
                                        fAvance.Close()
                                        arrayUltSync = objDSConfig.TraeUltimaSync()
                                        If arrayUltSync.Count > 1 Then
                                            sbUltimaSync1.Text = "Última sincronización: " & arrayUltSync(0) & " " & arrayUltSync(1)
                                        End If
                                        ' SincronizaIxdeVio answers "" when all went well, else what went wrong (also in the sync log).
                                        If bError OrElse resultado.Trim() <> "" Then
                                            Me.sbStatusSync1.Image = System.Drawing.Image.FromFile(gsAppPath & "SyncMal.png")
                                            MessageBox.Show("La sincronización no terminó correctamente: " & resultado & vbCr & "Se ha creado un archivo Log de errores de sincronización.", "Sincronizar", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        Else
                                            MessageBox.Show("La sincronización terminó correctamente.", "Sincronizar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        End If
                                        ' The alarms, put away by opcSistSincronizar while the sync runs, come back.
                                        encenderAlarmas = True
                                    End Sub))
    End Sub

    ''' <summary>
    ''' The names of the sync log files (AldeVan.LogSync's folder), oldest first.
    ''' </summary>
    Private Function VerificaArchivosLog() As ArrayList
        Dim aListaLog As New ArrayList
        If Directory.Exists(log.rutaCarpeta) Then
            Dim archivos As String() = Directory.GetFiles(log.rutaCarpeta, "*_LogSync.txt")
            Array.Sort(archivos)
            For Each archivo As String In archivos
                aListaLog.Add(Path.GetFileName(archivo))
            Next
        End If
        Return aListaLog
    End Function
#End Region

End Class
