' Sends the pending exam-answer rows from the local database to a synchronization web service,
' marks the rows the server accepted as synchronized, and then reports a row count for the table.
' PerformOperation drives the flow: GenerarListadoEvDRespuestaExamen fills the shared
' EnvioInformacion singleton, EnviarEvDRespuestaExamen calls the service, and
' ActualizaStatusEnvioEvDRespuestaExamen writes back each executed row. The singleton is shared
' state, so its progress bar, URL and data lists are reset or overwritten on each run. Errors
' never stop the command; they are gathered in ExceptionList or as validation errors.
Imports System.Windows.Forms
Imports BELDETOR.Framework
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Command
Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports IxdeVio.Web.Service

Public Class DataSynctbl_EvDRespuestaExamenCmd
    Inherits AbstractCmd

    ''' <summary>
    ''' Server address from the constructor; PerformOperation copies it into the singleton's
    ''' UrlServer on every run, before any service call.
    ''' </summary>
    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Carries the table name and local row count in, and receives the central count and status
    ''' that PerformOperation computes; RegresaDto hands it back to the caller.
    ''' </summary>
    Private dto As ConteoTablasDto

    ''' <summary>
    ''' Subscribers get a progress text before the service call and an empty message once the count
    ''' has been sent.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)
    Public Event MandaMensaje As Mensaje

    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSynctbl_EvDRespuestaExamenCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The result is always True, because nothing assigns it again after the first line; callers
    ''' must inspect ExceptionList and the validation errors to learn whether anything failed.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        PerformOperation = True
        ' The singleton is configured first so that every later call made through it uses this
        ' command's progress bar and server address.
        Dim envioInfo As EnvioInformacion = EnvioInformacion.Instancia
        envioInfo.PrgBarSync = prgBarSync
        envioInfo.UrlServer = strServer

        Dim listEvDRespuestaExamen As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.EvDRespuestaExamenDto)

        ' Returns False only when reading the local rows throws; the rows are then not sent, but
        ' the count below still goes out.
        Dim bListadoGenerado As Boolean = GenerarListadoEvDRespuestaExamen()
        ' The service is called only when the list was built and there are rows to send. Otherwise
        ' iNumeroRegistrosCentral and bEstatus keep the values the caller placed in dto, and the
        ' count below is still sent.
        If bListadoGenerado AndAlso EnvioInformacion.Instancia.DatosEvDRespuestaExamen.Count > 0 Then
            listEvDRespuestaExamen = EnviarEvDRespuestaExamen()
            ActualizaStatusEnvioEvDRespuestaExamen(listEvDRespuestaExamen)
            ' The central count is set to the number of rows the server reports as processed. For
            ' example, 25 pending rows with 3 rejected gives 22.
            dto.iNumeroRegistrosCentral = listEvDRespuestaExamen.Where(Function(lis) lis.bEjecutado).Count()
            ' The status is True only when every pending row came back executed. With 25 pending
            ' and 22 executed it is False. If the service call throws, an empty list is returned,
            ' so the central count is 0 and, with 25 pending, the status is False.
            dto.bEstatus = (dto.iNumeroRegistrosCentral = EnvioInformacion.Instancia.DatosEvDRespuestaExamen.Count)
        End If

        'Enviando la información del conteo
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim oDto As New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto
        oDto.NombreTable = dto.sNombreTabla
        oDto.NumeroRegistros = dto.iNumeroRegistros
        oDto.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        oDto.Estatus = dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(oDto)
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            Dim listConteoTablas As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto) = envioInfo.EnvioConteoTablas()
        End If

        RaiseEvent MandaMensaje("")
    End Function

    ''' <summary>
    ''' Read after PerformOperation to get the central count and status it computed.
    ''' </summary>
    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

    ''' <summary>
    ''' Loads the local rows pending upload through the DAO on the command's connection and
    ''' transaction, and maps them into the service's DTO type inside the shared singleton list.
    ''' </summary>
    Private Function GenerarListadoEvDRespuestaExamen() As Boolean
        Dim bResult = True
        Dim eContextoDto As New EvDRespuestaExamenDto
        Try
            Dim contextoDao As New EvDRespuestaExamenDao(sqlConnection, sqlTransaction)
            Dim listContexto As List(Of EvDRespuestaExamenDto) = contextoDao.SEARCH_EVD_RESPUESTA_EXAMEN_SYNCENV()

            ' Cleared before filling so that rows left from an earlier run or another command are
            ' not counted or sent again.
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosEvDRespuestaExamen.Clear()


            ' Copies the same eight fields that ConvertToEvDRespuestaExamenDto copies back; the
            ' server-side flags bEjecutado and sMensaje are not set here.
            For Each eContextoDto In listContexto
                Dim oDto As New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.EvDRespuestaExamenDto
                oDto.iConsecutivo = eContextoDto.iConsecutivo
                oDto.sCveExamen = eContextoDto.sCveExamen
                oDto.sCURPNino = eContextoDto.sCURPNino
                oDto.sCvePregunta = eContextoDto.sCvePregunta
                oDto.sCveRespuesta = eContextoDto.sCveRespuesta
                oDto.iCveTipoEvaluacion = eContextoDto.iCveTipoEvaluacion
                oDto.sObservacion = eContextoDto.sObservacion
                oDto.bActivo = eContextoDto.bActivo

                IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosEvDRespuestaExamen.Add(oDto)

            Next
            GenerarListadoEvDRespuestaExamen = bResult
        Catch ex As Exception
            Dim strError As String
            If ex.InnerException Is Nothing Then
                strError = "Mensage: " & ex.Message & Environment.NewLine
            Else
                strError = "Mensage: " + ex.Message + " | " + ex.InnerException.Message & Environment.NewLine
            End If
            strError = strError & "StackTrace: " & ex.StackTrace
            ExceptionList.Add(New AbstractException(strError))
        End Try
    End Function

    ''' <summary>
    ''' Takes no arguments; PerformOperation calls it only after GenerarListadoEvDRespuestaExamen
    ''' has filled the shared list.
    ''' </summary>
    Private Function EnviarEvDRespuestaExamen() As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.EvDRespuestaExamenDto)
        Dim bResult As Boolean = False 'bandera que indica que hay resultados a procesar

        Dim listEvDRespuestaExamen As New List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.EvDRespuestaExamenDto)
        Dim envioInfo As EnvioInformacion = EnvioInformacion.Instancia

        RaiseEvent MandaMensaje("Enviando Información de PersonasAutorizadas")

        Try
            ' If this call throws, the empty list created above is what gets returned, so no rows
            ' are updated locally.
            listEvDRespuestaExamen = envioInfo.EnvioEvDRespuestaExamen()

            Dim listExceptions As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.EvDRespuestaExamenDto)
            ' Each returned row with a non-empty message becomes a separate ExceptionList entry
            ' for the log.
            listExceptions = listEvDRespuestaExamen.Where(Function(lis) lis.sMensaje.Length > 0).Select(Function(lis) lis).ToList()
            For Each item In listExceptions
                ExceptionList.Add(New AbstractException(item.sMensaje))
            Next
            ' A single summary validation error is added whenever the singleton reports
            ' synchronization exceptions, however many there are.
            If envioInfo.GetListExceptionSinc().Count > 0 Then
                Me.AddValidationError("No se sincronizó la información de algunas Respuestas del Examen de la Evaluación del Desarrollo del Niño, favor de verificar el archivo Log.")
            End If

        Catch ex As Exception
            ' Network failures are turned into readable validation errors by status; any other
            ' exception adds only its message.
            If TypeOf ex Is Net.WebException Then
                ObtieneError(DirectCast(ex, Net.WebException))
            Else
                ExceptionList.Add(New AbstractException(ex.Message))
            End If
        End Try

        Return listEvDRespuestaExamen
    End Function

    ''' <summary>
    ''' Walks the server's response and marks locally only the rows the server reports as executed.
    ''' </summary>
    Private Function ActualizaStatusEnvioEvDRespuestaExamen(ByVal listEvDRespuestaExamen As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.EvDRespuestaExamenDto)) As Boolean
        Dim bResult As Boolean = True


        Dim evDRespuestaExamenDao As New EvDRespuestaExamenDao(sqlConnection, sqlTransaction)
        '------ ACTUALIZAMOS LOS ESTATUS DE LOS ENVIADOS
        For Each item In listEvDRespuestaExamen
            If item.bEjecutado Then 'si es true significa que ya se procesó en el servidor
                ' Each update has its own Try, so one failed SQL update is logged and the
                ' remaining rows are still updated.
                Try
                    evDRespuestaExamenDao.UPDATE_EVD_RESPUESTA_EXAMEN_SYNC(ConvertToEvDRespuestaExamenDto(item))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message)) 'Agregamos el mensaje de error sql
                End Try
            Else
                'Enviamos la lista de Errores que venga del lado del Servidor
                ExceptionList.Add(New AbstractException(item.sMensaje)) 'Agregamos el mensaje de error del servidor
            End If
        Next

        ' Always True: bResult is never changed, and failures go only to ExceptionList.
        ActualizaStatusEnvioEvDRespuestaExamen = bResult
    End Function

    ''' <summary>
    ''' Rebuilds a local DTO from a server row so the DAO update can use the key and values the
    ''' server echoed back.
    ''' </summary>
    Private Function ConvertToEvDRespuestaExamenDto(ByVal dtows As IxdeVio.Web.Service.wsBeldetorSyncSmartClient.EvDRespuestaExamenDto) As EvDRespuestaExamenDto
        Dim oDto As New EvDRespuestaExamenDto

        oDto.iConsecutivo = dtows.iConsecutivo
        oDto.sCveExamen = dtows.sCveExamen
        oDto.sCURPNino = dtows.sCURPNino
        oDto.sCvePregunta = dtows.sCvePregunta
        oDto.sCveRespuesta = dtows.sCveRespuesta
        oDto.iCveTipoEvaluacion = dtows.iCveTipoEvaluacion
        oDto.sObservacion = dtows.sObservacion
        oDto.bActivo = dtows.bActivo

        ConvertToEvDRespuestaExamenDto = oDto
    End Function

    ''' <summary>
    ''' Each handled network status adds one Spanish validation error describing it.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As Net.WebException)
        Select Case exWeb.Status
            Case Net.WebExceptionStatus.ConnectFailure
                Me.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
            Case Net.WebExceptionStatus.ConnectionClosed
                Me.AddValidationError("La conexión se ha cerrado prematuramente.")
            Case Net.WebExceptionStatus.KeepAliveFailure
                Me.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
            Case Net.WebExceptionStatus.MessageLengthLimitExceeded
                Me.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
            Case Net.WebExceptionStatus.NameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
            Case Net.WebExceptionStatus.Pending
                Me.AddValidationError("Está pendiente una solicitud asincrónica interna.")
            Case Net.WebExceptionStatus.PipelineFailure
                Me.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
            Case Net.WebExceptionStatus.ProtocolError
                Me.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
            Case Net.WebExceptionStatus.ProxyNameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
            Case Net.WebExceptionStatus.ReceiveFailure
                Me.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
            Case Net.WebExceptionStatus.RequestCanceled
                Me.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
            Case Net.WebExceptionStatus.SecureChannelFailure
                Me.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
            Case Net.WebExceptionStatus.SendFailure
                Me.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
            Case Net.WebExceptionStatus.ServerProtocolViolation
                Me.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
            Case Net.WebExceptionStatus.Success
                Me.AddValidationError("No se ha encontrado ningún error.")
            Case Net.WebExceptionStatus.Timeout
                Me.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
            Case Net.WebExceptionStatus.TrustFailure
                Me.AddValidationError("No se ha podido validar un certificado del servidor.")
            ' A status outside these cases, such as CacheEntryNotFound, matches no branch and adds
            ' no message.
            Case Net.WebExceptionStatus.UnknownError
                Me.AddValidationError("Se ha producido una excepción de tipo desconocido. ")
        End Select
    End Sub
End Class
