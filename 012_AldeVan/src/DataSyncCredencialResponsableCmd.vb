' Reads the credential-responsible rows from the local database and sends them to the sync server
' through the shared EnvioInformacion singleton. It then reports a per-table count summary to the
' same server. PerformOperation drives the run: it points the singleton at the progress bar and
' server URL, fills its DatosCredencialResponsable list with GenerarListadoCredencialResponsable,
' sends that list with EnviarCredencialResponsable, and writes the outcome into the caller's
' ConteoTablasDto. Errors are never rethrown from the helpers; they land in the base command's
' ExceptionList or validation errors, and bEnvioExitoso carries the send outcome back to
' PerformOperation.
Imports System.Windows.Forms
Imports BELDETOR.Command
Imports BELDETOR.Dao
Imports BELDETOR.Dto.BDSIAGSync
Imports IxdeVio.Web.Service
Imports IxdeVio.Web.Service.Proxy
Imports IxdeVio.Web.Service.Proxy.Sincronizacion

Public Class DataSyncCredencialResponsableCmd
    Inherits AbstractCmd

    ''' <summary>
    ''' Sync server URL, copied onto the singleton's UrlServer at the start of every
    ''' PerformOperation.
    ''' </summary>
    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Table count record supplied by the caller; PerformOperation updates iNumeroRegistrosCentral
    ''' and bEstatus on this same object, which RegresaDto hands back.
    ''' </summary>
    Private dto As BELDETOR.Dto.ConteoTablasDto
    ''' <summary>
    ''' Written only by EnviarCredencialResponsable and read by PerformOperation right after that
    ''' call to choose the status.
    ''' </summary>
    Private bEnvioExitoso As Boolean
    Public Delegate Sub Mensaje(mensaje As String)
    ''' <summary>
    ''' Raised with a progress text before sending and with an empty string at the end of
    ''' PerformOperation, so a listener can clear its message.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

#Region "Constructores"

    ''' <summary>
    ''' Constructor del comando de sincronización de responsables de credencial.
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
        Return "DataSyncCredencialResponsableCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' There is no input to check because every row comes from the database at run time.
    ''' </summary>
    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Always returns True; success or failure is reported through dto.bEstatus, ExceptionList and
    ''' validation errors instead.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim bandera As Boolean = True
        Dim sincronizacion = EnvioInformacion.Instancia
        ' The singleton is shared, so its progress bar and server are set again on every run.
        sincronizacion.PrgBarSync = prgBarSync
        sincronizacion.UrlServer = strServer

        ' The return value is ignored; after a read failure the list may be empty or partly
        ' filled, and the count check below decides whether anything is sent.
        GenerarListadoCredencialResponsable()

        Dim ListCredencialeSync As List(Of CredencialResponsableDtoSync)

        ' With no rows, nothing is sent and dto keeps whatever bEstatus and
        ' iNumeroRegistrosCentral the caller gave it, but the count summary below is still sent.
        If EnvioInformacion.Instancia.DatosCredencialResponsable.Count > 0 Then
            ListCredencialeSync = EnviarCredencialResponsable()
            ' This counts the records the server accepted.
            If bEnvioExitoso Then
                ' For example, if the server returns 5 rows and 3 have bEjecutado True,
                ' iNumeroRegistrosCentral becomes 3, whatever messages the other 2 carry.
                dto.iNumeroRegistrosCentral = ListCredencialeSync.Where(Function(lis) lis.bEjecutado).Count()
                dto.bEstatus = True
            Else
                dto.bEstatus = False
            End If
        End If


        ' Clearing first makes this table's entry the only summary sent, whatever an earlier
        ' command left in the shared list.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim conteoTablasDtos As New wsBeldetorSyncSmartClient.ConteoTablasDto
        conteoTablasDtos.NombreTable = dto.sNombreTabla
        conteoTablasDtos.NumeroRegistros = dto.iNumeroRegistros
        conteoTablasDtos.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        conteoTablasDtos.Estatus = dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(conteoTablasDtos)
        ' The Add just above makes this check always true, so the summary goes out even when the
        ' credential send failed; this call has no Try, so an exception here leaves
        ' PerformOperation before the final message is raised.
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            Dim ListConteoTabla = sincronizacion.EnvioConteoTablas()
        End If

        RaiseEvent MandaMensaje("")
        Return bandera
    End Function

    ''' <summary>
    ''' Returns the object passed to the constructor, so the caller sees the updated counts and
    ''' status.
    ''' </summary>
    Public Function RegresaDto() As BELDETOR.Dto.ConteoTablasDto
        Return dto
    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Copies folio, child CURP and authorized-person key of each DAO row into a sync object.
    ''' Returns True on success; after an exception it leaves through the Catch without a Return and
    ''' so yields False.
    ''' </summary>
    Private Function GenerarListadoCredencialResponsable() As Boolean
        Dim resultado = True

        Try
            ' Cleared before reading so rows from a previous run are not sent again.
            EnvioInformacion.Instancia.DatosCredencialResponsable.Clear()
            Dim credencialResponsable As New CredencialResponsableDao(MyBase.sqlConnection, MyBase.sqlTransaction)
            Dim listaCredencialResponsable = credencialResponsable.ObtenerCredencialResponsableSync()
            For Each item In listaCredencialResponsable
                'Aqui converitmos el dto de BELDETOR a BELDETORSync
                Dim objCredencialResponsableSync As New CredencialResponsableDtoSync
                objCredencialResponsableSync.Folio = item.siFolio
                objCredencialResponsableSync.CurpNino = item.sCURPNino
                objCredencialResponsableSync.CvePersonaAutorizada = item.sCvePersonaAutorizada

                EnvioInformacion.Instancia.DatosCredencialResponsable.Add(objCredencialResponsableSync)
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
            ' The error is logged rather than rethrown, so PerformOperation goes on and still
            ' sends the count summary.
            Me.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(respuestaerror))
        End Try
    End Function

    ''' <summary>
    ''' Returns the server's per-row results; if the service call throws, the assignment never
    ''' happens and the empty list created here is returned.
    ''' </summary>
    Private Function EnviarCredencialResponsable() As List(Of CredencialResponsableDtoSync)
        Dim listaRegresoCredencialResponsable As New List(Of CredencialResponsableDtoSync)
        Dim envio = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de CredencialResponsable")
        ' Reset on each send so a success from an earlier run does not carry over.
        bEnvioExitoso = False
        Try
            listaRegresoCredencialResponsable = envio.EnvioCredencialResponsable()
            ' Set as soon as the call returns, before messages are scanned, so an exception later
            ' in this Try is logged but leaves the flag True.
            bEnvioExitoso = True
            ' Each returned row with a non-empty sMensaje becomes one exception entry; rows with
            ' an empty message are not logged.
            Dim listaerrores As List(Of CredencialResponsableDtoSync) =
                                    (From lis In listaRegresoCredencialResponsable
                                     Where lis.sMensaje.Length > 0
                                     Select lis).ToList

            For Each item As CredencialResponsableDtoSync In listaerrores
                Me.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(item.sMensaje))
            Next

        Catch ex As Net.WebException
            ' Network failures become readable validation errors instead of exception entries.
            ObtieneError(ex)
        Catch ex As Exception
            Me.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
        End Try

        Return listaRegresoCredencialResponsable
    End Function

    ''' <summary>
    ''' Maps WebException.Status to a fixed Spanish text and adds it as a validation error; a status
    ''' not listed in this Select adds nothing, so that failure leaves no message.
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

End Class
