' Reads the pending minuta desarrollada rows from the local database through the DAO and copies
' each one into a sync DTO held by the shared EnvioInformacion singleton. It then sends them to
' the sync server whose URL was given to the constructor. From the server's reply it counts the
' rows marked as executed, stores that count and a success flag in the ConteoTablasDto, and sends
' a one-entry table-count summary. Progress text goes to listeners through the MandaMensaje event,
' and failures are collected in ExceptionList instead of being thrown. The singleton's lists are
' cleared before they are filled, so two commands running at once would overwrite each other's
' data.
Imports IxdeVio.Web.Service.Proxy.Sincronizacion

Public Class DataSynctbl_Pca_MinutaDesarrolladaCmd
    Inherits BELDETOR.Command.AbstractCmd
    'Variables para atender la sincronización tabla a tabla
    Private strServer As String
    ''' <summary>
    ''' Handed to the singleton in PerformOperation before any send call is made.
    ''' </summary>
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Carries in the table name and local record count and carries out the central count and
    ''' status; callers read it back through RegresaDto.
    ''' </summary>
    Private dto As BELDETOR.Dto.ConteoTablasDto

    Public Delegate Sub Mensaje(ByVal mensaje As String)

    ''' <summary>
    ''' Raised with a status line before the rows are sent and with an empty string once both sends
    ''' have finished.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

    ''' <summary>
    ''' Stores the arguments for PerformOperation and sets the inherited bIsEncrypted flag.
    ''' </summary>
    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As BELDETOR.Dto.ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSynctbl_Pca_MinutaDesarrolladaCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Always returns True, so the real outcome has to be read from the dto fields and
    ''' ExceptionList. The order matters: build the list, send the rows, record the count, then send
    ''' the count summary.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim bReturn As Boolean = True
        ' The singleton gets its progress bar and server URL here, before the send calls below use
        ' it.
        Dim webContext = EnvioInformacion.Instancia
        webContext.PrgBarSync = prgBarSync
        webContext.UrlServer = strServer

        ' The Boolean result is ignored. If an exception stops the loop partway, the rows added
        ' before it remain in the list and are still sent.
        GenerarListadoPca_MinutaDesarrollada()
        Dim listPca_MinutaDesarrollada As List(Of BELDETOR.Dto.BDSIAGSync.Pca_MinutaDesarrolladaDtoSync)
        ' When there are no pending rows nothing is sent, and iNumeroRegistrosCentral and bEstatus
        ' keep whatever values the dto arrived with.
        If EnvioInformacion.Instancia.DatosPca_MinutaDesarrollada.Count > 0 Then
            listPca_MinutaDesarrollada = EnviarPca_MinutaDesarrollada()
            ' This counts the records the server accepted.
            If listPca_MinutaDesarrollada IsNot Nothing Then
                ' Only entries flagged bEjecutado are counted. For example, if the server returns
                ' 5 entries and 3 are flagged, the central count is 3. A Nothing reply leaves the
                ' count and the status unchanged.
                dto.iNumeroRegistrosCentral = listPca_MinutaDesarrollada.Where(Function(lis) lis.bEjecutado).Count()
                dto.bEstatus = True
            End If
        End If

        ' Cleared so the summary carries only this table's single entry.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim conteoDto = New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto
        conteoDto.NombreTable = dto.sNombreTabla
        conteoDto.NumeroRegistros = dto.iNumeroRegistros
        conteoDto.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        conteoDto.Estatus = dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(conteoDto)
        Dim listConteoTablas As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto)
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            ' Sends the count summary built from the dto fields copied above.
            listConteoTablas = webContext.EnvioConteoTablas()
        End If

        RaiseEvent MandaMensaje("")

        Return bReturn
    End Function

    Public Function RegresaDto() As BELDETOR.Dto.ConteoTablasDto
        Return dto
    End Function

    ''' <summary>
    ''' Returns True when the list is filled. On an exception the Catch block has no Return, so the
    ''' function returns the Boolean default, False, after recording the error.
    ''' </summary>
    Private Function GenerarListadoPca_MinutaDesarrollada() As Boolean
        Dim bReturn As Boolean = True
        Dim Pca_MinutaDesarrolladadao As BELDETOR.Dao.Pca_MinutaDesarrolladaDao
        Dim Pca_MinutaDesarrolladaDto As New BELDETOR.Dto.Pca_MinutaDesarrolladaDto

        Try
            EnvioInformacion.Instancia.DatosPca_MinutaDesarrollada.Clear()
            ' The DAO shares the inherited connection and transaction of the command.
            Pca_MinutaDesarrolladadao = New BELDETOR.Dao.Pca_MinutaDesarrolladaDao(sqlConnection, sqlTransaction)
            Dim _pca_minutadesarrolladaDto As List(Of BELDETOR.Dto.Pca_MinutaDesarrolladaDto) = Pca_MinutaDesarrolladadao.SEARCH_PCA_MINUTA_DESARROLLADA_SYNC()

            For Each pca_minutadesarrollada In _pca_minutadesarrolladaDto
                Dim pca_minutadesarrolladasync As New BELDETOR.Dto.BDSIAGSync.Pca_MinutaDesarrolladaDtoSync

                pca_minutadesarrolladasync.iCveMinutaDesarrollada = pca_minutadesarrollada.iCveMinutaDesarrollada
                pca_minutadesarrolladasync.sCveNumeroUnidad = pca_minutadesarrollada.CveNumeroUnidad
                pca_minutadesarrolladasync.sCveDelegacion = pca_minutadesarrollada.CveDelegacion
                pca_minutadesarrolladasync.sCveEsquema = pca_minutadesarrollada.CveEsquema
                pca_minutadesarrolladasync.sCveLocalidad = pca_minutadesarrollada.CveLocalidad
                pca_minutadesarrolladasync.iNumeroMinuta = pca_minutadesarrollada.iNumeroMinuta
                pca_minutadesarrolladasync.iCveConcentradoRaciones = pca_minutadesarrollada.iCveConcentradoRaciones
                ' A date equal to Date.MinValue or Nothing is replaced with a fixed placeholder
                ' date parsed from a string. Because Or does not short-circuit, both comparisons
                ' are always evaluated. The local DTO itself is changed as well as the copy.
                If pca_minutadesarrollada.dFechaElaboracion = Date.MinValue Or pca_minutadesarrollada.dFechaElaboracion Is Nothing Then pca_minutadesarrollada.dFechaElaboracion = Convert.ToDateTime("01/01/1900")
                pca_minutadesarrolladasync.dFechaElaboracion = pca_minutadesarrollada.dFechaElaboracion
                If pca_minutadesarrollada.dFechaAplicacion = Date.MinValue Or pca_minutadesarrollada.dFechaAplicacion Is Nothing Then pca_minutadesarrollada.dFechaAplicacion = Convert.ToDateTime("01/01/1900")
                pca_minutadesarrolladasync.dFechaAplicacion = pca_minutadesarrollada.dFechaAplicacion
                pca_minutadesarrolladasync.bFrutaAsignada = pca_minutadesarrollada.bFrutaAsignada
                pca_minutadesarrolladasync.iCveOrdenCompra = pca_minutadesarrollada.iCveOrdenCompra
                ' The local iEstatusIntercambio value is copied into the sync field
                ' tiEstatusIntercambio.
                pca_minutadesarrolladasync.tiEstatusIntercambio = pca_minutadesarrollada.iEstatusIntercambio
                EnvioInformacion.Instancia.DatosPca_MinutaDesarrollada.Add(pca_minutadesarrolladasync)

            Next
            Return bReturn
        Catch exs As Exception
            Dim errorMessage = ""
            If exs.InnerException Is Nothing Then
                errorMessage = "Mensage: " & exs.Message & System.Environment.NewLine
            Else
                ' When an inner exception exists, its message is appended after a pipe, giving for
                ' example "Mensage: outer | inner", followed by the stack trace.
                errorMessage = "Mensage: " & exs.Message & " | " & exs.InnerException.Message & System.Environment.NewLine
            End If
            errorMessage &= "StackTrace: " & exs.StackTrace
            ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(errorMessage))
        End Try
    End Function

    ''' <summary>
    ''' Returns the server's reply list, or Nothing if the call itself threw before assigning it.
    ''' </summary>
    Private Function EnviarPca_MinutaDesarrollada() As List(Of BELDETOR.Dto.BDSIAGSync.Pca_MinutaDesarrolladaDtoSync)
        Dim bReturn As Boolean = False
        Dim listPca_MinutaDesarrollada As List(Of BELDETOR.Dto.BDSIAGSync.Pca_MinutaDesarrolladaDtoSync) = Nothing
        Dim webContext = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Minuta Desarrollada Pla.C.A.")
        Try
            listPca_MinutaDesarrollada = webContext.EnvioPca_MinutaDesarrollada()
            ' Any reply entry that carries a non-empty sMensaje is recorded as an exception,
            ' whether or not it was executed.
            Dim reponseAux = (From lis In listPca_MinutaDesarrollada Where lis.sMensaje.Length > 0 Select lis).ToList()
            For Each aux In reponseAux
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(aux.sMensaje))
            Next
        Catch ex As Exception
            ' Web failures are turned into readable validation messages by status. Every other
            ' exception is recorded only by its message.
            If TypeOf ex Is Net.WebException Then
                ObtieneError(DirectCast(ex, Net.WebException))
            Else
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
            End If
        End Try

        Return listPca_MinutaDesarrollada
    End Function

    ''' <summary>
    ''' For each reply entry the server executed, the local row is updated through the DAO's sync
    ''' update, and a failed update is recorded without stopping the loop. For each entry the server
    ''' did not execute, its sMensaje is recorded. The result is always True.
    ''' </summary>
    Private Function ActualizaStatusEnvioPca_MinutaDesarrollada(ByVal listPca_MinutaDesarrollada As List(Of BELDETOR.Dto.BDSIAGSync.Pca_MinutaDesarrolladaDtoSync)) As Boolean
        Dim bReturn As Boolean = True
        Dim Pca_MinutaDesarrolladadao = New BELDETOR.Dao.Pca_MinutaDesarrolladaDao(sqlConnection, sqlTransaction)
        For Each minutaDesarrolladaws In listPca_MinutaDesarrollada
            If minutaDesarrolladaws.bEjecutado Then
                Try
                    Pca_MinutaDesarrolladadao.UPDATE_PCA_MINUTA_DESARROLLADA_SYNC(ConvertToPca_MinutaDesarrolladaDto(minutaDesarrolladaws))
                Catch ex As Exception
                    ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(minutaDesarrolladaws.sMensaje))
            End If
        Next

        Return bReturn
    End Function

    ''' <summary>
    ''' Reverses the field mapping in GenerarListadoPca_MinutaDesarrollada, so a row survives the
    ''' round trip with the same values, including any placeholder dates substituted there.
    ''' </summary>
    Private Function ConvertToPca_MinutaDesarrolladaDto(ByVal dtows As BELDETOR.Dto.BDSIAGSync.Pca_MinutaDesarrolladaDtoSync) As BELDETOR.Dto.Pca_MinutaDesarrolladaDto
        Dim pca_minutadesarrolladaDto As New BELDETOR.Dto.Pca_MinutaDesarrolladaDto()

        pca_minutadesarrolladaDto.iCveMinutaDesarrollada = dtows.iCveMinutaDesarrollada
        pca_minutadesarrolladaDto.CveNumeroUnidad = dtows.sCveNumeroUnidad
        pca_minutadesarrolladaDto.CveDelegacion = dtows.sCveDelegacion
        pca_minutadesarrolladaDto.CveEsquema = dtows.sCveEsquema
        pca_minutadesarrolladaDto.CveLocalidad = dtows.sCveLocalidad
        pca_minutadesarrolladaDto.iNumeroMinuta = dtows.iNumeroMinuta
        pca_minutadesarrolladaDto.iCveConcentradoRaciones = dtows.iCveConcentradoRaciones
        pca_minutadesarrolladaDto.dFechaElaboracion = dtows.dFechaElaboracion
        pca_minutadesarrolladaDto.dFechaAplicacion = dtows.dFechaAplicacion
        pca_minutadesarrolladaDto.bFrutaAsignada = dtows.bFrutaAsignada
        pca_minutadesarrolladaDto.iCveOrdenCompra = dtows.iCveOrdenCompra
        pca_minutadesarrolladaDto.iEstatusIntercambio = dtows.tiEstatusIntercambio

        Return pca_minutadesarrolladaDto
    End Function

    ''' <summary>
    ''' Adds one Spanish message through AddValidationError, not ExceptionList, for each listed
    ''' status. A status not named in the cases adds nothing.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As Net.WebException)
        Select Case exWeb.Status
            Case Net.WebExceptionStatus.ConnectFailure
                AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
            Case Net.WebExceptionStatus.ConnectionClosed
                AddValidationError("La conexión se ha cerrado prematuramente.")
            Case Net.WebExceptionStatus.KeepAliveFailure
                AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
            Case Net.WebExceptionStatus.MessageLengthLimitExceeded
                AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
            Case Net.WebExceptionStatus.NameResolutionFailure
                AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
            Case Net.WebExceptionStatus.Pending
                AddValidationError("Está pendiente una solicitud asincrónica interna.")
            Case Net.WebExceptionStatus.PipelineFailure
                AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
            Case Net.WebExceptionStatus.ProtocolError
                AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
            Case Net.WebExceptionStatus.ProxyNameResolutionFailure
                AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
            Case Net.WebExceptionStatus.ReceiveFailure
                AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
            Case Net.WebExceptionStatus.RequestCanceled
                AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
            Case Net.WebExceptionStatus.SecureChannelFailure
                AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
            Case Net.WebExceptionStatus.SendFailure
                AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
            Case Net.WebExceptionStatus.ServerProtocolViolation
                AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
            Case Net.WebExceptionStatus.Success
                AddValidationError("No se ha encontrado ningún error.")
            Case Net.WebExceptionStatus.Timeout
                AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
            Case Net.WebExceptionStatus.TrustFailure
                AddValidationError("No se ha podido validar un certificado del servidor.")
            Case Net.WebExceptionStatus.UnknownError
                AddValidationError("Se ha producido una excepción de tipo desconocido. ")
        End Select
    End Sub

End Class
