' Synchronizes the locally stored academic records of personnel with a remote service as one
' command. PerformOperation points the shared EnvioInformacion singleton at the server URL and
' progress bar, fills its academic-record list from the DAO, sends that list and records in the
' caller's ConteoTablasDto how many rows the server executed. It then replaces the singleton's
' table-count list with a single entry built from that dto and sends it as well, so the count is
' reported even when no records were sent. Send failures go to ExceptionList, or to validation
' errors through ObtieneError for web errors, and progress text reaches listeners through the
' MandaMensaje event.
Imports BELDETOR.Dao
Imports BELDETOR.Dao.Personal
Imports System.Windows.Forms
Imports System.Net
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports IxdeVio.Web.Service

Public Class DataSyncPersonalDatosAcademicosCmd
    Inherits BELDETOR.Command.AbstractCmd

    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' The count record supplied by the caller; PerformOperation writes the server count and status
    ''' into it, and RegresaDto hands back the same instance.
    ''' </summary>
    Private dto As BELDETOR.Dto.ConteoTablasDto
    ''' <summary>
    ''' EnviarPersonalDatosAcademicos clears this at the start of each send and sets it when the
    ''' send throws, and PerformOperation reads it to decide whether to record the server count.
    ''' When there are no rows to send, it keeps its earlier value.
    ''' </summary>
    Private bErrorEnvio As Boolean

    ''' <summary>
    ''' Stores the server address, progress bar and count record for PerformOperation, and sets the
    ''' inherited encryption flag.
    ''' </summary>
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
        Return "DataSyncPersonalDatosAcademicosCmd"
    End Function

    ''' <summary>
    ''' Reports the command to the base class as non-transactional.
    ''' </summary>
    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Always returns True, so a failed send shows only in dto.bEstatus, ExceptionList and the
    ''' validation errors.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean


        Dim respuesta As Boolean = True

        ' Configures the shared singleton before the build and send steps, because both of them
        ' work through it.
        Dim envio As EnvioInformacion = EnvioInformacion.Instancia
        envio.PrgBarSync = prgBarSync
        envio.UrlServer = strServer

        GenerarListadoPersonalDatosAcademicos()

        Dim respuestaDto As List(Of BELDETOR.Dto.BDSIAGSync.PersonalDatosAcademicosDtoSync)


        ' The send is skipped when the DAO returned no rows; bErrorEnvio, the central count and
        ' bEstatus then stay as they were.
        If EnvioInformacion.Instancia.DatosPersonalDatosAcademicos.Count > 0 Then
            respuestaDto = EnviarPersonalDatosAcademicos()
            ' The central count is the number of records the server accepted; rejected rows are
            ' reported through ExceptionList.
            If Not bErrorEnvio Then
                ' For example, if the server returns 5 rows and 3 of them have bEjecutado True,
                ' iNumeroRegistrosCentral becomes 3.
                dto.iNumeroRegistrosCentral = respuestaDto.Where(Function(lis) lis.bEjecutado).Count()
                dto.bEstatus = True
            End If
        End If

        ' Clears earlier table counts so that only this table's entry is sent, which makes the
        ' Count check below true because one entry is added right after.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim dtoSig As New wsBeldetorSyncSmartClient.ConteoTablasDto
        With dtoSig
            .NombreTable = dto.sNombreTabla
            .NumeroRegistros = dto.iNumeroRegistros
            .NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
            .Estatus = dto.bEstatus
        End With
        EnvioInformacion.Instancia.DatosConteoTablas.Add(dtoSig)

        Dim respuestaConTab As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto)


        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            respuestaConTab = envio.EnvioConteoTablas()
        End If

        ' An empty message clears the progress text shown by listeners.
        RaiseEvent MandaMensaje("")

        Return respuesta

    End Function

    ''' <summary>
    ''' Returns the count record after PerformOperation has updated it.
    ''' </summary>
    Public Function RegresaDto() As BELDETOR.Dto.ConteoTablasDto
        Return dto
    End Function

#Region "Crea Listados"

    ''' <summary>
    ''' Clears the singleton list first so rows from an earlier run are not resent, then copies each
    ''' DAO row into a sync DTO. On an exception, rows copied before the failure stay in the list,
    ''' the message, inner message and stack trace go to ExceptionList, and the function falls
    ''' through and returns False.
    ''' </summary>
    Private Function GenerarListadoPersonalDatosAcademicos() As Boolean
        Dim resp As Boolean = True
        EnvioInformacion.Instancia.DatosPersonalDatosAcademicos.Clear()
        Try
            ' Reads through the connection and transaction inherited from the base command.
            Dim dao As New PersonalDatosAcademicosDao(sqlConnection, sqlTransaction)
            Dim lista As List(Of BELDETOR.Dto.PersonalDatosAcademicosDto)

            lista = dao.ObtenerPersonalDatosAcadSync()


            ' Inside this loop, the loop variable dto hides the class field of the same name.
            For Each dto As BELDETOR.Dto.PersonalDatosAcademicosDto In lista
                Dim dtoSig As New BELDETOR.Dto.BDSIAGSync.PersonalDatosAcademicosDtoSync
                dtoSig.CveDatoAcademico = dto.iCveDatoAcademico
                dtoSig.Curp = dto.sCurp
                dtoSig.PeriodoDesde = dto.dPeriodoDesde
                dtoSig.PeriodoHasta = dto.dPeriodoHasta
                dtoSig.Carrera = dto.sCarrera
                dtoSig.Institucion = dto.sInstitucion
                dtoSig.CveTipoDocumento = dto.siCveTipoDocumento
                dtoSig.Estatus = dto.siEstatus
                EnvioInformacion.Instancia.DatosPersonalDatosAcademicos.Add(dtoSig)

            Next
            Return resp

        Catch ex As Exception
            Dim mensage As String
            If ex.InnerException Is Nothing Then
                mensage = "Mensage: " & ex.Message & Environment.NewLine
            Else
                mensage = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If
            mensage = mensage & "StackTrace: " & ex.StackTrace
            ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(mensage))
        End Try

    End Function

    ''' <summary>
    ''' Returns the per-row result list from the server. If the call itself throws, the empty list
    ''' created here is returned and bErrorEnvio is set, so the caller does not record a count from
    ''' it.
    ''' </summary>
    Private Function EnviarPersonalDatosAcademicos() As List(Of BELDETOR.Dto.BDSIAGSync.PersonalDatosAcademicosDtoSync)
        Dim respuesta As New List(Of BELDETOR.Dto.BDSIAGSync.PersonalDatosAcademicosDtoSync)
        Dim envio As EnvioInformacion = EnvioInformacion.Instancia
        bErrorEnvio = False
        RaiseEvent MandaMensaje("Enviando Información de PersonalDatosAcademicos")

        Try
            respuesta = envio.EnvioPersonalDatosAcademicos()

            ' Rows with a non-empty sMensaje were rejected by the server; each message becomes one
            ' ExceptionList entry, while the send as a whole still counts as successful.
            Dim listaErr As List(Of BELDETOR.Dto.BDSIAGSync.PersonalDatosAcademicosDtoSync) = (From lis In respuesta Where lis.sMensaje.Length > 0 Select lis).ToList()

            For Each dtoErr As BELDETOR.Dto.BDSIAGSync.PersonalDatosAcademicosDtoSync In listaErr
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(dtoErr.sMensaje))
            Next
        Catch ex As Exception
            bErrorEnvio = True
            ' Web failures are turned into readable status messages, and any other exception keeps
            ' only its Message.
            If TypeOf ex Is WebException Then
                ObtieneError(DirectCast(ex, WebException))
            Else
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
            End If
        End Try

        Return respuesta
    End Function

#End Region

#Region "Obtiene lo errores de Comunicación"
    ''' <summary>
    ''' Adds one validation error that describes the status of the WebException, and a status not
    ''' listed here adds nothing. Shadows hides any base member with the same name.
    ''' </summary>
    Private Shadows Sub ObtieneError(ByVal exWeb As WebException)

        Select Case exWeb.Status
            Case WebExceptionStatus.ConnectFailure
                AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
            Case WebExceptionStatus.ConnectionClosed
                AddValidationError("La conexión se ha cerrado prematuramente.")
            Case WebExceptionStatus.KeepAliveFailure
                AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
            Case WebExceptionStatus.MessageLengthLimitExceeded
                AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
            Case WebExceptionStatus.NameResolutionFailure
                AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
            Case WebExceptionStatus.Pending
                AddValidationError("Está pendiente una solicitud asincrónica interna.")
            Case WebExceptionStatus.PipelineFailure
                AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
            Case WebExceptionStatus.ProtocolError
                AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
            Case WebExceptionStatus.ProxyNameResolutionFailure
                AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
            Case WebExceptionStatus.ReceiveFailure
                AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
            Case WebExceptionStatus.RequestCanceled
                AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
            Case WebExceptionStatus.SecureChannelFailure
                AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
            Case WebExceptionStatus.SendFailure
                AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
            Case WebExceptionStatus.ServerProtocolViolation
                AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
            Case WebExceptionStatus.Success
                AddValidationError("No se ha encontrado ningún error.")
            Case WebExceptionStatus.Timeout
                AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
            Case WebExceptionStatus.TrustFailure
                AddValidationError("No se ha podido validar un certificado del servidor.")
            Case WebExceptionStatus.UnknownError
                AddValidationError("Se ha producido una excepción de tipo desconocido. ")

        End Select
    End Sub

#End Region


    ''' <summary>
    ''' Signature for listeners that receive progress text, either a status line before sending or
    ''' an empty string at the end.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)

    Public Event MandaMensaje As Mensaje
End Class
