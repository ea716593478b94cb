' Pushes purchase-order rows that the local database selects for sync to a central web service,
' records the outcome, then sends a per-table row count. PerformOperation drives the run.
' GenerarListadoPca_OrdenCompra loads rows through the DAO and stages them as sync DTOs in the
' shared EnvioInformacion singleton. EnviarPca_OrdenCompra sends that staged list, and
' ActualizaStatusEnvioPca_OrdenCompra updates each accepted row locally. Results go into the
' ConteoTablasDto given to the constructor, which is then sent as a table-count record and handed
' back by RegresaDto, while failures are collected in ExceptionList or as validation errors rather
' than thrown.
Imports BELDETOR.Command
Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports BELDETOR.Framework.Exceptions
Imports IxdeVio.Web.Service
Imports System.Linq
Imports System.Net
Imports IxdeVio.Web.Service.Proxy
Imports BELDETOR.Dto.BDSIAGSync
Imports Pca_OrdenCompraDto = BELDETOR.Dto.Pca_OrdenCompraDto

Public Class DataSynctbl_Pca_OrdenCompraCmd

    Inherits AbstractCmd
    ''' <summary>
    ''' Base URL of the sync service, copied into EnvioInformacion.UrlServer at the start of each
    ''' run.
    ''' </summary>
    Private strServer As String
    ''' <summary>
    ''' Progress bar handed to the shared sender's PrgBarSync property before any send.
    ''' </summary>
    Private prgBarSync As System.Windows.Forms.ProgressBar
    Private lblMsgAvance As System.Windows.Forms.Label
	''' <summary>
	''' Table-count record owned by the caller; PerformOperation overwrites its central count and
	''' status only when rows were staged, and RegresaDto returns this same instance.
	''' </summary>
	Private dto As BELDETOR.Dto.ConteoTablasDto
    ''' <summary>
    ''' MandaMensaje listeners get a progress text just before the order send and an empty string
    ''' when PerformOperation finishes.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)
    Public Event MandaMensaje As Mensaje

    Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As System.Windows.Forms.ProgressBar, ByVal dto As BELDETOR.Dto.ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        Me.bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSynctbl_Pca_OrdenCompraCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean

        Return True
    End Function

    Protected Overrides Function PerformOperation() As Boolean
		
        ' Stays True throughout, so the outcome of a run is found only in ExceptionList, the
        ' validation errors and dto.
        Dim boRes As Boolean = True
        '------- Primera se realiza la Sincronizacion de Pca_OrdenCompra. ----------
        Dim objEInformacion As IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion
        objEInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia

        
        ' The shared sender is configured with this run's progress bar and server URL before any
        ' send call is made.
        objEInformacion.PrgBarSync = Me.prgBarSync
        objEInformacion.UrlServer = Me.strServer
        ' The staging list lives on a singleton, so it is emptied before generation to keep items
        ' from an earlier run out of this send.
        IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_OrdenCompra.Clear()
        GenerarListadoPca_OrdenCompra()
        Dim exitosDto As List(Of Pca_OrdenCompraDtoSync)
		
        ' Sending and local updates happen only when the DAO produced rows; with nothing staged,
        ' dto keeps the values the caller set and the count report below carries those.
        If IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_OrdenCompra.Count > 0 Then
            exitosDto = EnviarPca_OrdenCompra()
            ActualizaStatusEnvioPca_OrdenCompra(exitosDto)
			
            ' The central count is the number of rows the server accepted.
            dto.iNumeroRegistrosCentral = exitosDto.Where(Function(lis) lis.bEjecutado).Count()
            ' Status only says whether the server returned any items. Example: 5 returned with 3
            ' flagged bEjecutado gives a central count of 3 and bEstatus True; a failed send
            ' returns an empty list, giving 0 and False.
            dto.bEstatus = (exitosDto.Count > 0)
        End If

       
        ' The count report is rebuilt on every run and holds exactly one element, describing this
        ' table.
        IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim elemConteoTablas As New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto

		
        elemConteoTablas.NombreTable = Me.dto.sNombreTabla
        elemConteoTablas.NumeroRegistros = Me.dto.iNumeroRegistros
        elemConteoTablas.NumeroRegistrosCentral = Me.dto.iNumeroRegistrosCentral
        elemConteoTablas.Estatus = Me.dto.bEstatus
        IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(elemConteoTablas)
        Dim respuestaConteo As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto)
        If IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            respuestaConteo = objEInformacion.EnvioConteoTablas
        End If
        ' The empty message marks the end of the run for MandaMensaje listeners.
        RaiseEvent MandaMensaje("")
		
        Return boRes

    End Function
	
	''' <summary>
	''' Returns the instance passed to the constructor, carrying the central count and status
	''' written by PerformOperation.
	''' </summary>
	Public Function RegresaDto() As BELDETOR.Dto.ConteoTablasDto
		Return dto
	End Function
	


#Region "Pca_OrdenCompra"
    ''' <summary>
    ''' Genera el listado de Pca_OrdenCompra a Enviar al Servidor
    ''' </summary>
    Private Function GenerarListadoPca_OrdenCompra() As Boolean
        Dim boRes As Boolean = True
        Dim dao As Pca_OrdenCompraDao
        Dim objDto As New Pca_OrdenCompraDto
		
        Try
            ' The DAO works on the command's own connection and transaction.
            dao = New Pca_OrdenCompraDao(Me.sqlConnection, Me.sqlTransaction)
            Dim listado As List(Of Pca_OrdenCompraDto)
			
            ' SEARCH_PCA_ORDEN_COMPRA_SYNC supplies the rows to send; each is copied field by
            ' field into a Pca_OrdenCompraDtoSync, the type the sender's staging list holds.
            listado = dao.SEARCH_PCA_ORDEN_COMPRA_SYNC
			
            ' Clearing here as well means the staging list holds only this query's rows, whatever
            ' the caller did before.
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_OrdenCompra.Clear()
			
            Dim item As Pca_OrdenCompraDtoSync
            ' The loop variable dto shadows the field of the same name; inside the loop dto is the
            ' DAO row, not the count record.
            For Each dto As Pca_OrdenCompraDto In listado
                item = New Pca_OrdenCompraDtoSync
                item.iCveOrdenCompra = dto.iCveOrdenCompra
                item.sCveNumeroUnidad = dto.CveNumeroUnidad
                item.sCveDelegacion = dto.CveDelegacion
                item.sCveEsquema = dto.CveEsquema
                item.sCveLocalidad = dto.CveLocalidad
                item.dFechaElaboracion = dto.dFechaElaboracion
                item.dFechaSurtido = dto.dFechaSurtido
                item.iCveOpcionSurtido = dto.iCveOpcionSurtido
                item.bOrdenCerrada = dto.bOrdenCerrada
                IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPca_OrdenCompra.Add(item)
            Next
            Return boRes
        Catch ex As Exception
            ' A failure is logged with its inner message and stack trace in ExceptionList instead
            ' of being thrown; items added before the failure stay staged and PerformOperation
            ' still sends them.
            Dim msg As String
            If ex.InnerException Is Nothing Then
                msg = "Mensage: " & ex.Message & System.Environment.NewLine
			
            Else
                msg = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & System.Environment.NewLine
			
            End If
            msg = msg & "StackTrace: " & ex.StackTrace
	
            Me.ExceptionList.Add(New AbstractException(msg))
        End Try
    End Function
	
    ''' <summary>
    ''' Envia Pca_OrdenCompra al Servidor
    ''' </summary>
    ''' <remarks>Se actualiza el estatus de Pca_OrdenCompra</remarks>
    Private Function EnviarPca_OrdenCompra() As List(Of Pca_OrdenCompraDtoSync)
        Dim boRes As Boolean = False
        ' Starts as an empty list so that a failed send still gives PerformOperation an empty
        ' result to count and iterate.
        Dim listPca_OrdenCompra As New List(Of Pca_OrdenCompraDtoSync)
        Dim objEInformacion As IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion
        objEInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Orden de Compra Pla.C.A.")
        Try
            ' EnvioPca_OrdenCompra sends the staged list and returns the server's per-item
            ' results, each carrying bEjecutado and sMensaje.
            listPca_OrdenCompra = objEInformacion.EnvioPca_OrdenCompra
            ' Every returned item with a non-empty sMensaje is logged as an exception, whether or
            ' not it was executed.
            Dim listPca_OrdenCompraWS As List(Of Pca_OrdenCompraDtoSync) = (From lis In listPca_OrdenCompra
                                                             Where lis.sMensaje.Length > 0
                                                             Select lis).ToList()
            For Each itemWS As Pca_OrdenCompraDtoSync In listPca_OrdenCompraWS
                Me.ExceptionList.Add(New AbstractException(itemWS.sMensaje))
            Next
        Catch exWeb As Exception
            ' A WebException becomes a readable validation error through ObtieneError; any other
            ' failure goes to ExceptionList with just its message.
            If TypeOf exWeb Is WebException Then
                Me.ObtieneError(DirectCast(exWeb, WebException))
            Else
                Me.ExceptionList.Add(New AbstractException(exWeb.Message))
            End If
        End Try
        Return listPca_OrdenCompra
    End Function
	
	

    ''' <summary>
    ''' Actualiza el Status de envio de Pca_OrdenCompra
    ''' </summary>
    ''' <param name="listPca_OrdenCompra">listado de Pca_OrdenCompra enviados</param>
    ''' <remarks>Update a la columna de seStatus a True</remarks>
    Private Function ActualizaStatusEnvioPca_OrdenCompra(ByVal listPca_OrdenCompra As List(Of Pca_OrdenCompraDtoSync)) As Boolean
        Dim boRes As Boolean = True
        Dim dao As New Pca_OrdenCompraDao(Me.sqlConnection, Me.sqlTransaction)
		
        ' Only items flagged bEjecutado are written back locally, each converted to the DAO's DTO
        ' and updated in its own Try, so one failed update does not stop the rest; unexecuted
        ' items log their server message.
        For Each dto As Pca_OrdenCompraDtoSync In listPca_OrdenCompra
            If dto.bEjecutado Then
                Try
                    dao.UPDATE_PCA_ORDEN_COMPRA_SYNC(ConvertToPca_OrdenCompraDto(dto))
                Catch ex As Exception
                    Me.ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                Me.ExceptionList.Add(New AbstractException(dto.sMensaje))
            End If
			
        Next
        Return boRes
    End Function

    ''' <summary>
    ''' Reverse of the mapping in GenerarListadoPca_OrdenCompra, copying the same nine fields back
    ''' to the local DTO for the DAO update; a field added to one mapping must be added to the
    ''' other.
    ''' </summary>
    Private Function ConvertToPca_OrdenCompraDto(ByVal dtows As BELDETOR.Dto.BDSIAGSync.Pca_OrdenCompraDtoSync) As BELDETOR.Dto.Pca_OrdenCompraDto
        Dim objDto As New Pca_OrdenCompraDto

        objDto.iCveOrdenCompra = dtows.iCveOrdenCompra
        objDto.CveNumeroUnidad = dtows.sCveNumeroUnidad
        objDto.CveDelegacion = dtows.sCveDelegacion
        objDto.CveEsquema = dtows.sCveEsquema
        objDto.CveLocalidad = dtows.sCveLocalidad
        objDto.dFechaElaboracion = dtows.dFechaElaboracion
        objDto.dFechaSurtido = dtows.dFechaSurtido
        objDto.iCveOpcionSurtido = dtows.iCveOpcionSurtido
        objDto.bOrdenCerrada = dtows.bOrdenCerrada
        Return objDto
    End Function
#End Region
	


#Region "Metodos Privados"

    ''' <summary>
    ''' Turns a WebException status into a Spanish message through AddValidationError; statuses not
    ''' listed, such as RequestProhibitedByProxy or CacheEntryNotFound, add no message at all.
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

#End Region


End Class
