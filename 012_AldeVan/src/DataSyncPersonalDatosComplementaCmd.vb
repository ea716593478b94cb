Imports BELDETOR.Framework
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Command
Imports BELDETOR.Dto
Imports BELDETOR.Dao.Personal
Imports IxdeVio.Web.Service
Imports System.Collections.Generic
Imports System.Net
Imports System.Windows.Forms
Public Class DataSyncPersonalDatosComplementaCmd
  Inherits AbstractCmd
  Private strServer As String
  Private prgBarSync As ProgressBar
  Private lblMsgAvance As Label

  Public Delegate Sub Mensaje(ByVal mensaje As String)
  Public Event MandaMensaje As Mensaje


  Private dto As BELDETOR.Dto.ConteoTablasDto
  ''' <summary>
  ''' The dto given here is updated during the run and handed back by RegresaDto.
  ''' </summary>
  Public Sub New(AddressServBELDETORSync As String, barra As ProgressBar, dto as BELDETOR.Dto.ConteoTablasDto)
    strServer = AddressServBELDETORSync
    prgBarSync = barra
    Me.dto = dto
    bIsEncrypted = True
  End Sub

  Protected Overrides Function GetArgumentString() As String
    Return ""
  End Function

  Protected Overrides Function GetName() As String
    Return "DataSyncPersonalDatosComplementaCmd"
  End Function

  Protected Overrides Function IsTransactional() As Boolean
    Return False
  End Function

  Protected Overrides Function IsValidInput() As Boolean
    Return True
  End Function

  ''' <summary>
  ''' Steps run in order: build the queue, send it only if it has records, then always send the
  ''' table counts. The result is always True, and failures are reported through ExceptionList and
  ''' validation errors.
  ''' </summary>
  Protected Overrides Function PerformOperation() As Boolean
    Dim bResult As Boolean = True
    Dim webService As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia
    ' Set the progress bar and server address on the shared proxy before any call, since every
    ' command uses the same instance.
    webService.PrgBarSync = prgBarSync
    webService.UrlServer = strServer
    GenerarListadoPersonalDatosComplementa()

    Dim PersonalDatosComplementa As List(Of BELDETOR.Dto.BDSIAGSync.PersonalDatosComplementaDtoSync)
    ' When nothing is queued, no send happens and iNumeroRegistrosCentral and bEstatus keep
    ' whatever values the dto already held. Those values are still reported below.
    If Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalDatosComplementa.Count > 0 Then
      PersonalDatosComplementa = EnviarPersonalDatosComplementa()
      ' This is the number of records the server accepted.
      dto.iNumeroRegistrosCentral = PersonalDatosComplementa.Where(Function(lis) lis.bEjecutado).Count()
      dto.bEstatus = (PersonalDatosComplementa.Count > 0)
    End If
    ' The proxy is a shared instance that keeps earlier items, so the counts list is emptied
    ' first and only this table's row goes out.
    Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()
    Dim dtoSvc As New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto
    dtoSvc.NombreTable = dto.sNombreTabla
    dtoSvc.NumeroRegistros = dto.iNumeroRegistros
    dtoSvc.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
    dtoSvc.Estatus = dto.bEstatus
    Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(dtoSvc)
    Dim RespConteoTablas As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto)
    ' After the Add above this count is at least one, so the counts are always sent.
    If Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
      RespConteoTablas = webService.EnvioConteoTablas()
    End If

    ' An empty message is raised once the run finishes.
    RaiseEvent MandaMensaje("")
    Return bResult
  End Function

  Public Function RegresaDto() As BELDETOR.Dto.ConteoTablasDto
    Return dto
  End Function

  Private Function GenerarListadoPersonalDatosComplementa() As Boolean
    Dim bResult As Boolean = True
    Try
      ' The DAO uses this command's connection and transaction.
      Dim datosComplementaDao As New PersonalDatosComplementariosDao(sqlConnection, sqlTransaction)
      Dim ListPersonalDatosComplementa As List(Of PersonalDatosComplementariosDto) = datosComplementaDao.ObtenerPersonalDatosComplementaSync
      ' The queue is emptied after the query succeeds. This stops records from an earlier run on
      ' the shared instance being sent again.
      Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalDatosComplementa.Clear()
      'Copiamos los registros obtenidos a la estructura de envio
      For Each tmpPersonalDatosComplementa As PersonalDatosComplementariosDto In ListPersonalDatosComplementa
        ' This local dto shadows the field of the same name, so the loop never touches the
        ' counts dto passed to the constructor.
        Dim dto As New BELDETOR.Dto.BDSIAGSync.PersonalDatosComplementaDtoSync
        dto.CveDatoComplementario = tmpPersonalDatosComplementa.iCveDatoComplementario
        dto.Curp = tmpPersonalDatosComplementa.sCurp
        dto.PeriodoDesde = tmpPersonalDatosComplementa.dPeriodoDesde
        dto.PeriodoHasta = tmpPersonalDatosComplementa.dPeriodoHasta
        dto.Curso = tmpPersonalDatosComplementa.sCurso
        dto.Lugar = tmpPersonalDatosComplementa.sLugar
        dto.Horas = tmpPersonalDatosComplementa.siHoras
        dto.CveTipoDocumento = tmpPersonalDatosComplementa.siCveTipoDocumento
        dto.Estatus = tmpPersonalDatosComplementa.siEstatus
        Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalDatosComplementa.Add(dto)
      Next
      Return bResult
    Catch ex As Exception
      ' Error text is "Mensage: outer | inner", then a new line, then "StackTrace: ...". The
      ' inner part appears only when there is an inner exception.
      Dim err As String
      If ex.InnerException Is Nothing Then
        err = "Mensage: " & ex.Message & Environment.NewLine
      Else
        err = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
      End If
      err = err & "StackTrace: " & ex.StackTrace
      Me.ExceptionList.Add(New AbstractException(err))
      Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalDatosComplementa.Clear()
    End Try
  End Function

  ''' <summary>
  ''' Sends the queued records and returns the server's list. Each returned item whose sMensaje is
  ''' non-empty is recorded as an exception. If the call itself throws, the empty list created
  ''' above is returned.
  ''' </summary>
  Private Function EnviarPersonalDatosComplementa() As List(Of BELDETOR.Dto.BDSIAGSync.PersonalDatosComplementaDtoSync)
    Dim ListaTmp As New List(Of BELDETOR.Dto.BDSIAGSync.PersonalDatosComplementaDtoSync)
    Dim datos = Proxy.Sincronizacion.EnvioInformacion.Instancia

    RaiseEvent MandaMensaje("Enviando Información de PersonalDatosComplementa")
    Try
      ListaTmp = datos.EnvioPersonalDatosComplementa()
      Dim listTmp = (From lis In ListaTmp Where (lis.sMensaje).Length > 0 Select lis).ToList
      For Each dto As BELDETOR.Dto.BDSIAGSync.PersonalDatosComplementaDtoSync In listTmp
        Me.ExceptionList.Add(New AbstractException(dto.sMensaje))
      Next
    Catch exWeb As Exception
      If TypeOf exWeb Is WebException Then
        ObtieneError(DirectCast(exWeb, WebException))
      Else
        Me.ExceptionList.Add(New AbstractException(exWeb.Message))
      End If
    End Try
    Return ListaTmp
  End Function

  ''' <summary>
  ''' Maps a WebException status to a Spanish validation message. Statuses not listed add nothing.
  ''' </summary>
  Private Sub ObtieneError(ByVal exWeb As WebException)
    Select Case exWeb.Status
      Case WebExceptionStatus.ConnectFailure
        'Indicates that the remote service point could not be contacted at the transport level.
        AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
      Case WebExceptionStatus.ConnectionClosed
        'Indicates that the connection was prematurely closed.
        AddValidationError("La conexión se ha cerrado prematuramente.")
      Case WebExceptionStatus.KeepAliveFailure
        'Indicates that a connection that was expected to be kept alive was closed by the server.
        AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
      Case WebExceptionStatus.MessageLengthLimitExceeded
        'Indicates that a message was not fully received before the message size limit was reached.
        AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
      Case WebExceptionStatus.NameResolutionFailure
        'Indicates that the name resolver service could not resolve the host name.
        AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
      Case WebExceptionStatus.Pending
        'Internal status code.
        AddValidationError("Está pendiente una solicitud asincrónica interna.")
      Case WebExceptionStatus.PipelineFailure
        'Indicates that the request was a piplined request and the connection was closed before the response was received.
        AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
      Case WebExceptionStatus.ProtocolError
        'Indicates that the response received from the server was complete but indicated a protocol-level error. For example, an HTTP protocol error such as 401 Access Denied would use this status.
        AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
      Case WebExceptionStatus.ProxyNameResolutionFailure
        'Indicates that the name resolver service could not resolve the proxy host name.
        AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
      Case WebExceptionStatus.ReceiveFailure
        'Indicates that a complete response was not received from the remote server.
        AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
      Case WebExceptionStatus.RequestCanceled
        'Indicates that the request was cancelled either by the System.Net.WebRequest.Abort method, or an unclassifiable error occurred. This is the default value for System.Net.WebException.Status.
        AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
      Case WebExceptionStatus.SecureChannelFailure
        'Indicates that an error occurred while establishing a connection using SSL.
        AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
      Case WebExceptionStatus.SendFailure
        'Indicates that a complete request could not be sent to the remote server.
        AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
      Case WebExceptionStatus.ServerProtocolViolation
        'Indicates that the server response was not a valid HTTP response.
        AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
      Case WebExceptionStatus.Success
        'No error was encountered.
        AddValidationError("No se ha encontrado ningún error.")
      Case WebExceptionStatus.Timeout
        'No response was received during the time-out period for a request.
        AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
      Case WebExceptionStatus.TrustFailure
        'Indicates that a server certificate could not be validated.
        AddValidationError("No se ha podido validar un certificado del servidor.")
      Case WebExceptionStatus.UnknownError
        'Indicates that an exception of unknown type has occurred.
        AddValidationError("Se ha producido una excepción de tipo desconocido. ")
      Case Else
    End Select
  End Sub

End Class
