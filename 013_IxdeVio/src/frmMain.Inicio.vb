Imports BELDETOR.Dto
Imports BELDETOR.Dto.AccesoComun
Imports BELDETOR.Dto.WebServices
Imports BELDETOR.Command.Inicio
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Util

''' <summary>
''' The start of the main window: log-in, the unit's variables, the permissions, the database
''' version, the Windows service, the start-up processes and the status bar.
''' </summary>
Partial Public Class frmMain

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim login As New Main
        If login.ShowDialog() <> DialogResult.OK Then
            Cierra()
            Exit Sub
        End If
        identidadDtoM = login.Identidad
        alPersonaDto = login.Personas

        If Not CargaVariables() OrElse Not AsignaPermisos(identidadDtoM.sOIDPerfil) OrElse Not VerificaVersionBD() Then
            Cierra()
            Exit Sub
        End If
        VerificaServicioWindows()
        ProcesosIniciales()
        LlenaBarraEstado()
        bInicio = False
    End Sub

    ''' <summary>
    ''' Closes the window once Load has finished: a window closed inside its own Load is disposed
    ''' before Application.Run shows it.
    ''' </summary>
    Private Sub Cierra()
        Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' No alarm refresh runs while the program closes.
        MainTimer.Enabled = False
    End Sub

    Private Sub frmMain_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        bConFoco = False
    End Sub

    ''' <summary>
    ''' Enables each menu item (drop-downs included) whose Tag is a permission number exactly when the
    ''' profile is granted a permission of that MergeIndex; items tagged "0" or untagged stay as designed.
    ''' </summary>
    Public Function AsignaPermisos(ByVal sOIDPerfil As String) As Boolean
        Dim permisoDto As New PermisoExtendedDto
        permisoDto.sOIDPerfil = sOIDPerfil
        Dim asignaPermisoCmd As New InicioAsignaPermisoCmd(permisoDto)
        dc = asignaPermisoCmd.Execute()
        If dc.Count > 0 Then
            MuestraErrores("- Asigna Permisos :")
            Return False
        End If

        Dim permisos As List(Of PermisoDto) = asignaPermisoCmd.GetGetAllPermisosByPerfil()
        HabilitaPorPermiso(MenuMain1.Items, permisos)
        Return True
    End Function

    Private Sub HabilitaPorPermiso(ByVal items As ToolStripItemCollection, ByVal permisos As List(Of PermisoDto))
        For Each item As ToolStripItem In items
            Dim indice As Integer
            If Integer.TryParse(CStr(item.Tag), indice) AndAlso indice <> 0 Then
                item.Enabled = permisos.Exists(Function(p) p.siMergeIndex = indice)
            End If
            If TypeOf item Is ToolStripMenuItem Then HabilitaPorPermiso(CType(item, ToolStripMenuItem).DropDownItems, permisos)
        Next
    End Sub

    ''' <summary>
    ''' Loads the unit's keys and names into Constants.
    ''' </summary>
    Private Function CargaVariables() As Boolean
        Dim cargaVariablesCmd As New InicioCargaVariablesCmd(New UnidadDto)
        dc = cargaVariablesCmd.Execute()
        If dc.Count > 0 Then
            MuestraErrores("- Carga Variables :")
            Return False
        End If

        Dim unidad As UnidadDto = cargaVariablesCmd.GetCargaVariablesUnidad()
        Constants.gsCveDelegacion = unidad.sCveDelegacion
        Constants.gsCveNumeroUnidad = unidad.sCveNumeroUnidad
        Constants.gsCveEsquema = unidad.sCveEsquema
        Constants.gsCveLocalidad = unidad.sCveLocalidad
        Constants.gsNombreDirectora = unidad.sDirectora
        If cargaVariablesCmd.GetNombreDelegacion().Count > 0 Then
            Constants.gsDescDelegacion = cargaVariablesCmd.GetNombreDelegacion()(0).sDescripcion
        End If
        If cargaVariablesCmd.GetDescripcionLocalidad() IsNot Nothing Then
            Constants.gsDescLocalidad = cargaVariablesCmd.GetDescripcionLocalidad().sDescripcion
        End If
        If cargaVariablesCmd.GetDescripcionUnidad() IsNot Nothing Then
            Constants.gsDescUnidad = cargaVariablesCmd.GetDescripcionUnidad().sNombre
        End If
        Constants.sFormatoFechaIdiomaServidor = cargaVariablesCmd.GetFormatoFechaIdiomaServidor()
        Constants.gbSobreInscripcion = cargaVariablesCmd.GetSobreInscripcion()
        If alPersonaDto.Count > 0 Then
            Constants.Nombre = alPersonaDto(0).sNombre
            Constants.NombreCompleto = (alPersonaDto(0).sNombre & " " & alPersonaDto(0).sAp_pat & " " & alPersonaDto(0).sAp_mat).Trim()
        End If
        Return True
    End Function

    ''' <summary>
    ''' The program's version as the database records it (major.minor).
    ''' </summary>
    Private Function VersionPrograma() As String
        Dim version As Version = GetType(frmMain).Assembly.GetName().Version
        Return version.Major.ToString() & "." & version.Minor.ToString()
    End Function

    ''' <summary>
    ''' The database's data version: the program's version is recorded the first time it starts on
    ''' this database.
    ''' </summary>
    Private Function VerificaVersionBD() As Boolean
        Dim dataVersionDto As New DataVersionDto
        dataVersionDto.sVersion = VersionPrograma()
        Dim compatibleCmd As New InicioCompatibleBDCmd(dataVersionDto)
        dc = compatibleCmd.Execute()
        If dc.Count > 0 Then
            MuestraErrores("- Versión de la Base de Datos :")
            Return False
        End If
        If compatibleCmd.GetDataVersionCount().Count = 0 Then
            dataVersionDto.sComando = ""
            Dim insertaCmd As New InicioInsertaDataVersionCmd(dataVersionDto)
            dc = insertaCmd.Execute()
            If dc.Count > 0 Then
                MuestraErrores("- Versión de la Base de Datos :")
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Records the sync service's version; a new one is installed through EjecutaServicioWin.
    ''' </summary>
    Private Sub VerificaServicioWindows()
        Dim servicioDto As New InstalacionServicioWinExtendedDto
        servicioDto.sTabla = "InstalacionServicioWin"
        servicioDto.sVersion = VersionPrograma()
        Dim verificaCmd As New InicioVerificaServicioWindowsCmd(servicioDto)
        AddHandler verificaCmd.EjecutaServicioWin, AddressOf InstalaServicioWindows
        dc = verificaCmd.Execute()
        If dc.Count > 0 Then
            MuestraErrores("- Servicio Windows :")
        End If
    End Sub

    Private Sub InstalaServicioWindows(ByRef respuesta As Boolean)
        respuesta = AldeVan.DataSync.InstalaServicioWindows()
    End Sub

    ''' <summary>
    ''' The start-up processes (withdrawals, statuses, periods, reminders).
    ''' </summary>
    Private Sub ProcesosIniciales()
        Dim unidad As New BELDETOR.Dto.Expediente.UnidadExtendedDto
        unidad.sCveDelegacion = Constants.gsCveDelegacion
        unidad.sCveNumeroUnidad = Constants.gsCveNumeroUnidad
        unidad.sCveEsquema = Constants.gsCveEsquema
        unidad.sCveLocalidad = Constants.gsCveLocalidad
        Dim vigencia As New VigenciaDto
        vigencia.sCveDelegacion = Constants.gsCveDelegacion
        vigencia.sCveNumUnidad = Constants.gsCveNumeroUnidad

        Dim procesosCmd As New InicioProcesosInicialesCmd(unidad, vigencia)
        AddHandler procesosCmd.MandaMensaje, AddressOf MuestraMensajeInicio
        dc = procesosCmd.Execute()
        If dc.Count > 0 Then
            MuestraErrores("- Procesos Iniciales :")
        End If
    End Sub

    ''' <summary>
    ''' Answers the start-up processes' questions: 1 is Yes.
    ''' </summary>
    Private Sub MuestraMensajeInicio(ByVal mensaje As String, ByVal tipoMensaje As Boolean, ByVal opcion As MsgBoxStyle, ByRef respuesta As Integer)
        If MsgBox(mensaje, opcion, "BELDETOR SmartClient") = MsgBoxResult.Yes Then
            respuesta = 1
        End If
    End Sub

    ''' <summary>
    ''' Version, person, last sync and the sync service's state.
    ''' </summary>
    Private Sub LlenaBarraEstado()
        sbVersion1.Text = "BELDETOR SmartClient " & VersionPrograma()
        sbPersona1.Text = Constants.NombreCompleto
        ' The sync service keeps the date and the hour of its last run.
        arrayUltSync = objDSConfig.TraeUltimaSync()
        If arrayUltSync.Count > 1 Then
            sbUltimaSync1.Text = "Última sincronización: " & arrayUltSync(0) & " " & arrayUltSync(1)
        Else
            sbUltimaSync1.Text = "Última sincronización: -"
        End If
        ' Where the service manager cannot be asked, the service counts as not installed.
        Try
            Dim estado As String = "No Instalado"
            For Each servicio As System.ServiceProcess.ServiceController In System.ServiceProcess.ServiceController.GetServices()
                If servicio.ServiceName = "BELDETORSyncWindowsService" Then
                    estado = servicio.Status.ToString()
                End If
            Next
            sbStatusSrvW1.Text = "Status Servicio Windows: " & estado
        Catch ex As Exception
            sbStatusSrvW1.Text = "Status Servicio Windows: No Instalado"
        End Try
    End Sub

    Private Sub MuestraErrores(ByVal accion As String)
        If ErrorHandler.HasFatalErrors(dc) Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Inicio", accion, dc)
        Else
            RedirectToValidationForm("Inicio", accion, dc)
        End If
    End Sub

End Class
