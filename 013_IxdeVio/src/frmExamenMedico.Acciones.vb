Option Compare Text

Imports BELDETOR.Dto
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Command.Inscripcion
Imports BELDETOR.Framework.Exceptions

''' <summary>
''' The exam form's start and buttons: the DTOs frmAcciones fills before showing it, the header of
''' the child (CargaDatosInicio), and Aceptar / Cancelar.
''' </summary>
Partial Public Class frmExamenMedico

    Public Sub New()
        InitializeComponent()
        SolicitudDto = New BELDETOR.Dto.SolicitudDto
        NinoDto = New BELDETOR.Dto.NinoDto
        BitacoraDto = New BELDETOR.Dto.BitacoraDto
        AseguradoDto = New BELDETOR.Dto.AseguradoDto
        SalaExtendedDto = New BELDETOR.Dto.SalaExtendedDto
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the form, then shows the child's and tutor's header (usp_ReadNinoUni) for the CURP
    ''' in txtCURPNino and loads the tutor's delegation's medical units.
    ''' </summary>
    Private Sub CargaDatosInicio()
        ClearForm()

        Dim examen As New ExamenMedicoDto
        examen.sCURPNino = txtCURPNino.Text
        Dim cmd As New InscripcionFormatoExamenMedicoCmd(examen)
        dc = cmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Examen Medico", "- Carga Datos :", dc)
            Else
                RedirectToValidationForm("Examen Medico", "- Carga Datos :", dc)
            End If
            Exit Sub
        End If
        Dim nino As NinoExtendedDto = cmd.GetResultNino()
        txtNombreMenor.Text = (nino.sNombreN & " " & nino.sApellidoPaternoN & " " & nino.sApellidoMaternoN).Trim
        txtNombreAsegurado.Text = (nino.sNombre & " " & nino.sApellidoPaterno & " " & nino.sApellidoMaterno).Trim
        txtNSSAsegurado.Text = nino.sNSS
        lblGuarderiaNumeroNombre.Text = BELDETOR.Framework.Util.Constants.gsCveEsquema & "-" & BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad & " " & BELDETOR.Framework.Util.Constants.gsDescUnidad
        lblDirectoraNombre.Text = nino.sDirectoraN
        lblAseguradoNombre.Text = txtNombreAsegurado.Text
        lblAseguradoNSS.Text = nino.sNSS
        lblUnidadMedicaNumero.Text = nino.sCveUnidadMedica & " " & nino.sNombreumN
        lblNinoNombre.Text = txtNombreMenor.Text
        lblNinoGenero.Text = nino.sGeneroN
        lblNinoCURP.Text = nino.sCURPNino
        If nino.dFechaNacimientoN <> Date.MinValue Then
            lblNinoFechaNacimiento.Text = nino.dFechaNacimientoN.ToShortDateString
            lblNinoEdad.Text = DateDiff(DateInterval.Month, nino.dFechaNacimientoN, Today) \ 12 & " años " & DateDiff(DateInterval.Month, nino.dFechaNacimientoN, Today) Mod 12 & " meses"
        End If

        Dim unidadMedica As New UnidadMedicaDto
        unidadMedica.sCveDelegacion = AseguradoDto.sCveDelegacion
        Dim cmdUnidades As New InscripcionBuscarUnidadMedicaCmd(unidadMedica)
        dc = cmdUnidades.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Examen Medico", "- Cargar Unidad Médica :", dc)
            Else
                RedirectToValidationForm("Examen Medico", "- Cargar Unidad Médica :", dc)
            End If
        Else
            cboMedicoUnidadMedica.ValueMember = "sCveUnidadMedica"
            cboMedicoUnidadMedica.DisplayMember = "sNombre"
            cboMedicoUnidadMedica.DataSource = cmdUnidades.GetResult()
            If AseguradoDto.sCveUnidadMedica IsNot Nothing Then cboMedicoUnidadMedica.SelectedValue = AseguradoDto.sCveUnidadMedica
        End If
    End Sub

    ''' <summary>
    ''' Saves the exam. For a request in process (EstadoFormularioAcciones 2) the saved exam then
    ''' decides the request: a child without permanent health conditions (apto) keeps it in process,
    ''' ready for Inscribir (CambiaEstatusSolicutud, without the cancellation values frmAcciones
    ''' sends along); one with them has the request cancelled and the room's place returned
    ''' (CancelaSolicitud). The doctor's name and medical unit are required, and the mother's age
    ''' and the perinatal weight must be numbers.
    ''' </summary>
    Private Sub btnAcepatar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAcepatar.Click
        lblRequerido_NombreMedico.Visible = (txtNombreMedico.Text.Trim = "")
        lblRequerido_MedicoUnidadMedica.Visible = (cboMedicoUnidadMedica.SelectedValue Is Nothing)
        lblRequerido_PesoPerinatal.Visible = Not IsNumeric(txtPesoPerinatal.Text)
        If txtNombreMedico.Text.Trim = "" Or cboMedicoUnidadMedica.SelectedValue Is Nothing Or Not IsNumeric(txtMadreEdad.Text) Or Not IsNumeric(txtPesoPerinatal.Text) Then
            MsgBox("Favor de capturar los campos obligatorios marcados con *.", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If

        _apto = Not rbCondicionesPermanentesSi.Checked
        RegistraExamenMedico()
        If dc.Count = 0 And EstadoFormularioAcciones = "2" Then
            If _apto Then
                SolicitudDto.iCveEstatus = EEstatus.Tramite
                SolicitudDto.dFechaCancelacion = Nothing
                SolicitudDto.iIdMotivoCancelacion = Nothing
                SolicitudDto.iIdMedioCancelacion = Nothing
                SolicitudDto.iCveEstatusAlCancelar = Nothing
                CambiaEstatusSolicutud()
            Else
                CancelaSolicitud()
            End If
        End If
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

End Class
