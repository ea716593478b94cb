' Reads local groups through GruposDao, copies each into a GruposDtoSync on the shared
' EnvioInformacion.Instancia, sends them to the sync server, and records in the constructor's
' ConteoTablasDto how many rows the server marked as executed. PerformOperation drives the flow.
' It first points the shared sender at the server URL and progress bar, then builds the list and
' sends it only when it is non-empty. It always finishes by reporting one table-count row through
' EnvioConteoTablas. Per-row server messages and failures go to ExceptionList, and web transport
' failures become Spanish validation messages through ObtieneError. The bErrorEnvio field carries
' the send outcome from EnviarGrupos back to PerformOperation.
Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dao
Imports System.Data.SqlClient
Imports BELDETOR.Dto
Imports System.Net
Imports BELDETOR.Dto.BDSIAGSync
Imports IxdeVio.Web.Service
Imports IxdeVio.Web.Service.Proxy.Sincronizacion

Public Class DataSyncGruposCmd
    Inherits AbstractCmd



    Private strServer As String
    Private prgBarSync As System.Windows.Forms.ProgressBar
    Private lblMsgAvance As System.Windows.Forms.Label
    Private dto As ConteoTablasDto
    ''' <summary>
    ''' Set by EnviarGrupos, False before each send and True when the send throws; PerformOperation
    ''' reads it right afterwards to decide whether to take the central count.
    ''' </summary>
    Private bErrorEnvio As Boolean

    ''' <summary>
    ''' The dto is kept and updated in place by PerformOperation; its sNombreTabla and
    ''' iNumeroRegistros pass unchanged into the table-count report.
    ''' </summary>
    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As System.Windows.Forms.ProgressBar, ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        Me.bIsEncrypted = True
    End Sub
    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function
    Protected Overrides Function GetName() As String
        Return "DataSyncGruposCmd"
    End Function
    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function
    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Always returns True; outcomes surface only through the dto, ExceptionList and validation
    ''' errors. PrgBarSync and UrlServer are set on the shared singleton before any send because the
    ''' sends below go through that same instance.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean

        Dim resp As Boolean = True
        Dim envio As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia
        envio.PrgBarSync = prgBarSync
        envio.UrlServer = strServer
        ' Its Boolean result is not checked; when it yields no groups the send block is skipped,
        ' and the dto keeps the central count and status the caller supplied.
        GenerarListadoGrupos()
        Dim r_Grupos As List(Of GruposDtoSync)
        If EnvioInformacion.Instancia.DatosGrupos.Count > 0 Then
            r_Grupos = EnviarGrupos()
            ' This is the number of rows the service accepted.
            If Not bErrorEnvio Then
                ' Example: three rows returned, two with bEjecutado True, give
                ' iNumeroRegistrosCentral = 2. This is skipped on a send error, where r_Grupos is
                ' the empty list EnviarGrupos started with.
                dto.iNumeroRegistrosCentral = r_Grupos.Where(Function(lis) lis.bEjecutado).Count()
            End If
            ' Status is True whenever the send call did not throw, even if some rows came back
            ' with messages.
            dto.bEstatus = Not bErrorEnvio

        End If
        ' The count list is shared, so it is cleared before this command's single row is added,
        ' and each command sends its own one-row report.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim tmp As New wsBeldetorSyncSmartClient.ConteoTablasDto
        tmp.NombreTable = dto.sNombreTabla
        tmp.NumeroRegistros = dto.iNumeroRegistros
        tmp.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        tmp.Estatus = dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(tmp)
        Dim r_conteToltablas As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto)
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            r_conteToltablas = envio.EnvioConteoTablas()
        End If
        ' An empty message tells listeners the send step has ended.
        RaiseEvent MandaMensaje("")
            Return resp
    End Function
    ''' <summary>
    ''' Este método es usado para recuperar
    ''' la respuesta del comando, en este caso devuelve el
    ''' el número de registros procesados
    ''' </summary>
    ''' <returns>ConteoTablasDto</returns>
    Public Function RegresaDto() As ConteoTablasDto

        Return dto

    End Function

#Region "ENVIO GRUPOS"


    ''' <summary>
    ''' Rebuilds DatosGrupos from ObtenerGruposSync, mapping sOIDGrupo, sNombre, sRazonSocial and
    ''' sOIDGrupoPadre of each group. Returns True on success. On any exception it logs the message,
    ''' any inner message and the stack trace, then leaves the Try, so the function returns the
    ''' default False.
    ''' </summary>
    Private Function GenerarListadoGrupos() As Boolean
        Dim resp As Boolean = True

        Try

            ' Cleared before reading so a rerun does not send groups left from an earlier call.
            EnvioInformacion.Instancia.DatosGrupos.Clear() 'Limpiamos arreglo de Grupos
            Dim daoSync As New GruposDao(sqlConnection, sqlTransaction)
            Dim listDatosGrupos = daoSync.ObtenerGruposSync()
            For Each dto As BELDETOR.Dto.GrupoDto In listDatosGrupos
                Dim tmp As New GruposDtoSync
                tmp.IdGrupo = dto.sOIDGrupo
                tmp.Nombre = dto.sNombre
                tmp.RazonSocial = dto.sRazonSocial
                tmp.IdGrupoPadre = dto.sOIDGrupoPadre

                EnvioInformacion.Instancia.DatosGrupos.Add(tmp)
            Next
            Return resp
        Catch ex As Exception

            Dim msg As String
            If ex.InnerException Is Nothing Then
                msg = "Mensage: " & ex.Message & Environment.NewLine
            Else
                msg = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & System.Environment.NewLine
            End If
            msg = msg + "StackTrace: " & ex.StackTrace
            ExceptionList.Add(New AbstractException(msg))

        End Try
    End Function


    ''' <summary>
    ''' Sends the groups held on the shared instance and returns the server's per-row result list;
    ''' when the call throws, the fresh empty list is returned and bErrorEnvio is set.
    ''' </summary>
    Private Function EnviarGrupos() As List(Of GruposDtoSync)

        Dim listGrupos = New List(Of GruposDtoSync)
        Dim obj As IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia
        bErrorEnvio = False
        RaiseEvent MandaMensaje("Enviando Información de Grupos")
        Try

            listGrupos = obj.EnvioGrupos
            ' Rows with a non-empty sMensaje are logged one exception each, but they do not set
            ' bErrorEnvio.
            Dim liGruposEx = listGrupos.Where(Function(lis) lis.sMensaje.Length > 0).[Select](Function(lis) lis).ToList()
            'Agregando las excepciones de los registros que no se sincronizaron
            For Each item As GruposDtoSync In liGruposEx
                ExceptionList.Add(New AbstractException(item.sMensaje))
            Next
        Catch ex As Exception

            bErrorEnvio = True
            ' Web transport errors become user-facing validation messages; any other exception
            ' only goes to ExceptionList.
            Dim exWeb As WebException = TryCast(ex, WebException)
            If exWeb IsNot Nothing Then
                ObtieneError(exWeb)
            Else
                ExceptionList.Add(New AbstractException(ex.Message))
            End If

        End Try
        Return listGrupos
    End Function

    ''' <summary>
    ''' Maps a WebException status to a Spanish validation message through AddValidationError;
    ''' statuses not listed here add nothing.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As WebException)

        Select Case exWeb.Status
            Case WebExceptionStatus.ConnectFailure
                AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
                Exit Select

            Case WebExceptionStatus.ConnectionClosed
                AddValidationError("La conexión se ha cerrado prematuramente.")
                Exit Select
            Case WebExceptionStatus.KeepAliveFailure
                AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
                Exit Select
            Case WebExceptionStatus.MessageLengthLimitExceeded
                AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
                Exit Select
            Case WebExceptionStatus.NameResolutionFailure
                AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
                Exit Select

            Case WebExceptionStatus.Pending
                AddValidationError("Está pendiente una solicitud asincrónica interna.")
                Exit Select
            Case WebExceptionStatus.PipelineFailure
                AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
                Exit Select
            Case WebExceptionStatus.ProtocolError
                AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
                Exit Select
            Case WebExceptionStatus.ProxyNameResolutionFailure
                AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
                Exit Select

            Case WebExceptionStatus.ReceiveFailure
                AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
                Exit Select
            Case WebExceptionStatus.RequestCanceled
                AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
                Exit Select

            Case WebExceptionStatus.SecureChannelFailure
                AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
                Exit Select

            Case WebExceptionStatus.SendFailure
                AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
                Exit Select

            Case WebExceptionStatus.ServerProtocolViolation
                AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
                Exit Select
            Case WebExceptionStatus.Success
                AddValidationError("No se ha encontrado ningún error.")
                Exit Select

            Case WebExceptionStatus.Timeout
                AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
                Exit Select
            Case WebExceptionStatus.TrustFailure
                AddValidationError("No se ha podido validar un certificado del servidor.")
                Exit Select
            Case WebExceptionStatus.UnknownError
                AddValidationError("Se ha producido una excepción de tipo desconocido. ")
                Exit Select
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Listeners subscribe to MandaMensaje to receive progress text during the send.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)

    Public Event MandaMensaje As Mensaje

End Class
