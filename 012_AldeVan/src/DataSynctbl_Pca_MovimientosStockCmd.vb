' Sends pending stock-movement records from the local database to a synchronization server and
' records the outcome. PerformOperation drives the flow: GenerarListadoPca_MovimientosStock reads
' pending rows through the DAO into a list on the EnvioInformacion singleton,
' EnviarPca_MovimientosStock sends them and collects per-record results, and
' ActualizaStatusEnvioPca_MovimientosStock marks accepted records through the DAO. The counts are
' then written into the ConteoTablasDto given to the constructor and sent as a one-entry
' table-count list. The singleton's lists carry data between these steps, so the steps must run in
' this order. Failures are collected in ExceptionList and as validation errors rather than thrown.
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Common
Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports BELDETOR.Dto.BDSIAGSync
Imports System.Data.SqlClient
Imports BELDETOR.Data
Imports System.ServiceProcess
Imports System.Xml.Serialization
Imports System.Net
Imports IxdeVio.Web.Service
Imports BELDETOR.Framework.Common.AppSettings.AppSettingsManager
Imports BELDETOR.Command
Imports BELDETOR.Dao.Sync
Imports Pca_MovimientosStockDto = BELDETOR.Dto.Pca_MovimientosStockDto


Public Class DataSynctbl_Pca_MovimientosStockCmd
    Inherits AbstractCmd

    ''' <summary>
    ''' Server address, passed to the singleton as UrlServer on each run.
    ''' </summary>
    Private strServer As String
    Private prgBarSync As System.Windows.Forms.ProgressBar
    Private lblMsgAvance As System.Windows.Forms.Label
    ''' <summary>
    ''' Counts object supplied by the caller; sNombreTabla and iNumeroRegistros are only read here,
    ''' while iNumeroRegistrosCentral and bEstatus are written by PerformOperation, and RegresaDto
    ''' returns this same instance.
    ''' </summary>
    Dim dto As ConteoTablasDto

    Public Delegate Sub Mensaje(mensaje As String)
    ''' <summary>
    ''' Raised with a status text before the send and with an empty string when PerformOperation
    ''' finishes.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

    'PLANTILLA CONSTRUCTOR PARAMETRICO
    Public Sub New(AddressServBELDETORSync As String, barra As System.Windows.Forms.ProgressBar, dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        bIsEncrypted = True
    End Sub

    'PLANTILLA
    ' IImplementacion de la Clase Abstracta
    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSynctbl_Pca_MovimientosStockCmd"
    End Function


    Protected Overrides Function IsTransactional() As Boolean
        '  No utilizo transaccion en este caso!
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns True on every path; problems are reported only through ExceptionList, validation
    ''' errors and dto.bEstatus.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim bRet As Boolean = True
        Dim envioInfo As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia
        ' The singleton is shared, so these assignments replace whatever bar and URL an earlier
        ' command set on it.
        envioInfo.PrgBarSync = prgBarSync                           'NO QUITAR
        envioInfo.UrlServer = strServer

        'LOS METODOS DE INICIO, AFECTARAN LA BARRA DE PROGRESO.
        GenerarListadoPca_MovimientosStock()
        ' When the search failed or found no rows the list is empty, so the send and status update
        ' are skipped and dto keeps the iNumeroRegistrosCentral and bEstatus values it arrived
        ' with.
        If (Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_MovimientosStock.Count > 0) Then

            'Envio de listado para monitar al Servidor
            Dim lResultados As List(Of Pca_MovimientosStockDtoSync) = EnviarPca_MovimientosStock()
            ActualizaStatusEnvioPca_MovimientosStock(lResultados)

            ' The central count is the number of records the server reports as accepted.
            dto.iNumeroRegistrosCentral = lResultados.Where(Function(lis) lis.bEjecutado).Count()
            ' Example: if the send throws, the empty list comes back, giving a central count of 0
            ' and bEstatus False; with 5 results of which 3 have bEjecutado, the central count is
            ' 3 and bEstatus True.
            dto.bEstatus = (lResultados.Count > 0)
        End If

        'LOS METODOS DE FINALIZACION, PARA RESET EN LA BARRA DE PROGRESO.
        Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()

        ' Copies the local counts into the web-service type field by field.
        Dim cnttbls As New wsBeldetorSyncSmartClient.ConteoTablasDto
        cnttbls.NombreTable = dto.sNombreTabla
        cnttbls.NumeroRegistros = dto.iNumeroRegistros
        cnttbls.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        cnttbls.Estatus = dto.bEstatus
        Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(cnttbls)


        'ENVIAR LISTA DE CONTEOS Y DIFERENCIAS
        If (Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0) Then
            envioInfo.EnvioConteoTablas()
        End If

        RaiseEvent MandaMensaje("")

        Return bRet
    End Function

    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

    ''' <summary>
    ''' PerformOperation ignores this Boolean result and checks the shared list's count instead.
    ''' </summary>
    Private Function GenerarListadoPca_MovimientosStock() As Boolean
        Dim bRes As Boolean = True
        Dim dto As Pca_MovimientosStockDto = New Pca_MovimientosStockDto()

        Try
            Dim obj As Pca_MovimientosStockDao = New Pca_MovimientosStockDao(Me.sqlConnection, Me.sqlTransaction)
            ' Each row returned by the search becomes exactly one entry in the shared list.
            Dim lstRes As List(Of Pca_MovimientosStockDto) = obj.SEARCH_PCA_MOVIMIENTOS_STOCK_SYNC
            ' The list is cleared after the search succeeds. If the search throws, the handler
            ' below clears it instead.
            Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_MovimientosStock.Clear()

            For Each low As Pca_MovimientosStockDto In lstRes
                ' Field prefixes change between the two types (cFolio to sFolio, dCantidad to
                ' nCantidad); ConvertToPca_MovimientosStockDto reverses this mapping, so a field
                ' added here must be added there too.
                Dim MovimientosStockSync = New Pca_MovimientosStockDtoSync() With {
                    .iCveMovimientosStock = low.iCveMovimientosStock,
                    .sCveNumeroUnidad = low.CveNumeroUnidad,
                    .sCveDelegacion = low.CveDelegacion,
                    .sCveEsquema = low.CveEsquema,
                    .sCveLocalidad = low.CveLocalidad,
                    .sFolio = low.cFolio,
                    .sJustificacion = low.cJustificacion,
                    .iCveStockAlimentosDetalle = low.iCveStockAlimentosDetalle,
                    .nCantidad = low.dCantidad,
                    .dFecha = low.dFecha,
                    .bTipoMovimiento = low.bTipoMovimiento
                }

                Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_MovimientosStock.Add(MovimientosStockSync)

            Next
            Return bRes

        Catch ex As Exception
            ' Builds one log entry from the message, the inner exception's message when there is
            ' one, and the stack trace, and records it instead of rethrowing.
            Dim strError As String
            If ex.InnerException Is Nothing Then
                strError = "Mensage: " & ex.Message & System.Environment.NewLine
            Else
                strError = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & System.Environment.NewLine
            End If

            strError = strError & "StackTrace: " & ex.StackTrace
            Me.ExceptionList.Add(New AbstractException(strError))
            Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_MovimientosStock.Clear()

        End Try


    End Function

    ''' <summary>
    ''' Returns the server's per-record results; on any exception it returns the empty list created
    ''' at the start, so the status update that follows changes nothing.
    ''' </summary>
    Private Function EnviarPca_MovimientosStock() As List(Of Pca_MovimientosStockDtoSync)
        Dim resultados As Boolean = False
        Dim lExito As List(Of Pca_MovimientosStockDtoSync) = New List(Of Pca_MovimientosStockDtoSync)
        Dim envioInfo As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia

        RaiseEvent MandaMensaje("Enviando Información de Movimiento Stock Pla.C.A.")

        Try
            lExito = envioInfo.EnvioPca_MovimientosStock
            ' Results carrying a non-empty sMensaje are logged one by one, but stay in the
            ' returned list so the status update still sees them.
            Dim lErrores = lExito.Where(Function(lis) lis.sMensaje.Length > 0).Select(Function(lis) lis).ToList

            For Each lis As Pca_MovimientosStockDtoSync In lErrores
                Me.ExceptionList.Add(New AbstractException(lis.sMensaje))
            Next

            ' A single summary validation error is added when the singleton holds sync exceptions,
            ' pointing the user to the log file.
            If (envioInfo.GetListExceptionSinc.Count > 0) Then
                Me.AddValidationError("No se sincronizó la información de algunos Movimientos de Stock, favor de verificar el archivo Log.")
            End If

        Catch exWeb As Exception
            ' WebExceptions are turned into a readable message by status; any other exception is
            ' logged with its message only.
            If TypeOf exWeb Is System.Net.WebException Then
                ObtieneError(CType(exWeb, System.Net.WebException))
            Else
                Me.ExceptionList.Add(New AbstractException(exWeb.Message))
            End If
        End Try


        Return lExito
    End Function

    ''' <summary>
    ''' Only results with bEjecutado True are marked in the database; the rest are logged with the
    ''' server's message. Each update has its own Try, so one failing record does not stop the
    ''' others. The result is always True.
    ''' </summary>
    Private Function ActualizaStatusEnvioPca_MovimientosStock(listPca_MovimientosStock As List(Of Pca_MovimientosStockDtoSync)) As Boolean
        Dim bRes As Boolean = True
        Dim objPca_MovimientosStockDao As Pca_MovimientosStockDao = New Pca_MovimientosStockDao(Me.sqlConnection, Me.sqlTransaction)

        For Each lis As Pca_MovimientosStockDtoSync In listPca_MovimientosStock
            If (lis.bEjecutado) Then
                Try
                    ' The DAO takes the local DTO type, so the sync result is converted back
                    ' before the update.
                    objPca_MovimientosStockDao.UPDATE_PCA_MOVIMIENTOS_STOCK_SYNC(ConvertToPca_MovimientosStockDto(lis))
                Catch ex As Exception
                    Me.ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                Me.ExceptionList.Add(New AbstractException(lis.sMensaje))
            End If
        Next


        Return bRes
    End Function

    ''' <summary>
    ''' Inverse of the mapping built in GenerarListadoPca_MovimientosStock.
    ''' </summary>
    Private Function ConvertToPca_MovimientosStockDto(dtows As Pca_MovimientosStockDtoSync) As Pca_MovimientosStockDto
        Dim pca_MovimientosStockDto As Pca_MovimientosStockDto = New Pca_MovimientosStockDto() With {
            .iCveMovimientosStock = dtows.iCveMovimientosStock,
            .CveNumeroUnidad = dtows.sCveNumeroUnidad,
            .CveDelegacion = dtows.sCveDelegacion,
            .CveEsquema = dtows.sCveEsquema,
            .CveLocalidad = dtows.sCveLocalidad,
            .cFolio = dtows.sFolio,
            .cJustificacion = dtows.sJustificacion,
            .iCveStockAlimentosDetalle = dtows.iCveStockAlimentosDetalle,
            .dCantidad = dtows.nCantidad,
            .dFecha = dtows.dFecha,
            .bTipoMovimiento = dtows.bTipoMovimiento
        }

        Return pca_MovimientosStockDto
    End Function

    ''' <summary>
    ''' Adds one Spanish validation error chosen by the exception's status; a status with no Case
    ''' here adds no message, leaving that failure without a validation error.
    ''' </summary>
    Private Sub ObtieneError(exWeb As System.Net.WebException)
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
