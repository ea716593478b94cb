' Pushes the local supplier catalog to a central sync service and reports a row count for the
' table back to it. PerformOperation drives the run: GenerarListadoPca_CatProveedor reads rows
' through the DAO into the shared EnvioInformacion singleton, EnviarPca_CatProveedor sends them
' and collects per-row results, and the accepted count plus the caller's local count go out as a
' single ConteoTablasDto. The singleton's lists are shared state that is cleared before it is
' refilled, so the list must be built before it is sent. Errors while building or sending the
' supplier list don't stop the run; they collect in ExceptionList or as validation errors, and
' ObtieneError turns WebException statuses into messages.
Imports BELDETOR.Command
Imports BELDETOR.Command.Core
Imports BELDETOR.Dao
Imports BELDETOR.Framework.Exceptions
Imports System.ServiceProcess
Imports System.Windows.Forms
Imports BELDETOR.Dto
Imports IxdeVio.Web.Service
Imports IxdeVio.Web.Service.Proxy
Imports BELDETOR.Dto.BDSIAGSync
Imports System.Net
Imports Pca_CatProveedorDto = BELDETOR.Dto.Pca_CatProveedorDto

''' <summary>
''' Sincronización del Catálogo Proovedor Pla.C.A.
''' </summary>
Public Class DataSynctbl_Pca_CatProveedorCmd
    Inherits AbstractCmd

#Region "Atributos"
    ''' <summary>
    ''' Server address; PerformOperation copies it to the singleton's UrlServer before any send.
    ''' </summary>
    Private strServer As String
    Dim prgBarSync As ProgressBar
    Dim lblMsgAvance As Label
    ''' <summary>
    ''' Counts object from the caller; PerformOperation fills in the central count and status, and
    ''' RegresaDto hands the same instance back.
    ''' </summary>
    Dim dto As ConteoTablasDto
    Public Delegate Sub Mensaje(mensaje As String)
    ''' <summary>
    ''' Progress text for the caller's log window; handlers get the sending notice before the upload
    ''' and an empty string when the run ends.
    ''' </summary>
    Public Event MandaMensaje As Mensaje
#End Region

#Region "Constructor"
    ''' <summary>
    ''' sNombreTabla and iNumeroRegistros of the passed dto are not computed here; they are copied
    ''' as given into the count report.
    ''' </summary>
    Public Sub New(ByVal AddressServBELDETORSync As String, barra As ProgressBar, dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        bIsEncrypted = True
    End Sub
#End Region

#Region "Metodos Privados"
    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    ''' <summary>
    ''' Returns the literal class name rather than a computed one.
    ''' </summary>
    Protected Overrides Function GetName() As String
        Return "DataSynctbl_Pca_CatProveedorCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Order matters: the list must be rebuilt before the count check, and the central count must
    ''' be set before the count report is built from dto.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim bResult As Boolean = True

        ' The progress bar and URL are set on the singleton, so any later user of Instancia sees
        ' the values from this run.
        Dim EnvioSinc As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia()
        EnvioSinc.PrgBarSync = prgBarSync
        EnvioSinc.UrlServer = strServer

        'Catálogo Proveedor Pla.C.A.
        GenerarListadoPca_CatProveedor()
        ' With no rows to send, iNumeroRegistrosCentral and bEstatus keep whatever values the
        ' caller put in dto, and the count report is still sent.
        If Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_CatProveedor.Count > 0 Then
            Dim listPca_CatProveedor As List(Of Pca_CatProveedorDtoSync)
            listPca_CatProveedor = EnviarPca_CatProveedor()
            ' The central count is the number of rows the server accepted.
            dto.iNumeroRegistrosCentral = listPca_CatProveedor.Where(Function(lis) lis.bEjecutado).Count()
            ' Status is True whenever the service returned any rows, even if none were accepted;
            ' an exception during the send leaves the list empty, so the status becomes False.
            dto.bEstatus = (listPca_CatProveedor.Count > 0)
        End If

        'Actualiza Arreglo de Conteo Tablas
        Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        ' This is the web-service proxy type, not the type of the dto field, so the values are
        ' copied one field at a time.
        Dim ConteoTablasDto As New wsBeldetorSyncSmartClient.ConteoTablasDto
        ConteoTablasDto.NombreTable = dto.sNombreTabla
        ConteoTablasDto.NumeroRegistros = dto.iNumeroRegistros
        ConteoTablasDto.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        ConteoTablasDto.Estatus = dto.bEstatus
        Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(ConteoTablasDto)

        ' One entry was just added, so the count is 1 here and the count report is sent on each
        ' call.
        If Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            Dim listConteoTablas As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto)
            listConteoTablas = EnvioSinc.EnvioConteoTablas()
        End If

        'Envio MAndamos mensaje a la ventana de Log
        RaiseEvent MandaMensaje("")

        ' bResult is never changed, so the method returns True; callers see failures only through
        ' ExceptionList and validation errors.
        Return bResult
    End Function
    ''' <summary>
    ''' Returns the same dto passed to the constructor, now holding the central count and status.
    ''' </summary>
    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

    Private Function GenerarListadoPca_CatProveedor() As Boolean
        Dim bResult As Boolean = True
        Dim dao As Pca_CatProveedorDao
        ' This local shadows the dto field, so within this function dto means this unused object,
        ' not the counts.
        Dim dto As New Pca_CatProveedorDto
        Try
            dao = New Pca_CatProveedorDao(Me.sqlConnection, Me.sqlTransaction)

            Dim listPca_CatProveedor As List(Of Pca_CatProveedorDto)
            Dim listPca_CatProveedorSync As List(Of Pca_CatProveedorDtoSync)
            Dim Pca_CatProveedorDtoSync As Pca_CatProveedorDtoSync

            listPca_CatProveedor = dao.SEARCH_PCA_CAT_PROVEEDOR_SYNC()
            ' Clearing comes after the query, so if the query throws, the list keeps what an
            ' earlier run left in it, and PerformOperation checks that content.
            Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_CatProveedor.Clear()

            ' Each DAO row becomes one sync object; the c-prefixed fields map to s-prefixed ones,
            ' the reverse of ConvertToPca_CatProveedorDto, so both mappings must change together.
            For Each obPca_CatProveedor In listPca_CatProveedor

                Pca_CatProveedorDtoSync = New Pca_CatProveedorDtoSync
                Pca_CatProveedorDtoSync.iCveCatProveedor = obPca_CatProveedor.iCveCatProveedor

                Pca_CatProveedorDtoSync.sEmpresa = obPca_CatProveedor.cEmpresa

                Pca_CatProveedorDtoSync.sRepresentante = obPca_CatProveedor.cRepresentante

                Pca_CatProveedorDtoSync.sGiro = obPca_CatProveedor.cGiro

                Pca_CatProveedorDtoSync.sRFC = obPca_CatProveedor.cRFC

                Pca_CatProveedorDtoSync.sDomicilio = obPca_CatProveedor.cDomicilio

                Pca_CatProveedorDtoSync.sCedEmpadronamiento = obPca_CatProveedor.cCedEmpadronamiento

                ' The deleted flag is sent too, so rows marked as deleted reach the server rather
                ' than being filtered out here.
                Pca_CatProveedorDtoSync.bEliminado = obPca_CatProveedor.bEliminado

                Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_CatProveedor.Add(Pca_CatProveedorDtoSync)
            Next
            Return bResult
        Catch ex As Exception
            Dim strExcepctionMsg As String
            If ex.InnerException Is Nothing Then
                strExcepctionMsg = "Mensage: " & ex.Message & Environment.NewLine
            Else
                ' The inner exception's message is joined with " | " so both causes appear on one
                ' line of the log entry.
                strExcepctionMsg = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If
            strExcepctionMsg += "StackTrace: " & ex.StackTrace
            ExceptionList.Add(New AbstractException(strExcepctionMsg))
        End Try
    End Function

    Private Function EnviarPca_CatProveedor() As List(Of Pca_CatProveedorDtoSync)
        Dim ConexionOK As Boolean = False
        ' Starts as an empty list so that a failed call still returns something countable: zero
        ' accepted rows and a False status.
        Dim listPca_CatProveedorSync As New List(Of Pca_CatProveedorDtoSync)
        Dim sync As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia
        'Envio MAndamos mensaje a la ventana de Log
        RaiseEvent MandaMensaje("Enviando Información de Catálogo Proovedor Pla.C.A.")
        Try
            listPca_CatProveedorSync = sync.EnvioPca_CatProveedor()

            ' Any row whose server message is not empty is logged, whether or not it was marked as
            ' executed.
            For Each objMsj In (From lis As Pca_CatProveedorDtoSync In listPca_CatProveedorSync Where lis.sMensaje.Length > 0 Select lis).ToList
                ExceptionList.Add(New AbstractException(objMsj.sMensaje))
            Next

            ' The service's own exception list triggers one summary validation error that points
            ' the user to the log, not one error per supplier.
            If sync.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunos Proveedores, favor de verificar el archivo Log.")
            End If

        Catch ex As WebException
            ObtieneError(ex)
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
        ' For example, if the service returns 5 rows and 3 have bEjecutado set, PerformOperation
        ' records 3 as the central count and True as the status.
        Return listPca_CatProveedorSync
    End Function

    ''' <summary>
    ''' For each accepted row, the values are written back through the DAO; a failure on one row is
    ''' logged and the loop goes on. Each rejected row logs its server message instead. The result
    ''' is always True.
    ''' </summary>
    Private Function ActualizaStatusEnvioPca_CatProveedor(listPca_CatProveedor As List(Of Pca_CatProveedorDtoSync)) As Boolean
        Dim bResult As Boolean = True
        Dim dao As New Pca_CatProveedorDao(Me.sqlConnection, Me.sqlTransaction)
        For Each objPca_CatProveedor As Pca_CatProveedorDtoSync In listPca_CatProveedor
            If objPca_CatProveedor.bEjecutado Then
                Try
                    dao.UPDATE_PCA_CAT_PROVEEDOR_SYNC(ConvertToPca_CatProveedorDto(objPca_CatProveedor))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(objPca_CatProveedor.sMensaje))
            End If
        Next
        Return bResult
    End Function

    ''' <summary>
    ''' Builds a DAO object from a sync object field by field so the DAO update can take it.
    ''' </summary>
    Private Function ConvertToPca_CatProveedorDto(dtows As Pca_CatProveedorDtoSync) As Pca_CatProveedorDto
        Dim conversion As New Pca_CatProveedorDto()
        conversion.iCveCatProveedor = dtows.iCveCatProveedor

        conversion.cEmpresa = dtows.sEmpresa

        conversion.cRepresentante = dtows.sRepresentante

        conversion.cGiro = dtows.sGiro

        conversion.cRFC = dtows.sRFC

        conversion.cDomicilio = dtows.sDomicilio

        conversion.cCedEmpadronamiento = dtows.sCedEmpadronamiento

        conversion.bEliminado = dtows.bEliminado

        Return conversion
    End Function

    ''' <summary>
    ''' Turns the WebException status into one validation error message; Visual Basic cases don't
    ''' fall through, and statuses not listed, handled by Case Else, add no message.
    ''' </summary>
    Private Sub ObtieneError(exWeb As WebException)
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
            ' This status gets a message too if it comes with an exception.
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
            Case Else
                Exit Select
        End Select
    End Sub

#End Region

End Class
