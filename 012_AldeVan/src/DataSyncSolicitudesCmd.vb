' Sends locally stored requests to a central sync web service and records the outcome.
' PerformOperation sets the progress bar and server URL on the shared EnvioInformacion singleton,
' fills its DatosSolicitud list from SolicitudDao, sends it, writes the returned status back to
' the local database, and finally sends a one-row table count built from the ConteoTablasDto given
' to the constructor. The singleton's lists are shared state, so each step clears or refills them
' before use. Failures are not thrown to the caller: they are collected in ExceptionList or, for
' network errors, as validation errors, while MandaMensaje reports progress text.
Imports System.Net
Imports System.Windows.Forms
Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dao.Inscripcion
Imports BELDETOR.Dto
Imports IxdeVio.Web.Service

Public Class DataSyncSolicitudesCmd
    Inherits AbstractCmd

    Public Delegate Sub Mensaje(ByVal mensaje As String)

    ''' <summary>
    ''' Raised with a progress text just before the requests are sent, and with an empty string when
    ''' PerformOperation ends, so a listener can clear what it shows.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

    Private strServer As String
    Private prgBarSync As ProgressBar

    Private lblMsgAvance As Label

    ''' <summary>
    ''' Supplied by the caller and updated in place: PerformOperation overwrites its central count
    ''' and status only when there were requests to send, and RegresaDto hands back this same
    ''' instance.
    ''' </summary>
    Private dto As ConteoTablasDto

    ''' <summary>
    ''' AddressServBELDETORSync becomes the UrlServer of the singleton, and barra is the progress
    ''' bar that the singleton is given for the sending step.
    ''' </summary>
    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        bIsEncrypted = True
    End Sub

#Region "Método Command"

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncSolicitudesCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns True on every path, so success has to be judged from ExceptionList and the
    ''' validation errors. The order matters: the list must be generated before its Count is
    ''' checked, and the status update works only on what the server returned.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim bandera As Boolean = True
        With Proxy.Sincronizacion.EnvioInformacion.Instancia
            .PrgBarSync = prgBarSync
            .UrlServer = strServer
            GenerarListadoSolicitudes()
            Dim lstSolicitudesEnviadas As List(Of wsBeldetorSyncSmartClient.SolicitudDto)
            ' When the query found nothing, or failed before adding any row, nothing is sent and
            ' dto keeps the central count and status the caller gave it.
            If Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosSolicitud.Count > 0 Then
                lstSolicitudesEnviadas = EnviarSolicitudes()
                ActualizaStatusEnvioSolicitud(lstSolicitudesEnviadas)
                ' The central count is the number of results returned for the requests sent.
                ' With 12 requests answered it becomes 12 and bEstatus becomes True, even when
                ' the server reports an error on some of them.
                dto.iNumeroRegistrosCentral = lstSolicitudesEnviadas.Count
                dto.bEstatus = lstSolicitudesEnviadas.Count > 0
            End If
            ' The count list is cleared and rebuilt with exactly one entry on each run, so the
            ' table count is sent even when no request was sent, and the Count check below is
            ' always met.
            Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()
            Dim dtows As New wsBeldetorSyncSmartClient.ConteoTablasDto
            dtows.NombreTable = dto.sNombreTabla
            dtows.NumeroRegistros = dto.iNumeroRegistros
            dtows.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
            dtows.Estatus = dto.bEstatus
            Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(dtows)
            Dim resultado As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto)
            If Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
                resultado = .EnvioConteoTablas()
            End If
        End With
        RaiseEvent MandaMensaje("")
        Return bandera
    End Function

    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

#End Region
    ''' <summary>
    ''' Reads the requests to sync through SolicitudDao, using the command's connection and
    ''' transaction, and copies each one into a web-service DTO on the shared list. The local
    ''' bEnviar flag travels as bEjecutado. On an exception the function returns False, and rows
    ''' added before the failure stay on the list; PerformOperation does not look at the return
    ''' value.
    ''' </summary>
    Private Function GenerarListadoSolicitudes() As Boolean
        Dim bandera As Boolean = True
        Dim dtoSol As New SolicitudDto
        Try
            Dim solDao As New SolicitudDao(sqlConnection, sqlTransaction)
            ' The shared list is cleared before the query runs, so that rows from a previous
            ' run are not sent twice, even when the query fails.
            Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosSolicitud.Clear()
            Dim lstSolicitudesDto As List(Of SolicitudDto) = solDao.SEARCH_SOLICITUD_SYNC()
            For Each dto As SolicitudDto In lstSolicitudesDto
                Dim dtows As New wsBeldetorSyncSmartClient.SolicitudDto
                dtows.siAnio = dto.siAnio
                dtows.dcFolio = dto.dcFolio
                dtows.sCURPNino = dto.sCURPNino
                dtows.dFechaEmision = dto.dFechaEmision
                dtows.dFechaProbableInscripcion = dto.dFechaProbableInscripcion
                dtows.dFechaOrientacionInicial = dto.dFechaOrientacionInicial
                dtows.sObservaciones = dto.sObservaciones
                dtows.iCveEstatus = dto.iCveEstatus
                dtows.dFechaInscripcion = dto.dFechaInscripcion
                dtows.dFechaTramite = dto.dFechaTramite
                dtows.bEjecutado = dto.bEnviar
                dtows.iIdInternet = dto.iIdInternet
                dtows.iRedictaminacion = dto.iRedictaminacion
                dtows.iIdPrioridad = dto.iPrioridad
                dtows.dFechaCancelacion = dto.dFechaCancelacion
                dtows.iIdMedioCancelacion = dto.iIdMedioCancelacion
                dtows.iIdMotivoCancelacion = dto.iIdMotivoCancelacion
                dtows.iCveEstatusAlCancelar = dto.iCveEstatusAlCancelar

                'Continuidad
                dtows.bContinuidad = dto.bContinuidad
                dtows.dFechaContinuidad = dto.dFechaContinuidad
                dtows.iAnioReferenciaContinuidad = dto.siAnioReferenciaContinuidad
                dtows.iFolioReferenciaContinuidad = dto.dcFolioReferenciaContinuidad
                dtows.bDiscapacidad = dto.bDiscapacidad
                dtows.cCveNumeroSalaDiscapacidad = dto.sCveNumeroSalaDiscapacidad

                'Examen no Requisitado Solicitado
                dtows.dFechaExamenNoRequisitado = dto.dFechaExamenNoRequisitado

                Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosSolicitud.Add(dtows)
            Next
            Return bandera
        Catch ex As Exception
            Dim mensaje As String
            If ex.InnerException Is Nothing Then
                ' With message "Timeout" and inner message "Socket closed", the text becomes
                ' "Mensage: Timeout | Socket closed", then a new line and the stack trace.
                mensaje = "Mensage: " & ex.Message & Environment.NewLine
            Else
                mensaje = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & System.Environment.NewLine
            End If
            mensaje += "StackTrace: " & ex.StackTrace

            'Se agrega el nuevo objeto a la lista de excepciones
            Me.ExceptionList.Add(New AbstractException(mensaje))
        End Try

    End Function

    ''' <summary>
    ''' Sends DatosSolicitud through the singleton and returns the server's result for each request.
    ''' Results with a non-empty sMensaje are logged as exceptions but are still returned. If the
    ''' call itself throws, the empty list created here is returned, so PerformOperation sets the
    ''' central count to 0 and bEstatus to False. WebExceptions go to ObtieneError, and any other
    ''' exception keeps only its message.
    ''' </summary>
    Private Function EnviarSolicitudes() As List(Of wsBeldetorSyncSmartClient.SolicitudDto)
        Dim lstSolicitudDtows As New List(Of wsBeldetorSyncSmartClient.SolicitudDto)
        Dim bEstadoTransaccion As Boolean = False

        Dim solEnvioInformacion As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Solicitud")
        Try

            lstSolicitudDtows = solEnvioInformacion.EnvioSolicitudes()
            ' A result whose sMensaje is Nothing makes Length throw, which is handled by the Catch
            ' below; the list received from the server is still the one returned.
            Dim ers = From resultado As wsBeldetorSyncSmartClient.SolicitudDto In lstSolicitudDtows
                      Where resultado.sMensaje.Length > 0
                      Select resultado

            Dim ersListado As List(Of wsBeldetorSyncSmartClient.SolicitudDto) = ers.ToList()


            For Each reg As wsBeldetorSyncSmartClient.SolicitudDto In ersListado
                Me.ExceptionList.Add(New AbstractException(reg.sMensaje))
            Next
        Catch ex As Exception
            Dim exWeb As WebException = TryCast(ex, WebException)
            If exWeb IsNot Nothing Then
                ObtieneError(exWeb)
            Else
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End If
        End Try
        Return lstSolicitudDtows
    End Function

    ''' <summary>
    ''' Applies the server's answer to the local rows. Only results marked bEjecutado are written
    ''' back through UPDATE_SOLICITUD_SYNC, and the others are logged with the server's message.
    ''' Each update has its own Try, so one failing row does not stop the rest. Returns True in
    ''' every case.
    ''' </summary>
    Private Function ActualizaStatusEnvioSolicitud(ByVal listSolicitudes As List(Of wsBeldetorSyncSmartClient.SolicitudDto)) As Boolean
        Dim bandera As Boolean = True
        Dim daoSolicitud As New SolicitudDao(sqlConnection, sqlTransaction)
        For Each regSolicitud As wsBeldetorSyncSmartClient.SolicitudDto In listSolicitudes
            If regSolicitud.bEjecutado = True Then
                Try
                    daoSolicitud.UPDATE_SOLICITUD_SYNC(ConvertToSolicitudDto(regSolicitud))
                Catch ex As Exception
                    Me.ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                Me.ExceptionList.Add(New AbstractException(regSolicitud.sMensaje))
            End If
        Next
        Return bandera
    End Function

    ''' <summary>
    ''' Maps a returned web-service DTO back to a local SolicitudDto for the update, with bEjecutado
    ''' becoming bEnviar again. Only the fields assigned here are carried over. The priority,
    ''' cancellation and exam fields that GenerarListadoSolicitudes sends keep their default values
    ''' on the new object.
    ''' </summary>
    Private Function ConvertToSolicitudDto(dtows As wsBeldetorSyncSmartClient.SolicitudDto) As SolicitudDto
        Dim nuevoDto As New SolicitudDto
        nuevoDto.siAnio = dtows.siAnio
        nuevoDto.dcFolio = dtows.dcFolio
        nuevoDto.sCURPNino = dtows.sCURPNino
        nuevoDto.dFechaEmision = dtows.dFechaEmision
        nuevoDto.dFechaProbableInscripcion = dtows.dFechaProbableInscripcion
        nuevoDto.dFechaOrientacionInicial = dtows.dFechaOrientacionInicial
        nuevoDto.sObservaciones = dtows.sObservaciones
        nuevoDto.iCveEstatus = dtows.iCveEstatus
        nuevoDto.dFechaInscripcion = dtows.dFechaInscripcion
        nuevoDto.dFechaTramite = dtows.dFechaTramite
        nuevoDto.bEnviar = dtows.bEjecutado
        nuevoDto.iIdInternet = dtows.iIdInternet
        nuevoDto.iRedictaminacion = dtows.iRedictaminacion
        'Continuidad
        nuevoDto.bContinuidad = dtows.bContinuidad
        nuevoDto.dFechaContinuidad = dtows.dFechaContinuidad
        nuevoDto.siAnioReferenciaContinuidad = dtows.iAnioReferenciaContinuidad
        nuevoDto.dcFolioReferenciaContinuidad = dtows.iFolioReferenciaContinuidad
        nuevoDto.bDiscapacidad = dtows.bDiscapacidad
        nuevoDto.sCveNumeroSalaDiscapacidad = dtows.cCveNumeroSalaDiscapacidad
        Return nuevoDto
    End Function

    ''' <summary>
    ''' Turns the status of the WebException into a Spanish message that is added as a validation
    ''' error instead of going to ExceptionList. A status with no Case here, such as
    ''' CacheEntryNotFound or RequestProhibitedByProxy, adds no message at all.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As WebException)
        Select Case exWeb.Status
            Case WebExceptionStatus.ConnectFailure
                Me.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
            Case WebExceptionStatus.ConnectionClosed
                Me.AddValidationError("La conexión se ha cerrado prematuramente.")
            Case WebExceptionStatus.KeepAliveFailure
                Me.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
            Case WebExceptionStatus.MessageLengthLimitExceeded
                Me.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
            Case WebExceptionStatus.NameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
            Case WebExceptionStatus.Pending
                Me.AddValidationError("Está pendiente una solicitud asincrónica interna.")
            Case WebExceptionStatus.PipelineFailure
                Me.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
            Case WebExceptionStatus.ProtocolError
                Me.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
            Case WebExceptionStatus.ProxyNameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
            Case WebExceptionStatus.ReceiveFailure
                Me.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
            Case WebExceptionStatus.RequestCanceled
                Me.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
            Case WebExceptionStatus.SecureChannelFailure
                Me.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
            Case WebExceptionStatus.SendFailure
                Me.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
            Case WebExceptionStatus.ServerProtocolViolation
                Me.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
            Case WebExceptionStatus.Success
                Me.AddValidationError("No se ha encontrado ningún error.")
            Case WebExceptionStatus.Timeout
                Me.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
            Case WebExceptionStatus.TrustFailure
                Me.AddValidationError("No se ha podido validar un certificado del servidor.")
            Case WebExceptionStatus.UnknownError
                Me.AddValidationError("Se ha producido una excepción de tipo desconocido. ")
        End Select
    End Sub

End Class
