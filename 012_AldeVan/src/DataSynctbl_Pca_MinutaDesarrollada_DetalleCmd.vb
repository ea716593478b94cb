' Sends locally stored minute-detail rows to a sync web service and records which ones the server
' accepted. PerformOperation drives the flow: GenerarListadoPca_MinutaDesarrollada_Detalle loads
' rows for the given estatus into the shared EnvioInformacion singleton.
' EnviarPca_MinutaDesarrollada_Detalle sends them and returns per-row results, and
' ActualizaStatusEnvioPca_MinutaDesarrollada_Detalle updates the accepted rows locally. The
' singleton's lists are shared state, so each list is cleared before it is refilled. The table's
' count record is then sent too, and errors are collected in ExceptionList or as validation errors
' rather than thrown.
Imports BELDETOR.Framework.Exceptions

Imports System.Net
Imports BELDETOR.Framework
Imports BELDETOR.Command
Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports BELDETOR.Dto.BDSIAGSync
Imports Pca_MinutaDesarrollada_DetalleDto = BELDETOR.Dto.Pca_MinutaDesarrollada_DetalleDto

''' <summary>
''' Built with the server address, progress bar, counting DTO and status value. After
''' PerformOperation runs, callers read the updated counts back through RegresaDto.
''' </summary>
Public Class DataSynctbl_Pca_MinutaDesarrollada_DetalleCmd
    Inherits AbstractCmd
    ''' <summary>
    ''' Assigned to the singleton's UrlServer before any send.
    ''' </summary>
    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Counting record for this table. PerformOperation fills in its central count and status, then
    ''' forwards it with EnvioConteoTablas.
    ''' </summary>
    Private dto As ConteoTablasDto
    ''' <summary>
    ''' Used both as the DAO search filter and to choose dto.bEstatus: 1 gives False, and any other
    ''' value gives True.
    ''' </summary>
    Private estatus As Integer
    ''' <summary>
    ''' Raised with progress text; the empty message at the end of PerformOperation clears the text.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

    Public Delegate Sub Mensaje(ByVal mensaje As String)

    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As ConteoTablasDto, ByVal estatus As Integer)

        Me.estatus = estatus
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        bIsEncrypted = True

    End Sub


    Protected Overrides Function GetArgumentString() As String

        Return ""

    End Function

    Protected Overrides Function GetName() As String

        Return "DataSynctbl_Pca_MinutaDesarrollada_DetalleCmd"

    End Function

    Protected Overrides Function IsTransactional() As Boolean

        Return False

    End Function

    Protected Overrides Function IsValidInput() As Boolean

        Return True
    End Function

    ''' <summary>
    ''' Always returns True, so failures surface only through ExceptionList and validation errors.
    ''' The send and the local update run only when loading produced rows. With zero rows, the dto
    ''' keeps whatever central count and status it arrived with, but that count record is still
    ''' sent.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim value As Boolean = True
        ' The progress bar and server URL must be set on the singleton before any of its Envio
        ' methods run.
        Dim instanciaEnvioPtoCtrlLista = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia
        instanciaEnvioPtoCtrlLista.PrgBarSync = Me.prgBarSync
        instanciaEnvioPtoCtrlLista.UrlServer = Me.strServer

        ' The Boolean result is not checked; the Count test below is what decides whether anything
        ' is sent.
        GenerarListadoPca_MinutaDesarrollada_Detalle()

        If IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_MinutaDesarrollada_Detalle.Count > 0 Then
            Dim listMinutaDesarrolladaDetalleEnviadas = EnviarPca_MinutaDesarrollada_Detalle()
            ' Example: 5 rows are sent and 4 come back with bEjecutado True. Those 4 are updated
            ' locally, the rejected row's sMensaje goes to ExceptionList, and the central count
            ' below becomes 4.
            ActualizaStatusEnvioPca_MinutaDesarrollada_Detalle(listMinutaDesarrolladaDetalleEnviadas)
            ' The central count is the number of rows the server accepted.
            dto.iNumeroRegistrosCentral = listMinutaDesarrolladaDetalleEnviadas.Where(Function(lis) lis.bEjecutado).Count()

            ' An estatus of 1 stores False in bEstatus; any other value stores True.
            If estatus = 1 Then
                dto.bEstatus = False
            Else
                dto.bEstatus = True
            End If

        End If

        ' Cleared first so only this table's count is sent, since the singleton may still hold a
        ' count added by an earlier command.
        IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim dtoWs As New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto
        dtoWs.NombreTable = dto.sNombreTabla
        dtoWs.NumeroRegistros = dto.iNumeroRegistros
        dtoWs.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        dtoWs.Estatus = dto.bEstatus

        IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(dtoWs)
        ' This is always true right after the Add, so the count is always sent; listRespuesta is
        ' not read.
        If IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            Dim listRespuesta = instanciaEnvioPtoCtrlLista.EnvioConteoTablas()

        End If

        RaiseEvent MandaMensaje("")

        Return value
    End Function

    ''' <summary>
    ''' Returns the counting DTO as PerformOperation left it.
    ''' </summary>
    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

    ''' <summary>
    ''' Returns False only when an exception is caught, because value is set True only after the
    ''' loop completes.
    ''' </summary>
    Private Function GenerarListadoPca_MinutaDesarrollada_Detalle() As Boolean
        Dim value As Boolean
        Dim bOk As Boolean = True
        Dim dto As New BELDETOR.Dto.Pca_MinutaDesarrollada_DetalleDto
        Try
            ' Uses the command's inherited connection and transaction.
            Dim dao = New BELDETOR.Dao.Pca_MinutaDesarrollada_DetalleDao(sqlConnection, sqlTransaction)
            ' estatus selects which rows the DAO returns for sending.
            Dim listaPca_MinutaDesarrollada_Detalle As List(Of BELDETOR.Dto.Pca_MinutaDesarrollada_DetalleDto) = dao.SEARCH_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC_ENV(estatus)
            ' Cleared before filling so that rows from an earlier run are not sent again.
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_MinutaDesarrollada_Detalle.Clear()


            ' Copies each field to the sync type with renamed members, such as CveNumeroUnidad to
            ' sCveNumeroUnidad, d quantities to n, and cHoraProgramada to sHoraProgramada.
            ' ConvertToPca_MinutaDesarrollada_DetalleDto reverses this mapping, so a field added
            ' here must be added there as well.
            For Each listPca_MinutaDesarrollada_Detalle As BELDETOR.Dto.Pca_MinutaDesarrollada_DetalleDto In listaPca_MinutaDesarrollada_Detalle
                Dim dtows = New BELDETOR.Dto.BDSIAGSync.Pca_MinutaDesarrollada_DetalleDtoSync
                dtows.iCveMinutaDesarrollada_Detalle = listPca_MinutaDesarrollada_Detalle.iCveMinutaDesarrollada_Detalle
                dtows.sCveNumeroUnidad = listPca_MinutaDesarrollada_Detalle.CveNumeroUnidad
                dtows.sCveDelegacion = listPca_MinutaDesarrollada_Detalle.CveDelegacion
                dtows.sCveEsquema = listPca_MinutaDesarrollada_Detalle.CveEsquema
                dtows.sCveLocalidad = listPca_MinutaDesarrollada_Detalle.CveLocalidad

                dtows.iCveMinutaDesarrollada = listPca_MinutaDesarrollada_Detalle.iCveMinutaDesarrollada
                dtows.iCveMenuPlatilloDesarrollado = listPca_MinutaDesarrollada_Detalle.iCveMenuPlatilloDesarrollado
                dtows.iCveIngrediente = listPca_MinutaDesarrollada_Detalle.iCveIngrediente
                dtows.iCveCatIngredienteSustitucion = listPca_MinutaDesarrollada_Detalle.iCveCatIngredienteSustitucion
                dtows.siCveCatRegimenAlimenticio = listPca_MinutaDesarrollada_Detalle.iCveCatRegimenAlimenticio
                dtows.iCveCatPlatillo = listPca_MinutaDesarrollada_Detalle.iCveCatPlatillo
                dtows.iCveHorarioAlimentacion = listPca_MinutaDesarrollada_Detalle.iCveHorarioAlimentacion
                dtows.siCveCatTiempoAlimentacion = listPca_MinutaDesarrollada_Detalle.iCveCatTiempoAlimentacion
                dtows.iCveMenu = listPca_MinutaDesarrollada_Detalle.iCveMenu
                dtows.nCantidadIngredienteOriginal = listPca_MinutaDesarrollada_Detalle.dCantidadIngredienteOriginal
                dtows.nCantidadIngredienteSustituido = listPca_MinutaDesarrollada_Detalle.dCantidadIngredienteSustituido
                dtows.iAsistentes = listPca_MinutaDesarrollada_Detalle.iAsistentes
                dtows.sHoraProgramada = listPca_MinutaDesarrollada_Detalle.cHoraProgramada
                dtows.sClasificacionReporteMinuta = listPca_MinutaDesarrollada_Detalle.cClasificacionReporteMinuta




                IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_MinutaDesarrollada_Detalle.Add(dtows)



            Next
            value = bOk
        Catch ex As Exception
            Dim strError As String
            ' Puts the inner exception's message, when present, and the stack trace into one
            ' ExceptionList entry. The exception is not rethrown, so PerformOperation goes on with
            ' whatever rows were already added.
            If ex.InnerException Is Nothing Then
                strError = "Mensage: " & ex.Message & Environment.NewLine
            Else
                strError = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If

            strError = strError & "StackTrace: " & ex.StackTrace

            ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(strError))
        End Try

        Return value
    End Function

    ''' <summary>
    ''' Returns the server's per-row results. If the call throws, the empty list created here is
    ''' returned, so the caller updates nothing and counts zero accepted rows.
    ''' </summary>
    Private Function EnviarPca_MinutaDesarrollada_Detalle() As List(Of BELDETOR.Dto.BDSIAGSync.Pca_MinutaDesarrollada_DetalleDtoSync)
        Dim bOk As Boolean = False
        Dim listPca_MinutaDesarrollada_Detalle As New List(Of BELDETOR.Dto.BDSIAGSync.Pca_MinutaDesarrollada_DetalleDtoSync)

        Dim objInstanciaEnvio As IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia
        ' Shown to the user while the send is in progress.
        RaiseEvent MandaMensaje("Enviando Información de Minuta Desarrollada Detalle Pla.C.A.")
        Dim menudetallesMenuSemanalDtoSyncEnviado As List(Of BELDETOR.Dto.BDSIAGSync.Pca_MinutaDesarrollada_DetalleDtoSync)

        Try
            ' Sends the rows held in the singleton and replaces the empty list with the server's
            ' response.
            listPca_MinutaDesarrollada_Detalle = objInstanciaEnvio.EnvioPca_MinutaDesarrollada_Detalle()

            ' Each returned row with a non-empty sMensaje has that message recorded in
            ' ExceptionList.
            menudetallesMenuSemanalDtoSyncEnviado = (From lis In listPca_MinutaDesarrollada_Detalle Where lis.sMensaje.Length > 0).Select(Function(lis) lis).ToList

            For Each lis In menudetallesMenuSemanalDtoSyncEnviado

                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(lis.sMensaje))
            Next

        Catch ex As Exception
            ' Network failures are turned into Spanish messages by status; any other exception
            ' adds its own message as a validation error.
            Dim exWeb As WebException = TryCast(ex, WebException)
            If exWeb IsNot Nothing Then
                Me.ObtieneError(exWeb)
            Else
                Me.AddValidationError(ex.Message)
            End If
        End Try
        Return listPca_MinutaDesarrollada_Detalle
    End Function

    ''' <summary>
    ''' Always returns True; per-row failures go to ExceptionList instead.
    ''' </summary>
    Private Function ActualizaStatusEnvioPca_MinutaDesarrollada_Detalle(ByVal listPca_MinutaDesarrollada_Detalle As List(Of BELDETOR.Dto.BDSIAGSync.Pca_MinutaDesarrollada_DetalleDtoSync)) As Boolean
        Dim bOk As Boolean = True

        Dim dao = New BELDETOR.Dao.Pca_MinutaDesarrollada_DetalleDao(sqlConnection, sqlTransaction)


        For Each detalleSync As BELDETOR.Dto.BDSIAGSync.Pca_MinutaDesarrollada_DetalleDtoSync In listPca_MinutaDesarrollada_Detalle
            ' Only rows the server marked bEjecutado are updated locally; a rejected row records
            ' its sMensaje instead.
            If detalleSync.bEjecutado Then
                ' Each row has its own Try, so one failed update does not stop the remaining rows.
                Try
                    dao.UPDATE_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC(ConvertToPca_MinutaDesarrollada_DetalleDto(detalleSync))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else

                ExceptionList.Add(New AbstractException(detalleSync.sMensaje))
            End If

        Next

        Return bOk
    End Function

    ''' <summary>
    ''' Builds the local DTO that the update DAO takes from a server result row, reversing the
    ''' mapping in GenerarListadoPca_MinutaDesarrollada_Detalle.
    ''' </summary>
    Private Function ConvertToPca_MinutaDesarrollada_DetalleDto(ByVal dtows As BELDETOR.Dto.BDSIAGSync.Pca_MinutaDesarrollada_DetalleDtoSync) As BELDETOR.Dto.Pca_MinutaDesarrollada_DetalleDto

        Dim dto As New BELDETOR.Dto.Pca_MinutaDesarrollada_DetalleDto
        dto.iCveMinutaDesarrollada_Detalle = dtows.iCveMinutaDesarrollada_Detalle
        dto.CveNumeroUnidad = dtows.sCveNumeroUnidad
        dto.CveDelegacion = dtows.sCveDelegacion
        dto.CveEsquema = dtows.sCveEsquema
        dto.CveLocalidad = dtows.sCveLocalidad
        dto.iCveMinutaDesarrollada = dtows.iCveMinutaDesarrollada
        dto.iCveMenuPlatilloDesarrollado = dtows.iCveMenuPlatilloDesarrollado
        dto.iCveIngrediente = dtows.iCveIngrediente
        dto.iCveCatIngredienteSustitucion = dtows.iCveCatIngredienteSustitucion
        dto.iCveCatRegimenAlimenticio = dtows.siCveCatRegimenAlimenticio
        dto.iCveCatPlatillo = dtows.iCveCatPlatillo
        dto.iCveHorarioAlimentacion = dtows.iCveHorarioAlimentacion
        dto.iCveCatTiempoAlimentacion = dtows.siCveCatTiempoAlimentacion
        dto.iCveMenu = dtows.iCveMenu
        dto.dCantidadIngredienteOriginal = dtows.nCantidadIngredienteOriginal
        dto.dCantidadIngredienteSustituido = dtows.nCantidadIngredienteSustituido
        dto.iAsistentes = dtows.iAsistentes
        dto.cHoraProgramada = dtows.sHoraProgramada
        dto.cClasificacionReporteMinuta = dtows.sClasificacionReporteMinuta

        Return dto
    End Function

    ''' <summary>
    ''' Adds one validation error describing the WebException status. A status without a Case adds
    ''' nothing, so the failure then leaves no message.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As WebException)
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
