' Sends the local personnel-indicator rows selected by estatus to the sync web service and records
' how many the service accepted in the caller's ConteoTablasDto. It then sends that table's count
' record through the same shared EnvioInformacion singleton. The singleton's lists are read and
' written by each step, so its progress bar and URL must be set and its send list filled before
' any send happens. Failures do not end the command: they are added to ExceptionList or reported
' through AddValidationError, and PerformOperation still returns True.
Imports BELDETOR.Framework
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports BELDETOR.Dao.Personal
Imports System.Net
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports IxdeVio.Web.Service

Public Class DataSynctbl_IndicadorPersonalCmd
    Inherits AbstractCmd

    ''' <summary>
    ''' Service address; PerformOperation copies it into the singleton's UrlServer before anything
    ''' is sent.
    ''' </summary>
    Dim strServer As String
    Dim prgBarSync As ProgressBar
    Dim lblMsgAvance As Label
    ''' <summary>
    ''' Count record supplied by the caller; PerformOperation fills iNumeroRegistrosCentral and
    ''' bEstatus, and RegresaDto hands the same instance back.
    ''' </summary>
    Dim dto As ConteoTablasDto
    ''' <summary>
    ''' Passed to SEARCH_INDICADOR_SYNC_ENV to choose which rows are read, and also decides the
    ''' bEstatus written into dto.
    ''' </summary>
    Dim estatus As Integer
    Public Delegate Sub Mensaje(ByVal mensaje As String)
    ''' <summary>
    ''' Raised with a progress text before the send and with an empty string when PerformOperation
    ''' ends.
    ''' </summary>
    Public Event MandaMensaje As Mensaje
    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As ConteoTablasDto, ByVal estatus As Integer)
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
        Return "DataSynctbl_IndicadorPersonalCmd"
    End Function
    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function
    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Returns True on every path, because res is never changed; callers must inspect ExceptionList
    ''' and the validation errors to detect problems.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim res As Boolean = True
        ' The singleton's progress bar and URL are assigned here so that both
        ' EnvioIndicadorPersonal and EnvioConteoTablas use this command's settings.
        Dim liEnvioInfDto As EnvioInformacion = EnvioInformacion.Instancia
        liEnvioInfDto.PrgBarSync = Me.prgBarSync
        liEnvioInfDto.UrlServer = strServer
        'Generamos el listado de Indicador de Personal a Enviar
        Me.GenerarListadoIndicadorPersonal()
        ' With no rows to send, nothing goes to the service and dto keeps the central count and
        ' status it arrived with, but the count record is still sent below.
        If EnvioInformacion.Instancia.DatosIndicadorPersonalSync.Count > 0 Then
            ' If the send throws, EnviarIndicadorPersonal returns an empty list, so the accepted
            ' count becomes 0.
            Dim listIndicadorPersonal As List(Of wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto) = Me.EnviarIndicadorPersonal()
            ' The central count is the number of records the service accepted.
            dto.iNumeroRegistrosCentral = listIndicadorPersonal.Where(Function(lis) lis.bEjecutado).Count()
            ' Example: estatus 1 sets bEstatus to False; any other value, such as 0 or 2, sets it
            ' to True.
            If estatus = 1 Then
                dto.bEstatus = False
            Else
                dto.bEstatus = True
            End If
        End If
        'hacemos el conteo de registros en el cliente y Servidor 
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        ' The local count record is copied field by field into the service's own ConteoTablasDto
        ' type.
        Dim dtows As wsBeldetorSyncSmartClient.ConteoTablasDto = New wsBeldetorSyncSmartClient.ConteoTablasDto
        dtows.NombreTable = dto.sNombreTabla
        dtows.NumeroRegistros = dto.iNumeroRegistros
        dtows.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        dtows.Estatus = dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(dtows)
        Dim lstConteoTablas As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto)
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            ' The returned list is not read afterwards.
            lstConteoTablas = liEnvioInfDto.EnvioConteoTablas()
        End If
        RaiseEvent MandaMensaje("")
        Return res
    End Function
    Public Function RegresaDto() As ConteoTablasDto
        Return Me.dto
    End Function
    ''' <summary>
    ''' Returns True once the query and the copy finish. If anything throws, it returns False and
    ''' adds an exception whose text holds the message, any inner message and the stack trace.
    ''' </summary>
    Private Function GenerarListadoIndicadorPersonal() As Boolean
        Dim toReturn As Boolean
        Dim res As Boolean = True
        Try
            Dim liIndicadorPersonalDao As New IndicadorPersonalDao(Me.sqlConnection, Me.sqlTransaction)
            Dim listIndicadorPersonal As List(Of IndicadorPersonalDto) = liIndicadorPersonalDao.SEARCH_INDICADOR_SYNC_ENV(estatus)
            'Vaciamos La lista de Indicadores de Personal a Enviar
            EnvioInformacion.Instancia.DatosIndicadorPersonalSync.Clear()
            ' Each local DTO becomes one service DTO with the same consecutive, CURP, date, time
            ' and manual flag, keeping the order of the query result.
            For Each indicadorPersonal As IndicadorPersonalDto In listIndicadorPersonal
                Dim indicadorPersonaldtows As New wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto()
                indicadorPersonaldtows.iConsecutivo = indicadorPersonal.iConsecutivo
                indicadorPersonaldtows.sCurp = indicadorPersonal.sCurp
                indicadorPersonaldtows.dFecha = indicadorPersonal.dFecha
                indicadorPersonaldtows.sHora = indicadorPersonal.sHora
                indicadorPersonaldtows.bEsManual = indicadorPersonal.bEsManual
                EnvioInformacion.Instancia.DatosIndicadorPersonalSync.Add(indicadorPersonaldtows)
            Next
            toReturn = res
        Catch ex As Exception
            Dim str As String
            If ex.InnerException Is Nothing Then
                str = "Mensage: " + ex.Message + Environment.NewLine
            Else
                str = "Mensage: " + ex.Message + " | " + ex.InnerException.Message + Environment.NewLine
            End If
            str = str + "StackTrace: " + ex.StackTrace
            Me.ExceptionList.Add(New AbstractException(str))
        End Try
        Return toReturn
    End Function
    ''' <summary>
    ''' Sends what GenerarListadoIndicadorPersonal placed in the singleton and returns the service's
    ''' per-record results. If the call throws, it returns the empty list created above.
    ''' </summary>
    Private Function EnviarIndicadorPersonal() As List(Of wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto)
        Dim lerror As Boolean = False
        Dim listIndicadorPersonalDto As New List(Of wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto)
        Dim liEnvioInfDto As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Indicador de Personal")
        Try
            listIndicadorPersonalDto = liEnvioInfDto.EnvioIndicadorPersonal()
            ' Records the service returned with a non-empty sMensaje are each logged as their own
            ' exception.
            Dim listExcepciones As List(Of wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto) = _
            (From lis As wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto In listIndicadorPersonalDto Where lis.sMensaje.Length > 0 Select lis).ToList
            For Each wse As wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto In listExcepciones
                Me.ExceptionList.Add(New AbstractException(wse.sMensaje))
            Next
            ' This check reads the sender's own exception list, not the filtered records above, to
            ' decide whether to show the summary validation message.
            If liEnvioInfDto.GetListExceptionSinc().Count > 0 Then
                Me.AddValidationError("No se sincronizó la información de algunos Indicadores de Personal, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ' Network errors are turned into a readable message by status; any other exception
            ' only adds its message to ExceptionList.
            If TypeOf ex Is WebException Then
                ObtieneError(DirectCast(ex, WebException))
            Else
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End If
        End Try
        Return listIndicadorPersonalDto
    End Function

    ''' <summary>
    ''' For each record the service executed, updates the local row through the DAO. A record that
    ''' was not executed, or an update that throws, adds its message to ExceptionList. The loop
    ''' continues either way and the function returns True.
    ''' </summary>
    Private Function ActualizaStatusEnvioIndicadorPersonal(listIndicadorPersonal As List(Of wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto)) As Boolean
        Dim toReturn As Boolean = True
        Dim liIndicadorPersonalDao As New IndicadorPersonalDao(Me.sqlConnection, Me.sqlTransaction)
        For Each indicadorPersonalDtows As wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto In listIndicadorPersonal
            If indicadorPersonalDtows.bEjecutado Then
                Try
                    liIndicadorPersonalDao.UPDATE_INDICADORPERSONAL_SYNC(Me.ConvertToIndicadorPersonalDto(indicadorPersonalDtows))
                Catch ex As Exception
                    Me.ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                Me.ExceptionList.Add(New AbstractException(indicadorPersonalDtows.sMensaje))
            End If
        Next
        Return toReturn
    End Function
    ''' <summary>
    ''' Copies only the consecutive, CURP, date and time, which is what the sync update receives;
    ''' bEsManual and the service's result fields are left at their defaults.
    ''' </summary>
    Private Function ConvertToIndicadorPersonalDto(ByVal dtows As wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto) As IndicadorPersonalDto
        Dim personalDto As New IndicadorPersonalDto()
        personalDto.iConsecutivo = dtows.iConsecutivo
        personalDto.sCurp = dtows.sCurp
        personalDto.dFecha = dtows.dFecha
        personalDto.sHora = dtows.sHora
        Return personalDto
    End Function
    ''' <summary>
    ''' Maps the WebException status to a Spanish validation message. A status that is not listed in
    ''' the Select Case adds no message.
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
