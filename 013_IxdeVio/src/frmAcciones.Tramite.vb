' Drives part of the request action form: the fingerprint capture panel, tutor and room choices,
' the child's medical-exam revaluation data, a coverage query to a web service, and commands that
' load cancellation reasons, mark an exam as not requisitioned and check last month's close. Each
' command object is executed into the shared dc collection. A non-empty collection goes to the
' error form when it has fatal errors, or to the validation form otherwise, and the method stops.
' Results are read from the command only when dc is empty. Fingerprint controls are switched by
' the Tag strings "Agregar" and "Modificar" on btnAceptarHuella and btnAceptar, and the capture
' window frmHuella is disposed and set to Nothing whenever the reader is turned off. Option
' Compare Text makes every string comparison here, those Tag checks included, case-insensitive.
Option Compare Text

Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Windows.Forms
Imports System.reflectiOn.Assembly
Imports BELDETOR.Biometria
Imports BELDETOR.Biometria.Inscripcion
Imports System.Security.Cryptography
Imports System.Windows.Forms.MessageBoxButtons
Imports System.Windows.Forms.MessageBoxIcon
Imports System.Windows.Forms.DialogResult

Imports BELDETOR.Dto
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Dto.Expediente
Imports BELDETOR.Dto.Recepcion
Imports BELDETOR.Dto.Administracion

Imports BELDETOR.Command
Imports BELDETOR.Command.Inscripcion
Imports BELDETOR.Command.Expediente
Imports BELDETOR.Command.Recepcion
Imports BELDETOR.Command.Administracion
Imports BELDETOR.Command.Sistema

Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Util.Constants
Imports BELDETOR.Framework.DataAccess
Imports BELDETOR.Framework.Exceptions

Imports IxdeVio.Web.Service


Partial Public Class frmAcciones
    Inherits AbstractForm

    ''' <summary>
    ''' Values are compared directly with tcAcciones.SelectedIndex, so they must follow the tab
    ''' order; index 4 is the fingerprint tab.
    ''' </summary>
    Enum orderTab
        Solicitudes = 0
        Nino = 1
        Asegurado = 2
        EmpresaAsegurado = 3
        HuellaDigital = 4
    End Enum

    Enum Accion As Integer
        Consultar = 0
        Agregar = 1
        Eliminar = 2
        Modificar = 3
    End Enum

    Enum EEstatusSEMAvigente As Integer
        SOLICITAR_SEMA = 1
        CONTINUAR_PROCESO = 2
        SOLICITAR_ACTUALIZACION_SEMA = 3
        NINO_NO_APTO = 4
    End Enum

    ''' <summary>
    ''' Returns the fingerprint panel to its idle state after an add or edit is abandoned: adding is
    ''' allowed again, the selected hand and finger keys are cleared, and the reader is stopped.
    ''' </summary>
    Private Sub btnCancelarHuella_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelarHuella.Click
        cboMano.Enabled = False
        cboDedo.Enabled = False
        dgvHuella.Enabled = True
        gbHuellaDigital.Enabled = True
        btnAgregarHuella.Enabled = True
        ' Ten rows fill the grid, so adding stays disabled once that many prints are registered.
        If dgvHuella.Rows.Count = 10 Then
            btnAgregarHuella.Enabled = False
            gbHuellaDigital.Enabled = False
        End If
        btnAceptarHuella.Tag = "Agregar"
        LimpiaCamposHuella()
        iCveManoSel = 0
        iCveDedoSel = 0
        btnEliminarHuella.Enabled = False
        btnModificarHuella.Enabled = False
        btnCancelarHuella.Enabled = False
        btnAceptarHuella.Enabled = False
        cboMano.SelectedIndex = 0
        cboDedo.SelectedIndex = 0
        ' Turned off last, so the capture window is gone before the user can start another add.
        DesActivarLectorEnPantalla()
    End Sub

    ''' <summary>
    ''' Decides whether the reader result in txtResultadoHuella may be accepted. Empty text, or text
    ''' without an "@" separator, passes.
    ''' </summary>
    Private Function ValidarHuella() As Boolean
        If txtResultadoHuella.Text = "" Then
            Return True
        End If
        ' The result is a list of fields split on "@". Field 0 is the event, and fields 3 to 5
        ' hold the CURP, hand index and finger index of an already registered print.
        Dim arrayString() As String = Split(txtResultadoHuella.Text, "@", , CompareMethod.Text)
        If arrayString.Length > 1 Then
            ' False when the event is not OBTENCION_HUELLA_OK and a hand or a finger is not chosen
            ' (index 0). An OK event with no CAPTURA_INCORRECTA match falls through to True.
            If arrayString(0).ToString() = EEvento.OBTENCION_HUELLA_OK.ToString() Or (cboMano.SelectedIndex > 0 And cboDedo.SelectedIndex > 0) Then
                If arrayString(0).ToString() = EEvento.CAPTURA_INCORRECTA Then
                    ' And does not short-circuit, so a CAPTURA_INCORRECTA result must carry at
                    ' least six fields. Example: in Modificar mode, with hand index 2, finger
                    ' index 3 and fields 3 to 5 equal to the current CURP, "2" and "3", the
                    ' duplicate is the print being edited and is accepted. Any other match is
                    ' rejected and enrollment restarts.
                    If Not (btnAceptarHuella.Tag = "Modificar" And (arrayString(3) = txtACURP.Text And arrayString(4) = cboMano.SelectedIndex.ToString() And arrayString(5) = cboDedo.SelectedIndex.ToString())) Then
                        MsgBox("La huella ya esta registrada, favor de colocar otra huella diferente. Gracias!")
                        ActivarHuella(BiometricMode.Enroll)

                        Return False
                    Else
                        Return True
                    End If
                End If
            Else
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub tcAcciones_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles tcAcciones.SelectedIndexChanged
        ' Only Modificar mode lets the fingerprint panel be used. In any other mode every
        ' fingerprint control is disabled, so the prints are read-only.
        Select Case btnAceptar.Tag
            Case "Modificar"
                Select Case tcAcciones.SelectedIndex
                    ' Entering the fingerprint tab readies the panel for a new print and sets
                    ' bandera, which records that the reader may now be active.
                    Case orderTab.HuellaDigital
                        LimpiaCamposHuella()
                        cboMano.Enabled = False
                        cboDedo.Enabled = False
                        btnModificarHuella.Enabled = False
                        btnEliminarHuella.Enabled = False
                        btnAgregarHuella.Enabled = True
                        btnAceptarHuella.Enabled = False
                        btnCancelarHuella.Enabled = False
                        btnAceptarHuella.Tag = "Agregar"
                        bandera = True
                    Case Else
                        ' Leaving for another tab stops the reader only if the fingerprint tab was
                        ' entered first. bandera is then cleared, so repeated tab changes don't
                        ' repeat the shutdown.
                        If bandera = True Then
                            DesActivarLectorEnPantalla()
                            bandera = False
                        End If
                End Select

            Case Else
                LimpiaCamposHuella()
                cboMano.Enabled = False
                cboDedo.Enabled = False
                dgvHuella.Enabled = False
                btnModificarHuella.Enabled = False
                btnEliminarHuella.Enabled = False
                btnAgregarHuella.Enabled = False
                btnAceptarHuella.Enabled = False
                btnCancelarHuella.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Does nothing if CommonUtils reports a capture screen already active for this form. Otherwise
    ''' any old frmHuella is disposed before ActivarHuella starts enrollment, so a previous capture
    ''' window is not left open.
    ''' </summary>
    Private Sub ActivarLectorEnPantalla()
        If Not CommonUtils.PantallaHuellaActiva(Me) Then
            dgvHuella.Enabled = True
            If Not frmHuella Is Nothing Then
                frmHuella.dispose()
                frmHuella = Nothing
            End If
            cboMano.Enabled = True
            cboDedo.Enabled = True
            ActivarHuella(BiometricMode.Enroll)
        End If
    End Sub

    ''' <summary>
    ''' Cancels the capture before disposing. Setting frmHuella to Nothing makes a second call a
    ''' no-op.
    ''' </summary>
    Private Sub DesActivarLectorEnPantalla()
        If Not frmHuella Is Nothing Then
            frmHuella.CancelarCaptura()
            frmHuella.dispose()
            frmHuella = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Panel state while a print is being enrolled. With the Tag at "Agregar", ValidarHuella
    ''' rejects any duplicate match, and the hand and finger keys are reset for the new print.
    ''' </summary>
    Private Sub EstaEnrolando()
        btnAgregarHuella.Enabled = False
        btnAceptarHuella.Enabled = True
        btnCancelarHuella.Enabled = True
        cboMano.Enabled = True
        cboDedo.Enabled = True
        dgvHuella.Enabled = True
        btnAceptarHuella.Tag = "Agregar"
        iCveManoSel = 0
        iCveDedoSel = 0
    End Sub

    Private Sub chkBecario_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkBecario.CheckedChanged

    End Sub

    Private Sub rbTipoTutorBecarioDRARONO_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbTipoTutorBecarioDRARONO.CheckedChanged
        ' This tutor type requires the matrícula and fixes the registro patronal to
        ' sRegistroPatronalDRARONO. Unchecking clears both fields and the pending validation
        ' error.
        If rbTipoTutorBecarioDRARONO.Checked Then
            txtEMatricula.Requerido = True
            txtEMatricula.Enabled = True
            txtERegistroPatronal.Text = sRegistroPatronalDRARONO
            txtERegistroPatronal.Enabled = False
        Else
            txtEMatricula.Clear()
            txtEMatricula.ep.SetError(txtEMatricula, Nothing)
            txtEMatricula.Requerido = False
            txtEMatricula.Enabled = False
            txtERegistroPatronal.Text = ""
            txtERegistroPatronal.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Builds a fresh request carrying only the NSS, tutor type and trimmed matrícula, with
    ''' dFechaBaja forced to Nothing. The call goes to gsServerSINDO with an authorization header
    ''' taken from InformacionGuarderia. dto.sMatricula must not be Nothing, because Trim is called
    ''' on it.
    ''' </summary>
    Private Function ObtenerResultadoVigencia(dto As wsVigencia.DatosAseguradoDto) As wsVigencia.ResultadoVigencia
        Dim paramdto As New wsVigencia.DatosAseguradoDto
        Dim ws As New wsVigencia.Vigencia
        ws.Url = gsServerSINDO
        Dim infoguarderia As New InformacionGuarderia
        ws.AutorizacionHeaderValue = New wsVigencia.AutorizacionHeader
        ws.AutorizacionHeaderValue.ClaveDelegacion = infoguarderia.ClaveDelegacion
        ws.AutorizacionHeaderValue.ClaveEsquema = infoguarderia.ClaveEsquema
        ws.AutorizacionHeaderValue.ClaveLocalidad = infoguarderia.ClaveLocalidad
        ws.AutorizacionHeaderValue.ClaveNumUnidad = infoguarderia.ClaveNumUnidad
        ws.AutorizacionHeaderValue.IdApp = infoguarderia.IdApp
        paramdto.NSS = dto.NSS
        paramdto.dFechaBaja = Nothing
        paramdto.iIdCatTipoTutor = dto.iIdCatTipoTutor
        paramdto.sMatricula = dto.sMatricula.Trim()
        Return ws.ConsultarVigenciaNSS(paramdto)
    End Function

    ''' <summary>
    ''' Takes the two characters that come before the last character of RegPatronal. For
    ''' "ABCDE12345" (length 10), Substring(7, 2) gives "34". A value of three characters or fewer
    ''' yields "10".
    ''' </summary>
    Private Function ObtieneModalidad(resultadoVigencia As wsVigencia.ResultadoVigencia) As String
        If resultadoVigencia.RegPatronal.Length > 3 Then
            Return resultadoVigencia.RegPatronal.Substring(resultadoVigencia.RegPatronal.Length - 3, 2)
        End If
        Return "10"
    End Function

    Public Sub CargarMotivoCancelacionCBox()
        Dim InscripcionCargaMotivoCancelacionCmd As InscripcionCargaMotivoCancelacionCmd = _
                            New InscripcionCargaMotivoCancelacionCmd()

        Dim MotivoCancelacionList As New List(Of MotivoCancelacionDto)

        Dim MotivoCancelacionDto As New MotivoCancelacionDto

        dc = InscripcionCargaMotivoCancelacionCmd.Execute()

        If dc.Count > 0 Then
            'Hubo problemas en la ejecución del comando
            If ErrorHandler.HasFatalErrors(dc) Then
                'Errores fatales
                dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Cargar Motivo Cancelación :", dc)
                Exit Sub
            Else
                'Errores de validación
                RedirectToValidationForm("Solicitudes", "- Cargar Motivo Cancelación :", dc)
                Exit Sub
            End If
        Else
            'No hubo problemas en la ejecución del comando
            MotivoCancelacionList = InscripcionCargaMotivoCancelacionCmd.GetResult()

            ' A placeholder with id 0 goes at the head of the list and is selected, so no real
            ' reason is chosen by default. ValueMember and DisplayMember are set before DataSource
            ' so the binding picks them up.
            MotivoCancelacionDto.iIdMotivoCancelacion = 0
            MotivoCancelacionDto.cNombre = "--- Seleccione Motivo Cancelación"
            MotivoCancelacionDto.bActivo = True
            MotivoCancelacionList.Insert(0, MotivoCancelacionDto)
            cmbMotivoCancelacion.ValueMember = "iIdMotivoCancelacion"
            cmbMotivoCancelacion.DisplayMember = "cNombre"
            cmbMotivoCancelacion.DataSource = MotivoCancelacionList
            cmbMotivoCancelacion.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Loads revaluation data for the child in txtNCURP. With no CURP, nothing changes.
    ''' </summary>
    Public Sub CargaDatosExamenMedico()

        If txtNCURP.Text = "" Then
            Exit Sub
        End If

        Dim ExamenMedicoDto = New ExamenMedicoDto()
        ExamenMedicoDto.sCURPNino = txtNCURP.Text

        Dim ExamenMedicoExtendedList As New List(Of ExamenMedicoExtendedDto)
        Dim ExpCargaDatosNinoAseguradoCmd = New ExpCargaDatosNinoAseguradoCmd(ExamenMedicoDto)

        dc = ExpCargaDatosNinoAseguradoCmd.Execute()

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Examen Medico", "- Examen Medico :", dc)
                Exit Sub
            Else
                RedirectToValidationForm("Examen Medico", "- Examen Medico :", dc)
                Exit Sub
            End If
        Else
            ExamenMedicoExtendedList = ExpCargaDatosNinoAseguradoCmd.GetResultExamenMedico()
            ' True whenever the command returned any exam record, even when more than one came
            ' back.
            bTieneExamenMedico = ExamenMedicoExtendedList.Any

            ' Fields are filled only when exactly one record comes back. Zero or several records
            ' leave the fields as they were and mark no revaluation.
            If ExamenMedicoExtendedList.Count = 1 Then

                ' A missing date becomes the default Date through GetValueOrDefault, so both a
                ' null date and the minimum date count as no revaluation. The picker is then set
                ' to today and the day count to 0.
                If CType(ExamenMedicoExtendedList.Item(0), ExamenMedicoDto).dFechaProximaRevaloracion.GetValueOrDefault() = Nothing Then
                    dtpFechaRevaloracion.Value = DateTime.Now
                    txtDiasRevaloracion.Text = 0
                    bTieneRevaloracion = False
                Else
                    dtpFechaRevaloracion.Value = CType(ExamenMedicoExtendedList.Item(0), ExamenMedicoDto).dFechaProximaRevaloracion
                    ' Both dates are taken at midnight (.Date), so the time of day is ignored.
                    ' Today the 10th and a revaluation on the 15th give 5; a past date gives a
                    ' negative count.
                    txtDiasRevaloracion.Text = DateDiff(DateInterval.Day, DateTime.Now.Date, CType(ExamenMedicoExtendedList.Item(0), ExamenMedicoDto).dFechaProximaRevaloracion.Value.Date)
                    bTieneRevaloracion = True
                End If

                txtPersonaAutorizoRevaloracion.Text = CType(ExamenMedicoExtendedList.Item(0), ExamenMedicoDto).sNombreMedico

            Else
                bTieneRevaloracion = False
            End If
            ' These controls are only ever made visible here, never hidden, so they keep any
            ' earlier visibility when the condition is false.
            If bTieneRevaloracion = True And Estado = EEstatusSolicitud.Extemporaneo Then

                lblFechaRevaloracion.Visible = True
                dtpFechaRevaloracion.Visible = True

            End If

        End If 'If dc.Count > 0 Then

    End Sub


    ''' <summary>
    ''' Checked binds the special rooms and lets the user choose. Unchecked binds the regular rooms
    ''' and locks the combo.
    ''' </summary>
    Private Sub chkDiscapacidad_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDiscapacidad.CheckedChanged
        If chkDiscapacidad.Checked Then
            cbNSalaActual.ValueMember = "sCveNumeroSala"
            cbNSalaActual.DisplayMember = "sDescripcion"
            cbNSalaActual.DataSource = salasEspeciales
            cbNSalaActual.Enabled = True
        Else
            cbNSalaActual.ValueMember = "sCveNumeroSala"
            cbNSalaActual.DisplayMember = "sDescripcion"
            cbNSalaActual.DataSource = salasRegulares
            cbNSalaActual.Enabled = False
            ' Called only after the regular list is bound, so CambiarEdad works on that list.
            CambiarEdad()
        End If
    End Sub

    ''' <summary>
    ''' Records that the medical exam was not requisitioned, prints the exam format and tells the
    ''' applicant the deadline for returning the corrected request. An email is then sent for the
    ''' request.
    ''' </summary>
    Public Sub ExamenNoRequisitado()
        Dim SolicitudDto As New SolicitudDto
        SolicitudDto.StartNullDto()

        SolicitudDto.siAnio = Anio
        SolicitudDto.dcFolio = Folio
        ' The date is stored on the server only the first time. Later calls reuse
        ' FechaExamenNoRequisitado, so the computed deadline stays the same.
        If (Not FechaExamenNoRequisitado.HasValue) Then
            SolicitudDto.dFechaExamenNoRequisitado = DateTime.Now.Date

            Dim SolicitudActualizaFechaNoRequisitadoCmd As SolicitudActualizaFechaNoRequisitadoCmd = _
                        New SolicitudActualizaFechaNoRequisitadoCmd(SolicitudDto)

            dc = SolicitudActualizaFechaNoRequisitadoCmd.Execute()

            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Solicitudes", "- Actualiza Fecha No Requisitado :", dc)
                    Exit Sub
                Else
                    RedirectToValidationForm("Solicitudes", "- Actualiza Fecha No Requisitado :", dc)
                    Exit Sub
                End If
            Else
                ' The local value keeps the current time, while the server got only the date part.
                FechaExamenNoRequisitado = DateTime.Now
            End If



        End If
        ' Runs only if the first-time update did not fail, because every error path above exits
        ' first.
        btnNFormatoExamenMedico.PerformClick()

        ' The server computes the date five business days after the not-requisitioned date.
        Dim SisObtenerFechaDespuesDeNDiasHabilesCmd As New SisObtenerFechaDespuesDeNDiasHabilesCmd(FechaExamenNoRequisitado, 5)
        dc = SisObtenerFechaDespuesDeNDiasHabilesCmd.Execute()

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Obtener Fecha Despues De 5 Dias Habiles :", dc)
                Exit Sub
            Else
                RedirectToValidationForm("Solicitudes", "- Obtener Fecha Despues De 5 Dias Habiles :", dc)
                Exit Sub
            End If

        Else
            Dim fechaRealCierreTramite As Date = SisObtenerFechaDespuesDeNDiasHabilesCmd.GetResult()

            Dim DiasHabiles As Integer
            ' Counts seven weekdays after the request date, skipping only Saturdays and Sundays.
            ' From a Monday, the count reaches 7 on the Wednesday of the following week.
            Dim fechaTmp As Date = FechaTramiteSolicitud
            Dim fechaLimiteCarta As Date
            DiasHabiles = 0
            Do Until DiasHabiles > 6
                fechaTmp = fechaTmp.AddDays(1)
                If Not (fechaTmp.DayOfWeek = DayOfWeek.Saturday Or fechaTmp.DayOfWeek = DayOfWeek.Sunday) Then
                    DiasHabiles += 1
                End If
            Loop


            ' The deadline is the later of the two dates, so the applicant always gets at least
            ' the longer of both windows.
            If fechaTmp < fechaRealCierreTramite Then
                fechaLimiteCarta = fechaRealCierreTramite
            Else
                fechaLimiteCarta = fechaTmp
            End If

            Dim mensaje As String = ""

            mensaje = "En virtud de que la información contenida en la Solicitud de Examen Médico de Admisión presenta inconsistencias, es necesario acudir a la UMF de adscripción y presentarla en la guardería a más tardar el "
            mensaje += fechaLimiteCarta.ToShortDateString
            mensaje += " antes de las 13:00 hrs, de lo contrario se entenderá que no se encuentra interesado en continuar con el trámite de solicitud de inscripción a guardería del DRARONO."

            MsgBox(mensaje)

            Dim ListaSolicitudes As New List(Of SolicitudDto)
            ListaSolicitudes.Add(SolicitudDto)


            ' The email command receives a one-item list holding the DTO with only year, folio
            ' and, on the first call, the date set.
            Dim iCveTipoMovCorreo As Int32 = 10

            Dim EnviaCorreoSolicitudTramiteInscripcionCmd As New Web.Service.Command.EnviaCorreoSolicitudTramiteInscripcionCmd(iCveTipoMovCorreo, ListaSolicitudes)
            dc = EnviaCorreoSolicitudTramiteInscripcionCmd.Execute()

            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("S I A G ", "- Envía correos a asegurados :", dc)
                    Exit Sub
                Else
                    RedirectToValidationForm("S I A G", "- Envía correos a asegurados :", dc)
                    Exit Sub
                End If
            Else

            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when requests may be processed against the previous month's close. Any command
    ''' error exits with the default False.
    ''' </summary>
    Private Function ValidaTramitarSolicitudes() As Boolean
        Dim ct As Long
        Dim Validar As Boolean = False

        Dim BitacoraCierreDto As New BitacoraCierreDto

        With BitacoraCierreDto

            ' Previous month as year followed by a two-digit month: any day of a January in year Y
            ' gives Y-1 followed by "12".
            .sMesCierre = Date.Now.AddMonths(-1).Year.ToString & (Date.Now.AddMonths(-1).Month.ToString("00"))
            .bEstatus = True
        End With

        Dim SistValidaBitacoraCierreMesCmd As SistValidaBitacoraCierreMesCmd = _
       New SistValidaBitacoraCierreMesCmd(BitacoraCierreDto)

        dc = SistValidaBitacoraCierreMesCmd.Execute()

        If dc.Count > 0 Then
            'Hubo problemas en la ejecución del comando
            If ErrorHandler.HasFatalErrors(dc) Then
                'Errores fatales

                dc.OrderBySeverity()
                RedirectToErrorForm("S I A G ", "- ValidaTramitarSolicitudes :", dc)
                Exit Function
            Else
                'Errores de validación
                RedirectToValidationForm("S I A G", "- ValidaTramitarSolicitudes :", dc)
                Exit Function
            End If
        Else

            ct = SistValidaBitacoraCierreMesCmd.GetCount()

            ' A negative count blocks processing. A count of zero means no close was recorded for
            ' that month, which allows processing.
            If ct < 0 Then
                Validar = False

            ElseIf ct = 0 Then '' SI NO HAY REGISTRO DE MES SE PERMITE TRAMITAR
                Validar = True

            ElseIf ct > 0 Then
                'validacion si cierre de mes Activo = 0 No permite tramitar SOLO INFORMATIVA
                If Not IsNothing(SistValidaBitacoraCierreMesCmd.GetCierre()) Then
                    Validar = SistValidaBitacoraCierreMesCmd.GetCierre().bEstatus
                Else
                    Validar = False
                End If
            End If

            Return Validar

        End If
    End Function

End Class
