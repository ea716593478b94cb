' Sends local census rows to a central server and then reports a row count for the table.
' PerformOperation points the shared EnvioInformacion singleton at the server URL and progress
' bar. It loads the singleton's census list from a local DAO query, sends that list, and writes
' each row the server accepted back through the DAO. It then replaces the singleton's table-count
' list with one entry built from the ConteoTablasDto it was given, and sends that list. Failures
' in the census steps are recorded in ExceptionList or as validation errors rather than rethrown.
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports BELDETOR.Dto.BDSIAGSync
Imports BELDETOR.Command
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports System.Net
Imports BELDETOR.Dto.BDSIAG.DB2
Imports IxdeVio.Web.Service

Public Class DataSynctbl_Pca_CensoCmd
    Inherits AbstractCmd

    Private strServer As String
    ''' <summary>
    ''' Passed to the EnvioInformacion singleton in PerformOperation, so the singleton can drive it
    ''' while sending.
    ''' </summary>
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' The caller supplies the table name and local count. PerformOperation fills in the central
    ''' count and status, and RegresaDto hands the same object back.
    ''' </summary>
    Private dto As ConteoTablasDto

    Public Delegate Sub Mensaje(ByVal mensaje As String)

    ''' <summary>
    ''' Raised with a progress text before the census send and with an empty string at the end of
    ''' PerformOperation.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

    ''' <summary>
    ''' Stores the server address, progress bar and count record for PerformOperation, and sets the
    ''' inherited bIsEncrypted flag to True.
    ''' </summary>
    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        Me.bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSynctbl_Pca_CensoCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function


    ''' <summary>
    ''' Returns True in every case, so callers must check ExceptionList and the validation errors to
    ''' detect failure. The census send and status update run only when the local query produced
    ''' rows. Otherwise the dto's central count and status keep the values they already had.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean

        Dim returnValue As Boolean = True
        Dim instanciaEnvio As EnvioInformacion = EnvioInformacion.Instancia
        instanciaEnvio.PrgBarSync = prgBarSync
        instanciaEnvio.UrlServer = strServer
        GenerarListadoPca_Censo()
        Dim listaEnviada As List(Of Pca_CensoDtoSync)
        ' A query failure in GenerarListadoPca_Censo leaves this list empty, or partly filled if
        ' mapping stopped midway.
        If EnvioInformacion.Instancia.DatosPca_Censo.Count > 0 Then
            listaEnviada = EnviarPca_Censo()
            ' Example: 5 rows are sent and 3 return with bEjecutado set. Then 3 local rows are
            ' updated, the central count becomes 3, and the other 2 messages land in
            ' ExceptionList.
            ActualizaStatusEnvioPca_Censo(listaEnviada)
            ' The central count is the number of rows the server accepted.
            dto.iNumeroRegistrosCentral = listaEnviada.Where(Function(lis) lis.bEjecutado).Count()
            ' True whenever the server returned any rows, even if none were accepted. After a
            ' caught send failure, the list is empty, so the status is False and the count is 0.
            dto.bEstatus = (listaEnviada.Count > 0)
        End If
        ' Cleared first so that only this table's count entry is sent.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim dtoAux As New wsBeldetorSyncSmartClient.ConteoTablasDto
        dtoAux.NombreTable = dto.sNombreTabla
        dtoAux.NumeroRegistros = dto.iNumeroRegistros
        dtoAux.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        dtoAux.Estatus = dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(dtoAux)
        Dim resultado As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto)
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            resultado = instanciaEnvio.EnvioConteoTablas()
        End If
        RaiseEvent MandaMensaje("")
        Return returnValue
    End Function


    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

    ''' <summary>
    ''' Clears the singleton's census list, then copies each row from SEARCH_PCA_CENSO_SYNC into a
    ''' sync DTO and adds it to that list. On an exception it records the message, any inner message
    ''' and the stack trace, and returns the default False. PerformOperation ignores the return
    ''' value.
    ''' </summary>
    Private Function GenerarListadoPca_Censo() As Boolean
        Dim returnValue As Boolean = True
        Dim dto As New Pca_CensoDto
        Try
            ' Without this, rows left from an earlier run on the shared singleton would be sent
            ' again.
            EnvioInformacion.Instancia.DatosPca_Censo.Clear()
            Dim dao As New Pca_CensoDao(sqlConnection, sqlTransaction)

            Dim listPca_Censo As List(Of Pca_CensoDto) = dao.SEARCH_PCA_CENSO_SYNC()

            For Each censo As Pca_CensoDto In listPca_Censo
                Dim censoSync As New Pca_CensoDtoSync
                censoSync.iCveCenso = censo.iCveCenso
                censoSync.sCveNumeroUnidad = censo.CveNumeroUnidad
                censoSync.sCveDelegacion = censo.CveDelegacion
                censoSync.sCveEsquema = censo.CveEsquema
                censoSync.sCveLocalidad = censo.CveLocalidad
                censoSync.iCveConcentradoRaciones = censo.iCveConcentradoRaciones
                censoSync.bEditado = censo.bEditado
                EnvioInformacion.Instancia.DatosPca_Censo.Add(censoSync)
            Next

            Return returnValue
        Catch ex As Exception
            Dim Mensaje As String
            If ex.InnerException Is Nothing Then
                Mensaje = "Mensage: " & ex.Message & Environment.NewLine
            Else
                Mensaje = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If
            Mensaje += "StackTrace: " + ex.StackTrace
            ExceptionList.Add(New AbstractException(Mensaje))
        End Try
    End Function

    ''' <summary>
    ''' Sends the singleton's census list and returns the rows echoed by the server. Any row with a
    ''' non-empty sMensaje is logged as an error. If the call throws, the empty list created below
    ''' is returned, so the later status update loop does nothing.
    ''' </summary>
    Private Function EnviarPca_Censo() As List(Of Pca_CensoDtoSync)
        Dim returnValue As Boolean = False
        Dim listPca_Censo = New List(Of Pca_CensoDtoSync)
        Dim instanciPca_Censo As EnvioInformacion = EnvioInformacion.Instancia

        RaiseEvent MandaMensaje("Enviando Información de Censo Pla.C.A.")

        Try
            listPca_Censo = instanciPca_Censo.EnvioPca_Censo()
            ' A row that is not executed and carries a message is logged here and again in
            ' ActualizaStatusEnvioPca_Censo.
            Dim listaConError = listPca_Censo.Where(Function(lis) lis.sMensaje.Length > 0).Select(Function(lis) lis).ToList()
            For Each Pca_Censo As Pca_CensoDtoSync In listaConError
                ExceptionList.Add(New AbstractException(Pca_Censo.sMensaje))
            Next
        Catch ex As Exception
            ' Network failures are turned into a Spanish validation message chosen by status.
            ' Other exceptions are logged by their message.
            If TypeOf ex Is WebException Then
                ObtieneError(DirectCast(ex, WebException))
            Else
                ExceptionList.Add(New AbstractException(ex.Message))
            End If
        End Try
        Return listPca_Censo
    End Function

    ''' <summary>
    ''' Writes each accepted row back to the local table through UPDATE_PCA_CENSO_SYNC and logs the
    ''' server message for each rejected row. An update failure is logged and the loop continues
    ''' with the next row. The function always returns True.
    ''' </summary>
    Private Function ActualizaStatusEnvioPca_Censo(ByVal listPca_Censo As List(Of Pca_CensoDtoSync)) As Boolean
        Dim returnValue As Boolean = True
        Dim dao As New Pca_CensoDao(sqlConnection, sqlTransaction)
        For Each dtows As Pca_CensoDtoSync In listPca_Censo
            If dtows.bEjecutado Then
                Try
                    'ACTUALIZA Pca_Censo LOCAL
                    Dim dto As Pca_CensoDto = ConvertToPca_CensoDto(dtows)
                    dao.UPDATE_PCA_CENSO_SYNC(dto)
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(dtows.sMensaje))
            End If

        Next
        Return returnValue
    End Function

    ''' <summary>
    ''' Reverses the field mapping done in GenerarListadoPca_Censo so the DAO can update the
    ''' matching local row.
    ''' </summary>
    Private Function ConvertToPca_CensoDto(ByVal dtows As Pca_CensoDtoSync) As Pca_CensoDto
        Dim dto As New Pca_CensoDto
        dto.iCveCenso = dtows.iCveCenso
        dto.CveNumeroUnidad = dtows.sCveNumeroUnidad
        dto.CveDelegacion = dtows.sCveDelegacion
        dto.CveEsquema = dtows.sCveEsquema
        dto.CveLocalidad = dtows.sCveLocalidad
        dto.iCveConcentradoRaciones = dtows.iCveConcentradoRaciones
        dto.bEditado = dtows.bEditado
        Return dto
    End Function

    ''' <summary>
    ''' Maps WebException.Status to a Spanish validation error. A status not listed here adds no
    ''' error at all, so such a failure goes unreported.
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
