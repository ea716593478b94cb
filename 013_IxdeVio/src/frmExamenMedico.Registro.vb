' Part of the medical-exam form that saves the exam, cancels a request or changes its status, and
' keeps the form's answer controls consistent as the user picks options. Each command call follows
' one pattern around the shared field dc, which every call overwrites. If dc is empty the next
' step runs. If it is not empty, fatal messages are sorted by severity and shown on the error
' form, and any other messages go to the validation form. The cancel and status-change paths run a
' fixed chain: local command, central expediente update, room lookup, room availability push to
' central, then the mail notice, and only a clean mail step closes the form. Option Compare Text
' makes every = on strings here case-insensitive, including the owner-name check and the room-key
' filter.
Option Compare Text

Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Command.Expediente
Imports IxdeVio.Web.Service
Imports BELDETOR.Framework.Util


Partial Public Class frmExamenMedico
    Inherits AbstractForm

    ''' <summary>
    ''' Lays out the exam decision as a tree whose conditions are plain text. Each leaf shows one
    ''' message: "continuar", "Informar" or "Solicitar SEMA", and the discapacidad branch first
    ''' shows "CapturaObligatoria Sema".
    ''' </summary>
    Public Sub algo()
        If "solicitdDiscapacidad" Then
            MsgBox("CapturaObligatoria Sema")
            If "fechaEmision = FechaTramirteSol o FechaExamenNoRequisitado" Then
                MsgBox("continuar")
            Else
                MsgBox("Solicitar SEMA")
            End If
        Else
            If "HaySEMA" Then
                If "Hay Baja" Then
                    ' With SEMA and a baja longer than 30 days, the outcome falls back to the same
                    ' emission-date check used when there is no baja at all.
                    If "HayBaja <= 30 dias" Then
                        If "Apto" Then
                            MsgBox("continuar")
                        Else
                            MsgBox("Informar")
                        End If
                    Else
                        If "fechaEmision = FechaTramirteSol o FechaExamenNoRequisitado" Then
                            If "Apto" Then
                                MsgBox("continuar")
                            Else
                                MsgBox("Informar")
                            End If
                        Else
                            MsgBox("Solicitar SEMA")
                        End If
                    End If
                Else
                    If "fechaEmision = FechaTramirteSol o FechaExamenNoRequisitado" Then
                        If "Apto" Then
                            MsgBox("continuar")
                        Else
                            MsgBox("Informar")
                        End If
                    Else
                        MsgBox("Solicitar SEMA")
                    End If
                End If
            Else
                MsgBox("Solicitar SEMA")
            End If
        End If
    End Sub

    Private Sub frmExamenMedico_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CargaDatosInicio()


    End Sub

    ''' <summary>
    ''' Full save: the values come from ObtieneValoresExamenMedico and go to
    ''' ExpRegistraExamenMedicoCmd. The form closes only when the command returns no messages, so
    ''' any warning keeps the user on the form after the message screen.
    ''' </summary>
    Private Sub RegistraExamenMedico()
        Dim examenMedicoDto As New ExamenMedicoDto
        examenMedicoDto = ObtieneValoresExamenMedico()

        Dim registraExamenMedico As New ExpRegistraExamenMedicoCmd(examenMedicoDto)

        dc = registraExamenMedico.Execute()
        If (dc.Count > 0) Then
            If (ErrorHandler.HasFatalErrors(dc)) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Examen Medico", "- Examen Medico :", dc)
            Else
                RedirectToValidationForm("Examen Medico", "- Examen Medico :", dc)

            End If
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Partial save through the same command, built from ObtieneValoresParcialExamenMedico. The
    ''' empty Else means that even a clean result leaves the form open so capture can go on.
    ''' </summary>
    Private Sub RegistraParcialExamenMedico()
        Dim examenMedicoDto As New ExamenMedicoDto
        examenMedicoDto = ObtieneValoresParcialExamenMedico()

        Dim registraExamenMedico As New ExpRegistraExamenMedicoCmd(examenMedicoDto)

        dc = registraExamenMedico.Execute()
        If (dc.Count > 0) Then
            If (ErrorHandler.HasFatalErrors(dc)) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Examen Medico", "- Examen Medico :", dc)
            Else
                RedirectToValidationForm("Examen Medico", "- Examen Medico :", dc)

            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Deletes the request by running InscripcionAceptarEliminarCmd with the request, child, log,
    ''' insured and room DTOs. On success it runs the central, room and mail chain. Each later step
    ''' runs only if the step before it gave an empty dc, except for the central update.
    ''' </summary>
    Private Sub CancelaSolicitud()


        Dim CancelaSolicitudCmd As New BELDETOR.Command.Inscripcion.InscripcionAceptarEliminarCmd(SolicitudDto, NinoDto, BitacoraDto, AseguradoDto, SalaExtendedDto)
        dc = CancelaSolicitudCmd.Execute()
        If (dc.Count > 0) Then
            If (ErrorHandler.HasFatalErrors(dc)) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Cancelar :", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Cancelar :", dc)
            End If
        Else
            ' The central update gets a new SolicitudDto that carries only the key fields year and
            ' folio, not the whole request.
            Dim solicitudDtoCambioEstatus As New SolicitudDto
            solicitudDtoCambioEstatus.siAnio = SolicitudDto.siAnio
            solicitudDtoCambioEstatus.dcFolio = SolicitudDto.dcFolio

            Dim EnviaActualizaAExpedientesCmd1 As New Web.Service.Proxy.Inscripcion.ActualizaExpedienteNinoCentralCmd(solicitudDtoCambioEstatus, Constants.gsServerBELDETORSync)
            dc = EnviaActualizaAExpedientesCmd1.Execute()
            ' Unlike the other steps, a non-empty result here does not stop the chain. Both
            ' branches show the validation form, even for fatal messages, and the room search
            ' below still runs and overwrites dc.
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToValidationForm("Solicitudes ", "- Actualiza expediente en Central:", dc)
                Else
                    RedirectToValidationForm("Solicitudes ", "- Actualiza expediente en Central:", dc)
                End If
            End If
            Dim buscarSalaCmd As New BELDETOR.Command.Inscripcion.InscripcionBuscarSalaCmd(SalaExtendedDto)

            Dim listadoSalaDto As New List(Of SalaExtendedDto)

            dc = buscarSalaCmd.Execute()
            If (dc.Count > 0) Then
                If (ErrorHandler.HasFatalErrors(dc)) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Carga Salas", "- Solicitudes Pendientes: ", dc)
                Else

                    RedirectToValidationForm("Carga Salas", "- Solicitudes Pendientes: ", dc)
                End If
            Else
                ' Keeps only the room whose key matches the request's room, compared
                ' case-insensitively under Option Compare Text. Index 0 below needs at least one
                ' match, because an empty list would throw there.
                listadoSalaDto = buscarSalaCmd.GetResult.Where(Function(x) x.sCveNumeroSala = SalaExtendedDto.sCveNumeroSala).ToList

                ' Pushes the matched room's iDispAutorizada to central. That method reports its
                ' own errors and returns nothing, so a failed push does not stop the mail step.
                EnviaDisponibilidadACentral(listadoSalaDto(0).iDispAutorizada, SalaExtendedDto.sCveNumeroSala)

                Dim soliciutuds As New List(Of SolicitudDto)
                soliciutuds.Add(SolicitudDto)

                ' The cancel path passes consecutive value 11 to the mail command, while
                ' CambiaEstatusSolicutud passes 8 for its own notice.
                Dim consecutivoInt As Int32 = Convert.ToInt32(11)
                Dim enviaCorreosSolicitudTramiteInscripcionCmd As New Web.Service.Command.EnviaCorreoSolicitudTramiteInscripcionCmd(consecutivoInt, soliciutuds)

                dc = enviaCorreosSolicitudTramiteInscripcionCmd.Execute()
                If (dc.Count > 0) Then
                    If (ErrorHandler.HasFatalErrors(dc)) Then
                        dc.OrderBySeverity()
                        RedirectToErrorForm("S I A G ", "- Envía correos a asegurados :", dc)
                    Else
                        RedirectToValidationForm("S I A G", "- Envía correos a asegurados :", dc)
                    End If
                Else
                    ' The owner is read after Close. When its name is frmAcciones, its state is
                    ' set to "2" and its request form is cleared so the list reflects the change.
                    Me.Close()
                    If Me.Owner.Name = "frmAcciones" Then
                        Dim frm As frmAcciones = CType(Me.Owner, frmAcciones)
                        frm.setEstado("2")
                        frm.LimpiarFormaSolicitudes()
                    End If

                End If

            End If

        End If

    End Sub
    ''' <summary>
    ''' Wraps one room's availability in the web-service array type. New ...(0) {} declares an upper
    ''' bound of 0, so the array has exactly one slot, which is filled with Disponibles and
    ''' CveNumeroSala. For example, a count of 12 for room "3" is sent as a single element {12,
    ''' "3"}.
    ''' </summary>
    Private Sub EnviaDisponibilidadACentral(iDispAutorizadaActual As [Int32], sCveNumeroSala As String)
        Dim ListaSalaDisponibilidadDto As Web.Service.wsInscripcion.ListaSalaDisponibilidadDto() = New Web.Service.wsInscripcion.ListaSalaDisponibilidadDto(0) {}

        Dim ListaSalaDisponibilidadDtoElemento = New Web.Service.wsInscripcion.ListaSalaDisponibilidadDto()
        ListaSalaDisponibilidadDtoElemento.Disponibles = iDispAutorizadaActual
        ListaSalaDisponibilidadDtoElemento.CveNumeroSala = sCveNumeroSala
        ListaSalaDisponibilidadDto(0) = ListaSalaDisponibilidadDtoElemento

        Dim enviaDisponibilidadACentralCmd As Web.Service.Proxy.Inscripcion.EnviaDisponibilidadACentralCmd = New Web.Service.Proxy.Inscripcion.EnviaDisponibilidadACentralCmd(ListaSalaDisponibilidadDto)
        dc = enviaDisponibilidadACentralCmd.Execute()
        ' Errors only redirect to the message forms. The caller cannot see them, because its next
        ' step assigns dc again.
        If (dc.Count > 0) Then
            If (ErrorHandler.HasFatalErrors(dc)) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Agregar: EnviaDisponibilidadACentralCmd", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Agregar: EnviaDisponibilidadACentralCmd", dc)
            End If
        Else

        End If

    End Sub

    ''' <summary>
    ''' Saves the request with the status SolicitudDto holds and then clears its no-requisite exam
    ''' date; the room keeps its places (no room to the command). After that it follows the same
    ''' central, room and mail sequence as CancelaSolicitud.
    ''' </summary>
    Private Sub CambiaEstatusSolicutud()


        Dim CambiaEstatusSolicutudCmd As New BELDETOR.Command.Inscripcion.InscripcionCambiarEstatusSolicitudCmd(SolicitudDto, NinoDto, BitacoraDto, AseguradoDto, Nothing)
        dc = CambiaEstatusSolicutudCmd.Execute()
        If (dc.Count > 0) Then
            If (ErrorHandler.HasFatalErrors(dc)) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Cancelar :", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Cancelar :", dc)
            End If
        Else
            ' StartNullDto runs before the key is copied, so this DTO carries only year, folio and
            ' a Nothing exam date into the date-clearing command.
            Dim solicitudDto_Fechas As New SolicitudDto
            solicitudDto_Fechas.StartNullDto()
            solicitudDto_Fechas.siAnio = SolicitudDto.siAnio
            solicitudDto_Fechas.dcFolio = SolicitudDto.dcFolio
            solicitudDto_Fechas.dFechaExamenNoRequisitado = Nothing

            Dim ActualizaFechaNoRequisitadoCmd As New BELDETOR.Command.Inscripcion.SolicitudActualizaFechaNoRequisitadoCmd(solicitudDto_Fechas)
            dc = ActualizaFechaNoRequisitadoCmd.Execute()
            If (dc.Count > 0) Then
                If (ErrorHandler.HasFatalErrors(dc)) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Solicitudes", "- Actualiza Fecha No Requisitado :", dc)
                Else
                    RedirectToValidationForm("Solicitudes", "- Actualiza Fecha No Requisitado :", dc)
                End If
            Else

                ' The central update again gets a fresh DTO holding only the key, copied from
                ' solicitudDto_Fechas, so the values match the request that was just saved.
                Dim solicitudDtoCambioEstatus As New SolicitudDto
                solicitudDtoCambioEstatus.siAnio = solicitudDto_Fechas.siAnio
                solicitudDtoCambioEstatus.dcFolio = solicitudDto_Fechas.dcFolio

                Dim EnviaActualizaAExpedientesCmd1 As New Web.Service.Proxy.Inscripcion.ActualizaExpedienteNinoCentralCmd(solicitudDtoCambioEstatus, Constants.gsServerBELDETORSync)
                dc = EnviaActualizaAExpedientesCmd1.Execute()
                ' As in CancelaSolicitud, messages from the central update show the validation
                ' form, and the chain goes on to the room search without waiting on the result.
                If dc.Count > 0 Then
                    If ErrorHandler.HasFatalErrors(dc) Then
                        dc.OrderBySeverity()
                        RedirectToValidationForm("Solicitudes ", "- Actualiza expediente en Central:", dc)
                    Else
                        RedirectToValidationForm("Solicitudes ", "- Actualiza expediente en Central:", dc)
                    End If
                End If
                Dim buscarSalaCmd As New BELDETOR.Command.Inscripcion.InscripcionBuscarSalaCmd(SalaExtendedDto)

                Dim listadoSalaDto As New List(Of SalaExtendedDto)

                dc = buscarSalaCmd.Execute()
                If (dc.Count > 0) Then
                    If (ErrorHandler.HasFatalErrors(dc)) Then
                        dc.OrderBySeverity()
                        RedirectToErrorForm("Carga Salas", "- Solicitudes Pendientes: ", dc)
                    Else

                        RedirectToValidationForm("Carga Salas", "- Solicitudes Pendientes: ", dc)
                    End If
                Else
                    ' The room key match is case-insensitive, and index 0 below needs the search
                    ' to return the request's room.
                    listadoSalaDto = buscarSalaCmd.GetResult.Where(Function(x) x.sCveNumeroSala = SalaExtendedDto.sCveNumeroSala).ToList

                    EnviaDisponibilidadACentral(listadoSalaDto(0).iDispAutorizada, SalaExtendedDto.sCveNumeroSala)

                    Dim soliciutuds As New List(Of SolicitudDto)
                    ' The mail notice is built from solicitudDto_Fechas, the key-only DTO with the
                    ' cleared date, not from the full SolicitudDto.
                    soliciutuds.Add(solicitudDto_Fechas)

                    Dim consecutivoInt As Int32 = Convert.ToInt32(8)
                    Dim enviaCorreosSolicitudTramiteInscripcionCmd As New Web.Service.Command.EnviaCorreoSolicitudTramiteInscripcionCmd(consecutivoInt, soliciutuds)

                    dc = enviaCorreosSolicitudTramiteInscripcionCmd.Execute()
                    If (dc.Count > 0) Then
                        If (ErrorHandler.HasFatalErrors(dc)) Then
                            dc.OrderBySeverity()
                            RedirectToErrorForm("S I A G ", "- Envía correos a asegurados :", dc)
                        Else
                            RedirectToValidationForm("S I A G", "- Envía correos a asegurados :", dc)
                        End If
                    Else
                        ' A clean mail step closes the form and, when the owner is frmAcciones,
                        ' sets its state to "2" and clears its request form, the same as the
                        ' cancel path.
                        Me.Close()
                        If Me.Owner.Name = "frmAcciones" Then
                            Dim frm As frmAcciones = CType(Me.Owner, frmAcciones)
                            frm.setEstado("2")
                            frm.LimpiarFormaSolicitudes()
                        End If

                    End If

                End If
            End If

        End If

    End Sub


    ''' <summary>
    ''' Works out the child's room from the CURP plus the delegation and unit constants, with status
    ''' 2 and parameter 2. There is no As clause, so the function returns Object. A clean run
    ''' returns a string, which is empty when no room is found, and the error path returns Nothing
    ''' because CalcularSala is never assigned there.
    ''' </summary>
    Private Function CalcularSala()
        Dim sSala As String = ""
        Dim dFechaAux As Date = Today

        Dim salaNinoCalculoDto As New BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto
        Dim salaNinoDto As New SalaNinoDto
        salaNinoCalculoDto.sCURPNino = txtCURPNino.Text.Trim
        Dim iSala As Integer
        ' The command gets the DTO before its other fields are set here, and Execute runs only
        ' after all of them are filled in.
        Dim CalculaSalaCmd As New BELDETOR.Command.Inscripcion.InscripcionCalculaSalaCmd(salaNinoCalculoDto)

        salaNinoCalculoDto.sCveDelegacion = Constants.gsCveDelegacion
        salaNinoCalculoDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad
        salaNinoCalculoDto.dFechaNacimiento = dFechaAux
        salaNinoCalculoDto.iCveEstatus = 2
        salaNinoCalculoDto.sCURPNino = txtCURPNino.Text.Trim
        salaNinoCalculoDto.iParametroCalculaSala = 2

        dc = CalculaSalaCmd.Execute()
        If (dc.Count > 0) Then
            If (ErrorHandler.HasFatalErrors(dc)) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Cambiar Edad :", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Cambiar Edad :", dc)
            End If
        Else
            salaNinoDto = CalculaSalaCmd.GetResultSalaNino()
            iSala = CalculaSalaCmd.GetResultSalaRegistrada()

            ' dFechaAux holds Today and is not changed, so the first branch needs Today to have
            ' moved on since the method started. Otherwise a registered room such as iSala = 3
            ' gives "3", and iSala = 0 leaves "".
            If salaNinoDto IsNot Nothing And dFechaAux <> Today And iSala = 0 Then
                sSala = salaNinoDto.sCveNumeroSala
            Else
                If iSala <> 0 Then
                    sSala = iSala.ToString
                End If
            End If
            CalcularSala = sSala
        End If
    End Function


    Private Sub rbAbdominal_CheckedChanged(sender As Object, e As EventArgs) Handles rbAbdominal.CheckedChanged
        ' The cesarean-reason box is editable only while the abdominal option is checked.
        txtMotivoCesarea.Enabled = rbAbdominal.Checked
    End Sub

    ''' <summary>
    ''' Returns True when any of the ten health-condition Si buttons is checked. The result is Boxed
    ''' Object because the function has no As clause, and Or evaluates every operand.
    ''' </summary>
    Private Function AlgunaCondicionDeSaludSeRespondioCon_Si()
        Dim flag As Boolean = False
        If rbRegurgitacionesOxigenoSi.Checked Or _
        rbAplicacionMedicamentosSi.Checked Or _
        rbEnfermedadCirculatorioCardiopatiaSi.Checked Or _
        rbAlimentacionEnteralSi.Checked Or _
        rbReposoInmovilizacionSi.Checked Or _
        rbEnfermedadTransmisibleSi.Checked Or _
        rbPadecimientoNoControladoSi.Checked Or _
        rbValoracionEspecialistaSi.Checked Or _
        rbEstudiosLaboratorioSi.Checked Or _
        rbHeridaContinuidadTejidoSi.Checked Then
            flag = True
        Else
            flag = False
        End If

        Return flag
    End Function
    ''' <summary>
    ''' Keeps the permanent-conditions group in step with the health answers. With any Si, the group
    ''' is only enabled and revaloración is left alone. With none, its choices are cleared, and
    ''' revaloración is enabled and set to No, which also blanks the next-assessment date through
    ''' that button's handler.
    ''' </summary>
    Private Sub ValidarCambiosEnCondicionesDeSalud()
        If AlgunaCondicionDeSaludSeRespondioCon_Si() Then
            grbCondicionesPermanentes.Enabled = True
            rbCondicionesPermanentesSi.Enabled = True
            rbCondicionesPermanentesNo.Enabled = True
        Else
            grbCondicionesPermanentes.Enabled = False
            rbCondicionesPermanentesSi.Enabled = False
            rbCondicionesPermanentesNo.Enabled = False
            rbCondicionesPermanentesSi.Checked = False
            rbCondicionesPermanentesNo.Checked = False

            grbRequiereRevaloracion.Enabled = True
            rbRequiereRevaloracionSi.Enabled = True
            rbRequiereRevaloracionNo.Enabled = True
            rbRequiereRevaloracionNo.Checked = True
        End If
    End Sub


    ''' <summary>
    ''' Each of the ten handlers re-checks all answers. A Si button raises CheckedChanged both when
    ''' checked and when its No partner unchecks it, so changes in both directions are caught.
    ''' </summary>
    Private Sub rbRegurgitacionesOxigenoSi_CheckedChanged(sender As Object, e As EventArgs) Handles rbRegurgitacionesOxigenoSi.CheckedChanged
        ValidarCambiosEnCondicionesDeSalud()
    End Sub

    Private Sub rbAplicacionMedicamentosSi_CheckedChanged(sender As Object, e As EventArgs) Handles rbAplicacionMedicamentosSi.CheckedChanged
        ValidarCambiosEnCondicionesDeSalud()
    End Sub

    Private Sub rbEnfermedadCirculatorioCardiopatiaSi_CheckedChanged(sender As Object, e As EventArgs) Handles rbEnfermedadCirculatorioCardiopatiaSi.CheckedChanged
        ValidarCambiosEnCondicionesDeSalud()
    End Sub

    Private Sub rbAlimentacionEnteralSi_CheckedChanged(sender As Object, e As EventArgs) Handles rbAlimentacionEnteralSi.CheckedChanged
        ValidarCambiosEnCondicionesDeSalud()
    End Sub

    Private Sub rbReposoInmovilizacionSi_CheckedChanged(sender As Object, e As EventArgs) Handles rbReposoInmovilizacionSi.CheckedChanged
        ValidarCambiosEnCondicionesDeSalud()
    End Sub

    Private Sub rbEnfermedadTransmisibleSi_CheckedChanged(sender As Object, e As EventArgs) Handles rbEnfermedadTransmisibleSi.CheckedChanged
        ValidarCambiosEnCondicionesDeSalud()
    End Sub

    Private Sub rbPadecimientoNoControladoSi_CheckedChanged(sender As Object, e As EventArgs) Handles rbPadecimientoNoControladoSi.CheckedChanged
        ValidarCambiosEnCondicionesDeSalud()
    End Sub

    Private Sub rbValoracionEspecialistaSi_CheckedChanged(sender As Object, e As EventArgs) Handles rbValoracionEspecialistaSi.CheckedChanged
        ValidarCambiosEnCondicionesDeSalud()
    End Sub

    Private Sub rbEstudiosLaboratorioSi_CheckedChanged(sender As Object, e As EventArgs) Handles rbEstudiosLaboratorioSi.CheckedChanged
        ValidarCambiosEnCondicionesDeSalud()
    End Sub

    Private Sub rbHeridaContinuidadTejidoSi_CheckedChanged(sender As Object, e As EventArgs) Handles rbHeridaContinuidadTejidoSi.CheckedChanged
        ValidarCambiosEnCondicionesDeSalud()
    End Sub

    ''' <summary>
    ''' When some condition is Si and permanent conditions is Si, revaloración is disabled and both
    ''' of its buttons cleared. Unchecking this button raises the event too, but then the Checked
    ''' test fails and nothing changes.
    ''' </summary>
    Private Sub rbCondicionesPermanentesSi_CheckedChanged(sender As Object, e As EventArgs) Handles rbCondicionesPermanentesSi.CheckedChanged
        If AlgunaCondicionDeSaludSeRespondioCon_Si() = True And rbCondicionesPermanentesSi.Checked Then
            grbRequiereRevaloracion.Enabled = False
            rbRequiereRevaloracionSi.Enabled = False
            rbRequiereRevaloracionNo.Enabled = False
            rbRequiereRevaloracionSi.Checked = False
            rbRequiereRevaloracionNo.Checked = False
        End If
    End Sub

    Private Sub rbCondicionesPermanentesNo_CheckedChanged(sender As Object, e As EventArgs) Handles rbCondicionesPermanentesNo.CheckedChanged
        ' Choosing No for permanent conditions reopens revaloración and preselects Si, whose
        ' handler then enables the date picker.
        If AlgunaCondicionDeSaludSeRespondioCon_Si() = True And rbCondicionesPermanentesNo.Checked Then
            grbRequiereRevaloracion.Enabled = True
            rbRequiereRevaloracionSi.Enabled = True
            rbRequiereRevaloracionNo.Enabled = True
            rbRequiereRevaloracionSi.Checked = True
        End If
    End Sub

    Private Sub rbRequiereRevaloracionSi_CheckedChanged(sender As Object, e As EventArgs) Handles rbRequiereRevaloracionSi.CheckedChanged
        dtpFechaProximaValoracion.Enabled = rbRequiereRevaloracionSi.Checked
    End Sub

    Private Sub rbRequiereRevaloracionNo_CheckedChanged(sender As Object, e As EventArgs) Handles rbRequiereRevaloracionNo.CheckedChanged
        ' Enabled follows the Si button, so choosing No disables the picker. The single-space
        ' custom format blanks its display until a date is picked again.
        dtpFechaProximaValoracion.Enabled = rbRequiereRevaloracionSi.Checked
        dtpFechaProximaValoracion.CustomFormat = " "
        dtpFechaProximaValoracion.Format = DateTimePickerFormat.Custom
    End Sub

    Private Sub dtpFechaProximaValoracion_ValueChanged(sender As Object, e As EventArgs) Handles dtpFechaProximaValoracion.ValueChanged
        ' Puts back a visible day/month/year format after the No handler has blanked the date,
        ' once the user picks a date.
        dtpFechaProximaValoracion.CustomFormat = "dd/MM/yyyy"
    End Sub
    Private Sub rbValoracionOtraEspecialidadSi_CheckedChanged(sender As Object, e As EventArgs) Handles rbValoracionOtraEspecialidadSi.CheckedChanged
        ' The other-specialty text box is editable only while Si is checked.
        txtEspecifiqueOtraEspecialidad.Enabled = rbValoracionOtraEspecialidadSi.Checked
    End Sub

    Private Sub rbRequiereRehabilitacionSi_CheckedChanged(sender As Object, e As EventArgs) Handles rbRequiereRehabilitacionSi.CheckedChanged
        txtEspecifiqueRehabilitacion.Enabled = rbRequiereRehabilitacionSi.Checked
    End Sub

    Private Sub rbRequiereRehabilitacionNo_CheckedChanged(sender As Object, e As EventArgs) Handles rbRequiereRehabilitacionNo.CheckedChanged
        ' This reads the Si button, not No, so choosing No disables the rehabilitation text box.
        txtEspecifiqueRehabilitacion.Enabled = rbRequiereRehabilitacionSi.Checked

    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so it runs only if it is attached with AddHandler. When
    ''' it runs, it shows the exam date as day/month/year.
    ''' </summary>
    Private Sub dtpFechaExamen_ValueChanged(sender As Object, e As EventArgs)
        dtpFechaExamen.CustomFormat = "dd/MM/yyyy"
    End Sub

    ''' <summary>
    ''' Both discapacidad buttons call the same method, so switching between them runs it twice,
    ''' once as one unchecks and once as the other checks. The reset gives the same result each
    ''' time.
    ''' </summary>
    Private Sub rbPresentaDiscapacidadSi_CheckedChanged(sender As Object, e As EventArgs) Handles rbPresentaDiscapacidadSi.CheckedChanged
        HabilitaControlesDiscapacidad()
    End Sub
    Private Sub rbPresentaDiscapacidadNo_CheckedChanged(sender As Object, e As EventArgs) Handles rbPresentaDiscapacidadNo.CheckedChanged
        HabilitaControlesDiscapacidad()
    End Sub

    ''' <summary>
    ''' Any change to the discapacidad answer clears every dependent answer, including column A/B,
    ''' all four types and rehabilitation. Yes enables those groups and No disables them, so no
    ''' stale choices survive a change of answer.
    ''' </summary>
    Private Sub HabilitaControlesDiscapacidad()
        If rbPresentaDiscapacidadSi.Checked Then
            'Reune condiciones
            grbReuneCondicionesColumna.Enabled = True
            rbReuneCondicionesColumnaA.Checked = False
            rbReuneCondicionesColumnaB.Checked = False

            'Discapacidad: tipo
            grbTipoDiscapacidad.Enabled = True
            chkFisicaMotriz.Checked = False
            chkIntelectual.Checked = False
            chkSensorial.Checked = False
            chkMentalPsicosocial.Checked = False

            'Requiere rehabilitacion
            grbRequiereRehabilitacion.Enabled = True
            ' Unchecking Si here can raise its CheckedChanged, which disables the text box, so the
            ' explicit Enabled = True below sets the final state.
            rbRequiereRehabilitacionSi.Checked = False
            rbRequiereRehabilitacionNo.Checked = False

            txtEspecifiqueRehabilitacion.Enabled = True
            txtEspecifiqueRehabilitacion.Text = ""

        Else
            grbReuneCondicionesColumna.Enabled = False
            rbReuneCondicionesColumnaA.Checked = False
            rbReuneCondicionesColumnaB.Checked = False

            grbTipoDiscapacidad.Enabled = False
            chkFisicaMotriz.Checked = False
            chkIntelectual.Checked = False
            chkSensorial.Checked = False
            chkMentalPsicosocial.Checked = False

            grbRequiereRehabilitacion.Enabled = False
            rbRequiereRehabilitacionSi.Checked = False
            rbRequiereRehabilitacionNo.Checked = False

            ' The No branch disables the text box last, after the radio events have fired.
            txtEspecifiqueRehabilitacion.Enabled = False
            txtEspecifiqueRehabilitacion.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Shows the disability classification guide as a modal dialog owned by this form.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim frmOtroForm As New GuiaClasificacionDiscapacidad()
        frmOtroForm.Owner = Me
        ' The position is computed from this form's size, not the guide's, and the +50 moves it 25
        ' pixels lower. With a 1040-pixel working height and a 700-pixel form, Top = (1040 + 50 -
        ' 700) / 2 = 195.
        frmOtroForm.Top = (Screen.PrimaryScreen.WorkingArea.Height + 50 - Me.Height) / 2
        frmOtroForm.Left = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2
        frmOtroForm.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here once
        ' the dialog returns.
        frmOtroForm.Dispose()

    End Sub
End Class
