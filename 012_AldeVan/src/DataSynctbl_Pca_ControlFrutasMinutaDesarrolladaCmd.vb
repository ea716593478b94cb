' Reads one table's pending rows through a DAO, sends them to a synchronization server, and marks
' the accepted rows locally. PerformOperation fixes the order: first load the rows into the shared
' EnvioInformacion.Instancia singleton, then send them, then update local status from each
' returned item, then send a per-table count summary through the same singleton. Each step clears
' the singleton collection it fills, so only this table's data goes out. The helper methods record
' most failures in ExceptionList or as validation errors. The caller reads the ConteoTablasDto it
' passed in back through RegresaDto.
#Region "Referencias"
Imports System.Net
Imports System.Windows.Forms
Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports BELDETOR.Dto.BDSIAGSync
Imports BELDETOR.Framework.Exceptions
Imports IxdeVio.Web.Service
Imports Pca_ControlFrutasMinutaDesarrolladaDto = BELDETOR.Dto.Pca_ControlFrutasMinutaDesarrolladaDto
#End Region

''' <summary>
''' A command run through the AbstractCmd base, which supplies sqlConnection, sqlTransaction,
''' ExceptionList and AddValidationError used below.
''' </summary>
Public Class DataSynctbl_Pca_ControlFrutasMinutaDesarrolladaCmd
    Inherits BELDETOR.Command.AbstractCmd

#Region "Declaraciones"

    ''' <summary>
    ''' Server address copied into the singleton's UrlServer before any send.
    ''' </summary>
    Dim strServer As String
    ''' <summary>
    ''' Passed to the DAO search as its filter, and also decides dto.bEstatus after a send.
    ''' </summary>
    Dim estatus As Integer
    Dim prgBarSync As ProgressBar
    Dim lblMsgAvance As Label
    ''' <summary>
    ''' Caller-supplied counts object: PerformOperation fills iNumeroRegistrosCentral and bEstatus,
    ''' then sends its values to the server.
    ''' </summary>
    Dim dto As ConteoTablasDto

#End Region

#Region "Eventos"
    ''' <summary>
    ''' Progress text for the UI: raised with a label before sending rows and with an empty string
    ''' when PerformOperation finishes.
    ''' </summary>
    Public Delegate Sub Mensaje(mensaje As String)
    Public Event MandaMensaje As Mensaje
#End Region

#Region "Constructores"

    Public Sub New(AddressServBELDETORSync As String, _
                    barra As ProgressBar, _
                    dto As ConteoTablasDto, estatus As Integer)

        Me.estatus = estatus
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        Me.bIsEncrypted = True

    End Sub

#End Region

#Region "Metodos"
    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSynctbl_Pca_ControlFrutasMinutaDesarrolladaCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Always returns True; errors surface only through ExceptionList and validation errors, so
    ''' callers must inspect those.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim bRecepcion As Boolean = True

        Dim EnvioInfServ As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia
        EnvioInfServ.PrgBarSync = prgBarSync
        EnvioInfServ.UrlServer = strServer
        ' The Boolean result is ignored, and the Count check below decides whether anything is
        ' sent.
        GenerarListadoPca_ControlFrutasMinutaDesarrollada()
        Dim lidtoPca_ControlFrutasMinutaDesarrollada As List(Of BELDETOR.Dto.BDSIAGSync.Pca_ControlFrutasMinutaDesarrolladaDtoSync)


        ' With no pending rows, sending and status updates are skipped, and dto keeps whatever
        ' iNumeroRegistrosCentral and bEstatus the caller gave it.
        If Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_ControlFrutasMinutaDesarrollada.Count > 0 Then
            lidtoPca_ControlFrutasMinutaDesarrollada = EnviarPca_ControlFrutasMinutaDesarrollada()
            ActualizaStatusEnvioPca_ControlFrutasMinutaDesarrollada(lidtoPca_ControlFrutasMinutaDesarrollada)

            ' Takes the number of rows the server accepted.
            dto.iNumeroRegistrosCentral = lidtoPca_ControlFrutasMinutaDesarrollada.Where(Function(lis) lis.bEjecutado).Count()
            ' Example: estatus 1 gives bEstatus False; 0 or 2 gives True. This is set only when
            ' rows were sent.
            If estatus = 1 Then
                dto.bEstatus = False
            Else
                dto.bEstatus = True
            End If
        End If

        ' Clears any earlier summaries so the count request carries only this table's entry.
        Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()

        ' Copies the local counts into the web-service client's own ConteoTablasDto type, field by
        ' field.
        Dim dtoServTabs As New wsBeldetorSyncSmartClient.ConteoTablasDto()
        dtoServTabs.NombreTable = dto.sNombreTabla
        dtoServTabs.NumeroRegistros = dto.iNumeroRegistros
        dtoServTabs.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        dtoServTabs.Estatus = dto.bEstatus
        Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(dtoServTabs)
        Dim lstConteoTablas As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto)


        ' After the Clear and Add above, Count is always 1, so the summary is always sent.
        If Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            lstConteoTablas = EnvioInfServ.EnvioConteoTablas()
        End If

        RaiseEvent MandaMensaje("")
        Return bRecepcion
    End Function

    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

    ''' <summary>
    ''' Fills the singleton's row list from the DAO search for estatus. Returns True on success; on
    ''' any exception it logs message and stack trace and returns False.
    ''' </summary>
    Private Function GenerarListadoPca_ControlFrutasMinutaDesarrollada() As Boolean

        Dim blnGeneraInf As Boolean = True
        Dim daoPca_ControlFrutasMinutaDesarrollada As Pca_ControlFrutasMinutaDesarrolladaDao
        Dim dtoPca_ControlFrutasMinutaDesarrollada As New Pca_ControlFrutasMinutaDesarrolladaDto()

        Try

            'objeto Dao
            daoPca_ControlFrutasMinutaDesarrollada = New Pca_ControlFrutasMinutaDesarrolladaDao(sqlConnection, sqlTransaction)

            'ejecuta el metodo del DAO
            Dim listaPca_ControlFrutasMinutaDesarrollada As List(Of Pca_ControlFrutasMinutaDesarrolladaDto) = _
                        daoPca_ControlFrutasMinutaDesarrollada.SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC_ENV(estatus)

            Dim controlFrutasSync As BDSIAGSync.Pca_ControlFrutasMinutaDesarrolladaDtoSync = Nothing

            ' Cleared after the search succeeds, so rows from an earlier run are not resent.
            Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_ControlFrutasMinutaDesarrollada.Clear()

            For Each PCA As Pca_ControlFrutasMinutaDesarrolladaDto In listaPca_ControlFrutasMinutaDesarrollada


                ' A fresh object per row. Field names gain an s prefix for strings, and
                ' dProporcion becomes nProporcion; ConvertToPca_ControlFrutasMinutaDesarrolladaDto
                ' reverses this mapping.
                controlFrutasSync = New BDSIAGSync.Pca_ControlFrutasMinutaDesarrolladaDtoSync()

                controlFrutasSync.iCveControlFrutasMinutaDesarrollada = PCA.iCveControlFrutasMinutaDesarrollada
                controlFrutasSync.sCveNumeroUnidad = PCA.CveNumeroUnidad
                controlFrutasSync.sCveDelegacion = PCA.CveDelegacion
                controlFrutasSync.sCveEsquema = PCA.CveEsquema
                controlFrutasSync.sCveLocalidad = PCA.CveLocalidad
                controlFrutasSync.iCveMinutaDesarrollada_Detalle = PCA.iCveMinutaDesarrollada_Detalle
                controlFrutasSync.iCveCatFrutas = PCA.iCveCatFrutas
                controlFrutasSync.nProporcion = PCA.dProporcion
                Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_ControlFrutasMinutaDesarrollada.Add(controlFrutasSync)
            Next

            Return blnGeneraInf

        Catch ex As Exception
            Dim strMensajeExcepcion As String
            ' Adds the inner exception's message after a " | " when there is one, so the root
            ' cause appears in the logged text.
            If ex.InnerException Is Nothing Then
                strMensajeExcepcion = "Mensage: " & ex.Message & Environment.NewLine
            Else
                strMensajeExcepcion = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If
            strMensajeExcepcion += "StackTrace: " & ex.StackTrace
            ExceptionList.Add(New AbstractException(strMensajeExcepcion))
            ' Jumps to the label that returns False, the same result the Catch would reach by
            ' falling through.
            GoTo FuncionSalida
        End Try
FuncionSalida:

        Return False
    End Function

    ''' <summary>
    ''' Sends the singleton's rows and returns the server's per-row results. Every result carrying a
    ''' non-empty sMensaje is also logged. If the call throws, the empty list created below is
    ''' returned, so the caller updates nothing and counts zero accepted rows.
    ''' </summary>
    Private Function EnviarPca_ControlFrutasMinutaDesarrollada() As List(Of BELDETOR.Dto.BDSIAGSync.Pca_ControlFrutasMinutaDesarrolladaDtoSync)

        Dim lstResultadoEnvio = False

        Dim ListEnvioPca_ControlFrutasMinutaDesarrollada As New List(Of BELDETOR.Dto.BDSIAGSync.Pca_ControlFrutasMinutaDesarrolladaDtoSync)

        Dim EnvioInfServer As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia

        RaiseEvent MandaMensaje("Enviando Información de Control Frutas Minuta Desarrollada Pla.C.A.")

        Dim Lista As List(Of BDSIAGSync.Pca_ControlFrutasMinutaDesarrolladaDtoSync)

        Try
            ListEnvioPca_ControlFrutasMinutaDesarrollada = EnvioInfServer.EnvioPca_ControlFrutasMinutaDesarrollada()

            ' Keeps only results whose server message is non-empty.
            Lista = ListEnvioPca_ControlFrutasMinutaDesarrollada. _
          Where(Function(lis) lis.sMensaje.Length > 0). _
          Select(Function(lis) lis).ToList()

            ' This loop variable hides the class field dto inside the loop only.
            For Each dto As BDSIAGSync.Pca_ControlFrutasMinutaDesarrolladaDtoSync In Lista
                ExceptionList.Add(New AbstractException(dto.sMensaje))
            Next

        Catch ex As WebException
            ' Connection-level failures become readable validation errors chosen by
            ' WebException.Status; any other exception is logged with its raw message.
            ObtieneError(ex)
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try

        Return ListEnvioPca_ControlFrutasMinutaDesarrollada
    End Function

    ''' <summary>
    ''' For each returned row, bEjecutado selects the path. Accepted rows are converted back and
    ''' updated locally through the DAO; rejected rows log the server's message. Always returns
    ''' True.
    ''' </summary>
    Private Function ActualizaStatusEnvioPca_ControlFrutasMinutaDesarrollada(listPca_ControlFrutasMinutaDesarrollada As List(Of BELDETOR.Dto.BDSIAGSync.Pca_ControlFrutasMinutaDesarrolladaDtoSync)) As Boolean

        Dim blnTransaccion As Boolean = True
        Dim daoPca_ControlFrutasMinutaDesarrollada As New Pca_ControlFrutasMinutaDesarrolladaDao(sqlConnection, sqlTransaction)

        For Each resul As BDSIAGSync.Pca_ControlFrutasMinutaDesarrolladaDtoSync In listPca_ControlFrutasMinutaDesarrollada

            If resul.bEjecutado Then
                ' The try wraps each row, so one failed update is logged and the remaining rows
                ' are still processed.
                Try
                    daoPca_ControlFrutasMinutaDesarrollada.UPDATE_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC(ConvertToPca_ControlFrutasMinutaDesarrolladaDto(resul))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try

            Else
                ExceptionList.Add(New AbstractException(resul.sMensaje))
            End If

        Next

        Return blnTransaccion
    End Function

    ''' <summary>
    ''' Builds the local DTO from a server result so the DAO update can identify the row by its
    ''' keys.
    ''' </summary>
    Private Function ConvertToPca_ControlFrutasMinutaDesarrolladaDto(dtows As BDSIAGSync.Pca_ControlFrutasMinutaDesarrolladaDtoSync) As Pca_ControlFrutasMinutaDesarrolladaDto
        Dim dto As New Pca_ControlFrutasMinutaDesarrolladaDto

        dto.iCveControlFrutasMinutaDesarrollada = dtows.iCveControlFrutasMinutaDesarrollada
        dto.CveNumeroUnidad = dtows.sCveNumeroUnidad
        dto.CveDelegacion = dtows.sCveDelegacion
        dto.CveEsquema = dtows.sCveEsquema
        dto.CveLocalidad = dtows.sCveLocalidad
        dto.iCveMinutaDesarrollada_Detalle = dtows.iCveMinutaDesarrollada_Detalle
        dto.iCveCatFrutas = dtows.iCveCatFrutas
        dto.dProporcion = dtows.nProporcion

        Return dto
    End Function

    ''' <summary>
    ''' Turns the WebException status into a Spanish validation message. A status not listed in the
    ''' Select Case adds no message.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As WebException)
        Select Case (exWeb.Status())
            Case WebExceptionStatus.ConnectFailure : AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
            Case WebExceptionStatus.ConnectionClosed : AddValidationError("La conexión se ha cerrado prematuramente.")
            Case WebExceptionStatus.KeepAliveFailure : AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
            Case WebExceptionStatus.MessageLengthLimitExceeded : AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
            Case WebExceptionStatus.NameResolutionFailure : AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
            Case WebExceptionStatus.Pending : AddValidationError("Está pendiente una solicitud asincrónica interna.")
            Case WebExceptionStatus.PipelineFailure : AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
            Case WebExceptionStatus.ProtocolError : AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
            Case WebExceptionStatus.ProxyNameResolutionFailure : AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
            Case WebExceptionStatus.ReceiveFailure : AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
            Case WebExceptionStatus.RequestCanceled : AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
            Case WebExceptionStatus.SecureChannelFailure : AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
            Case WebExceptionStatus.SendFailure : AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
            Case WebExceptionStatus.ServerProtocolViolation : AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
            Case WebExceptionStatus.Success : AddValidationError("No se ha encontrado ningún error.")
            Case WebExceptionStatus.Timeout : AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
            Case WebExceptionStatus.TrustFailure : AddValidationError("No se ha podido validar un certificado del servidor.")
            Case WebExceptionStatus.UnknownError : AddValidationError("Se ha producido una excepción de tipo desconocido. ")
        End Select
    End Sub
#End Region

End Class
