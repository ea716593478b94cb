' Sends pending EncBaja records to a remote server in two fixed stages, first EncBajaProgramacion
' and then EncBajaRespuesta, and writes the server's per-row outcome back to the local database.
' In each stage, rows are read through a DAO on the inherited connection and copied into a list on
' the shared EnvioInformacion singleton. The singleton then sends that list and returns per-row
' results, which drive a local status update for each row. Failures are collected in ExceptionList
' or as validation errors instead of being thrown, so a failing stage does not stop the next one.
' MandaMensaje reports which stage is running.
Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto.BDSIAGSync
Imports BELDETOR.Dao.EncBajas
Imports System
Imports System.Windows.Forms
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports BELDETOR.Dto.EncBajas
Imports BELDETOR.Dto
Imports System.Net

Namespace AldeVan
Public Class DataSyncEncuestaBajasCmd
    Inherits AbstractCmd

#Region "Eventos"

    ''' <summary>
    ''' Signature of the progress event; the argument is a human-readable status text.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)

    ''' <summary>
    ''' Raised once before each send and once with an empty string after both stages.
    ''' </summary>
    Public Event MandaMensaje As Mensaje
#End Region
#Region "Variables Globales"
    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
#End Region
#Region "Constructor"

    ''' <summary>
    ''' The address and progress bar are only stored here; they reach the singleton when
    ''' PerformOperation runs.
    ''' </summary>
    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal msgAvance As Label)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        lblMsgAvance = msgAvance
        bIsEncrypted = True
    End Sub

#End Region
#Region "Metodos Abstractos Implementados"

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncEncuestaBajasCmd"
    End Function

    ''' <summary>
    ''' Returns False, so the DAOs still receive the inherited sqlConnection and sqlTransaction, and
    ''' every update in the status steps stands on its own.
    ''' </summary>
    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Always returns True, even when every stage fails; callers must inspect ExceptionList and the
    ''' validation errors to learn about problems.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean

        Dim result As Boolean = True

        ' Pasamos los valores al singleton para estar seguros que estan los valores en memoria
        Dim sent As IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia

        ' The singleton is process-wide, so this command's bar and URL are copied into it before
        ' any send, replacing whatever an earlier command left there.
        sent.PrgBarSync = prgBarSync
        sent.UrlServer = strServer
        ' Este sera el orden en el cual se van a sincronizar las tablas
        ' 1. Encuesta Baja Programacion
        Dim generadoProgramacion As Boolean = GenerarListadoEncBajaProgramacion()
        Dim listadoDtoEncBajaProgramacion As List(Of EncBajaProgramacionDtoSync)
        ' The send is skipped unless generation succeeded and produced at least one row. For
        ' example, zero pending rows means no web call and no status update for this stage.
        If generadoProgramacion AndAlso IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosEncBajaProgramacion.Count > 0 Then
            listadoDtoEncBajaProgramacion = EnviarEncBajaProgramacion()
            ActualizaStatusEnvioEncBajaProgramacion(listadoDtoEncBajaProgramacion)
        End If
        ' 2 .EncBajaRespuesta

        Dim generadoRespuesta As Boolean = CBool(GenerarListadoEncBajaRespuesta())
        Dim ListadoEncBajaRespuesta As List(Of EncBajaRespuestaDtoSync)
        If generadoRespuesta AndAlso IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosEncBajaRespuesta.Count > 0 Then
            ' EnviarEncBajaRespuesta returns Object, which is converted to the typed list on
            ' assignment.
            ListadoEncBajaRespuesta = EnviarEncBajaRespuesta()
            ActualizaStatusEnvioEncBajaRespuesta(ListadoEncBajaRespuesta)
        End If


        RaiseEvent MandaMensaje("")

        Return result
    End Function
#End Region

#Region "Metodos Privados"

    ''' <summary>
    ''' Walks the send results in order. A row marked bEjecutado is updated locally, and an
    ''' unexecuted row has its server message recorded. Each update has its own Try, so one failing
    ''' row does not stop the rest. An empty list, which is also what a failed send yields, changes
    ''' nothing, and the method always returns True.
    ''' </summary>
    Private Function ActualizaStatusEnvioEncBajaRespuesta(ByVal listEncBajaRespuesta As List(Of EncBajaRespuestaDtoSync)) As Boolean

        Dim result As Boolean = True

        Dim Dao As New EncBajaRespuestaDao(sqlConnection, sqlTransaction)
        'cambiar estatus de la encuesta 
        For Each dto As EncBajaRespuestaDtoSync In listEncBajaRespuesta
            If (dto.bEjecutado) Then
                Try
                    Dao.UPDATE_ENC_BAJA_RESPUESTA_SYNC(ConvertToEncBajaRespuestaDto(dto))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(dto.sMensaje))
            End If
        Next

        Return result

    End Function

    ''' <summary>
    ''' Only the four fields carried by the sync DTO are copied back; any other fields of the local
    ''' DTO keep their defaults before the update call.
    ''' </summary>
    Private Function ConvertToEncBajaRespuestaDto(ByVal dtows As EncBajaRespuestaDtoSync) As EncBajaRespuestaDto
        Dim dto As New EncBajaRespuestaDto

        dto.IdProgramacion = dtows.IdProgramacion
        dto.IdCategoriaPregunta = dtows.IdCategoriaPregunta
        dto.Respuesta = dtows.Respuesta
        dto.RespuestaAbierta = dtows.RespuestaAbierta

        Return dto
    End Function

    ''' <summary>
    ''' On a WebException the status is turned into a readable validation error, and any other
    ''' exception goes to ExceptionList. In both cases the empty list created above is returned, so
    ''' the status step sees no rows.
    ''' </summary>
    Private Function EnviarEncBajaRespuesta() As Object
        Dim error1 As Boolean = False

        Dim lDto As New List(Of EncBajaRespuestaDtoSync)
        Dim sync As IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Encuesta Baja Respuesta")
        Try
            lDto = sync.EnvioEncBajaRespuesta()
        Catch ex As WebException
            ObtieneError(ex)
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try

        Return lDto
    End Function

    ''' <summary>
    ''' Rebuilds the singleton's EncBajaRespuesta list from the rows the DAO returns as pending. It
    ''' returns True on success and False on any exception, in which case PerformOperation skips the
    ''' send even if some rows were already added.
    ''' </summary>
    Private Function GenerarListadoEncBajaRespuesta()
        Dim success As Boolean = True
        Dim dto As New EncBajaRespuestaDto
        Dim encBajaRespuestaDao As EncBajaRespuestaDao
        Try

            encBajaRespuestaDao = New EncBajaRespuestaDao(sqlConnection, sqlTransaction)

            Dim ldto As List(Of BELDETOR.Dto.EncBajas.EncBajaRespuestaDto) = (encBajaRespuestaDao.SEARCH_ENC_BAJA_RESPUESTA_SYNC())
            ' The list is cleared first so rows from an earlier run on the shared singleton are
            ' not sent again.
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosEncBajaRespuesta.Clear()
            For Each ds As BELDETOR.Dto.EncBajas.EncBajaRespuestaDto In ldto
                Dim dtoenc As New BELDETOR.Dto.BDSIAGSync.EncBajaRespuestaDtoSync
                dtoenc.IdProgramacion = ds.IdProgramacion
                dtoenc.IdCategoriaPregunta = ds.IdCategoriaPregunta
                dtoenc.Respuesta = ds.Respuesta
                dtoenc.RespuestaAbierta = ds.RespuestaAbierta

                IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosEncBajaRespuesta.Add(dtoenc)

            Next
            Return success
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same result handling as the Respuesta status step, but through the EncBajaProgramacion DAO.
    ''' Successful rows are updated, rejected rows contribute their sMensaje, and the method always
    ''' returns True.
    ''' </summary>
    Private Function ActualizaStatusEnvioEncBajaProgramacion(ByVal listEncBajaProgramacion As List(Of EncBajaProgramacionDtoSync)) As Boolean

        Dim result As Boolean = True

        Dim Dao As New EncBajaProgramacionDao(sqlConnection, sqlTransaction)
        'cambiar estatus de la encuesta 
        For Each dto As EncBajaProgramacionDtoSync In listEncBajaProgramacion
            If (dto.bEjecutado) Then
                Try
                    Dao.UPDATE_ENC_BAJA_PROGRAMACION_SYNC(ConvertToEncBajaProgramacionDto(dto))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(dto.sMensaje))
            End If
        Next

        Return result

    End Function

    ''' <summary>
    ''' Copies all seven fields, including the placeholder dates substituted during generation, into
    ''' the DTO used for the local update.
    ''' </summary>
    Private Function ConvertToEncBajaProgramacionDto(ByVal dtows As EncBajaProgramacionDtoSync) As EncBajaProgramacionDto
        Dim dto As New EncBajaProgramacionDto

        dto.Id = dtows.Id
        dto.Anio = dtows.Anio
        dto.Folio = dtows.Folio
        dto.Baja = dtows.Baja
        dto.CveMotivoBaja = dtows.CveMotivoBaja
        dto.CapturadaDirectora = dtows.CapturadaDirectora
        dto.CapturaDirectora = dtows.CapturaDirectora

        Return dto
    End Function

    ''' <summary>
    ''' Error handling matches the Respuesta send. Any failure yields an empty list, so no
    ''' Programacion row is marked as sent.
    ''' </summary>
    Private Function EnviarEncBajaProgramacion() As List(Of EncBajaProgramacionDtoSync)
        Dim error1 As Boolean = False

        Dim lDto As New List(Of EncBajaProgramacionDtoSync)
        Dim sync As IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Encuesta Baja Programacion")
        Try
            lDto = sync.EnvioEncBajaProgramacion()
        Catch ex As WebException
            ObtieneError(ex)
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try

        Return lDto
    End Function

    ''' <summary>
    ''' Builds the singleton's EncBajaProgramacion list. It differs from the Respuesta version by
    ''' replacing missing dates with a placeholder before copying.
    ''' </summary>
    Private Function GenerarListadoEncBajaProgramacion() As Boolean
        Dim success As Boolean = True
        Dim dto As New EncBajaProgramacionDto
        Dim encBajaProgramacionDao As EncBajaProgramacionDao
        Try

            encBajaProgramacionDao = New EncBajaProgramacionDao(sqlConnection, sqlTransaction)

            Dim ldto As List(Of BELDETOR.Dto.EncBajas.EncBajaProgramacionDto) = (encBajaProgramacionDao.SEARCH_ENC_BAJA_PROGRAMACION_SYNC())
            ' Cleared for the same reason as the Respuesta list; otherwise earlier rows would be
            ' appended to and resent with the new ones.
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosEncBajaProgramacion.Clear()
            For Each ds As BELDETOR.Dto.EncBajas.EncBajaProgramacionDto In ldto
                Dim dtoenc As New BELDETOR.Dto.BDSIAGSync.EncBajaProgramacionDtoSync
                dtoenc.Id = ds.Id
                dtoenc.Anio = ds.Anio
                dtoenc.Folio = ds.Folio
                ' A missing Baja (Nothing or DBNull) becomes 01/01/1900, and the source DTO is
                ' also overwritten. For example, a row with no Baja is sent with Baja =
                ' 01/01/1900. Because day and month are equal, the parsed date is the same in
                ' day-first and month-first cultures.
                If (ds.Baja = Nothing Or IsDBNull(ds.Baja)) Then ds.Baja = Convert.ToDateTime("01/01/1900")
                dtoenc.Baja = ds.Baja
                dtoenc.CveMotivoBaja = ds.CveMotivoBaja
                dtoenc.CapturadaDirectora = ds.CapturadaDirectora
                ' CapturaDirectora gets the same 01/01/1900 placeholder when it is Nothing.
                If (ds.CapturaDirectora = Nothing Or ds.CapturaDirectora Is Nothing) Then ds.CapturaDirectora = Convert.ToDateTime("01/01/1900")
                dtoenc.CapturaDirectora = ds.CapturaDirectora
                IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosEncBajaProgramacion.Add(dtoenc)
            Next
            Return success
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Converts a WebException status into a Spanish validation message through AddValidationError.
    ''' A status not listed in the Select Case adds no message, so that failure leaves no trace in
    ''' the errors.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As WebException)
        Select Case (exWeb.Status)
            Case WebExceptionStatus.ConnectFailure
                AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
            Case WebExceptionStatus.ConnectionClosed
                AddValidationError("La conexión se ha cerrado prematuramente.")
            Case WebExceptionStatus.KeepAliveFailure
                AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
            Case WebExceptionStatus.MessageLengthLimitExceeded
                AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
            Case WebExceptionStatus.NameResolutionFailure
                AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
            Case WebExceptionStatus.Pending
                AddValidationError("Está pendiente una solicitud asincrónica interna.")
            Case WebExceptionStatus.PipelineFailure
                AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
            Case WebExceptionStatus.ProtocolError
                AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
            Case WebExceptionStatus.ProxyNameResolutionFailure
                AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
            Case WebExceptionStatus.ReceiveFailure
                AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
            Case WebExceptionStatus.RequestCanceled
                AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
            Case WebExceptionStatus.SecureChannelFailure
                AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
            Case WebExceptionStatus.SendFailure
                AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
            Case WebExceptionStatus.ServerProtocolViolation
                AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
            Case WebExceptionStatus.Success
                ' Listed for completeness; a WebException carrying Success still records a message
                ' rather than being ignored.
                AddValidationError("No se ha encontrado ningún error.")
            Case WebExceptionStatus.Timeout
                AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
            Case WebExceptionStatus.TrustFailure
                AddValidationError("No se ha podido validar un certificado del servidor.")
            Case WebExceptionStatus.UnknownError
                AddValidationError("Se ha producido una excepción de tipo desconocido. ")

        End Select
    End Sub
#End Region


End Class

End Namespace
