' Reads the local Pca_ConcentradoRaciones rows that need syncing, sends them to the sync web
' service and marks the rows the server accepted. It then reports a per-table count summary.
' PerformOperation drives the steps in a fixed order: GenerarListado fills the shared
' EnvioInformacion singleton, EnviarPca_ConcentradoRaciones posts that list and gets back per-row
' results, and ActualizaStatusEnvio updates the accepted rows. After that, a ConteoTablasDto built
' from the caller's dto is sent. Failures are collected in the inherited ExceptionList or as
' validation errors instead of being thrown, so a sync run always returns True.
Imports BELDETOR.Command
Imports BELDETOR.Dao
Imports BELDETOR.Dto.BDSIAGSync
Imports System.Data.SqlClient
Imports IxdeVio.Web.Service.Proxy
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports IxdeVio.Web.Service
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports System.Windows.Forms
Imports Pca_ConcentradoRacionesDto = BELDETOR.Dto.Pca_ConcentradoRacionesDto

Public Class DataSynctbl_Pca_ConcentradoRacionesCmd
    Inherits AbstractCmd

    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label

    ''' <summary>
    ''' Supplied by the caller with the table name and local row count. PerformOperation fills in
    ''' the central count and status on this same instance, and RegresaDto hands it back.
    ''' </summary>
    Private dto As ConteoTablasDto

    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As ConteoTablasDto)
        Me.strServer = AddressServBELDETORSync
        Me.prgBarSync = barra
        Me.dto = dto
        Me.bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSynctbl_Pca_ConcentradoRacionesCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Carries progress text for the caller's UI. An empty string is raised when the run ends.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)

    Public Event MandaMensaje As Mensaje

    Protected Overrides Function PerformOperation() As Boolean

        Dim resultado As Boolean = True

        ' EnvioInformacion is a singleton, so the progress bar, URL and data lists set here are
        ' the ones every proxy call below reads.
        Dim proxy As EnvioInformacion = EnvioInformacion.Instancia
        proxy.PrgBarSync = prgBarSync
        proxy.UrlServer = Me.strServer

        ' Must run before the Count check below, because it rebuilds the proxy list that
        ' EnviarPca_ConcentradoRaciones sends.
        Me.GenerarListadoPca_ConcentradoRaciones()

        If EnvioInformacion.Instancia.DatosPca_ConcentradoRaciones.Count > 0 Then
            Dim lstPca_ConcentradoRaciones = Me.EnviarPca_ConcentradoRaciones()
            Me.ActualizaStatusEnvioPca_ConcentradoRaciones(lstPca_ConcentradoRaciones)
            ' The central count is the number of rows the server accepted.
            Me.dto.iNumeroRegistrosCentral = lstPca_ConcentradoRaciones.Where(Function(lis) lis.bEjecutado).Count()
            ' True when the server returned any rows, whether or not they were accepted. For
            ' example, if 3 rows are sent and 2 come back with bEjecutado, the central count is 2
            ' and the status is True. If the send failed, the list is empty, so the count is 0 and
            ' the status is False. With no local rows, both values keep what the caller passed in.
            Me.dto.bEstatus = (lstPca_ConcentradoRaciones.Count > 0)
        End If

        ' Cleared so that only this table's summary is posted, even though the singleton may still
        ' hold entries from an earlier command.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()

        Dim dtoWS As wsBeldetorSyncSmartClient.ConteoTablasDto = New wsBeldetorSyncSmartClient.ConteoTablasDto()
        dtoWS.NombreTable = Me.dto.sNombreTabla
        dtoWS.NumeroRegistros = Me.dto.iNumeroRegistros
        dtoWS.NumeroRegistrosCentral = Me.dto.iNumeroRegistrosCentral
        dtoWS.Estatus = Me.dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(dtoWS)

        If EnvioInformacion.Instancia.DatosConteoTablas.Count() > 0 Then
            proxy.EnvioConteoTablas()
        End If

        ' Clears the progress message shown by the caller.
        RaiseEvent MandaMensaje("")

        Return resultado
    End Function

    ''' <summary>
    ''' Regresa DTO
    ''' </summary>
    ''' <returns></returns>
    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

    Private Function GenerarListadoPca_ConcentradoRaciones() As Boolean

        Dim resultado As Boolean = True
        Dim daoPca_ConcentradoRaciones As Pca_ConcentradoRacionesDao
        Dim dtoPca_ConcentradoRaciones As Pca_ConcentradoRacionesDto = New Pca_ConcentradoRacionesDto()
        Dim listdtoPca_ConcentradoRaciones As List(Of Pca_ConcentradoRacionesDto)

        Try

            ' Uses the connection and transaction inherited from AbstractCmd.
            daoPca_ConcentradoRaciones = New Pca_ConcentradoRacionesDao(sqlConnection, sqlTransaction)

            listdtoPca_ConcentradoRaciones = daoPca_ConcentradoRaciones.SEARCH_PCA_CONCENTRADO_RACIONES_SYNC()

            ' Emptied before filling so rows left in the singleton from a previous run are not
            ' resent.
            EnvioInformacion.Instancia.DatosPca_ConcentradoRaciones.Clear()

            For Each dtoLinq As Pca_ConcentradoRacionesDto In listdtoPca_ConcentradoRaciones
                Dim dtoWS As Pca_ConcentradoRacionesDtoSync = New Pca_ConcentradoRacionesDtoSync()
                dtoWS.iCveConcentradoRaciones = dtoLinq.iCveConcentradoRaciones
                dtoWS.sCveNumeroUnidad = dtoLinq.CveNumeroUnidad
                dtoWS.sCveDelegacion = dtoLinq.CveDelegacion
                dtoWS.sCveEsquema = dtoLinq.CveEsquema
                dtoWS.sCveLocalidad = dtoLinq.CveLocalidad
                dtoWS.dFechaCreacion = dtoLinq.dFechaCreacion
                dtoWS.dFechaInicio = dtoLinq.dFechaInicio
                dtoWS.dFechaFin = dtoLinq.dFechaFin
                ' Value on these nullable flags throws when the column is null. The exception
                ' lands in the Catch, and rows added before it stay in the list and are still
                ' sent.
                dtoWS.bPlaneado = dtoLinq.bPlaneado.Value
                dtoWS.bAutomatico = dtoLinq.bAutomatico.Value

                EnvioInformacion.Instancia.DatosPca_ConcentradoRaciones.Add(dtoWS)
            Next

            Return resultado

        Catch exs As Exception
            ' Builds "Mensage: outer | inner" plus the stack trace, so the inner cause is kept
            ' when there is one.
            Dim message As String = Nothing

            If (exs.InnerException Is Nothing) Then
                message = "Mensage: " & exs.Message + Environment.NewLine
            Else
                message = "Mensage: " & exs.Message & " | " & exs.InnerException.Message + Environment.NewLine
            End If
            message = message & "StackTrace: " + exs.StackTrace
            Me.ExceptionList.Add(New AbstractException(message))
        End Try

    End Function

    Private Function EnviarPca_ConcentradoRaciones() As List(Of Pca_ConcentradoRacionesDtoSync)
        Dim listPca_ConcentradoRaciones As New List(Of Pca_ConcentradoRacionesDtoSync)()
        Dim proxy As EnvioInformacion = EnvioInformacion.Instancia
        Dim resp As Boolean = False

        ' Shown before the blocking web call so the user sees which table is being sent.
        RaiseEvent MandaMensaje("Enviando Información de Concentrado de Raciones Pla.C.A.")
        Try
            listPca_ConcentradoRaciones = proxy.EnvioPca_ConcentradoRaciones()
            ' Rows carrying a non-empty sMensaje are recorded as errors. A row that has a message
            ' and also bEjecutado False adds its message here and again in ActualizaStatusEnvio.
            Dim listWS = listPca_ConcentradoRaciones.Where(Function(lis) lis.sMensaje.Length > 0).Select(Function(lis) lis).ToList()
            For Each item In listWS
                MyBase.ExceptionList.Add(New AbstractException(item.sMensaje))
            Next
        Catch exo As Exception
            ' Network failures are translated into readable validation errors by ObtieneError. Any
            ' other exception is recorded with its message only.
            If TypeOf exo Is System.Net.WebException Then
                ObtieneError(DirectCast(exo, System.Net.WebException))
            Else
                MyBase.ExceptionList.Add(New AbstractException(exo.Message))
            End If
        End Try

        ' On failure this is still the empty list created at the top, so callers never receive
        ' Nothing from this method.
        Return listPca_ConcentradoRaciones
    End Function

    ''' <summary>
    ''' Writes the sync status back only for rows the server executed. A row whose update fails is
    ''' recorded and the loop moves on to the next row. Rejected rows add their server message
    ''' instead.
    ''' </summary>
    Private Function ActualizaStatusEnvioPca_ConcentradoRaciones(ByVal listPca_ConcentradoRaciones As List(Of Pca_ConcentradoRacionesDtoSync)) As Boolean

        Dim resultado As Boolean = True
        Dim dao As Pca_ConcentradoRacionesDao = New Pca_ConcentradoRacionesDao(sqlConnection, sqlTransaction)

        For Each dtoWS As Pca_ConcentradoRacionesDtoSync In listPca_ConcentradoRaciones
            If dtoWS.bEjecutado Then
                Try
                    dao.UPDATE_PCA_CONCENTRADO_RACIONES_SYNC(ConvertToPca_ConcentradoRacionesDto(dtoWS))
                Catch exs As Exception
                    MyBase.ExceptionList.Add(New AbstractException(exs.Message))
                End Try
            Else
                MyBase.ExceptionList.Add(New AbstractException(dtoWS.sMensaje))
            End If
        Next

        Return resultado
    End Function

    ''' <summary>
    ''' Reverses the field mapping done in GenerarListado, so the DAO update receives the same keys
    ''' and dates that were read.
    ''' </summary>
    Private Function ConvertToPca_ConcentradoRacionesDto(ByVal dtows As Pca_ConcentradoRacionesDtoSync) As Pca_ConcentradoRacionesDto
        Dim dtoHost As New Pca_ConcentradoRacionesDto()
        dtoHost.iCveConcentradoRaciones = dtows.iCveConcentradoRaciones
        dtoHost.CveNumeroUnidad = dtows.sCveNumeroUnidad
        dtoHost.CveDelegacion = dtows.sCveDelegacion
        dtoHost.CveEsquema = dtows.sCveEsquema
        dtoHost.CveLocalidad = dtows.sCveLocalidad
        dtoHost.dFechaCreacion = dtows.dFechaCreacion
        dtoHost.dFechaInicio = dtows.dFechaInicio
        dtoHost.dFechaFin = dtows.dFechaFin
        dtoHost.bPlaneado = dtows.bPlaneado
        dtoHost.bAutomatico = dtows.bAutomatico
        Return dtoHost
    End Function

    ''' <summary>
    ''' Turns the WebException status into a Spanish message through AddValidationError. Any status
    ''' not listed adds nothing.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As System.Net.WebException)
        Select Case exWeb.Status
            Case System.Net.WebExceptionStatus.ConnectFailure
                Me.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
                Exit Select
            Case System.Net.WebExceptionStatus.ConnectionClosed
                Me.AddValidationError("La conexión se ha cerrado prematuramente.")
                Exit Select
            Case System.Net.WebExceptionStatus.KeepAliveFailure
                Me.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
                Exit Select
            Case System.Net.WebExceptionStatus.MessageLengthLimitExceeded
                Me.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
                Exit Select
            Case System.Net.WebExceptionStatus.NameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
                Exit Select
            Case System.Net.WebExceptionStatus.Pending
                Me.AddValidationError("Está pendiente una solicitud asincrónica interna.")
                Exit Select
            Case System.Net.WebExceptionStatus.PipelineFailure
                Me.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
                Exit Select
            Case System.Net.WebExceptionStatus.ProtocolError
                Me.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
                Exit Select
            Case System.Net.WebExceptionStatus.ProxyNameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
                Exit Select
            Case System.Net.WebExceptionStatus.ReceiveFailure
                Me.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
                Exit Select
            Case System.Net.WebExceptionStatus.RequestCanceled
                Me.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
                Exit Select
            Case System.Net.WebExceptionStatus.SecureChannelFailure
                Me.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
                Exit Select
            Case System.Net.WebExceptionStatus.SendFailure
                Me.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
                Exit Select
            Case System.Net.WebExceptionStatus.ServerProtocolViolation
                Me.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
                Exit Select
            Case System.Net.WebExceptionStatus.Success
                Me.AddValidationError("No se ha encontrado ningún error.")
                Exit Select
            Case System.Net.WebExceptionStatus.Timeout
                Me.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
                Exit Select
            Case System.Net.WebExceptionStatus.TrustFailure
                Me.AddValidationError("No se ha podido validar un certificado del servidor.")
                Exit Select
            Case System.Net.WebExceptionStatus.UnknownError
                Me.AddValidationError("Se ha producido una excepción de tipo desconocido. ")
                Exit Select
        End Select

    End Sub

End Class
