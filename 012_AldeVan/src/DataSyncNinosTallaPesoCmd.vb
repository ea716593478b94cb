' Sends children's height and weight measurements that are still pending on the local database to
' a sync web service. Then it posts a row count for the table. PerformOperation runs everything in
' a fixed order: the local rows are loaded into the shared EnvioInformacion.Instancia singleton,
' the proxy sends them, rows the server marks as executed are written back through
' NinoTallaPesoDao, and a single ConteoTablasDto summary is sent. Failures are not thrown. They go
' to ExceptionList or to validation errors, so the caller must inspect those and the dto returned
' by RegresaDto.
Imports BELDETOR.Command
Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports BELDETOR.Dto.BDSIAGSync
Imports System.Windows.Forms
Imports BELDETOR.Framework.Exceptions
Imports System.Net
Imports IxdeVio.Web.Service.Proxy.Sincronizacion

''' <summary>
''' A command, run through the AbstractCmd hooks below, that synchronizes a single table and reports
''' progress through the MandaMensaje event.
''' </summary>
Public Class DataSyncNinosTallaPesoCmd
    Inherits AbstractCmd

#Region " Declaraciones privadas "
    ''' <summary>
    ''' Service address copied onto the proxy's UrlServer at the start of PerformOperation, before
    ''' any send.
    ''' </summary>
    Private strServer As String
    ''' <summary>
    ''' Progress bar handed to the proxy, which is assumed to update it while sending.
    ''' </summary>
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Count record supplied by the caller. PerformOperation fills iNumeroRegistrosCentral and
    ''' bEstatus in this same instance, and RegresaDto hands it back.
    ''' </summary>
    Private dto As ConteoTablasDto
#End Region

#Region " Constructor "
    ''' <summary>
    ''' Only stores its arguments and sets bIsEncrypted. Nothing is read or sent until the command
    ''' runs.
    ''' </summary>
    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        Me.bIsEncrypted = True
    End Sub
#End Region


#Region "Eventos"
    ''' <summary>
    ''' Listeners receive status text: a progress message before the send and an empty string when
    ''' PerformOperation finishes.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)
    Public Event MandaMensaje As Mensaje
#End Region

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncNinosTallaPesoCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The order matters because each step reads the shared singleton lists that the previous step
    ''' filled. The method returns True whatever happened, so success must be judged from
    ''' ExceptionList, the validation errors and dto.bEstatus.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim bResultado As Boolean = True
        Dim proxy As EnvioInformacion = EnvioInformacion.Instancia
        Dim datosTablas As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto)
        proxy.PrgBarSync = Me.prgBarSync
        proxy.UrlServer = Me.strServer
        GenerarListadoNinoTallaPeso()

        ' With no pending rows, the dto's central count and status keep the values the caller set,
        ' but the count summary is still sent below.
        If EnvioInformacion.Instancia.DatosNinosTallaPeso.Count > 0 Then
            Dim listNinosTallaPeso As List(Of NinosTallaPesoDtoSync) = EnviarNinoTallaPeso()
            ActualizaStatusEnvioNinoTallaPeso(listNinosTallaPeso)
            ' The central count is the number of rows the server accepted.
            dto.iNumeroRegistrosCentral = listNinosTallaPeso.Where(Function(lis) lis.bEjecutado).Count()
            ' Example: the server returns 5 rows and 3 have bEjecutado set, so the central count
            ' is 3 and the status is True. If the send threw, the list is empty, giving a count of
            ' 0 and a status of False.
            dto.bEstatus = (listNinosTallaPeso.Count > 0)
        End If

        ' Cleared so the count call carries only this table's summary and nothing left from an
        ' earlier command.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim dtoCT As New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto
        dtoCT.NombreTable = dto.sNombreTabla
        dtoCT.NumeroRegistros = dto.iNumeroRegistros
        dtoCT.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        dtoCT.Estatus = dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(dtoCT)
        ' Always true right after the Add above. The returned list is not used further.
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            datosTablas = proxy.EnvioConteoTablas()
        End If

        ' An empty message lets listeners clear the progress text.
        RaiseEvent MandaMensaje("")
        Return bResultado
    End Function

    ''' <summary>
    ''' Returns the same instance passed to the constructor, now holding the results of
    ''' PerformOperation.
    ''' </summary>
    Public Function RegresaDto() As ConteoTablasDto
        Return Me.dto
    End Function

#Region " Métodos privados "

    ''' <summary>
    ''' Reads the pending rows through the DAO on the command's connection and transaction, then
    ''' rebuilds the singleton's DatosNinosTallaPeso as web service DTOs. On an exception it logs
    ''' the message, any inner message and the stack trace, and returns False by default.
    ''' PerformOperation ignores that value and checks the list count instead.
    ''' </summary>
    Private Function GenerarListadoNinoTallaPeso() As Boolean
        Dim resultado As Boolean = True
        Dim dao As NinoTallaPesoDao
        Dim listNinoEnvioDto As New NinoTallaPesoDto
        Try
            dao = New NinoTallaPesoDao(sqlConnection, sqlTransaction)
            Dim listaRegistros As List(Of NinoTallaPesoDto) = dao.SEARCH_NINO_TALLA_PESO_SYNC()

            ' Cleared before filling so a repeated run does not resend the previous batch.
            EnvioInformacion.Instancia.DatosNinosTallaPeso.Clear()

            ' Field names differ between the two types. For example, iTallaPeso is copied into
            ' iTipoPeso.
            For Each NinoTallaPesoDto As NinoTallaPesoDto In listaRegistros
                Dim ninoENviar As New NinosTallaPesoDtoSync
                ninoENviar.sCURPNino = NinoTallaPesoDto.sCURPNino
                ninoENviar.iPeso = NinoTallaPesoDto.nPeso
                ninoENviar.iTalla = NinoTallaPesoDto.nTalla
                ninoENviar.dFechaMedicion = NinoTallaPesoDto.dFechaMedicion
                ninoENviar.sObservaciones = NinoTallaPesoDto.sObservaciones
                ninoENviar.sAcciones = NinoTallaPesoDto.sAcciones
                ninoENviar.iTipoPeso = NinoTallaPesoDto.iTallaPeso
                ninoENviar.iTipoTalla = NinoTallaPesoDto.iTipoTalla
                ninoENviar.iCveIndPeso = NinoTallaPesoDto.iCveIndPeso
                ninoENviar.iCveIndTalla = NinoTallaPesoDto.iCveIndTalla
                ninoENviar.iCveIndTalla = NinoTallaPesoDto.iCveIndTalla
                ninoENviar.nPC = NinoTallaPesoDto.nPC
                EnvioInformacion.Instancia.DatosNinosTallaPeso.Add(ninoENviar)
            Next
            Return resultado
        Catch ex As Exception
            Dim strException As String
            If ex.InnerException Is Nothing Then
                strException = "Mensage: " & ex.Message & Environment.NewLine
            Else
                strException = "Mensage: " & ex.Message + " | " + ex.InnerException.Message & Environment.NewLine
            End If
            strException = strException + "StackTrace: " & ex.StackTrace
            Me.ExceptionList.Add(New AbstractException(strException))
        End Try

    End Function

    ''' <summary>
    ''' Sends the shared list through the proxy and returns the per-row results. If the call throws,
    ''' the empty list created here is returned, so later steps update nothing.
    ''' </summary>
    Private Function EnviarNinoTallaPeso() As List(Of NinosTallaPesoDtoSync)
        Dim resultado As Boolean = False
        Dim listaResultado As New List(Of NinosTallaPesoDtoSync)
        Dim proxy As EnvioInformacion = EnvioInformacion.Instancia

        RaiseEvent MandaMensaje("Enviando Información de Niños Talla Peso")
        Try
            listaResultado = proxy.EnvioNinoTallaPeso()

            ' Every row that comes back with a non-empty sMensaje is logged as its own exception.
            Dim listaConError = (From lis In listaResultado Where lis.sMensaje.Length > 0 Select lis).ToList
            For Each beneficiario As NinosTallaPesoDtoSync In listaConError
                Me.ExceptionList.Add(New AbstractException(beneficiario.sMensaje))
            Next

            ' The proxy keeps its own sync exception list. If that list is non-empty, one summary
            ' validation error sends the user to the log file.
            If proxy.GetListExceptionSinc().Count > 0 Then
                Me.AddValidationError("No se sincronizó la información de algunas Mediciones de Talla y Peso de Niños, favor de verificar el archivo Log.")
            End If


        Catch ex As Exception
            ' Network failures become a readable validation error through ObtieneError. Any other
            ' exception is logged with its raw message.
            Dim exWeb As WebException = TryCast(ex, WebException)
            If exWeb IsNot Nothing Then
                ObtieneError(exWeb)
            Else
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End If
        End Try
        Return listaResultado
    End Function

    ''' <summary>
    ''' Writes back only the rows the server reports as executed, so rows it rejected stay pending
    ''' for a later sync. A failed update is logged and the loop goes on to the next row. A rejected
    ''' row logs its sMensaje instead.
    ''' </summary>
    Private Function ActualizaStatusEnvioNinoTallaPeso(ByVal listNinoTallaPeso As List(Of NinosTallaPesoDtoSync)) As Boolean
        Dim resultado As Boolean = True
        Dim dao As New NinoTallaPesoDao(sqlConnection, sqlTransaction)

        For Each NinoTallaPesoDto As NinosTallaPesoDtoSync In listNinoTallaPeso
            If NinoTallaPesoDto.bEjecutado = True Then
                Try
                    dao.UPDATE_NINO_TALLA_PESO_SYNC(Me.ConvertToNinoTallaPesoDto(NinoTallaPesoDto))
                Catch ex As Exception
                    Me.ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                Me.ExceptionList.Add(New AbstractException(NinoTallaPesoDto.sMensaje))
            End If
        Next
        Return resultado
    End Function

    ''' <summary>
    ''' Reverses the field mapping in GenerarListadoNinoTallaPeso so the DAO update receives the
    ''' local DTO type.
    ''' </summary>
    Private Function ConvertToNinoTallaPesoDto(ByVal dtows As NinosTallaPesoDtoSync) As NinoTallaPesoDto
        Dim dtoDb As New NinoTallaPesoDto

        dtoDb.sCURPNino = dtows.sCURPNino
        dtoDb.nPeso = dtows.iPeso
        dtoDb.nTalla = dtows.iTalla
        dtoDb.dFechaMedicion = dtows.dFechaMedicion
        dtoDb.sObservaciones = dtows.sObservaciones
        dtoDb.sAcciones = dtows.sAcciones
        dtoDb.iTallaPeso = dtows.iTipoPeso
        dtoDb.iTipoTalla = dtows.iTipoTalla
        dtoDb.iCveIndPeso = dtows.iCveIndPeso
        dtoDb.iCveIndTalla = dtows.iCveIndTalla
        dtoDb.nPC = dtows.nPC
        Return dtoDb
    End Function

    ''' <summary>
    ''' Converts the WebExceptionStatus into a Spanish user message added as a validation error. A
    ''' status not listed here adds nothing.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As WebException)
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

End Class
