' Sends the locally pending authorized-person records to a remote sync service, marks the accepted
' ones in the local database, and then reports a per-table count summary. PerformOperation drives
' the sequence: GenerarListadoPersonasAutorizadas loads the rows into the shared
' EnvioInformacion.Instancia list, EnviarPersonasAutorizadas submits them and gets per-record
' results back, and ActualizaStatusEnvioPersonasAutorizadas writes back the accepted records. The
' singleton's lists are shared state, so each one is cleared before it is refilled. Failures are
' collected in ExceptionList and validation errors rather than thrown, and PerformOperation
' returns True whenever it finishes.
Imports BELDETOR.Command
Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports BELDETOR.Framework.Log
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Util
Imports IxdeVio.Web.Service.Proxy
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports System.Net
Imports System.Linq
Imports IxdeVio.Web.Service
Imports System.ServiceProcess

Public Class DataSyncPersonasAutorizadasCmd
    Inherits AbstractCmd
    ''' <summary>
    ''' Sync server address, handed to the singleton's UrlServer before anything is sent.
    ''' </summary>
    Private strServer As String
    ''' <summary>
    ''' Progress bar passed to the singleton, which is the one that updates it during sending.
    ''' </summary>
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Count summary supplied by the caller and filled in by PerformOperation; callers read it back
    ''' through RegresaDto.
    ''' </summary>
    Private dto As ConteoTablasDto

    Public Delegate Sub Mensaje(mensaje As String)

    ''' <summary>
    ''' Raised with a progress text before sending and with an empty string when PerformOperation
    ''' ends.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

    ''' <summary>
    ''' Keeps the caller's dto by reference, so the counts written later are visible to the caller's
    ''' own instance.
    ''' </summary>
    Sub New(AddressServBELDETORSync As String, barra As ProgressBar, dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        MyBase.bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncPersonasAutorizadasCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' No arguments are needed, so validation always passes.
    ''' </summary>
    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    Protected Overrides Function PerformOperation() As Boolean
        Dim bSuccess = True
        ' The singleton is configured with server and progress bar here, before any of the send
        ' calls below use it.
        Dim sen = Sincronizacion.EnvioInformacion.Instancia
        sen.PrgBarSync = prgBarSync
        sen.UrlServer = strServer
        ' The generator clears the list before filling it, so a failure partway through would
        ' leave some records behind; clearing them here means no partial batch is sent.
        If Not GenerarListadoPersonasAutorizadas() Then EnvioInformacion.Instancia.DatosPersonaAutorizada.Clear()
        Dim listPersonasAutorizadas As List(Of wsBeldetorSyncSmartClient.PersonaAutorizadaDto)
        ' When nothing is pending, the send and the database update are skipped, and
        ' iNumeroRegistrosCentral and bEstatus keep whatever values the caller gave the dto.
        If EnvioInformacion.Instancia.DatosPersonaAutorizada.Count > 0 Then
            listPersonasAutorizadas = EnviarPersonasAutorizadas()
            ActualizaStatusEnvioPersonasAutorizadas(listPersonasAutorizadas)
            ' The central count is the number of records the service accepted.
            If listPersonasAutorizadas.Count > 0 Then
                ' For example, if the service returns 5 results and 3 have bEjecutado set, the
                ' central count becomes 3 and the status is True. An empty result, which is also
                ' what a failed send returns, sets the status to False.
                Me.dto.iNumeroRegistrosCentral = listPersonasAutorizadas.Where(Function(lis) lis.bEjecutado).Count()
                Me.dto.bEstatus = True
            Else
                Me.dto.bEstatus = False
            End If
        End If
        ' Cleared so that the summary carries only this table's entry.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim dtoWeb = New wsBeldetorSyncSmartClient.ConteoTablasDto With
            {
                .NombreTable = Me.dto.sNombreTabla,
                .NumeroRegistros = Me.dto.iNumeroRegistros,
                .NumeroRegistrosCentral = Me.dto.iNumeroRegistrosCentral,
                .Estatus = Me.dto.bEstatus
            }
        EnvioInformacion.Instancia.DatosConteoTablas.Add(dtoWeb)
        Dim list As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto)
        ' After the Add above, the list holds exactly one entry, so the count summary is sent on
        ' every run.
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then list = sen.EnvioConteoTablas()
        RaiseEvent MandaMensaje("")
        Return bSuccess
    End Function

    Function RegresaDto() As BELDETOR.Dto.ConteoTablasDto
        Return Me.dto
    End Function

    ''' <summary>
    ''' Returns True after copying every row into the shared list. On any exception it records the
    ''' message, the inner message if there is one, and the stack trace, then returns False.
    ''' </summary>
    Private Function GenerarListadoPersonasAutorizadas() As Boolean
        Dim bSuccess = True
        Dim personaAutorizadaDao As PersonaAutorizadaDao
        Dim personaAutorizadaDto As New PersonaAutorizadaDto
        Try
            personaAutorizadaDao = New PersonaAutorizadaDao(sqlConnection, sqlTransaction)
            ' Only rows that the DAO's sync query selects are included; an empty result leaves the
            ' shared list empty, and nothing is sent.
            Dim listPersonasAutorizadas As List(Of PersonaAutorizadaDto) = personaAutorizadaDao.SEARCH_PERSONA_AUTORIZADA_SYNC()

            ' Clearing first stops records from an earlier run from being sent again.
            EnvioInformacion.Instancia.DatosPersonaAutorizada.Clear()
            For Each dtoPersona In listPersonasAutorizadas
                Dim personaAutorizadaWeb = New wsBeldetorSyncSmartClient.PersonaAutorizadaDto
                personaAutorizadaWeb.sCurp = dtoPersona.sCURP
                personaAutorizadaWeb.sApellidoPaterno = dtoPersona.sApellidoPaterno
                personaAutorizadaWeb.sApellidoMaterno = dtoPersona.sApellidoMaterno
                personaAutorizadaWeb.sCvePersonaAutorizada = dtoPersona.sCvePersonaAutorizada
                personaAutorizadaWeb.sNombre = dtoPersona.sNombre
                personaAutorizadaWeb.sCalle = dtoPersona.sCalle
                personaAutorizadaWeb.sNumeroExterior = dtoPersona.sNumeroExterior
                personaAutorizadaWeb.sNumeroInterior = dtoPersona.sNumeroInterior
                personaAutorizadaWeb.sColonia = dtoPersona.sColonia
                personaAutorizadaWeb.sCodigoPostal = dtoPersona.sCodigoPostal
                personaAutorizadaWeb.sTelefonoCasa = dtoPersona.sTelefonoCasa
                personaAutorizadaWeb.sTelefonoTrabajo = dtoPersona.sTelefonoTrabajo
                personaAutorizadaWeb.sExtension = dtoPersona.sExtension
                ' The local DTO fields carry an extra "s" prefix on these two keys, so the names
                ' differ between the two DTOs.
                personaAutorizadaWeb.iCveEntidadFederativa = dtoPersona.siCveEntidadFederativa
                personaAutorizadaWeb.iCveMunicipio = dtoPersona.siCveMunicipio
                ' The photo is sent, but ConvertToPersonaAutorizadaDto does not copy it back.
                personaAutorizadaWeb.Foto = dtoPersona.btFoto
                EnvioInformacion.Instancia.DatosPersonaAutorizada.Add(personaAutorizadaWeb)
            Next
            Return bSuccess
        Catch ex As Exception
            Dim MensajeError As String
            If ex.InnerException Is Nothing Then
                MensajeError = "Mensage: " & ex.Message & Environment.NewLine
            Else
                MensajeError = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If
            MensajeError += "StackTrace: " & ex.StackTrace
            Me.ExceptionList.Add(New AbstractException(MensajeError))
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Returns the service's per-record results. If the send call itself throws, the list stays as
    ''' the empty list created at the start, which makes PerformOperation set the status to False.
    ''' </summary>
    Private Function EnviarPersonasAutorizadas() As List(Of wsBeldetorSyncSmartClient.PersonaAutorizadaDto)
        Dim msg = False
        Dim listado As New List(Of wsBeldetorSyncSmartClient.PersonaAutorizadaDto)
        Dim env = Sincronizacion.EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de PersonasAutorizadas")
        Try
            listado = env.EnvioPersonasAutorizadas()
            ' Any record that carries a non-empty message is treated as a per-record error and
            ' goes to the exception log.
            Dim listadoConError = (From dtoPersona In listado
                                   Where dtoPersona.sMensaje.Length > 0
                                   Select dtoPersona).ToList()
            For Each dtoPersona In listadoConError
                Me.ExceptionList.Add(New AbstractException(dtoPersona.sMensaje))
            Next
            ' A summary validation error is added only when the singleton's own exception list has
            ' entries, not when records merely carry messages.
            If env.GetListExceptionSinc.Count > 0 Then
                Me.AddValidationError("No se sincronizó la información de algunas Personas Autorizadas, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ' Network failures are turned into a readable status message; any other exception
            ' records only its message.
            Dim exWeb = TryCast(ex, WebException)
            If exWeb IsNot Nothing Then
                ObtieneError(exWeb)
            Else
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End If
        End Try
        Return listado
    End Function

    ''' <summary>
    ''' Each accepted record is written back through the DAO. A database failure on one record is
    ''' logged and the loop moves on, so one bad row does not stop the others. The return value is
    ''' always True, and the caller does not use it.
    ''' </summary>
    Private Function ActualizaStatusEnvioPersonasAutorizadas(listPersonaAutorizada As List(Of wsBeldetorSyncSmartClient.PersonaAutorizadaDto)) As Boolean
        Dim bSuccess = True
        Dim personaAutorizadaDao As New PersonaAutorizadaDao(sqlConnection, sqlTransaction)
        For Each persAutorizada In listPersonaAutorizada
            If persAutorizada.bEjecutado Then
                Try
                    personaAutorizadaDao.UPDATE_PERSONA_AUTORIZADA_SYNC(ConvertToPersonaAutorizadaDto(persAutorizada))
                Catch ex As Exception
                    Me.ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ' Records the service did not accept are logged with the message the service
                ' returned.
                Me.ExceptionList.Add(New AbstractException(persAutorizada.sMensaje))
            End If

        Next
        Return bSuccess
    End Function

    ''' <summary>
    ''' Builds the local DTO the update needs from the web DTO, mapping the same fields that were
    ''' sent except the photo.
    ''' </summary>
    Private Function ConvertToPersonaAutorizadaDto(dtows As wsBeldetorSyncSmartClient.PersonaAutorizadaDto) As PersonaAutorizadaDto
        Dim dto As New PersonaAutorizadaDto
        dto.sCURP = dtows.sCurp
        dto.sApellidoPaterno = dtows.sApellidoPaterno
        dto.sApellidoMaterno = dtows.sApellidoMaterno
        dto.sCvePersonaAutorizada = dtows.sCvePersonaAutorizada
        dto.sNombre = dtows.sNombre
        dto.sCalle = dtows.sCalle
        dto.sNumeroExterior = dtows.sNumeroExterior
        dto.sNumeroInterior = dtows.sNumeroInterior
        dto.sColonia = dtows.sColonia
        dto.sCodigoPostal = dtows.sCodigoPostal
        dto.sTelefonoCasa = dtows.sTelefonoCasa
        dto.sTelefonoTrabajo = dtows.sTelefonoTrabajo
        dto.sExtension = dtows.sExtension
        dto.siCveEntidadFederativa = dtows.iCveEntidadFederativa
        dto.siCveMunicipio = dtows.iCveMunicipio
        Return dto
    End Function

    ''' <summary>
    ''' Turns a WebException status into a Spanish validation message for the user; a status not
    ''' listed below adds nothing.
    ''' </summary>
    Private Sub ObtieneError(exWeb As WebException)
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
            ' Listed for completeness, although a WebException would not normally carry a Success
            ' status.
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
