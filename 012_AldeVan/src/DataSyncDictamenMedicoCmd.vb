' Sends the locally stored medical-assessment (DictamenMedico) records to a sync server and
' reports a record count for that table. PerformOperation points the shared EnvioInformacion
' singleton at the caller's progress bar and server address. GenerarListadoDictamenMedico then
' reads the rows through the DAO and fills the singleton's DatosDictamenMedico list, which
' EnviarDictamenMedico sends. The server's results update the ConteoTablasDto passed to the
' constructor. That dto is copied into a proxy count record and sent with EnvioConteoTablas.
' Failures while reading or sending records are stored in ExceptionList or as validation errors,
' and callers read the updated dto through RegresaDto.
Imports System.Net
Imports BELDETOR.Command
Imports BELDETOR.Dto.BDSIAGSync
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports Proxy = IxdeVio.Web.Service
Imports System.Windows.Forms
Imports BELDETOR.Dto

Public Class DataSyncDictamenMedicoCmd
    Inherits AbstractCmd

#Region "Variables"
    Dim strServer As String
    Dim prgBarSync As ProgressBar
    Dim lblMsgAvance As Label
    ''' <summary>
    ''' Held by reference from the caller: PerformOperation overwrites iNumeroRegistrosCentral and
    ''' bEstatus on it, and RegresaDto hands the same object back.
    ''' </summary>
    Dim dto As ConteoTablasDto
#End Region

    Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        bIsEncrypted = True
    End Sub

    Public Delegate Sub Mensaje(ByVal mensaje As String)

    ''' <summary>
    ''' Raised with progress text just before the records are sent, and with an empty string when
    ''' PerformOperation finishes, so listeners can clear the message.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncDictamenMedicoCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns True whenever it completes, so callers must judge the outcome from ExceptionList,
    ''' validation errors and the dto's bEstatus.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim resultado As Boolean = True

        Dim e As EnvioInformacion = EnvioInformacion.Instancia()
        e.PrgBarSync = prgBarSync
        e.UrlServer = strServer

        ' The return value is ignored. If the DAO call throws, the list stays empty because it was
        ' cleared first, and the send below is skipped.
        GenerarListadoDictamenMedico()

        Dim lstDictamenMedicoSync As List(Of DictamenMedicoDtoSync)

        ' With no records, nothing is sent and the dto keeps whatever central count and status it
        ' already had.
        If EnvioInformacion.Instancia.DatosDictamenMedico.Count > 0 Then
            lstDictamenMedicoSync = EnviarDictamenMedico()
            ' The central count is set to the number of records the server accepted.
            If lstDictamenMedicoSync IsNot Nothing Then
                ' For example, if the server returns 5 entries and 3 have bEjecutado set,
                ' iNumeroRegistrosCentral becomes 3 and bEstatus becomes True, even though 2
                ' entries failed. A Nothing result (an exception while sending) leaves both fields
                ' unchanged.
                Me.dto.iNumeroRegistrosCentral = lstDictamenMedicoSync.Where(Function(lis) lis.bEjecutado).Count()
                Me.dto.bEstatus = True
            End If
        End If

        ' The shared singleton may still hold counts from earlier work. Clearing it makes the
        ' count request carry only this table's record.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()

        Dim ConteoTabla As New Proxy.wsBeldetorSyncSmartClient.ConteoTablasDto
        ConteoTabla.NombreTable = Me.dto.sNombreTabla
        ConteoTabla.NumeroRegistros = Me.dto.iNumeroRegistros
        ConteoTabla.NumeroRegistrosCentral = Me.dto.iNumeroRegistrosCentral
        ConteoTabla.Estatus = Me.dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(ConteoTabla)

        Dim ConteoTablasRespuesta As List(Of Proxy.wsBeldetorSyncSmartClient.ConteoTablasDto)

        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            ConteoTablasRespuesta = e.EnvioConteoTablas()
        End If

        ' The empty message marks the end of this command's progress reporting.
        RaiseEvent MandaMensaje("")

        Return resultado
    End Function

    Public Function RegresaDto() As ConteoTablasDto
        Return Me.dto
    End Function

    ''' <summary>
    ''' Copies each DAO row into a sync DTO field by field, using the base class's sqlConnection and
    ''' sqlTransaction. On an exception it records the error and falls through without a Return, so
    ''' VB returns the default False.
    ''' </summary>
    Private Function GenerarListadoDictamenMedico() As Boolean
        Dim resultado As Boolean = True
        Try

            EnvioInformacion.Instancia.DatosDictamenMedico.Clear()
            Dim daoDictamenMedico As New BELDETOR.Dao.DictamenMedicoDao(sqlConnection, sqlTransaction)
            Dim lstTaDictamenMedico As List(Of BELDETOR.Dto.DictamenMedicoDto) = daoDictamenMedico.ObtenerDictamenMedicoSync()


            For Each DictamenMedico As BELDETOR.Dto.DictamenMedicoDto In lstTaDictamenMedico
                Dim DictamenMedicoSync As New DictamenMedicoDtoSync

                DictamenMedicoSync.CurpNino = DictamenMedico.sCURPNino
                DictamenMedicoSync.Fecharevisionmedica = DictamenMedico.dFechaRevisionMedica
                DictamenMedicoSync.Cveindpeso = DictamenMedico.iCveIndPeso
                DictamenMedicoSync.Cveindtalla = DictamenMedico.iCveIndTalla
                DictamenMedicoSync.Observaciones = DictamenMedico.sObservaciones
                DictamenMedicoSync.Requiererevaloracion = DictamenMedico.bRequiereRevaloracion
                DictamenMedicoSync.Fecharevaloracion = DictamenMedico.dFechaRevaloracion

                EnvioInformacion.Instancia.DatosDictamenMedico.Add(DictamenMedicoSync)
            Next
            Return resultado
        Catch ex As Exception
            ' The inner exception's message is included when one exists, then the stack trace is
            ' appended.
            Dim strExceptionMessage = "Mensage: " & ex.Message & Environment.NewLine
            If ex.InnerException IsNot Nothing Then
                strExceptionMessage = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If
            strExceptionMessage = strExceptionMessage + "StackTrace: " + ex.StackTrace
            ExceptionList.Add(New AbstractException(strExceptionMessage))
        End Try
    End Function

    ''' <summary>
    ''' Returns the server's per-record results, or Nothing when the call throws. Entries carrying a
    ''' server message are logged to ExceptionList, but the full list is still returned for
    ''' counting.
    ''' </summary>
    Private Function EnviarDictamenMedico() As List(Of DictamenMedicoDtoSync)
        Dim resultado As New List(Of DictamenMedicoDtoSync)
        Dim e As EnvioInformacion = EnvioInformacion.Instancia()
        RaiseEvent MandaMensaje("Enviando Información de DictamenMedico")
        Try
            resultado = e.EnvioDictamenMedico()
            ' Selects the entries whose sMensaje is non-empty; each becomes one ExceptionList
            ' entry.
            Dim lstMensajes As List(Of DictamenMedicoDtoSync) = resultado.Where(Function(lis) lis.sMensaje.Length > 0).Select(Function(lis) lis).ToList()
            For Each item As DictamenMedicoDtoSync In lstMensajes
                ExceptionList.Add(New AbstractException(item.sMensaje))
            Next
        Catch ex As WebException
            resultado = Nothing
            ObtieneError(ex)
        Catch ex As Exception
            resultado = Nothing
            ExceptionList.Add(New AbstractException("Mensage: " & ex.Message))
        End Try

        Return resultado
    End Function

    ''' <summary>
    ''' Translates the WebException status into a Spanish user-facing message added through
    ''' AddValidationError. A status not listed here adds no message at all.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As WebException)
        Select Case exWeb.Status
            Case WebExceptionStatus.ConnectFailure : AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
            Case WebExceptionStatus.ConnectionClosed : AddValidationError("La conexión se ha cerrado prematuramente.")
            Case WebExceptionStatus.KeepAliveFailure : AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
            Case WebExceptionStatus.MessageLengthLimitExceeded : AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
            Case WebExceptionStatus.NameResolutionFailure : AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
            Case WebExceptionStatus.Pending : AddValidationError("Está pendiente una solicitud asincrónica interna.")
            Case WebExceptionStatus.PipelineFailure : AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
            Case WebExceptionStatus.ProtocolError : AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
            Case WebExceptionStatus.ProxyNameResolutionFailure : AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
            Case WebExceptionStatus.ReceiveFailure : AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
            Case WebExceptionStatus.RequestCanceled : AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
            Case WebExceptionStatus.SecureChannelFailure : AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
            Case WebExceptionStatus.SendFailure : AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
            Case WebExceptionStatus.ServerProtocolViolation : AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
            Case WebExceptionStatus.Success : AddValidationError("No se ha encontrado ningún error.")
            Case WebExceptionStatus.Timeout : AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
            Case WebExceptionStatus.TrustFailure : AddValidationError("No se ha podido validar un certificado del servidor.")
            Case WebExceptionStatus.UnknownError : AddValidationError("Se ha producido una excepción de tipo desconocido. ")
        End Select
    End Sub
End Class
