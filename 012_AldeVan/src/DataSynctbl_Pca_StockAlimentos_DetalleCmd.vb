' Sends local stock detail rows for one table to a sync web service, marks the rows the server
' accepts, and reports per-table counts back to the server. PerformOperation drives the run:
' GenerarListadoPca_StockAlimentos_Detalle loads pending rows through the DAO into the shared
' EnvioInformacion.Instancia list, EnviarPca_StockAlimentos_Detalle posts that list, and
' ActualizaStatusEnvioPca_StockAlimentos_Detalle writes back each accepted row. The
' ConteoTablasDto passed in then receives the accepted count and a status, and it is sent as the
' single entry of the count list. Failures are collected in ExceptionList or as validation errors
' instead of being thrown.
Imports System.Windows.Forms
Imports BELDETOR.Command
Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports IxdeVio.Web.Service

Public Class DataSynctbl_Pca_StockAlimentos_DetalleCmd
    Inherits AbstractCmd
    ''' <summary>
    ''' Sync service URL, copied into EnvioInformacion.UrlServer at the start of every
    ''' PerformOperation.
    ''' </summary>
    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Per-table counts supplied by the caller; PerformOperation fills iNumeroRegistrosCentral and
    ''' bEstatus, and RegresaDto hands it back.
    ''' </summary>
    Private dto As ConteoTablasDto

    ''' <summary>
    ''' Signature of MandaMensaje, which carries progress text to any subscriber.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)
    Public Event MandaMensaje As Mensaje

    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        bIsEncrypted = True
    End Sub

    Protected Overloads Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overloads Overrides Function GetName() As String
        Return "DataSynctbl_Pca_StockAlimentos_DetalleCmd"
    End Function

    Protected Overloads Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overloads Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns True on every path, so the outcome must be read from ExceptionList, the validation
    ''' errors and the dto's bEstatus.
    ''' </summary>
    Protected Overloads Overrides Function PerformOperation() As Boolean
        Dim bResult As Boolean = True

        ' The shared Instancia object holds the lists that link the steps below, so the progress
        ' bar and URL must be set on it before any send.
        Dim envioInfo As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia
        envioInfo.PrgBarSync = prgBarSync
        envioInfo.UrlServer = strServer

        Dim listPca_StockAlimentos_Detalle As List(Of BDSIAGSync.Pca_StockAlimentos_DetalleDtoDSync)

        GenerarListadoPca_StockAlimentos_Detalle()

        ' An empty list, either from no pending rows or from a load failure, skips the send and
        ' leaves the dto's central count and status untouched.
        If (Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_StockAlimentos_Detalle.Count > 0) Then
            listPca_StockAlimentos_Detalle = EnviarPca_StockAlimentos_Detalle()
            ' Example: the server returns 5 rows, 3 with bEjecutado set; those 3 are updated
            ' locally, iNumeroRegistrosCentral becomes 3, and the other 2 messages go to
            ' ExceptionList.
            ActualizaStatusEnvioPca_StockAlimentos_Detalle(listPca_StockAlimentos_Detalle)

            ' The central count is the number of rows the server reports as accepted.
            dto.iNumeroRegistrosCentral = listPca_StockAlimentos_Detalle.Where(Function(lis) lis.bEjecutado).Count()
            ' Status is True whenever the server returned any rows, even if none were accepted; an
            ' exception during the send yields an empty list and so False.
            dto.bEstatus = (listPca_StockAlimentos_Detalle.Count > 0)
        End If

        ' Clearing first makes this table's entry the only one in the count list, whatever a
        ' previous command left there.
        Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        ' The web service ConteoTablasDto is a separate type from BELDETOR.Dto.ConteoTablasDto, so
        ' its fields are copied one by one.
        Dim objeConteoTablasDtows As New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto

        objeConteoTablasDtows.NombreTable = dto.sNombreTabla
        objeConteoTablasDtows.NumeroRegistros = dto.iNumeroRegistros
        objeConteoTablasDtows.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        objeConteoTablasDtows.Estatus = dto.bEstatus
        Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(objeConteoTablasDtows)

        If (Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0) Then
            Dim listResponConteo As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto) = envioInfo.EnvioConteoTablas()
        End If

        ' An empty message follows the "Enviando..." text raised during the send and marks the end
        ' of the run for subscribers.
        RaiseEvent MandaMensaje("")
        Return bResult
    End Function

    ''' <summary>
    ''' Gives the caller the dto field after PerformOperation has set its central count and status.
    ''' </summary>
    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function
#Region "Funcionalidad Pca_StockAlimentos_Detalle"
    ''' <summary>
    ''' Returns True after filling the shared list and False after a failure, in which case the list
    ''' is left empty so nothing is sent.
    ''' </summary>
    Private Function GenerarListadoPca_StockAlimentos_Detalle() As Boolean
        Dim bResult As Boolean = True

        Dim dao As Pca_StockAlimentos_DetalleDao
        Dim dto As New Pca_StockAlimentos_DetalleDto
        Try
            ' The DAO reuses the command's connection and transaction from the base class.
            dao = New Pca_StockAlimentos_DetalleDao(sqlConnection, sqlTransaction)

            Dim listPca_StockAlimentos_Detalle As List(Of Pca_StockAlimentos_DetalleDto) = dao.SEARCH_PCA_STOCK_ALIMENTOS_DETALLE_SYNC

            ' Cleared before filling so rows from an earlier run are never sent again.
            Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_StockAlimentos_Detalle.Clear()
            For Each stockDetalleDto As Pca_StockAlimentos_DetalleDto In listPca_StockAlimentos_Detalle
                Dim stockDetalleSync As New BDSIAGSync.Pca_StockAlimentos_DetalleDtoDSync()

                stockDetalleSync.iCveStockAlimentosDetalle = stockDetalleDto.iCveStockAlimentosDetalle
                ' The DAO and sync types name the same columns differently (CveNumeroUnidad to
                ' sCveNumeroUnidad, cPresentacion to sPresentacion, dExistencia to nExistencia);
                ' ConvertToPca_StockAlimentos_DetalleDto reverses this mapping.
                stockDetalleSync.sCveNumeroUnidad = stockDetalleDto.CveNumeroUnidad
                stockDetalleSync.sCveDelegacion = stockDetalleDto.CveDelegacion
                stockDetalleSync.sCveEsquema = stockDetalleDto.CveEsquema
                stockDetalleSync.sCveLocalidad = stockDetalleDto.CveLocalidad
                stockDetalleSync.iCveStockAlimentos = stockDetalleDto.iCveStockAlimentos
                stockDetalleSync.sPresentacion = stockDetalleDto.cPresentacion
                stockDetalleSync.nExistencia = stockDetalleDto.dExistencia
                stockDetalleSync.dFechaEntrada = stockDetalleDto.dFechaEntrada

                Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_StockAlimentos_Detalle.Add(stockDetalleSync)
            Next

            Return bResult
        Catch ex As Exception
            Dim sMensaje As String
            ' The inner exception's message is added when present, and the stack trace is always
            ' appended.
            If ex.InnerException Is Nothing Then
                sMensaje = "Mensage: " & ex.Message & Environment.NewLine
            Else
                sMensaje = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If
            sMensaje &= "StackTrace: " & ex.StackTrace
            ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(sMensaje))
            ' Discards any rows added before the failure, so a partly built list is never sent.
            Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_StockAlimentos_Detalle.Clear()
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Returns the server's reply list, or an empty list if the call throws, so the caller's update
    ''' loop and counts run safely on either result.
    ''' </summary>
    Private Function EnviarPca_StockAlimentos_Detalle() As List(Of BDSIAGSync.Pca_StockAlimentos_DetalleDtoDSync)
        Dim bResultado As Boolean = False
        Dim listAllPca_StockAlimentos_Detalle As List(Of BDSIAGSync.Pca_StockAlimentos_DetalleDtoDSync) = New List(Of BDSIAGSync.Pca_StockAlimentos_DetalleDtoDSync)
        Dim envioInfo As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia

        RaiseEvent MandaMensaje("Enviando Información de Stock Alimentos Detalle Pla.C.A.")
        Try
            listAllPca_StockAlimentos_Detalle = envioInfo.EnvioPca_StockAlimentos_Detalle

            ' Any returned row carrying a non-empty server message is recorded as an exception,
            ' whether or not it was executed.
            Dim listExceptions As List(Of BDSIAGSync.Pca_StockAlimentos_DetalleDtoDSync) = (From lis As BDSIAGSync.Pca_StockAlimentos_DetalleDtoDSync In listAllPca_StockAlimentos_Detalle
                                                                               Where lis.sMensaje.Length > 0
                                                                               Select lis).ToList

            For Each lis As BDSIAGSync.Pca_StockAlimentos_DetalleDtoDSync In listExceptions
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(lis.sMensaje))
            Next
        Catch exWeb As Exception
            ' A WebException has its status turned into a validation error; any other exception
            ' is recorded in ExceptionList. Neither is rethrown.
            Dim webEx As Net.WebException = TryCast(exWeb, Net.WebException)
            If webEx IsNot Nothing Then
                ObtieneError(webEx)
            Else
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(exWeb.Message))
            End If
        End Try

        Return listAllPca_StockAlimentos_Detalle
    End Function

    ''' <summary>
    ''' Processes rows one by one so a failed update is recorded and the remaining rows still get
    ''' updated; always returns True.
    ''' </summary>
    Private Function ActualizaStatusEnvioPca_StockAlimentos_Detalle(ByVal listPca_StockAlimentos_Detalle As List(Of BDSIAGSync.Pca_StockAlimentos_DetalleDtoDSync)) As Boolean
        Dim bResult As Boolean = True

        Dim dao As New Pca_StockAlimentos_DetalleDao(sqlConnection, sqlTransaction)

        For Each st As BDSIAGSync.Pca_StockAlimentos_DetalleDtoDSync In listPca_StockAlimentos_Detalle
            ' Only rows the server reports as executed get their local sync state updated; the
            ' rest keep their state and are picked up by the next search.
            If (st.bEjecutado) Then
                Try
                    ' The row is rebuilt from the server's copy, so the update uses the key values
                    ' the server echoed back.
                    dao.UPDATE_PCA_STOCK_ALIMENTOS_DETALLE_SYNC(ConvertToPca_StockAlimentos_DetalleDto(st))
                Catch ex As Exception
                    ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
                End Try
            Else
                ' A rejected row's server message is recorded as an exception.
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(st.sMensaje))
            End If
        Next

        Return bResult
    End Function

#Region "Conversion a DTO"
    ''' <summary>
    ''' Field-by-field inverse of the mapping in GenerarListadoPca_StockAlimentos_Detalle, turning a
    ''' service row into a DAO row.
    ''' </summary>
    Private Function ConvertToPca_StockAlimentos_DetalleDto(ByVal dtows As BDSIAGSync.Pca_StockAlimentos_DetalleDtoDSync) As Pca_StockAlimentos_DetalleDto
        Dim dto As New Pca_StockAlimentos_DetalleDto()
        dto.iCveStockAlimentosDetalle = dtows.iCveStockAlimentosDetalle
        dto.CveNumeroUnidad = dtows.sCveNumeroUnidad
        dto.CveDelegacion = dtows.sCveDelegacion
        dto.CveEsquema = dtows.sCveEsquema
        dto.CveLocalidad = dtows.sCveLocalidad
        dto.iCveStockAlimentos = dtows.iCveStockAlimentos
        dto.cPresentacion = dtows.sPresentacion
        dto.dExistencia = dtows.nExistencia
        dto.dFechaEntrada = dtows.dFechaEntrada
        Return dto
    End Function
#End Region

#End Region

#Region "Privados"
    ''' <summary>
    ''' Turns a WebException status into a Spanish validation message; a status not listed here adds
    ''' no message, so that failure leaves no trace in the command's errors.
    ''' </summary>
    Private Sub ObtieneError(exWeb As Net.WebException)
        Select Case exWeb.Status
            Case Net.WebExceptionStatus.ConnectFailure
                Me.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
                Exit Select
            Case Net.WebExceptionStatus.ConnectionClosed
                Me.AddValidationError("La conexión se ha cerrado prematuramente.")
                Exit Select
            Case Net.WebExceptionStatus.KeepAliveFailure
                Me.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
                Exit Select
            Case Net.WebExceptionStatus.MessageLengthLimitExceeded
                Me.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
                Exit Select
            Case Net.WebExceptionStatus.NameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
                Exit Select
            Case Net.WebExceptionStatus.Pending
                Me.AddValidationError("Está pendiente una solicitud asincrónica interna.")
                Exit Select
            Case Net.WebExceptionStatus.PipelineFailure
                Me.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
                Exit Select
            Case Net.WebExceptionStatus.ProtocolError
                Me.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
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
