Option Compare Text

Imports BELDETOR.Dto
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Command.Inscripcion
Imports BELDETOR.Framework.Exceptions
Imports IxdeVio.Web.Service

''' <summary>
''' Aceptar, the change of status and the tutor's rights validity. btnAgregar, btnModificar,
''' btnEliminar and btnCambioEstado only arm btnAceptar (its Tag); Aceptar saves through the
''' enrolment commands with the DTOs of frmAcciones.Dtos: "Agregar" registers the request, its child,
''' tutor and employer; "Modificar" saves the changes; "Cancelar" cancels the request (status 4,
''' BAJA) with the chosen reason; "CambioEstado" moves it on: pending (1) to in process (2), in
''' process (2) to enrolled (3).
''' </summary>
Partial Public Class frmAcciones

    Private Const ESTATUS_CANCELADA As Short = 4

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Select Case btnAceptar.Tag
            Case "Agregar"
                AceptarAgregar()
            Case "Modificar"
                AceptarModificar(CShort(Estado))
            Case "Cancelar"
                AceptarCancelar()
            Case "CambioEstado"
                If Estado = 1 Then
                    AceptarModificar(2)
                Else
                    AceptarInscribir()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Arms Aceptar to move the request on to the next status, once the month before was closed
    ''' (ValidaTramitarSolicitudes).
    ''' </summary>
    Private Sub btnCambioEstado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCambioEstado.Click
        If Not ChecarFolio() Then Exit Sub
        If Not ValidaTramitarSolicitudes() Then
            MsgBox("No es posible cambiar el estado de la solicitud: el cierre del mes anterior no se ha realizado.", MsgBoxStyle.Information, "Solicitudes")
            Exit Sub
        End If
        If Estado = 1 Then
            HabilitarControles(1)
        Else
            HabilitarControles(2)
        End If
        TabEnabled(True)
        tcAcciones.SelectedTab = tbNino
        btnAceptar.Tag = "CambioEstado"
        btnAceptar.Enabled = True
    End Sub

    ''' <summary>
    ''' Asks central (ConsultarVigenciaNSS) whether the tutor of the NSS holds rights: movement 0
    ''' is rights in force; any other answer is none (2 withdrawn, 3 without rights, 3333 NSS not
    ''' found).
    ''' </summary>
    Private Sub btnNVigenciaDerecho_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNVigenciaDerecho.Click
        If txtANSS.Text.Trim.Length <> 11 Then
            MsgBox("Favor de capturar el NSS del asegurado.", MsgBoxStyle.Information, "Vigencia de Derechos")
            Exit Sub
        End If
        Dim datos As New wsVigencia.DatosAseguradoDto
        datos.NSS = txtANSS.Text.Trim
        datos.iIdCatTipoTutor = If(rbTipoTutorBecarioDRARONO.Checked, 2, 1)
        datos.sMatricula = txtEMatricula.Text
        Dim resultado As wsVigencia.ResultadoVigencia
        Try
            resultado = ObtenerResultadoVigencia(datos)
        Catch ex As Exception
            MsgBox("No fue posible consultar la vigencia de derechos: " & ex.Message, MsgBoxStyle.Information, "Vigencia de Derechos")
            Exit Sub
        End Try
        CveMovSindo = resultado.TipoMovimiento
        VerificarDerecho = (resultado.TipoMovimiento = 0)
        If VerificarDerecho Then
            txtACertificacionDerecho.Text = resultado.FechaMovimiento
            If Not String.IsNullOrEmpty(resultado.RegPatronal) And txtERegistroPatronal.Enabled Then
                txtERegistroPatronal.Text = resultado.RegPatronal
            End If
            MsgBox("El asegurado cuenta con vigencia de derechos.", MsgBoxStyle.Information, "Vigencia de Derechos")
        ElseIf resultado.TipoMovimiento = 3333 Then
            MsgBox("El NSS no se encuentra registrado.", MsgBoxStyle.Information, "Vigencia de Derechos")
        Else
            MsgBox("El asegurado no cuenta con vigencia de derechos.", MsgBoxStyle.Information, "Vigencia de Derechos")
        End If
    End Sub

    ''' <summary>True (and shown) when the command reported messages.</summary>
    Private Function HuboErrores(ByVal accion As String) As Boolean
        If dc.Count = 0 Then Return False
        If ErrorHandler.HasFatalErrors(dc) Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Solicitudes", accion, dc)
        Else
            RedirectToValidationForm("Solicitudes", accion, dc)
        End If
        Return True
    End Function

    ''' <summary>The fields' own checks (required, CURP, NSS ...); False with the notice shown.</summary>
    Private Function CamposValidos() As Boolean
        Dim errores As String = txtNCURP.HayErrores(Me)
        If errores <> "" Then
            MsgBox(errores, MsgBoxStyle.Information, "Solicitudes")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' With central at hand (ExisteConexion) the request is saved by DescargaSolicitudes, among
    ''' the online requests central holds for the unit, in the order of its priority
    ''' (InscripcionTipoPrioridadSolicitudCmd); without it, on its own.
    ''' </summary>
    Private Sub AceptarAgregar()
        If Not CamposValidos() Then Exit Sub
        If ExisteConexion() Then
            Dim asegurado As AseguradoDto = obtieneAseguradoAgregar(), nino As NinoDto = obtieneNinoAgregar()
            Dim empresa As EmpresaAseguradoDto = obtieneEmpresaAseguradoAgregar(), solicitud As SolicitudDto = obtieneSolicitudAgregar()
            Dim prioridad As New InscripcionTipoPrioridadSolicitudCmd(asegurado, nino, empresa, solicitud)
            dc = prioridad.Execute()
            If HuboErrores("- Agregar :") Then Exit Sub
            solicitud.iPrioridad = prioridad.GetPrioridadSolicitud()
            DescargaSolicitudes(asegurado, nino, empresa, solicitud)
            If dc.Count > 0 Then Exit Sub
        Else
            Dim cmd As New InscripcionAceptarAgregarCmd(obtieneAseguradoAgregar(), obtieneNinoAgregar(), obtieneEmpresaAseguradoAgregar(), obtieneSolicitudAgregar())
            dc = cmd.Execute()
            If HuboErrores("- Agregar :") Then Exit Sub
        End If
        MsgBox("La solicitud se registró correctamente.", MsgBoxStyle.Information, "Solicitudes")
        LimpiarFormaSolicitudes()
    End Sub

    ''' <summary>Saves the request with the status given (its own, or the next one).</summary>
    Private Sub AceptarModificar(ByVal estatus As Short)
        If Not CamposValidos() Then Exit Sub
        Dim solicitud As SolicitudDto = obtieneSolicitudModificar()
        Dim nino As NinoExtendedInscripcionDto = obtieneNinoModificar()
        solicitud.iCveEstatus = estatus
        nino.siCveEstatus = estatus
        If estatus = 2 Then solicitud.dFechaTramite = dtnFechaTramite.Value
        Dim cmd As New InscripcionAceptarModificarCmd(solicitud, obtieneAseguradoModificar(), obtieneEmpresaAseguradoAgregar(), obtieneSalaNinoModificar(), nino)
        dc = cmd.Execute()
        If HuboErrores("- Modificar :") Then Exit Sub
        MsgBox("La solicitud se guardó correctamente.", MsgBoxStyle.Information, "Solicitudes")
        LimpiarFormaSolicitudes()
    End Sub

    Private Sub AceptarInscribir()
        If Not CamposValidos() Then Exit Sub
        Dim solicitud As SolicitudDto = obtieneSolicitudModificar()
        Dim nino As NinoExtendedInscripcionDto = obtieneNinoModificar()
        solicitud.iCveEstatus = EEstatus.Inscrito
        nino.siCveEstatus = EEstatus.Inscrito
        Dim cmd As New InscripcionAceptarInscribirCmd(solicitud, obtieneAseguradoModificar(), obtieneEmpresaAseguradoAgregar(), obtieneSalaNinoModificar(), nino, ObtieneProgramaEvaluacionNino())
        dc = cmd.Execute()
        If HuboErrores("- Inscribir :") Then Exit Sub
        MsgBox("El niño se inscribió correctamente.", MsgBoxStyle.Information, "Solicitudes")
        LimpiarFormaSolicitudes()
    End Sub

    ''' <summary>
    ''' Cancels the request with the reason chosen in cmbMotivoCancelacion; the room of a request
    ''' in process gets its place back.
    ''' </summary>
    Private Sub AceptarCancelar()
        If cmbMotivoCancelacion.SelectedValue Is Nothing OrElse CInt(cmbMotivoCancelacion.SelectedValue) = 0 OrElse txtObservaCancela.Text.Trim = "" Then
            MsgBox("Favor de capturar el motivo y las observaciones de la cancelación.", MsgBoxStyle.Information, "Solicitudes")
            Exit Sub
        End If
        Dim solicitud As SolicitudDto = obtieneSolicitudModificar()
        solicitud.iCveEstatus = ESTATUS_CANCELADA
        solicitud.iCveEstatusAlCancelar = CShort(Estado)
        solicitud.dFechaCancelacion = Date.Now
        solicitud.iIdMotivoCancelacion = cmbMotivoCancelacion.SelectedValue
        solicitud.iIdMedioCancelacion = 1
        solicitud.sObservaciones = txtObservaCancela.Text
        Dim nino As NinoDto = obtieneNinoModificar()
        nino.siCveEstatus = ESTATUS_CANCELADA

        Dim bitacora As New BitacoraDto
        bitacora.sNombreUsuario = nomPersona
        bitacora.sTipo = ""
        bitacora.sDescripcion = Anio.ToString("0000") + Folio.ToString("0000")
        bitacora.dFecha = Date.Now

        Dim sala As SalaExtendedDto = Nothing
        If Estado <> 1 AndAlso cbNSalaActual.SelectedItem IsNot Nothing Then
            sala = New SalaExtendedDto
            sala.sCveNumeroSala = CType(cbNSalaActual.SelectedItem, SalaExtendedDto).sCveNumeroSala
            sala.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
            sala.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion
        End If

        Dim cmd As New InscripcionAceptarEliminarCmd(solicitud, nino, bitacora, obtieneAseguradoModificar(), sala)
        dc = cmd.Execute()
        If HuboErrores("- Cancelar :") Then Exit Sub
        MsgBox("La solicitud se canceló correctamente.", MsgBoxStyle.Information, "Solicitudes")
        LimpiarFormaSolicitudes()
    End Sub

End Class
