' Records justifications for a child's days, either over a date range or for one preset day, and
' reports how the save went. On load it fills the shift and room combo boxes from lookup commands.
' The user picks a child through the frmBuscaNino dialog, which triggers a name lookup by CURP,
' and Aceptar validates the dates and submits a CtrlPobAgregarJustificacionCmd. Callers set the
' text fields and call setParametros before the form loads, because Load and both buttons depend
' on those values and on which editors are visible. Option Compare Text makes the string
' comparisons here case-insensitive.
Option Compare Text

Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Util
Imports BELDETOR.Dto
Imports System.Reflection.MethodInfo
Imports BELDETOR.Command.Agenda
Imports BELDETOR.Command
Imports BELDETOR.Dto.AgendaMedica
Imports BELDETOR.Command.AgendaMedica
Imports BELDETOR.Framework
Imports BELDETOR.Command.Inscripcion
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Command.ControlPoblacion
Imports BELDETOR.Command.Expediente

Public Class frmJustificacionDetalle
    Inherits AbstractForm
    Dim isNuevo As Boolean
    Dim sala As String
    ''' <summary>
    ''' Line feed that puts each listed date on its own line in the result message.
    ''' </summary>
    Dim sSalto As String = Chr(10)
    ''' <summary>
    ''' 1 when the form opened without a CURP, so a range from the date pickers is sent; 2 when a
    ''' CURP was preset, so only the single date in txtFechaDe is sent.
    ''' </summary>
    Dim caso As Short

    ''' <summary>
    ''' Fetches the rooms for the configured unit and delegation. If the inherited dc collection
    ''' holds any message, it redirects to the error form for fatal messages or the validation form
    ''' otherwise, and the combo stays empty. The preselected room comes from txtCveSala, so
    ''' setCveSala must run before Load.
    ''' </summary>
    Private Sub CargarSalasCBox()
        Dim salaExt As New SalaExtendedDto()
        Dim buscarSalaCmd As New InscripcionBuscarSalaCmd(salaExt)
        Dim cbxSalas As New List(Of SalaExtendedDto)
        salaExt.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
        salaExt.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion
        dc = buscarSalaCmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Agregar Justificación", "- Cargar Salas :", dc)
            Else
                RedirectToValidationForm("Agregar Justificación", "- Cargar Salas :", dc)
            End If
        Else
            cbxSalas = buscarSalaCmd.GetResult()
            cbSala.ValueMember = "sCveNumeroSala"
            cbSala.DisplayMember = "sDescripcion"
            cbSala.DataSource = cbxSalas
            ' Matches against sCveNumeroSala; a key with no matching room leaves nothing selected.
            cbSala.SelectedValue = txtCveSala.Text
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the room load, but no filter is set on the TurnoDto, so all
    ''' shifts the command returns are listed.
    ''' </summary>
    Private Sub CargarTurnosCBox()
        Dim turno As New TurnoDto
        Dim buscarTurnoCmd As New InscripcionBuscarTurnoCmd(turno)
        Dim cbxTurnos As New List(Of TurnoDto)
        dc = buscarTurnoCmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Agregar Justificación", "- Cargar Turno :", dc)
            Else
                RedirectToValidationForm("Agregar Justificación", "- Cargar Turno :", dc)
            End If
        Else
            cbxTurnos = buscarTurnoCmd.GetResult()
            cbTurno.ValueMember = "sCveTurno"
            cbTurno.DisplayMember = "sDescripcion"
            cbTurno.DataSource = cbxTurnos
        End If
    End Sub

    ''' <summary>
    ''' True shows the combo boxes and date picker and enables the room group; false shows the
    ''' read-only text boxes filled by setSala, setTurno and setFecha. Later code tells the two
    ''' modes apart by dtFechaDe.Visible.
    ''' </summary>
    Public Sub setParametros(ByVal isNuevo As Boolean)
        gbSala.Enabled = isNuevo
        txtSala.Visible = Not (isNuevo)
        txtFechaDe.Visible = Not (isNuevo)
        txtTurno.Visible = Not (isNuevo)
        cbSala.Visible = isNuevo
        cbTurno.Visible = isNuevo
        dtFechaDe.Visible = isNuevo
    End Sub
    Public Sub setCveSala(ByVal cve As String)
        txtCveSala.Text = cve
    End Sub
    Public Sub setTurno(ByVal turno As String)
        txtTurno.Text = turno
    End Sub

    Public Sub setSala(ByVal salaLocal As String)
        txtSala.Text = salaLocal
    End Sub

    Public Sub setFecha(ByVal fecha As String)
        txtFechaDe.Text = fecha
    End Sub
    Public Sub setCurp(ByVal curp As String)
        txtCurp.Text = curp
    End Sub
    Public Sub setNombre(ByVal nombre As String)
        txtNombre.Text = nombre
    End Sub
    Public Sub setObservaciones(ByVal observaciones As String)
        txtObservaciones.Text = observaciones
    End Sub
    Public Sub setIsNuevo(ByVal nuevo As Boolean)
        isNuevo = nuevo
    End Sub

    ''' <summary>
    ''' Looks up the child by the trimmed CURP and shows the name as paternal surname, maternal
    ''' surname, then given name, each trimmed and joined by single spaces. Any message in dc is
    ''' sent to the error or validation form, and the name is left unchanged.
    ''' </summary>
    Private Sub CargarDatosNino()
        Dim NinoBuscaExpediente As New NinoDto
        Dim nino As New NinoDto
        NinoBuscaExpediente.sCURPNino = Me.txtCurp.Text.Trim
        Dim ExpBuscaNinoCmd As New ExpBuscarNinoCmd(NinoBuscaExpediente)

        dc = ExpBuscaNinoCmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Agregar Justificación", "- Cargar Datos Niño :", dc)
            Else
                RedirectToValidationForm("Agregar Justificación", "- Cargar Datos Niño :", dc)
            End If
        Else
            nino = ExpBuscaNinoCmd.GetResult()
            txtNombre.Text = nino.sApellidoPaterno.Trim + " " + nino.sApellidoMaterno.Trim + " " + nino.sNombre.Trim
        End If

    End Sub

    ''' <summary>
    ''' Shifts load before rooms, and the room load needs txtCveSala already set. caso is fixed here
    ''' from whether a CURP was preset, and it does not change later even if the user picks another
    ''' child.
    ''' </summary>
    Private Sub frmJustificacionDetalle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargarTurnosCBox()
        CargarSalasCBox()
        sala = txtCveSala.Text
        If txtCurp.Text.Length > 0 Then
            caso = 2
        Else
            caso = 1
        End If


    End Sub

    Private Sub btnBuscarNino_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBuscarNino.Click
        ' Clearing first means that if the dialog closes without a pick, txtCurp stays blank and
        ' no lookup runs.
        txtCurp.Clear()
        txtNombre.Clear()
        Dim frmBuscaNino As New frmBuscaNino()
        If dtFechaDe.Visible Then
            ' Year followed by the zero-padded month, so a March date gives the year then "03",
            ' six characters in all. The "0#" format leaves month 11 as "11".
            frmBuscaNino.MesIngreso = Year(CDate(dtFechaDe.Text)) & Month(CDate(dtFechaDe.Text)).ToString("0#")
        Else
            frmBuscaNino.MesIngreso = Year(CDate(txtFechaDe.Text)) & Month(CDate(txtFechaDe.Text)).ToString("0#")
        End If
        frmBuscaNino.sala = cbSala.SelectedValue
        ' Stores the selected room for the dialog. In read-only mode this is still whatever the
        ' hidden combo selected.
        sala = cbSala.SelectedValue
        frmBuscaNino.Owner = Me
        frmBuscaNino.ShowDialog()
        ' txtCurp is checked after the dialog closes, and the name lookup runs only if it now
        ' holds a CURP.
        If Trim(txtCurp.Text) <> "" Then
            CargarDatosNino()
        End If

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAceptar.Click
        Dim sValidacion As New TextValidator

        Dim sMsg As String = sValidacion.HayErrores(Me)

        ' A non-blank validator message stops the save with no further prompt here.
        If sMsg.Trim <> "" Then

            Exit Sub

        End If


        If Me.txtCurp.Text.Trim <> "" Then
            ' The range checks only apply when the date pickers are shown, that is, in new mode.
            If Me.dtFechaDe.Visible Then
                If dtFechaHasta.Value < dtFechaDe.Value Then
                    MsgBox("¡La fecha final debe ser mayor a la fecha inicial!", MsgBoxStyle.Exclamation, "Agregar Justificación")
                    Exit Sub

                End If
                ' DateDiff counts month boundaries crossed, not elapsed time. From the 1st of
                ' January to the 31st of March gives 2 and is allowed, but from the 31st of
                ' January to the 1st of April gives 3 and is rejected.
                If DateDiff(DateInterval.Month, dtFechaDe.Value, dtFechaHasta.Value) > 2 Then
                    MsgBox("Las justificaciones pueden ser hasta dos meses, favor de dar de baja al niño", MsgBoxStyle.Exclamation, "Agregar Justificación")
                    Exit Sub
                End If
            End If
            Dim justificacion As New JustificacionExtendedDto
            Dim listaAsistencias As New List(Of AsistenciaDto)
            Dim listaJustificacionesError As New List(Of JustificacionDto)
            Dim listaJustificacionesExito As New List(Of JustificacionDto)

            ' Flags whether the request came from the editable mode.
            justificacion.bRegistrada = dtFechaDe.Visible


            ' caso and the visible editors are set independently. In caso 2, dFechaHasta is left
            ' unset and only the single day is sent.
            If caso = 1 Then
                justificacion.sCURPNino = txtCurp.Text
                justificacion.sObservaciones = Me.txtObservaciones.Text
                justificacion.dFecha = CDate(Me.dtFechaDe.Text)
                justificacion.dFechaHasta = CDate(Me.dtFechaHasta.Text)
            Else
                justificacion.sCURPNino = txtCurp.Text
                justificacion.sObservaciones = Me.txtObservaciones.Text
                justificacion.dFecha = CDate(Me.txtFechaDe.Text)
            End If


            Dim agregaJustificacionCmd As New CtrlPobAgregarJustificacionCmd(justificacion)

            dc = agregaJustificacionCmd.Execute()
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Agregar Justificación", "- Agregar Justificacion :", dc)
                Else
                    RedirectToValidationForm("Agregar Justificación", "- Agregar Justificacion :", dc)
                End If
            Else
                ' A True result blocks the save. The message names the month of the end date, or of
                ' the single edited day in caso 2, in the current culture.
                If agregaJustificacionCmd.GetResultMensaje() Then
                    MsgBox("No se pueden registrar las justificaciones debido a que no ha registrado cambios de sala para: " & Format(If(caso = 1, dtFechaHasta.Value, CDate(Me.txtFechaDe.Text)), "MMMM"), MsgBoxStyle.Exclamation, "Agregar Justificación")
                    Exit Sub
                End If
                ' 1 returns per-day lists for new justifications, and 2 means an existing one was
                ' updated. Any other value shows nothing and leaves the form open.
                Select Case agregaJustificacionCmd.GetResultTipoJustificacion()
                    Case 1
                        Dim mensajeAsistencias, asistencias, mensajeExistentes, existentes, mensajeRegistradas, registradas As String
                        mensajeAsistencias = ""
                        asistencias = ""
                        mensajeExistentes = ""
                        existentes = ""
                        mensajeRegistradas = ""
                        registradas = ""
                        listaAsistencias = agregaJustificacionCmd.GetResultAsistencias()
                        listaJustificacionesError = agregaJustificacionCmd.GetResultJustificaciones()
                        listaJustificacionesExito = agregaJustificacionCmd.GetResultExitoJustificaciones()

                        If listaAsistencias.Count > 0 Then
                            For Each asistencia As AsistenciaDto In listaAsistencias
                                ' Dates are written in the current culture's short format.
                                asistencias = asistencias & asistencia.dFecha.Value.ToShortDateString & sSalto
                            Next
                            mensajeAsistencias = "No se puede registrar la justificación para los siguientes días, debido a que el niño ya cuenta con un registro de asistencia." & sSalto & asistencias & sSalto
                        End If


                        If listaJustificacionesError.Count > 0 Then
                            For Each justificacionError As JustificacionDto In listaJustificacionesError
                                existentes = existentes & justificacionError.dFecha.Value.ToShortDateString & sSalto
                            Next
                            mensajeExistentes = "Los siguientes días ya estan Justificados" & sSalto & existentes & sSalto
                        End If

                        If listaJustificacionesExito.Count > 0 Then
                            For Each justificacionExito As JustificacionDto In listaJustificacionesExito
                                registradas = registradas & justificacionExito.dFecha.Value.ToShortDateString & sSalto
                            Next
                            mensajeRegistradas = "Los siguientes días se Justificaron satisfactoriamente" & sSalto & registradas & sSalto
                        End If
                        ' If all three lists came back empty, no message is shown and the form
                        ' stays open for another try.
                        If mensajeAsistencias = "" And mensajeExistentes = "" And registradas = "" Then
                            Exit Sub
                        End If
                        ' Sections appear in a fixed order: attendance conflicts,
                        ' already-justified days, then successes. The form closes even when only
                        ' some days were saved.
                        MsgBox(mensajeAsistencias & mensajeExistentes & mensajeRegistradas, MsgBoxStyle.Information, "Agregar Justificación")
                        Me.Close()

                    Case 2
                        MsgBox("Se actualizó la justificación", MsgBoxStyle.Information, "Agregar Justificación")
                        Me.Close()

                End Select


            End If
        Else
            ' Reached only when no child has been chosen. Nothing is sent to the command.
            MsgBox("Seleccione un niño inscrito para la fecha y la sala seleccionada.", MsgBoxStyle.Information, "Agregar Justificación")

        End If
    End Sub

    ''' <summary>
    ''' Closes without saving anything.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

End Class
