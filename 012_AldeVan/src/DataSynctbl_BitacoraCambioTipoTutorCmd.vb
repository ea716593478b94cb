' Uploads pending tutor-type change log records from the local database to a sync web service and
' reports a per-table count back to the server. PerformOperation drives the work:
' GenerarListadoBitacoraCambioTipoTutor fills the shared EnvioInformacion.Instancia list,
' EnviarBitacoraCambioTipoTutor sends it, and ActualizaStatusEnvioBitacoraCambioTipoTutor writes
' each accepted record back through the DAO. The EnvioInformacion singleton carries the data
' between these steps, so the calls must run in that order within one command. Failures are
' collected into ExceptionList or validation errors rather than thrown, and the outcome is
' recorded in the ConteoTablasDto passed to the constructor.
#Region "Imports"

Imports BELDETOR.Command
Imports BELDETOR.Dto

#End Region

Public Class DataSynctbl_BitacoraCambioTipoTutorCmd
    Inherits AbstractCmd

#Region "Atributos"
    ''' <summary>
    ''' Service URL handed to the shared EnvioInformacion instance before any request is made.
    ''' </summary>
    Dim strServer As String
    ''' <summary>
    ''' Progress bar handed to the shared EnvioInformacion instance so the proxy can report progress
    ''' on it.
    ''' </summary>
    Dim prgBarSync As Windows.Forms.ProgressBar
    Dim lblMsgAvance As Windows.Forms.Label
    ''' <summary>
    ''' Caller-owned table-count record; PerformOperation fills in its central count and status, and
    ''' RegresaDto returns this same object.
    ''' </summary>
    Dim dto As BELDETOR.Dto.ConteoTablasDto

    ''' <summary>
    ''' Delegate and event used to send progress text to listeners; PerformOperation raises it with
    ''' an empty string when it finishes.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)
    Public Event MandaMensaje As Mensaje
#End Region

#Region "Constructores"
    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As Windows.Forms.ProgressBar, dto As BELDETOR.Dto.ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        ' bIsEncrypted is inherited from AbstractCmd and is set here for every instance of this
        ' command.
        bIsEncrypted = True
    End Sub
#End Region

#Region "Metodos Heredados"
    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSynctbl_BitacoraCambioTipoTutorCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Always returns True; the real outcome is carried in dto.bEstatus, ExceptionList and the
    ''' validation errors. If no local records are pending, the send step is skipped and
    ''' dto.iNumeroRegistrosCentral and dto.bEstatus keep the values the caller set. Example: 5
    ''' records are sent and the server marks 3 as executed; then 3 rows are updated, the 2 others
    ''' are logged, and the central count is 3 with status True.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim bResult As Boolean = True

        Dim comunicaServer As IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion

        ' The proxy is a shared singleton, so URL and progress bar must be set here before any
        ' Envio call uses them.
        comunicaServer = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia
        comunicaServer.PrgBarSync = Me.prgBarSync
        comunicaServer.UrlServer = strServer

        ' Its Boolean result is ignored; an empty or failed read shows up as an empty shared list,
        ' and the send step is then skipped.
        GenerarListadoBitacoraCambioTipoTutor()
        Dim bitacoraCambioTipoTutorFinal As List(Of BELDETOR.Dto.BDSIAGSync.BitacoraCambioTipoTutorDtoSync) = Nothing
        If IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosBitacoraCambioTipoTutor.Count > 0 Then
            bitacoraCambioTipoTutorFinal = EnviarBitacoraCambioTipoTutor()
            If bitacoraCambioTipoTutorFinal IsNot Nothing AndAlso bitacoraCambioTipoTutorFinal.Count > 0 Then
                ActualizaStatusEnvioBitacoraCambioTipoTutor(bitacoraCambioTipoTutorFinal)
                ' The central count is the number of records the server accepted.
                dto.iNumeroRegistrosCentral = bitacoraCambioTipoTutorFinal.Where(Function(lis) lis.bEjecutado).Count()
                dto.bEstatus = True
            Else
                dto.bEstatus = False
            End If
        End If

        ' Cleared first so the count upload carries only this table's entry and nothing left by an
        ' earlier command on the same singleton.
        IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim dtoConteoTablas As New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto

        dtoConteoTablas.NombreTable = dto.sNombreTabla
        dtoConteoTablas.NumeroRegistros = dto.iNumeroRegistros
        dtoConteoTablas.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        dtoConteoTablas.Estatus = dto.bEstatus
        IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(dtoConteoTablas)

        Dim bitacoraCambioTipoTutorRes As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto) = Nothing
        ' The Add just above means this check always passes. The server's reply is stored in a
        ' local variable and not read.
        If IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            bitacoraCambioTipoTutorRes = comunicaServer.EnvioConteoTablas()
        End If

        Const sMensaje As String = ""
        RaiseEvent MandaMensaje(sMensaje)
        Return bResult
    End Function

    ''' <summary>
    ''' Returns the same dto object the constructor received, now updated by PerformOperation.
    ''' </summary>
    Public Function RegresaDto() As ConteoTablasDto
        Return Me.dto
    End Function
#End Region

#Region "Metodos Privados"
    ''' <summary>
    ''' Rebuilds the shared outgoing list from the rows the DAO search returns, copying the same ten
    ''' fields that ConvertToBitacoraCambioTipoTutorDto copies back. It returns True on success. On
    ''' an exception it returns the Boolean default, False, and keeps any records added before the
    ''' failure.
    ''' </summary>
    Private Function GenerarListadoBitacoraCambioTipoTutor() As Boolean
        Dim bResult As Boolean = True

        ' Cleared before loading so records from a previous run on the singleton are not sent
        ' again.
        IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosBitacoraCambioTipoTutor.Clear()

        Try
            ' Uses the command's inherited connection and transaction, so the read takes part in
            ' whatever transaction AbstractCmd opened.
            Dim dao As New BELDETOR.Dao.BitacoraCambioTipoTutorDao(Me.sqlConnection, Me.sqlTransaction)

            Dim lista As List(Of BELDETOR.Dto.BitacoraCambioTipoTutorDto)
            lista = dao.SEARCH_BITACORA_CAMBIO_TIPO_TUTOR_SYNC()

            For Each registro In lista
                Dim bitacoraCambioTipoTutorDto As New BELDETOR.Dto.BDSIAGSync.BitacoraCambioTipoTutorDtoSync
                bitacoraCambioTipoTutorDto.iIdBitacoraCambioTipoTutor = registro.iIdBitacoraCambioTipoTutor
                bitacoraCambioTipoTutorDto.dFechaMovimiento = registro.dFechaMovimiento
                bitacoraCambioTipoTutorDto.cMatriculaAnt = registro.cMatriculaAnt
                bitacoraCambioTipoTutorDto.cRazonSocialAnt = registro.cRazonSocialAnt
                bitacoraCambioTipoTutorDto.cNSSAnt = registro.cNSSAnt
                bitacoraCambioTipoTutorDto.iIdCatTipoTutorAnt = registro.iIdCatTipoTutorAnt
                bitacoraCambioTipoTutorDto.cMatriculaNva = registro.cMatriculaNva
                bitacoraCambioTipoTutorDto.cRazonSocialNva = registro.cRazonSocialNva
                bitacoraCambioTipoTutorDto.cNSSNvo = registro.cNSSNvo
                bitacoraCambioTipoTutorDto.iIdCatTipoTutorNvo = registro.iIdCatTipoTutorNvo
                IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosBitacoraCambioTipoTutor.Add(bitacoraCambioTipoTutorDto)
            Next

            Return bResult
        Catch ex As Exception
            ' Builds a single message that joins the exception message, the inner exception
            ' message when there is one, and the stack trace. It is stored in ExceptionList
            ' instead of being rethrown.
            Dim sMsg As String
            If ex.InnerException Is Nothing Then
                sMsg = "Mensage: " & ex.Message & System.Environment.NewLine
            Else
                sMsg = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & System.Environment.NewLine
            End If
            sMsg += "StackTrace: " & ex.StackTrace
            ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(sMsg))
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Sends the shared list and returns the server's per-record results. Each result that carries
    ''' a non-empty sMensaje is logged as an exception. If the web call throws, the list created on
    ''' entry is returned empty, so PerformOperation sets bEstatus to False.
    ''' </summary>
    Private Function EnviarBitacoraCambioTipoTutor() As List(Of BELDETOR.Dto.BDSIAGSync.BitacoraCambioTipoTutorDtoSync)
        Dim bitacoraCambioTipoTutor As New List(Of BELDETOR.Dto.BDSIAGSync.BitacoraCambioTipoTutorDtoSync)

        Dim comunicaServer As IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion
        comunicaServer = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia

        RaiseEvent MandaMensaje("Enviando Información de BitacoraCambioTipoTutor")

        Try
            ' The proxy reads its input from DatosBitacoraCambioTipoTutor, which
            ' GenerarListadoBitacoraCambioTipoTutor must have filled first.
            bitacoraCambioTipoTutor = comunicaServer.EnvioBitacoraCambioTipoTutor()

            Dim resultLista As List(Of BELDETOR.Dto.BDSIAGSync.BitacoraCambioTipoTutorDtoSync) _
                = (From lis In bitacoraCambioTipoTutor _
                     Where lis.sMensaje.Length > 0 _
                     Select lis).ToList

            For Each objLista In resultLista
                Dim exException As New BELDETOR.Framework.Exceptions.AbstractException(objLista.sMensaje)
                ExceptionList.Add(exException)
            Next

        Catch ex As Exception
            ' Network failures go through ObtieneError, which adds validation errors; any other
            ' exception is logged with its message only.
            Dim exWeb As System.Net.WebException = TryCast(ex, System.Net.WebException)
            If exWeb IsNot Nothing Then
                ObtieneError(exWeb)
            Else
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
            End If
        End Try

        Return bitacoraCambioTipoTutor
    End Function


    ''' <summary>
    ''' Updates each record the server marked as executed and logs the server message for every
    ''' other record. A DAO failure on one record is logged, and the loop carries on with the rest.
    ''' Always returns True. A rejected record with a message is also logged by
    ''' EnviarBitacoraCambioTipoTutor, so it appears twice in ExceptionList.
    ''' </summary>
    Private Function ActualizaStatusEnvioBitacoraCambioTipoTutor(ByVal listBitacoraCambioTipoTutor As List(Of BELDETOR.Dto.BDSIAGSync.BitacoraCambioTipoTutorDtoSync)) As Boolean

        Dim bResult As Boolean = True

        Dim dao As New BELDETOR.Dao.BitacoraCambioTipoTutorDao(Me.sqlConnection, Me.sqlTransaction)

        For Each bitacoraCambioTipoTutorDto In listBitacoraCambioTipoTutor
            If bitacoraCambioTipoTutorDto.bEjecutado = True Then
                Try
                    dao.UPDATE_BITACORA_CAMBIO_TIPO_TUTOR_SYNC(ConvertToBitacoraCambioTipoTutorDto(bitacoraCambioTipoTutorDto))
                Catch ex As Exception
                    ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(bitacoraCambioTipoTutorDto.sMensaje))
            End If
        Next

        Return bResult
    End Function

    ''' <summary>
    ''' Copies the ten sync fields back into the local DTO type so the DAO update can identify and
    ''' mark the record.
    ''' </summary>
    Private Function ConvertToBitacoraCambioTipoTutorDto(ByVal dtows As BELDETOR.Dto.BDSIAGSync.BitacoraCambioTipoTutorDtoSync) As BELDETOR.Dto.BitacoraCambioTipoTutorDto
        Dim bitacoraCambioTipoTutorDto As New BELDETOR.Dto.BitacoraCambioTipoTutorDto
        bitacoraCambioTipoTutorDto.iIdBitacoraCambioTipoTutor = dtows.iIdBitacoraCambioTipoTutor
        bitacoraCambioTipoTutorDto.dFechaMovimiento = dtows.dFechaMovimiento
        bitacoraCambioTipoTutorDto.cMatriculaAnt = dtows.cMatriculaAnt
        bitacoraCambioTipoTutorDto.cRazonSocialAnt = dtows.cRazonSocialAnt
        bitacoraCambioTipoTutorDto.cNSSAnt = dtows.cNSSAnt
        bitacoraCambioTipoTutorDto.iIdCatTipoTutorAnt = dtows.iIdCatTipoTutorAnt
        bitacoraCambioTipoTutorDto.cMatriculaNva = dtows.cMatriculaNva
        bitacoraCambioTipoTutorDto.cRazonSocialNva = dtows.cRazonSocialNva
        bitacoraCambioTipoTutorDto.cNSSNvo = dtows.cNSSNvo
        bitacoraCambioTipoTutorDto.iIdCatTipoTutorNvo = dtows.iIdCatTipoTutorNvo
        Return bitacoraCambioTipoTutorDto
    End Function

    ''' <summary>
    ''' Turns a WebException status into a Spanish validation message through AddValidationError. A
    ''' status not listed below adds no message, so that network failure goes unreported.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As System.Net.WebException)
        Select Case exWeb.Status
            Case System.Net.WebExceptionStatus.ConnectFailure
                AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
            Case System.Net.WebExceptionStatus.ConnectionClosed
                AddValidationError("La conexión se ha cerrado prematuramente.")
            Case System.Net.WebExceptionStatus.KeepAliveFailure
                AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
            Case System.Net.WebExceptionStatus.MessageLengthLimitExceeded
                AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
            Case System.Net.WebExceptionStatus.NameResolutionFailure
                AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
            Case System.Net.WebExceptionStatus.Pending
                AddValidationError("Está pendiente una solicitud asincrónica interna.")
            Case System.Net.WebExceptionStatus.PipelineFailure
                AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
            Case System.Net.WebExceptionStatus.ProtocolError
                AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
            Case System.Net.WebExceptionStatus.ProxyNameResolutionFailure
                AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
            Case System.Net.WebExceptionStatus.ReceiveFailure
                AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
            Case System.Net.WebExceptionStatus.RequestCanceled
                AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
            Case System.Net.WebExceptionStatus.SecureChannelFailure
                AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
            Case System.Net.WebExceptionStatus.SendFailure
                AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
            Case System.Net.WebExceptionStatus.ServerProtocolViolation
                AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
            ' Success can still reach here, because the status comes from the exception object; it
            ' produces a "no error" validation message.
            Case System.Net.WebExceptionStatus.Success
                AddValidationError("No se ha encontrado ningún error.")
            Case System.Net.WebExceptionStatus.Timeout
                AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
            Case System.Net.WebExceptionStatus.TrustFailure
                AddValidationError("No se ha podido validar un certificado del servidor.")
            Case System.Net.WebExceptionStatus.UnknownError
                AddValidationError("Se ha producido una excepción de tipo desconocido. ")
        End Select
    End Sub

#End Region

End Class
