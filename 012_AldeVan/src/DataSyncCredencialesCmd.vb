' Reads credential rows, including the photo bytes, from the local database and sends them to the
' sync server through the shared EnvioInformacion singleton, then reports a per-table count
' summary to the same server. PerformOperation points the singleton at the progress bar and server
' URL, fills DatosCredenciales with GenerarListadoCredenciales, sends it with EnviarCredenciales
' and writes the outcome into the caller's ConteoTablasDto. Failures are logged to ExceptionList
' or validation errors rather than rethrown, and bEnvioFallido carries the send outcome back to
' PerformOperation.
Imports System.Windows.Forms
Imports BELDETOR.Command
Imports BELDETOR.Dao
Imports BELDETOR.Dto.BDSIAGSync
Imports IxdeVio.Web.Service
Imports IxdeVio.Web.Service.Proxy
Imports IxdeVio.Web.Service.Proxy.Sincronizacion


Public Class DataSyncCredencialesCmd
    Inherits AbstractCmd

    ''' <summary>
    ''' Sync server URL, copied onto the singleton's UrlServer at the start of every
    ''' PerformOperation.
    ''' </summary>
    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Table count record supplied by the caller; its central count and status are updated on this
    ''' same object and returned by RegresaDto.
    ''' </summary>
    Private dto As BELDETOR.Dto.ConteoTablasDto
    ''' <summary>
    ''' True when EnviarCredenciales hit any exception; PerformOperation reads it right after that
    ''' call.
    ''' </summary>
    Private bEnvioFallido As Boolean

#Region "Constructores"

    ''' <summary>
    ''' Constructor del comando de sincronización de credenciales.
    ''' </summary>
    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, dto As BELDETOR.Dto.ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        MyBase.bIsEncrypted = True
    End Sub

#End Region

#Region "Metodos AbstractCmd"

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncCredencialesCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' There is no input to check because all rows are read from the database at run time.
    ''' </summary>
    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Always returns True; the real outcome is in dto.bEstatus, ExceptionList and validation
    ''' errors.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim bandera As Boolean = True
        Dim sincronizacion = EnvioInformacion.Instancia
        ' The singleton is shared, so its progress bar and server are set again on every run.
        sincronizacion.PrgBarSync = prgBarSync
        sincronizacion.UrlServer = strServer

        ' The return value is ignored; after a read failure the list may be empty or partial, and
        ' the count check below decides whether anything is sent.
        GenerarListadoCredenciales()

        Dim ListCredencialeSync As List(Of CredencialesDtoSync)

        ' With no rows, nothing is sent and dto keeps the caller's bEstatus and
        ' iNumeroRegistrosCentral, but the summary below is still sent.
        If EnvioInformacion.Instancia.DatosCredenciales.Count > 0 Then
            ListCredencialeSync = EnviarCredenciales()
            ' When the send failed, the returned list is the empty one from EnviarCredenciales, so
            ' only the status is changed.
            If bEnvioFallido Then
                dto.bEstatus = False
            Else
                ' This counts the records the server accepted.
                dto.iNumeroRegistrosCentral = ListCredencialeSync.Where(Function(lis) lis.bEjecutado).Count()
                ' For example, 4 returned rows with 2 marked bEjecutado give a central count of 2
                ' and status True, even if the other 2 carry messages.
                dto.bEstatus = True
            End If
        End If

        ' Clearing first makes this table's entry the only summary sent, whatever another command
        ' left in the shared list.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim conteoTablasDtos As New wsBeldetorSyncSmartClient.ConteoTablasDto
        conteoTablasDtos.NombreTable = dto.sNombreTabla
        conteoTablasDtos.NumeroRegistros = dto.iNumeroRegistros
        conteoTablasDtos.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        conteoTablasDtos.Estatus = dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(conteoTablasDtos)
        ' The Add just above makes this check always true; there is no Try here, so an exception
        ' from EnvioConteoTablas leaves PerformOperation before the final message.
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            Dim ListConteoTabla = sincronizacion.EnvioConteoTablas()
        End If

        ' An empty message tells listeners the run has finished.
        RaiseEvent MandaMensaje("")
        Return bandera
    End Function

    Public Function RegresaDto() As BELDETOR.Dto.ConteoTablasDto
        Return dto
    End Function
#End Region


#Region "Private Methods"

    ''' <summary>
    ''' Copies the eight credential fields of each DAO row, photo bytes included, into a sync
    ''' object. Returns True on success; after an exception it leaves through the Catch without a
    ''' Return and so yields False.
    ''' </summary>
    Private Function GenerarListadoCredenciales() As Boolean
        Dim resultado = True

        Try
            ' Cleared before reading so rows from a previous run are not sent again.
            EnvioInformacion.Instancia.DatosCredenciales.Clear()
            Dim daoCredencial As New CredencialDao(MyBase.sqlConnection, MyBase.sqlTransaction)
            Dim listaCredenciales = daoCredencial.ObtieneCredencialSync()
            For Each item In listaCredenciales
                'Aqui converitmos el dto de BELDETOR a BELDETORSync
                Dim objCredencialeSync As New CredencialesDtoSync
                objCredencialeSync.CurpNino = item.sCURPNino
                objCredencialeSync.Folio = item.siFolio
                objCredencialeSync.FechaEmision = item.dFechaEmision
                objCredencialeSync.PuedeImprimirse = item.bPuedeImprimirse
                objCredencialeSync.CveEstatus = item.iCveEstatus
                objCredencialeSync.CveTipoPersona = item.iCveTipoPersona
                objCredencialeSync.NumeroCredencial = item.iNumeroCredencial
                objCredencialeSync.Foto = item.btFoto

                EnvioInformacion.Instancia.DatosCredenciales.Add(objCredencialeSync)
            Next
            Return resultado

        Catch ex As Exception
            ' The text is "Mensage: " plus the message, then " | " and the inner message when
            ' there is one, a new line, and the stack trace.
            Dim respuestaerror As String

            If ex.InnerException Is Nothing Then
                respuestaerror = "Mensage: " & ex.Message & Environment.NewLine
            Else
                respuestaerror = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If
            respuestaerror &= "StackTrace: " & ex.StackTrace
            ' The error is logged rather than rethrown, so PerformOperation still sends the count
            ' summary.
            Me.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(respuestaerror))
        End Try
    End Function

    ''' <summary>
    ''' Returns the server's per-row results; if the service call throws, the empty list created
    ''' here is returned.
    ''' </summary>
    Private Function EnviarCredenciales() As List(Of CredencialesDtoSync)
        Dim listaRegresoCredenciales As New List(Of CredencialesDtoSync)
        Dim envio = EnvioInformacion.Instancia
        ' Reset before each send; both Catch blocks set it, so any exception in the Try, including
        ' one while scanning messages, marks the send as failed.
        bEnvioFallido = False
        RaiseEvent MandaMensaje("Enviando Información de Credenciales")
        Try
            listaRegresoCredenciales = envio.EnvioCredenciales()
            ' Each returned row with a non-empty sMensaje becomes one exception entry.
            Dim listaerrores As List(Of CredencialesDtoSync) =
                                    (From lis In listaRegresoCredenciales
                                     Where lis.sMensaje.Length > 0
                                     Select lis).ToList

            For Each item As CredencialesDtoSync In listaerrores
                Me.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(item.sMensaje))
            Next

        Catch ex As Net.WebException
            bEnvioFallido = True
            ' Network failures become readable validation errors instead of exception entries.
            ObtieneError(ex)
        Catch ex As Exception
            bEnvioFallido = True
            Me.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
        End Try

        Return listaRegresoCredenciales
    End Function

    ''' <summary>
    ''' Maps WebException.Status to a fixed Spanish text and adds it as a validation error; a status
    ''' not listed in this Select adds nothing.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As Net.WebException)
        Select Case exWeb.Status
            Case Net.WebExceptionStatus.ConnectFailure
                MyBase.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
            Case Net.WebExceptionStatus.ConnectionClosed
                MyBase.AddValidationError("La conexión se ha cerrado prematuramente.")
            Case Net.WebExceptionStatus.KeepAliveFailure
                MyBase.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
            Case Net.WebExceptionStatus.MessageLengthLimitExceeded
                MyBase.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
            Case Net.WebExceptionStatus.NameResolutionFailure
                MyBase.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
            Case Net.WebExceptionStatus.Pending
                MyBase.AddValidationError("Está pendiente una solicitud asincrónica interna.")
            Case Net.WebExceptionStatus.PipelineFailure
                MyBase.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
            Case Net.WebExceptionStatus.ProtocolError
                MyBase.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
            Case Net.WebExceptionStatus.ProxyNameResolutionFailure
                MyBase.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
            Case Net.WebExceptionStatus.ReceiveFailure
                MyBase.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
            Case Net.WebExceptionStatus.RequestCanceled
                MyBase.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
            Case Net.WebExceptionStatus.SecureChannelFailure
                MyBase.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
            Case Net.WebExceptionStatus.SendFailure
                MyBase.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
            Case Net.WebExceptionStatus.ServerProtocolViolation
                MyBase.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
            Case Net.WebExceptionStatus.Success
                MyBase.AddValidationError("No se ha encontrado ningún error.")
            Case Net.WebExceptionStatus.Timeout
                MyBase.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
            Case Net.WebExceptionStatus.TrustFailure
                MyBase.AddValidationError("No se ha podido validar un certificado del servidor.")
            Case Net.WebExceptionStatus.UnknownError
                MyBase.AddValidationError("Se ha producido una excepción de tipo desconocido. ")
        End Select
    End Sub
#End Region


    Public Delegate Sub Mensaje(mensaje As String)
    ''' <summary>
    ''' Raised with a progress text before sending and with an empty string at the end of
    ''' PerformOperation.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

End Class
