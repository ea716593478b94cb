' Reads insured-company rows from the local database through EmpresaAseguradoDao, copies them into
' the shared Sincronizacion.EnvioInformacion instance and sends them through that instance's
' EnvioEmpresaAsegurado. PerformOperation runs the steps in a fixed order: it hands the progress
' bar and server address to the shared instance, builds the list, sends it if it is not empty,
' writes the accepted count and status into the caller's ConteoTablasDto, and then sends a single
' table-count record. Failures are not thrown to the caller; they are added to the inherited
' ExceptionList or reported with AddValidationError. The updated dto goes back to the caller
' through RegresaDto.
Imports IxdeVio.Web
Imports IxdeVio.Web.Service.Proxy
Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dao


Public Class DataSyncEmpresaAseguradoCmd
    Inherits AbstractCmd
    ''' <summary>
    ''' Server address from the constructor, copied into the shared instance's UrlServer at the
    ''' start of PerformOperation.
    ''' </summary>
    Private strServer As String
    ''' <summary>
    ''' Progress bar from the constructor, handed to the shared instance at the start of
    ''' PerformOperation.
    ''' </summary>
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Caller's table-count dto: sNombreTabla and iNumeroRegistros are read from it, while
    ''' iNumeroRegistrosCentral and bEstatus are written to it when rows are sent. RegresaDto
    ''' returns this same instance.
    ''' </summary>
    Private dto As BELDETOR.Dto.ConteoTablasDto

    ''' <summary>
    ''' Signature of the MandaMensaje event, which carries a text for the caller to show.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)

#Region "Constructor"

    ''' <summary>
    ''' Stores the address, bar and dto unchanged, and sets the inherited bIsEncrypted flag to True
    ''' on every instance.
    ''' </summary>
    Sub New(AddressServBELDETORSync As String, barra As System.Windows.Forms.ProgressBar, dto As BELDETOR.Dto.ConteoTablasDto)
        Me.strServer = AddressServBELDETORSync
        Me.prgBarSync = barra
        Me.dto = dto
        Me.bIsEncrypted = True
    End Sub
#End Region

#Region "Argument"

    ''' <summary>
    ''' The command takes no argument string.
    ''' </summary>
    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function
#End Region


#Region "Name"

    Protected Overrides Function GetName() As String
        Return "DataSyncEmpresaAseguradoCmd"
    End Function
#End Region

#Region "Overriden Methods"

    ''' <summary>
    ''' Reports the command as non-transactional, even though the DAOs are still built with the
    ''' inherited sqlConnection and sqlTransaction.
    ''' </summary>
    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' No input check is made, so validation always passes.
    ''' </summary>
    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Raised with a progress text just before rows are sent, and with an empty string once
    ''' PerformOperation finishes; a listener can treat the empty string as the end of the run.
    ''' </summary>
    Public Event MandaMensaje As Mensaje
    ''' <summary>
    ''' Always returns True. The outcome reaches the caller only through the dto, ExceptionList and
    ''' the validation errors.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim bResult As Boolean = True
        Dim singleton As Sincronizacion.EnvioInformacion = Sincronizacion.EnvioInformacion.Instancia
        ' Set before anything is built or sent, so the shared instance carries this command's bar
        ' and address for the calls that follow.
        singleton.PrgBarSync = prgBarSync
        singleton.UrlServer = strServer
        ' The Boolean result is ignored; what matters is what the method leaves in
        ' DatosEmpresaAsegurado.
        GenerarListadoEmpresaAsegurado()
        ' With no rows queued, nothing is sent and the dto's central count and status are left
        ' untouched.
        If (Sincronizacion.EnvioInformacion.Instancia.DatosEmpresaAsegurado.Count > 0) Then
            Dim listEmpresaAsegurado As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.EmpresaAseguradoDto)
            listEmpresaAsegurado = EnviarEmpresaAsegurado()
            ' The central count is the number of rows the server accepted. When nothing was queued,
            ' iNumeroRegistrosCentral and bEstatus keep whatever values the caller put in the dto.
            dto.iNumeroRegistrosCentral = listEmpresaAsegurado.Where(Function(lis) lis.bEjecutado).Count()
            ' True whenever the send returned any entries, even if none were executed. Example: 3
            ' returned and 1 with bEjecutado gives a central count of 1 and a status of True. A
            ' failed call returns an empty list, which gives 0 and False.
            dto.bEstatus = (listEmpresaAsegurado.Count > 0)
        End If
        ' The list is cleared and exactly one record is added, so the count check below always
        ' passes and each run sends one table-count entry.
        Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim newConteoTablasDto As IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto = New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto()
        newConteoTablasDto.NombreTable = dto.sNombreTabla
        newConteoTablasDto.NumeroRegistros = dto.iNumeroRegistros
        newConteoTablasDto.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        newConteoTablasDto.Estatus = dto.bEstatus
        Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(newConteoTablasDto)
        If (Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0) Then
            Dim listEmpresaAsegurado As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto)
            ' The list returned here is not used further.
            listEmpresaAsegurado = singleton.EnvioConteoTablas()
        End If
        RaiseEvent MandaMensaje("")

        Return bResult

    End Function
#End Region

    ''' <summary>
    ''' Returns the constructor's dto, which carries the values PerformOperation wrote into it.
    ''' </summary>
    Public Function RegresaDto() As BELDETOR.Dto.ConteoTablasDto
        Return dto
    End Function

#Region "private methods"

    ''' <summary>
    ''' Maps each row from SEARCH_EMPRESAASEGURADO_SYNC into a service-side EmpresaAseguradoDto,
    ''' field by field, and queues it on the shared instance. On an exception it logs the error and
    ''' falls through to the default return value, False.
    ''' </summary>
    Private Function GenerarListadoEmpresaAsegurado() As Boolean
        Dim bResult As Boolean = True
        Dim empresaAfiliado As BELDETOR.Dto.EmpresaAseguradoDto = New BELDETOR.Dto.EmpresaAseguradoDto()
        Try
            ' The DAO shares the command's inherited connection and transaction.
            Dim DaoEmpresaAfiliado As BELDETOR.Dao.EmpresaAseguradoDao = New BELDETOR.Dao.EmpresaAseguradoDao(Me.sqlConnection, Me.sqlTransaction)
            Dim listAsegurado As List(Of BELDETOR.Dto.EmpresaAseguradoDto)
            listAsegurado = DaoEmpresaAfiliado.SEARCH_EMPRESAASEGURADO_SYNC()
            ' The clear comes after the search, so if the search throws, DatosEmpresaAsegurado
            ' keeps whatever the shared instance already held, and PerformOperation's count check
            ' sees those rows.
            Sincronizacion.EnvioInformacion.Instancia.DatosEmpresaAsegurado.Clear()
            For Each asegurado In listAsegurado
                Dim emp As New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.EmpresaAseguradoDto
                emp.sNSS = asegurado.sNSS
                emp.sRegistroPatronal = asegurado.sRegistroPatronal
                emp.sPuesto = asegurado.sPuesto
                emp.sRazonSocial = asegurado.sRazonSocial
                emp.sCalle = asegurado.sCalle
                emp.sNumeroExterior = asegurado.sNumeroExterior
                emp.sNumeroInterior = asegurado.sNumeroInterior
                emp.sColonia = asegurado.sColonia
                emp.sCodigoPostal = asegurado.sCodigoPostal
                emp.sHorarioTrabajoInicio = asegurado.sHorarioTrabajoInicio
                emp.sHorarioTrabajoFin = asegurado.sHorarioTrabajoFin
                emp.sTelefono = asegurado.sTelefono
                emp.sExts = asegurado.sExts

                emp.sMatricula = asegurado.sMatricula
                emp.sCveModalidad = asegurado.sCveModalidad
                emp.siCveMunicipio = asegurado.siCveMunicipio
                emp.siCveEntidadFederativa = asegurado.siCveEntidadFederativa
                emp.sHorarioObservaciones = asegurado.sHorarioObservaciones

                Sincronizacion.EnvioInformacion.Instancia.DatosEmpresaAsegurado.Add(emp)
            Next

            Return bResult
        Catch ex As Exception
            Dim messageError As String
            ' The inner exception's message, if there is one, is appended after " | " so both
            ' causes appear in one log entry.
            If ex.InnerException Is Nothing Then
                messageError = "Mensage: " & ex.Message & Environment.NewLine
            Else
                messageError = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If
            messageError = messageError & "StackTrace: " & ex.StackTrace

            ' The error is recorded instead of rethrown, so PerformOperation carries on with the
            ' count and status steps.
            ExceptionList.Add(New AbstractException(messageError))
        End Try
    End Function

    ''' <summary>
    ''' Sends the queued rows and returns the service's list, with one entry per row as the service
    ''' reports it. Any entry with a non-empty sMensaje becomes an ExceptionList entry.
    ''' </summary>
    Private Function EnviarEmpresaAsegurado() As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.EmpresaAseguradoDto)
        Dim bEnvioExitoso As Boolean = False
        ' Starts as an empty list, so a call that throws at EnvioEmpresaAsegurado leaves the
        ' caller with zero entries.
        Dim listEmpresaAseguradoWS As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.EmpresaAseguradoDto) = New List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.EmpresaAseguradoDto)()
        Dim singleton As Sincronizacion.EnvioInformacion = Sincronizacion.EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de EmpresaAsegurado")
        Try
            listEmpresaAseguradoWS = singleton.EnvioEmpresaAsegurado()
            ' Only entries whose sMensaje has some text are treated as row errors. A Nothing
            ' sMensaje would raise here; the catch below reports it, and the list already received
            ' is still returned.
            Dim listEmpresaAsegurado As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.EmpresaAseguradoDto) = listEmpresaAseguradoWS.Where(Function(lis) lis.sMensaje.Length > 0).Select(Function(lis) lis).ToList()
            For Each sincerror As IxdeVio.Web.Service.wsBeldetorSyncSmartClient.EmpresaAseguradoDto In listEmpresaAsegurado
                Me.ExceptionList.Add(New AbstractException(sincerror.sMensaje))
            Next
            ' Any exception the shared instance gathered during the send produces one summary
            ' validation error that points to the log file, rather than one error per row.
            If singleton.GetListExceptionSinc().Count > 0 Then
                Me.AddValidationError("No se sincronizó la información de algunas Empresas de Asegurados, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ' A WebException is turned into a readable message based on its Status; any other
            ' exception is reported with its raw message.
            If TypeOf ex Is System.Net.WebException Then
                Me.ObtieneError(DirectCast(ex, System.Net.WebException))
            Else
                Me.AddValidationError(ex.Message)
            End If
        End Try
        Return listEmpresaAseguradoWS
    End Function

    ''' <summary>
    ''' Walks the service's list. An executed entry is written back through
    ''' UPDATE_EMPRESAASEGURADO_SYNC; an entry that was not executed has its sMensaje logged. A
    ''' failed update is logged and the loop moves on to the next entry, and the result is always
    ''' True.
    ''' </summary>
    Private Function ActualizaStatusEnvioEmpresaAsegurado(ByVal listEmpresaAsegurado As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.EmpresaAseguradoDto)) As Boolean
        Dim bEnvioExitoso As Boolean = True
        Dim empresaAseguradoDao As BELDETOR.Dao.EmpresaAseguradoDao = New BELDETOR.Dao.EmpresaAseguradoDao(Me.sqlConnection, Me.sqlTransaction)
        For Each empresaAsegurado As IxdeVio.Web.Service.wsBeldetorSyncSmartClient.EmpresaAseguradoDto In listEmpresaAsegurado
            If empresaAsegurado.bEjecutado = True Then
                Try
                    empresaAseguradoDao.UPDATE_EMPRESAASEGURADO_SYNC(ConvertToEmpresaAseguradoDto(empresaAsegurado))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(empresaAsegurado.sMensaje))
            End If
        Next
        Return bEnvioExitoso
    End Function

    ''' <summary>
    ''' Copies a service-side row back into the local dto shape so the DAO can update it.
    ''' </summary>
    Private Function ConvertToEmpresaAseguradoDto(ByVal dtows As IxdeVio.Web.Service.wsBeldetorSyncSmartClient.EmpresaAseguradoDto) As BELDETOR.Dto.EmpresaAseguradoDto
        Dim dtoar As BELDETOR.Dto.EmpresaAseguradoDto = New BELDETOR.Dto.EmpresaAseguradoDto()
        dtoar.sNSS = dtows.sNSS
        dtoar.sRegistroPatronal = dtows.sRegistroPatronal
        dtoar.sPuesto = dtows.sPuesto
        dtoar.sRazonSocial = dtows.sRazonSocial
        dtoar.sCalle = dtows.sCalle
        dtoar.sNumeroExterior = dtows.sNumeroExterior
        dtoar.sCalle = dtows.sCalle
        dtoar.sNumeroExterior = dtows.sNumeroExterior
        dtoar.sNumeroInterior = dtows.sNumeroInterior
        dtoar.sColonia = dtows.sColonia
        dtoar.sCodigoPostal = dtows.sCodigoPostal
        dtoar.sHorarioTrabajoInicio = dtows.sHorarioTrabajoInicio
        dtoar.sHorarioTrabajoFin = dtows.sHorarioTrabajoFin
        dtoar.sTelefono = dtows.sTelefono
        dtoar.sExts = dtows.sExts

        dtoar.sMatricula = dtows.sMatricula
        dtoar.sCveModalidad = dtows.sCveModalidad
        dtoar.siCveMunicipio = dtows.siCveMunicipio
        dtoar.siCveEntidadFederativa = dtows.siCveEntidadFederativa
        dtoar.sHorarioObservaciones = dtows.sHorarioObservaciones
        ' The local bEnviar flag takes the service's bEjecutado, so only rows the service executed
        ' are marked.
        dtoar.bEnviar = dtows.bEjecutado
        Return dtoar
    End Function


    ''' <summary>
    ''' Adds one Spanish validation error chosen by the WebException's Status. A status not listed
    ''' below adds nothing, and Success still adds its own message.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As System.Net.WebException)
        Select Case exWeb.Status
            Case Net.WebExceptionStatus.ConnectFailure
                Me.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
                Exit Select
            Case Net.WebExceptionStatus.ConnectionClosed
                Me.AddValidationError("La conexión se ha cerrado prematuramente.")
                Exit Select
            Case Net.WebExceptionStatus.ProtocolError
                Me.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
                Exit Select
            Case Net.WebExceptionStatus.PipelineFailure
                Me.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
                Exit Select
            Case Net.WebExceptionStatus.MessageLengthLimitExceeded
                Me.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
                Exit Select
            Case Net.WebExceptionStatus.KeepAliveFailure
                Me.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
                Exit Select
            Case Net.WebExceptionStatus.NameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
                Exit Select
            Case Net.WebExceptionStatus.Pending
                Me.AddValidationError("Está pendiente una solicitud asincrónica interna.")
                Exit Select
            Case Net.WebExceptionStatus.ProxyNameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
                Exit Select
            Case Net.WebExceptionStatus.ReceiveFailure
                Me.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
                Exit Select
            Case Net.WebExceptionStatus.RequestCanceled
                Me.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
                Exit Select
            Case Net.WebExceptionStatus.SecureChannelFailure
                Me.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
                Exit Select
            Case Net.WebExceptionStatus.SendFailure
                Me.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
                Exit Select
            Case Net.WebExceptionStatus.ServerProtocolViolation
                Me.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
                Exit Select
            Case Net.WebExceptionStatus.Success
                Me.AddValidationError("No se ha encontrado ningún error.")
                Exit Select
            Case Net.WebExceptionStatus.Timeout
                Me.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
                Exit Select
            Case Net.WebExceptionStatus.TrustFailure
                Me.AddValidationError("No se ha podido validar un certificado del servidor.")
                Exit Select
            Case Net.WebExceptionStatus.UnknownError
                Me.AddValidationError("Se ha producido una excepción de tipo desconocido. ")
                Exit Select
        End Select
    End Sub


#End Region

End Class
