Imports System.Globalization
Imports BELDETOR.Dto
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Dto.Expediente
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Command.Alarmas
Imports BELDETOR.Command.Inscripcion
Imports BELDETOR.Framework.Util

''' <summary>
''' The alarms on the main window: MainTimer refreshes which alarm pictures are on (the Alert*
''' search commands), they are put away while a sync runs (encenderAlarmas), and each picture opens
''' its list.
''' </summary>
Partial Public Class frmMain

    ''' <summary>
    ''' False while the sync screen runs (opcSistSincronizar): the alarms are hidden and not searched.
    ''' </summary>
    Dim encenderAlarmas As Boolean

    ''' <summary>
    ''' The alarms are searched on the first tick after the start and then once every this many ticks
    ''' (MainTimer ticks every second).
    ''' </summary>
    Private Const TICKS_ALARMAS As Integer = 60
    ''' <summary>
    ''' Ticks counted since IniciaAlarmas reset this to 0; a search runs on ticks 0, 60, 120 and so
    ''' on.
    ''' </summary>
    Private iTicksAlarmas As Integer
    ''' <summary>
    ''' Set when the timer has hidden the pictures, so hiding and restoring each happen once per
    ''' sync and not on every tick.
    ''' </summary>
    Private bAlarmasOcultas As Boolean

    Private Sub MainTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles MainTimer.Tick
        ' Nothing is searched before the log-in and the start-up processes are done.
        If bInicio Then Exit Sub
        ' A Nothing picture on the first alarm marks that IniciaAlarmas has not run. That call
        ' binds all alarms together, and the Alarma methods below would fail on a picture that is
        ' Nothing.
        If alarmaVacunas.Pic Is Nothing Then IniciaAlarmas()

        ' While alarms are off, nothing is searched and the tick count does not advance.
        If Not encenderAlarmas Then
            If Not bAlarmasOcultas Then
                ' Each alarm keeps its last state (set by BuscaAlarmas) to come back to.
                For Each alarma As Alarma In Alarmas()
                    alarma.Invisible()
                Next
                bAlarmasOcultas = True
            End If
            Exit Sub
        End If
        ' Pictures come back to the state the last BuscaAlarmas stored. The count resumes where it
        ' stopped, so the next search may be up to 59 ticks away.
        If bAlarmasOcultas Then
            For Each alarma As Alarma In Alarmas()
                alarma.RecuperaEstadoPic()
            Next
            bAlarmasOcultas = False
        End If

        ' Example: at count 0 a search runs and the count becomes 1; counts 1 to 59 skip; at 60
        ' the next search runs.
        If iTicksAlarmas Mod TICKS_ALARMAS = 0 Then BuscaAlarmas()
        iTicksAlarmas += 1
    End Sub

    ''' <summary>
    ''' Each alarm gets its picture with a remembered state of False. The 13 alarms here must match
    ''' the 13 in Alarmas(), or the hide and restore loops would miss one or touch an alarm whose
    ''' picture is Nothing.
    ''' </summary>
    Private Sub IniciaAlarmas()
        alarmaVacunas.Inicia(picAlarmaVacunas)
        alarmaFaltas.Inicia(picAlarmaNinosConFaltas)
        alarmaVigencias.Inicia(picAlarmaVigencias)
        alarmaBajasSINDO.Inicia(picAlarmaBajaSINDO)
        alarmaSinSalidas.Inicia(picAlarmaSinSalidas)
        alarmaEvaluacionNoAplicada.Inicia(picAlarmaEvDNoAplicada)
        alarmaEncuestaBajas.Inicia(PicAlarmaEncuestaBajas)
        alarmaPesoTalla.Inicia(picAlarmaPesoTalla)
        alarmaStock.Inicia(picAlarmaStock)
        alarmaFaltaSync.Inicia(picAlarmasSync)
        alarmaProgramaEstimulacion.Inicia(picAlarmaEstimulacion)
        alarmaSolicitudesTramite.Inicia(picAlarmaSolicitudesTramite)
        alarmaProximosACumplirCuatro.Inicia(picAlarmaProximosACumplirCuatro)
        ' Turning alarms on and resetting the count makes the next tick search at once.
        encenderAlarmas = True
        iTicksAlarmas = 0
    End Sub

    ''' <summary>
    ''' A new array is built on every call, holding the same alarm objects, so the loops act on the
    ''' fields themselves.
    ''' </summary>
    Private Function Alarmas() As Alarma()
        Return New Alarma() {alarmaVacunas, alarmaFaltas, alarmaVigencias, alarmaBajasSINDO, alarmaSinSalidas,
                             alarmaEvaluacionNoAplicada, alarmaEncuestaBajas, alarmaPesoTalla, alarmaStock,
                             alarmaFaltaSync, alarmaProgramaEstimulacion, alarmaSolicitudesTramite,
                             alarmaProximosACumplirCuatro}
    End Function

    ''' <summary>
    ''' An alarm is on when its search answers without messages and finds something. A search that
    ''' fails leaves its alarm off; the list form shows the error when the user opens it.
    ''' </summary>
    Private Sub BuscaAlarmas()
        ' One insured-person filter, with the delegation and locality, is shared by the validity
        ' and SINDO withdrawal searches.
        Dim asegurado As New AseguradoExtendedDto
        asegurado.sCveDelegacion = Constants.gsCveDelegacion
        asegurado.sCveLocalidad = Constants.gsCveLocalidad

        Dim vacunas As New CartillaVacunacionExtendedDto
        vacunas.alVacunasOmitidas = Constants.gaVacunasOmitidas
        Dim vacunasCmd As New AlertBuscarVacunasCmd(vacunas)
        ' Each Execute returns the command's messages. AndAlso reads the result list only when
        ' there are none, and the one-argument RecuperaEstadoPic stores the state and shows it at
        ' once, so a later hide can restore it.
        alarmaVacunas.RecuperaEstadoPic(vacunasCmd.Execute().Count = 0 AndAlso vacunasCmd.GetResultVacunas().Count > 0)

        Dim faltas As New AsistenciaExtendedDto
        ' The attendance search gets bounds of 3 and 11 absences, as its filter fields take them.
        faltas.iNumFaltasInicial = 3
        faltas.iNumFaltasFinal = 11
        Dim faltasCmd As New AlertBuscarFaltasCmd(faltas)
        alarmaFaltas.RecuperaEstadoPic(faltasCmd.Execute().Count = 0 AndAlso faltasCmd.GetResultSinSalidas().Count > 0)

        Dim vigenciasCmd As New AlertBuscarVigenciasCmd(asegurado)
        alarmaVigencias.RecuperaEstadoPic(vigenciasCmd.Execute().Count = 0 AndAlso vigenciasCmd.GetResultVigencias().Count > 0)

        Dim bajaSINDOCmd As New AlertBuscarBajaSINDOCmd(asegurado)
        alarmaBajasSINDO.RecuperaEstadoPic(bajaSINDOCmd.Execute().Count = 0 AndAlso bajaSINDOCmd.GetResultBajaSINDO().Count > 0)

        Dim sinSalidas As New AsistenciaExtendedDto
        sinSalidas.sCveDelegacion = Constants.gsCveDelegacion
        sinSalidas.sCveLocalidad = Constants.gsCveLocalidad
        sinSalidas.iConsecutivo = 1
        ' The month is built as four year digits followed by a two-digit month; for month 3,
        ' Format gives "03" after the year.
        sinSalidas.sMesIngreso = Format(DateTime.Now.Year, "0000") & Format(DateTime.Now.Month, "00")
        Dim sinSalidasCmd As New AlertBuscarSinSalidasCmd(sinSalidas)
        alarmaSinSalidas.RecuperaEstadoPic(sinSalidasCmd.Execute().Count = 0 AndAlso sinSalidasCmd.GetResultSinSalidas().Count > 0)

        Dim evaluacionCmd As New AlertBuscarEvaluacionCmd(New EvDProgramacionNinoExamenDto)
        alarmaEvaluacionNoAplicada.RecuperaEstadoPic(evaluacionCmd.Execute().Count = 0 AndAlso evaluacionCmd.GetResultEvaluacion().Count > 0)

        Dim solicitud As New SolicitudExtendedDto
        solicitud.sCveDelegacion = Constants.gsCveDelegacion
        solicitud.sCveLocalidad = Constants.gsCveLocalidad
        Dim encuestaCmd As New AlertBuscarEncuestaBajasCmd(New BELDETOR.Dto.EncBajas.EncBajaProgramacionDto, solicitud)
        alarmaEncuestaBajas.RecuperaEstadoPic(encuestaCmd.Execute().Count = 0 AndAlso encuestaCmd.GetResultEncuestaBaja().Count > 0)

        Dim pesoTallaCmd As New AlertBuscarPesoTallaCmd(New NinoTallaPesoExtendedDto)
        alarmaPesoTalla.RecuperaEstadoPic(pesoTallaCmd.Execute().Count = 0 AndAlso pesoTallaCmd.GetResultPesoTalla().Count > 0)

        Dim stockCmd As New AlertBuscarStockCmd()
        alarmaStock.RecuperaEstadoPic(stockCmd.Execute().Count = 0 AndAlso stockCmd.GetResult().Count > 0)

        ' The sync alarm uses no command. It is on when the last sync was not today, and the check
        ' also refreshes arrayUltSync, which the sync picture's click reads.
        alarmaFaltaSync.RecuperaEstadoPic(Not SincronizadoHoy())

        Dim estimulacion As New BELDETOR.Dto.EvDesarrollo.CargaCapturaEvaluacionDto
        ' The stimulation search is limited to the current month and year.
        estimulacion.iMes = DateTime.Now.Month
        estimulacion.iAnio = DateTime.Now.Year
        Dim estimulacionCmd As New AlertBuscarProgramaEstimulacionCmd(estimulacion)
        alarmaProgramaEstimulacion.RecuperaEstadoPic(estimulacionCmd.Execute().Count = 0 AndAlso estimulacionCmd.GetResultProgramaEstimulacion().Count > 0)

        Dim tramiteCmd As New InscripcionBuscarSolicitudTramiteCmd()
        alarmaSolicitudesTramite.RecuperaEstadoPic(tramiteCmd.Execute().Count = 0 AndAlso tramiteCmd.GetResult().Count > 0)

        ' As frmAlarmaProximosACumplirCuatro lists them: only the children with no continuity decision.
        Dim cuatroCmd As New AlertBuscarProximosACumplirCuatroCmd()
        ' Exists stops at the first child without a decision. A non-empty list in which every
        ' child already has a decision leaves the alarm off.
        alarmaProximosACumplirCuatro.RecuperaEstadoPic(cuatroCmd.Execute().Count = 0 AndAlso cuatroCmd.GetResult().Exists(Function(x) Not x.bContinuidad.HasValue))
    End Sub

    ''' <summary>
    ''' Whether the last sync (the sync configuration's UltimaSync, "dd/MM/yyyy") was today.
    ''' </summary>
    Private Function SincronizadoHoy() As Boolean
        ' The last-sync list is reloaded on every check; picAlarmasSync_Click shows whatever it
        ' last held.
        arrayUltSync = objDSConfig.TraeUltimaSync()
        Dim fecha As Date
        ' False when the list is empty or when its first item does not parse as exactly
        ' dd/MM/yyyy; a time part or a one-digit day also fails. The invariant culture keeps the
        ' slashes literal on any system, and the parsed date has no time, so it can be compared
        ' with Date.Today.
        Return arrayUltSync.Count > 0 AndAlso
            Date.TryParseExact(CStr(arrayUltSync(0)), "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, fecha) AndAlso
            fecha = Date.Today
    End Function

#Region "Alarm pictures"
    ''' <summary>
    ''' Each click on an alarm picture opens a new instance of its list as a non-modal child of this
    ''' window; opening it re-runs nothing here.
    ''' </summary>
    Private Sub picAlarmaVacunas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picAlarmaVacunas.Click
        Dim frmToLoad As New frmAlarmaInmunizaciones()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub picAlarmaNinosConFaltas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picAlarmaNinosConFaltas.Click
        Dim frmToLoad As New frmAlarmaFaltas()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub picAlarmaVigencias_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picAlarmaVigencias.Click
        Dim frmToLoad As New frmAlarmaVigencia()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub picAlarmaBajaSINDO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picAlarmaBajaSINDO.Click
        Dim frmToLoad As New frmAlarmaBajasSINDO()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub picAlarmaSinSalidas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picAlarmaSinSalidas.Click
        Dim frmToLoad As New frmAlarmaSinSalidas()
        ' The current month (query 2 is the month close's search).
        frmToLoad.query = 1
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub picAlarmaEvDNoAplicada_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picAlarmaEvDNoAplicada.Click
        Dim frmToLoad As New frmAlarmaEvaluacion()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub PicAlarmaEncuestaBajas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PicAlarmaEncuestaBajas.Click
        Dim frmToLoad As New frmAlarmaEncuestaBajas()
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    ''' <summary>
    ''' No list form exists for this alarm: its children are shown in a message.
    ''' </summary>
    Private Sub picAlarmaPesoTalla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picAlarmaPesoTalla.Click
        Dim cmd As New AlertBuscarPesoTallaCmd(New NinoTallaPesoExtendedDto)
        ' The search is run again on the click, so the message reflects the data now, not what lit
        ' the icon. dc is a form field because MuestraErroresAlarma reads it.
        dc = cmd.Execute()
        If dc.Count > 0 Then
            MuestraErroresAlarma("Toma de Peso y Talla", "- Buscar Peso y Talla :")
        ElseIf cmd.GetResultPesoTalla().Count = 0 Then
            MessageBox.Show("No hay niños que requieran toma de peso y talla.", "Toma de Peso y Talla", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' One line per child, "CURP name (room)", with lines joined by carriage returns.
            MessageBox.Show("Niños que requieren toma de peso y talla:" & vbCr &
                            String.Join(vbCr, cmd.GetResultPesoTalla().ConvertAll(Function(n) n.sCURPNino.Trim() & " " & n.sNombreNino.Trim() & " (" & n.sSala.Trim() & ")").ToArray()),
                            "Toma de Peso y Talla", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' No list form exists for this alarm: the foods short of stock are shown in a message.
    ''' </summary>
    Private Sub picAlarmaStock_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picAlarmaStock.Click
        Dim cmd As New AlertBuscarStockCmd()
        ' As with weight and height, the stock search is re-run, and dc is kept for
        ' MuestraErroresAlarma.
        dc = cmd.Execute()
        If dc.Count > 0 Then
            MuestraErroresAlarma("Stock de Alimentos", "- Buscar Stock :")
        ElseIf cmd.GetResult().Count = 0 Then
            MessageBox.Show("No hay alimentos con stock insuficiente.", "Stock de Alimentos", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' One line per food: its ingredient description, the missing quantity and its unit.
            MessageBox.Show("Alimentos con stock insuficiente:" & vbCr &
                            String.Join(vbCr, cmd.GetResult().ConvertAll(Function(s) s.Pca_StockAlimentosDto.Pca_IngredienteDto.cDescripcion.Trim() & ": faltan " & s.dCantidadFaltante.ToString() & " " & s.cUnidadMedidaPresentacion.Trim()).ToArray()),
                            "Stock de Alimentos", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub picAlarmasSync_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picAlarmasSync.Click
        ' Date and time are shown only when at least two items are present. Before any check has
        ' filled the list it is empty, and "-" is shown.
        Dim ultima As String = If(arrayUltSync.Count > 1, arrayUltSync(0) & " " & arrayUltSync(1), "-")
        MessageBox.Show("No se ha sincronizado hoy. Última sincronización: " & ultima & "." & vbCr &
                        "Sincronice desde el menú Sistema -> Sincronizar.", "Sincronización", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Private Sub MuestraErroresAlarma(ByVal titulo As String, ByVal accion As String)
        ' Fatal messages are sorted by severity and go to the error form; any other messages go to
        ' the validation form.
        If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
            dc.OrderBySeverity()
            RedirectToErrorForm(titulo, accion, dc)
        Else
            RedirectToValidationForm(titulo, accion, dc)
        End If
    End Sub
#End Region

End Class
