' Sends dose records read by DosisDao (vaccine key, dose key, months, vaccination scheme key) to a
' sync web service, then reports the table's count result. PerformOperation points the shared
' EnvioInformacion instance at the server and progress bar. GenerarListadoDosis fills its
' DatosDosis list, and EnviarDosis sends that list, logging each returned sMensaje and any web
' failure. The caller's ConteoTablasDto receives the accepted count and a status, and is copied
' into the single DatosConteoTablas entry sent last. The status here depends only on whether the
' server returned any records, not on per-record errors.
Imports BELDETOR.Command
Imports BELDETOR.Command.ConstCmd
Imports BELDETOR.Dao
Imports BELDETOR.Framework.Exceptions
Imports IxdeVio.Web.Service
Imports BELDETOR.Dto

Public Class DataSyncDosisCmd
    Inherits AbstractCmd

    '< Atributos Generales >
    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Caller-supplied counters, updated by PerformOperation and returned as the same instance by
    ''' RegresaDto.
    ''' </summary>
    Private dto As ConteoTablasDto

    ''' <summary>
    ''' Stores the URL and progress bar for PerformOperation to apply to the shared sender; it also
    ''' sets the base command's bIsEncrypted flag.
    ''' </summary>
    Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        bIsEncrypted = True

    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncDosisCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns salida, which stays True whatever happens; failures are reported through dto,
    ''' ExceptionList and validation errors.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean

        Dim salida As Boolean = True
        Dim cEnvioInformacion As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia
        ' Overwritten on each run because other commands use the same singleton.
        cEnvioInformacion.PrgBarSync = prgBarSync
        cEnvioInformacion.UrlServer = strServer
        ' The result is ignored; an exception in the DAO read leaves DatosDosis empty after the
        ' clear, so no send happens.
        GenerarListadoDosis()
        ' With no doses, dto's central count and status stay as the caller set them, but the
        ' summary below is still sent.
        If Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosDosis.Count > 0 Then
            Dim listDosis = EnviarDosis()
            ' The central count is the number of rows the server accepted.
            dto.iNumeroRegistrosCentral = listDosis.Where(Function(lis) lis.bEjecutado).Count()
            ' True whenever the server returned at least one record, even if some carry an
            ' sMensaje. Example: 4 returned, 1 with bEjecutado and 3 with messages gives a central
            ' count of 1 and status True, with three errors logged. A web failure returns an empty
            ' list, giving 0 and False.
            dto.bEstatus = (listDosis.Count > 0)

        End If

        ' Cleared so only this table's counters go out in the summary, not entries left on the
        ' shared instance.
        Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim conteoTablasDto As New wsBeldetorSyncSmartClient.ConteoTablasDto
        conteoTablasDto.NombreTable = dto.sNombreTabla
        conteoTablasDto.NumeroRegistros = dto.iNumeroRegistros
        conteoTablasDto.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        conteoTablasDto.Estatus = dto.bEstatus
        Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(conteoTablasDto)

        ' The list holds the entry just added, so the summary is sent on each run.
        If Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            cEnvioInformacion.EnvioConteoTablas()
        End If
        ' An empty message lets listeners clear the progress text.
        RaiseEvent MandaMensaje("")
        Return salida
    End Function
    '< Métodos Generales >

    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

    '< Métodos Especificos >
    Private Function GenerarListadoDosis() As Boolean
        Dim salida As Boolean = True
        Try
            Dim daoDosis As New DosisDao(Me.sqlConnection, sqlTransaction)
            ' Cleared first so doses from an earlier run on the shared instance are not sent
            ' twice, even when the read below fails.
            Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosDosis.Clear()
            Dim dosis As List(Of DosisDto) = daoDosis.ObtenerDosisSync()
            For Each dosisObtenida As DosisDto In dosis
                Dim dosisDtoSync As New BDSIAGSync.DosisDtoSync
                dosisDtoSync.CveVacuna = dosisObtenida.sCveVacuna
                dosisDtoSync.CveDosis = dosisObtenida.sCveDosis
                dosisDtoSync.Meses = dosisObtenida.siMeses
                dosisDtoSync.CveEsquemaVacunacion = dosisObtenida.iCveEsquemaVacunacion
                Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosDosis.Add(dosisDtoSync)
            Next
            Return salida
        Catch ex As Exception
            Dim strError As String
            If ex.InnerException Is Nothing Then
                strError = "Mensage: " & ex.Message & Environment.NewLine
            Else
                strError = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If
            strError &= "StackTrace: " & ex.StackTrace
            ExceptionList.Add(New AbstractException(strError))
            Exit Try
        End Try
    End Function

    ''' <summary>
    ''' Sends the queued doses and returns the server's records, adding one ExceptionList entry per
    ''' record with a non-empty sMensaje. The WebException clause has to come before the general
    ''' one; otherwise web failures would be logged as plain messages instead of mapped validation
    ''' errors.
    ''' </summary>
    Private Function EnviarDosis() As List(Of BELDETOR.Dto.BDSIAGSync.DosisDtoSync)

        Dim listaDosissSalida As New List(Of BELDETOR.Dto.BDSIAGSync.DosisDtoSync)
        Dim cEnvioInformacion As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Dosis")
        Try
            listaDosissSalida = cEnvioInformacion.EnvioDosis()
            Dim listaDosisSyncError = (From docSyncError As BELDETOR.Dto.BDSIAGSync.DosisDtoSync In listaDosissSalida Where docSyncError.sMensaje.Length > 0 Select docSyncError).ToList
            For Each docNino As BDSIAGSync.DosisDtoSync In listaDosisSyncError
                ExceptionList.Add(New AbstractException(docNino.sMensaje))
            Next

        Catch exWeb As System.Net.WebException
            Me.ObtieneError(exWeb)
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
        Return listaDosissSalida

    End Function

    ''' <summary>
    ''' Maps a WebException status to one Spanish validation error through AddValidationError; a
    ''' status not listed adds nothing.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As System.Net.WebException)
        Select Case exWeb.Status
            Case System.Net.WebExceptionStatus.ConnectFailure
                Me.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
                Exit Select
            Case System.Net.WebExceptionStatus.ConnectionClosed
                Me.AddValidationError("La conexión se ha cerrado prematuramente.")
                Exit Select
            Case System.Net.WebExceptionStatus.KeepAliveFailure
                Me.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
                Exit Select
            Case System.Net.WebExceptionStatus.MessageLengthLimitExceeded
                Me.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
                Exit Select
            Case System.Net.WebExceptionStatus.NameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
                Exit Select
            Case System.Net.WebExceptionStatus.Pending
                Me.AddValidationError("Está pendiente una solicitud asincrónica interna.")
                Exit Select
            Case System.Net.WebExceptionStatus.PipelineFailure
                Me.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
                Exit Select
            Case System.Net.WebExceptionStatus.ProtocolError
                Me.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
                Exit Select
            Case System.Net.WebExceptionStatus.ProxyNameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
                Exit Select
            Case System.Net.WebExceptionStatus.ReceiveFailure
                Me.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
                Exit Select
            Case System.Net.WebExceptionStatus.RequestCanceled
                Me.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
                Exit Select
            Case System.Net.WebExceptionStatus.SecureChannelFailure
                Me.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
                Exit Select
            Case System.Net.WebExceptionStatus.SendFailure
                Me.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
                Exit Select
            Case System.Net.WebExceptionStatus.ServerProtocolViolation
                Me.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
                Exit Select
            Case System.Net.WebExceptionStatus.Success
                Me.AddValidationError("No se ha encontrado ningún error.")
                Exit Select
            Case System.Net.WebExceptionStatus.Timeout
                Me.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
                Exit Select
            Case System.Net.WebExceptionStatus.TrustFailure
                Me.AddValidationError("No se ha podido validar un certificado del servidor.")
                Exit Select
            Case System.Net.WebExceptionStatus.UnknownError
                Me.AddValidationError("Se ha producido una excepción de tipo desconocido. ")
                Exit Select
        End Select
    End Sub

    '< Eventos >
    Public Delegate Sub Mensaje(ByVal mensaje As String)
    ''' <summary>
    ''' Raised with the progress text before the send and with an empty string once PerformOperation
    ''' ends.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

End Class
