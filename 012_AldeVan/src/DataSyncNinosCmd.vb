' Gathers the children rows selected for sync and turns them into the web service's child objects
' inside the shared EnvioInformacion singleton. It sends them, then writes back locally each row
' that the server reports as executed. The outcome goes into the ConteoTablasDto given to the
' constructor, which is then copied into a service-side count object and sent as the only entry of
' the table-count list. GenerarListadoNinos must run before the count check in PerformOperation,
' because that is what fills DatosNinos. The caller reads the updated counts through RegresaDto,
' and MandaMensaje carries progress text that ends with an empty string.
Imports BELDETOR.Framework.Commands
Imports BELDETOR.Framework.Command
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Logger


Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports IxdeVio.Web.Service.Proxy
Imports System.Windows.Forms.ProgressBar

''' <summary>
''' Sends the locally registered children to the central server, marks those it accepts as sent,
''' then reports this table's row counts. Failures never stop the command; they land in
''' ExceptionList or as validation errors.
''' </summary>
Public Class DataSyncNinosCmd
    Inherits BELDETOR.Command.AbstractCmd

    ''' <summary>
    ''' Signature of the handlers for MandaMensaje. EnviarNinos raises it with a status text before
    ''' sending, and PerformOperation raises it with an empty string when it finishes.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)

    'Creacion del evento 
    Public Event MandaMensaje As Mensaje
    ''' <summary>
    ''' Server address from the constructor. PerformOperation assigns it to the proxy's UrlServer
    ''' before any call is made.
    ''' </summary>
    Private strServer As String
    ''' <summary>
    ''' Progress bar handed to the proxy singleton in PerformOperation. The command itself never
    ''' updates it.
    ''' </summary>
    Private prgBarSync As System.Windows.Forms.ProgressBar
    Private lblMsgAvance As System.Windows.Forms.Label
    ''' <summary>
    ''' Counts object owned by the caller. PerformOperation changes iNumeroRegistrosCentral and
    ''' bEstatus, while sNombreTabla and iNumeroRegistros are only read and forwarded.
    ''' </summary>
    Dim dto As ConteoTablasDto
    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As System.Windows.Forms.ProgressBar, ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncNinosCmd"
    End Function

    ''' <summary>
    ''' Reports the command as non-transactional. Each local update in ActualizaStatusEnvioNinos is
    ''' a separate DAO call with its own error handling.
    ''' </summary>
    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' There is nothing to check, since every input arrives through the constructor.
    ''' </summary>
    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns bResultado, which nothing sets to False. Problems are recorded in ExceptionList or
    ''' as validation errors rather than in the return value.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim bResultado As Boolean = True

        ' A singleton shared with GenerarListadoNinos and EnviarNinos, so the progress bar and URL
        ' set here stay on it for later users of Instancia.
        Dim proxy As IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia
        proxy.PrgBarSync = prgBarSync
        proxy.UrlServer = strServer
        Dim lbNinosEnv As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.NinoDto)
        ' The Boolean result is ignored. The count check below, not this result, decides whether
        ' anything is sent.
        GenerarListadoNinos()
        ' Example: with 3 rows found and the server marking 2 as executed, iNumeroRegistrosCentral
        ' becomes 2 and bEstatus becomes True. With no rows, the send and the updates are skipped.
        If IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosNinos.Count > 0 Then
            lbNinosEnv = EnviarNinos()
            ' Only executed rows are written back locally; the messages of the others are logged.
            ActualizaStatusEnvioNinos(lbNinosEnv)
            ' This counts the rows the server accepted. With no rows it is left unchanged, as is
            ' bEstatus.
            dto.iNumeroRegistrosCentral = lbNinosEnv.Where(Function(lis) lis.bEjecutado).Count()
            ' True when the server returned any row, even if none were executed. The empty list
            ' EnviarNinos returns after a failed send gives False.
            dto.bEstatus = (lbNinosEnv.Count > 0)
        End If

        'ENVIO DE CATALOGOS
        IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        ' Copies the local counts into the service type, one field at a time.
        Dim dtoConteo As New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto
        dtoConteo.NombreTable = dto.sNombreTabla
        dtoConteo.NumeroRegistros = dto.iNumeroRegistros
        dtoConteo.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        dtoConteo.Estatus = dto.bEstatus
        IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(dtoConteo)
        Dim lbConteoTablas As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto)
        ' Always true here, since one entry was just added.
        If IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            lbConteoTablas = proxy.EnvioConteoTablas()
        End If

        ' The empty text tells listeners that the progress messages have ended.
        RaiseEvent MandaMensaje("")
        Return bResultado
    End Function

    ''' <summary>
    ''' Returns the instance passed to the constructor, so the caller sees the counts set in
    ''' PerformOperation.
    ''' </summary>
    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

#Region "Ninos"

    ''' <summary>
    ''' Reads the rows from SEARCH_NINO_SYNC and rebuilds DatosNinos from them. On success it
    ''' returns True; on any exception it records the details and falls through to the default
    ''' False.
    ''' </summary>
    Private Function GenerarListadoNinos() As Boolean
        Dim bEstatus As Boolean = True
        Try
            Dim daoNino As New NinoDao(sqlConnection, sqlTransaction)
            Dim listNino As List(Of NinoDto)
            listNino = daoNino.SEARCH_NINO_SYNC()

            ' Cleared before filling so that rows from a previous run are not sent again.
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosNinos.Clear()
            For Each nino As NinoDto In listNino
                Dim ninowsSync As New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.NinoDto
                ninowsSync.sApellidoPaterno = nino.sApellidoPaterno
                ninowsSync.sCURPNino = nino.sCURPNino
                ninowsSync.sApellidoMaterno = nino.sApellidoMaterno
                ninowsSync.sNombre = nino.sNombre
                ' Value throws when a row has no birth date, and the same holds for the three
                ' Value reads below. The Catch then records it, and rows already added stay in
                ' DatosNinos.
                ninowsSync.dFechaNacimiento = nino.dFechaNacimiento.Value
                ninowsSync.dFechaInscripcion = nino.dFechaInscripcion.Value
                ninowsSync.sNSS = nino.sNSS
                ninowsSync.sGenero = nino.sGenero
                ninowsSync.siCveEstatus = nino.siCveEstatus.Value
                ninowsSync.iNumeroModificacion = nino.iNumeroModificacion.Value
                ' The photo goes only to the server. ConvertToNinoDto does not copy it back.
                ninowsSync.Foto = nino.btFoto
                IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosNinos.Add(ninowsSync)
            Next
            Return bEstatus
        Catch ex As Exception
            ' Builds "Mensage: outer" or "Mensage: outer | inner", followed by the stack trace, as
            ' one ExceptionList entry.
            Dim strMsg As String
            If ex.InnerException Is Nothing Then
                strMsg = "Mensage: " & ex.Message & Environment.NewLine
            Else
                strMsg = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If
            strMsg &= "StackTrace: " & ex.StackTrace

            Me.ExceptionList.Add(New AbstractException(strMsg))
        End Try

    End Function

    ''' <summary>
    ''' Sends DatosNinos through proxy.EnvioNinos and returns the server's per-row list. If the call
    ''' fails, it returns the empty list created at the start, so callers see zero rows.
    ''' </summary>
    Private Function EnviarNinos() As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.NinoDto)
        Dim bEstatus As Boolean = False
        Dim listnino As New List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.NinoDto)
        Dim proxy As IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia

        RaiseEvent MandaMensaje("Enviando Información de Niños")
        Try
            listnino = proxy.EnvioNinos()

            ' Every row with a server message is logged here. ActualizaStatusEnvioNinos also logs
            ' the message of each row that was not executed, so such a row can appear twice.
            Dim listErrores = (From lis In listnino Where lis.sMensaje.Length > 0 Select lis).ToList()
            For Each nino As IxdeVio.Web.Service.wsBeldetorSyncSmartClient.NinoDto In listErrores
                Me.ExceptionList.Add(New AbstractException(nino.sMensaje))
            Next
        Catch ex As Exception
            ' Network failures are translated by ObtieneError into validation errors. Any other
            ' exception goes to ExceptionList with its bare message.
            Dim exWeb As System.Net.WebException = TryCast(ex, System.Net.WebException)
            If exWeb IsNot Nothing Then
                ObtieneError(exWeb)
            Else
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End If
            ' Leaves the Catch so that execution reaches the Return below with whatever listnino
            ' holds.
            Exit Try
        End Try
        Return listnino
    End Function

    ''' <summary>
    ''' Executed rows are converted and passed to UPDATE_NINO_SYNC, and a failed update is logged
    ''' without stopping the loop. Other rows add their sMensaje to ExceptionList. The result stays
    ''' True.
    ''' </summary>
    Private Function ActualizaStatusEnvioNinos(ByVal listNinos As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.NinoDto)) As Boolean
        Dim bEstatus As Boolean = True
        Dim daoNino As New NinoDao(sqlConnection, sqlTransaction)
        For Each nino As IxdeVio.Web.Service.wsBeldetorSyncSmartClient.NinoDto In listNinos
            If nino.bEjecutado Then
                Try
                    daoNino.UPDATE_NINO_SYNC(ConvertToNinoDto(nino))
                Catch ex As Exception
                    Me.ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                Me.ExceptionList.Add(New AbstractException(nino.sMensaje))
            End If
        Next
        Return bEstatus
    End Function

    ''' <summary>
    ''' Maps the service object back to a local NinoDto holding the identity, dates, status and
    ''' modification number used by UPDATE_NINO_SYNC.
    ''' </summary>
    Private Function ConvertToNinoDto(ByVal dtows As IxdeVio.Web.Service.wsBeldetorSyncSmartClient.NinoDto) As NinoDto
        Dim dto As New NinoDto
        dto.sApellidoPaterno = dtows.sApellidoPaterno
        dto.sCURPNino = dtows.sCURPNino
        dto.sApellidoMaterno = dtows.sApellidoMaterno
        dto.sNombre = dtows.sNombre
        dto.dFechaNacimiento = dtows.dFechaNacimiento
        dto.dFechaInscripcion = dtows.dFechaInscripcion
        dto.sNSS = dtows.sNSS
        dto.sGenero = dtows.sGenero
        dto.siCveEstatus = dtows.siCveEstatus
        dto.iNumeroModificacion = dtows.iNumeroModificacion
        Return dto
    End Function

#End Region

    ''' <summary>
    ''' Turns the WebException status into a Spanish text and adds it as a validation error.
    ''' Statuses that are not listed add nothing. For example, an unreachable server gives
    ''' ConnectFailure and the first message.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As System.Net.WebException)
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
            Case Net.WebExceptionStatus.UnknownError
                Me.AddValidationError("Se ha producido una excepción de tipo desconocido. ")
        End Select
    End Sub

End Class
