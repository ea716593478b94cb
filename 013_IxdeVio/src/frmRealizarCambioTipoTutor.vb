' Switches the tutor on a childcare request between insured (Asegurado) and scholarship holder
' (Becario DRARONO). On load it splits the folio into a year and a number, fetches the request and
' fills the labels, which also sets the target tutor type and which inputs are enabled and
' required. Accept checks the required fields, confirms the new NSS or matricula is not held by
' another tutor, asks yes/no, opens a folio confirmation dialog and then runs the change command.
' Every service call works the same way: if Execute reports any messages, the user goes to an
' error or validation form and the call returns its default value instead of a result.
Option Compare Text

Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Dto

Public Class frmRealizarCambioTipoTutor
    ''' <summary>
    ''' Must be set before the form loads. Load reads characters 7 to 12, so it needs at least 12
    ''' characters, and those characters must be digits.
    ''' </summary>
    Public Folio As String
    ''' <summary>
    ''' Reset to False before each confirmation dialog. The change runs only if the field is True
    ''' once that dialog closes.
    ''' </summary>
    Public folioConfirmado As Boolean
    ''' <summary>
    ''' Target type chosen by MostrarDatosSolicitud: 1 means Asegurado, 2 means Becario. It stays 0
    ''' if the request is not found, and then Accept reaches neither change branch.
    ''' </summary>
    Dim NuevoTipoTutor As Integer
    Dim ActualNssTutor As String

    Private Sub frmRealizarCambioTipoTutor_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Two-digit year plus 2000, with the number taken from the next four characters. For
        ' example, if characters 7 to 8 are "23" and 9 to 12 are "0045", anio becomes 2023 and
        ' numFolio becomes 45.
        Dim anio As Integer = 2000 + Convert.ToInt32(Folio.Substring(6, 2))
        Dim numFolio As Integer = Convert.ToInt32(Folio.Substring(8, 4))

        'Buscar la Solicitud
        Dim solicitud As SolicitudExtendedDto = ObtenerSolicitud(anio, numFolio)
        ' Nothing means ObtenerSolicitud already redirected to an error or validation form. The
        ' labels stay empty and no target type is set.
        If solicitud Is Nothing Then
            Return
        End If

        MostrarDatosSolicitud(solicitud)

    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        ' Owner is converted implicitly to the parent list form. Calling its Load handler again
        ' refreshes that list before this form closes.
        Dim parent As frmCambioTipoTutor = Owner
        parent.frmCambioTipoTutor_Load(sender, e)
        Close()

    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        ' Each missing field gets its own message before this returns.
        If ValidarCamposRequeridos(NuevoTipoTutor) = False Then
            Return

        End If

        Dim validador = New TextValidator()

        Dim errores As String = validador.HayErrores(Me)
        errores = validador.HayErrores(Me)
        If errores.Trim() <> "" Then
            MsgBox(errores)
            Return
        End If

        ' NSS path: change a Becario into an Asegurado. It uses the NSS, Registro Patronal and
        ' Razón Social inputs.
        If NuevoTipoTutor = 1 Then

            Dim nvoNssTutor As String = txtDRNss.Text.Trim()

            'Buscar si ya existe el NSS en otro asegurado
            Dim existeNss As Boolean = VerificarExisteNssAseguradoGuarderia(nvoNssTutor)
            ' Execute's messages were already shown by the verify call. In that case existeNss is
            ' just the default False and cannot be trusted, so the method stops here instead of
            ' treating the NSS as free.
            If dc.Count > 0 Then
                Return
            End If

            ' The new NSS must not already belong to another tutor in the guardería. If the check
            ' reports messages instead, the change stops before the confirmation.
            If existeNss = False Then

                Dim result As DialogResult = MessageBox.Show("¿Desea cambiar a Asegurado?", "Cambio de Asegurado a Becario DRARONO", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If result = DialogResult.Yes Then

                    ' Cleared first so that a confirmation from an earlier attempt cannot let this
                    ' change run.
                    folioConfirmado = False

                    Dim formFolio = New frmConfirmarFolioCambioTipoTutor()
                    formFolio.folioParam = Folio
                    formFolio.Owner = Me
                    formFolio.ShowDialog()

                    If folioConfirmado Then
                        Dim nvoRegistroPatronal As String = txtDRRegistroPatronal.Text.Trim()
                        Dim nvaRazonSocial As String = txtDRRazonSocial.Text.Trim()

                        Dim resultadoProceso As String = CambiaBecarioAAsegurado(ActualNssTutor, nvoNssTutor, nvoRegistroPatronal, nvaRazonSocial)

                        ' An empty or Nothing result counts as failure. Command messages lead to a
                        ' redirect and also leave the result as Nothing.
                        If String.IsNullOrEmpty(resultadoProceso) Then
                            MsgBox("Ocurrió un error en el proceso", MsgBoxStyle.Critical, "Cambio de Becario DRARONO a Asegurado")
                        Else
                            MsgBox(resultadoProceso, MsgBoxStyle.Information, "Cambio de Becario DRARONO a Asegurado")

                        End If

                    End If
                End If

            Else
                MsgBox("El NSS está asociado a otro tutor.", MsgBoxStyle.Exclamation, "Cambio de Asegurado a Becario DRARONO")

            End If
        Else

            ' Matricula path: change an Asegurado into a Becario. Registro Patronal is not sent
            ' here.
            If NuevoTipoTutor = 2 Then
                Dim nvaMatricula As String = txtDRMatricula.Text.Trim()

                'Buscar si ya existe una matricula 
                Dim existeMatricula As Boolean = VerificarExisteMatriculaBecarioGuarderia(nvaMatricula)
                If dc.Count > 0 Then
                    Return
                End If

                ' A matricula already held by another tutor stops the change. As with the NSS
                ' check, messages from the service also stop it.
                If existeMatricula = False Then

                    Dim result As DialogResult = MessageBox.Show("¿Desea cambiar a Becario DRARONO?", "Cambio de Asegurado a Becario DRARONO", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                    If result = DialogResult.Yes Then

                        folioConfirmado = False

                        Dim formFolio = New frmConfirmarFolioCambioTipoTutor()
                        formFolio.folioParam = Folio
                        formFolio.Owner = Me
                        formFolio.ShowDialog()

                        If folioConfirmado Then
                            Dim nvaRazonSocial As String = txtDRRazonSocial.Text.Trim()

                            Dim resultadoProceso As String = CambiarAseguradoABecario(ActualNssTutor, nvaMatricula, nvaRazonSocial)

                            If String.IsNullOrEmpty(resultadoProceso) Then
                                MsgBox("Ocurrió un error en el proceso", MsgBoxStyle.Critical, "Cambio de Asegurado a Becario DRARONO")
                            Else
                                MsgBox(resultadoProceso, MsgBoxStyle.Information, "Cambio de Asegurado a Becario DRARONO")

                            End If

                        End If
                    End If

                Else
                    MsgBox("La Matrícula está asociada a otro tutor.", MsgBoxStyle.Exclamation, "Cambio de Asegurado a Becario DRARONO")

                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the request only when Execute reports no messages. Fatal messages are sorted by
    ''' severity and sent to the error form. Other messages go to the validation form. In both of
    ''' those cases it returns Nothing.
    ''' </summary>
    Private Function ObtenerSolicitud(anio As Integer, folio As Integer) As SolicitudExtendedDto

        Dim retValue As SolicitudExtendedDto


        Dim cmd = New BELDETOR.Command.Expediente.CambioTipoTutor.ExpBuscarSolicitudCambioTipoTutorCmd(anio, folio)

        dc = cmd.Execute()

        If dc.Count > 0 Then

            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Realizar Cambio de Tipo Tutor", "- Cargar Solicitud :", dc)
            Else
                RedirectToValidationForm("Realizar Cambio de Tipo Tutor", "- Cargar Solicitud :", dc)
            End If

        Else
            retValue = cmd.GetResult()

        End If

        Return retValue

    End Function

    ''' <summary>
    ''' Returns False both when the matricula is free and when Execute reports messages. The caller
    ''' must check the command messages before trusting False.
    ''' </summary>
    Private Function VerificarExisteMatriculaBecarioGuarderia(matricula As String) As Boolean

        Dim retValue As Boolean


        Dim cmd = New BELDETOR.Command.Expediente.CambioTipoTutor.ExpVerificarExisteMatriculaBecarioGuarderiaCmd(matricula)

        dc = cmd.Execute()

        If dc.Count > 0 Then

            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Realizar Cambio de Tipo Tutor", "- Verificar si existe la matricula en otro tutor en la guardería. :", dc)
            Else
                RedirectToValidationForm("Realizar Cambio de Tipo Tutor", "- Verificar si existe la matricula en otro tutor en la guardería :", dc)
            End If

        Else
            retValue = cmd.GetResult()

        End If

        Return retValue

    End Function

    'Cambio de Asegurado a Becario DRARONO
    Private Function CambiarAseguradoABecario(actualNssTutor As String, nuevaMatricula As String, nuevaRazonSocial As String) As String

        Dim retValue As String


        Dim cmd = New IxdeVio.Web.Service.Proxy.CambioTipoTutor.CambiarAseguradoABecarioDRARONOCmd(actualNssTutor, nuevaMatricula, nuevaRazonSocial)

        dc = cmd.Execute()

        If dc.Count > 0 Then

            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Realizar Cambio de Tipo Tutor", "- Realizar Cambio de Asegurado a Becario DRARONO :", dc)
            Else
                RedirectToValidationForm("Realizar Cambio de Tipo Tutor", "- Realizar Cambio de Asegurado a Becario DRARONO :", dc)
            End If

        Else
            retValue = cmd.GetResult()

        End If

        Return retValue

    End Function

    'Cambio de Becario a Asegurado
    Private Function VerificarExisteNssAseguradoGuarderia(nss As String) As Boolean

        Dim retValue As Boolean


        Dim cmd = New BELDETOR.Command.Expediente.CambioTipoTutor.ExpVerificarExisteNssAseguradoGuarderiaCmd(nss)

        dc = cmd.Execute()

        If dc.Count > 0 Then

            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Realizar Cambio de Tipo Tutor", "- Verificar si existe el NSS en otro asegurado en la guardería. :", dc)
            Else
                RedirectToValidationForm("Realizar Cambio de Tipo Tutor", "- Verificar si existe el NSS en otro asegurado en la guardería :", dc)
            End If

        Else
            retValue = cmd.GetResult()

        End If

        Return retValue

    End Function

    ''' <summary>
    ''' Sends both the current NSS and the new NSS. The current one comes from the loaded request,
    ''' not from user input.
    ''' </summary>
    Private Function CambiaBecarioAAsegurado(actualNssTutor As String, nuevoNssTutor As String, nuevoRegistroPatronal As String, nuevaRazonSocial As String) As String

        Dim retValue As String


        Dim cmd = New IxdeVio.Web.Service.Proxy.CambioTipoTutor.CambiarBecarioIMSSAAseguradoCmd(actualNssTutor, nuevoNssTutor, nuevoRegistroPatronal, nuevaRazonSocial)

        dc = cmd.Execute()

        If dc.Count > 0 Then

            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Realizar Cambio de Tipo Tutor", "- Realizar Cambio de Becario DRARONO a Asegurado :", dc)
            Else
                RedirectToValidationForm("Realizar Cambio de Tipo Tutor", "- Realizar Cambio de Becario DRARONO a Asegurado :", dc)
            End If

        Else
            retValue = cmd.GetResult()

        End If

        Return retValue

    End Function

    ''' <summary>
    ''' Needs dFechaInscripcion to hold a value, because .Value is read without a check.
    ''' </summary>
    Sub MostrarDatosSolicitud(solicitud As SolicitudExtendedDto)

        Dim actualTipoTutor As Integer = solicitud.iTipoTutor

        lblDNMostrarNombre.Text = solicitud.sNombre
        lblDNMostrarCurp.Text = solicitud.sCURPNino
        lblDNMostrarFechaInscripcion.Text = solicitud.dFechaInscripcion.Value.ToShortDateString()
        lblDNMostrarSalaAtencion.Text = solicitud.sDescripcionSala
        lblDNMostrarFolio.Text = Folio

        lblDTMostrarNombre.Text = solicitud.sNombreAsegurado
        ' Stored for the change commands, which find the tutor by the NSS it has before the
        ' change.
        ActualNssTutor = solicitud.sNSS
        lblDTMostrarCurp.Text = solicitud.sCURPAsegurado

        ' Only type 1 maps to the Becario target. Any other stored type, including unexpected
        ' values, makes the target Asegurado.
        If actualTipoTutor = 1 Then

            lblDTMostrarTipoTutor.Text = "Asegurado"
            lblDRMostrarNuevoTipoTutor.Text = "Tutor Becario DRARONO"
            NuevoTipoTutor = 2
            ' Only the inputs the target type needs are enabled and marked required. Registro
            ' Patronal is needed only when the target is Asegurado.
            txtDRNss.Requerido = False
            txtDRNss.Enabled = False
            txtDRMatricula.Requerido = True
            txtDRMatricula.Enabled = True
            txtDRRegistroPatronal.Requerido = False
            txtDRRegistroPatronal.Enabled = False

        Else
            lblDTMostrarTipoTutor.Text = "Becario DRARONO"
            lblDRMostrarNuevoTipoTutor.Text = "Tutor Asegurado"
            NuevoTipoTutor = 1
            txtDRNss.Requerido = True
            txtDRNss.Enabled = True
            txtDRMatricula.Requerido = False
            txtDRMatricula.Enabled = False
            txtDRRegistroPatronal.Requerido = True
            txtDRRegistroPatronal.Enabled = True

        End If


    End Sub

    ''' <summary>
    ''' Returns a Boolean as Object. Any type other than 1 is checked as the Becario case. Razón
    ''' Social is required for both types, and every missing field shows its own message instead of
    ''' stopping at the first.
    ''' </summary>
    Function ValidarCamposRequeridos(nuevoTipoTutor As Integer) As Object

        Dim valido As Boolean = True

        If nuevoTipoTutor = 1 Then
            If txtDRNss.Text.Trim() = "" Then
                MsgBox("Se requiere el NSS", MsgBoxStyle.Exclamation, "Cambio de Tipo de Tutor")
                valido = False
            End If

            If txtDRRegistroPatronal.Text.Trim() = "" Then
                MsgBox("Se requiere el Registro Patronal", MsgBoxStyle.Exclamation, "Cambio de Tipo de Tutor")
                valido = False
            End If
        Else
            If txtDRMatricula.Text.Trim() = "" Then
                MsgBox("Se requiere la Matricula", MsgBoxStyle.Exclamation, "Cambio de Tipo de Tutor")
                valido = False
            End If
        End If

        If txtDRRazonSocial.Text.Trim() = "" Then
            MsgBox("Se requiere la Razón Social", MsgBoxStyle.Exclamation, "Cambio de Tipo de Tutor")
            valido = False
        End If

        Return valido
    End Function


End Class
