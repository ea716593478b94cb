' Copies pending purchase-order detail rows from the local database to a central server through a
' web service, then reports a row count for the table. PerformOperation drives the steps in a
' fixed order. GenerarListadoPca_OrdenCompra_Detalle fills the shared list on the EnvioInformacion
' singleton, and EnviarPca_OrdenCompra_Detalle sends that list and gets back per-row results.
' ActualizaStatusEnvioPca_OrdenCompra_Detalle then writes the accepted rows back through the DAO,
' and the caller's ConteoTablasDto is updated and posted as the table count. Errors are not thrown
' to the caller; they are collected in ExceptionList or added as validation errors.
Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports IxdeVio.Web.Service
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports BELDETOR.Dto.BDSIAGSync
Imports Pca_OrdenCompra_DetalleDto = BELDETOR.Dto.Pca_OrdenCompra_DetalleDto

''' <summary>
''' A command object whose PerformOperation runs the whole synchronisation; RegresaDto exposes the
''' updated count record afterwards.
''' </summary>
Public Class DataSynctbl_Pca_OrdenCompra_DetalleCmd
    Inherits AbstractCmd

    ''' <summary>
    ''' Server address handed to the EnvioInformacion singleton before each send.
    ''' </summary>
    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Count record supplied by the caller; PerformOperation changes it in place and RegresaDto
    ''' returns this same instance.
    ''' </summary>
    Private dto As ConteoTablasDto
    Public Delegate Sub Mensaje(mensaje As String)
    ''' <summary>
    ''' Raised with a status text just before the detail rows are sent, and with an empty string
    ''' when PerformOperation finishes.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

    Public Sub New(AddressServBELDETORSync As String, barra As ProgressBar, dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSynctbl_Pca_OrdenCompra_DetalleCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Always returns True. Failures show up only in ExceptionList and the validation errors.
    ''' Example: 10 pending rows, and the server returns 10 results of which 8 have bEjecutado set.
    ''' Those 8 rows are updated locally, 2 messages are logged, and iNumeroRegistrosCentral becomes
    ''' 8.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim opRes As Boolean = True

        ' The singleton is shared, so these assignments replace any progress bar or URL left there
        ' by an earlier command.
        Dim sync As EnvioInformacion = EnvioInformacion.Instancia
        sync.PrgBarSync = prgBarSync
        sync.UrlServer = strServer


        ' The return value is ignored. If reading fails partway, the shared list keeps only the
        ' rows mapped before the exception, and the count check below decides whether anything is
        ' sent.
        GenerarListadoPca_OrdenCompra_Detalle()

        Dim newValoresPca As List(Of Pca_OrdenCompra_DetalleDtoSync)
        ' Skips both the web call and the local updates when no rows are pending.
        If EnvioInformacion.Instancia.DatosPca_OrdenCompra_Detalle.Count > 0 Then
            newValoresPca = EnviarPca_OrdenCompra_Detalle()
            ' Gets an empty list when the web call threw, so the update loop does nothing in that
            ' case.
            ActualizaStatusEnvioPca_OrdenCompra_Detalle(newValoresPca)

            ' The central count is the number of rows the server accepted. When nothing is
            ' pending, this line is skipped and both the count and bEstatus keep the values the
            ' dto already had.
            If newValoresPca.Count > 0 Then
                dto.iNumeroRegistrosCentral = newValoresPca.Where(Function(lis) lis.bEjecutado).Count()
                dto.bEstatus = True
            End If
        End If

        ' Cleared so that only this table's count record goes out in the call below.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        ' Copies the local count record into the service's own ConteoTablasDto type field by
        ' field.
        Dim newDto As New wsBeldetorSyncSmartClient.ConteoTablasDto()
        newDto.NombreTable = dto.sNombreTabla
        newDto.NumeroRegistros = dto.iNumeroRegistros
        newDto.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        newDto.Estatus = dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(newDto)
        Dim newValoresConteo As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto)
        ' After the Add above the list holds exactly one entry, so this branch always runs.
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            ' Not wrapped in a Try, so an exception from this call leaves PerformOperation without
            ' reaching the final message.
            newValoresConteo = sync.EnvioConteoTablas()
        End If
        ' The empty message lets listeners clear the status text shown during the send.
        RaiseEvent MandaMensaje("")
        Return opRes
    End Function

    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

    ''' <summary>
    ''' Clears the shared list, reads the pending rows through the DAO and appends one sync DTO per
    ''' row. It returns True on success. In the Catch path it ends without a Return, so VB yields
    ''' False.
    ''' </summary>
    Private Function GenerarListadoPca_OrdenCompra_Detalle() As Boolean
        Dim result As Boolean = True
        Dim daoPca_OrdenCompra_Detalle As Pca_OrdenCompra_DetalleDao
        Dim dtoorigin As New Pca_OrdenCompra_DetalleDto
        Try
            EnvioInformacion.Instancia.DatosPca_OrdenCompra_Detalle.Clear()
            daoPca_OrdenCompra_Detalle = New Pca_OrdenCompra_DetalleDao(Me.sqlConnection, Me.sqlTransaction)
            Dim valores As List(Of Pca_OrdenCompra_DetalleDto) = daoPca_OrdenCompra_Detalle.SEARCH_PCA_ORDEN_COMPRA_DETALLE_SYNC
            For Each dtoWS As Pca_OrdenCompra_DetalleDto In valores
                Dim newDtoWs As New Pca_OrdenCompra_DetalleDtoSync
                newDtoWs.iCveOrdenCompra_Detalle = dtoWS.iCveOrdenCompra_Detalle
                newDtoWs.sCveNumeroUnidad = dtoWS.CveNumeroUnidad
                newDtoWs.sCveDelegacion = dtoWS.CveDelegacion
                newDtoWs.sCveEsquema = dtoWS.CveEsquema
                newDtoWs.sCveLocalidad = dtoWS.CveLocalidad
                newDtoWs.iCveIngrediente = dtoWS.iCveIngrediente
                newDtoWs.iCveCatIngredienteSustitucion = dtoWS.iCveCatIngredienteSustitucion
                newDtoWs.iCveCatFrutas = dtoWS.iCveCatFrutas
                ' Or evaluates both sides. An empty date makes the MinValue comparison Nothing,
                ' and Nothing Or True is True, so both a missing date and DateTime.MinValue become
                ' the 1900-01-01 placeholder. The placeholder is also written back into the source
                ' DTO. Day and month are both 01, so the parse gives the same date under any
                ' culture.
                If dtoWS.dFechaUtilizacionLunes = DateTime.MinValue Or Not dtoWS.dFechaUtilizacionLunes.HasValue Then
                    dtoWS.dFechaUtilizacionLunes = Convert.ToDateTime("01/01/1900")
                End If
                newDtoWs.dFechaUtilizacionLunes = dtoWS.dFechaUtilizacionLunes
                If dtoWS.dFechaUtilizacionMartes = DateTime.MinValue Or Not dtoWS.dFechaUtilizacionMartes.HasValue Then
                    dtoWS.dFechaUtilizacionMartes = Convert.ToDateTime("01/01/1900")
                End If
                newDtoWs.dFechaUtilizacionMartes = dtoWS.dFechaUtilizacionMartes
                If dtoWS.dFechaUtilizacionMiercoles = DateTime.MinValue Or Not dtoWS.dFechaUtilizacionMiercoles.HasValue Then
                    dtoWS.dFechaUtilizacionMiercoles = Convert.ToDateTime("01/01/1900")
                End If
                newDtoWs.dFechaUtilizacionMiercoles = dtoWS.dFechaUtilizacionMiercoles
                If dtoWS.dFechaUtilizacionJueves = DateTime.MinValue Or Not dtoWS.dFechaUtilizacionJueves.HasValue Then
                    dtoWS.dFechaUtilizacionJueves = Convert.ToDateTime("01/01/1900")
                End If
                newDtoWs.dFechaUtilizacionJueves = dtoWS.dFechaUtilizacionJueves
                If dtoWS.dFechaUtilizacionViernes = DateTime.MinValue Or Not dtoWS.dFechaUtilizacionViernes.HasValue Then
                    dtoWS.dFechaUtilizacionViernes = Convert.ToDateTime("01/01/1900")
                End If
                newDtoWs.dFechaUtilizacionViernes = dtoWS.dFechaUtilizacionViernes
                ' Field names change prefix between the two types (d to n for quantities and
                ' costs, c to s for observations); ConvertToPca_OrdenCompra_DetalleDto applies the
                ' reverse mapping.
                newDtoWs.nCantidadLunes = dtoWS.dCantidadLunes
                newDtoWs.nCantidadMartes = dtoWS.dCantidadMartes
                newDtoWs.nCantidadMiercoles = dtoWS.dCantidadMiercoles
                newDtoWs.nCantidadJueves = dtoWS.dCantidadJueves
                newDtoWs.nCantidadViernes = dtoWS.dCantidadViernes
                newDtoWs.nCantidadTotal = dtoWS.dCantidadTotal
                newDtoWs.nCantidadPresentacion = dtoWS.dCantidadPresentacion
                newDtoWs.nCantidadSurtida = dtoWS.dCantidadSurtida
                newDtoWs.nCantidadRecibida = dtoWS.dCantidadRecibida
                newDtoWs.nCostoUnitario = dtoWS.dCostoUnitario
                newDtoWs.nCostoTotal = dtoWS.dCostoTotal
                newDtoWs.sObservaciones = dtoWS.cObservaciones
                newDtoWs.iCveOrdenCompra = dtoWS.iCveOrdenCompra
                newDtoWs.iCveCatProveedor = dtoWS.iCveCatProveedor

                ' This shared list is what sync.EnvioPca_OrdenCompra_Detalle sends.
                EnvioInformacion.Instancia.DatosPca_OrdenCompra_Detalle.Add(newDtoWs)
            Next
            Return result
        Catch excep As Exception
            ' The logged text joins the outer message, the inner message when there is one, and
            ' the stack trace.
            Dim message As String
            If excep.InnerException Is Nothing Then
                message = "Mensage: " & excep.Message & Environment.NewLine
            Else
                message = "Mensage: " & excep.Message & " | " & excep.InnerException.Message & Environment.NewLine
            End If
            message = message & "StackTrace: " & excep.StackTrace
            ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(message))
        End Try
    End Function

    ''' <summary>
    ''' Sends the prepared list and returns the server's per-row results. Any row whose sMensaje is
    ''' non-empty is logged.
    ''' </summary>
    Private Function EnviarPca_OrdenCompra_Detalle() As List(Of Pca_OrdenCompra_DetalleDtoSync)
        Dim result As Boolean = False
        Dim newValores As New List(Of Pca_OrdenCompra_DetalleDtoSync)
        Dim sync As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Orden de Compra Detalle Pla.C.A.")
        Try
            ' The whole shared list goes in one call; the result list holds the status of each
            ' row.
            newValores = sync.EnvioPca_OrdenCompra_Detalle
            ' A row with a non-empty sMensaje and bEjecutado False is logged here and again in
            ' ActualizaStatusEnvioPca_OrdenCompra_Detalle.
            Dim listError As List(Of Pca_OrdenCompra_DetalleDtoSync) = newValores.Where(Function(Query As Pca_OrdenCompra_DetalleDtoSync) Query.sMensaje.Length > 0).Select(Function(Dr) Dr).ToList
            For Each val As BDSIAGSync.Pca_OrdenCompra_DetalleDtoSync In listError
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(val.sMensaje))
            Next

            ' Adds a single summary validation error if the singleton recorded any synchronisation
            ' exceptions, however many rows failed.
            If sync.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunos Detalles de Ordenes de Compra, favor de verificar el archivo Log.")
            End If

        Catch ex As Net.WebException
            ' Network failures become a readable validation error chosen by WebExceptionStatus
            ' instead of an ExceptionList entry.
            ObtieneError(ex)
        Catch ex As Exception
            ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
        End Try

        ' Still the empty list created above if the call threw before newValores was assigned.
        Return newValores
    End Function
    ''' <summary>
    ''' For each returned row, a row accepted by the server is updated locally, and a rejected row
    ''' only has its sMensaje logged. An update failure on one row is logged and the loop goes on,
    ''' so the rest are still processed. Always returns True.
    ''' </summary>
    Private Function ActualizaStatusEnvioPca_OrdenCompra_Detalle(listPca_OrdenCompra_Detalle As List(Of Pca_OrdenCompra_DetalleDtoSync)) As Boolean
        Dim result As Boolean = True
        Dim daoPca_OrdenCompra_Detalle As Pca_OrdenCompra_DetalleDao
        daoPca_OrdenCompra_Detalle = New Pca_OrdenCompra_DetalleDao(Me.sqlConnection, Me.sqlTransaction)
        For Each Pca_OrdenCompra_DetalleWS As Pca_OrdenCompra_DetalleDtoSync In listPca_OrdenCompra_Detalle
            If Pca_OrdenCompra_DetalleWS.bEjecutado Then
                Try
                    ' The sync DTO is mapped back to the local DTO type that the DAO update
                    ' expects.
                    daoPca_OrdenCompra_Detalle.UPDATE_PCA_ORDEN_COMPRA_DETALLE_SYNC(ConvertToPca_OrdenCompra_DetalleDto(Pca_OrdenCompra_DetalleWS))
                Catch ex As Exception
                    ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(Pca_OrdenCompra_DetalleWS.sMensaje))
            End If
        Next

        Return result
    End Function
    ''' <summary>
    ''' Copies every field of the sync DTO back into a new local DTO. Dates that were empty locally
    ''' come back as the 1900-01-01 placeholder set during listing.
    ''' </summary>
    Private Function ConvertToPca_OrdenCompra_DetalleDto(ByVal dtows As BDSIAGSync.Pca_OrdenCompra_DetalleDtoSync) As Pca_OrdenCompra_DetalleDto
        Dim newDto As New Pca_OrdenCompra_DetalleDto
        newDto.iCveOrdenCompra_Detalle = dtows.iCveOrdenCompra_Detalle
        newDto.CveNumeroUnidad = dtows.sCveNumeroUnidad
        newDto.CveDelegacion = dtows.sCveDelegacion
        newDto.CveEsquema = dtows.sCveEsquema
        newDto.CveLocalidad = dtows.sCveLocalidad
        newDto.iCveIngrediente = dtows.iCveIngrediente
        newDto.iCveCatIngredienteSustitucion = dtows.iCveCatIngredienteSustitucion
        newDto.iCveCatFrutas = dtows.iCveCatFrutas
        newDto.dFechaUtilizacionLunes = dtows.dFechaUtilizacionLunes
        newDto.dFechaUtilizacionMartes = dtows.dFechaUtilizacionMartes
        newDto.dFechaUtilizacionMiercoles = dtows.dFechaUtilizacionMiercoles
        newDto.dFechaUtilizacionJueves = dtows.dFechaUtilizacionJueves
        newDto.dFechaUtilizacionViernes = dtows.dFechaUtilizacionViernes
        newDto.dCantidadLunes = dtows.nCantidadLunes
        newDto.dCantidadMartes = dtows.nCantidadMartes
        newDto.dCantidadMiercoles = dtows.nCantidadMiercoles
        newDto.dCantidadJueves = dtows.nCantidadJueves
        newDto.dCantidadViernes = dtows.nCantidadViernes
        newDto.dCantidadTotal = dtows.nCantidadTotal
        newDto.dCantidadPresentacion = dtows.nCantidadPresentacion
        newDto.dCantidadSurtida = dtows.nCantidadSurtida
        newDto.dCantidadRecibida = dtows.nCantidadRecibida
        newDto.dCostoUnitario = dtows.nCostoUnitario
        newDto.dCostoTotal = dtows.nCostoTotal
        newDto.cObservaciones = dtows.sObservaciones
        newDto.iCveOrdenCompra = dtows.iCveOrdenCompra
        newDto.iCveCatProveedor = dtows.iCveCatProveedor
        Return newDto
    End Function

    ''' <summary>
    ''' Adds one Spanish validation message for each WebExceptionStatus listed below; a status not
    ''' listed adds nothing.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As Net.WebException)
        Select Case exWeb.Status
            Case Net.WebExceptionStatus.ConnectFailure
                Me.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
            Case Net.WebExceptionStatus.ConnectionClosed
                Me.AddValidationError("La conexión se ha cerrado prematuramente.")
            Case Net.WebExceptionStatus.KeepAliveFailure
                Me.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
            Case Net.WebExceptionStatus.MessageLengthLimitExceeded
                Me.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
            Case Net.WebExceptionStatus.NameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
            Case Net.WebExceptionStatus.Pending
                Me.AddValidationError("Está pendiente una solicitud asincrónica interna.")
            Case Net.WebExceptionStatus.PipelineFailure
                Me.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
            Case Net.WebExceptionStatus.ProtocolError
                Me.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
            Case Net.WebExceptionStatus.ProxyNameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
            Case Net.WebExceptionStatus.ReceiveFailure
                Me.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
            Case Net.WebExceptionStatus.RequestCanceled
                Me.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
            Case Net.WebExceptionStatus.SecureChannelFailure
                Me.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
            Case Net.WebExceptionStatus.SendFailure
                Me.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
            Case Net.WebExceptionStatus.ServerProtocolViolation
                Me.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
            Case Net.WebExceptionStatus.Success
                Me.AddValidationError("No se ha encontrado ningún error.")
            Case Net.WebExceptionStatus.Timeout
                Me.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
            Case Net.WebExceptionStatus.TrustFailure
                Me.AddValidationError("No se ha podido validar un certificado del servidor.")
            Case Net.WebExceptionStatus.UnknownError
                Me.AddValidationError("Se ha producido una excepción de tipo desconocido. ")
        End Select
    End Sub

End Class
