' Option Compare Text makes the = comparisons of button captions below case-insensitive. This
' partial frmAcciones class loads requests into a grid by status, loads a child's fingerprint
' records, switches controls on and off by status and process, and looks up a request by folio to
' fill the form. Every lookup runs a command, stores the returned collection in the shared form
' field dc, and reads results only when dc is empty; any entry sends the user to the error form if
' fatal, otherwise to the validation form. ChecarFolio drives most of the flow: it queries the
' request, then calls CargaDatosExamenMedico, CambiarEdad, ObtenerAsegurado and CargarHuellas in
' that order. HabilitarControles depends on the form-level Estado value set elsewhere on the form.
Option Compare Text

Imports BELDETOR.Framework.Util.Constants
Imports IxdeVio.AbstractForm
Imports BELDETOR.Command.Consultar_Datos
Imports BELDETOR.Command.Huella_Digital
Imports BELDETOR.Command.Inscripcion
Imports BELDETOR.Command.Solicitudes
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Dto.HuellaDigital

Imports BELDETOR.Framework.Util
Imports System.Collections.Generic
Imports BELDETOR.Framework.Exceptions


Partial Public Class frmAcciones
    Inherits IxdeVio.AbstractForm

    ''' <summary>
    ''' The status to search for comes from the caption of btnCambioEstado, and the same status then
    ''' decides which grid columns are shown and bound.
    ''' </summary>
    Public Sub CargarSolicitudes()
        Dim solicitudFilter As New SolicitudExtendedDto
        Dim lista As New List(Of SolicitudExtendedDto)
        ' "&Tramitar" gives status 1 and "&Inscribir" gives 2. Any other caption, including an
        ' empty one, gives 3.
        If btnCambioEstado.Text = "&Tramitar" Then
            solicitudFilter.iCveEstatus = 1
        ElseIf btnCambioEstado.Text = "&Inscribir" Then
            solicitudFilter.iCveEstatus = 2
        Else
            solicitudFilter.iCveEstatus = 3
        End If
        Dim cmd As New InscripcionBuscarSolicitudInsTramPenCmd(solicitudFilter)
        ' dc is shared form state and is overwritten here. A non-empty collection means the
        ' command reported problems, not that it found data.
        dc = cmd.Execute()


        ' When dc has entries the grid is not rebound, so it keeps whatever it showed before.
        ' Fatal entries are sorted by severity before the error form is shown.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Cargar Solicitudes :", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Cargar Solicitudes :", dc)
            End If
        Else
            lista = cmd.GetResult
            Dim dt As DataTable

            ' The list is turned into a DataTable before binding. CargarHuellas, by contrast,
            ' binds its list directly.
            dt = ListToTable(Of SolicitudExtendedDto).ListToDatatable(lista)

            ' Columns are bound by position, so the designer's column order must match these
            ' indexes: 0 folio, 1 internet folio, 2 tutor type, 3 name, 4 CURP.
            dgvSSolicitudes.Columns(0).DataPropertyName = "sFolio"
            dgvSSolicitudes.Columns(1).DataPropertyName = "sFolioInternet"
            dgvSSolicitudes.Columns(2).DataPropertyName = "sTipoTutor"
            dgvSSolicitudes.Columns(3).DataPropertyName = "sNombre"
            dgvSSolicitudes.Columns(4).DataPropertyName = "sCURPNIno"

            ' Column 5, the room description, is shown and bound for statuses 1 and 2 and hidden
            ' for status 3.
            If solicitudFilter.iCveEstatus = 1 Then
                dgvSSolicitudes.Columns(5).Visible = True
                dgvSSolicitudes.Columns(5).DataPropertyName = "sDescripcionSala"
            ElseIf solicitudFilter.iCveEstatus = 2 Then
                dgvSSolicitudes.Columns(5).Visible = True
                dgvSSolicitudes.Columns(5).DataPropertyName = "sDescripcionSala"
            ElseIf solicitudFilter.iCveEstatus = 3 Then
                dgvSSolicitudes.Columns(5).Visible = False
            End If


            ' Visibility persists between calls, so each branch sets both date columns explicitly.
            ' Status 1 hides both, status 2 shows only the processing date in column 7, and status
            ' 3 shows the inscription date in column 6 and the processing date in column 7.
            If solicitudFilter.iCveEstatus = 1 Then
                dgvSSolicitudes.Columns(6).Visible = False
                dgvSSolicitudes.Columns(7).Visible = False

            ElseIf solicitudFilter.iCveEstatus = 2 Then
                dgvSSolicitudes.Columns(6).Visible = False
                dgvSSolicitudes.Columns(7).Visible = True
                dgvSSolicitudes.Columns(7).DataPropertyName = "dFechaTramite"

            ElseIf solicitudFilter.iCveEstatus = 3 Then
                dgvSSolicitudes.Columns(6).Visible = True
                dgvSSolicitudes.Columns(6).DataPropertyName = "dFechaInscripcion"
                dgvSSolicitudes.Columns(7).Visible = True
                dgvSSolicitudes.Columns(7).DataPropertyName = "dFechaTramite"

            End If
            dgvSSolicitudes.Columns(8).DataPropertyName = "dFechaEmision"
            dgvSSolicitudes.Columns(9).DataPropertyName = "sObservaciones"
            ' The binding names are set before DataSource, so the new table binds to the updated
            ' columns.
            dgvSSolicitudes.DataSource = dt

            dgvSSolicitudes.Refresh()

            ' After a successful load the requests tab is brought to the front.
            tcAcciones.SelectedTab = tbSolicitudes
        End If
    End Sub

    ''' <summary>
    ''' Looks up fingerprint records by the CURP currently typed in txtACURP and binds them to
    ''' dgvHuella.
    ''' </summary>
    Public Sub CargarHuellas()
        Dim HDfilterInscripcion As New HDDigitalHuellaExtendedDto
        Dim lista As New List(Of HDDigitalHuellaExtendedDto)
        HDfilterInscripcion.sCURP = txtACURP.Text
        Dim cmd As New HDBuscarHuellaCurpCmd(HDfilterInscripcion)
        dc = cmd.Execute()

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Cargar Huellas :", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Cargar Huellas :", dc)
            End If
        Else
            ' The list is bound directly with no DataTable conversion, again by column index.
            lista = cmd.GetResultHuella

            dgvHuella.Columns(0).DataPropertyName = "iAccionRegistro"
            dgvHuella.Columns(1).DataPropertyName = "cCURP"
            dgvHuella.Columns(2).DataPropertyName = "bHuella"
            dgvHuella.Columns(3).DataPropertyName = "dFecRegistro"
            dgvHuella.Columns(4).DataPropertyName = "iMano"
            dgvHuella.Columns(5).DataPropertyName = "iDedo"
            dgvHuella.Columns(6).DataPropertyName = "sDescMano"
            dgvHuella.Columns(7).DataPropertyName = "sDescDedo"
            dgvHuella.DataSource = lista
            dgvHuella.Refresh()

            ' With no rows, modify and delete are disabled. When rows exist this method leaves
            ' those buttons in whatever state they already had.
            If dgvHuella.RowCount = 0 Then
                btnModificarHuella.Enabled = False
                btnEliminarHuella.Enabled = False
            End If
            ' Only a count of exactly 10 rows disables btnAceptarHuella. Any other count leaves it
            ' unchanged.
            If dgvHuella.RowCount = 10 Then
                btnAceptarHuella.Enabled = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Enables or disables the child, insured, employer, observations and request-date sections
    ''' together with one flag.
    ''' </summary>
    Public Sub TabEnabled(Enabled As Boolean)
        gbNino.Enabled = Enabled
        tbAsegurado.Enabled = Enabled
        tbEmpresaAsegurado.Enabled = Enabled
        gbSObservaciones.Enabled = Enabled
        gbSFechaSolicitud.Enabled = Enabled
    End Sub

    ''' <summary>
    ''' Branches first on the form-level Estado (1, 2 or 3) and then on Proceso (0 modify, 1 status
    ''' change, 2 inscribe). btnLimpiar is disabled up front and enabled again only for Estado 1
    ''' with Proceso 0. Any other Estado changes nothing but btnLimpiar.
    ''' </summary>
    Public Sub HabilitarControles(Proceso As Integer)
        btnLimpiar.Enabled = False
        Select Case Estado
            Case 1  'Por tramitar
                pnNDatosTramite.Visible = False
                pnNTurno.Visible = False
                gbASINDO.Visible = False
                gbACertificacionDerecho.Visible = False
                chkNPeriodoAdaptacion.Visible = False
                gbSFechaSolicitud.Visible = False

                ' gbSFechaSolicitud was hidden just above, so it comes back only for Proceso 0 or
                ' 1. Any other Proceso value leaves it and the pending panel as they were.
                Select Case Proceso
                    Case 0 ' Modificar
                        pnNDatosPendiente.Visible = True
                        btnLimpiar.Enabled = True
                        gbSFechaSolicitud.Visible = True

                    Case 1 ' Cambio de estatus
                        pnNDatosPendiente.Visible = True
                        gbSFechaSolicitud.Visible = True
                End Select

                cbNSalaInicial.Enabled = False
                cbNSalaInicial.Visible = False
                lblNSalaInicial.Visible = False
            ' Estado 2 shows the processing and pending panels, the rights certification and the
            ' medical exam buttons. It also always disables btnAgregar, whatever the Proceso.
            Case 2  'Por inscribir


                pnNDatosTramite.Visible = True
                pnNDatosPendiente.Visible = True
                gbASINDO.Visible = False
                gbACertificacionDerecho.Visible = True
                chkNPeriodoAdaptacion.Visible = True
                pnNTurno.Visible = False
                btnNFormatoExamenMedico.Visible = True
                btnNExamenMedico.Visible = True
                btnAgregar.Enabled = False

                Select Case Proceso
                    Case 0 'Modificar
                        btnCambioEstado.Enabled = False
                        gbSObservaciones.Visible = False
                        pnNTurno.Visible = False

                        gbSFechaSolicitud.Visible = False
                        pnSFechaInscripcion.Visible = False

                    Case 1 'Cambio de estado
                        ' * Sólo que venga de pendiente podra cambiar el estado * '
                        If {5, 1}.Contains(BELDETOR.Framework.Util.Constants.iCveEstatus) Then
                            ' This reads the shared Constants.iCveEstatus, not the form's Estado.
                            ' Values 5 and 1 disable the button, and any other value enables it.
                            btnCambioEstado.Enabled = False
                        Else
                            btnCambioEstado.Enabled = True
                        End If
                        gbSObservaciones.Visible = True
                        gbSFechaSolicitud.Visible = True
                        dtSFechaInscripcion.Enabled = True

                        pnSFechaLimite.Enabled = False
                        pnSFechaNotificacion.Enabled = False
                        pnSFechaInscripcion.Visible = False

                    ' Proceso 2 reveals the shift panel and the inscription-date panel and locks
                    ' the notification and limit dates.
                    Case 2 'inscribir

                        btnCambioEstado.Enabled = False
                        gbSObservaciones.Visible = True
                        pnNTurno.Visible = True

                        pnSFechaInscripcion.Visible = True
                        pnSFechaNotificacion.Enabled = False
                        pnSFechaLimite.Enabled = False

                End Select

                cbNSalaInicial.Enabled = False
                cbNSalaInicial.Visible = False
                lblNSalaInicial.Visible = False

                chkDiscapacidad.Enabled = False
                cbNSalaActual.Enabled = False
            ' Estado 3 always disables status change and delete. Proceso 0 adds nothing, and
            ' Proceso 1 shows the request dates with only the inscription date editable.
            Case 3
                pnNDatosTramite.Visible = True
                pnNDatosPendiente.Visible = True
                btnNExamenMedico.Visible = True
                btnNFormatoExamenMedico.Visible = True
                btnNDocsEntregados.Visible = False
                gbSFechaSolicitud.Visible = False
                gbASINDO.Visible = True
                gbACertificacionDerecho.Visible = True
                chkNPeriodoAdaptacion.Visible = True
                pnNTurno.Visible = True
                btnCambioEstado.Enabled = False
                btnEliminar.Enabled = False
                Select Case Proceso
                    Case 0 'Modificar

                    Case 1 'Cambio de estatus
                        gbSFechaSolicitud.Visible = True
                        dtSFechaInscripcion.Enabled = True
                        pnSFechaNotificacion.Enabled = False
                        pnSFechaLimite.Enabled = False
                        dtSFechaPlatica.Enabled = False
                        chkDiscapacidad.Enabled = False
                        cbNSalaActual.Enabled = False
                        cbNSalaInicial.Enabled = False

                End Select
        End Select

    End Sub

    ''' <summary>
    ''' The result is declared without a type, so it is Object. Callers get False for a bad folio
    ''' length and True after a full load, and Nothing when the command reports errors or an
    ''' exception is caught.
    ''' </summary>
    Public Function ChecarFolio()
        Try
            ' The internet folio is cleared first so a failed lookup does not leave the previous
            ' request's value on screen.
            txtFolioInternet.Text = ""
            ' The folio must be exactly 12 characters. Characters 7–8 become the year and 9–12 the
            ' folio; for example, "XXXXXX231234" gives Anio "2023" and Folio "1234".
            If txtFolio.Text.Length <> 12 Then
                MsgBox("Folio Inválido", MsgBoxStyle.Information, "Solicitudes")
                ChecarFolio = False
                Exit Function
            Else
                Folio = txtFolio.Text.Substring(8, 4)
                Anio = "20" & txtFolio.Text.Substring(6, 2)
                Dim objnino As NinoDto 'DATOS DEL NIÑO
                Dim objsala As SalaNinoDto 'SALA
                Dim cmdSolicitud As BELDETOR.Command.Inscripcion.InscripcionBuscarSolicitudCmd
                Dim solicitudfilter As New BELDETOR.Dto.Inscripcion.SolicitudExtendedDto
                Dim fechaUltimaBaja As Nullable(Of Date)
                Dim fechaOrientacionInicialUltimaSolicitud As Nullable(Of Date)

                solicitudfilter.sCveDelegacion = gsCveDelegacion
                solicitudfilter.sNumeroUnidad = gsCveNumeroUnidad
                solicitudfilter.sFolio = Folio
                solicitudfilter.siAnio = Anio
                ' The request is searched by the form's status. For status 3 a second status, 5,
                ' is also passed, and otherwise the second status is cleared.
                solicitudfilter.iCveEstatus = estado
                Select Case estado
                    Case 3
                        solicitudfilter.iCveEstatus2 = 5
                    Case Else
                        solicitudfilter.iCveEstatus2 = Nothing
                End Select
                cmdSolicitud = New BELDETOR.Command.Inscripcion.InscripcionBuscarSolicitudCmd(solicitudfilter)
                dc = cmdSolicitud.Execute()
                If dc.Count > 0 Then
                    If ErrorHandler.HasFatalErrors(dc) Then
                        dc.OrderBySeverity()
                        RedirectToErrorForm("Solicitudes", "- Checar Folio :", dc)
                    Else
                        RedirectToValidationForm("Solicitudes", "- Checar Folio :", dc)
                    End If
                Else
                    Dim lista As New List(Of BELDETOR.Dto.Inscripcion.SolicitudExtendedDto)
                    ' Only the first request is used. An empty list makes lista(0) throw, which is
                    ' caught below and shown as a message.
                    lista = cmdSolicitud.GetResultSolicitud()

                    CargaDatosExamenMedico()

                    txtSObservaciones.Text = lista(0).sObservaciones
                    txtFolioInternet.Text = lista(0).sFolioInternet

                    'SOLICITUD
                    If lista(0).dFechaEmision.GetValueOrDefault() = Nothing Then
                        txtSFechaEmision.Text = ""
                        dtSFechaNotificacion.Text = ""
                    Else
                        txtSFechaEmision.Text = lista(0).dFechaEmision
                        dtSFechaNotificacion.Value = lista(0).dFechaEmision
                    End If

                    ' Processing dates in or before 1900 are treated as absent, and the limit date
                    ' is then left untouched.
                    If lista(0).dFechaTramite IsNot Nothing AndAlso lista(0).dFechaTramite.Value.Year > 1900 Then
                        dtnFechaTramite.Value = lista(0).dFechaTramite.Value.Date 'para comparar
                        FechaTramiteSolicitud = lista(0).dFechaTramite.Value.Date
                        Dim Fecha As New List(Of Date)
                        Dim Fecha1 As Date
                        Dim Fecha2 As Date
                        ' The first limit candidate is offset by weekday: Mon/Tue/Wed/Sun +9 days,
                        ' Thu/Fri +11, Sat +10. Each lands on a weekday; for example, a Monday
                        ' gives the Wednesday of the next week and a Thursday gives the Monday
                        ' after next.
                        Select Case lista(0).dFechaTramite.Value.DayOfWeek
                            Case DayOfWeek.Monday, DayOfWeek.Tuesday,
                                 DayOfWeek.Wednesday, DayOfWeek.Sunday
                                Fecha1 = lista(0).dFechaTramite.Value.AddDays(9)
                            Case DayOfWeek.Thursday, DayOfWeek.Friday
                                Fecha1 = lista(0).dFechaTramite.Value.AddDays(11)
                            Case DayOfWeek.Saturday
                                Fecha1 = lista(0).dFechaTramite.Value.AddDays(10)
                        End Select
                        Fecha.Add(Fecha1)
                        If lista(0).dFechaExamenNoRequisitado IsNot Nothing Then
                            FechaExamenNoRequisitado = lista(0).dFechaExamenNoRequisitado.Value.Date
                            ' The exam-date offset is chosen by the weekday of the processing date
                            ' but added to the unfulfilled-exam date: Sun and Mon–Thu +7, Fri +9,
                            ' Sat +8.
                            Select Case lista(0).dFechaTramite.Value.DayOfWeek
                                Case DayOfWeek.Monday, DayOfWeek.Tuesday, DayOfWeek.Sunday,
                                     DayOfWeek.Wednesday, DayOfWeek.Thursday
                                    Fecha2 = lista(0).dFechaExamenNoRequisitado.Value.AddDays(7)
                                Case DayOfWeek.Friday
                                    Fecha2 = lista(0).dFechaExamenNoRequisitado.Value.AddDays(9)
                                Case DayOfWeek.Saturday
                                    Fecha2 = lista(0).dFechaExamenNoRequisitado.Value.AddDays(8)
                            End Select
                            Fecha.Add(Fecha2)
                        Else
                            FechaExamenNoRequisitado = Nothing
                        End If
                        ' The limit date is the later of the candidates. Without an
                        ' unfulfilled-exam date it is simply the processing-based one.
                        dtSFechaLimite.Value = Fecha.Max.Date
                    End If

                    fechaUltimaBaja = cmdSolicitud.GetResultFechaUltimaBajaNino()
                    ' The flag is reset on every lookup so an earlier child's value does not carry
                    ' over.
                    bajaMenorA30dias = False
                    'Esta variable la utiliza el sistema para sugerir la fecha de orientación inicial
                    fechaOrientacionInicialUltimaSolicitud = cmdSolicitud.GetResultFechaOrientacionInicialUltimaSolicitudNino()

                    If fechaUltimaBaja.HasValue Then
                        ' A last drop at most 30 days before the processing date sets the flag.
                        ' For example, a drop on the 1st and processing on the 25th gives 24 days.
                        ' A drop after the processing date gives a negative count and also sets
                        ' it.
                        If DateDiff(DateInterval.Day, fechaUltimaBaja.Value, lista(0).dFechaTramite.Value) <= 30 Then
                            bajaMenorA30dias = True
                        End If
                    End If

                    ' String.Contains is an ordinal, case-sensitive check and is not affected by
                    ' Option Compare. With the Inscribir caption and a recent drop, the previous
                    ' request's orientation date is reused; otherwise the request's own date is
                    ' used, or the field is blanked.
                    If btnCambioEstado.Text.Contains("Inscribir") Then
                        If bajaMenorA30dias Then
                            dtSFechaPlatica.Value = fechaOrientacionInicialUltimaSolicitud.Value
                        Else
                            If lista(0).dFechaOrientacionInicial.GetValueOrDefault() = Nothing Then
                                dtSFechaPlatica.Text = ""
                            Else
                                dtSFechaPlatica.Value = lista(0).dFechaOrientacionInicial
                            End If
                        End If
                    Else
                        If lista(0).dFechaOrientacionInicial.GetValueOrDefault() = Nothing Then
                            dtSFechaPlatica.Text = ""
                        Else
                            dtSFechaPlatica.Value = lista(0).dFechaOrientacionInicial
                        End If
                    End If

                    'NIÑO
                    objnino = New NinoDto
                    ' The freshly created NinoDto is replaced by the command's result, which may
                    ' be Nothing.
                    objnino = cmdSolicitud.GetResultNino
                    If objnino IsNot Nothing Then
                        txtNCURP.Text = objnino.sCURPNino
                        txtNApellidoPaterno.Text = objnino.sApellidoPaterno.Trim()
                        txtNApellidoMaterno.Text = objnino.sApellidoMaterno.Trim()
                        txtNNombre.Text = objnino.sNombre.Trim()
                        lblNombreMenor.Text = txtNApellidoPaterno.Text + " " + txtNApellidoMaterno.Text + " " + txtNNombre.Text + " "
                        sFechaNacimientoCambiarEdad = objnino.dFechaNacimiento
                        dtNFechaNacimiento.Text = objnino.dFechaNacimiento
                        ' The birth date from the DTO is overwritten by one built from CURP
                        ' characters 5–10, rearranged as day/month/year and parsed by CDate under
                        ' the current culture. For example, "050317" in those positions yields
                        ' "17/03/05".
                        dtNFechaNacimiento.Value = CDate(Mid(Trim(txtNCURP.Text), 9, 2) & "/" & Mid(Trim(txtNCURP.Text), 7, 2) & "/" & Mid(Trim(txtNCURP.Text), 5, 2))
                        ' MinDate is lowered before the inscription date is assigned so older
                        ' dates are not rejected by the picker.
                        dtSFechaInscripcion.MinDate = New Date(1981, 1, 1)
                        If objnino.dFechaInscripcion.GetValueOrDefault() = Nothing Then
                            dtSFechaInscripcion.Text = ""
                        Else
                            dtSFechaInscripcion.Value = objnino.dFechaInscripcion
                        End If

                        'SE AGREGO DEBIDO AL CAMBIO DE LAS RC01-07 YA QUE AHORA LAS VERSIONES ANTERORES YA NO TIENES ESTE CAMPO
                        chkDiscapacidad.Checked = lista(0).bDiscapacidad
                        cveNumeroSalaDiscapacidad = lista(0).sCveNumeroSalaDiscapacidad

                        CambiarEdad()

                        ' A gender code of "M" checks the Femenino radio button. Any other code
                        ' checks Masculino.
                        If objnino.sGenero = "M" Then
                            rbNFemenino.Checked = True
                        Else
                            rbNMasculino.Checked = True
                        End If


                    End If
                    'SALA
                    objsala = New SalaNinoDto
                    Dim Salas As New List(Of SalaNinoExtendedDto)

                    ' The shift combo is reset to its first item before any room data is applied.
                    cbNTurno.SelectedIndex = 0
                    objsala = cmdSolicitud.GetResultSalaNino
                    ' Room and shift are only restored for a child who already has an inscription
                    ' date.
                    If objnino.dFechaInscripcion IsNot Nothing Then

                        If chkDiscapacidad.Checked = True Then
                            If objsala IsNot Nothing Then
                                ' For a child with a disability the flag starts True and is
                                ' cleared only if the child's room is found among cbNSalaActual's
                                ' items. It stays True only when that room is missing from the
                                ' list.
                                menorDicapacidadConBajaEnMesActual = True
                                For Each item As SalaExtendedDto In cbNSalaActual.Items
                                    If item.sCveNumeroSala = objsala.sCveNumeroSala Then
                                        cbNSalaActual.SelectedItem = item
                                        menorDicapacidadConBajaEnMesActual = False
                                    End If
                                Next
                                cbNTurno.SelectedValue = objsala.sCveTurno
                            Else 'SE AGREGO 03/04/2012
                                menorDicapacidadConBajaEnMesActual = False
                            End If
                        Else
                            If objsala IsNot Nothing Then
                                ' Without a disability the room is selected by value rather than
                                ' by scanning the items.
                                cbNSalaActual.SelectedValue = objsala.sCveNumeroSala
                                cbNTurno.SelectedValue = objsala.sCveTurno

                            End If
                        End If

                        ' In status 3 the first-room list is bound to cbNSalaInicial. The
                        ' command's ActivaSalaInicial decides whether it can be edited.
                        If Estado = 3 Then
                            Salas = cmdSolicitud.GetResultPrimerSalaNinoIncrito
                            cbNSalaInicial.ValueMember = "sCveNumeroSala"
                            cbNSalaInicial.DisplayMember = "sDescripcion"
                            cbNSalaInicial.DataSource = Salas
                            If cmdSolicitud.ActivaSalaInicial Then
                                cbNSalaInicial.Enabled = True
                            Else
                                cbNSalaInicial.Enabled = False
                                lblNSalaInicial.Enabled = False
                            End If
                        End If
                    End If

                    'ASEGURADO
                    txtANSS.Text = objnino.sNSS
                    ' The insured section is filled from the child's NSS.
                    ObtenerAsegurado(objnino.sNSS)

                    ' -------Huella ------'
                    CargarHuellas()
                    pnBotonesHuella.Enabled = True
                    gbHuellaDigital.Enabled = True

                    ChecarFolio = True
                End If
            End If
        Catch ex As Exception
            ' Any exception ends the lookup with only a message box, and the function result stays
            ' Nothing.
            MsgBox("Ocurrió un error al obtener los datos del niño. " & ex.Message)
        End Try
    End Function


End Class
