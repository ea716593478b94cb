' Sends locally stored attendance rows to a remote sync service, then reports a table-count
' summary for them. PerformOperation drives the flow: it loads rows into the shared
' EnvioInformacion singleton, sends them, and marks accepted rows as synced through AsistenciaDao.
' It then writes the accepted count and a status flag into the ConteoTablasDto and sends that
' summary. Problems are collected in ExceptionList or as validation errors rather than thrown, and
' progress text goes out through the MandaMensaje event.
Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports IxdeVio.Web.Service
Imports System.Net
Imports System.Windows.Forms

Public Class DataSyncAsistenciasCmd
    Inherits AbstractCmd

    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Summary record that is passed in and filled during the run; callers read it back through
    ''' RegresaDto.
    ''' </summary>
    Private dto As ConteoTablasDto
    ''' <summary>
    ''' Used twice: it selects which rows the DAO search returns, and it decides the final bEstatus
    ''' value.
    ''' </summary>
    Private estatus As Integer

    Public Delegate Sub Mensaje(mensaje As String)
    Public Event MandaMensaje As Mensaje

    Public Sub New(AddressServBELDETORSync As String, barra As ProgressBar, dto As ConteoTablasDto, estatus As Integer)
        MyBase.New()
        Me.estatus = estatus
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        ' Sets the inherited bIsEncrypted flag; its effect lives in AbstractCmd.
        bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncAsistenciasCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    Protected Overrides Function PerformOperation() As Boolean

        Dim bResultado As Boolean = True

        ' EnvioInformacion is a shared singleton, so its progress bar and server URL must be set
        ' here before any send call runs.
        Dim envio As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia
        envio.PrgBarSync = Me.prgBarSync
        envio.UrlServer = strServer
        Me.GenerarListadoAsistencias()
        ' When the search finds no rows, the count and status in dto keep the values the caller
        ' supplied.
        If Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsistencia.Count > 0 Then
            ' If sending fails, this list is the empty one created in EnviarAsistencias, so no
            ' rows are updated and the central count becomes 0.
            Dim listReingresos As List(Of wsBeldetorSyncSmartClient.AsistenciaDto) = Me.EnviarAsistencias()
            Me.ActualizaStatusEnvioAsistencias(listReingresos)
            ' The central count is the number of rows the server accepted.
            Me.dto.iNumeroRegistrosCentral = listReingresos.Where(Function(lis) lis.bEjecutado).Count()
            ' For example, estatus 1 gives bEstatus False, and any other value gives True.
            If Me.estatus = 1 Then
                Me.dto.bEstatus = False
            Else
                Me.dto.bEstatus = True
            End If
        End If

        ' The count list is cleared first so that only this table's entry is sent.
        Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim dtows As New wsBeldetorSyncSmartClient.ConteoTablasDto()
        dtows.NombreTable = Me.dto.sNombreTabla
        dtows.NumeroRegistros = Me.dto.iNumeroRegistros
        dtows.NumeroRegistrosCentral = Me.dto.iNumeroRegistrosCentral
        dtows.Estatus = Me.dto.bEstatus
        Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(dtows)
        ' Right after the Add the list holds one entry, so the count send runs on every call.
        If Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            Dim list As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto) = envio.EnvioConteoTablas()
        End If
        RaiseEvent MandaMensaje("")
        ' bResultado is never changed, so the result is True; callers must check ExceptionList and
        ' the validation errors to learn about failures.
        Return bResultado
    End Function

    Public Function RegresaDto() As ConteoTablasDto
        Return Me.dto
    End Function

    ''' <summary>
    ''' Copies the rows returned for estatus into the singleton's DatosAsistencia, converting each
    ''' one to the web-service DTO. On an exception the function returns the Boolean default False.
    ''' Rows already added before the failure stay in the shared list.
    ''' </summary>
    Private Function GenerarListadoAsistencias() As Boolean
        Dim bResultado As Boolean = True
        Dim asistenciaDto As AsistenciaDto = New AsistenciaDto
        Try

            'ASISTENCIAS
            Dim listAsistenciaDto As List(Of AsistenciaDto)

            Dim ddFecha As New DateTime(2010, 12, 31)
            asistenciaDto.dFecha = ddFecha

            Dim asistenciaDao As New AsistenciaDao(Me.sqlConnection, Me.sqlTransaction)
            listAsistenciaDto = asistenciaDao.SEARCH_ASISTENCIAS_SYNC_ENVIOS(Me.estatus)

            ' Clearing the list stops rows from an earlier run being sent again.
            Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsistencia.Clear()
            For Each dto As AsistenciaDto In listAsistenciaDto
                Dim dtows As New wsBeldetorSyncSmartClient.AsistenciaDto()
                ' Calling .Value on these nullable fields throws if a row holds Nothing; the Catch
                ' below records that exception.
                dtows.iConsecutivo = dto.iConsecutivo.Value
                dtows.dFecha = dto.dFecha.Value
                dtows.sMesIngreso = dto.sMesIngreso
                dtows.sCURPNino = dto.sCURPNino
                dtows.iEsManual = dto.iEsManual
                dtows.sHora = dto.sHora
                dtows.iCveTipoPersona = dto.iCveTipoPersona.Value
                Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsistencia.Add(dtows)
            Next
            Return bResultado
        Catch ex As Exception
            Dim message As String
            ' The inner exception's message is appended when there is one, and the stack trace is
            ' added in both cases.
            If ex.InnerException Is Nothing Then
                message = "Mensage: " & ex.Message & Environment.NewLine
            Else
                message = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If

            message &= "StackTrace: " & ex.StackTrace

            Me.ExceptionList.Add(New AbstractException(message))
        End Try
    End Function

    ''' <summary>
    ''' Sends the rows in DatosAsistencia and returns the server's per-row results, which carry
    ''' bEjecutado and sMensaje. Any exception is caught here, so the caller always gets a list
    ''' back.
    ''' </summary>
    Private Function EnviarAsistencias() As List(Of wsBeldetorSyncSmartClient.AsistenciaDto)
        Dim bResultado = False
        Dim novedades As New List(Of wsBeldetorSyncSmartClient.AsistenciaDto)
        Dim envio As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Asistencias")
        Try
            novedades = envio.EnvioAsistencias()
            ' Each row that comes back with a non-empty message is recorded as an exception.
            Dim novedades2 As IEnumerable(Of wsBeldetorSyncSmartClient.AsistenciaDto) = novedades.Where(Function(lis) lis.sMensaje.Length > 0)
            Dim novedades3 As List(Of wsBeldetorSyncSmartClient.AsistenciaDto) = novedades2.Select(Function(lis) lis).ToList()
            For Each o In novedades3
                Me.ExceptionList.Add(New AbstractException(o.sMensaje))
            Next

            ' One summary validation error is added when the proxy's own sync-exception list is
            ' not empty.
            If envio.GetListExceptionSinc().Count > 0 Then
                Me.AddValidationError("No se sincronizó la información de algunas Asistencias, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ' Network failures are turned into readable validation errors; every other exception
            ' keeps only its message.
            If TypeOf ex Is WebException Then
                ObtieneError(DirectCast(ex, WebException))
            Else
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End If
        End Try

        Return novedades
    End Function
    ''' <summary>
    ''' Marks each row the server accepted as synced in the local database and records the server's
    ''' message for each rejected row. A failed update is recorded and the loop moves on, so one bad
    ''' row does not stop the rest. For example, 5 rows with 3 accepted give 3 updates and 2
    ''' messages. bResultado is never changed, so the result is True.
    ''' </summary>
    Private Function ActualizaStatusEnvioAsistencias(ByVal listAsistencias As List(Of wsBeldetorSyncSmartClient.AsistenciaDto)) As Boolean
        Dim bResultado As Boolean = True
        Dim asistenciaDao As AsistenciaDao = New AsistenciaDao(Me.sqlConnection, Me.sqlTransaction)

        For Each dto As wsBeldetorSyncSmartClient.AsistenciaDto In listAsistencias
            If dto.bEjecutado Then
                Try
                    asistenciaDao.UPDATE_ASISTENCIA_SYNC(ConvertToAsistenciaDto(dto))
                Catch ex As Exception
                    Me.ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                Me.ExceptionList.Add(New AbstractException(dto.sMensaje))
            End If
        Next
        Return bResultado
    End Function

    ''' <summary>
    ''' Reverses the field mapping from GenerarListadoAsistencias so that AsistenciaDao receives its
    ''' own DTO type.
    ''' </summary>
    Private Function ConvertToAsistenciaDto(ByVal dtows As wsBeldetorSyncSmartClient.AsistenciaDto) As AsistenciaDto
        Dim dto As New AsistenciaDto

        dto.iConsecutivo = dtows.iConsecutivo
        dto.dFecha = dtows.dFecha
        dto.sMesIngreso = dtows.sMesIngreso
        dto.sCURPNino = dtows.sCURPNino
        dto.iEsManual = dtows.iEsManual
        dto.sHora = dtows.sHora
        dto.iCveTipoPersona = dtows.iCveTipoPersona

        Return dto
    End Function

    ''' <summary>
    ''' Adds one Spanish validation message chosen by the WebException status. Statuses not listed
    ''' here add no message at all.
    ''' </summary>
    Private Sub ObtieneError(exWeb As WebException)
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
