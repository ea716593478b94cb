' Reads the local closing-log records, sends them to a central sync service, and then reports a
' per-table count record to the same service. PerformOperation runs the steps in order. It points
' the shared EnvioInformacion instance at the server URL and progress bar, and fills that
' instance's DatosBitacoraCierre list through GenerarListadoBitacoraCierre. It then sends the list
' with EnviarBitacoraCierre, writes the outcome into the caller's ConteoTablasDto, and sends that
' dto as the single entry of DatosConteoTablas. Failures are not thrown to the caller: they are
' collected in ExceptionList or as validation errors, and RegresaDto hands back the updated dto.
Imports System.Net
Imports BELDETOR.Dto
Imports BELDETOR.Dto.BDSIAGSync
Imports BELDETOR.Dao
Imports IxdeVio.Web.Service
Imports IxdeVio.Web.Service.Proxy.Sincronizacion


Public Class DataSyncBitacoraCierreCmd
    Inherits BELDETOR.Command.AbstractCmd

    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Count record supplied by the caller. PerformOperation writes iNumeroRegistrosCentral and
    ''' bEstatus into it and sends all four of its fields, so sNombreTabla and iNumeroRegistros must
    ''' already be set before the command runs.
    ''' </summary>
    Dim dto As ConteoTablasDto

    Public Delegate Sub Mensaje(ByVal mensaje As String)
    ''' <summary>
    ''' Progress text for a listener. EnviarBitacoraCierre raises it just before sending, and
    ''' PerformOperation raises it with an empty string as its last step.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

    ''' <summary>
    ''' Only stores the server address, progress bar and count dto for PerformOperation; no
    ''' connection or service call happens here.
    ''' </summary>
    Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        Me.bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncBitacoraCierreCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns True on every path that reaches the end. The result of the send shows only in
    ''' dto.bEstatus, dto.iNumeroRegistrosCentral, ExceptionList and the base class's validation
    ''' errors.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim blnResultado As Boolean = True
        ' The send methods called below take no arguments, so the URL, progress bar and record
        ' lists must be set on this shared instance before those calls.
        Dim envio As EnvioInformacion = EnvioInformacion.Instancia
        envio.PrgBarSync = Me.prgBarSync
        envio.UrlServer = Me.strServer
        Dim objConteo As wsBeldetorSyncSmartClient.ConteoTablasDto

        'Lista objetos de bitácora
        Dim blnListado As Boolean = GenerarListadoBitacoraCierre()

        ' With no local records, or when the read fails, nothing is sent, and
        ' iNumeroRegistrosCentral and bEstatus keep whatever the caller put in the dto. The count
        ' record below is still sent.
        If blnListado AndAlso EnvioInformacion.Instancia.DatosBitacoraCierre.Count > 0 Then
            ' Snapshot of the error count, so that only entries added by EnviarBitacoraCierre (one
            ' per returned record carrying a message) decide the status.
            Dim iErroresPrevios As Integer = ExceptionList.Count
            Dim lstEnviados As List(Of BitacoraCierreDtoSync) = EnviarBitacoraCierre()
            ' This central count is the number of rows the server accepted, and it is set only
            ' when EnviarBitacoraCierre returned records and reported no per-record errors.
            If lstEnviados.Count > 0 AndAlso ExceptionList.Count = iErroresPrevios Then
                ' Example: 5 records come back, 4 with bEjecutado True and none with a message,
                ' giving iNumeroRegistrosCentral = 4 and bEstatus True. If one of them carried a
                ' message, ExceptionList would grow by 1, bEstatus would become False and
                ' iNumeroRegistrosCentral would keep the caller's value.
                dto.iNumeroRegistrosCentral = lstEnviados.Where(Function(lis) lis.bEjecutado).Count()
                dto.bEstatus = True
            Else
                ' Also reached when the web call threw. EnviarBitacoraCierre then returns the
                ' empty list it created before the call, so Count is 0.
                dto.bEstatus = False
            End If
        End If

        ' Emptied so that the record built below is the only one sent, with nothing left in the
        ' shared instance from an earlier command.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()

        objConteo = New wsBeldetorSyncSmartClient.ConteoTablasDto()
        objConteo.NombreTable = dto.sNombreTabla
        objConteo.NumeroRegistros = dto.iNumeroRegistros
        objConteo.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        objConteo.Estatus = dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(objConteo)

        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            envio.EnvioConteoTablas()
        End If

        ' Final notification of the run, sent after the count record has gone out.
        RaiseEvent MandaMensaje("")
        Return blnResultado
    End Function
    ''' <summary>
    ''' Returns the dto held since construction, carrying whatever PerformOperation wrote into it.
    ''' </summary>
    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

    ''' <summary>
    ''' Returns True after replacing DatosBitacoraCierre with one sync record per local row. On any
    ''' exception it records the message and, having no Return on that path, returns the default
    ''' False.
    ''' </summary>
    Private Function GenerarListadoBitacoraCierre() As Boolean
        Dim blnResultado As Boolean = True
        Try
            'Obtiene los registros de la bitácora de cierre
            Dim objBitacoraCierreDao As BitacoraCierreDao = New BitacoraCierreDao(MyBase.sqlConnection, Me.sqlTransaction)
            Dim objListBitacoraCierre As List(Of BitacoraCierreDto) = objBitacoraCierreDao.ObtieneBitacoraCierreSync

            ' Cleared only after the read succeeds, so a failing read leaves earlier contents or a
            ' partial list behind. PerformOperation avoids sending them by checking the returned
            ' flag.
            EnvioInformacion.Instancia.DatosBitacoraCierre.Clear()
            For Each objBitacoraCierreDto In objListBitacoraCierre
                Dim objDtoSync As New BELDETOR.Dto.BDSIAGSync.BitacoraCierreDtoSync()
                objDtoSync.Id = objBitacoraCierreDto.iID
                objDtoSync.FechaCierre = objBitacoraCierreDto.dFechaCierre
                objDtoSync.Mescierre = objBitacoraCierreDto.sMesCierre
                objDtoSync.Estatus = objBitacoraCierreDto.bEstatus
                EnvioInformacion.Instancia.DatosBitacoraCierre.Add(objDtoSync)
            Next

            Return blnResultado
        Catch ex As Exception
            ' The text holds the outer message, at most one level of inner message, and the stack
            ' trace, for example "Mensage: A | B", a newline, then "StackTrace: ...".
            Dim strMessage As String
            If ex.InnerException Is Nothing Then
                strMessage = "Mensage: " & ex.Message & Environment.NewLine
            Else
                strMessage = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If

            strMessage &= "StackTrace: " & ex.StackTrace

            ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(strMessage))
            Exit Try
        End Try

    End Function
    ''Metodo para enviar los registros de BitacoraCierre al servidor central
    Private Function EnviarBitacoraCierre() As List(Of BitacoraCierreDtoSync)
        Dim listBitacoraCierre As List(Of BitacoraCierreDtoSync) = New List(Of BitacoraCierreDtoSync)
        Dim envio As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de BitacoraCierre")
        Try
            listBitacoraCierre = envio.EnvioBitacoraCierre()
            'Lista los registros con errores
            Dim lstMensajes As List(Of BitacoraCierreDtoSync)

            lstMensajes = (From lis As BitacoraCierreDtoSync In listBitacoraCierre
                           Where lis.sMensaje.Length > 0
                          Select lis).ToList()
            For Each cat As BitacoraCierreDtoSync In lstMensajes
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(cat.sMensaje))
            Next
        Catch ex As Exception
            ' Web failures get a status-specific message from ObtieneError; any other exception
            ' contributes its own message text.
            Dim exWeb As System.Net.WebException = TryCast(ex, System.Net.WebException)
            If exWeb IsNot Nothing Then
                ObtieneError(exWeb)
            Else
                MyBase.AddValidationError(ex.Message)
            End If
        End Try
        Return listBitacoraCierre
    End Function

    ''' <summary>
    ''' Maps the WebException status to a fixed Spanish validation message. A status not listed here
    ''' adds no message at all.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As System.Net.WebException)
        'Se ha llegado a un error grave, se requiere ver las posibilidades que puede ver que se presente:
        Select Case exWeb.Status
            Case System.Net.WebExceptionStatus.ConnectFailure
                MyBase.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
            Case System.Net.WebExceptionStatus.ConnectionClosed
                MyBase.AddValidationError("La conexión se ha cerrado prematuramente.")
            Case System.Net.WebExceptionStatus.KeepAliveFailure
                MyBase.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
            Case System.Net.WebExceptionStatus.MessageLengthLimitExceeded
                MyBase.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
            Case System.Net.WebExceptionStatus.NameResolutionFailure
                MyBase.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
            Case System.Net.WebExceptionStatus.Pending
                MyBase.AddValidationError("Está pendiente una solicitud asincrónica interna.")
            Case System.Net.WebExceptionStatus.PipelineFailure
                MyBase.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
            Case System.Net.WebExceptionStatus.ProtocolError
                MyBase.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
            Case System.Net.WebExceptionStatus.ProxyNameResolutionFailure
                MyBase.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
            Case System.Net.WebExceptionStatus.ReceiveFailure
                MyBase.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
            Case System.Net.WebExceptionStatus.RequestCanceled
                MyBase.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
            Case System.Net.WebExceptionStatus.SecureChannelFailure
                MyBase.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
            Case System.Net.WebExceptionStatus.SendFailure
                MyBase.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
            Case System.Net.WebExceptionStatus.ServerProtocolViolation
                MyBase.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
            Case System.Net.WebExceptionStatus.Success
                MyBase.AddValidationError("No se ha encontrado ningún error.")
            Case System.Net.WebExceptionStatus.Timeout
                MyBase.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
            Case System.Net.WebExceptionStatus.TrustFailure
                MyBase.AddValidationError("No se ha podido validar un certificado del servidor.")
            Case System.Net.WebExceptionStatus.UnknownError
                MyBase.AddValidationError("Se ha producido una excepción de tipo desconocido. ")
        End Select
    End Sub

End Class
