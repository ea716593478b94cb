' Menu and status-bar handlers for the main MDI window, plus helpers that query local commands and
' a remote coverage web service. Most handlers create a new form on each click and show it as an
' MDI child of this window, so repeated clicks open more windows; a few show modal dialogs
' instead. The command helpers share one pattern: they store the command's messages in the
' form-level dc field and send fatal messages to the error form and other messages to the
' validation form. They read the command's result only when dc is empty. Handlers that show long
' modal notices pause MainTimer and restore its earlier state afterwards, and Option Compare Text
' makes this file's string comparisons ignore case.
Option Compare Text

Imports System.Security.Permissions
Imports BELDETOR.Framework
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports BELDETOR.Command.Inicio
Imports BELDETOR.Command.Inscripcion
Imports System.Threading
Imports System.Security.Cryptography

Partial Public Class frmMain
    Inherits AbstractForm
#Region "Declaración de Variables"
    ''' <summary>
    ''' Receives the logged-in user's full name in opcPersRegistroHuella_Click; no other member in
    ''' this file reads or writes it.
    ''' </summary>
    Dim nombre As String

#End Region




#Region "Métodos Privados"

    ''' <summary>
    ''' The window is non-modal: the form is parented to this MDI window and Show returns at once,
    ''' so the handler ends while the child stays open.
    ''' </summary>
    Private Sub opcEvDReportes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcEvDReportes.Click
        Dim frmToLoad As New frmReporteEvaluacion
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opvEvDCapturaEvDAtrasadas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opvEvDCapturaEvDAtrasadas.Click
        Dim frmToLoad As New frmCapturaEvaluacionAtrasadas
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    ''' <summary>
    ''' The handler sets the caption rather than the form, and does so before Show so the child
    ''' first appears with that title.
    ''' </summary>
    Private Sub opcPersRegistro_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles opcPersRegistro.Click
        Dim frmToLoad As New frmAccionesPersonal
        frmToLoad.MdiParent = Me
        frmToLoad.Text = "Registro del Personal"
        frmToLoad.Show()
    End Sub

    Private Sub opcPersImpresionCV_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles opcPersImpresionCV.Click
        Dim frmToLoad As New frmImpresionCv
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcPersIndicadores_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles opcPersIndicadores.Click
        Dim frmToLoad As New frmReportesPersonal
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcSistAcceso_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles opcSistAcceso.Click
        Dim frmToLoad As New frmAdminAcceso
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcSistSrvWindows_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles opcSistSrvWindows.Click
        Dim frmToLoad As New frmSrvWindows
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcSistDatosGuarderia_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles opcSistDatosGuarderia.Click
        Dim frmToLoad As New frmGuarderia
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcSistPrefacura_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles opcSistPrefacura.Click
        Dim frmToLoad As New frmReporteFactura
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    ''' <summary>
    ''' When gbExistePreescolar is set, CierreMes runs only if the user presses OK on the reminder,
    ''' and Cancel or closing the box skips it. When the flag is clear, the close runs with no
    ''' prompt.
    ''' </summary>
    Private Sub opcSistCierreMes_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles opcSistCierreMes.Click
        If gbExistePreescolar Then 'Valida cambio de sala
            If MessageBox.Show("Antes de realizar el cierre de mes, debe efectuar los cambios de sala de preescolares", "Atención", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then CierreMes()

        Else
            CierreMes()
        End If

    End Sub
    ''' <summary>
    ''' Probes the sync service before doing any work. A reply other than OK, in any case, marks the
    ''' status icon as failed and logs the reply. An OK reply clears encenderAlarmas and starts
    ''' PantallaSincronizar.
    ''' </summary>
    Private Sub opcSistSincronizar_Click(sender As Object, e As EventArgs) Handles opcSistSincronizar.Click
        Dim ObjWS As New AldeVan.PruebaServicioWeb
        ' Processes pending window messages so the window can repaint before PruebServicio is
        ' called on the UI thread.
        Application.DoEvents()
        Dim MnsSync As String = ObjWS.PruebServicio(gsServerBELDETORSync)
        If MnsSync.ToUpper <> "OK" Then
            MessageBox.Show("No se tiene comunicación con el Web Service y/o Base de Datos Central.  Se ha creado un archivo Log de errores de sincronización.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' The failure icon is loaded from gsAppPath, while the notice images further down are
            ' resolved against the current directory through GetFullPath.
            Me.sbStatusSync1.Image = System.Drawing.Image.FromFile(gsAppPath & "SyncMal.png")
            Dim LogSync As New AldeVan.LogSync
            LogSync.EscribeLogSync("Se intento Sincronizar desde el aplicativo y no se tuvo respuesta de Web Service / Base de Datos Central: " & MnsSync)
        Else
            ' Cleared before the thread starts, so the flag is already False when
            ' PantallaSincronizar begins.
            encenderAlarmas = False
            ' PantallaSincronizar runs on a new thread, off the UI thread. A new Thread is a
            ' foreground thread by default, so it keeps the process alive until it finishes.
            Dim TH As New Thread(New ThreadStart(AddressOf Me.PantallaSincronizar))
            TH.Start()


        End If
    End Sub

    ''' <summary>
    ''' Only fills in the notice and shows it modally; this handler does not itself start any
    ''' restore.
    ''' </summary>
    Private Sub opcSistRecuperarRespaldo_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles opcSistRecuperarRespaldo.Click
        Dim frmToLoad As New frmAviso
        Try
            frmToLoad.lblTipoAviso.Text = "¡Advertencia!"
            frmToLoad.lblTituloAviso.Text = "Recuperar Respaldo"
            frmToLoad.lblTextoAviso.Text = "¡¡¡ATENCION!!! Al ejecutar esta opción la información que tiene actualmente será modificada, ya que se restaurará el último respaldo que haya realizado. Verifique la fecha de su respaldo porque podría perder información. " & vbLf & vbCr & "¿Desea continuar?"
            frmToLoad.lblTextoSubAviso.Text = "Para recuperar el respaldo debe colocar los archivos BDSIAG.LDF y BDSIAG.MDF en la carpeta C:\"
            ' GetFullPath resolves Restore.gif against the process's current directory, and if the
            ' file is absent Image.FromFile throws before the dialog opens.
            frmToLoad.pbTipoAviso.Image = System.Drawing.Image.FromFile(System.IO.Path.GetFullPath("Restore.gif"))
            frmToLoad.ShowDialog()
        Catch ex As Exception
            ' A failure while preparing or showing the notice is shown to the user, then the notice closes.
            MessageBox.Show(ex.Message)
            frmToLoad.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Like the restore handler, it only fills in and shows the notice; what differs is the timer
    ''' handling around it.
    ''' </summary>
    Private Sub opcSistGenerarRespaldo_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles opcSistGenerarRespaldo.Click
        Dim frmToLoad As New frmAviso
        ' The timer's state is saved first so Finally can restore exactly what it was, which
        ' leaves an already-disabled timer disabled.
        Dim statusTimer As Boolean = MainTimer.Enabled
        Try
            ' The timer is turned off for the whole time the modal notice is open, so its ticks
            ' cannot run during the backup prompt.
            MainTimer.Enabled = False
            frmToLoad.lblTipoAviso.Text = ""
            frmToLoad.lblTituloAviso.Text = "Generar Respaldo"
            frmToLoad.lblTextoAviso.Text = "Generar respaldo hará una copia de su base de datos en la carpeta C:\ Para mayor seguridad, haga una copia de estos archivos en un dispositivo de almacenamiento externo por ejemplo: Compact DisK, PenDrive, alguna memoria USB, etc ¿Desea continuar?"
            frmToLoad.lblTextoSubAviso.Text = "El sistema guardará su respaldo en los archivos BDSIAG.LDF y BDSIAG.MDF en la carpeta C:\, si tiene un respaldo previo este será sustituido por el que genere al confirmar la operación."
            frmToLoad.pbTipoAviso.Image = System.Drawing.Image.FromFile(System.IO.Path.GetFullPath("BackUp.gif"))
            frmToLoad.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            frmToLoad.Close()
        Finally
            MainTimer.Enabled = statusTimer
        End Try


    End Sub

    ''' <summary>
    ''' Shown modally with no MDI parent, so the main window is blocked until the dialog closes.
    ''' </summary>
    Private Sub MnuAcercaDe_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles MnuAcercaDe.Click
        Dim Acerca As New frmAcercade
        Acerca.ShowDialog()
    End Sub

    ''' <summary>
    ''' Lists the sync log files that VerificaArchivosLog reports, one name per line. When the list
    ''' is empty, nothing is shown.
    ''' </summary>
    Private Sub sbStatusSync1_Click(sender As Object, e As EventArgs) Handles sbStatusSync1.Click
        Dim aListaLog As ArrayList = VerificaArchivosLog()
        Dim sParametroLog As String = ""
        If aListaLog.Count > 0 Then
            For Each nombrelitalog As String In aListaLog
                ' Each name is preceded by a carriage return, so two files produce CR name1 CR
                ' name2 and the list begins on the line after the heading.
                sParametroLog = sParametroLog + vbCr + nombrelitalog
            Next

            MessageBox.Show("Archivos Log de Sincronización existentes:" & sParametroLog & "." & vbCr & vbCr &
                          "Por favor envíe estos archivos al correo electrónico ""soporte.sistema@soporte.example""", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If


    End Sub

    Private Sub opcSistActLicenciaBiométricos_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles opcSistActLicenciaBiométricos.Click
        Dim frmToLoad As New frmRegistrarLicenciaBiometricos
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcSistConfigurarCamara_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles opcSistConfigurarCamara.Click
        Dim frmToLoad As New frmConfigCamara()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcPersRegistroBloque_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles opcPersRegistroBloque.Click
        Dim frmToLoad As New frmIndicadorPersonalBloque
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcPersRegistroHuella_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles opcPersRegistroHuella.Click
        Dim frmToLoad As New frmIndicadorPersonal
        frmToLoad.MdiParent = Me
        ' The user's name, as log-in leaves it, is handed to the form before it is shown.
        nombre = Constants.NombreCompleto
        frmToLoad.snombrePersona = nombre

        frmToLoad.Show()
    End Sub
    Private Sub opcSisteSelecLectorBiometrico_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles opcSisteSelecLectorBiometrico.Click
        Dim frmToLoad As New frmSeleccionarScanner
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub
    ''' <summary>
    ''' As in opcPersRegistro_Click, the caption is assigned before Show.
    ''' </summary>
    Private Sub opcPersReingreso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcPersReingreso.Click
        Dim frmToLoad As New frmActivarPersonal
        frmToLoad.MdiParent = Me
        frmToLoad.Text = "Reingreso de Personal"
        frmToLoad.Show()
    End Sub
    ''' <summary>
    ''' Opened from the alarm picture instead of a menu item; each click adds another instance.
    ''' </summary>
    Private Sub picAlarmaEstimulacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picAlarmaEstimulacion.Click
        Dim frmToLoad As New frmAlarmaEstimulacion()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()

    End Sub

    Private Sub opcCtrlPobCambioSala_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcCtrlPobCambioSala.Click
        Dim frmToLoad As New frmNuevoCambioSala()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()

    End Sub


    Private Sub opcPersModificarCURP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcPersModificarCURP.Click
        Dim frmToLoad As New frmCambiaCurpPersonal()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()

    End Sub

    Private Sub opcEvDImprimirEvDPreescolares_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcEvDImprimirEvDPreescolares.Click
        Dim frmToLoad As New frmImpEvaluacionPreescolares
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub


    Private Sub opcPcaDiasNoLaborables_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcPcaDiasNoLaborables.Click
        Dim frmToLoad As New frmDiasNoLaborables
        frmToLoad.MdiParent = Me
        frmToLoad.Show()

    End Sub

    Private Sub opcPcaConcentradoRacionesServ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcPcaConcentradoRacionesServ.Click
        Dim frmToLoad As New frmConcentradoRaciones
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcPcaRptMinutasRDS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcPcaRptMinutasRDS.Click
        Dim frmToLoad As New frmReporteMinutaRDS
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcPcaIngresoStock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcPcaIngresoStock.Click
        Dim frmToLoad As New frmIngresaStock()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcPcaValeStock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcPcaValeStock.Click
        Dim frmToLoad As New frmValeStock()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    ''' <summary>
    ''' Bound to two menu items, so both of them open the same report form.
    ''' </summary>
    Private Sub opcPcaRptConcentradoYCenso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcPcaRptConcentradoYCenso.Click, ConcentradoYCensoToolStripMenuItem.Click
        Dim frmToLoad As New frmReportConcentadoCenso()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcPcaGenerarOrdenCompra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcPcaGenerarOrdenCompra.Click
        Dim frmToLoad As New frmOrdenCompra()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub
    Private Sub opcPcaRptOrdenCompra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcPcaRptOrdenCompra.Click
        Dim frmToLoad As New frmReporteOrdenCompra()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub
    Private Sub opcPcaRptStock_Click(sender As Object, e As EventArgs) Handles opcPcaRptStock.Click
        Dim frmToLoad As New frmReporteStockAlimentos()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()

    End Sub


    ''' <summary>
    ''' Asks whether last month's close is recorded, keyed by the previous month as yyyyMM. In month
    ''' 1 of year Y the key is Y-1 followed by 12, and in month 7 it is Y followed by 06.
    ''' </summary>
    Private Function ValidaTramitarSolicitudes() As Boolean
        Dim CierreMes As Boolean = False
        Dim cierreMesDto As New BitacoraCierreDto
        With cierreMesDto
            ' ToString("00") pads months 1 to 9 to two digits, which keeps the key six characters
            ' long.
            .sMesCierre = Date.Now.AddMonths(-1).Year.ToString & Date.Now.AddMonths(-1).Month.ToString("00")
            .bEstatus = True
        End With
        Dim oValidaMesCmd As New BELDETOR.Command.Sistema.SistValidaBitacoraCierreMesCmd(cierreMesDto)

        ' dc is the form-level message collection, and each command call in this file overwrites
        ' it.
        dc = oValidaMesCmd.Execute()
        Dim cierreObject As Long
        ' If there are any messages, the error or validation form is shown and no Return runs, so
        ' the caller receives the Boolean default, False.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) = True Then
                dc.OrderBySeverity()
                RedirectToErrorForm("S I A G ", "- ValidaTramitarSolicitudes :", dc)
            Else
                RedirectToValidationForm("S I A G", "- ValidaTramitarSolicitudes :", dc)
            End If
        Else
            ' The count decides the result: a negative count gives False and zero gives True. A
            ' positive count takes bEstatus of the found record, or False if GetCierre returns
            ' Nothing.
            cierreObject = oValidaMesCmd.GetCount

            If cierreObject < 0 Then CierreMes = False
            If cierreObject = 0 Then CierreMes = True
            If cierreObject > 0 Then
                If IsNothing(oValidaMesCmd.GetCierre) = False Then
                    CierreMes = oValidaMesCmd.GetCierre().bEstatus
                Else
                    CierreMes = False
                End If

            End If
            Return CierreMes
        End If
    End Function

    Private Sub opcPcaRptConcentradoRaciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcPcaRptConcentradoRaciones.Click
        Dim frmToLoad As New frmReporteConcentradoMensual()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcPcaAdminMinDesarrolladas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcPcaAdminMinDesarrolladas.Click
        Dim frmToLoad As New frmAdminMinDesarrolladas()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcPcaCalcularFormulasLacteas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcPcaCalcularFormulasLacteas.Click
        Dim frmToLoad As New frmFormulasLacteas()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    ''' <summary>
    ''' Unlike the MDI children, this form is shown modally and has no parent.
    ''' </summary>
    Private Sub AutorizaDisponibilidadDeLugaresToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles opcCtrlPobAutorizaDisponibilidadDeLugares.Click
        Dim fAutorizaDisponibilidadL As New frmAutorizaDisponibilidadLugares()
        fAutorizaDisponibilidadL.ShowDialog()
    End Sub

    ''' <summary>
    ''' Chains two local lookups before the remote call. The child's record, found by CURP, supplies
    ''' an NSS. The insured record for that NSS supplies the tutor type, and its employer record
    ''' supplies the matricula. Together these fill the query sent to ConsultarVigenciaNSS.
    ''' </summary>
    Private Function ObtenerResultadoVigencia(sCURPNino As String) As IxdeVio.Web.Service.wsVigencia.ResultadoVigencia
        Dim oResultadoVigencia As IxdeVio.Web.Service.wsVigencia.ResultadoVigencia
        oResultadoVigencia = New IxdeVio.Web.Service.wsVigencia.ResultadoVigencia()
        Try
            'llamar al ws vigencia
            Dim oDatosAsegurado As New IxdeVio.Web.Service.wsVigencia.DatosAseguradoDto()
            Dim oVigencia As IxdeVio.Web.Service.wsVigencia.Vigencia = New IxdeVio.Web.Service.wsVigencia.Vigencia
            ' The proxy's address comes from gsServerSINDO, and its authorization header is filled
            ' from this unit's keys in InformacionGuarderia, all before any call is made.
            oVigencia.Url = gsServerSINDO
            Dim oInfoGuarderia As New Web.Service.InformacionGuarderia
            oVigencia.AutorizacionHeaderValue = New IxdeVio.Web.Service.wsVigencia.AutorizacionHeader()
            oVigencia.AutorizacionHeaderValue.ClaveDelegacion = oInfoGuarderia.ClaveDelegacion
            oVigencia.AutorizacionHeaderValue.ClaveEsquema = oInfoGuarderia.ClaveEsquema
            oVigencia.AutorizacionHeaderValue.ClaveLocalidad = oInfoGuarderia.ClaveLocalidad
            oVigencia.AutorizacionHeaderValue.ClaveNumUnidad = oInfoGuarderia.ClaveNumUnidad
            oVigencia.AutorizacionHeaderValue.IdApp = oInfoGuarderia.IdApp

            Dim oNino As New NinoDto
            oNino.sCURPNino = sCURPNino
            Dim oBuscarNino As New BELDETOR.Command.Expediente.ExpBuscarNinoCmd(oNino)

            ' If the child lookup reports messages, the matching form is shown and Exit Function
            ' returns the function's own unassigned value, Nothing, not the ResultadoVigencia
            ' created above. The insured lookup below behaves the same way.
            dc = oBuscarNino.Execute()
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) = True Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Procesos Iniciales", "- ObtenerResultadoVigencia :", dc)
                    Exit Function
                Else
                    RedirectToValidationForm("Procesos Iniciales", "- ObtenerResultadoVigencia :", dc)
                    Exit Function
                End If
            Else
                oNino = oBuscarNino.GetResult()
                Dim oAsegurado As New AseguradoDto
                Dim oEmpresaAsegurado As New EmpresaAseguradoDto
                oAsegurado.sNSS = oNino.sNSS

                Dim oInscripcion As New BELDETOR.Command.Inscripcion.InscripcionBuscarAseguradoCmd(oAsegurado)

                dc = oInscripcion.Execute()
                If dc.Count > 0 Then
                    If ErrorHandler.HasFatalErrors(dc) = True Then
                        dc.OrderBySeverity()
                        RedirectToErrorForm("Procesos Iniciales", "- ObtenerResultadoVigencia :", dc)
                        Exit Function
                    Else
                        RedirectToValidationForm("Procesos Iniciales", "- ObtenerResultadoVigencia :", dc)
                        Exit Function
                    End If
                Else
                    oAsegurado = oInscripcion.GetResultAsegurado()
                    oEmpresaAsegurado = oInscripcion.GetResultEmpresaAsegurado()
                    oDatosAsegurado.NSS = oAsegurado.sNSS
                    ' dFechaBaja is sent empty on every query.
                    oDatosAsegurado.dFechaBaja = Nothing
                    oDatosAsegurado.iIdCatTipoTutor = oAsegurado.iIdCatTipoTutor
                    oDatosAsegurado.sMatricula = oEmpresaAsegurado.sMatricula
                    oResultadoVigencia = oVigencia.ConsultarVigenciaNSS(oDatosAsegurado)

                End If
            End If
        Catch ex As Exception
            ' Any exception is rethrown as a plain Exception that carries only the message, so
            ' callers see neither the original type nor its stack trace.
            Throw New Exception(ex.Message)
        End Try
        Return oResultadoVigencia
    End Function

    ''' <summary>
    ''' Takes the two characters just before the last one of RegPatronal: for ABCDE12345 (length
    ''' 10), Substring(7, 2) yields 34. Values of three characters or fewer give 10.
    ''' </summary>
    Private Function ObtieneModalidad(resultadoVigencia As IxdeVio.Web.Service.wsVigencia.ResultadoVigencia) As String
        Dim stipoModalidad As String
        Try
            If resultadoVigencia.RegPatronal.Length > 3 Then
                stipoModalidad = resultadoVigencia.RegPatronal.Substring(resultadoVigencia.RegPatronal.Length - 3, 2)
            Else
                stipoModalidad = "10"
            End If
        Catch ex As Exception
            ' A Nothing RegPatronal fails on Length and arrives here, where it is rethrown with
            ' only its message.
            Throw New Exception(ex.Message)
        End Try
        Return stipoModalidad
    End Function

    ''' <summary>
    ''' Reads the birth date from CURP positions 5 to 10 (Mid is 1-based) as yy, mm and dd, builds
    ''' dd/mm/20yy, and returns the whole days elapsed up to now.
    ''' </summary>
    Private Function EdadEnDiasMenor(CURPMenor As String) As Integer
        ' The month is parsed as an Integer and then padded again, so 3 becomes 03 and non-digits
        ' throw FormatException. The year always gets the 20 prefix, so two digits yy become 20yy.
        Dim lsFecha As String = Mid(Trim(CURPMenor), 9, 2).PadLeft(2, "0"c) & "/" & _
                         Integer.Parse(Mid(Trim(CURPMenor), 7, 2)).ToString.PadLeft(2, "0"c) & "/" & _
                         "20" & Mid(Trim(CURPMenor), 5, 2)
        ' Convert.ToDateTime reads the string using the current culture's date order; the dd/mm
        ' layout built above matches cultures that put the day first.
        Dim lfechaNac As Date = Convert.ToDateTime(lsFecha)
        ' TimeSpan.Days truncates; since the birth date falls at midnight, 36 hours after it gives
        ' 1.
        Dim oTime As TimeSpan = Date.Now() - lfechaNac
        Return oTime.Days

    End Function
    ''' <summary>
    ''' Parses the CURP the same way as EdadEnDiasMenor but returns the date itself instead of an
    ''' age.
    ''' </summary>
    Private Function fechaNacimientoMenor(CURPMenor As String) As Date
        Dim lsFecha As String = Mid(Trim(CURPMenor), 9, 2).PadLeft(2, "0"c) & "/" & _
                          Integer.Parse(Mid(Trim(CURPMenor), 7, 2)).ToString.PadLeft(2, "0"c) & "/" & _
                          "20" & Mid(Trim(CURPMenor), 5, 2)
        Return Convert.ToDateTime(lsFecha)

    End Function
    ''' <summary>
    ''' Before the command runs, dto is given the Tramite status and the current time. A UnidadDto
    ''' is filled with this unit's keys from InformacionGuarderia, and both are passed with sala to
    ''' the command.
    ''' </summary>
    Private Function GeneraTramiteSolicitud(dto As SolicitudDto, sala As String) As Boolean


        Dim uniDto As New UnidadDto
        dto.iCveEstatus = EEstatus.Tramite ' Estatus tramitado
        dto.dFechaTramite = Date.Now
        Dim infoGuarderia As New Web.Service.InformacionGuarderia
        uniDto.sCveDelegacion = infoGuarderia.ClaveDelegacion
        uniDto.sCveEsquema = infoGuarderia.ClaveEsquema
        uniDto.sCveLocalidad = infoGuarderia.ClaveLocalidad
        uniDto.sCveNumeroUnidad = infoGuarderia.ClaveNumUnidad

        Dim cmd As New BELDETOR.Command.Inicio.InicioTramitarSolicitudPriorizada(dto, uniDto, sala)

        dc = cmd.Execute()
        ' If the command reports messages, the matching form is shown and no Return runs, so the
        ' function yields False.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) = True Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Procesos Iniciales", "- Tramitar Solicitudes Priorizadas :", dc)
            Else
                RedirectToValidationForm("Procesos Iniciales ", "- Tramitar Solicitudes Priorizadas :", dc)
            End If
        Else

            Return cmd.GetResult()

        End If


    End Function


    Private Sub ReportesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReportesToolStripMenuItem.Click
        Dim frmRepTra As New frmReportesSolicitudesTramite()
        frmRepTra.MdiParent = Me
        frmRepTra.Show()
    End Sub


    Private Sub picAlarmaSolicitudesTramite_Click(sender As Object, e As EventArgs) Handles picAlarmaSolicitudesTramite.Click
        Dim frmToLoad As New frmAlarmaSolicitudesTramite()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcExpCambioTipoTutor_Click(sender As Object, e As EventArgs) Handles opcExpCambioTipoTutor.Click
        Dim frmToLoad As New frmCambioTipoTutor()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub picAlarmaProximosACumplirCuatro_Click(sender As Object, e As EventArgs) Handles picAlarmaProximosACumplirCuatro.Click
        Dim frmToLoad As New frmAlarmaProximosACumplirCuatro()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub ContinuidadDelServicioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContinuidadDelServicioToolStripMenuItem.Click
        Dim frmToLoad As New frmDefinirContinuidadServicio()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub
    ''' <summary>
    ''' Public, unlike the other helpers here. It returns the command's result when no messages come
    ''' back; otherwise it shows the error or validation form and yields False.
    ''' </summary>
    Public Function HabilitarOpcionContinuidadServicio() As Boolean
        Dim oValidaContinuidadServicio As New BELDETOR.Command.Inicio.InicioValidaContinuidadServicioCmd
        dc = oValidaContinuidadServicio.Execute()

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) = True Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Registro de Asistencia", "- Bloquear Fecha Asistencia :", dc)
            Else
                RedirectToValidationForm("Registro de Asistencia", "- Bloquear Fecha Asistencia :", dc)
            End If
        Else
            Return oValidaContinuidadServicio.GetResult()
        End If
    End Function

    Private Sub CambioDeSalaAreaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambioDeSalaAreaToolStripMenuItem.Click
        Dim frmToLoad As New frmCambioSalaArea()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()

    End Sub

    ''' <summary>
    ''' Follows the same pattern as opcSistGenerarRespaldo_Click. MainTimer stays off while the
    ''' maintenance notice is open and is restored to its saved state in Finally, including when
    ''' loading UpdateBD.png fails.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        Dim frmToLoad As New frmAviso
        Dim statusTimer As Boolean = MainTimer.Enabled
        Try
            MainTimer.Enabled = False
            frmToLoad.lblTipoAviso.Text = ""
            frmToLoad.lblTituloAviso.Text = "Mantenimiento a Base de Datos"
            frmToLoad.lblTextoAviso.Text = "Se realizará mantenimiento a la base de datos para reducir el tamaño," &
                "previamente usted debió haber generado un respaldo a través de la" &
                "opción del menú: Sistema -> Generar Respaldo y almacenarlo en un" &
                "dispositivo de almacenamiento externo." & Environment.NewLine & Environment.NewLine &
                "Esta operación puede tardar varios minutos, favor de no apagar el" &
                "equipo." & Environment.NewLine & Environment.NewLine & "¿Desea continuar?"
            frmToLoad.lblTextoSubAviso.Text = ""
            frmToLoad.pbTipoAviso.Image = System.Drawing.Image.FromFile(System.IO.Path.GetFullPath("UpdateBD.png"))
            frmToLoad.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            frmToLoad.Close()
        Finally
            MainTimer.Enabled = statusTimer
        End Try

    End Sub

#End Region

End Class
