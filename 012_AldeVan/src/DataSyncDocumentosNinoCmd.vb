' Sends DocumentosNino records from the local database to a sync web service, then reports the
' table's count result. PerformOperation sets the server address and progress bar on the shared
' EnvioInformacion instance. GenerarListadoDocumentosNino then loads DAO rows into that instance's
' DatosDocumentosNino, and EnviarDocumentosNino sends them, turning per-record server messages and
' web failures into errors. The ConteoTablasDto passed to the constructor gets the accepted count
' and a status, and is copied into the single DatosConteoTablas entry sent last. Because data
' moves through the singleton's lists, the listing step has to run before the send.
Imports BELDETOR.Command
Imports BELDETOR.Command.ConstCmd
Imports BELDETOR.Dao
Imports BELDETOR.Framework.Exceptions
Imports IxdeVio.Web.Service
Imports BELDETOR.Dto

Public Class DataSyncDocumentosNinoCmd
    Inherits AbstractCmd

    '< Atributos Generales >
    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Caller-supplied counters: PerformOperation writes iNumeroRegistrosCentral and bEstatus into
    ''' this object, and RegresaDto hands the same instance back.
    ''' </summary>
    Private dto As ConteoTablasDto

    ''' <summary>
    ''' Only stores the URL and progress bar; they reach the shared sender when PerformOperation
    ''' runs. The constructor also sets the base command's bIsEncrypted flag.
    ''' </summary>
    Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        bIsEncrypted = True

    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncDocumentosNinoCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns salida, which nothing here changes, so the result is True even when the read or send
    ''' fails. Outcomes show up through dto.bEstatus, ExceptionList and validation errors instead.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean

        Dim salida As Boolean = True
        Dim cEnvioInformacion As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia
        ' The singleton is shared, so its progress bar and URL are overwritten on each run before
        ' anything is sent.
        cEnvioInformacion.PrgBarSync = prgBarSync
        cEnvioInformacion.UrlServer = strServer
        ' The Boolean result is not checked; if the DAO call throws, the list stays empty and the
        ' send below is skipped.
        GenerarListadoDocumentosNino()
        ' With nothing to send, dto keeps whatever iNumeroRegistrosCentral and bEstatus the caller
        ' gave it, and the count summary below is still sent.
        If Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosDocumentosNino.Count > 0 Then
            ' Snapshot of the error count, so that errors logged during the read do not affect the
            ' status; only errors added by the send do.
            Dim erroresPrevios As Integer = ExceptionList.Count
            Dim listaEnviada As List(Of BELDETOR.Dto.BDSIAGSync.DocumentosNinoDtoSync) = EnviarDocumentosNino()
            ' Example: the server returns 5 records, 3 with bEjecutado and all with empty
            ' sMensaje, giving a central count of 3 and status True. If one of them carries a
            ' message, an error is added and the counts differ, so status is False and the central
            ' count is left as it was. A web failure leaves the list empty, which also gives
            ' False.
            If listaEnviada.Count > 0 AndAlso ExceptionList.Count = erroresPrevios Then
                ' The central count is the number of records the server accepted.
                ' It is only set when the send returned records and none came back with an sMensaje.
                dto.iNumeroRegistrosCentral = listaEnviada.Where(Function(lis) lis.bEjecutado).Count()
                ' Status is set to True only when the send completed without errors.
                dto.bEstatus = True
            Else
                dto.bEstatus = False
            End If

        End If

        ' Cleared so the summary sent below carries only this table's counters and none of the
        ' entries left on the shared instance by an earlier run.
        Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim conteoTablasDto As New wsBeldetorSyncSmartClient.ConteoTablasDto
        conteoTablasDto.NombreTable = dto.sNombreTabla
        conteoTablasDto.NumeroRegistros = dto.iNumeroRegistros
        conteoTablasDto.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        conteoTablasDto.Estatus = dto.bEstatus
        Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(conteoTablasDto)

        ' The list holds the entry just added, so the summary is sent on each run, including when
        ' no documents existed.
        If Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            cEnvioInformacion.EnvioConteoTablas()
        End If
        ' The empty message lets listeners clear the progress text raised during the send.
        RaiseEvent MandaMensaje("")
        Return salida
    End Function
    '< Métodos Generales >

    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

    '< Métodos Especificos >
    Private Function GenerarListadoDocumentosNino() As Boolean
        Dim salida As Boolean = True
        Try
            ' Cleared before the DAO read so records from a previous run on the shared instance
            ' are not sent again, even if the read throws.
            Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosDocumentosNino.Clear()
            Dim daoDocumentosNino As New DocumentosNinoDao(Me.sqlConnection, sqlTransaction)
            Dim docNino As List(Of DocumentosNinosDto) = daoDocumentosNino.ObtenerDocumentosNinosSync()
            For Each documentoNino As DocumentosNinosDto In docNino
                Dim documentoNinoDtoSync As New BDSIAGSync.DocumentosNinoDtoSync
                documentoNinoDtoSync.CveDocumento = documentoNino.sCveDocumento
                documentoNinoDtoSync.CveGrupoDocumento = documentoNino.sCveGrupoDocumento
                documentoNinoDtoSync.CURPNino = documentoNino.sCURPNino
                Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosDocumentosNino.Add(documentoNinoDtoSync)
            Next
            Return salida
        Catch ex As Exception
            Dim strError As String
            If ex.InnerException Is Nothing Then
                strError = "Mensage: " & ex.Message & Environment.NewLine
            Else
                strError = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If
            strError &= "StackTrace: " & ex.StackTrace
            ExceptionList.Add(New AbstractException(strError))
            Exit Try
        End Try
    End Function

    ''' <summary>
    ''' Raises the progress message, sends the queued records and returns what the server sent back.
    ''' Each returned record with a non-empty sMensaje becomes one ExceptionList entry, but the
    ''' records are still returned so the caller can count bEjecutado.
    ''' </summary>
    Private Function EnviarDocumentosNino() As List(Of BELDETOR.Dto.BDSIAGSync.DocumentosNinoDtoSync)

        Dim listaDocumentosNinosSalida As New List(Of BELDETOR.Dto.BDSIAGSync.DocumentosNinoDtoSync)
        Dim cEnvioInformacion As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de DocumentosNino")
        Try
            listaDocumentosNinosSalida = cEnvioInformacion.EnvioDocumentosNino()
            Dim listaDocumentosNinoSyncError = (From docSyncError As BELDETOR.Dto.BDSIAGSync.DocumentosNinoDtoSync In listaDocumentosNinosSalida Where docSyncError.sMensaje.Length > 0 Select docSyncError).ToList
            For Each docNino As BDSIAGSync.DocumentosNinoDtoSync In listaDocumentosNinoSyncError
                ExceptionList.Add(New AbstractException(docNino.sMensaje))
            Next

        Catch ex As Exception
            ' Web send failures become validation errors through ObtieneError; other failures
            ' are added to ExceptionList. The list returned is then empty.
            If TypeOf ex Is System.Net.WebException Then
                Me.ObtieneError(DirectCast(ex, System.Net.WebException))
            Else
                ExceptionList.Add(New AbstractException(ex.Message))
            End If
        End Try
        Return listaDocumentosNinosSalida

    End Function

    ''' <summary>
    ''' Turns a WebException status into one Spanish validation error; a status not listed adds
    ''' nothing. These errors go through AddValidationError rather than ExceptionList, so the
    ''' error-count snapshot in PerformOperation does not see them.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As System.Net.WebException)
        Select Case exWeb.Status
            Case System.Net.WebExceptionStatus.ConnectFailure
                Me.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
                Exit Select
            Case System.Net.WebExceptionStatus.ConnectionClosed
                Me.AddValidationError("La conexión se ha cerrado prematuramente.")
                Exit Select
            Case System.Net.WebExceptionStatus.KeepAliveFailure
                Me.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
                Exit Select
            Case System.Net.WebExceptionStatus.MessageLengthLimitExceeded
                Me.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
                Exit Select
            Case System.Net.WebExceptionStatus.NameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
                Exit Select
            Case System.Net.WebExceptionStatus.Pending
                Me.AddValidationError("Está pendiente una solicitud asincrónica interna.")
                Exit Select
            Case System.Net.WebExceptionStatus.PipelineFailure
                Me.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
                Exit Select
            Case System.Net.WebExceptionStatus.ProtocolError
                Me.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
                Exit Select
            Case System.Net.WebExceptionStatus.ProxyNameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
                Exit Select
            Case System.Net.WebExceptionStatus.ReceiveFailure
                Me.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
                Exit Select
            Case System.Net.WebExceptionStatus.RequestCanceled
                Me.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
                Exit Select
            Case System.Net.WebExceptionStatus.SecureChannelFailure
                Me.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
                Exit Select
            Case System.Net.WebExceptionStatus.SendFailure
                Me.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
                Exit Select
            Case System.Net.WebExceptionStatus.ServerProtocolViolation
                Me.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
                Exit Select
            Case System.Net.WebExceptionStatus.Success
                Me.AddValidationError("No se ha encontrado ningún error.")
                Exit Select
            Case System.Net.WebExceptionStatus.Timeout
                Me.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
                Exit Select
            Case System.Net.WebExceptionStatus.TrustFailure
                Me.AddValidationError("No se ha podido validar un certificado del servidor.")
                Exit Select
            Case System.Net.WebExceptionStatus.UnknownError
                Me.AddValidationError("Se ha producido una excepción de tipo desconocido. ")
                Exit Select
        End Select
    End Sub

    '< Eventos >
    Public Delegate Sub Mensaje(ByVal mensaje As String)
    ''' <summary>
    ''' Raised with progress text before the send and with an empty string at the end of
    ''' PerformOperation.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

End Class
