' Reads stored Encuesta de Baja answer rows, sends them to the sync server, marks the rows the
' server accepted, and then reports a table count summary. All of this goes through the shared
' EnvioInformacion.Instancia object. PerformOperation sets the order: it sets the singleton's
' progress bar and URL, fills the singleton's answer list, sends that list, updates local rows
' from the server's reply, then replaces the singleton's count list with one entry built from the
' dto and sends it. Failures are gathered in the inherited ExceptionList instead of being thrown.
' MandaMensaje events pass progress text to whoever handles them.
Imports BELDETOR.Dao
Imports BELDETOR.Command
Imports BELDETOR.Dao.EncBajas
Imports IxdeVio.Web.Service
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Dto.EncBajas
Imports System.Net

#Region "Clases"


Public Class DataSynctbl_EncBajaRespuestaCmd

	Inherits AbstractCmd

#Region "Declaraciones"
	Private strServer As String
	Private prgBarSync As ProgressBar
	Private lblMsgAvance As Label
	''' <summary>
	''' Count record for this table: it comes in with sNombreTabla and iNumeroRegistros, and this
	''' command fills iNumeroRegistrosCentral and bEstatus; RegresaDto hands it back.
	''' </summary>
	Private dto As BELDETOR.Dto.ConteoTablasDto

	Public Delegate Sub Mensaje(ByVal mensaje As String)
	''' <summary>
	''' Carries progress text: one message before sending the answers, and an empty string when the
	''' run ends.
	''' </summary>
	Public Event MandaMensaje As Mensaje

#End Region


#Region "Constructor"
	Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar,
				   ByVal dto As BELDETOR.Dto.ConteoTablasDto)
		strServer = AddressServBELDETORSync
		prgBarSync = barra
		Me.dto = dto
		bIsEncrypted = True
	End Sub
#End Region

#Region "MetodosOverride"
	Protected Overrides Function GetArgumentString() As String

		Return String.Empty
	End Function
	Protected Overrides Function GetName() As String
		Return "DataSynctbl_EncBajaRespuestaCmd"
	End Function
	Protected Overrides Function IsTransactional() As Boolean
		Return False
	End Function
	Protected Overrides Function IsValidInput() As Boolean
		Return True
	End Function
	''' <summary>
	''' Returns True whatever happens, so callers must check ExceptionList to tell whether the sync
	''' worked.
	''' </summary>
	Protected Overrides Function PerformOperation() As Boolean
		Dim isOk As Boolean = True

		' The send methods of the singleton take no arguments, so its progress bar and URL must be
		' set before any send.
		With EnvioInformacion.Instancia
			.PrgBarSync = prgBarSync
			.UrlServer = strServer
		End With

		'Inicio obtengo información de la tabla Encuesta de Baja
		GenerarListadoEncBajaRespuesta()

		' With no local rows, nothing is sent and the dto keeps the central count and status it
		' arrived with.
		If EnvioInformacion.Instancia.DatosEncBajaRespuesta.Count > 0 Then
			' If sending throws, this is the empty list created in EnviarEncBajaRespuesta. The
			' status update then does nothing, and the dto is left as it was.
			Dim lista As List(Of BELDETOR.Dto.BDSIAGSync.EncBajaRespuestaDtoSync) = EnviarEncBajaRespuesta()
			ActualizaStatusEnvioEncBajaRespuesta(lista)
			' When the server answered, this stores the number of rows the server accepted.
			If lista.Count > 0 Then
				' Only accepted rows are counted. For example, a reply of 5 rows with 3 marked
				' bEjecutado gives 3, and bEstatus still becomes True.
				dto.iNumeroRegistrosCentral = lista.Where(Function(lis) lis.bEjecutado).Count()
				dto.bEstatus = True
			End If
		End If

		' Clearing first means the count call sends only this table's entry.
		EnvioInformacion.Instancia.DatosConteoTablas.Clear()
		Dim dtows As New wsBeldetorSyncSmartClient.ConteoTablasDto
		dtows.NombreTable = dto.sNombreTabla
		dtows.NumeroRegistros = dto.iNumeroRegistros
		dtows.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
		dtows.Estatus = dto.bEstatus
		EnvioInformacion.Instancia.DatosConteoTablas.Add(dtows)
		If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
			Dim listaConteo As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto) = EnvioInformacion.Instancia.EnvioConteoTablas()
		End If
		RaiseEvent MandaMensaje("")
		Return isOk
	End Function

	Public Function RegresaDto() As BELDETOR.Dto.ConteoTablasDto
		Return Me.dto
	End Function

	''' <summary>
	''' Returns True on success. On an exception it returns Nothing, and any rows added before the
	''' failure stay in the shared list.
	''' </summary>
	Private Function GenerarListadoEncBajaRespuesta()
		Dim isOk As Boolean = True

		Dim dto As New EncBajaRespuestaDto()
		Dim EncBajaRespuestaDao As EncBajaRespuestaDao
		Try
			' The shared list is emptied before the search, so rows from an earlier run never stay
			' in it.
			EnvioInformacion.Instancia.DatosEncBajaRespuesta.Clear()
			EncBajaRespuestaDao = New EncBajaRespuestaDao(sqlConnection, sqlTransaction)
			' Each row found is copied field by field into a sync DTO. Only IdProgramacion,
			' IdCategoriaPregunta, Respuesta and RespuestaAbierta go to the server.
			Dim resultados = EncBajaRespuestaDao.SEARCH_ENC_BAJA_RESPUESTA_SYNC()
			For Each item In resultados
				Dim respuestaSync As New BELDETOR.Dto.BDSIAGSync.EncBajaRespuestaDtoSync
				respuestaSync.IdProgramacion = item.IdProgramacion
				respuestaSync.IdCategoriaPregunta = item.IdCategoriaPregunta
				respuestaSync.Respuesta = item.Respuesta
				respuestaSync.RespuestaAbierta = item.RespuestaAbierta
				EnvioInformacion.Instancia.DatosEncBajaRespuesta.Add(respuestaSync)
			Next
			Return isOk
		Catch ex As Exception
			Dim message As String
			' The inner exception's message is added only when one exists, and the stack trace is
			' always appended.
			If IsNothing(ex.InnerException) Then
				message = "Mensage: " & ex.Message & Environment.NewLine
			Else
				message = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
			End If
			message &= "StackTrace: " & ex.StackTrace
			Me.ExceptionList.Add(New AbstractException(message))
		End Try
	End Function

	''' <summary>
	''' Returns the server's per-row results. On any exception it returns the empty list from the
	''' declaration instead.
	''' </summary>
	Private Function EnviarEncBajaRespuesta()
		Dim isOk As Boolean = False
		Dim clases As New List(Of BELDETOR.Dto.BDSIAGSync.EncBajaRespuestaDtoSync)
		Dim enviar As EnvioInformacion = EnvioInformacion.Instancia
		RaiseEvent MandaMensaje("Enviando Información de Encuesta Baja Respuesta")
		Try
			clases = enviar.EnvioEncBajaRespuesta
			' Every reply row with a non-empty sMensaje is logged here, whether or not it was
			' accepted.
			For Each errores In clases.Where(Function(lis) lis.sMensaje.Length > 0).Select(Function(lis) lis).ToList
				Me.ExceptionList.Add(New AbstractException(errores.sMensaje))
			Next
		Catch ex As Exception
			' Network faults become readable validation messages through ObtieneError. Any other
			' exception adds only its own message.
			If TypeOf ex Is WebException Then
				ObtieneError(CType(ex, WebException))
			Else
				Me.ExceptionList.Add(New AbstractException(ex.Message))
			End If
		End Try
		Return clases
	End Function


	''' <summary>
	''' Each accepted row is updated in its own Try, so one failed update doesn't stop the rest. For
	''' a rejected row, its server message is added to ExceptionList. Always returns True.
	''' </summary>
	Private Function ActualizaStatusEnvioEncBajaRespuesta(ByVal listEncBajaRespuesta As List(Of BELDETOR.Dto.BDSIAGSync.EncBajaRespuestaDtoSync)) As Boolean
		Dim isOk As Boolean = True
		Dim EncBajaRespuestaDao As New EncBajaRespuestaDao(sqlConnection, sqlTransaction)
		For Each enc In listEncBajaRespuesta
			If enc.bEjecutado Then
				Try
					EncBajaRespuestaDao.UPDATE_ENC_BAJA_RESPUESTA_SYNC(ConvertToEncBajaRespuestaDto(enc))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(enc.sMensaje))
			End If
		Next

		Return isOk
	End Function

	''' <summary>
	''' Rebuilds the local DTO from the same four fields that GenerarListadoEncBajaRespuesta copied
	''' out, for UPDATE_ENC_BAJA_RESPUESTA_SYNC.
	''' </summary>
	Private Function ConvertToEncBajaRespuestaDto(ByVal dtows As BELDETOR.Dto.BDSIAGSync.EncBajaRespuestaDtoSync) As EncBajaRespuestaDto
		Dim dto As New EncBajaRespuestaDto()
		dto.IdProgramacion = dtows.IdProgramacion
		dto.IdCategoriaPregunta = dtows.IdCategoriaPregunta
		dto.Respuesta = dtows.Respuesta
		dto.RespuestaAbierta = dtows.RespuestaAbierta
		Return dto
	End Function

	''' <summary>
	''' Turns WebException.Status into a Spanish message for AddValidationError. A status not listed
	''' here adds no message at all.
	''' </summary>
	Private Sub ObtieneError(ByVal exWeb As WebException)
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


#End Region


End Class
#End Region
