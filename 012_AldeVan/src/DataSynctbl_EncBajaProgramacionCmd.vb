' Copies the rows returned by EncBajaProgramacionDao's sync search to a central web service, marks
' the accepted rows through the DAO's sync update, and then reports a row count for this table to
' the same service. GenerarListadoEncBajaProgramacion fills the shared EnvioInformacion
' singleton's DatosEncBajaProgramacion list, EnviarEncBajaProgramacion reads the server's reply
' through that singleton, and ActualizaStatusEnvioEncBajaProgramacion writes the outcome back
' through the DAO. The caller's ConteoTablasDto is filled with the central count and status, then
' sent as the only entry of the singleton's count list and returned by RegresaDto. Failures are
' collected in ExceptionList or as validation errors instead of being thrown.
Imports BELDETOR.Command
Imports IxdeVio.Web.Service
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports BELDETOR.Dto.EncBajas
Imports BELDETOR.Dao.EncBajas
Imports BELDETOR.Dto
Imports BELDETOR.Dto.BDSIAGSync
Imports System.Net
Imports BELDETOR.Framework.Exceptions
Imports System.Windows.Forms


Public Class DataSynctbl_EncBajaProgramacionCmd
    Inherits AbstractCmd

    ''' <summary>
    ''' Web service address, copied to the singleton's UrlServer on every run, so it replaces
    ''' whatever URL another user of EnvioInformacion.Instancia set before.
    ''' </summary>
    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Caller-supplied count record: the caller provides sNombreTabla and iNumeroRegistros, and
    ''' this command fills iNumeroRegistrosCentral and bEstatus.
    ''' </summary>
    Private dto As ConteoTablasDto

    ''' <summary>
    ''' The progress bar is not driven here; PerformOperation hands it to the shared sender.
    ''' </summary>
    Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        Me.bIsEncrypted = True

    End Sub

#Region "Mandar Mensage de Avance"

    Public Delegate Sub Mensaje(ByVal mensaje As String)

    ''' <summary>
    ''' Raised with a progress text just before the upload and with an empty string when
    ''' PerformOperation finishes, so a listener can clear its display.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

#End Region

#Region " ABSTRACT METHODS IMPLEMENTATION  "

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSynctbl_EncBajaProgramacionCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' This method is called to ask the command implementation to
    ''' check the input parameters before execution.
    ''' </summary>
    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' This method is called to ask the command implementation
    ''' to perform it's operation.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean

        ' bandera is never changed, so PerformOperation always reports success; callers must
        ' inspect ExceptionList and the validation errors to detect failures.
        Dim bandera As Boolean = True
        Dim envio As EnvioInformacion = EnvioInformacion.Instancia
        envio.PrgBarSync = Me.prgBarSync
        envio.UrlServer = strServer

        ' This must run before the send because it clears and refills the singleton list that the
        ' upload reads. It returns False when reading the local rows throws.
        Dim bListadoGenerado As Boolean = Me.GenerarListadoEncBajaProgramacion()

        Dim listEncBajaProgramacion As List(Of EncBajaProgramacionDtoSync)

        ' With no local rows, or if they could not be read, nothing is sent, and the central count
        ' and status keep the values the caller passed in.
        If bListadoGenerado AndAlso EnvioInformacion.Instancia.DatosEncBajaProgramacion.Count > 0 Then
            listEncBajaProgramacion = EnviarEncBajaProgramacion()
            Me.ActualizaStatusEnvioEncBajaProgramacion(listEncBajaProgramacion)
            ' The central count is the number of rows the server accepted.
            dto.iNumeroRegistrosCentral = listEncBajaProgramacion.Where(Function(lis) lis.bEjecutado).Count()
            ' bEstatus only says the server returned some entries, not that all succeeded. For
            ' example, 5 entries returned with 0 executed give iNumeroRegistrosCentral = 0 and
            ' bEstatus = True.
            dto.bEstatus = (listEncBajaProgramacion.Count > 0)
        End If

        ' Clearing first makes this table's record the only count sent by EnvioConteoTablas below.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim dtoSync As New wsBeldetorSyncSmartClient.ConteoTablasDto
        dtoSync.NombreTable = dto.sNombreTabla
        dtoSync.NumeroRegistros = dto.iNumeroRegistros
        dtoSync.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        dtoSync.Estatus = dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(dtoSync)

        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            Dim listConteoTablas As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto) = envio.EnvioConteoTablas()
        End If

        RaiseEvent MandaMensaje("")

        Return bandera

    End Function

#End Region
    ''' <summary>
    ''' Gives the caller the count record after PerformOperation has updated it.
    ''' </summary>
    Public Function RegresaDto() As ConteoTablasDto
        Return Me.dto
    End Function


    ''' <summary>
    ''' Reads the local rows and rebuilds the singleton's DatosEncBajaProgramacion list from them.
    ''' The list is cleared before the loop, so rows from a previous run are never resent.
    ''' </summary>
    Private Function GenerarListadoEncBajaProgramacion() As Boolean
        Dim bandera As Boolean = True
        Dim dto As New EncBajaProgramacionDto
        Dim EncBajaProgramacionDao As EncBajaProgramacionDao

        Try
            EncBajaProgramacionDao = New EncBajaProgramacionDao(Me.sqlConnection, Me.sqlTransaction)

            Dim listEncBajaProgramacion As List(Of EncBajaProgramacionDto) = EncBajaProgramacionDao.SEARCH_ENC_BAJA_PROGRAMACION_SYNC()
            Dim dtoSync As EncBajaProgramacionDtoSync

            EnvioInformacion.Instancia.DatosEncBajaProgramacion.Clear()

            For Each encBajaDto As EncBajaProgramacionDto In listEncBajaProgramacion

                dtoSync = New EncBajaProgramacionDtoSync
                dtoSync.Id = encBajaDto.Id
                dtoSync.Anio = encBajaDto.Anio
                dtoSync.Folio = encBajaDto.Folio


                ' An empty Baja (Nothing, or DBNull) becomes 1 January 1900, a date that parses
                ' the same way under day-first and month-first cultures. Because Or does not
                ' short-circuit, both tests are always evaluated.
                If encBajaDto.Baja = Nothing Or IsDBNull(encBajaDto.Baja) Then
                    encBajaDto.Baja = Convert.ToDateTime("01/01/1900")
                End If


                dtoSync.Baja = encBajaDto.Baja
                dtoSync.CveMotivoBaja = encBajaDto.CveMotivoBaja
                dtoSync.CapturadaDirectora = encBajaDto.CapturadaDirectora
                ' CapturaDirectora gets the same 1900 substitute, so every DTO sent carries a date
                ' in both fields.
                If encBajaDto.CapturaDirectora = Nothing Or encBajaDto.CapturaDirectora Is Nothing Then encBajaDto.CapturaDirectora = Convert.ToDateTime("01/01/1900")
                dtoSync.CapturaDirectora = encBajaDto.CapturaDirectora




                EnvioInformacion.Instancia.DatosEncBajaProgramacion.Add(dtoSync)

            Next

            Return bandera

        Catch ex As Exception

            Dim exString As String
            If ex.InnerException Is Nothing Then
                exString = "Mensage: " + ex.Message + Environment.NewLine
            Else
                exString = "Mensage: " + ex.Message + " | " + ex.InnerException.Message + Environment.NewLine
            End If

            exString += "StackTrace: " + ex.StackTrace
            ' The recorded text reads "Mensage: outer | inner" plus the stack trace. The Catch
            ' block has no Return, so the function yields the Boolean default False and
            ' PerformOperation skips the upload.
            Me.ExceptionList.Add(New AbstractException(exString))

        End Try
    End Function

    ''' <summary>
    ''' Returns the server's reply to the upload. The list starts empty, so when the call throws
    ''' before assignment, the caller gets zero entries and the table's status becomes False.
    ''' </summary>
    Private Function EnviarEncBajaProgramacion() As List(Of EncBajaProgramacionDtoSync)

        Dim bandera As Boolean = False

        Dim listEncBajaProgramacion As New List(Of EncBajaProgramacionDtoSync)

        Dim envio As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Encuesta Baja Programacion")

        Try

            ' Each reply entry carries bEjecutado and sMensaje, which the later steps use to
            ' decide what to update and what to report.
            listEncBajaProgramacion = envio.EnvioEncBajaProgramacion

            Dim listSqlExecute As List(Of EncBajaProgramacionDtoSync) =
            (From lis In listEncBajaProgramacion Where lis.sMensaje.Length > 0 Select lis).ToList

            ' Every entry with a non-empty message is added to ExceptionList here, whether or not
            ' it was executed.
            For Each dtoSqlExecute In listSqlExecute

                Me.ExceptionList.Add(New AbstractException(dtoSqlExecute.sMensaje))

            Next dtoSqlExecute

        Catch ex As Exception
            ' Each listed WebExceptionStatus adds one Spanish validation message. Any other status
            ' adds none. Any other exception is recorded in ExceptionList.
            Dim exWeb As WebException = TryCast(ex, WebException)
            If exWeb IsNot Nothing Then
                ObtieneError(exWeb)
            Else
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End If
        End Try

        Return listEncBajaProgramacion

    End Function

    ''' <summary>
    ''' Writes the outcome of each reply entry back to the local database through the DAO's sync
    ''' update. It returns True regardless of how many updates fail.
    ''' </summary>
    Private Function ActualizaStatusEnvioEncBajaProgramacion(
                    ByVal listEncBajaProgramacion As List(Of EncBajaProgramacionDtoSync)) _
                    As Boolean

        Dim bandera As Boolean = True

        Dim EncBajaProgramacionDao As New EncBajaProgramacionDao(Me.sqlConnection, Me.sqlTransaction)

        For Each encBajaSyncDto As EncBajaProgramacionDtoSync In listEncBajaProgramacion
            If encBajaSyncDto.bEjecutado = True Then
                ' The per-row Try means one failed update is recorded and the loop moves on to the
                ' remaining rows.
                Try
                    EncBajaProgramacionDao.UPDATE_ENC_BAJA_PROGRAMACION_SYNC(ConvertToEncBajaProgramacionDto(encBajaSyncDto))
                Catch ex As Exception
                    Me.ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ' Entries the server did not execute are not updated locally, so they stay
                ' eligible for the next sync search.
                Me.ExceptionList.Add(New AbstractException(encBajaSyncDto.sMensaje))
            End If
        Next

        Return bandera
    End Function

    ''' <summary>
    ''' Reverses the field mapping done in GenerarListadoEncBajaProgramacion. Dates that were empty
    ''' locally come back as the 1900 substitute and are passed to the update that way.
    ''' </summary>
    Private Function ConvertToEncBajaProgramacionDto(
                    ByVal dtows As EncBajaProgramacionDtoSync) _
                    As EncBajaProgramacionDto


        Dim dtobd As New EncBajaProgramacionDto

        dtobd.Id = dtows.Id
        dtobd.Anio = dtows.Anio
        dtobd.Folio = dtows.Folio
        dtobd.Baja = dtows.Baja
        dtobd.CveMotivoBaja = dtows.CveMotivoBaja
        dtobd.CapturadaDirectora = dtows.CapturadaDirectora
        dtobd.CapturaDirectora = dtows.CapturaDirectora

        Return dtobd

    End Function

#Region "Manejo de Excepciones"

    ''' <summary>
    ''' Transport failures are reported through the inherited AddValidationError, unlike the other
    ''' failure paths in this class, which use ExceptionList.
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

#End Region


End Class
