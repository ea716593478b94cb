' Runs one sync pass that sends a child's disability records to a remote sync service and then
' reports a row count for the table. PerformOperation drives the flow: it loads local rows into
' the shared EnvioInformacion singleton list, sends them, marks the rows the server accepted, and
' then posts a single count entry built from the ConteoTablasDto given to the constructor. The
' singleton's lists, URL and progress bar are process-wide, so this command overwrites them and
' clears them before use. Errors are gathered in ExceptionList or as validation errors rather than
' thrown, and progress text goes out through the MandaMensaje event.
Imports BELDETOR.Framework
Imports BELDETOR.Command
Imports BELDETOR.Dto
Imports BELDETOR.Dto.BDSIAGSync
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports BELDETOR.Dao

Public Class DataSyncDiscapacidadesNinoCmd
    Inherits AbstractCmd

    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Count record supplied by the caller, filled in by PerformOperation with the central count
    ''' and status, and handed back through RegresaDto.
    ''' </summary>
    Dim dto As ConteoTablasDto

    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar,
                   ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        Me.bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncDiscapacidadesNinoCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function


    ''' <summary>
    ''' Returns False only when the local read fails; failures while sending or updating are
    ''' recorded in ExceptionList or validation errors and do not change the result.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim blnRes As Boolean = True
        Dim objWs As EnvioInformacion = EnvioInformacion.Instancia
        ' The singleton is shared, so the progress bar and server URL must be set here before any
        ' send call uses them.
        objWs.PrgBarSync = prgBarSync
        objWs.UrlServer = strServer


        ' On a failed read the shared list is emptied so that rows from a partial or earlier load
        ' are never sent.
        If Not GenerarListadoDiscapacidadNino() Then
            EnvioInformacion.Instancia.DatosDiscapacidadNino.Clear()
            blnRes = False
        End If
        ' With no rows to send, iNumeroRegistrosCentral and bEstatus keep whatever values the
        ' caller put in dto.
        If EnvioInformacion.Instancia.DatosDiscapacidadNino.Count > 0 Then
            Dim listDiscapacidadNino As List(Of DiscapacidadNinoDtoSync) = EnviarDiscapacidadNino()
            ' The central count is the number of rows the server accepted.
            If listDiscapacidadNino.Count > 0 Then
                ActualizaStatusEnvioDiscapacidadNino(listDiscapacidadNino)
                ' For example, if the server returns 5 rows and 3 have bEjecutado True, the
                ' central count becomes 3.
                dto.iNumeroRegistrosCentral = listDiscapacidadNino.Where(Function(lis) lis.bEjecutado).Count()
                dto.bEstatus = True
            Else
                ' An empty reply, including the empty list returned when the send call threw,
                ' marks the table as failed.
                dto.bEstatus = False
            End If
        End If
        ' Clearing first makes this the only count entry sent, so counts from other tables'
        ' commands are not re-sent.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim objConteo = New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto
        objConteo.NombreTable = dto.sNombreTabla
        objConteo.NumeroRegistros = dto.iNumeroRegistros
        objConteo.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        objConteo.Estatus = dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(objConteo)
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            Dim t = objWs.EnvioConteoTablas()
        End If

        ' Sending an empty message clears the progress text shown by subscribers.
        RaiseEvent MandaMensaje("")
        Return blnRes
    End Function

    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

    ''' <summary>
    ''' Returns True after loading every pending row into the shared list, or False (the Boolean
    ''' default) when the query or the copy throws, with the message, inner message and stack trace
    ''' logged.
    ''' </summary>
    Private Function GenerarListadoDiscapacidadNino() As Boolean
        Dim blnResult As Boolean
        Dim blnRes As Boolean = True
        Dim daoDiscapacidadNino As DiscapacidadNinoDao
        Dim objDiscapacidadNino As DiscapacidadesNinoDto = New DiscapacidadesNinoDto

        Try
            daoDiscapacidadNino = New DiscapacidadNinoDao(Me.sqlConnection, Me.sqlTransaction)
            ' The DAO runs on the command's connection and transaction, so it depends on the base
            ' class having opened them.
            Dim lstDiscapacidadNino As List(Of DiscapacidadesNinoDto) = daoDiscapacidadNino.SEARCH_DISCAPACIDADES_NINO_SYNC()
            ' Cleared just before filling, so the list holds only the rows from this query.
            EnvioInformacion.Instancia.DatosDiscapacidadNino.Clear()
            For Each objDiscap As DiscapacidadesNinoDto In lstDiscapacidadNino
                Dim objDiscSync As DiscapacidadNinoDtoSync = New DiscapacidadNinoDtoSync
                objDiscSync.sCveDiscapacidad = objDiscap.sCveDiscapacidad
                objDiscSync.sCveGrupoDiscapacidad = objDiscap.sCveGrupoDiscapacidad
                objDiscSync.sCURPNino = objDiscap.sCURPNino
                objDiscSync.iConsecutivo = objDiscap.iConsecutivo
                objDiscSync.dFechaInicioDiscapacidad = objDiscap.dFechaInicioDiscapacidad
                objDiscSync.dFechaFinDiscapacidad = objDiscap.dFechaFinDiscapacidad
                EnvioInformacion.Instancia.DatosDiscapacidadNino.Add(objDiscSync)
            Next
            blnResult = blnRes
        Catch ex As Exception
            Dim sMensage As String
            If ex.InnerException Is Nothing Then
                sMensage = "Mensage: " & ex.Message & Environment.NewLine
            Else
                sMensage = "Mensage: " & ex.Message & " | " & ex.InnerException.Message &
                           Environment.NewLine
            End If
            sMensage += ("StackTrace: " & ex.StackTrace)


            Me.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(sMensage))
        End Try
        Return blnResult
    End Function

    ''' <summary>
    ''' Returns the server's per-row results, or an empty list when the call throws, which
    ''' PerformOperation reads as a failed send.
    ''' </summary>
    Private Function EnviarDiscapacidadNino() As List(Of DiscapacidadNinoDtoSync)
        Dim blnRes As Boolean = False
        Dim listDiscapacidadNino As List(Of DiscapacidadNinoDtoSync) = New List(Of DiscapacidadNinoDtoSync)
        Dim objWs As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Discapacidades Niños")
        Try

            listDiscapacidadNino = objWs.EnvioDiscapacidadNino()


            ' Rows that come back with a non-empty sMensaje carry a server-side error, and each
            ' one is logged as an exception.
            Dim listAbstractErr As List(Of DiscapacidadNinoDtoSync) = (From lis As DiscapacidadNinoDtoSync In
                                                                      listDiscapacidadNino Where lis.sMensaje.Length >
                                                                      0 Select lis).ToList()
            For Each objAbsErr As DiscapacidadNinoDtoSync In listAbstractErr
                Me.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(objAbsErr.sMensaje))
            Next

            ' This reads the singleton's own exception list, not ExceptionList, so errors the
            ' proxy caught during the send still produce a user-facing warning.
            If objWs.GetListExceptionSinc.Count > 0 Then
                AddValidationError(
                    "No se sincronizó la información de algunas Discapacidades de Niños, favor de verificar el archivo Log.")
            End If
        Catch Ex As Exception
            ' Network failures are turned into readable validation errors by ObtieneError, and any
            ' other error keeps its raw message.
            Dim exWeb As Net.WebException = TryCast(Ex, Net.WebException)
            If exWeb IsNot Nothing Then
                ObtieneError(exWeb)
            Else
                Me.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(Ex.Message))
            End If
        End Try
        Return listDiscapacidadNino
    End Function

    ''' <summary>
    ''' Marks the accepted rows as synced in the local database through the DAO, using the command's
    ''' shared connection and transaction; the result is always True.
    ''' </summary>
    Private Function ActualizaStatusEnvioDiscapacidadNino(ByVal listDiscapacidadNino As List(Of DiscapacidadNinoDtoSync)) _
        As Boolean
        Dim blnRes As Boolean = True

        Dim daoDiscapacidadNino As DiscapacidadNinoDao = New DiscapacidadNinoDao(Me.sqlConnection, Me.sqlTransaction)
        For Each objDiscapacidadNino As DiscapacidadNinoDtoSync In listDiscapacidadNino
            ' Only accepted rows are updated, and each update has its own Try, so one failed row
            ' does not stop the rest.
            If objDiscapacidadNino.bEjecutado Then
                Try

                    daoDiscapacidadNino.UPDATE_DISCAPACIDADES_NINO_SYNC(ConvertToDiscapacidadNinoDto(objDiscapacidadNino))

                Catch ex As Exception
                    Me.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
                End Try

            Else
                ' Rejected rows stay unmarked and their server message is logged, so they are
                ' picked up again on a later sync.
                Me.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(objDiscapacidadNino.sMensaje))
            End If
        Next
        Return blnRes
    End Function

    ''' <summary>
    ''' Copies back the same six fields that GenerarListadoDiscapacidadNino copied out, so the
    ''' update identifies the row by the values the server echoed.
    ''' </summary>
    Private Function ConvertToDiscapacidadNinoDto(ByVal dtows As DiscapacidadNinoDtoSync) _
        As DiscapacidadesNinoDto
        Dim objResp As DiscapacidadesNinoDto = New DiscapacidadesNinoDto
        objResp.sCveDiscapacidad = dtows.sCveDiscapacidad
        objResp.sCveGrupoDiscapacidad = dtows.sCveGrupoDiscapacidad
        objResp.sCURPNino = dtows.sCURPNino
        objResp.iConsecutivo = dtows.iConsecutivo
        objResp.dFechaInicioDiscapacidad = dtows.dFechaInicioDiscapacidad
        objResp.dFechaFinDiscapacidad = dtows.dFechaFinDiscapacidad
        Return objResp
    End Function

    ''' <summary>
    ''' Maps the WebException status to a Spanish validation message; statuses not listed below add
    ''' no error at all.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As System.Net.WebException)

        Select Case exWeb.Status

            Case Net.WebExceptionStatus.ConnectFailure
                AddValidationError(
                    "No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
                Exit Select

            Case Net.WebExceptionStatus.ConnectionClosed
                AddValidationError("La conexión se ha cerrado prematuramente.")
                Exit Select


            Case Net.WebExceptionStatus.KeepAliveFailure
                AddValidationError(
                    "La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
                Exit Select

            Case Net.WebExceptionStatus.MessageLengthLimitExceeded
                AddValidationError(
                    "Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
                Exit Select

            Case Net.WebExceptionStatus.NameResolutionFailure
                AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
                Exit Select

            Case Net.WebExceptionStatus.Pending
                AddValidationError("Está pendiente una solicitud asincrónica interna.")
                Exit Select

            Case Net.WebExceptionStatus.PipelineFailure
                AddValidationError(
                    "La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
                Exit Select

            Case Net.WebExceptionStatus.ProtocolError
                AddValidationError(
                    "La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
                Exit Select

            Case Net.WebExceptionStatus.ProxyNameResolutionFailure
                AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
                Exit Select

            Case Net.WebExceptionStatus.ReceiveFailure
                AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
                Exit Select

            Case Net.WebExceptionStatus.RequestCanceled
                AddValidationError(
                    "La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
                Exit Select

            Case Net.WebExceptionStatus.SecureChannelFailure
                AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
                Exit Select

            Case Net.WebExceptionStatus.SendFailure
                AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
                Exit Select

            Case Net.WebExceptionStatus.ServerProtocolViolation
                AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
                Exit Select

            Case Net.WebExceptionStatus.Success
                AddValidationError("No se ha encontrado ningún error.")
                Exit Select

            Case Net.WebExceptionStatus.Timeout
                AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
                Exit Select

            Case Net.WebExceptionStatus.TrustFailure
                AddValidationError("No se ha podido validar un certificado del servidor.")
                Exit Select

            Case Net.WebExceptionStatus.UnknownError
                AddValidationError("Se ha producido una excepción de tipo desconocido. ")
                Exit Select
        End Select

    End Sub

    ''' <summary>
    ''' Subscribers receive progress text such as the send notice raised before the web call.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)

    Public Event MandaMensaje As Mensaje

End Class
