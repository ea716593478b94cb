' Sends locally stored authorized-person attendance records to a sync server through the shared
' EnvioInformacion singleton, marks the accepted ones as synced in the local database, and then
' reports a one-row table-count summary to the same server. PerformOperation drives the flow in a
' fixed order. GenerarListadoAsistenciaPersonaAut loads the pending rows into the singleton's
' DatosAsistenciaPersonaAut list, and EnviarAsistenciaPersonaAut posts that list and returns
' per-record results. ActualizaStatusEnvioAsistenciaPersonaAut then writes back the accepted ones.
' The singleton's lists are shared state, cleared and refilled on each run. The ConteoTablasDto
' passed in is updated in place and read back through RegresaDto. Failures in listing, sending and
' per-record updates go to ExceptionList or to validation errors instead of being rethrown.
Imports System.Net
Imports System.Windows.Forms
Imports BELDETOR.Command
Imports BELDETOR.Dto
Imports BELDETOR.Dao
Imports BELDETOR.Framework
Public Class DataSyncAsistenciasPersonasAutCmd
    Inherits AbstractCmd

    ''' <summary>
    ''' Server address copied into EnvioInformacion.UrlServer at the start of every
    ''' PerformOperation, so the singleton always targets the address of the command being run.
    ''' </summary>
    Private strServer As String
    ''' <summary>
    ''' Handed to the singleton as its PrgBarSync before any send.
    ''' </summary>
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Table-count summary owned by the caller; PerformOperation overwrites iNumeroRegistrosCentral
    ''' and bEstatus only when records were actually sent, then copies all four fields into the web
    ''' summary.
    ''' </summary>
    Private dto As ConteoTablasDto
    ''' <summary>
    ''' Selects which local rows the DAO search returns, and also sets the summary flag: 1 yields
    ''' bEstatus False, any other value yields True.
    ''' </summary>
    Private estatus As Integer

    Public Delegate Sub Mensaje(ByVal mensaje As String)

    ''' <summary>
    ''' Raised with a progress text just before the attendance send, and with an empty string when
    ''' PerformOperation finishes.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

    Public Sub New(ByVal AddressServBELDETORSync As String, barra As ProgressBar, dto As ConteoTablasDto, ByVal estatus As Integer)
        Me.estatus = estatus
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        Me.bIsEncrypted = True
    End Sub
    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function
    Protected Overrides Function GetName() As String
        Return "DataSyncAsistenciasPersonasAutCmd"
    End Function
    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function
    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Always returns True; the real outcome is read from ExceptionList, the validation errors and
    ''' the updated dto. The count summary is sent even when no attendance records were sent.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim response As Boolean = True
        Dim EnvioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia
        EnvioInformacion.PrgBarSync = prgBarSync
        EnvioInformacion.UrlServer = strServer
        Dim listaAsistenciapersonaAut As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto)

        ' This list is filled here. When it could not be fully built or is empty, nothing is sent, and
        ' iNumeroRegistrosCentral and bEstatus keep the values the dto came in with.
        If GenerarListadoAsistenciaPersonaAut() AndAlso (IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsistenciaPersonaAut.Count > 0) Then
            ' If the send throws, this gets back an empty list, so no rows are updated and
            ' iNumeroRegistrosCentral becomes 0 while bEstatus is still set.
            listaAsistenciapersonaAut = EnviarAsistenciaPersonaAut()
            ActualizaStatusEnvioAsistenciaPersonaAut(listaAsistenciapersonaAut)
            ' This is the number of records the server accepted.
            dto.iNumeroRegistrosCentral = listaAsistenciapersonaAut.Where(Function(lis) lis.bEjecutado).Count()
            ' Example: estatus 2 sets bEstatus to True; estatus 1 sets it to False.
            If estatus = 1 Then
                dto.bEstatus = False
            Else
                dto.bEstatus = True
            End If
        End If

        ' Cleared first so the summary sent below holds exactly this table's single entry and
        ' nothing left from an earlier command.
        IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim conteoTablasWsDto As New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto
        conteoTablasWsDto.NombreTable = dto.sNombreTabla
        conteoTablasWsDto.NumeroRegistros = dto.iNumeroRegistros
        conteoTablasWsDto.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        conteoTablasWsDto.Estatus = dto.bEstatus


        IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(conteoTablasWsDto)

        Dim listaDatosConteoTablas As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto)
        If IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            listaDatosConteoTablas = EnvioInformacion.EnvioConteoTablas()
        End If
        ' Sent after both sends, so listeners receive it once per run whether or not attendance
        ' data went out.
        RaiseEvent MandaMensaje("")
        Return response
    End Function

    ''' <summary>
    ''' Returns the same instance given to the constructor, carrying the values PerformOperation
    ''' wrote into it.
    ''' </summary>
    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function
    ''' <summary>
    ''' Returns True only when every row from the DAO was converted and queued. Any exception is
    ''' caught and logged with its inner message and stack trace, and the function returns False,
    ''' which stops PerformOperation from sending.
    ''' </summary>
    Private Function GenerarListadoAsistenciaPersonaAut() As Boolean
        Dim response As Boolean = True
        Dim daoAsistencia As AsistenciaPersonaAutDao
        Dim dtoAsistencia As New AsistenciaPersonaAutDto

        Try
            daoAsistencia = New AsistenciaPersonaAutDao(sqlConnection, sqlTransaction)

            Dim listaAsistenciaPersonaAut = daoAsistencia.SEARCH_ASISTENCIA_PERSONA_AUTORIZADA_SYNC_ENVIOS(estatus)
            ' Clearing before the loop keeps records from a previous run from being resent; after
            ' a failure the list may hold only the rows converted before the error.
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsistenciaPersonaAut.Clear()
            For Each Asistencia As AsistenciaPersonaAutDto In listaAsistenciaPersonaAut
                Dim AsistenciaPersonaAutwsDto = New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto
                AsistenciaPersonaAutwsDto.sMesIngreso = Asistencia.sMesIngreso
                ' Reading Value on an empty nullable throws, so a row with no date or no
                ' consecutive number ends the whole listing through the catch below.
                AsistenciaPersonaAutwsDto.dFecha = Asistencia.dFecha.Value
                AsistenciaPersonaAutwsDto.sCurpNino = Asistencia.sCURPNino
                AsistenciaPersonaAutwsDto.iConsecutivo = Asistencia.iConsecutivo.Value
                AsistenciaPersonaAutwsDto.sCvePersonaAutorizada = Asistencia.sCvePersonaAutorizada
                IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsistenciaPersonaAut.Add(AsistenciaPersonaAutwsDto)
            Next
            Return response
        Catch ex As Exception
            Dim msg As String
            If Not ex.InnerException Is Nothing Then
                msg = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            Else
                msg = "Mensage: " & ex.Message & Environment.NewLine
            End If
            msg &= "StackTrace: " & ex.StackTrace
            ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(msg))
        End Try
        ' Reached only from the catch, because the success path returns inside the Try.
        Return False
    End Function

    ''' <summary>
    ''' Posts the queued list and returns the server's per-record answers. Any exception leaves the
    ''' result as the empty list created at the start, never Nothing, so callers can iterate it
    ''' safely.
    ''' </summary>
    Private Function EnviarAsistenciaPersonaAut() As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto)
        Dim bEnviaActualizacion As Boolean = False
        Dim listaConDatosObtenidosCentral As New List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto)
        Dim EnvioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de AsistenciaPersonaAut")

        Try
            listaConDatosObtenidosCentral = EnvioInformacion.EnvioAsistenciasPersonasAut()

            ' Every answer carrying a non-empty message is logged as an exception, whether or not
            ' it was marked executed.
            Dim listaConDatosObtenidosCentralDto As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto) = (From lis In listaConDatosObtenidosCentral Where lis.sMensaje.Length > 0 Select lis).ToList
            For Each DtoPersonaIDC As IxdeVio.Web.Service.wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto In listaConDatosObtenidosCentralDto
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(DtoPersonaIDC.sMensaje))
            Next
            ' Adds one summary validation error pointing to the log when the singleton collected
            ' any sync exceptions, rather than one error per record.
            If EnvioInformacion.GetListExceptionSinc().Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Asistencias de Personas Autorizadas, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ' Network failures are turned into a readable validation error by status, while any
            ' other exception is only logged with its message.
            If TypeOf ex Is WebException Then
                ObtieneError(DirectCast(ex, WebException))
            Else
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
            End If
        End Try
        Return listaConDatosObtenidosCentral
    End Function
    ''' <summary>
    ''' For each answer, updates the local row when the server marked it executed; otherwise logs
    ''' the server message. An update failure is logged and the loop moves to the next record, so
    ''' one bad row does not stop the rest. Always returns True.
    ''' </summary>
    Private Function ActualizaStatusEnvioAsistenciaPersonaAut(ByVal listAsistenciaPersonaAut As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto)) As Boolean
        Dim response As Boolean = True
        Dim daoAsistencia As New AsistenciaPersonaAutDao(sqlConnection, sqlTransaction)
        For Each asistenciaPersonaAut As IxdeVio.Web.Service.wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto In listAsistenciaPersonaAut
            If asistenciaPersonaAut.bEjecutado Then
                Try
                    daoAsistencia.UPDATE_ASISTENCIA_PERSONA_AUTORIZADA_SYNC(ConvertToAsistenciaPersonaAutDto(asistenciaPersonaAut))
                Catch exAct As Exception
                    ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(exAct.Message))
                End Try
            Else
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(asistenciaPersonaAut.sMensaje))
            End If
        Next
        Return response
    End Function

    ''' <summary>
    ''' Builds a local dto from the five fields the server sends back, giving the update the values
    ''' it needs to find the row.
    ''' </summary>
    Private Function ConvertToAsistenciaPersonaAutDto(dtows As IxdeVio.Web.Service.wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto) As AsistenciaPersonaAutDto
        Dim dto As New AsistenciaPersonaAutDto
        dto.sMesIngreso = dtows.sMesIngreso
        dto.dFecha = dtows.dFecha
        dto.sCURPNino = dtows.sCurpNino
        dto.iConsecutivo = dtows.iConsecutivo
        dto.sCvePersonaAutorizada = dtows.sCvePersonaAutorizada

        Return dto
    End Function

    ''' <summary>
    ''' Maps a WebException status to a Spanish validation message. A status not listed here adds no
    ''' validation error, so that failure leaves no trace in either error list.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As WebException)
        Select Case exWeb.Status
            Case WebExceptionStatus.ConnectFailure
                AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
                Exit Select
            Case WebExceptionStatus.ConnectionClosed
                AddValidationError("La conexión se ha cerrado prematuramente.")
                Exit Select
            Case WebExceptionStatus.KeepAliveFailure
                AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
                Exit Select
            Case WebExceptionStatus.MessageLengthLimitExceeded
                AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
                Exit Select
            Case WebExceptionStatus.NameResolutionFailure
                AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
                Exit Select
            Case WebExceptionStatus.Pending
                AddValidationError("Está pendiente una solicitud asincrónica interna.")
                Exit Select
            Case WebExceptionStatus.PipelineFailure
                AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
                Exit Select
            Case WebExceptionStatus.ProtocolError
                AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
                Exit Select
            Case WebExceptionStatus.ProxyNameResolutionFailure
                AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
                Exit Select
            Case WebExceptionStatus.ReceiveFailure
                AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
                Exit Select
            Case WebExceptionStatus.RequestCanceled
                AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
                Exit Select
            Case WebExceptionStatus.SecureChannelFailure
                AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
                Exit Select
            Case WebExceptionStatus.SendFailure
                AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
                Exit Select
            Case WebExceptionStatus.ServerProtocolViolation
                AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
                Exit Select
            ' Included so even a WebException reporting Success still produces a validation error.
            Case WebExceptionStatus.Success
                AddValidationError("No se ha encontrado ningún error.")
                Exit Select
            Case WebExceptionStatus.Timeout
                AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
                Exit Select
            Case WebExceptionStatus.TrustFailure
                AddValidationError("No se ha podido validar un certificado del servidor.")
                Exit Select
            Case WebExceptionStatus.UnknownError
                AddValidationError("Se ha producido una excepción de tipo desconocido. ")
                Exit Select
        End Select
    End Sub
End Class
