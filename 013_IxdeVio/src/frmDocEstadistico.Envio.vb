' Drives the monthly statistical submission form: picking the certificate file, limiting the
' report month, and running the send. The Load handler fills the grid and caches unit data in form
' fields through Buscadatos. The send button starts EnvioDocumentos. It validates the inputs and
' the certificate, and for a suspension it runs the cancel, sync and email commands first. It then
' executes the main send command, whose events report back through MuestraMensajes. Every command
' result lands in the shared dc field, and any entry in it stops the flow at that step. Option
' Compare Text makes the string comparisons below case-insensitive.
Option Compare Text

Imports System.Threading

Partial Public Class frmDocEstadistico
    Inherits IxdeVio.AbstractForm


    Public Sub setNomPersona(ByVal value As String)
        Me.nomPersona = value
    End Sub

    Private Sub btnExaminarCertificado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExaminarCertificado.Click
        ' Both the dialog name and the text box are cleared first, so a cancelled dialog yields an
        ' empty FileName instead of the previous choice.
        OFDSUA.FileName = ""
        tbArchivoCertificado.Text = ""
        OFDSUA.Filter = "Certificado Digital (*.cer) | *.cer"
        OFDSUA.ShowDialog()
        tbArchivoCertificado.Text = OFDSUA.FileName
        ' On cancel the box falls back to "C:\", the same default that Limpia sets.
        If tbArchivoCertificado.Text = "" Then
            tbArchivoCertificado.Text = "C:\"
        End If
    End Sub

    'Salir
    Private Sub btsalir_Click(sender As System.Object, e As System.EventArgs) Handles btsalir.Click
        Me.Close()
    End Sub

    Private Sub frmDocEstadistico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid is loaded before Buscadatos fills the cached unit fields, and ordinary send is
        ' then preselected so a type is always chosen on first use.
        CargaGrid()
        Buscadatos()
        Me.rbnEnvioOrdinario.Checked = True
    End Sub

    Private Sub Limpia()
        ' After the 28th the picker is pinned to day 1 of the current month, a day that exists in
        ' every month. The value is built from a day/month/year string and converted implicitly to
        ' a Date.
        If (Date.Now.Day > 28) Then
            Me.dtMes.Value = "01" & "/" & Month(Date.Now) & "/" & Year(Date.Now)
        Else
            Me.dtMes.Value = DateAndTime.Now.Date()
        End If

        Me.tbArchivoCertificado.Text = "C:\"
        Me.tbPwdCertificado.Text = ""
    End Sub

    Private Sub dtMes_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtMes.ValueChanged
        ' Enforces a month between 2005 and the current month. For a past year only the 2005 floor
        ' applies. A future year, or a later month of this year, resets the value to today.
        ' Setting Value here raises ValueChanged again, and the second pass passes these checks.
        If (Year(Me.dtMes.Value) < Date.Now.Year) Then
            If (Year(Me.dtMes.Value) < 2005) Then
                MsgBox("El año no puede ser menor al 2005")
                Me.dtMes.Value = Date.Now
            End If
        Else
            If (Year(Me.dtMes.Value) > Date.Now.Year) Then
                MsgBox("El año no puede ser mayor al año corriente")
                Me.dtMes.Value = Date.Now
            Else
                If (Month(Me.dtMes.Value) > Date.Now.Month) Then
                    MsgBox("El mes no puede ser mayor al mes corriente")
                    Me.dtMes.Value = Date.Now
                End If
            End If
        End If
        ' The day-1 pinning again depends on today's day, not the picked one. On the 30th, picking
        ' any allowed month stores day 1 of that month; before the 29th the picked day is kept.
        If (Date.Now.Day > 28) Then
            Me.dtMes.Value = "01" & "/" & Month(Me.dtMes.Value) & "/" & Year(Me.dtMes.Value)
        End If
    End Sub

    Private Sub btEnvia_Click(sender As System.Object, e As System.EventArgs) Handles btEnvia.Click
        ' Both buttons are turned back on at the end of the successful path, or otherwise through
        ' incializaEnvio on the early exits.
        btEnvia.Enabled = False
        btsalir.Enabled = False
        ' The send is started from its own thread and runs on the form's thread. Both buttons are
        ' disabled first so neither can be used while it runs.
        Dim esHilo As New Thread(New ThreadStart(Sub() Me.Invoke(New ThreadStart(AddressOf EnvioDocumentos))))
        esHilo.Start()
    End Sub

    Private Sub EnvioDocumentos()
        Try
            ' Checks run in a fixed order and stop at the first failure: certificate path, key
            ' path, password, RFC, certificate dates, then the key password. Only the first
            ' problem is reported.
            If (tbArchivoCertificado.Text.Trim = "") Then
                MsgBox("Seleccione un archivo de Certificado Digital", MsgBoxStyle.Critical, "Aviso")
                incializaEnvio()
                Exit Sub
            End If
            If (tbArchivoLlavePrivada.Text.Trim = "") Then
                MsgBox("Seleccione un archivo de Llave Privada", MsgBoxStyle.Critical, "Aviso")
                incializaEnvio()
                Exit Sub
            End If
            If (tbPwdCertificado.Text.Trim = "") Then
                MsgBox("Teclee la contraseña del certificado digital", MsgBoxStyle.Critical, "Aviso")
                incializaEnvio()
                Exit Sub
            End If
            ' Only a length below 12 is rejected. An RFC of 13 characters passes.
            If (txtRFC.Text.Length < 12) Then
                MsgBox("El R.F.C. debe de ser de 12 caracteres", MsgBoxStyle.Critical, "Aviso")
                incializaEnvio()
                Exit Sub
            End If

            Dim cert As New BELDETOR.Framework.Cryptography.Cryptography

            ' The certificate start date must not be later than now, and its end date (next check)
            ' not earlier than now. Both dates are read with the path and password from the form.
            If (DateTime.Compare(cert.ValidSince(tbArchivoCertificado.Text, tbPwdCertificado.Text), DateTime.Now) > 0) Then
                MsgBox("El Certificado cuenta con una Fecha de Inicio de Vigencia posterior al día de hoy", MsgBoxStyle.Critical, "Aviso")
                incializaEnvio()
                Exit Sub
            End If

            If (DateTime.Compare(cert.ValidTo(tbArchivoCertificado.Text, tbPwdCertificado.Text), DateTime.Now) < 0) Then
                MsgBox("El Certificado cuenta con una Fecha de Fin de Vigencia anterior al día de hoy", MsgBoxStyle.Critical, "Aviso")
                incializaEnvio()
                Exit Sub
            End If

            ' The password is checked against the private key file, not the certificate file.
            If (Not cert.ValidPassword(tbArchivoLlavePrivada.Text, tbPwdCertificado.Text)) Then
                MsgBox("La Contraseña del Certificado Digital es Inválida", MsgBoxStyle.Critical, "Aviso")
                incializaEnvio()
                Exit Sub
            End If

            'R.F.C. AUN NO CRIPTOGRAFIADO

            'Opciones de Envio (Ordinario)    (Temporal) (Definitivo)
            'Ordinario ---> 01
            'Suspension Temporal ---> 02
            'Suspension Definitiva ---> 03 

            Dim Opcion_Envio_Temp_Definitiva As Int16

            ' The three type checks run in sequence, so if more than one were checked the later
            ' one would win: 3 over 2 over 1.
            If (Me.rbnEnvioOrdinario.Checked = False) And (Me.rbnSuspensionDefinitivo.Checked = False) And (Me.rbnSuspensionTemporaL.Checked = False) Then
                MsgBox("Favor de seleccionar un tipo de Envío.", MsgBoxStyle.Critical, "Aviso")
                incializaEnvio()
                Exit Sub
            Else
                If (Me.rbnEnvioOrdinario.Checked = True) Then
                    Opcion_Envio_Temp_Definitiva = 1
                End If
                If (Me.rbnSuspensionTemporaL.Checked = True) Then
                    Opcion_Envio_Temp_Definitiva = 2
                End If
                If (Me.rbnSuspensionDefinitivo.Checked = True) Then
                    Opcion_Envio_Temp_Definitiva = 3
                End If
            End If

            Dim envio As New BELDETOR.Dto.WebServices.EnvioDocumentoDto()

            '(Aqui si van los datos tales cuales a como estan en el Front)

            envio.sMesInfo = dtMes.Value.Year.ToString + dtMes.Value.Month.ToString.PadLeft(2, "0")
            envio.sRFC = txtRFC.Text
            envio.sPathCertificado = tbArchivoCertificado.Text
            envio.sPwdCertificado = tbPwdCertificado.Text
            envio.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
            envio.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion
            ' The movement type is fixed at "01" for every option. The chosen option travels
            ' separately as the second argument of the command.
            envio.sTipoMovimiento = "01"
            envio.sPathKey = tbArchivoLlavePrivada.Text

            Dim cmdDoc As New IxdeVio.Web.Service.Proxy.EnvioEstadistico.EnvioEstadisticoEnviarCmd(envio, Opcion_Envio_Temp_Definitiva)

            ' Handlers are attached before any command runs, so messages, progress, the
            ' daily-attendance calculation and signature-file creation are wired whichever branch
            ' follows. AvanceProgreso is raised by the object that GetInstancia returns, not by
            ' cmdDoc itself.
            AddHandler cmdDoc.MandaMensaje, AddressOf MuestraMensajes
            AddHandler cmdDoc.GetInstancia().AvanceProgreso, AddressOf ProgressEnvio
            AddHandler cmdDoc.CalcularPDA, AddressOf Main.Promedio_Diario_de_Asistencia
            AddHandler cmdDoc.CreaArchivo, AddressOf CreateArchivoFirma

            ' For either suspension the user must confirm the data removal. Answering No ends the
            ' send before anything has executed.
            If rbnSuspensionTemporaL.Checked = True Or rbnSuspensionDefinitivo.Checked = True Then
                If MsgBox("La información de la guardería será eliminada ¿Está seguro que desea continuar con el envío de la información?", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Aviso importante") = MsgBoxResult.Yes Then

                    'FASE 3. - Se realizan las actividades requeridas para el suspension definitiva, temporal
                    'FASE 3.1 - Cancelar las solicitudes de trámite e inscripto pendientes de dictamen

                    '---------Cancelar Solicitudes-------------------------------------
                    Dim hservicio As New BELDETOR.Dto.AsistenciaDto
                    hservicio.sMesIngreso = envio.sMesInfo

                    ' The chosen option (2 or 3) is passed to the cancel command, along with the
                    ' report month through hservicio.
                    Dim CancelaSoli As New BELDETOR.Command.Interfases.IntCancelaSolicitudesPendienteTramiteInscritoCmd(Opcion_Envio_Temp_Definitiva, hservicio)

                    dc = CancelaSoli.Execute()
                    ' Each suspension step uses the same rule: any entry in dc stops the send.
                    ' Fatal entries are ordered by severity and shown on the error form, and the
                    ' others on the validation form.
                    If dc.Count > 0 Then
                        If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                            dc.OrderBySeverity()
                            RedirectToErrorForm(" Envío Estadistico ", "- Cancelar Solicitudes :", dc)
                        Else
                            RedirectToValidationForm(" Envío Estadistico ", "- Cancelar Solicitudes :", dc)
                        End If
                        incializaEnvio()
                        Exit Sub
                    End If
                    '---------Fin Cancelar Solicitudes-------------------------------------

                    'FASE 3.2 - Gestionar el Inventario
                    'FASE 3.2.1 - Se realiza un intercambio de información con solución producción
                    '---------Sincroniza Bajas--------------------------------------------------
                    Dim syncBajas As New IxdeVio.Web.Service.Command.SincronizarBajasCmd(BELDETOR.Framework.Util.Constants.gsServerBELDETORSync)
                    ' The sync runs against the configured sync server only after the
                    ' cancellations succeeded, and before the email step reads the cancelled list.
                    dc = syncBajas.Execute()
                    If (dc.Count) > 0 Then
                        If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                            dc.OrderBySeverity()
                            RedirectToErrorForm("S I A G ", "- Sincroniza bajas :", dc)
                        Else
                            RedirectToValidationForm("S I A G", "- Sincroniza bajas :", dc)
                        End If
                        incializaEnvio()
                        Exit Sub
                    End If
                    '---------Fin Sincroniza Bajas----------------------------------------------------

                    'Para el siguiente proceso, se requiere una Lista de Solicitudes a Enviar al cliente. La cual proviene de la Fase 3.1

                    Dim lista As New List(Of BELDETOR.Dto.SolicitudDto)
                    ' The requests collected by the cancel command are taken from it after the
                    ' sync, and they become the recipients' data for the email step.
                    lista = CancelaSoli.GetListaSolicitudDto()


                    'FASE 4.1 - Se solicita al servidor BELDETOR_WEB el envío de los formatos adaptados a correo electrónico
                    '---------Envia correo--------------------------------------------------
                    Dim newTipoMovimiento As Integer = Convert.ToInt32(BELDETOR.Framework.Util.EnumTipoMovimientoGuarderia.SUSPENSIONDEFINITIVA)

                    ' The email command gets the definitive-suspension movement type for both
                    ' suspension options.
                    Dim enviaCorreoAseg As New IxdeVio.Web.Service.Command.EnviaCorreoSolicitudTramiteInscripcionCmd(newTipoMovimiento, lista)

                    dc = enviaCorreoAseg.Execute()

                    If (dc.Count) > 0 Then
                        If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                            dc.OrderBySeverity()
                            RedirectToErrorForm("S I A G ", "- Envía correos a asegurados :", dc)
                        Else
                            RedirectToValidationForm("S I A G", "- Envía correos a asegurados :", dc)
                        End If
                        incializaEnvio()
                        Exit Sub
                    End If
                    '---------Fin Envia correo--------------------------------------------------

                Else : incializaEnvio() : Exit Sub
                End If
            End If

            ' The main send runs for all three types. For a suspension it runs only after cancel,
            ' sync and email all returned an empty dc.
            dc = cmdDoc.Execute()
            If dc.Count > 0 Then
                If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                    incializaEnvio()
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Envio de Documentos", "- Reporte Estadístico y Lista Asistencia :", dc)
                Else
                    incializaEnvio()
                    RedirectToValidationForm("Envio de Documentos", "- Reporte Estadístico y Lista Asistencia :", dc)
                End If
                Exit Sub
            Else

                Dim rutaReciboEst As String

                ' The receipt path is read before GetResult is checked and feeds both report
                ' generators. When GetResult is False, no reports or success message follow, but
                ' the buttons and grid below are still refreshed.
                rutaReciboEst = cmdDoc.GetResultReciboEstadistico()
                If cmdDoc.GetResult() Then
                    Try
                        ' An OpenOffice spreadsheet association is preferred over Excel. The
                        ' attendance report below likewise prefers OpenOffice over Word.
                        If (OOoTools.IsAppInstalled("OpenOffice.org.xls")) Then
                            ReporteEstadistico_OO(rutaReciboEst, "")
                        ElseIf (OOoTools.IsAppInstalled("Excel.Application") Or OOoTools.IsAppInstalled(".xlsx")) Then
                            ReporteEstadistico(rutaReciboEst, "")
                        Else
                            MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "BELDETOR Reportes")
                        End If
                    Catch exc As Exception
                        MsgBox(exc.Message, MsgBoxStyle.Critical, Me.Text)
                    End Try
                    Try
                        If (OOoTools.IsAppInstalled("OpenOffice.org.doc")) Then
                            ImpresionReporteAsistencia_OO(rutaReciboEst, "")
                        ElseIf (OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx")) Then
                            ImpresionReporteAsistencia(rutaReciboEst, "")
                        Else
                            MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "BELDETOR Reportes")
                        End If
                    Catch exc As Exception
                        MsgBox(exc.Message, MsgBoxStyle.Critical, Me.Text)
                    End Try
                    MsgBox("Los envíos se realizaron satisfactoriamente", MsgBoxStyle.OkOnly, "Documentos Estadísticos")
                    incializaEnvio()
                End If
            End If
            btEnvia.Enabled = True
            btsalir.Enabled = True
            ' The grid is reloaded so it shows the state after the send.
            CargaGrid()

        Catch ex As Exception
            ' The exception is appended to whatever dc holds from the last executed command, so
            ' the error form can show earlier entries alongside it.
            Dim err As New BELDETOR.Framework.Exceptions.AbstractException(ex.Message)
            dc.Add(err)
            dc.OrderBySeverity()
            RedirectToErrorForm("Envío Estadistico", "- Envío Estadistico :", dc)
            incializaEnvio()
        End Try

    End Sub

    ''' <summary>
    ''' Callback for the command's MandaMensaje event. A True tipoMensaje is a status text for the
    ''' label. Refresh repaints the label at once, because the send occupies the form's thread and
    ''' it would not repaint otherwise.
    ''' </summary>
    Private Sub MuestraMensajes(ByVal mensaje As String, ByVal tipoMensaje As Boolean, ByVal opcion As MsgBoxStyle, ByRef resultado As Integer)
        If tipoMensaje Then
            Me.lblInfo.Text = mensaje
            Me.lblInfo.Refresh()
        Else : If (opcion = MsgBoxStyle.YesNo) Then
                Dim resp = MsgBox(mensaje, opcion, "Aviso")
                If resp = MsgBoxResult.No Then
                    resultado = 1
                End If
            Else : MsgBox(mensaje, opcion, "Aviso")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Declared without a return type, so it returns Object, and every path returns Nothing. It is
    ''' called for its side effect of caching the unit, delegation, director, unit type, document
    ''' type and nursery values in form fields.
    ''' </summary>
    Friend Function Buscadatos()
        Dim usuarioDto As New BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto
        Dim datosCmd As BELDETOR.Command.ControlPoblacion.CtrlPobDatosReporteCmd
        Dim lista As List(Of BELDETOR.Dto.ControlPoblacion.DatosReporteDto)

        usuarioDto.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
        usuarioDto.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion

        datosCmd = New BELDETOR.Command.ControlPoblacion.CtrlPobDatosReporteCmd(usuarioDto)
        dc = datosCmd.Execute
        ' Any dc entry leaves the cached fields as they were and only shows the error or
        ' validation form.
        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Reportes Control de Población", "- Busca Datos :", dc)
            Else
                RedirectToValidationForm("Reportes Control de Población", "- Busca Datos :", dc)
            End If
        Else
            lista = New System.Collections.Generic.List(Of BELDETOR.Dto.ControlPoblacion.DatosReporteDto)
            lista = datosCmd.GetRecogeDatos()

            ' An empty result also leaves the cached fields unchanged. Otherwise only the first
            ' row is used.
            If lista.Count = 0 Then
                Return Nothing
            End If

            uni = lista(0).sUnidad
            deleg = lista(0).sDelegacion
            directora = lista(0).sDirectora
            cveTipoUnidad = lista(0).sCveTipoUnidad

            CveTipoDocumento = lista(0).sCveTipoDocumento
            guarderia = lista(0).sGuarderia

        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the command's result only when dc comes back empty. Any error or validation entry
    ''' makes it return the default False after showing the matching form.
    ''' </summary>
    Function ValidaContinuidadServicio() As Boolean

        Dim result As Boolean

        Dim cmdDoc As New BELDETOR.Command.Inicio.InicioValidaContinuidadServicioCmd

        dc = cmdDoc.Execute()
        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Registro de Asistencia", "- Bloquear Fecha Asistencia :", dc)
            Else
                RedirectToValidationForm("Registro de Asistencia", "- Bloquear Fecha Asistencia :", dc)
            End If
        Else
            result = cmdDoc.GetResult()
        End If

        Return result

    End Function

End Class
