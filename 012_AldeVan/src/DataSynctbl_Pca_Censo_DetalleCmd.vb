' Sends the local census detail records to the sync server and reports the result. The rows come
' from the local database through Pca_Censo_DetalleDao, are copied into sync DTOs and are staged
' in the shared EnvioInformacion.Instancia singleton. The server's reply is used to update each
' accepted row locally and to compute the central record count. A per-table count is then sent
' back through the same singleton. Calls must run in this order: GenerarListadoPca_Censo_Detalle
' fills the staged list that EnviarPca_Censo_Detalle sends, and
' ActualizaStatusEnvioPca_Censo_Detalle works from the list the server returned.
Imports BELDETOR
Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports BELDETOR.Framework.Common
Imports BELDETOR.Framework.Exceptions
Imports System.Net
Imports System.Windows.Forms
Imports IxdeVio.Web.Service.Proxy.Sincronizacion

Public Class DataSynctbl_Pca_Censo_DetalleCmd
    Inherits AbstractCmd

    ''' <summary>
    ''' Base URL of the sync service, passed to the singleton before each send.
    ''' </summary>
    Private strServer As String
    ''' <summary>
    ''' Progress bar handed to the singleton so it can report progress while sending.
    ''' </summary>
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Count record supplied by the caller; PerformOperation updates its central count and status
    ''' in place, and RegresaDto returns it.
    ''' </summary>
    Private dto As ConteoTablasDto
    Public Delegate Sub Mensaje(ByVal mensaje As String)
    ''' <summary>
    ''' Raised with a status text before sending and with an empty string when the operation ends,
    ''' so a listener can clear its label.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        ' Marks the command as encrypted for the AbstractCmd base.
        Me.bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSynctbl_Pca_Censo_DetalleCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Always returns True. Failures are recorded in ExceptionList or as validation errors, not in
    ''' the return value.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim resultado As Boolean = True
        Dim datosEnvioRecepcion As EnvioInformacion

        datosEnvioRecepcion = EnvioInformacion.Instancia
        datosEnvioRecepcion.PrgBarSync = prgBarSync
        datosEnvioRecepcion.UrlServer = strServer
        GenerarListadoPca_Censo_Detalle()
        ' An empty staged list means the search found no rows or failed, because its catch clears
        ' the list. In that case nothing is sent and dto keeps its previous central count and
        ' status.
        If EnvioInformacion.Instancia.DatosPca_Censo_Detalle.Count > 0 Then
            Dim listPca_Censo_DetalleDtoSync As List(Of Dto.BDSIAGSync.Pca_Censo_DetalleDtoSync)
            listPca_Censo_DetalleDtoSync = EnviarPca_Censo_Detalle()
            ActualizaStatusEnvioPca_Censo_Detalle(listPca_Censo_DetalleDtoSync)

            ' The central count is the number of records the server accepted.
            If listPca_Censo_DetalleDtoSync.Count > 0 Then
                ' For example, if the server returns 5 items and 3 have bEjecutado set,
                ' iNumeroRegistrosCentral becomes 3.
                dto.iNumeroRegistrosCentral = listPca_Censo_DetalleDtoSync.Where(Function(lis) lis.bEjecutado).Count()
                dto.bEstatus = True
            End If

        End If
        ' The count list is cleared first, so only this table's count is sent.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        ' Copies the local count record into the web service's own ConteoTablasDto type, field by
        ' field.
        Dim dto1 As IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto = New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto
        dto1.NombreTable = dto.sNombreTabla
        dto1.NumeroRegistros = dto.iNumeroRegistros
        dto1.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        dto1.Estatus = dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(dto1)
        Dim listPca_Censo_DetalleDtoSync1 As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto)
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            listPca_Censo_DetalleDtoSync1 = datosEnvioRecepcion.EnvioConteoTablas()
        End If
        ' The empty message resets any status text shown by listeners.
        RaiseEvent MandaMensaje("")
        Return resultado
    End Function

    ''' <summary>
    ''' Returns the same instance given to the constructor, which holds the central count and status
    ''' after PerformOperation runs.
    ''' </summary>
    Public Function RegresaDto() As ConteoTablasDto
        Return Me.dto
    End Function

    ''' <summary>
    ''' Returns True on success. On an exception it falls through and returns False, the Boolean
    ''' default. The caller does not check this result.
    ''' </summary>
    Private Function GenerarListadoPca_Censo_Detalle() As Boolean
        Dim resultadoAux As Boolean = True
        Dim dtoAux As Pca_Censo_DetalleDto = New Pca_Censo_DetalleDto
        Dim dao As Pca_Censo_DetalleDao

        Dim list As List(Of Pca_Censo_DetalleDto)
        Try

            ' Uses the connection and transaction from the AbstractCmd base. IsTransactional
            ' returns False for this command.
            dao = New Pca_Censo_DetalleDao(sqlConnection, sqlTransaction)
            list = dao.SEARCH_PCA_CENSO_DETALLE_SYNC()

            ' Clears the staged list before refilling it, so rows from an earlier run are not sent
            ' again.
            EnvioInformacion.Instancia.DatosPca_Censo_Detalle.Clear()

            ' Each local field maps one-to-one. Text keys gain an "s" prefix on the sync DTO, for
            ' example CveLocalidad becomes sCveLocalidad.
            For Each itm As Dto.Pca_Censo_DetalleDto In list
                Dim dtoSync As Dto.BDSIAGSync.Pca_Censo_DetalleDtoSync = New Dto.BDSIAGSync.Pca_Censo_DetalleDtoSync
                dtoSync.iCveCensoDetalle = itm.iCveCensoDetalle
                dtoSync.sCveNumeroUnidad = itm.CveNumeroUnidad
                dtoSync.sCveDelegacion = itm.CveDelegacion
                dtoSync.sCveEsquema = itm.CveEsquema
                dtoSync.sCveLocalidad = itm.CveLocalidad
                dtoSync.iCveCenso = itm.iCveCenso
                dtoSync.iCveHorarioAlimentacion = itm.iCveHorarioAlimentacion
                dtoSync.iAsistencias = itm.iAsistencias
                EnvioInformacion.Instancia.DatosPca_Censo_Detalle.Add(dtoSync)
            Next
            Return resultadoAux
        Catch ex As Exception
            ' Builds a single error text with the message, the inner exception's message when
            ' there is one, and the stack trace.
            Dim strErr As String
            If ex.InnerException Is Nothing Then
                strErr = "Mensage: " & ex.Message & Environment.NewLine
            Else
                strErr = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If
            strErr &= "StackTrace: " & ex.StackTrace
            ExceptionList.Add(New AbstractException(strErr))
            ' Empties the staged list so a partly built batch is never sent.
            EnvioInformacion.Instancia.DatosPca_Censo_Detalle.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Sends the staged list and returns the server's per-record reply. Any item carrying a message
    ''' is also recorded in ExceptionList.
    ''' </summary>
    Private Function EnviarPca_Censo_Detalle() As List(Of Dto.BDSIAGSync.Pca_Censo_DetalleDtoSync)
        Dim bEscepcion As Boolean = False
        ' Starts as an empty list, so on any exception the caller gets a count of 0 and the status
        ' update loop does nothing.
        Dim listTemp As List(Of Dto.BDSIAGSync.Pca_Censo_DetalleDtoSync) = New List(Of Dto.BDSIAGSync.Pca_Censo_DetalleDtoSync)
        Dim datosEnvioRecepcion As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Censo Detalle Pla.C.A.")
        Try
            listTemp = datosEnvioRecepcion.EnvioPca_Censo_Detalle()
            Dim listaErrores As List(Of Dto.BDSIAGSync.Pca_Censo_DetalleDtoSync) = listTemp.Where(Function(item) item.sMensaje.Length > 0).Select(Function(lis) lis).ToList
            For Each dtowsErr As Dto.BDSIAGSync.Pca_Censo_DetalleDtoSync In listaErrores
                ExceptionList.Add(New AbstractException(dtowsErr.sMensaje))
            Next
        Catch ex As Exception
            ' Network failures are turned into readable validation errors. Any other exception is
            ' recorded with its message only.
            Dim exWeb As Net.WebException = TryCast(ex, Net.WebException)
            If exWeb IsNot Nothing Then
                ObtieneError(exWeb)
            Else
                ExceptionList.Add(New AbstractException(ex.Message))
            End If
        End Try
        Return listTemp
    End Function

    ''' <summary>
    ''' Writes back only the records the server accepted. Each update has its own Try, so one failed
    ''' row does not stop the others. Rejected records add the server's message to ExceptionList.
    ''' Always returns True.
    ''' </summary>
    Private Function ActualizaStatusEnvioPca_Censo_Detalle(ByVal listPca_Censo_Detalle As List(Of Dto.BDSIAGSync.Pca_Censo_DetalleDtoSync)) As Boolean
        Dim resultado As Boolean = True
        Dim dao As Pca_Censo_DetalleDao
        dao = New Pca_Censo_DetalleDao(sqlConnection, sqlTransaction)

        For Each itm As Dto.BDSIAGSync.Pca_Censo_DetalleDtoSync In listPca_Censo_Detalle
            If itm.bEjecutado Then
                Try
                    dao.UPDATE_PCA_CENSO_DETALLE_SYNC(ConvertToPca_Censo_DetalleDto(itm))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try

            Else
                ExceptionList.Add(New AbstractException(itm.sMensaje))
            End If
        Next
        Return resultado
    End Function

    ''' <summary>
    ''' The reverse of the mapping in GenerarListadoPca_Censo_Detalle: it turns a server reply item
    ''' back into a local DTO for the update call.
    ''' </summary>
    Private Function ConvertToPca_Censo_DetalleDto(ByVal dtows As Dto.BDSIAGSync.Pca_Censo_DetalleDtoSync) As Dto.Pca_Censo_DetalleDto
        Dim dtoBELDETOR As Dto.Pca_Censo_DetalleDto = New Dto.Pca_Censo_DetalleDto
        dtoBELDETOR.iCveCensoDetalle = dtows.iCveCensoDetalle
        dtoBELDETOR.CveNumeroUnidad = dtows.sCveNumeroUnidad
        dtoBELDETOR.CveDelegacion = dtows.sCveDelegacion
        dtoBELDETOR.CveEsquema = dtows.sCveEsquema
        dtoBELDETOR.CveLocalidad = dtows.sCveLocalidad
        dtoBELDETOR.iCveCenso = dtows.iCveCenso
        dtoBELDETOR.iCveHorarioAlimentacion = dtows.iCveHorarioAlimentacion
        dtoBELDETOR.iAsistencias = dtows.iAsistencias
        Return dtoBELDETOR
    End Function

    ''' <summary>
    ''' Turns the WebException status into a Spanish validation message through AddValidationError.
    ''' A status not listed here adds no message.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As Net.WebException)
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
End Class
