' Fills and checks the form's enrollment data: it works out a child's age and room, loads the
' insured tutor and employer into the controls, derives the insurance modality from the employer
' register, checks enrollment dates and delivered documents, and sets the form up on load. Each
' lookup builds a DTO, runs a command and stores the messages in the shared field dc. A non-empty
' dc goes to the error form if it holds fatal errors and to the validation form otherwise, and
' results are read from the command only when dc is empty. ObtenerAsegurado sets VerificarDerecho
' and CveMovSindo, which DocumentosCompletos later reads to report the right to service, so the
' tutor must be loaded before that check. Option Compare Text makes the string comparisons in this
' file ignore case, including the button captions and the gender code.
Option Compare Text

Imports BELDETOR.Framework
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports BELDETOR.Command.Inscripcion
Imports Neurotec.IO
Imports Neurotec.Media
Imports Neurotec.Biometrics
Imports Neurotec.Images
Imports Neurotec.Biometrics.Gui
Imports Neurotec.Licensing

Partial Class frmAcciones
    Inherits AbstractForm

#Region "Eventos"
    ''' <summary>
    ''' Metodo que calcula la edad del niño y la sala que le corresponde
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CambiarEdad()
        Dim calendar As New ArrayList
        Dim results As New ArrayList
        ' Today is the fallback when no birth date is entered; the sala choice below compares
        ' against Today to tell whether a real birth date was supplied.
        Dim fechaNacimiento As Date = Today()
        ' With the add button disabled the date comes from the stored string instead of the
        ' picker; either string is converted to Date implicitly, so text that is not a date throws
        ' InvalidCastException.
        If btnAgregar.Enabled = False Then
            If sFechaNacimientoCambiarEdad <> "" Then
                fechaNacimiento = sFechaNacimientoCambiarEdad
            End If
        Else
            If dtNFechaNacimiento.Text.Trim <> "" Then
                fechaNacimiento = dtNFechaNacimiento.Text
            End If
        End If

        calendar.Add(fechaNacimiento)
        calendar.Add(Date.Now().Date)
        ' The first two entries of the result are shown as years and months, and the unborn-child
        ' check further down reads them back from these text boxes.
        results = CommonUtils.GetEdadNino(3, calendar)
        txtNEdadAnios.Text = results(0)
        txtNEdadMeses.Text = results(1)


        Dim nino As SalaNinoExtendedDto = New SalaNinoExtendedDto()
        Dim salaninodto As SalaNinoDto = New SalaNinoDto()
        Dim command As InscripcionCalculaSalaCmd
        Dim iResult As Integer
        nino.sCURPNino = Me.txtNCURP.Text.Trim
        command = New InscripcionCalculaSalaCmd(nino)
        nino.sCveDelegacion = Constants.gsCveDelegacion
        nino.sCveNumeroUnidad = Constants.gsCveNumeroUnidad
        nino.dFechaNacimiento = fechaNacimiento
        nino.dFechaInscripcion = dtSFechaInscripcion.Value
        nino.iCveEstatus = Estado
        nino.sCURPNino = txtNCURP.Text
        ' The button caption picks the mode sent to the room calculation: "&Tramitar" gives 1,
        ' "&Inscribir" gives 2 and any other caption gives 3.
        If btnCambioEstado.Text = "&Tramitar" Then
            nino.iParametroCalculaSala = 1
        ElseIf btnCambioEstado.Text = "&Inscribir" Then
            nino.iParametroCalculaSala = 2
        Else
            nino.iParametroCalculaSala = 3
        End If

        ' If the command returns any message, the room combo is left as it was and the
        ' unborn-child check is skipped.
        dc = command.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                Call dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Cambiar Edad :", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Cambiar Edad :", dc)
            End If
        Else
            ' The selection is cleared before rebinding, so when neither branch below applies the
            ' combo stays empty.
            cbNSalaActual.SelectedIndex = -1
            salaninodto = command.GetResultSalaNino
            iResult = command.GetResultSalaRegistrada
            ' The calculated room is used only when a DTO came back, the birth date is not the
            ' Today fallback and no room is registered (iResult = 0); a nonzero iResult takes the
            ' next branch instead. And does not short-circuit, so all three tests are evaluated.
            If Not salaninodto Is Nothing And (fechaNacimiento <> Today And iResult = 0) Then
                ' Without the disability flag the combo lists regular rooms and selects the
                ' calculated one; with it the combo switches to special rooms and selects
                ' cveNumeroSalaDiscapacidad, or "" when that is Nothing.
                If chkDiscapacidad.Checked = False Then
                    cbNSalaActual.ValueMember = "sCveNumeroSala"
                    cbNSalaActual.DisplayMember = "sDescripcion"
                    cbNSalaActual.DataSource = salasRegulares
                    cbNSalaActual.SelectedValue = salaninodto.sCveNumeroSala
                Else
                    cbNSalaActual.ValueMember = "sCveNumeroSala"
                    cbNSalaActual.DisplayMember = "sDescripcion"
                    cbNSalaActual.DataSource = salasEspeciales
                    cbNSalaActual.SelectedValue = IIf(cveNumeroSalaDiscapacidad = Nothing, "", cveNumeroSalaDiscapacidad)
                End If
            ElseIf iResult <> 0 Then
                If chkDiscapacidad.Checked = False Then
                    cbNSalaActual.ValueMember = "sCveNumeroSala"
                    cbNSalaActual.DisplayMember = "sDescripcion"
                    cbNSalaActual.DataSource = salasRegulares
                    cbNSalaActual.SelectedValue = iResult.ToString
                Else
                    cbNSalaActual.ValueMember = "sCveNumeroSala"
                    cbNSalaActual.DisplayMember = "sDescripcion"
                    cbNSalaActual.DataSource = salasEspeciales
                    cbNSalaActual.SelectedValue = IIf(cveNumeroSalaDiscapacidad = Nothing, "", cveNumeroSalaDiscapacidad)
                End If
                ' Only this branch records the registered room number for later use; the
                ' calculated-room branch leaves iSalaRegistradaProgEvD unchanged.
                iSalaRegistradaProgEvD = iResult
            End If
            ' Zero years with negative months is read as a birth date after today. Both boxes are
            ' reset to 0, the CURP is cleared and focus returns to it. CInt throws if either box
            ' holds non-numeric text.
            If CInt(txtNEdadAnios.Text) = 0 And CInt(txtNEdadMeses.Text) < 0 Then
                MsgBox("No se puede registrar a un niño que no ha nacido", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Solicitudes")
                txtNEdadAnios.Text = 0
                txtNEdadMeses.Text = 0
                txtNCURP.Text = ""
                txtNCURP.Focus()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Metodo que obtiene los datos del asegurado 
    ''' </summary>
    ''' <param name="sNSS">Numero de Seguro Social del asegurado</param>
    ''' <remarks></remarks>
    Public Sub ObtenerAsegurado(ByVal sNSS As String)
        Dim asegurado As AseguradoDto = New AseguradoDto
        Dim empresaasegurado As EmpresaAseguradoDto = New EmpresaAseguradoDto
        asegurado.sNSS = sNSS

        Dim command As InscripcionBuscarAseguradoCmd = New InscripcionBuscarAseguradoCmd(asegurado)
        dc = command.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                Call dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Obtener Tutor :", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Obtener Tutor :", dc)
            End If
        Else
            asegurado = command.GetResultAsegurado
            ' The status starts as the form's Estado and is replaced only when the DTO carries a
            ' value.
            EstatusAsegurado = Me.Estado
            If Not asegurado Is Nothing Then
                If asegurado.siCveEstatus.HasValue Then
                    EstatusAsegurado = asegurado.siCveEstatus.Value
                End If
                ' A Nullable without a value converts to an empty string here, so the box is
                ' cleared rather than showing a number.
                txtECveAdscripcion.Text = asegurado.siCveEstatus.ToString.Trim
                ' Each string field is trimmed directly, so a Nothing in any of them throws
                ' NullReferenceException and stops the load part way through.
                txtAApellidoPaterno.Text = asegurado.sApellidoPaterno.Trim
                txtAApellidoMaterno.Text = asegurado.sApellidoMaterno.Trim
                txtANombre.Text = asegurado.sNombre.Trim
                txtACalle.Text = asegurado.sCalle.Trim
                txtANumeroExterior.Text = asegurado.sNumeroExterior.Trim
                txtANumeroInterior.Text = asegurado.sNumeroInterior.Trim
                txtAColonia.Text = asegurado.sColonia.Trim
                txtACodigoPostal.Text = asegurado.sCodigoPostal.Trim
                txtACURP.Text = asegurado.sCURP.Trim
                ' Keeps the CURP as loaded, apart from the text box the user can edit.
                Me.sCurpOrgnlAseg = asegurado.sCURP.Trim
                txtATelefono.Text = asegurado.sTelefono.Trim
                ' A code of "M" (or "m", under Option Compare Text) checks the feminine button;
                ' any other value checks the masculine one.
                If asegurado.sGenero = "M" Then
                    rbAFemenino.Checked = True
                Else
                    rbAMasculino.Checked = True
                End If
                ' A missing date and a default Date value are both treated as no discharge date,
                ' and the picker text is cleared.
                If asegurado.dFechaBajaSINDO Is Nothing OrElse asegurado.dFechaBajaSINDO.Value = Nothing Then
                    dtAFechaBajaSINDO.Text = ""
                Else
                    dtAFechaBajaSINDO.Value = asegurado.dFechaBajaSINDO
                End If
                ' The Else branch runs only when neither comparison is True, which for a Boolean
                ' without a value leaves both SINDO buttons unchecked.
                If asegurado.bPuedeDarBaja = True Then
                    rbASINDOSi.Checked = True
                ElseIf asegurado.bPuedeDarBaja = False Then
                    rbASINDONo.Checked = True
                Else
                    rbASINDONo.Checked = False
                    rbASINDOSi.Checked = False
                End If
                txtAEmail.Text = asegurado.sCorreoElectronico.Trim
                cbAEstadoCivil.SelectedValue = asegurado.sCveEstadoCivil
                ' An empty delegation code selects the first list entry instead of searching for a
                ' value; the medical unit below works the same way.
                If asegurado.sCveDelegacion.Length > 0 Then
                    Me.cbADelegacion.SelectedValue = asegurado.sCveDelegacion
                Else
                    Me.cbADelegacion.SelectedIndex = 0
                End If
                If asegurado.sCveUnidadMedica.Length > 0 Then
                    Me.cbAUnidadMedica.SelectedValue = asegurado.sCveUnidadMedica
                Else
                    Me.cbAUnidadMedica.SelectedIndex = 0
                End If
                cbAParentesco.SelectedValue = asegurado.sCveParentesco
                cbAEntidadFederativa.SelectedValue = asegurado.siCveEntidadFederativa
                cbAMunicipio.SelectedValue = asegurado.siCveMunicipio
                ' CveMovSindo and VerificarDerecho are form state that DocumentosCompletos reads
                ' again when it builds its list of blocking messages.
                CveMovSindo = asegurado.siCveMovimiento
                If asegurado.bVerificarDerecho = True Then
                    VerificarDerecho = True
                Else
                    VerificarDerecho = False
                End If
                ' Traced cases: a pending verification asks for the certification process; code 3
                ' gives "SIN DERECHO"; code 2 with a discharge date of yesterday gives "SIN
                ' DERECHO", and with a date of today or later gives "EN CONSERVACIÓN"; code 0 or 1
                ' gives "VIGENTE"; any other code asks to run the certification again.
                If VerificarDerecho = True Then
                    txtACertificacionDerecho.Text = "EJECUTE EL PROCESO DE CERTIFICACION DE VIGENCIA DE DERECHO"
                Else
                    If CveMovSindo = 3 Then
                        txtACertificacionDerecho.Text = "SIN DERECHO"
                    ElseIf CveMovSindo = 2 Then
                        If dtAFechaBajaSINDO.Value.Date < Now.Date Then
                            txtACertificacionDerecho.Text = "SIN DERECHO"
                        Else
                            txtACertificacionDerecho.Text = "EN CONSERVACIÓN"
                        End If
                    ElseIf CveMovSindo = 1 Or CveMovSindo = 0 Then
                        txtACertificacionDerecho.Text = "VIGENTE"
                    Else
                        txtACertificacionDerecho.Text = "TIPO DE MOVIMENTO DESCONOCIDO, EJECUTE NUEVAMENTE EL PROCESO DE CERTIFICACION DE VIGENCIA DE DERECHO"
                    End If
                End If
                If Not asegurado.bAdaptacion.HasValue Then
                    chkNPeriodoAdaptacion.Checked = False
                Else
                    chkNPeriodoAdaptacion.Checked = asegurado.bAdaptacion.Value
                End If
                ' The stream is not closed, because a Bitmap built from a stream needs that stream
                ' open for its whole lifetime. Bytes that are not a valid image make the Bitmap
                ' constructor throw ArgumentException.
                Dim msFotoAsegurado As System.IO.MemoryStream
                Dim bmpFotoAsegurado As System.Drawing.Bitmap
                'obtener la foto del asegurado
                If Not asegurado.btFoto Is Nothing Then
                    If asegurado.btFoto.Length > 0 Then
                        msFotoAsegurado = New System.IO.MemoryStream(asegurado.btFoto)
                        bmpFotoAsegurado = New System.Drawing.Bitmap(msFotoAsegurado)
                        picAsegurado.Image = bmpFotoAsegurado
                    End If
                End If
                ' Tutor types other than 1 and 2 leave both radio buttons as they were.
                If asegurado.iIdCatTipoTutor = 1 Then
                    rbTipoTutorAsegurado.Checked = True
                ElseIf asegurado.iIdCatTipoTutor = 2 Then
                    rbTipoTutorBecarioDRARONO.Checked = True
                End If
            End If
            ' Empresa del Asegurado
            empresaasegurado = command.GetResultEmpresaAsegurado
            If Not empresaasegurado Is Nothing Then
                ' The employer register is written first because ObtenerModalidad and
                ' ObtenerRegPatronalDRARONO both read it from this text box.
                txtERegistroPatronal.Text = empresaasegurado.sRegistroPatronal.Trim
                ObtenerModalidad()
                ObtenerRegPatronalDRARONO()
                ' This runs after ObtenerRegPatronalDRARONO, so the box is refilled even when
                ' that call cleared and disabled it.
                txtEMatricula.Text = empresaasegurado.sMatricula.Trim
                txtEPuesto.Text = empresaasegurado.sPuesto.Trim
                txtERazonSocial.Text = empresaasegurado.sRazonSocial.Trim
                txtECalle.Text = empresaasegurado.sCalle.Trim
                txtENumeroExterior.Text = empresaasegurado.sNumeroExterior.Trim
                txtENumeroInterior.Text = empresaasegurado.sNumeroInterior.Trim
                txtEColonia.Text = empresaasegurado.sColonia.Trim
                txtECodigoPostal.Text = empresaasegurado.sCodigoPostal.Trim
                txtEHorarioInicio.Text = empresaasegurado.sHorarioTrabajoInicio.Trim
                txtEHorarioFin.Text = empresaasegurado.sHorarioTrabajoFin.Trim
                txtETelefono.Text = empresaasegurado.sTelefono.Trim
                txtEExtension.Text = empresaasegurado.sExts.Trim
                cbEEntidadFederativa.SelectedValue = empresaasegurado.siCveEntidadFederativa
                cbEMunicipio.SelectedValue = empresaasegurado.siCveMunicipio
                ' VB string equality treats Nothing as "", so a Nothing observation also clears
                ' the box rather than throwing.
                If empresaasegurado.sHorarioObservaciones = "" Then
                    txtEHorarioObservaciones.Text = ""
                Else
                    txtEHorarioObservaciones.Text = empresaasegurado.sHorarioObservaciones
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Metodo que limpia los controles de la forma
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LimpiarForma()
        Dim validator As TextValidator = New TextValidator()
        ' The form is passed to the validator before any field is reset.
        validator.LimpiaErrores(Me)
        lblNombreMenor.Text = ""
        'Solicitud
        txtSFechaEmision.Clear()
        txtSObservaciones.Clear()
        dtSFechaNotificacion.Text = ""
        dtSFechaLimite.Text = ""
        dtSFechaInscripcion.Text = ""
        dtSFechaPlatica.Text = ""
        'Niño
        txtNApellidoPaterno.Clear()
        txtNApellidoMaterno.Clear()
        txtNNombre.Clear()
        txtNCURP.Clear()
        txtNEdadAnios.Clear()
        txtNEdadMeses.Clear()
        dtNFechaNacimiento.Text = ""
        rbNFemenino.Checked = False
        rbNMasculino.Checked = False
        picNino.Image = Nothing
        cbNSalaActual.SelectedIndex = -1
        cbNTurno.SelectedIndex = -1
        chkNPeriodoAdaptacion.Checked = False
        'Tutor
        txtANSS.Text = ""
        txtAApellidoPaterno.Text = ""
        txtAApellidoMaterno.Text = ""
        txtANombre.Text = ""
        ' Lookup combos go back to index 0, their first loaded entry, while the child's room and
        ' shift combos go to -1, no selection. Index 0 throws on a combo with no items, so this
        ' depends on the loaders run at form load.
        cbAEstadoCivil.SelectedIndex = 0
        txtACURP.Clear()
        rbAFemenino.Checked = False
        rbAMasculino.Checked = False
        rbTipoTutorAsegurado.Checked = False
        rbTipoTutorBecarioDRARONO.Checked = False
        picAsegurado.Image = Nothing
        cbAParentesco.SelectedIndex = 0
        cbADelegacion.SelectedIndex = 0
        cbAUnidadMedica.SelectedIndex = 0

        txtACalle.Clear()
        txtANumeroExterior.Clear()
        txtANumeroInterior.Clear()
        txtACodigoPostal.Clear()
        txtAColonia.Clear()
        txtATelefono.Text = ""
        txtAEmail.Clear()
        cbAEntidadFederativa.SelectedIndex = 0
        cbAMunicipio.SelectedIndex = 0
        dtAFechaBajaSINDO.Text = ""
        rbASINDOSi.Checked = False
        rbASINDONo.Checked = False
        'limpiar huella
        cboMano.SelectedIndex = 0
        cboDedo.SelectedIndex = 0
        txtERegistroPatronal.Text = ""
        txtERazonSocial.Text = ""
        txtECveAdscripcion.Clear()
        txtEMatricula.Clear()
        txtEModalidad.Clear()
        txtEPuesto.Text = ""
        txtETelefono.Text = ""
        txtEExtension.Text = ""
        txtECalle.Text = ""
        txtENumeroExterior.Text = ""
        txtENumeroInterior.Text = ""
        txtECodigoPostal.Text = ""
        txtEColonia.Text = ""
        cbEEntidadFederativa.SelectedIndex = 0
        cbEMunicipio.SelectedIndex = 0
        txtEHorarioInicio.Text = ""
        txtEHorarioFin.Text = ""
        txtECertificacionDerecho.Clear()

        ' Clearing also hides the shift panel, the request-date group and the SINDO group, so they
        ' must be shown again before they are used.
        pnNTurno.Visible = False
        gbSFechaSolicitud.Visible = False
        pnNTurno.Visible = False
        '------------------
        gbASINDO.Visible = False
    End Sub

    ''' <summary>
    ''' Normalizes a time text to HH:MM. "9:5" contains a colon, goes through CDate and becomes
    ''' "09:05". "7" has no colon and becomes "07:00". A text without a colon is otherwise kept as
    ''' it is, plus ":00", and a colon text that CDate cannot parse throws.
    ''' </summary>
    Public Function FormatoHora(ByVal sHorario As String) As String
        Dim horas, minutos As String
        Dim iIndice As Integer
        iIndice = InStr(sHorario, ":")
        If iIndice > 0 Then
            horas = CStr(Hour(CDate(sHorario)))
            minutos = CStr(Minute(CDate(sHorario)))
        Else
            horas = sHorario
            minutos = "00"
        End If
        If horas.Length = 1 Then
            horas = "0" & horas
        End If
        If minutos.Length = 0 Then
            minutos = "00"
        End If
        If minutos.Length = 1 Then
            minutos = "0" & minutos
        End If
        Return horas & ":" & minutos
    End Function

    Public Sub ObtenerModalidad()
        ' Registers of three characters or fewer do nothing here, so the modality box keeps its
        ' previous text.
        If txtERegistroPatronal.Text.Length > 3 Then
            Dim modalidad As New ModalidadAseguramientoDto
            ' The code is the two characters just before the last one: for "A1234567890" (11
            ' characters) Substring(8, 2) gives "89".
            modalidad.sCveModalidad = txtERegistroPatronal.Text.Substring(txtERegistroPatronal.Text.Length - 3, 2)
            Dim command As InscripcionBuscarModalidadCmd = New InscripcionBuscarModalidadCmd(modalidad)
            dc = command.Execute()
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    Call dc.OrderBySeverity()
                    RedirectToErrorForm("Solicitudes", "- Obtener Modalidad :", dc)
                Else
                    RedirectToValidationForm("Solicitudes", "- Obtener Modalidad :", dc)
                End If
            Else
                modalidad = command.GetResultModalidad
                If Not modalidad Is Nothing Then
                    txtEModalidad.Text = modalidad.sCveModalidad.Trim + " " + modalidad.sDescripcion.Trim
                Else
                    ' When no modality is found the box shows a notice and the register field gets
                    ' an error mark, but no validation message is raised.
                    txtEModalidad.Text = "NO EXISTE LA MODALIDAD"
                    Me.txtERegistroPatronal.ep.SetError(Me.txtERegistroPatronal, "Modalidad Inválida")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Metodo que determina las acciones que se desencadenan  sobre el Reg Patronal
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ObtenerRegPatronalDRARONO()
        ' Only 11-character registers are checked; the five characters from index 3 are compared,
        ' so "A1234567890" gives "34567".
        If txtERegistroPatronal.Text.Length = 11 Then
            Dim subcadena As String = txtERegistroPatronal.Text.Substring(3, 5)
            ' The empty Then branch leaves the matrícula box as it is for the one full register
            ' and the three listed codes. Every other register clears its error, makes it
            ' optional, empties it and disables it, and nothing in this method enables it again.
            If txtERegistroPatronal.Text = "01051129102" Or subcadena = "99995" Or subcadena = "99996" Or subcadena = "99998" Then
            Else
                txtEMatricula.ep.SetError(Me.txtEMatricula, Nothing)
                txtEMatricula.Requerido = False
                txtEMatricula.Clear()
                txtEMatricula.Enabled = False
            End If
        End If
    End Sub

#End Region


    Private Sub validaFechasInscripcion(ByVal fechaInscripcion As Date, ByVal cuantasSalas As Integer, ByVal ultimoMesInscrito As String, ByVal fechaCierre As Date, ByVal fechaNacimiento As Date, ByVal fechaErrorInscripcion As Date, ByVal mesLimiteSalaInscrito As String, ByVal fechaLimiteCorreccion As Date)
        ' When the enrollment date equals the error date, a single room whose last enrolled month
        ' equals the limit month falls back to the normal closing check. Otherwise the date group
        ' opens only if closing falls before the correction limit, and then the earliest date
        ' allowed is the birth date.
        If Date.Compare(fechaInscripcion, fechaErrorInscripcion) = 0 Then
            If cuantasSalas = 1 And ultimoMesInscrito = mesLimiteSalaInscrito Then
                gbSFechaSolicitud.Enabled = validaFechaInscripcionConCierre(fechaInscripcion, fechaCierre, fechaNacimiento)
            Else
                If Date.Compare(fechaCierre, fechaLimiteCorreccion) < 0 Then
                    gbSFechaSolicitud.Enabled = True
                    Me.dtSFechaInscripcion.MinDate = fechaNacimiento
                Else
                    gbSFechaSolicitud.Enabled = False
                End If
            End If
        Else
            gbSFechaSolicitud.Enabled = validaFechaInscripcionConCierre(fechaInscripcion, fechaCierre, fechaNacimiento)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when enrollment is later than the closing date, and then sets the earliest
    ''' selectable date to whichever is later: the birth date, or the day after closing. Closing on
    ''' the 10th and a birth on the 5th give the 11th; a birth on the 15th gives the 15th.
    ''' </summary>
    Private Function validaFechaInscripcionConCierre(ByVal fechaInscripcion As Date, ByVal fechaCierre As Date, ByVal fechaNacimiento As Date) As Boolean
        If Date.Compare(fechaInscripcion, fechaCierre) > 0 Then
            If Date.Compare(fechaNacimiento, fechaCierre) > 0 Then
                Me.dtSFechaInscripcion.MinDate = fechaNacimiento
            Else
                Me.dtSFechaInscripcion.MinDate = fechaCierre.AddDays(1)
            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Determina si todos los documentos han sido entregados para finalizar el tramite y sin ningun otro error
    ''' </summary>
    ''' <remarks></remarks>
    Public Function DocumentosCompletos(ByRef str As String, ByVal listaDocumentos As List(Of DocumentoDto), ByVal listaPersonasAutorizadas As List(Of PersonaAutorizadaDto)) As Boolean
        ' The ByRef text collects every blocking message, and the result is True only when it
        ' stays empty.
        str = ""
        Dim bOK As Boolean = False
        ' Any entry left in the document list, even one, adds the pending-documents message.
        If listaDocumentos.Count <> 0 Then
            str = "Debe de marcar todos los documentos entregados para inscribir al niño" & vbCrLf
        End If

        If listaPersonasAutorizadas.Count = 0 Then
            str += "Debe dar de alta por lo menos a una persona autorizada." & vbCrLf
        End If

        ' Repeats the right-to-service rules used when the tutor is loaded, using the state that
        ' ObtenerAsegurado left in VerificarDerecho and CveMovSindo. Code 2 with a discharge date
        ' of today or later, and codes 0 and 1, add nothing.
        If VerificarDerecho = True Then
            str += "Ejecute el proceso de certificación de derechos."
        Else
            If CveMovSindo = 3 Then
                str += "NO TIENE DERECHO AL SERVICIO"
            ElseIf CveMovSindo = 2 Then
                If dtAFechaBajaSINDO.Value.Date < Now.Date Then
                    str += "NO TIENE DERECHO AL SERVICIO"
                End If
            ElseIf CveMovSindo = 1 Or CveMovSindo = 0 Then

            Else
                str += "TIPO DE MOVIMENTO DESCONOCIDO, EJECUTE NUEVAMENTE EL PROCESO DE CERTIFICACION DE VIGENCIA DE DERECHO"
            End If
        End If

        If str = "" Then
            bOK = True
        End If
        Return bOK
    End Function

    Public Function ExisteAsegurado() As Boolean
        Dim bCapturado As Boolean = False

        Dim asegurado As AseguradoDto = New AseguradoDto
        Dim empresaasegurado As EmpresaAseguradoDto = New EmpresaAseguradoDto
        ' The NSS is sent exactly as typed, without trimming.
        asegurado.sNSS = txtANSS.Text

        Dim command As InscripcionExisteAseguradoCmd = New InscripcionExisteAseguradoCmd(asegurado)
        dc = command.Execute()
        ' Any message from the command goes to the error or validation form and makes the method
        ' return False, the same result as an NSS with no record.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                Call dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Obtener Tutor :", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Obtener Tutor :", dc)
            End If
        Else
            asegurado = command.GetResultAsegurado
            If Not asegurado Is Nothing Then
                bCapturado = True
            End If
        End If

        Return bCapturado
    End Function

#Region "REDIBUJA CONTROLES"
    ''' <summary>
    ''' The fingerprint reader is deactivated on every close path, including closes that do not come
    ''' through the form's own buttons.
    ''' </summary>
    Private Sub frmAcciones_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DesactivarLectorHuella()
    End Sub
    Public Sub VisibleControles()
        ' Estado 2 shows all six revaluation controls. Estado 1 with a revaluation on record shows
        ' only the date pair, and every other state hides all six.
        If Me.Estado = 2 Then
            lblFechaRevaloracion.Visible = True
            dtpFechaRevaloracion.Visible = True
            lblDiasRevaloracion.Visible = True
            txtDiasRevaloracion.Visible = True
            lblPersonaAutorizoRevaloracion.Visible = True
            txtPersonaAutorizoRevaloracion.Visible = True
        Else
            If Me.bTieneRevaloracion = True And Me.Estado = 1 Then
                lblFechaRevaloracion.Visible = True
                dtpFechaRevaloracion.Visible = True
            Else
                lblFechaRevaloracion.Visible = False
                dtpFechaRevaloracion.Visible = False
            End If
            lblDiasRevaloracion.Visible = False
            txtDiasRevaloracion.Visible = False
            lblPersonaAutorizoRevaloracion.Visible = False
            txtPersonaAutorizoRevaloracion.Visible = False
        End If
    End Sub
#End Region

    Private Sub frmAcciones_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pbEstadoHuella.Image = ilEstadoHuella.Images(0)
        txtEstadoLector.Text = "Lector de huella no habilitado."

        dgvSSolicitudes.AutoGenerateColumns = False
        dgvHuella.AutoGenerateColumns = False
        EstatusAsegurado = Estado
        CargarSolicitudes()
        Me.HabilitarControles(0)
        CargarSalaCBox()
        CargarTurnoCBox()
        CargarDelegacionCBox()
        CargarUnidadMedicaCBox()
        CargarEntidadFederativaCBox()
        CargarEstadoCivilCBox()
        CargarParentescoCBox()
        ' The municipality combos are filled from the selected state of their entity combos, so
        ' they must load after CargarEntidadFederativaCBox.
        CargarMunicipioCBox(Me.cbEMunicipio, Me.cbEEntidadFederativa.SelectedValue)
        CargarMunicipioCBox(Me.cbAMunicipio, Me.cbAEntidadFederativa.SelectedValue)
        cboMano.SelectedIndex = 0
        cboDedo.SelectedIndex = 0
        ' The age and room are calculated once during load. With no birth date the Today fallback
        ' is used, so a room is selected only if the command reports a registered one.
        CambiarEdad()
        TabEnabled(False)
        btnLimpiar.Enabled = False
        btnAceptar.Enabled = False
        pnBotonesHuella.Enabled = False
        gbHuellaDigital.Enabled = False
        btnEliminarHuella.Enabled = False
        btnModificarHuella.Enabled = False
        VisibleControles()
        ''OPCIONES SECUNDARIAS
        If Constants.gsCveEsquema = "Y" Then chkDiscapacidad.Visible = True
        CargarMotivoCancelacionCBox()

        ' This runs after CambiarEdad, so that call saw btnAgregar in its earlier state; global
        ' statuses 5 and 1 then lock the add and status-change buttons.
        If {5, 1}.Contains(Constants.iCveEstatus) Then
            Me.btnAgregar.Enabled = False
            Me.btnCambioEstado.Enabled = False
        End If

    End Sub

#Region "BUSCAFOLIOPENDIENTE"
    Private Sub btnBuscaFolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscaFolio.Click
        Dim frmBuscafolio As New frmBuscaFolioPendiente
        frmBuscafolio.CveEstatus = Estado
        ' Status 3 also passes 5 as a second status, so the search can cover both.
        If Estado = 3 Then
            frmBuscafolio.CveEstatus2 = 5
        End If
        frmBuscafolio.Owner = Me
        frmBuscafolio.ShowDialog()
        ' After the modal dialog closes the consultation runs again, reusing this click's sender
        ' and arguments.
        btnConsultar_Click(sender, e)
    End Sub
#End Region

End Class
