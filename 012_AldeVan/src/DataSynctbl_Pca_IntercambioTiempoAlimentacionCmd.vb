' Synchronises the local meal-time exchange rows with the central web service and reports a
' per-table count. The rows still to be sent are read through the DAO and copied into a list on
' the shared EnvioInformacion singleton. That list is sent, and each row the server accepts is
' then updated locally through the DAO. Each rejected row adds its message to ExceptionList.
' Afterwards the caller's ConteoTablasDto is filled with the accepted count and a status, then
' sent as the only entry of the singleton's table-count list. The order matters: the listing step
' fills the shared list that the send step reads, and the send step's result drives the local
' update.
Imports BELDETOR.Dao
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Dto.BDSIAGSync
Imports IxdeVio.Web.Service.wsBeldetorSyncSmartClient
Imports IxdeVio.Web.Service.Proxy
Imports IxdeVio.Web.Service
Imports System.Net
Imports System.Windows.Forms

Public Class DataSynctbl_Pca_IntercambioTiempoAlimentacionCmd
    Inherits BELDETOR.Command.AbstractCmd


    ''' <summary>
    ''' Service address from the caller, copied onto the proxy's UrlServer at each run before
    ''' anything is sent.
    ''' </summary>
    Dim strServer As String
    ''' <summary>
    ''' Progress bar handed to the proxy singleton so the proxy can report send progress on it.
    ''' </summary>
    Dim prgBarSync As ProgressBar
    Dim lblMsgAvance As Label

    ''' <summary>
    ''' Caller-owned count record, passed in the constructor and changed in place by
    ''' PerformOperation. RegresaDto returns this same instance.
    ''' </summary>
    Dim dto As BELDETOR.Dto.ConteoTablasDto

    ''' <summary>
    ''' Raised with a status text before the rows are sent, and with an empty string when
    ''' PerformOperation finishes.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)
    Public Event MandaMensaje As Mensaje

    Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As BELDETOR.Dto.ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        Me.bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSynctbl_Pca_IntercambioTiempoAlimentacionCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Always returns True. Failures are reported only through ExceptionList and
    ''' AddValidationError, so callers must inspect those to see whether anything went wrong.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim result As Boolean = True

        Dim wsEnvioInf As IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia
        wsEnvioInf.PrgBarSync = prgBarSync
        wsEnvioInf.UrlServer = strServer

        ' Its Boolean result is ignored. The Count test on the shared list below is what decides
        ' whether anything is sent.
        GenerarListadoPca_IntercambioTiempoAlimentacion()

        Dim listPca_IntercambioTiempoAlimentacionSync As List(Of Pca_IntercambioTiempoAlimentacionDtoSync)
        ' With no pending rows, iNumeroRegistrosCentral and bEstatus keep the values the caller
        ' gave them, and that record is still sent below.
        If IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_IntercambioTiempoAlimentacion.Count > 0 Then
            'Enviar informacion 
            listPca_IntercambioTiempoAlimentacionSync = EnviarPca_IntercambioTiempoAlimentacion()
            ActualizaStatusEnvioPca_IntercambioTiempoAlimentacion(listPca_IntercambioTiempoAlimentacionSync)
            ' The central count is the number of rows the server accepted.
            dto.iNumeroRegistrosCentral = listPca_IntercambioTiempoAlimentacionSync.Where(Function(lis) lis.bEjecutado).Count()
            ' Status only says whether the server returned any rows, accepted or not. For example,
            ' 3 rows returned with 1 marked bEjecutado gives a central count of 1 and a status of
            ' True. A send that threw returns an empty list, which gives 0 and False.
            dto.bEstatus = (listPca_IntercambioTiempoAlimentacionSync.Count > 0)
        End If

        ' Cleared so that the count request carries only this table's entry, not entries left by
        ' an earlier run.
        IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()

        Dim dtoConteoTablasWS As New wsBeldetorSyncSmartClient.ConteoTablasDto
        dtoConteoTablasWS.NombreTable = dto.sNombreTabla
        dtoConteoTablasWS.NumeroRegistros = dto.iNumeroRegistros
        dtoConteoTablasWS.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        dtoConteoTablasWS.Estatus = dto.bEstatus
        IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(dtoConteoTablasWS)
        Dim listConteoTablas As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto)
        ' The list holds the single entry just added, so this condition is always met and the
        ' counts are always sent.
        If IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            'Enviar informacion 
            listConteoTablas = wsEnvioInf.EnvioConteoTablas()
        End If


        RaiseEvent MandaMensaje("")

        Return result
    End Function

    Public Function RegresaDto() As BELDETOR.Dto.ConteoTablasDto
        Return dto
    End Function

    ''' <summary>
    ''' Returns True once every row has been copied. On an exception it records the message, any
    ''' inner message and the stack trace in ExceptionList, then falls off the end and returns the
    ''' Boolean default, False.
    ''' </summary>
    Private Function GenerarListadoPca_IntercambioTiempoAlimentacion() As Boolean
        Dim bRes As Boolean
        Dim result As Boolean = True
        Dim dao As Pca_IntercambioTiempoAlimentacionDao
        ' This local dto shadows the class field, so the loop below never touches the caller's
        ' count record.
        Dim dto As New Pca_IntercambioTiempoAlimentacionDto
        Try
            dao = New Pca_IntercambioTiempoAlimentacionDao(Me.sqlConnection, Me.sqlTransaction)
            Dim list As List(Of BELDETOR.Dto.Pca_IntercambioTiempoAlimentacionDto)

            list = dao.SEARCH_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC()
            ' Cleared only after the query succeeds. If the search throws, the shared list keeps
            ' whatever it held before.
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_IntercambioTiempoAlimentacion.Clear()

            Dim dtoWS As Pca_IntercambioTiempoAlimentacionDtoSync
            ' Copies each DAO row field by field into the web-service DTO, whose key fields carry
            ' s-prefixed names. ConvertToPca_IntercambioTiempoAlimentacionDto performs the reverse
            ' mapping.
            For Each dto In list
                dtoWS = New Pca_IntercambioTiempoAlimentacionDtoSync
                dtoWS.iCveIntercambioTiempoAlimentacion = dto.iCveIntercambioTiempoAlimentacion
                dtoWS.sCveNumeroUnidad = dto.CveNumeroUnidad
                dtoWS.sCveDelegacion = dto.CveDelegacion
                dtoWS.sCveEsquema = dto.CveEsquema
                dtoWS.sCveLocalidad = dto.CveLocalidad
                dtoWS.iCveMinutaDesarrollada = dto.iCveMinutaDesarrollada
                dtoWS.iCveHorarioAlimentacion = dto.iCveHorarioAlimentacion
                dtoWS.iCveMenu = dto.iCveMenu
                dtoWS.dFechaIntercambio = dto.dFechaIntercambio
                IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_IntercambioTiempoAlimentacion.Add(dtoWS)
            Next

            Return result
        Catch ex As Exception
            Dim mensage As String
            If ex.InnerException Is Nothing Then
                mensage = "Mensage: " & ex.Message & System.Environment.NewLine
            Else
                mensage = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & System.Environment.NewLine
            End If
            mensage = mensage & "StackTrace: " & ex.StackTrace
            Me.ExceptionList.Add(New AbstractException(mensage))
        End Try
    End Function

    ''' <summary>
    ''' Sends the shared list through the proxy and returns the server's per-row results. Every
    ''' returned row with a non-empty sMensaje adds that message to ExceptionList. If the call
    ''' throws, the empty list created at the start is returned.
    ''' </summary>
    Private Function EnviarPca_IntercambioTiempoAlimentacion() As List(Of Pca_IntercambioTiempoAlimentacionDtoSync)
        Dim Resultado As Boolean = False
        Dim listPca_IntercambioTiempoAlimentacionSync As New List(Of Pca_IntercambioTiempoAlimentacionDtoSync)
        Dim wserveInformacion As IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Intercambio de Tiempo de Alimentacion Pla.C.A.")
        Try
            'Generamos el listado de Pca_IntercambioTiempoAlimentacion a enviar
            listPca_IntercambioTiempoAlimentacionSync = wserveInformacion.EnvioPca_IntercambioTiempoAlimentacion()
            Dim listExceptionsWS As List(Of Pca_IntercambioTiempoAlimentacionDtoSync) = (From lis In listPca_IntercambioTiempoAlimentacionSync Where lis.sMensaje.Length > 0 Select lis).ToList()
            For Each item As Pca_IntercambioTiempoAlimentacionDtoSync In listExceptionsWS
                Me.ExceptionList.Add(New AbstractException(item.sMensaje))
            Next
        Catch ex As Exception
            ' Transport failures become readable validation errors chosen by WebException.Status.
            ' Any other exception records only its message.
            If TypeOf ex Is WebException Then
                ObtieneError(DirectCast(ex, WebException))
            Else
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End If
        End Try
        Return listPca_IntercambioTiempoAlimentacionSync
    End Function

    ''' <summary>
    ''' Walks the server's results. Each accepted row is written back through the DAO after being
    ''' converted to the local DTO shape. A failed update is recorded and the loop moves on to the
    ''' next row. Each rejected row records its server message. The method always returns True.
    ''' </summary>
    Private Function ActualizaStatusEnvioPca_IntercambioTiempoAlimentacion(ByVal listPca_IntercambioTiempoAlimentacion As List(Of Pca_IntercambioTiempoAlimentacionDtoSync)) As Boolean
        Dim result As Boolean = True
        Dim dao As New Pca_IntercambioTiempoAlimentacionDao(Me.sqlConnection, Me.sqlTransaction)
        For Each anexo As Pca_IntercambioTiempoAlimentacionDtoSync In listPca_IntercambioTiempoAlimentacion
            If anexo.bEjecutado = True Then
                Try
                    ' The conversion rebuilds the local DTO from the returned row, so the update
                    ' uses the key values that came back from the server.
                    dao.UPDATE_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC(ConvertToPca_IntercambioTiempoAlimentacionDto(anexo))
                Catch ex As Exception
                    Me.ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                Me.ExceptionList.Add(New AbstractException(anexo.sMensaje))
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Builds a new local DTO from a web-service row. It carries the same nine fields as the
    ''' listing step and renames the s-prefixed keys back to the local names.
    ''' </summary>
    Private Function ConvertToPca_IntercambioTiempoAlimentacionDto(ByVal dtows As Pca_IntercambioTiempoAlimentacionDtoSync) As Pca_IntercambioTiempoAlimentacionDto
        Dim dto_ As New Pca_IntercambioTiempoAlimentacionDto
        dto_.iCveIntercambioTiempoAlimentacion = dtows.iCveIntercambioTiempoAlimentacion
        dto_.CveNumeroUnidad = dtows.sCveNumeroUnidad
        dto_.CveDelegacion = dtows.sCveDelegacion
        dto_.CveEsquema = dtows.sCveEsquema
        dto_.CveLocalidad = dtows.sCveLocalidad
        dto_.iCveMinutaDesarrollada = dtows.iCveMinutaDesarrollada
        dto_.iCveHorarioAlimentacion = dtows.iCveHorarioAlimentacion
        dto_.iCveMenu = dtows.iCveMenu
        dto_.dFechaIntercambio = dtows.dFechaIntercambio
        Return dto_
    End Function

    ''' <summary>
    ''' Turns a WebException status into a Spanish validation message on the command. A status with
    ''' no matching Case adds no message at all.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As WebException)
        Select Case exWeb.Status
            Case WebExceptionStatus.ConnectFailure
                Me.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
                Exit Select
            Case WebExceptionStatus.ConnectionClosed
                Me.AddValidationError("La conexión se ha cerrado prematuramente.")
                Exit Select
            Case WebExceptionStatus.KeepAliveFailure
                Me.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
                Exit Select
            Case WebExceptionStatus.MessageLengthLimitExceeded
                Me.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
                Exit Select
            Case WebExceptionStatus.NameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
                Exit Select
            Case WebExceptionStatus.Pending
                Me.AddValidationError("Está pendiente una solicitud asincrónica interna.")
                Exit Select
            Case WebExceptionStatus.PipelineFailure
                Me.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
                Exit Select
            Case WebExceptionStatus.ProtocolError
                Me.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
                Exit Select
            Case WebExceptionStatus.ProxyNameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
                Exit Select
            Case WebExceptionStatus.ReceiveFailure
                Me.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
                Exit Select
            Case WebExceptionStatus.RequestCanceled
                Me.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
                Exit Select
            Case WebExceptionStatus.SecureChannelFailure
                Me.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
                Exit Select
            Case WebExceptionStatus.SendFailure
                Me.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
                Exit Select
            Case WebExceptionStatus.ServerProtocolViolation
                Me.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
                Exit Select
            ' Reached only if a WebException carries Success. Even then a validation error is
            ' still added, so the command's validation errors list is not empty.
            Case WebExceptionStatus.Success
                Me.AddValidationError("No se ha encontrado ningún error.")
                Exit Select
            Case WebExceptionStatus.Timeout
                Me.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
                Exit Select
            Case WebExceptionStatus.TrustFailure
                Me.AddValidationError("No se ha podido validar un certificado del servidor.")
                Exit Select
            Case WebExceptionStatus.UnknownError
                Me.AddValidationError("Se ha producido una excepción de tipo desconocido. ")
                Exit Select
        End Select
    End Sub
End Class
