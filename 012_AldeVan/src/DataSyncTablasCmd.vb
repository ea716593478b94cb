' Pushes rows from many local tables (personnel, insured persons, children, attendance, requests,
' exams, vaccinations and others) to a remote sync web service, then marks the rows the server
' accepted. Each table goes through three steps. A GenerarListado method reads pending rows
' through its DAO and rebuilds the matching list on the shared
' Proxy.Sincronizacion.EnvioInformacion.Instancia singleton. An Enviar method calls the
' singleton's Envio method and gets back rows flagged with bEjecutado and sMensaje. An
' ActualizaStatusEnvio method converts accepted rows back through a ConvertTo method and writes
' them with the DAO's UPDATE_*_SYNC. The singleton carries the URL, the progress bar and the lists
' between steps, and EnviarAsegurado runs the steps in that order for insured persons.
Imports BELDETOR
Imports BELDETOR.Dao
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Command
Imports BELDETOR.Common.Constant
Imports System.Windows.Forms
Imports BELDETOR.Dto.BDSIAGSync
Imports IxdeVio.Web.Service
Imports System.Net

''' <summary>
''' Fills in the AbstractCmd template members (name, argument string, transaction and validation
''' answers, PerformOperation) with fixed values. From outside the class, the sync work is reached
''' only through the public EnviarAsegurado, because every helper is Private. sqlConnection,
''' sqlTransaction, ExceptionList and AddValidationError all come from the base class and are shared
''' by every helper here.
''' </summary>
Public Class DataSyncTablasCmd
	Inherits AbstractCmd

	''' <summary>
	''' Server address passed to the constructor. EnviarAsegurado copies it to the singleton's
	''' UrlServer before building any list, so every send goes to this value. Nothing checks its
	''' format.
	''' </summary>
	Dim strServer As String 'AddressServBELDETORSync

	Dim prgBarSync As ProgressBar
	Dim lblMsgAvance As Label

	''' <summary>
	''' Signature shared by MandaMensaje handlers: one status text and no return value.
	''' </summary>
	Public Delegate Sub Mensaje(mensaje As String)

	''' <summary>
	''' Raised with a Spanish status line inside each Enviar method just before its service call,
	''' and with an empty text from PerformOperation. RaiseEvent runs handlers synchronously on the
	''' calling thread, so a slow handler delays the send that follows. With no handler attached,
	''' the raise does nothing.
	''' </summary>
	Public Event MandaMensaje As Mensaje

	''' <summary>
	''' Only stores the target address and sets the inherited flag. No connection or web call
	''' happens here.
	''' </summary>
	Public Sub New(AddressServBELDETORSync As String)
		strServer = AddressServBELDETORSync
		' Sets the encryption flag inherited from AbstractCmd on every instance. The base class
		' decides what it affects.
		Me.bIsEncrypted = True
	End Sub


	''' <summary>
	''' No arguments are reported, and the server address is not included in this string.
	''' </summary>
	Protected Overrides Function GetArgumentString() As String
		Return ""
	End Function

	''' <summary>
	''' Fixed command name handed to AbstractCmd. It is a literal, so renaming the class does not
	''' change it.
	''' </summary>
	Protected Overrides Function GetName() As String
		Return "DataSyncTablasCmd"
	End Function

	''' <summary>
	''' Answers False for every instance. The DAOs below are still built with the inherited
	''' sqlTransaction as it stands.
	''' </summary>
	Protected Overrides Function IsTransactional() As Boolean
		Return False
	End Function

	''' <summary>
	''' Accepts every input, including whatever address was passed to the constructor. A bad address
	''' only surfaces later, when a send fails.
	''' </summary>
	Protected Overrides Function IsValidInput() As Boolean
		Return True
	End Function

	''' <summary>
	''' Does no sync work. It reports success and passes an empty text to any MandaMensaje handler.
	''' </summary>
	Protected Overrides Function PerformOperation() As Boolean
		' Assigning to the function name sets the return value without leaving the function. The
		' event on the next line still runs before True is returned.
		PerformOperation = True
		RaiseEvent MandaMensaje("")
	End Function

	''' <summary>
	''' Public entry point for the insured-person sync. barra is handed to the singleton rather than
	''' kept on this object. Returns the DatosAsegurado count read after the send. Example: with
	''' three pending rows it builds three proxy DTOs, sends them, marks the accepted ones and
	''' returns 3, provided the send leaves the list as built. With no rows, or after a failed query
	''' that empties the list, it returns 0 without any web call.
	''' </summary>
	Public Function EnviarAsegurado(barra As ProgressBar) As Integer
		' Inside this With block, the lines that spell
		' Proxy.Sincronizacion.EnvioInformacion.Instancia out in full reach the same singleton as
		' the leading dots.
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			' The progress bar and URL must be on the singleton before the list is built and sent.
			' A later call to this method replaces both.
			.PrgBarSync = barra
			.UrlServer = strServer
			' Its Boolean result is ignored. Success is judged from the list count on the next
			' line instead, which works because GenerarListadoAsegurados leaves the list empty
			' after any failure.
			GenerarListadoAsegurados() 'Carga Datos a Enviar
			' Guard: with zero rows there is no web call and no status update.
			If Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsegurado.Count > 0 Then
				Dim lstAsegurados As List(Of wsBeldetorSyncSmartClient.AseguradoDto) = EnviarAsegurados()
				' Works on the service's reply list, not the locally built one. Only rows the
				' server returned with bEjecutado set reach UPDATE_ASEGURADO_SYNC.
				ActualizaStatusEnvioAsegurado(lstAsegurados)
			End If
			Return Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsegurado.Count
		End With
	End Function


	''' <summary>
	''' Turns a WebException into one Spanish validation error chosen by its Status. Statuses not
	''' listed here, such as RequestProhibitedByProxy or CacheEntryNotFound, fall through the Select
	''' Case and add nothing, so that failure leaves no validation error behind.
	''' </summary>
	Private Sub ObtieneError(exWeb As WebException)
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
			' ProtocolError covers HTTP error responses. exWeb.Response would hold the status
			' code, but only this fixed text is recorded.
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
			' Even Success adds an entry, so every status this Select Case lists adds exactly one
			' validation error.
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

#Region "Generar Listados para Sync"

	''' <summary>
	''' Rebuilds DatosPersonal from SEARCH_PERSONAL_SYNC. Returns True when the query and every copy
	''' succeed. On any exception, only the message goes to ExceptionList, and the function reaches
	''' End Function without a Return, so it yields False, the Boolean default. If the query throws,
	''' the Clear below is never reached and the singleton keeps whatever the previous run left. If
	''' a copy throws mid-loop, the list holds the rows added so far.
	''' </summary>
	Private Function GenerarListadoPersonal() As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As Personal.PersonalDao
		Dim lstDtoB As New List(Of Dto.PersonalDto)

		Try
			' Shares the command's sqlConnection and sqlTransaction with every other DAO in this
			' class, including the one that later writes the status updates.
			dao = New Personal.PersonalDao(sqlConnection, sqlTransaction) 'Abrimos Data Access Object
			lstDtoB = dao.SEARCH_PERSONAL_SYNC()

			' Clears only after the query returns, so the list is rebuilt rather than appended to.
			' Without the Clear, a second run would send each earlier row again.
			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonal.Clear()

			' Builds one proxy DTO per local row, in the order the DAO returned them. Fields are
			' copied one by one because the local and web-service DTOs are distinct types.
			For Each dtoA In lstDtoB
				Dim personal As New wsBeldetorSyncSmartClient.PersonalDto()
				personal.sNss = dtoA.sNss
				personal.sNombre = dtoA.sNombre
				personal.sApellidoPaterno = dtoA.sApellidoPaterno
				personal.sApellidoMaterno = dtoA.sApellidoMaterno
				personal.sCveEstadoCivil = dtoA.sCveEstadoCivil
				personal.sCalle = dtoA.sCalle
				personal.sNumeroExterior = dtoA.sNumeroExterior
				personal.sNumeroInterior = dtoA.sNumeroInterior
				personal.sCodigoPostal = dtoA.sCodigoPostal
				personal.sColonia = dtoA.sColonia
				personal.siCveEntidadFederativa = dtoA.siCveEntidadFederativa
				personal.siCveMunicipio = dtoA.siCveMunicipio
				personal.sTelefono = dtoA.sTelefono
				personal.sTelefonoCelular = dtoA.sTelefonoCelular
				personal.sCorreoElectronico = dtoA.sCorreoElectronico
				personal.siCveEstadoContrato = dtoA.siCveEstadoContrato
				personal.siEstatus = dtoA.siEstatus
				personal.sCveNumeroSala = dtoA.sCveNumeroSala
				personal.sObservaciones = dtoA.sObservaciones
				personal.sCurp = dtoA.sCurp
				personal.siCveCategoria = dtoA.siCveCategoria
				personal.sCveTurno = dtoA.sCveTurno

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonal.Add(personal)
			Next

			Return bolRetorno
		Catch ex As Exception
			' Keeps only ex.Message; the exception type and stack trace are dropped.
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try
	End Function

	''' <summary>
	''' Same pattern and True/False rule as GenerarListadoPersonal, rebuilding DatosPersonalIngreso
	''' from SEARCH_PERSONALINGRESO_SYNC.
	''' </summary>
	Private Function GenerarListadoPersonalIngreso() As Boolean
		Dim bolRetorno As Boolean = True

		Try
			Dim dao As New Personal.PersonalIngresoDao(sqlConnection, sqlTransaction) 'Abrimos Data Access
			Dim lstDtoB As List(Of Dto.PersonalIngresoDto) = dao.SEARCH_PERSONALINGRESO_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalIngreso.Clear()

			For Each dtoA In lstDtoB
				Dim personalIngreso As New wsBeldetorSyncSmartClient.PersonalIngresoDto()
				' Copies sMes, siFolio and sAnio as they are, together with sCurp and
				' dFechaIngreso. ConvertToPersonalIngresoDto copies the same five back.
				personalIngreso.sMes = dtoA.sMes
				personalIngreso.siFolio = dtoA.siFolio
				personalIngreso.sAnio = dtoA.sAnio
				personalIngreso.sCurp = dtoA.sCurp
				personalIngreso.dFechaIngreso = dtoA.dFechaIngreso

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalIngreso.Add(personalIngreso)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try


	End Function

	''' <summary>
	''' Same pattern as GenerarListadoPersonal for DatosPersonalBaja. Each row carries iConsecutivo,
	''' sCurp and dFechaBaja, the three fields ConvertToPersonalBajaDto copies back.
	''' </summary>
	Private Function GenerarListadoPersonalBaja() As Boolean
		Dim bolRetorno As Boolean = True

		Try
			Dim dao As New Personal.PersonalBajaDao(sqlConnection, sqlTransaction) 'Abrimos Data Access Object
			Dim lstDtoB As List(Of Dto.PersonalBajaDto) = dao.SEARCH_PERSONALBAJA_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalBaja.Clear()

			For Each dtoA In lstDtoB
				Dim personalBaja As New wsBeldetorSyncSmartClient.PersonalBajaDto()
				personalBaja.iConsecutivo = dtoA.iConsecutivo
				personalBaja.sCurp = dtoA.sCurp
				personalBaja.dFechaBaja = dtoA.dFechaBaja

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalBaja.Add(personalBaja)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try

	End Function

	''' <summary>
	''' Same pattern as GenerarListadoPersonal for DatosPersonalSala, from SEARCH_PERSONALSALA_SYNC.
	''' </summary>
	Private Function GenerarListadoPersonalSala() As Boolean
		Dim bolRetorno As Boolean = True

		Try
			Dim dao As New Personal.PersonalSalaDao(sqlConnection, sqlTransaction) 'Abrimos Data Access Object
			Dim lstDtoB As List(Of Dto.PersonalSalaDto) = dao.SEARCH_PERSONALSALA_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalSala.Clear()

			For Each dtoA In lstDtoB
				Dim personalSala As New wsBeldetorSyncSmartClient.PersonalSalaDto()
				personalSala.iConsecutivo = dtoA.iConsecutivo
				personalSala.sCurp = dtoA.sCurp
				personalSala.sCveNumeroSala = dtoA.sCveNumeroSala
				' The local property is spelled dFechaIncio and the proxy one dFechaInicio.
				' ConvertToPersonalSalaDto pairs them in reverse, so both spellings must be kept
				' when either DTO changes.
				personalSala.dFechaInicio = dtoA.dFechaIncio
				personalSala.dFechaFin = dtoA.dFechaFin

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalSala.Add(personalSala)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try

	End Function

	''' <summary>
	''' Same pattern for the indicator rows. The target list is DatosIndicadorPersonalSync, and its
	''' proxy type is IndicadorPersonalSyncDto rather than a type named like the local
	''' IndicadorPersonalDto.
	''' </summary>
	Private Function GenerarListadoIndicadorPersonal() As Boolean
		Dim bolRetorno As Boolean = True

		Try
			Dim dao As New Personal.IndicadorPersonalDao(sqlConnection, sqlTransaction) 'Abrimos Data Access
			Dim lstDtoB As List(Of Dto.IndicadorPersonalDto) = dao.SEARCH_INDICADOR_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosIndicadorPersonalSync.Clear()

			For Each dtoA In lstDtoB
				Dim indicadorPersonal As New wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto()
				indicadorPersonal.iConsecutivo = dtoA.iConsecutivo
				indicadorPersonal.sCurp = dtoA.sCurp
				indicadorPersonal.dFecha = dtoA.dFecha
				indicadorPersonal.sHora = dtoA.sHora
				indicadorPersonal.bEsManual = dtoA.bEsManual

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosIndicadorPersonalSync.Add(indicadorPersonal)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try


	End Function

	''' <summary>
	''' Same pattern as GenerarListadoPersonal for DatosAsegurado, except that any failure leaves
	''' the list empty, including one partway through the copy loop. EnviarAsegurado relies on that
	''' count to decide whether to send.
	''' </summary>
	Private Function GenerarListadoAsegurados() As Boolean
		Dim bolRetorno As Boolean = True

		Try
			Dim dao As New AseguradoDao(sqlConnection, sqlTransaction)
			Dim lst As List(Of BELDETOR.Dto.AseguradoDto) = dao.SEARCH_ASEGURADOS_SYNC()

			' If the query above throws, this Clear is skipped and the Catch empties the list
			' instead, so EnviarAsegurado finds nothing to send.
			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsegurado.Clear()

			For Each d In lst
				Dim asegurado As New wsBeldetorSyncSmartClient.AseguradoDto()
				asegurado.sApellidoPaterno = d.sApellidoPaterno
				asegurado.sNSS = d.sNSS
				asegurado.sApellidoMaterno = d.sApellidoMaterno
				asegurado.sNombre = d.sNombre
				asegurado.sCalle = d.sCalle
				asegurado.sNumeroExterior = d.sNumeroExterior
				asegurado.sNumeroInterior = d.sNumeroInterior
				asegurado.sColonia = d.sColonia
				asegurado.sCodigoPostal = d.sCodigoPostal
				asegurado.sCURP = d.sCURP
				asegurado.sTelefono = d.sTelefono
				asegurado.sGenero = d.sGenero
				asegurado.dFechaBajaSINDO = d.dFechaBajaSINDO
				asegurado.bPuedeDarBaja = d.bPuedeDarBaja
				asegurado.sAdscripcion = d.sAdscripcion
				asegurado.sCorreoElectronico = d.sCorreoElectronico
				asegurado.sCveEstadoCivil = d.sCveEstadoCivil
				asegurado.sCveUnidadMedica = d.sCveUnidadMedica
				asegurado.sCveParentesco = d.sCveParentesco
				asegurado.sCveDelegacion = d.sCveDelegacion
				asegurado.siCveEstatus = d.siCveEstatus
				asegurado.siCveMovimiento = d.siCveMovimiento
				asegurado.siCveMunicipio = d.siCveMunicipio
				asegurado.siCveEntidadFederativa = d.siCveEntidadFederativa
				' The 25 properties assigned here are the same ones ConvertToAseguradoDto copies
				' back.
				asegurado.iIdCatTipoTutor = d.iIdCatTipoTutor

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsegurado.Add(asegurado)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
			' Also runs after partial adds in the loop, discarding rows copied before the failure.
			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsegurado.Clear()
		End Try


	End Function

	''' <summary>
	''' Same pattern for DatosNinos from SEARCH_NINO_SYNC. The ten fields, including
	''' iNumeroModificacion, are the ones ConvertToNinoDto copies back.
	''' </summary>
	Private Function GenerarListadoNinos() As Boolean
		Dim bolRetorno As Boolean = True

		Try
			Dim dao As New NinoDao(sqlConnection, sqlTransaction)
			Dim lstDtoB As List(Of Dto.NinoDto) = dao.SEARCH_NINO_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosNinos.Clear()

			For Each dtoA In lstDtoB
				Dim nino As New wsBeldetorSyncSmartClient.NinoDto()
				nino.sApellidoPaterno = dtoA.sApellidoPaterno
				nino.sCURPNino = dtoA.sCURPNino
				nino.sApellidoMaterno = dtoA.sApellidoMaterno
				nino.sNombre = dtoA.sNombre
				nino.dFechaNacimiento = dtoA.dFechaNacimiento
				nino.dFechaInscripcion = dtoA.dFechaInscripcion
				nino.sNSS = dtoA.sNSS
				nino.sGenero = dtoA.sGenero
				nino.siCveEstatus = dtoA.siCveEstatus
				nino.iNumeroModificacion = dtoA.iNumeroModificacion

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosNinos.Add(nino)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try

	End Function

	''' <summary>
	''' Same pattern for DatosSalaNino. The seven copied fields match ConvertToSalaNinoDto one for
	''' one.
	''' </summary>
	Private Function GenerarListadoSalasNino() As Boolean
		Dim bolRetorno As Boolean = True

		Try
			Dim dao As New SalaNinoDao(sqlConnection, sqlTransaction)
			Dim lstDtoB As List(Of Dto.SalaNinoDto) = dao.SEARCH_SALANINO_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosSalaNino.Clear()

			For Each dtoA In lstDtoB
				Dim salaNino As New wsBeldetorSyncSmartClient.SalaNinoDto()
				salaNino.sCURPNino = dtoA.sCURPNino
				salaNino.sCveTurno = dtoA.sCveTurno
				salaNino.sMesIngreso = dtoA.sMesIngreso
				salaNino.sCveNumeroSala = dtoA.sCveNumeroSala
				salaNino.sCveNumeroUnidad = dtoA.sCveNumeroUnidad
				salaNino.sCveDelegacion = dtoA.sCveDelegacion
				salaNino.dFechaRegistro = dtoA.dFechaRegistro

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosSalaNino.Add(salaNino)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try

	End Function

	''' <summary>
	''' Same pattern for DatosAsistencia, except that the search takes a filter DTO rather than no
	''' arguments.
	''' </summary>
	Private Function GenerarListadoAsistencias() As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As AsistenciaDao
		Dim dto As New Dto.AsistenciaDto()
		Dim lstDao As List(Of Dto.AsistenciaDto)
		Try
			' A fixed date literal built from constants goes into dto.dFecha. It is the only value
			' passed to SEARCH_ASISTENCIAS_SYNC, so changing it changes which attendance rows are
			' picked up.
			Dim fecha As New Date(2010, 12, 31)
			dto.dFecha = fecha
			dao = New AsistenciaDao(sqlConnection, sqlTransaction)
			lstDao = dao.SEARCH_ASISTENCIAS_SYNC(dto)

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsistencia.Clear()

			For Each row As Dto.AsistenciaDto In lstDao
				Dim asistencia As New wsBeldetorSyncSmartClient.AsistenciaDto()
				asistencia.iConsecutivo = row.iConsecutivo
				asistencia.dFecha = row.dFecha
				asistencia.sMesIngreso = row.sMesIngreso
				asistencia.sCURPNino = row.sCURPNino
				asistencia.iEsManual = row.iEsManual
				asistencia.sHora = row.sHora
				asistencia.iCveTipoPersona = row.iCveTipoPersona
				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsistencia.Add(asistencia)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try


	End Function

	''' <summary>
	''' Same pattern for DatosSolicitud from SEARCH_SOLICITUD_SYNC. Several properties change names
	''' between the two DTO types.
	''' </summary>
	Private Function GenerarListadoSolicitudes() As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As Inscripcion.SolicitudDao
		Dim dto As New Dto.SolicitudDto()
		Dim lstDao As List(Of Dto.SolicitudDto)

		Try
			dao = New Inscripcion.SolicitudDao(sqlConnection, sqlTransaction)
			lstDao = dao.SEARCH_SOLICITUD_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosSolicitud.Clear()

			For Each dtoA As Dto.SolicitudDto In lstDao
				Dim solicitud As New wsBeldetorSyncSmartClient.SolicitudDto
				solicitud.siAnio = dtoA.siAnio
				solicitud.dcFolio = dtoA.dcFolio
				solicitud.sCURPNino = dtoA.sCURPNino
				solicitud.dFechaEmision = dtoA.dFechaEmision
				solicitud.dFechaProbableInscripcion = dtoA.dFechaProbableInscripcion
				solicitud.dFechaOrientacionInicial = dtoA.dFechaOrientacionInicial
				solicitud.sObservaciones = dtoA.sObservaciones
				solicitud.iCveEstatus = dtoA.iCveEstatus
				solicitud.dFechaInscripcion = dtoA.dFechaInscripcion
				solicitud.dFechaTramite = dtoA.dFechaTramite
				' The local bEnviar flag goes out as bEjecutado, the same property the service
				' reply uses to report acceptance. ConvertToSolicitudDto maps bEjecutado back into
				' bEnviar.
				solicitud.bEjecutado = dtoA.bEnviar
				solicitud.iIdInternet = dtoA.iIdInternet
				solicitud.iRedictaminacion = dtoA.iRedictaminacion
				' Local iPrioridad becomes iIdPrioridad on the proxy type.
				solicitud.iIdPrioridad = dtoA.iPrioridad
				solicitud.dFechaCancelacion = dtoA.dFechaCancelacion
				solicitud.iIdMedioCancelacion = dtoA.iIdMedioCancelacion
				solicitud.iIdMotivoCancelacion = dtoA.iIdMotivoCancelacion
				solicitud.iCveEstatusAlCancelar = dtoA.iCveEstatusAlCancelar
				solicitud.bContinuidad = dtoA.bContinuidad
				solicitud.dFechaContinuidad = dtoA.dFechaContinuidad
				' The continuity references change names (siAnio to iAnio, dcFolio to iFolio), and
				' ConvertToSolicitudDto maps them back the same way.
				solicitud.iAnioReferenciaContinuidad = dtoA.siAnioReferenciaContinuidad
				solicitud.iFolioReferenciaContinuidad = dtoA.dcFolioReferenciaContinuidad
				solicitud.bDiscapacidad = dtoA.bDiscapacidad
				' sCveNumeroSalaDiscapacidad goes out as cCveNumeroSalaDiscapacidad.
				solicitud.cCveNumeroSalaDiscapacidad = dtoA.sCveNumeroSalaDiscapacidad
				solicitud.dFechaExamenNoRequisitado = dtoA.dFechaExamenNoRequisitado

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosSolicitud.Add(solicitud)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try

	End Function

	''' <summary>
	''' Same pattern for DatosBaja from SEARCH_BAJAS_SYNC.
	''' </summary>
	Private Function GenerarListadoBajas() As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As BajasDao
		Dim dto As New Dto.BajaDto()
		Dim lstDao As List(Of Dto.BajaDto)

		Try
			dao = New BajasDao(sqlConnection, sqlTransaction)
			lstDao = dao.SEARCH_BAJAS_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosBaja.Clear()

			For Each dtoA As Dto.BajaDto In lstDao
				Dim baja As New wsBeldetorSyncSmartClient.BajaDto()
				baja.iConsecutivo = dtoA.iConsecutivo
				baja.sCURPNino = dtoA.sCURPNino
				baja.dFechaReingreso = dtoA.dFechaReingreso
				baja.dFechaBaja = dtoA.dFechaBaja
				baja.sCveTipoBaja = dtoA.sCveTipoBaja
				baja.sCveMotivoBaja = dtoA.sCveMotivoBaja
				baja.sObservaciones = dtoA.sObservaciones
				' As with requests, local bEnviar is sent in bEjecutado, and ConvertToBajaDto
				' reverses it.
				baja.bEjecutado = dtoA.bEnviar

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosBaja.Add(baja)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try


	End Function

	''' <summary>
	''' Same pattern for DatosEmpresaAsegurado. All eighteen copied properties have the same names
	''' on both types.
	''' </summary>
	Private Function GenerarListadoEmpresaAsegurado() As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As EmpresaAseguradoDao
		Dim dto As New Dto.EmpresaAseguradoDto()
		Dim lstDao As List(Of Dto.EmpresaAseguradoDto)

		Try
			dao = New EmpresaAseguradoDao(sqlConnection, sqlTransaction)
			lstDao = dao.SEARCH_EMPRESAASEGURADO_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosEmpresaAsegurado.Clear()

			For Each dtoA As Dto.EmpresaAseguradoDto In lstDao
				Dim empresaAsegurado As New wsBeldetorSyncSmartClient.EmpresaAseguradoDto
				empresaAsegurado.sNSS = dtoA.sNSS
				empresaAsegurado.sRegistroPatronal = dtoA.sRegistroPatronal
				empresaAsegurado.sPuesto = dtoA.sPuesto
				empresaAsegurado.sRazonSocial = dtoA.sRazonSocial
				empresaAsegurado.sCalle = dtoA.sCalle
				empresaAsegurado.sNumeroExterior = dtoA.sNumeroExterior
				empresaAsegurado.sNumeroInterior = dtoA.sNumeroInterior
				empresaAsegurado.sColonia = dtoA.sColonia
				empresaAsegurado.sCodigoPostal = dtoA.sCodigoPostal
				empresaAsegurado.sHorarioTrabajoInicio = dtoA.sHorarioTrabajoInicio
				empresaAsegurado.sHorarioTrabajoFin = dtoA.sHorarioTrabajoFin
				empresaAsegurado.sTelefono = dtoA.sTelefono
				empresaAsegurado.sExts = dtoA.sExts
				empresaAsegurado.sMatricula = dtoA.sMatricula
				empresaAsegurado.sCveModalidad = dtoA.sCveModalidad
				empresaAsegurado.siCveMunicipio = dtoA.siCveMunicipio
				empresaAsegurado.siCveEntidadFederativa = dtoA.siCveEntidadFederativa
				empresaAsegurado.sHorarioObservaciones = dtoA.sHorarioObservaciones
				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosEmpresaAsegurado.Add(empresaAsegurado)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try


	End Function

	''' <summary>
	''' Same pattern for DatosAsistenciaPersonaAut from SEARCH_ASISTENCIA_PERSONA_AUTORIZADA_SYNC,
	''' five fields per row.
	''' </summary>
	Private Function GenerarListadoAsistenciaPersonaAut() As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As AsistenciaPersonaAutDao
		Dim dto As New Dto.AsistenciaPersonaAutDto
		Dim lstDao As List(Of Dto.AsistenciaPersonaAutDto)

		Try
			dao = New AsistenciaPersonaAutDao(sqlConnection, sqlTransaction)
			lstDao = dao.SEARCH_ASISTENCIA_PERSONA_AUTORIZADA_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsistenciaPersonaAut.Clear()

			For Each dtoA As Dto.AsistenciaPersonaAutDto In lstDao
				Dim asistenciaPersonaAut As New wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto
				asistenciaPersonaAut.sMesIngreso = dtoA.sMesIngreso
				asistenciaPersonaAut.dFecha = dtoA.dFecha
				asistenciaPersonaAut.sCurpNino = dtoA.sCURPNino
				asistenciaPersonaAut.iConsecutivo = dtoA.iConsecutivo
				asistenciaPersonaAut.sCvePersonaAutorizada = dtoA.sCvePersonaAutorizada

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsistenciaPersonaAut.Add(asistenciaPersonaAut)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try


	End Function

	''' <summary>
	''' Same pattern for DatosPersonaAutorizada from SEARCH_PERSONA_AUTORIZADA_SYNC.
	''' </summary>
	Private Function GenerarListadoPersonasAutorizadas() As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As PersonaAutorizadaDao
		Dim dto As New Dto.PersonaAutorizadaDto
		Dim lstDao As List(Of Dto.PersonaAutorizadaDto)

		Try
			dao = New PersonaAutorizadaDao(sqlConnection, sqlTransaction)
			lstDao = dao.SEARCH_PERSONA_AUTORIZADA_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonaAutorizada.Clear()

			For Each dtoA As Dto.PersonaAutorizadaDto In lstDao
				Dim personaAutorizada As New wsBeldetorSyncSmartClient.PersonaAutorizadaDto
				personaAutorizada.sCurp = dtoA.sCURP
				personaAutorizada.sApellidoPaterno = dtoA.sApellidoPaterno
				personaAutorizada.sApellidoMaterno = dtoA.sApellidoMaterno
				personaAutorizada.sCvePersonaAutorizada = dtoA.sCvePersonaAutorizada
				personaAutorizada.sNombre = dtoA.sNombre
				personaAutorizada.sCalle = dtoA.sCalle
				personaAutorizada.sNumeroExterior = dtoA.sNumeroExterior
				personaAutorizada.sNumeroInterior = dtoA.sNumeroInterior
				personaAutorizada.sColonia = dtoA.sColonia
				personaAutorizada.sCodigoPostal = dtoA.sCodigoPostal
				personaAutorizada.sTelefonoCasa = dtoA.sTelefonoCasa
				personaAutorizada.sTelefonoTrabajo = dtoA.sTelefonoTrabajo
				personaAutorizada.sExtension = dtoA.sExtension
				' The state and municipality keys lose their si prefix on the proxy type
				' (siCveEntidadFederativa to iCveEntidadFederativa, siCveMunicipio to
				' iCveMunicipio). ConvertToPersonaAutorizadaDto maps them back.
				personaAutorizada.iCveEntidadFederativa = dtoA.siCveEntidadFederativa
				personaAutorizada.iCveMunicipio = dtoA.siCveMunicipio

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonaAutorizada.Add(personaAutorizada)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try

	End Function

	''' <summary>
	''' Same pattern for DatosEvDProgramacionNinoExamen. dProgarmadoDel is spelled that way on both
	''' DTO types, so every mapping must keep that spelling.
	''' </summary>
	Private Function GenerarListadoEvDProgramacionNinoExamen() As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As EvDProgramacionNinoExamenDao
		Dim dto As New Dto.EvDProgramacionNinoExamenDto
		Dim lstDao As List(Of Dto.EvDProgramacionNinoExamenDto)

		Try
			dao = New EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction)
			lstDao = dao.SEARCH_EVD_PROGRAMACION_NINO_EXAMEN_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosEvDProgramacionNinoExamen.Clear()

			For Each dtoA As Dto.EvDProgramacionNinoExamenDto In lstDao
				Dim evdProgramacionNinoExamen As New wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto()
				evdProgramacionNinoExamen.iConsecutivo = dtoA.iConsecutivo
				evdProgramacionNinoExamen.sCveExamen = dtoA.sCveExamen
				evdProgramacionNinoExamen.sCURPNino = dtoA.sCURPNino
				evdProgramacionNinoExamen.dProgarmadoDel = dtoA.dProgarmadoDel
				evdProgramacionNinoExamen.dProgramadoAl = dtoA.dProgramadoAl
				evdProgramacionNinoExamen.dFechaAplicacion = dtoA.dFechaAplicacion
				evdProgramacionNinoExamen.iCveTipoEvaluacion = dtoA.iCveTipoEvaluacion
				evdProgramacionNinoExamen.sCveEstatus = dtoA.sCveEstatus
				evdProgramacionNinoExamen.bAplicado = dtoA.bAplicado
				evdProgramacionNinoExamen.sObservacion = dtoA.sObservacion
				evdProgramacionNinoExamen.sObservacionEliminada = dtoA.sObservacionEliminada

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosEvDProgramacionNinoExamen.Add(evdProgramacionNinoExamen)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try


	End Function

	''' <summary>
	''' Same pattern for DatosEvDRespuestaExamen. The eight fields match those
	''' ConvertToEvDRespuestaExamenDto copies back.
	''' </summary>
	Private Function GenerarListadoEvDRespuestaExamen() As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As EvDRespuestaExamenDao
		Dim dto As New Dto.EvDRespuestaExamenDto
		Dim lstDao As List(Of Dto.EvDRespuestaExamenDto)

		Try
			dao = New EvDRespuestaExamenDao(sqlConnection, sqlTransaction)
			lstDao = dao.SEARCH_EVD_RESPUESTA_EXAMEN_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosEvDRespuestaExamen.Clear()

			For Each dtoA As Dto.EvDRespuestaExamenDto In lstDao
				Dim evdRespuestaExamen As New wsBeldetorSyncSmartClient.EvDRespuestaExamenDto()
				evdRespuestaExamen.iConsecutivo = dtoA.iConsecutivo
				evdRespuestaExamen.sCveExamen = dtoA.sCveExamen
				evdRespuestaExamen.sCURPNino = dtoA.sCURPNino
				evdRespuestaExamen.sCvePregunta = dtoA.sCvePregunta
				evdRespuestaExamen.sCveRespuesta = dtoA.sCveRespuesta
				evdRespuestaExamen.iCveTipoEvaluacion = dtoA.iCveTipoEvaluacion
				evdRespuestaExamen.sObservacion = dtoA.sObservacion
				evdRespuestaExamen.bActivo = dtoA.bActivo

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosEvDRespuestaExamen.Add(evdRespuestaExamen)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try


	End Function

	''' <summary>
	''' Same pattern for DatosNinoResponsable: three fields per row, the same three copied back.
	''' </summary>
	Private Function GenerarListadoNinoResponsable() As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As NinoResponsableDao
		Dim dto As New Dto.NinoResponsableDto
		Dim lstDao As List(Of Dto.NinoResponsableDto)

		Try
			dao = New NinoResponsableDao(sqlConnection, sqlTransaction)
			lstDao = dao.SEARCH_NINO_RESPONSABLE_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosNinoResponsable.Clear()

			For Each dtoA As Dto.NinoResponsableDto In lstDao
				Dim ninoResponsable As New wsBeldetorSyncSmartClient.NinoResponsableDto()
				ninoResponsable.sCURPNino = dtoA.sCURPNino
				ninoResponsable.sCvePersonaAutorizada = dtoA.sCvePersonaAutorizada
				ninoResponsable.sParentesco = dtoA.sParentesco

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosNinoResponsable.Add(ninoResponsable)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try


	End Function

	''' <summary>
	''' Rebuilds DatosNinosTallaPeso from SEARCH_NINO_TALLA_PESO_SYNC. From here on, the lists
	''' hold BELDETOR.Dto.BDSIAGSync types instead of wsBeldetorSyncSmartClient proxy types. Same
	''' True/False rule as GenerarListadoPersonal.
	''' </summary>
	Private Function GenerarListadoNinoTallaPeso() As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As NinoTallaPesoDao
		Dim dto As New Dto.NinoTallaPesoDto
		Dim lstDao As List(Of Dto.NinoTallaPesoDto)

		Try
			dao = New NinoTallaPesoDao(sqlConnection, sqlTransaction)
			lstDao = dao.SEARCH_NINO_TALLA_PESO_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosNinosTallaPeso.Clear()

			For Each dtoA As Dto.NinoTallaPesoDto In lstDao
				Dim ninosTallaPeso As New BELDETOR.Dto.BDSIAGSync.NinosTallaPesoDtoSync()
				ninosTallaPeso.sCURPNino = dtoA.sCURPNino
				' Local nPeso and nTalla go into iPeso and iTalla. ConvertToNinoTallaPesoDto maps
				' them back the other way.
				ninosTallaPeso.iPeso = dtoA.nPeso
				ninosTallaPeso.iTalla = dtoA.nTalla
				ninosTallaPeso.dFechaMedicion = dtoA.dFechaMedicion
				ninosTallaPeso.sObservaciones = dtoA.sObservaciones
				ninosTallaPeso.sAcciones = dtoA.sAcciones
				' The proxy's iTipoPeso is filled from the local property named iTallaPeso, and
				' the reverse mapping keeps that pairing.
				ninosTallaPeso.iTipoPeso = dtoA.iTallaPeso
				ninosTallaPeso.iTipoTalla = dtoA.iTipoTalla
				ninosTallaPeso.iCveIndPeso = dtoA.iCveIndPeso
				ninosTallaPeso.iCveIndTalla = dtoA.iCveIndTalla
				ninosTallaPeso.iCveIndTalla = dtoA.iCveIndTalla
				ninosTallaPeso.nPC = dtoA.nPC

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosNinosTallaPeso.Add(ninosTallaPeso)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try


	End Function

	''' <summary>
	''' Same pattern for DatosDiscapacidadNino. The local DTO type is DiscapacidadesNinoDto, while
	''' the DAO and sync type use the singular form.
	''' </summary>
	Private Function GenerarListadoDiscapacidadNino() As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As DiscapacidadNinoDao
		Dim dto As New Dto.DiscapacidadesNinoDto
		Dim lstDao As List(Of Dto.DiscapacidadesNinoDto)

		Try
			dao = New DiscapacidadNinoDao(sqlConnection, sqlTransaction)
			lstDao = dao.SEARCH_DISCAPACIDADES_NINO_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosDiscapacidadNino.Clear()

			For Each dtoA As Dto.DiscapacidadesNinoDto In lstDao
				Dim discapacidadNino As New BELDETOR.Dto.BDSIAGSync.DiscapacidadNinoDtoSync()
				discapacidadNino.sCveDiscapacidad = dtoA.sCveDiscapacidad
				discapacidadNino.sCveGrupoDiscapacidad = dtoA.sCveGrupoDiscapacidad
				discapacidadNino.sCURPNino = dtoA.sCURPNino
				discapacidadNino.iConsecutivo = dtoA.iConsecutivo
				discapacidadNino.dFechaInicioDiscapacidad = dtoA.dFechaInicioDiscapacidad
				discapacidadNino.dFechaFinDiscapacidad = dtoA.dFechaFinDiscapacidad

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosDiscapacidadNino.Add(discapacidadNino)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try

	End Function

	''' <summary>
	''' Same pattern for DatosJustificacion: four fields per row, the same four
	''' ConvertToJustificacionDto copies back.
	''' </summary>
	Private Function GenerarListadoJustificacion() As Boolean
		Dim bolRetorno As Boolean = True

		Try
			Dim dao As New JustificacionDao(sqlConnection, sqlTransaction) 'Abrimos Data Access Object
			Dim lstDtoB As List(Of Dto.JustificacionDto) = dao.SEARCH_JUSTIFICACION_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosJustificacion.Clear()

			For Each dtoA In lstDtoB
				Dim justificacion As New BELDETOR.Dto.BDSIAGSync.JustificacionDtoSync
				justificacion.sMesIngreso = dtoA.sMesIngreso
				justificacion.sCURPNino = dtoA.sCURPNino
				justificacion.dFecha = dtoA.dFecha
				justificacion.sObservaciones = dtoA.sObservaciones

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosJustificacion.Add(justificacion)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try


	End Function

	''' <summary>
	''' Same pattern for DatosCartillaVacunacion. The sync type drops the local prefixes (CURPNino,
	''' CveVacuna, FechProg), while bReprogramada keeps the same name on both sides.
	''' </summary>
	Private Function GenerarListadoCartillaVacunacion() As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As CartillaVacunacionDao
		Dim dto As New Dto.CartillaVacunacionDto
		Dim lstDao As List(Of Dto.CartillaVacunacionDto)

		Try
			dao = New CartillaVacunacionDao(sqlConnection, sqlTransaction)
			lstDao = dao.SEARCH_CARTILLA_VACUNACION_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosCartillaVacunacion.Clear()

			For Each dtoA As Dto.CartillaVacunacionDto In lstDao
				Dim cartillaVacunacion As New BELDETOR.Dto.BDSIAGSync.CartillaVacunacionDtoSync()
				cartillaVacunacion.CURPNino = dtoA.sCURPNino
				cartillaVacunacion.CveVacuna = dtoA.sCveVacuna
				cartillaVacunacion.CveDosis = dtoA.sCveDosis
				cartillaVacunacion.FechProg = dtoA.dFechaProg
				cartillaVacunacion.FechAplic = dtoA.dFechaAplic
				cartillaVacunacion.Observaciones = dtoA.sObservaciones
				cartillaVacunacion.CveEsquemaVacunacion = dtoA.iCveEsquemaVacunacion
				cartillaVacunacion.CveTipoAplicacionDosis = dtoA.iCveTipoAplicacionDosis
				cartillaVacunacion.bReprogramada = dtoA.bReprogramada

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosCartillaVacunacion.Add(cartillaVacunacion)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try

	End Function


	''' <summary>
	''' Same pattern for DatosExamenMedico, the widest mapping here. The sync type drops the local
	''' prefixes for the earlier fields, while the fields from sApgar5Minutos onward keep identical
	''' names on both sides.
	''' </summary>
	Private Function GenerarListadoExamenMedico() As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As Inscripcion.ExamenMedicoDao
		Dim dto As New Dto.ExamenMedicoDto
		Dim lstDao As List(Of BELDETOR.Dto.ExamenMedicoDto)

		Try
			dao = New Inscripcion.ExamenMedicoDao(sqlConnection, sqlTransaction)
			lstDao = dao.SEARCH_EXAMEN_MEDICO_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosExamenMedico.Clear()

			For Each dtoA As Dto.ExamenMedicoDto In lstDao
				Dim examenMedico As New BELDETOR.Dto.BDSIAGSync.ExamenMedicoDtoSync()
				examenMedico.CURPNino = dtoA.sCURPNino
				examenMedico.FechaExamen = dtoA.dFechaExamen
				examenMedico.ControlCrecimiento = dtoA.bControlCrecimiento
				examenMedico.Inmunizaciones = dtoA.bInmunizaciones
				examenMedico.Alergias = dtoA.bAlergias
				examenMedico.Convulsiones = dtoA.bConvulsiones
				examenMedico.Fimicos = dtoA.bFimicos
				examenMedico.Cardiopatia = dtoA.bCardiopatia
				examenMedico.Oncologicos = dtoA.bOncologicos
				examenMedico.Endocrinos = dtoA.bEndocrinos
				examenMedico.Hemofilicos = dtoA.bHemofilicos
				examenMedico.Sordera = dtoA.bSordera
				examenMedico.Otros = dtoA.bOtros
				examenMedico.OtrosAntecedentes = dtoA.sOtrosAntecedentes
				examenMedico.EdadMadre = dtoA.iEdadMadre
				examenMedico.G = dtoA.sG
				examenMedico.P = dtoA.sP
				examenMedico.C = dtoA.sC
				examenMedico.A = dtoA.sA
				examenMedico.ControlPrenatal = dtoA.bControlPrenatal
				examenMedico.ControlPrenatalComplicaciones = dtoA.sControlPrenatalComplicaciones
				examenMedico.Vaginal = dtoA.bVaginal
				examenMedico.Abdominal = dtoA.bAbdominal
				examenMedico.MotivoCesarea = dtoA.sMotivoCesarea
				examenMedico.HipoxiaNeonatal = dtoA.bHipoxiaNeonatal
				examenMedico.Apgar = dtoA.sApgar
				examenMedico.PesoPerinatal = dtoA.nPesoPerinatal
				examenMedico.TallaPerinatal = dtoA.sTallaPerinatal
				examenMedico.Incubadora = dtoA.sIncubadora
				examenMedico.SenoMaterno = dtoA.bSenoMaterno
				examenMedico.Formula = dtoA.bFormula
				examenMedico.Mixta = dtoA.bMixta
				examenMedico.Ablactacion = dtoA.sAblactacion
				examenMedico.Destete = dtoA.sDestete
				examenMedico.AntecedentesPersonales = dtoA.sAntecedentesPersonales
				examenMedico.Peso = dtoA.sPeso
				examenMedico.Talla = dtoA.sTalla
				examenMedico.PC = dtoA.sPC
				examenMedico.FC = dtoA.sFC
				examenMedico.FR = dtoA.sFR
				examenMedico.Temperatura = dtoA.sTemperatura
				examenMedico.Cabeza = dtoA.bCabeza
				examenMedico.CavOral = dtoA.bCavOral
				examenMedico.Torax = dtoA.bTorax
				examenMedico.Extremidades = dtoA.bExtremidades
				examenMedico.Ano = dtoA.bAno
				examenMedico.Osteomuscular = dtoA.bOsteomuscular
				examenMedico.ExpNeurologica = dtoA.bExpNeurologica
				examenMedico.Cuello = dtoA.bCuello
				examenMedico.Abdomen = dtoA.bAbdomen
				examenMedico.Genitales = dtoA.bGenitales
				examenMedico.Piel = dtoA.bPiel
				examenMedico.DesPsicomotor = dtoA.bDesPsicomotor
				examenMedico.Diagnostico = dtoA.sDiagnostico
				examenMedico.Apto = dtoA.bApto
				examenMedico.NuevoExamen = dtoA.bNuevoExamen
				examenMedico.NombreMedico = dtoA.sNombreMedico
				examenMedico.Matricula = dtoA.sMatricula
				examenMedico.dFechaEmision = dtoA.dFechaEmision
				examenMedico.dFechaProximaRevaloracion = dtoA.dFechaProximaRevaloracion
				examenMedico.cMotivoEdicion = dtoA.cMotivoEdicion
				'Campos agregados 16-07-2015
				examenMedico.sApgar5Minutos = dtoA.sApgar5Minutos
				examenMedico.bRegurgitacionesOxigeno = dtoA.bRegurgitacionesOxigeno
				examenMedico.bAplicacionMedicamentos = dtoA.bAplicacionMedicamentos
				examenMedico.bEnfermedadCirculatorioCardiopatia = dtoA.bEnfermedadCirculatorioCardiopatia
				examenMedico.bAlimentacionEnteral = dtoA.bAlimentacionEnteral
				examenMedico.bReposoInmovilizacion = dtoA.bReposoInmovilizacion
				examenMedico.bEnfermedadTransmisible = dtoA.bEnfermedadTransmisible
				examenMedico.bPadecimientoNoControlado = dtoA.bPadecimientoNoControlado
				examenMedico.bValoracionEspecialista = dtoA.bValoracionEspecialista
				examenMedico.bEstudiosLaboratorio = dtoA.bEstudiosLaboratorio
				examenMedico.bHeridaContinuidadTejido = dtoA.bHeridaContinuidadTejido
				examenMedico.bCondicionesPermanentes = dtoA.bCondicionesPermanentes
				examenMedico.sIndicacionesParaAtencion = dtoA.sIndicacionesParaAtencion
				examenMedico.bValoracionOtraEspecialidad = dtoA.bValoracionOtraEspecialidad
				examenMedico.sEspecifiqueOtraEspecialidad = dtoA.sEspecifiqueOtraEspecialidad
				examenMedico.bPresentaDiscapacidad = dtoA.bPresentaDiscapacidad
				examenMedico.sReuneCondicionesColumna = dtoA.sReuneCondicionesColumna
				examenMedico.bFisicaMotriz = dtoA.bFisicaMotriz
				examenMedico.bIntelectual = dtoA.bIntelectual
				examenMedico.bSensorial = dtoA.bSensorial
				examenMedico.bMentalPsicosocial = dtoA.bMentalPsicosocial
				examenMedico.bRequiereRehabilitacion = dtoA.bRequiereRehabilitacion
				examenMedico.sEspecifiqueRehabilitacion = dtoA.sEspecifiqueRehabilitacion
				'Campos agregados para Solicitud electrónica
				examenMedico.sMedicoCveDelegacion = dtoA.sMedicoCveDelegacion
				examenMedico.sMedicoCveUnidadMedica = dtoA.sMedicoCveUnidadMedica
				examenMedico.sMedicoCedulaProfesional = dtoA.sMedicoCedulaProfesional


				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosExamenMedico.Add(examenMedico)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try

	End Function

	''' <summary>
	''' Same pattern for DatosVersion: four fields per row, copied unchanged.
	''' </summary>
	Private Function GenerarListadoVersion() As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As VersionDao
		Dim dto As New Dto.VersionDto
		Dim lstDao As List(Of Dto.VersionDto)

		Try
			dao = New VersionDao(sqlConnection, sqlTransaction)
			lstDao = dao.SEARCH_VERSION_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosVersion.Clear()

			For Each dtoA As Dto.VersionDto In lstDao
				Dim versionSync As New BELDETOR.Dto.BDSIAGSync.VersionDtoSync()
				versionSync.sOIDVersion = dtoA.sOIDVersion
				versionSync.sDescripcion = dtoA.sDescripcion
				versionSync.dFecha = dtoA.dFecha
				versionSync.iActual = dtoA.iActual

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosVersion.Add(versionSync)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try

	End Function

	''' <summary>
	''' Same pattern for DatosBitacoraCambioTipoTutor. Each row carries paired Ant and Nva/Nvo
	''' properties, all copied unchanged.
	''' </summary>
	Private Function GenerarListadoBitacoraCambioTipoTutor() As Boolean
		Dim bolRetorno As Boolean = True

		Try
			Dim dao As New BitacoraCambioTipoTutorDao(sqlConnection, sqlTransaction) 'Abrimos Data Access Object
			Dim lstDtoB As List(Of Dto.BitacoraCambioTipoTutorDto) = dao.SEARCH_BITACORA_CAMBIO_TIPO_TUTOR_SYNC()

			Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosBitacoraCambioTipoTutor.Clear()

			For Each dtoA In lstDtoB
				Dim bitacoraCambioTipoTutor As New BELDETOR.Dto.BDSIAGSync.BitacoraCambioTipoTutorDtoSync
				bitacoraCambioTipoTutor.iIdBitacoraCambioTipoTutor = dtoA.iIdBitacoraCambioTipoTutor
				bitacoraCambioTipoTutor.dFechaMovimiento = dtoA.dFechaMovimiento
				bitacoraCambioTipoTutor.cMatriculaAnt = dtoA.cMatriculaAnt
				bitacoraCambioTipoTutor.cRazonSocialAnt = dtoA.cRazonSocialAnt
				bitacoraCambioTipoTutor.cNSSAnt = dtoA.cNSSAnt
				bitacoraCambioTipoTutor.iIdCatTipoTutorAnt = dtoA.iIdCatTipoTutorAnt
				bitacoraCambioTipoTutor.cMatriculaNva = dtoA.cMatriculaNva
				bitacoraCambioTipoTutor.cRazonSocialNva = dtoA.cRazonSocialNva
				bitacoraCambioTipoTutor.cNSSNvo = dtoA.cNSSNvo
				bitacoraCambioTipoTutor.iIdCatTipoTutorNvo = dtoA.iIdCatTipoTutorNvo

				Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosBitacoraCambioTipoTutor.Add(bitacoraCambioTipoTutor)
			Next

			Return bolRetorno
		Catch ex As Exception
			Me.ExceptionList.Add(New AbstractException(ex.Message))
		End Try

	End Function

#End Region

#Region "Enviar Datos"


	''' <summary>
	''' Sends DatosPersonal through the singleton's EnvioPersonal and returns the reply rows, each
	''' carrying bEjecutado and sMensaje for ActualizaStatusEnvioPersonal. The result starts as an
	''' empty list, so if the call throws, the caller gets zero rows and no status update follows.
	''' If GetListExceptionSinc holds any entry after the call, exactly one summary validation error
	''' is added, however many rows failed.
	''' </summary>
	Private Function EnviarPersonal() As List(Of wsBeldetorSyncSmartClient.PersonalDto)
		Dim isError As Boolean = False
		Dim listPersonal As New List(Of wsBeldetorSyncSmartClient.PersonalDto)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			' Raised before the blocking call, so handlers receive the text while the request is
			' still in progress.
			RaiseEvent MandaMensaje("Enviando Información de Personal")
			Try
				listPersonal = .EnvioPersonal()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunos Personales, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try
			Return listPersonal
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarPersonal, sending personnel entries through EnvioPersonalIngreso with
	''' its own summary message.
	''' </summary>
	Private Function EnviarPersonalIngreso() As List(Of wsBeldetorSyncSmartClient.PersonalIngresoDto)
		Dim isError As Boolean = False
		Dim listPersonalIngreso As New List(Of wsBeldetorSyncSmartClient.PersonalIngresoDto)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de Ingresos de Personal")
			Try
				listPersonalIngreso = .EnvioPersonalIngreso()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunos Ingresos de Personal, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try
			Return listPersonalIngreso
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarPersonal, sending personnel removals through EnvioPersonalBaja.
	''' </summary>
	Private Function EnviarPersonalBaja() As List(Of wsBeldetorSyncSmartClient.PersonalBajaDto)
		Dim isError As Boolean = False
		Dim listPersonalBaja As New List(Of wsBeldetorSyncSmartClient.PersonalBajaDto)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de Bajas de Personal")
			Try
				listPersonalBaja = .EnvioPersonalBaja()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunas Bajas de Personal, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try
			Return listPersonalBaja
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarPersonal, sending personnel room changes through EnvioPersonalSala.
	''' </summary>
	Private Function EnviarPersonalSala() As List(Of wsBeldetorSyncSmartClient.PersonalSalaDto)
		Dim isError As Boolean = False
		Dim listPersonalSala As New List(Of wsBeldetorSyncSmartClient.PersonalSalaDto)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de Cambios de Sala de Personal")
			Try
				listPersonalSala = .EnvioPersonalSala()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunas Salas de Personal, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try
			Return listPersonalSala
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarPersonal, sending indicator rows through EnvioIndicadorPersonal.
	''' </summary>
	Private Function EnviarIndicadorPersonal() As List(Of wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto)
		Dim isError As Boolean = False
		Dim listIndicadorPersonal As New List(Of wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de Indicador de Personal")
			Try
				listIndicadorPersonal = .EnvioIndicadorPersonal()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunos Indicadores de Personal, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try
			Return listIndicadorPersonal
		End With

	End Function

	''' <summary>
	''' Sends DatosAsegurado through EnvioAsegurados. Its Catch splits by type: a WebException goes
	''' to ObtieneError for a mapped validation message, and any other exception keeps its message
	''' in ExceptionList. No GetListExceptionSinc summary is added here. Rejected rows surface
	''' instead as sMensaje entries when ActualizaStatusEnvioAsegurado walks the reply.
	''' </summary>
	Private Function EnviarAsegurados() As List(Of wsBeldetorSyncSmartClient.AseguradoDto)
		Dim listAsegurados As New List(Of wsBeldetorSyncSmartClient.AseguradoDto)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de Asegurados")
			Try
				listAsegurados = .EnvioAsegurados()
			Catch ex As Exception
				' The type test comes first because ObtieneError reads WebException.Status.
				' DirectCast succeeds only once the test has confirmed the type.
				If TypeOf ex Is WebException Then
					ObtieneError(DirectCast(ex, WebException))
				Else
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End If
			End Try

			' After a failure this is the empty list created at the top, so
			' ActualizaStatusEnvioAsegurado loops zero times.
			Return listAsegurados
		End With

	End Function

	''' <summary>
	''' Sends DatosNinos through EnvioNinos. There is no GetListExceptionSinc check, so per-row
	''' rejections appear only through ActualizaStatusEnvioNinos.
	''' </summary>
	Private Function EnviarNinos() As List(Of wsBeldetorSyncSmartClient.NinoDto)
		Dim isError As Boolean = False
		Dim listNinos As New List(Of wsBeldetorSyncSmartClient.NinoDto)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de Niños")
			Try
				listNinos = .EnvioNinos()
			Catch ex As Exception
				ObtieneError(ex)
			End Try

			Return listNinos
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarPersonal for children's room changes, through EnvioSalasNino.
	''' </summary>
	Private Function EnviarSalasNino() As List(Of wsBeldetorSyncSmartClient.SalaNinoDto)
		Dim isError As Boolean = False
		Dim listSalasNino As New List(Of wsBeldetorSyncSmartClient.SalaNinoDto)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de Cambios de Sala de los Niños")
			Try
				listSalasNino = .EnvioSalasNino()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunas Salas de Niño, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try

			Return listSalasNino
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarPersonal for attendance, through EnvioAsistencias.
	''' </summary>
	Private Function EnviarAsistencias() As List(Of wsBeldetorSyncSmartClient.AsistenciaDto)
		Dim isError As Boolean = False
		Dim listAsistencias As New List(Of wsBeldetorSyncSmartClient.AsistenciaDto)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de Asistencias")
			Try
				listAsistencias = .EnvioAsistencias()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunas Asistencias, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try

			Return listAsistencias
		End With

	End Function

	''' <summary>
	''' Sends DatosSolicitud through EnvioSolicitudes with no summary check. Rejections appear as
	''' sMensaje entries in ActualizaStatusEnvioSolicitud.
	''' </summary>
	Private Function EnviarSolicitudes() As List(Of wsBeldetorSyncSmartClient.SolicitudDto)
		Dim isError As Boolean = False
		Dim listSolicitudes As New List(Of wsBeldetorSyncSmartClient.SolicitudDto)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de Solicitud")
			Try
				listSolicitudes = .EnvioSolicitudes()
			Catch ex As Exception
				ObtieneError(ex)
			End Try

			Return listSolicitudes
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarPersonal for removals, through EnvioBaja.
	''' </summary>
	Private Function EnviarBajas() As List(Of wsBeldetorSyncSmartClient.BajaDto)
		Dim isError As Boolean = False
		Dim listBajas As New List(Of wsBeldetorSyncSmartClient.BajaDto)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de Bajas")
			Try
				listBajas = .EnvioBaja()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunas Bajas, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try

			Return listBajas
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarPersonal for employer records, through EnvioEmpresaAsegurado.
	''' </summary>
	Private Function EnviarEmpresaAsegurado() As List(Of wsBeldetorSyncSmartClient.EmpresaAseguradoDto)
		Dim isError As Boolean = False
		Dim listEmpresaAsegurado As New List(Of wsBeldetorSyncSmartClient.EmpresaAseguradoDto)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de EmpresaAsegurado")
			Try
				listEmpresaAsegurado = .EnvioEmpresaAsegurado()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunas Empresas de Asegurados, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try

			Return listEmpresaAsegurado
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarPersonal for authorized-person attendance, through
	''' EnvioAsistenciasPersonasAut.
	''' </summary>
	Private Function EnviarAsistenciaPersonaAut() As List(Of wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto)
		Dim isError As Boolean = False
		Dim listAsistenciaPersonaAut As New List(Of wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de AsistenciaPersonaAut")
			Try
				listAsistenciaPersonaAut = .EnvioAsistenciasPersonasAut()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunas Asistencias de Personas Autorizadas, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try

			Return listAsistenciaPersonaAut
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarPersonal for authorized persons, through EnvioPersonasAutorizadas.
	''' </summary>
	Private Function EnviarPersonasAutorizadas() As List(Of wsBeldetorSyncSmartClient.PersonaAutorizadaDto)
		Dim isError As Boolean = False
		Dim listPersonaAutorizada As New List(Of wsBeldetorSyncSmartClient.PersonaAutorizadaDto)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de PersonasAutorizadas")
			Try
				listPersonaAutorizada = .EnvioPersonasAutorizadas()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunas Personas Autorizadas, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try

			Return listPersonaAutorizada
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarPersonal for exam schedules, through EnvioEvDProgramacionNinoExamen.
	''' </summary>
	Private Function EnviarEvDProgramacionNinoExamen() As List(Of wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto)
		Dim isError As Boolean = False
		Dim listEvDProgramacionNinoExamen As New List(Of wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de PersonasAutorizadas")
			Try
				listEvDProgramacionNinoExamen = .EnvioEvDProgramacionNinoExamen()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunas Programaciones de Examen de la Evaluación del Desarrollo del Niño, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try

			Return listEvDProgramacionNinoExamen
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarPersonal for exam answers, through EnvioEvDRespuestaExamen.
	''' </summary>
	Private Function EnviarEvDRespuestaExamen() As List(Of wsBeldetorSyncSmartClient.EvDRespuestaExamenDto)
		Dim isError As Boolean = False
		Dim listEvDRespuestaExamen As New List(Of wsBeldetorSyncSmartClient.EvDRespuestaExamenDto)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de PersonasAutorizadas")
			Try
				listEvDRespuestaExamen = .EnvioEvDRespuestaExamen()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunas Respuestas del Examen de la Evaluación del Desarrollo del Niño, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try

			Return listEvDRespuestaExamen
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarPersonal for responsible-person links, through EnvioNinoResponsable.
	''' </summary>
	Private Function EnviarNinoResponsable() As List(Of wsBeldetorSyncSmartClient.NinoResponsableDto)
		Dim isError As Boolean = False
		Dim listNinoResponsable As New List(Of wsBeldetorSyncSmartClient.NinoResponsableDto)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de PersonasAutorizadas")
			Try
				listNinoResponsable = .EnvioNinoResponsable()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunos Responsables de Niños, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try

			Return listNinoResponsable
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarPersonal, but the reply rows are BDSIAGSync NinosTallaPesoDtoSync
	''' objects, which also carry bEjecutado and sMensaje.
	''' </summary>
	Private Function EnviarNinoTallaPeso() As List(Of BELDETOR.Dto.BDSIAGSync.NinosTallaPesoDtoSync)
		Dim isError As Boolean = False
		Dim listNinoTallaPeso As New List(Of BELDETOR.Dto.BDSIAGSync.NinosTallaPesoDtoSync)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de Niños Talla Peso")
			Try
				listNinoTallaPeso = .EnvioNinoTallaPeso()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunas Mediciones de Talla y Peso de Niños, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try

			Return listNinoTallaPeso
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarNinoTallaPeso, sending DiscapacidadNinoDtoSync rows through
	''' EnvioDiscapacidadNino.
	''' </summary>
	Private Function EnviarDiscapacidadNino() As List(Of BELDETOR.Dto.BDSIAGSync.DiscapacidadNinoDtoSync)
		Dim isError As Boolean = False
		Dim listDiscapacidadNino As New List(Of BELDETOR.Dto.BDSIAGSync.DiscapacidadNinoDtoSync)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de Discapacidades Niños")
			Try
				listDiscapacidadNino = .EnvioDiscapacidadNino()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunas Discapacidades de Niños, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try

			Return listDiscapacidadNino
		End With

	End Function

	''' <summary>
	''' Sends the tutor-change log through EnvioBitacoraCambioTipoTutor without a summary check.
	''' Rejections surface only in ActualizaStatusEnvioBitacoraCambioTipoTutor.
	''' </summary>
	Private Function EnviarBitacoraCambioTipoTutor() As List(Of BELDETOR.Dto.BDSIAGSync.BitacoraCambioTipoTutorDtoSync)
		Dim listBitacoraCambioTipoTutor As New List(Of BELDETOR.Dto.BDSIAGSync.BitacoraCambioTipoTutorDtoSync)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de BitacoraCambioTipoTutor")
			Try
				listBitacoraCambioTipoTutor = .EnvioBitacoraCambioTipoTutor()
			Catch ex As Exception
				ObtieneError(ex)
			End Try

			Return listBitacoraCambioTipoTutor
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarPersonal for JustificacionDtoSync rows, through EnvioJustificacion.
	''' </summary>
	Private Function EnviarJustificacion() As List(Of BELDETOR.Dto.BDSIAGSync.JustificacionDtoSync)
		Dim listJustificacion As New List(Of BELDETOR.Dto.BDSIAGSync.JustificacionDtoSync)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de Justificacion")
			Try
				listJustificacion = .EnvioJustificacion()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunas Justificaciones, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try

			Return listJustificacion
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarPersonal for vaccination records, through EnvioCartillaVacunacion.
	''' </summary>
	Private Function EnviarCartillaVacunacion() As List(Of BELDETOR.Dto.BDSIAGSync.CartillaVacunacionDtoSync)
		Dim isError As Boolean = False
		Dim listCartillaVacunacion As New List(Of BELDETOR.Dto.BDSIAGSync.CartillaVacunacionDtoSync)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de Cartilla vacunación")
			Try
				listCartillaVacunacion = .EnvioCartillaVacunacion()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunas Catillas de Vacunación, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try

			Return listCartillaVacunacion
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarPersonal for medical exams, through EnvioExamenMedico.
	''' </summary>
	Private Function EnviarExamenMedico() As List(Of BELDETOR.Dto.BDSIAGSync.ExamenMedicoDtoSync)
		Dim isError As Boolean = False
		Dim listExamenMedico As New List(Of BELDETOR.Dto.BDSIAGSync.ExamenMedicoDtoSync)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de Examen Médico")
			Try
				listExamenMedico = .EnvioExamenMedico()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunos Exámenes Médicos, favor de verificar el archivo Log.")
				End If
			Catch ex As Exception
				ObtieneError(ex)
			End Try

			Return listExamenMedico
		End With

	End Function

	''' <summary>
	''' Same shape as EnviarPersonal for version rows, through EnvioVersion.
	''' </summary>
	Private Function EnviarVersion() As List(Of BELDETOR.Dto.BDSIAGSync.VersionDtoSync)
		Dim isError As Boolean = False
		Dim listVersion As New List(Of BELDETOR.Dto.BDSIAGSync.VersionDtoSync)
		With Proxy.Sincronizacion.EnvioInformacion.Instancia
			RaiseEvent MandaMensaje("Enviando Información de Versión")
			Try
				listVersion = .EnvioVersion()
				If .GetListExceptionSinc.Count > 0 Then
					Me.AddValidationError("No se sincronizó la información de algunas Versiones, favor de verificar el archivo Log.")
				End If

			Catch ex As Exception
				ObtieneError(ex)
			End Try

			Return listVersion
		End With

	End Function

#End Region


#Region "Actualizar Status de los Datos Enviados"

	''' <summary>
	''' Walks the service reply for insured persons. A row with bEjecutado set is converted back and
	''' written with UPDATE_ASEGURADO_SYNC; a row without it adds its sMensaje to ExceptionList.
	''' Each update has its own Try, so one failed row does not stop the rest. Always returns True,
	''' so failures show only in ExceptionList. Example: replies A (accepted), B (rejected with
	''' message M) and C (accepted, update throws) leave A updated and ExceptionList holding M plus
	''' C's exception message.
	''' </summary>
	Private Function ActualizaStatusEnvioAsegurado(ByVal listAsegurados As List(Of wsBeldetorSyncSmartClient.AseguradoDto)) As Boolean
		Dim bolRetorno As Boolean = True
		' Created outside the loop's Try. If construction throws, the exception leaves this method
		' before any row is updated.
		Dim dao As New AseguradoDao(sqlConnection, sqlTransaction)

		For Each aseg As wsBeldetorSyncSmartClient.AseguradoDto In listAsegurados
			If aseg.bEjecutado Then
				Try
					dao.UPDATE_ASEGURADO_SYNC(ConvertToAseguradoDto(aseg))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				' The server-supplied text is recorded as it arrives.
				Me.ExceptionList.Add(New AbstractException(aseg.sMensaje))
			End If
		Next

		Return bolRetorno
	End Function

	''' <summary>
	''' Same loop and True result as ActualizaStatusEnvioAsegurado, writing accepted personnel rows
	''' with UPDATE_PERSONAL_SYNC.
	''' </summary>
	Private Function ActualizaStatusEnvioPersonal(ByVal listPersonal As List(Of wsBeldetorSyncSmartClient.PersonalDto)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New Personal.PersonalDao(sqlConnection, sqlTransaction)

		For Each pers As wsBeldetorSyncSmartClient.PersonalDto In listPersonal
			If pers.bEjecutado Then
				Try
					dao.UPDATE_PERSONAL_SYNC(ConvertToPersonalDto(pers))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(pers.sMensaje))
			End If
		Next

		Return bolRetorno
	End Function

	''' <summary>
	''' Same loop as ActualizaStatusEnvioAsegurado for personnel entries, through
	''' UPDATE_PERSONALINGRESO_SYNC.
	''' </summary>
	Private Function ActualizaStatusEnvioPersonalIngreso(ByVal listPersonalIngreso As List(Of wsBeldetorSyncSmartClient.PersonalIngresoDto)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New Personal.PersonalIngresoDao(sqlConnection, sqlTransaction)

		For Each pers As wsBeldetorSyncSmartClient.PersonalIngresoDto In listPersonalIngreso
			If pers.bEjecutado Then
				Try
					dao.UPDATE_PERSONALINGRESO_SYNC(ConvertToPersonalIngresoDto(pers))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(pers.sMensaje))
			End If
		Next

		Return bolRetorno

	End Function

	''' <summary>
	''' Same loop as ActualizaStatusEnvioAsegurado for personnel removals, through
	''' UPDATE_PERSONALBAJA_SYNC.
	''' </summary>
	Private Function ActualizaStatusEnvioPersonalBaja(ByVal listPersonalBaja As List(Of wsBeldetorSyncSmartClient.PersonalBajaDto)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New Personal.PersonalBajaDao(sqlConnection, sqlTransaction)

		For Each pers As wsBeldetorSyncSmartClient.PersonalBajaDto In listPersonalBaja
			If pers.bEjecutado Then
				Try
					dao.UPDATE_PERSONALBAJA_SYNC(ConvertToPersonalBajaDto(pers))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(pers.sMensaje))
			End If
		Next

		Return bolRetorno

	End Function

	''' <summary>
	''' Same loop as ActualizaStatusEnvioAsegurado for personnel room changes, through
	''' UPDATE_PERSONALSALA_SYNC.
	''' </summary>
	Private Function ActualizaStatusEnvioPersonalSala(ByVal listPersonalSala As List(Of wsBeldetorSyncSmartClient.PersonalSalaDto)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New Personal.PersonalSalaDao(sqlConnection, sqlTransaction)

		For Each pers As wsBeldetorSyncSmartClient.PersonalSalaDto In listPersonalSala
			If pers.bEjecutado Then
				Try
					dao.UPDATE_PERSONALSALA_SYNC(ConvertToPersonalSalaDto(pers))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(pers.sMensaje))
			End If
		Next

		Return bolRetorno

	End Function

	''' <summary>
	''' Same loop as ActualizaStatusEnvioAsegurado for indicator rows, through
	''' UPDATE_INDICADORPERSONAL_SYNC.
	''' </summary>
	Private Function ActualizaStatusEnvioIndicadorPersonal(ByVal listIndicadorPersonal As List(Of wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New Personal.IndicadorPersonalDao(sqlConnection, sqlTransaction)

		For Each pers As wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto In listIndicadorPersonal
			If pers.bEjecutado Then
				Try
					dao.UPDATE_INDICADORPERSONAL_SYNC(ConvertToIndicadorPersonalDto(pers))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(pers.sMensaje))
			End If
		Next

		Return bolRetorno

	End Function

	''' <summary>
	''' Same loop as ActualizaStatusEnvioAsegurado for children. This is the only place rejected
	''' child rows are reported, because EnviarNinos adds no summary.
	''' </summary>
	Private Function ActualizaStatusEnvioNinos(ByVal listNinos As List(Of wsBeldetorSyncSmartClient.NinoDto)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New NinoDao(sqlConnection, sqlTransaction)

		For Each nin As wsBeldetorSyncSmartClient.NinoDto In listNinos
			If nin.bEjecutado Then
				Try
					dao.UPDATE_NINO_SYNC(ConvertToNinoDto(nin))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(nin.sMensaje))
			End If
		Next

		Return bolRetorno
	End Function

	''' <summary>
	''' Same loop as ActualizaStatusEnvioAsegurado for children's rooms, through
	''' UPDATE_SALANINO_SYNC.
	''' </summary>
	Private Function ActualizaStatusEnvioSalasNino(ByVal listSalasNino As List(Of wsBeldetorSyncSmartClient.SalaNinoDto)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New SalaNinoDao(sqlConnection, sqlTransaction)

		For Each salNin As wsBeldetorSyncSmartClient.SalaNinoDto In listSalasNino
			If salNin.bEjecutado Then
				Try
					dao.UPDATE_SALANINO_SYNC(ConvertToSalaNinoDto(salNin))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(salNin.sMensaje))
			End If
		Next

		Return bolRetorno
	End Function

	''' <summary>
	''' Same loop as ActualizaStatusEnvioAsegurado for attendance, through UPDATE_ASISTENCIA_SYNC.
	''' </summary>
	Private Function ActualizaStatusEnvioAsistencias(ByVal listAsistencias As List(Of wsBeldetorSyncSmartClient.AsistenciaDto)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New AsistenciaDao(sqlConnection, sqlTransaction)

		For Each asist As wsBeldetorSyncSmartClient.AsistenciaDto In listAsistencias
			If asist.bEjecutado Then
				Try
					dao.UPDATE_ASISTENCIA_SYNC(ConvertToAsistenciaDto(asist))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(asist.sMensaje))
			End If
		Next

		Return bolRetorno
	End Function

	''' <summary>
	''' Same loop as ActualizaStatusEnvioAsegurado for requests. ConvertToSolicitudDto copies
	''' bEjecutado into bEnviar, and it runs only for accepted rows, so every DTO reaching
	''' UPDATE_SOLICITUD_SYNC has bEnviar True.
	''' </summary>
	Private Function ActualizaStatusEnvioSolicitud(ByVal listSolicitudes As List(Of wsBeldetorSyncSmartClient.SolicitudDto)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New Inscripcion.SolicitudDao(sqlConnection, sqlTransaction)

		For Each solic As wsBeldetorSyncSmartClient.SolicitudDto In listSolicitudes
			If solic.bEjecutado Then
				Try
					dao.UPDATE_SOLICITUD_SYNC(ConvertToSolicitudDto(solic))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(solic.sMensaje))
			End If
		Next

		Return bolRetorno
	End Function

	''' <summary>
	''' Same loop for removals. As with requests, every DTO given to UPDATE_BAJA_SYNC carries
	''' bEnviar True, because ConvertToBajaDto runs only inside the accepted branch.
	''' </summary>
	Private Function ActualizaStatusEnvioBajas(ByVal listBajas As List(Of wsBeldetorSyncSmartClient.BajaDto)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New BajasDao(sqlConnection, sqlTransaction)

		For Each baj As wsBeldetorSyncSmartClient.BajaDto In listBajas
			If baj.bEjecutado Then
				Try
					dao.UPDATE_BAJA_SYNC(ConvertToBajaDto(baj))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(baj.sMensaje))
			End If
		Next

		Return bolRetorno
	End Function

	''' <summary>
	''' Same loop for employer records. Again bEnviar is True on every DTO reaching
	''' UPDATE_EMPRESAASEGURADO_SYNC.
	''' </summary>
	Private Function ActualizaStatusEnvioEmpresaAsegurado(ByVal listEmpresaAsegurado As List(Of wsBeldetorSyncSmartClient.EmpresaAseguradoDto)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New EmpresaAseguradoDao(sqlConnection, sqlTransaction)

		For Each baj As wsBeldetorSyncSmartClient.EmpresaAseguradoDto In listEmpresaAsegurado
			If baj.bEjecutado Then
				Try
					dao.UPDATE_EMPRESAASEGURADO_SYNC(ConvertToEmpresaAseguradoDto(baj))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(baj.sMensaje))
			End If
		Next

		Return bolRetorno
	End Function

	''' <summary>
	''' Same loop as ActualizaStatusEnvioAsegurado for authorized-person attendance.
	''' </summary>
	Private Function ActualizaStatusEnvioAsistenciaPersonaAut(ByVal listAsistenciaPersonaAut As List(Of wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New AsistenciaPersonaAutDao(sqlConnection, sqlTransaction)

		For Each asistPersAut As wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto In listAsistenciaPersonaAut
			If asistPersAut.bEjecutado Then
				Try
					dao.UPDATE_ASISTENCIA_PERSONA_AUTORIZADA_SYNC(ConvertToAsistenciaPersonaAutDto(asistPersAut))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(asistPersAut.sMensaje))
			End If
		Next

		Return bolRetorno
	End Function

	''' <summary>
	''' Same loop as ActualizaStatusEnvioAsegurado for authorized persons, through
	''' UPDATE_PERSONA_AUTORIZADA_SYNC.
	''' </summary>
	Private Function ActualizaStatusEnvioPersonasAutorizadas(ByVal listPersonaAutorizada As List(Of wsBeldetorSyncSmartClient.PersonaAutorizadaDto)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New PersonaAutorizadaDao(sqlConnection, sqlTransaction)

		For Each pers As wsBeldetorSyncSmartClient.PersonaAutorizadaDto In listPersonaAutorizada
			If pers.bEjecutado Then
				Try
					dao.UPDATE_PERSONA_AUTORIZADA_SYNC(ConvertToPersonaAutorizadaDto(pers))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(pers.sMensaje))
			End If
		Next

		Return bolRetorno

	End Function

	''' <summary>
	''' Same loop as ActualizaStatusEnvioAsegurado for exam schedules.
	''' </summary>
	Private Function ActualizaStatusEnvioEvDProgramacionNinoExamen(ByVal listEvDProgramacionNinoExamen As List(Of wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction)

		For Each evdProgramacionNinoExamen As wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto In listEvDProgramacionNinoExamen
			If evdProgramacionNinoExamen.bEjecutado Then
				Try
					dao.UPDATE_EVD_PROGRAMACION_NINO_EXAMEN_SYNC(ConvertToEvDProgramacionNinoExamenDto(evdProgramacionNinoExamen))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(evdProgramacionNinoExamen.sMensaje))
			End If
		Next

		Return bolRetorno

	End Function

	''' <summary>
	''' Same loop as ActualizaStatusEnvioAsegurado for exam answers.
	''' </summary>
	Private Function ActualizaStatusEnvioEvDRespuestaExamen(ByVal listEvDRespuestaExamen As List(Of wsBeldetorSyncSmartClient.EvDRespuestaExamenDto)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New EvDRespuestaExamenDao(sqlConnection, sqlTransaction)

		For Each evdRespuestaExamen As wsBeldetorSyncSmartClient.EvDRespuestaExamenDto In listEvDRespuestaExamen
			If evdRespuestaExamen.bEjecutado Then
				Try
					dao.UPDATE_EVD_RESPUESTA_EXAMEN_SYNC(ConvertToEvDRespuestaExamenDto(evdRespuestaExamen))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(evdRespuestaExamen.sMensaje))
			End If
		Next

		Return bolRetorno

	End Function

	''' <summary>
	''' Same loop as ActualizaStatusEnvioAsegurado for responsible-person links.
	''' </summary>
	Private Function ActualizaStatusEnvioNinoResponsable(ByVal listNinoResponsable As List(Of wsBeldetorSyncSmartClient.NinoResponsableDto)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New NinoResponsableDao(sqlConnection, sqlTransaction)

		For Each ninoResponsable As wsBeldetorSyncSmartClient.NinoResponsableDto In listNinoResponsable
			If ninoResponsable.bEjecutado Then
				Try
					dao.UPDATE_NINO_RESPONSABLE_SYNC(ConvertToNinoResponsableDto(ninoResponsable))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(ninoResponsable.sMensaje))
			End If
		Next

		Return bolRetorno

	End Function

	''' <summary>
	''' Same loop, but over BDSIAGSync NinosTallaPesoDtoSync rows, which expose the same bEjecutado
	''' and sMensaje pair as the proxy types.
	''' </summary>
	Private Function ActualizaStatusEnvioNinoTallaPeso(ByVal listNinoTallaPeso As List(Of BELDETOR.Dto.BDSIAGSync.NinosTallaPesoDtoSync)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New NinoTallaPesoDao(sqlConnection, sqlTransaction)

		For Each ninoTallaPeso As BELDETOR.Dto.BDSIAGSync.NinosTallaPesoDtoSync In listNinoTallaPeso
			If ninoTallaPeso.bEjecutado Then
				Try
					dao.UPDATE_NINO_TALLA_PESO_SYNC(ConvertToNinoTallaPesoDto(ninoTallaPeso))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(ninoTallaPeso.sMensaje))
			End If
		Next

		Return bolRetorno

	End Function

	''' <summary>
	''' Same loop as ActualizaStatusEnvioNinoTallaPeso for disability rows, through
	''' UPDATE_DISCAPACIDADES_NINO_SYNC.
	''' </summary>
	Private Function ActualizaStatusEnvioDiscapacidadNino(ByVal listDiscapacidadNino As List(Of BELDETOR.Dto.BDSIAGSync.DiscapacidadNinoDtoSync)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New DiscapacidadNinoDao(sqlConnection, sqlTransaction)

		For Each discapacidadNino As BELDETOR.Dto.BDSIAGSync.DiscapacidadNinoDtoSync In listDiscapacidadNino
			If discapacidadNino.bEjecutado Then
				Try
					dao.UPDATE_DISCAPACIDADES_NINO_SYNC(ConvertToDiscapacidadNinoDto(discapacidadNino))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(discapacidadNino.sMensaje))
			End If
		Next

		Return bolRetorno

	End Function

	''' <summary>
	''' Same loop for tutor-change log rows. Rejections are reported only here, since
	''' EnviarBitacoraCambioTipoTutor adds no summary.
	''' </summary>
	Private Function ActualizaStatusEnvioBitacoraCambioTipoTutor(ByVal listBitacoraCambioTipoTutor As List(Of BELDETOR.Dto.BDSIAGSync.BitacoraCambioTipoTutorDtoSync)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New BitacoraCambioTipoTutorDao(sqlConnection, sqlTransaction)

		For Each bitacoraCambioTipoTutor As BELDETOR.Dto.BDSIAGSync.BitacoraCambioTipoTutorDtoSync In listBitacoraCambioTipoTutor
			If bitacoraCambioTipoTutor.bEjecutado Then
				Try
					dao.UPDATE_BITACORA_CAMBIO_TIPO_TUTOR_SYNC(ConvertToBitacoraCambioTipoTutorDto(bitacoraCambioTipoTutor))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(bitacoraCambioTipoTutor.sMensaje))
			End If
		Next

		Return bolRetorno

	End Function

	''' <summary>
	''' Same loop as ActualizaStatusEnvioNinoTallaPeso for justification rows.
	''' </summary>
	Private Function ActualizaStatusEnvioJustificacion(ByVal listJustificacion As List(Of BELDETOR.Dto.BDSIAGSync.JustificacionDtoSync)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New JustificacionDao(sqlConnection, sqlTransaction)

		For Each justificacion As BELDETOR.Dto.BDSIAGSync.JustificacionDtoSync In listJustificacion
			If justificacion.bEjecutado Then
				Try
					dao.UPDATE_JUSTIFICACION_SYNC(ConvertToJustificacionDto(justificacion))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(justificacion.sMensaje))
			End If
		Next

		Return bolRetorno

	End Function

	''' <summary>
	''' Same loop as ActualizaStatusEnvioNinoTallaPeso for vaccination records.
	''' </summary>
	Private Function ActualizaStatusEnvioCartillaVacunacion(ByVal listCartillaVacunacion As List(Of BELDETOR.Dto.BDSIAGSync.CartillaVacunacionDtoSync)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New CartillaVacunacionDao(sqlConnection, sqlTransaction)

		For Each cartillaVacunacion As BELDETOR.Dto.BDSIAGSync.CartillaVacunacionDtoSync In listCartillaVacunacion
			If cartillaVacunacion.bEjecutado Then
				Try
					dao.UPDATE_CARTILLA_VACUNACION_SYNC(ConvertToCartillaVacunacionDto(cartillaVacunacion))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(cartillaVacunacion.sMensaje))
			End If
		Next

		Return bolRetorno

	End Function

	''' <summary>
	''' Same loop as ActualizaStatusEnvioNinoTallaPeso for medical exams.
	''' </summary>
	Private Function ActualizaStatusEnvioExamenMedico(ByVal listExamenMedico As List(Of BELDETOR.Dto.BDSIAGSync.ExamenMedicoDtoSync)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New Inscripcion.ExamenMedicoDao(sqlConnection, sqlTransaction)

		For Each examenMedico As BELDETOR.Dto.BDSIAGSync.ExamenMedicoDtoSync In listExamenMedico
			If examenMedico.bEjecutado Then
				Try
					dao.UPDATE_EXAMEN_MEDICO_SYNC(ConvertToExamenMedicoDto(examenMedico))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(examenMedico.sMensaje))
			End If
		Next

		Return bolRetorno

	End Function

	''' <summary>
	''' Same loop as ActualizaStatusEnvioNinoTallaPeso for version rows.
	''' </summary>
	Private Function ActualizaStatusEnvioVersion(ByVal listVersion As List(Of BELDETOR.Dto.BDSIAGSync.VersionDtoSync)) As Boolean
		Dim bolRetorno As Boolean = True
		Dim dao As New VersionDao(sqlConnection, sqlTransaction)

		For Each version As BELDETOR.Dto.BDSIAGSync.VersionDtoSync In listVersion
			If version.bEjecutado Then
				Try
					dao.UPDATE_VERSION_SYNC(ConvertToVersionDto(version))
				Catch ex As Exception
					Me.ExceptionList.Add(New AbstractException(ex.Message))
				End Try
			Else
				Me.ExceptionList.Add(New AbstractException(version.sMensaje))
			End If
		Next

		Return bolRetorno

	End Function

#End Region

#Region "Conversion de Dto Proxy a Dto General"

	''' <summary>
	''' Builds a fresh local DTO from a personnel reply row for UPDATE_PERSONAL_SYNC. The 22
	''' properties are the same ones GenerarListadoPersonal sends, so a field added to one mapping
	''' needs adding to the other.
	''' </summary>
	Private Function ConvertToPersonalDto(ByVal dtows As wsBeldetorSyncSmartClient.PersonalDto) As Dto.PersonalDto

		Dim dto As New Dto.PersonalDto()

		dto.sNss = dtows.sNss
		dto.sNombre = dtows.sNombre
		dto.sApellidoPaterno = dtows.sApellidoPaterno
		dto.sApellidoMaterno = dtows.sApellidoMaterno
		dto.sCveEstadoCivil = dtows.sCveEstadoCivil
		dto.sCalle = dtows.sCalle
		dto.sNumeroExterior = dtows.sNumeroExterior
		dto.sNumeroInterior = dtows.sNumeroInterior
		dto.sCodigoPostal = dtows.sCodigoPostal
		dto.sColonia = dtows.sColonia
		dto.siCveEntidadFederativa = dtows.siCveEntidadFederativa
		dto.siCveMunicipio = dtows.siCveMunicipio
		dto.sTelefono = dtows.sTelefono
		dto.sTelefonoCelular = dtows.sTelefonoCelular
		dto.sCorreoElectronico = dtows.sCorreoElectronico
		dto.siCveEstadoContrato = dtows.siCveEstadoContrato
		dto.siEstatus = dtows.siEstatus
		dto.sCveNumeroSala = dtows.sCveNumeroSala
		dto.sObservaciones = dtows.sObservaciones
		dto.sCurp = dtows.sCurp
		dto.siCveCategoria = dtows.siCveCategoria
		dto.sCveTurno = dtows.sCveTurno

		Return dto
	End Function

	''' <summary>
	''' Copies the five personnel-entry fields back for UPDATE_PERSONALINGRESO_SYNC.
	''' </summary>
	Private Function ConvertToPersonalIngresoDto(ByVal dtows As wsBeldetorSyncSmartClient.PersonalIngresoDto) As Dto.PersonalIngresoDto

		Dim dto As New Dto.PersonalIngresoDto()

		dto.sMes = dtows.sMes
		dto.siFolio = dtows.siFolio
		dto.sAnio = dtows.sAnio
		dto.sCurp = dtows.sCurp
		dto.dFechaIngreso = dtows.dFechaIngreso

		Return dto
	End Function

	''' <summary>
	''' Copies the three removal fields back for UPDATE_PERSONALBAJA_SYNC.
	''' </summary>
	Private Function ConvertToPersonalBajaDto(ByVal dtows As wsBeldetorSyncSmartClient.PersonalBajaDto) As Dto.PersonalBajaDto

		Dim dto As New Dto.PersonalBajaDto()

		dto.iConsecutivo = dtows.iConsecutivo
		dto.sCurp = dtows.sCurp
		dto.dFechaBaja = dtows.dFechaBaja

		Return dto
	End Function

	''' <summary>
	''' Reverses the dFechaInicio to dFechaIncio pairing used when the list was built.
	''' </summary>
	Private Function ConvertToPersonalSalaDto(ByVal dtows As wsBeldetorSyncSmartClient.PersonalSalaDto) As Dto.PersonalSalaDto

		Dim dto As New Dto.PersonalSalaDto()

		dto.iConsecutivo = dtows.iConsecutivo
		dto.sCurp = dtows.sCurp
		dto.sCveNumeroSala = dtows.sCveNumeroSala
		dto.dFechaIncio = dtows.dFechaInicio
		dto.dFechaFin = dtows.dFechaFin

		Return dto
	End Function

	''' <summary>
	''' Sets only iConsecutivo, sCurp, dFecha and sHora. Every other property of the new DTO keeps
	''' its default when UPDATE_INDICADORPERSONAL_SYNC receives it.
	''' </summary>
	Private Function ConvertToIndicadorPersonalDto(ByVal dtows As wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto) As Dto.IndicadorPersonalDto

		Dim dto As New Dto.IndicadorPersonalDto()

		dto.iConsecutivo = dtows.iConsecutivo
		dto.sCurp = dtows.sCurp
		dto.dFecha = dtows.dFecha
		dto.sHora = dtows.sHora

		Return dto
	End Function

	''' <summary>
	''' Copies the ten child fields back, matching GenerarListadoNinos.
	''' </summary>
	Private Function ConvertToNinoDto(ByVal dtows As wsBeldetorSyncSmartClient.NinoDto) As Dto.NinoDto

		Dim dto As New Dto.NinoDto()

		dto.sApellidoPaterno = dtows.sApellidoPaterno
		dto.sCURPNino = dtows.sCURPNino
		dto.sApellidoMaterno = dtows.sApellidoMaterno
		dto.sNombre = dtows.sNombre
		dto.dFechaNacimiento = dtows.dFechaNacimiento
		dto.dFechaInscripcion = dtows.dFechaInscripcion
		dto.sNSS = dtows.sNSS
		dto.sGenero = dtows.sGenero
		dto.siCveEstatus = dtows.siCveEstatus
		dto.iNumeroModificacion = dtows.iNumeroModificacion

		Return dto
	End Function

	''' <summary>
	''' Copies the seven room fields back, matching GenerarListadoSalasNino.
	''' </summary>
	Private Function ConvertToSalaNinoDto(ByVal dtows As wsBeldetorSyncSmartClient.SalaNinoDto) As Dto.SalaNinoDto

		Dim dto As New Dto.SalaNinoDto()

		dto.sCURPNino = dtows.sCURPNino
		dto.sCveTurno = dtows.sCveTurno
		dto.sMesIngreso = dtows.sMesIngreso
		dto.sCveNumeroSala = dtows.sCveNumeroSala
		dto.sCveNumeroUnidad = dtows.sCveNumeroUnidad
		dto.sCveDelegacion = dtows.sCveDelegacion
		dto.dFechaRegistro = dtows.dFechaRegistro

		Return dto
	End Function

	''' <summary>
	''' Copies the seven attendance fields back for UPDATE_ASISTENCIA_SYNC.
	''' </summary>
	Private Function ConvertToAsistenciaDto(ByVal dtows As wsBeldetorSyncSmartClient.AsistenciaDto) As Dto.AsistenciaDto

		Dim dto As New Dto.AsistenciaDto

		dto.iConsecutivo = dtows.iConsecutivo
		dto.dFecha = dtows.dFecha
		dto.sMesIngreso = dtows.sMesIngreso
		dto.sCURPNino = dtows.sCURPNino
		dto.iEsManual = dtows.iEsManual
		dto.sHora = dtows.sHora
		dto.iCveTipoPersona = dtows.iCveTipoPersona

		Return dto
	End Function

	''' <summary>
	''' Copies the removal fields back and turns the reply's bEjecutado into the local bEnviar.
	''' </summary>
	Private Function ConvertToBajaDto(ByVal dtows As wsBeldetorSyncSmartClient.BajaDto) As Dto.BajaDto

		Dim dto As New Dto.BajaDto()

		dto.iConsecutivo = dtows.iConsecutivo
		dto.sCURPNino = dtows.sCURPNino
		dto.dFechaReingreso = dtows.dFechaReingreso
		dto.dFechaBaja = dtows.dFechaBaja
		dto.sCveTipoBaja = dtows.sCveTipoBaja
		dto.sCveMotivoBaja = dtows.sCveMotivoBaja
		dto.sObservaciones = dtows.sObservaciones
		dto.bEnviar = dtows.bEjecutado

		Return dto
	End Function

	''' <summary>
	''' Copies the request fields back, mapping bEjecutado into bEnviar and the renamed continuity
	''' and room properties to their local names. The priority and cancellation properties that
	''' GenerarListadoSolicitudes sends are not set here, so they keep the DTO's defaults.
	''' </summary>
	Private Function ConvertToSolicitudDto(ByVal dtows As wsBeldetorSyncSmartClient.SolicitudDto) As Dto.SolicitudDto

		Dim dto As New Dto.SolicitudDto()

		dto.siAnio = dtows.siAnio
		dto.dcFolio = dtows.dcFolio
		dto.sCURPNino = dtows.sCURPNino
		dto.dFechaEmision = dtows.dFechaEmision
		dto.dFechaProbableInscripcion = dtows.dFechaProbableInscripcion
		dto.dFechaOrientacionInicial = dtows.dFechaOrientacionInicial
		dto.sObservaciones = dtows.sObservaciones
		dto.iCveEstatus = dtows.iCveEstatus
		dto.dFechaInscripcion = dtows.dFechaInscripcion
		dto.dFechaTramite = dtows.dFechaTramite
		dto.bEnviar = dtows.bEjecutado
		dto.iIdInternet = dtows.iIdInternet
		dto.iRedictaminacion = dtows.iRedictaminacion
		dto.bContinuidad = dtows.bContinuidad
		dto.dFechaContinuidad = dtows.dFechaContinuidad
		dto.siAnioReferenciaContinuidad = dtows.iAnioReferenciaContinuidad
		dto.dcFolioReferenciaContinuidad = dtows.iFolioReferenciaContinuidad
		dto.bDiscapacidad = dtows.bDiscapacidad
		dto.sCveNumeroSalaDiscapacidad = dtows.cCveNumeroSalaDiscapacidad

		Return dto

	End Function

	''' <summary>
	''' Copies the 25 insured-person fields back for UPDATE_ASEGURADO_SYNC.
	''' </summary>
	Private Function ConvertToAseguradoDto(ByVal dtows As wsBeldetorSyncSmartClient.AseguradoDto) As Dto.AseguradoDto

		Dim dto As New Dto.AseguradoDto()

		dto.sApellidoPaterno = dtows.sApellidoPaterno
		dto.sNSS = dtows.sNSS
		dto.sApellidoMaterno = dtows.sApellidoMaterno
		dto.sNombre = dtows.sNombre
		dto.sCalle = dtows.sCalle
		dto.sNumeroExterior = dtows.sNumeroExterior
		dto.sNumeroInterior = dtows.sNumeroInterior
		dto.sColonia = dtows.sColonia
		dto.sCodigoPostal = dtows.sCodigoPostal
		dto.sCURP = dtows.sCURP
		dto.sTelefono = dtows.sTelefono
		dto.sGenero = dtows.sGenero
		dto.dFechaBajaSINDO = dtows.dFechaBajaSINDO
		dto.bPuedeDarBaja = dtows.bPuedeDarBaja
		dto.sAdscripcion = dtows.sAdscripcion
		dto.sCorreoElectronico = dtows.sCorreoElectronico
		dto.sCveEstadoCivil = dtows.sCveEstadoCivil
		dto.sCveUnidadMedica = dtows.sCveUnidadMedica
		dto.sCveParentesco = dtows.sCveParentesco
		dto.sCveDelegacion = dtows.sCveDelegacion
		dto.siCveEstatus = dtows.siCveEstatus
		dto.siCveMovimiento = dtows.siCveMovimiento
		dto.siCveMunicipio = dtows.siCveMunicipio
		dto.siCveEntidadFederativa = dtows.siCveEntidadFederativa
		dto.iIdCatTipoTutor = dtows.iIdCatTipoTutor
		Return dto

	End Function

	''' <summary>
	''' Copies the employer fields back and sets bEnviar from bEjecutado.
	''' </summary>
	Private Function ConvertToEmpresaAseguradoDto(ByVal dtows As wsBeldetorSyncSmartClient.EmpresaAseguradoDto) As Dto.EmpresaAseguradoDto

		Dim dto As New Dto.EmpresaAseguradoDto()

		dto.sNSS = dtows.sNSS
		dto.sRegistroPatronal = dtows.sRegistroPatronal
		dto.sPuesto = dtows.sPuesto
		dto.sRazonSocial = dtows.sRazonSocial
		dto.sCalle = dtows.sCalle
		dto.sNumeroExterior = dtows.sNumeroExterior
		dto.sCalle = dtows.sCalle
		dto.sNumeroExterior = dtows.sNumeroExterior
		dto.sNumeroInterior = dtows.sNumeroInterior
		dto.sColonia = dtows.sColonia
		dto.sCodigoPostal = dtows.sCodigoPostal
		dto.sHorarioTrabajoInicio = dtows.sHorarioTrabajoInicio
		dto.sHorarioTrabajoFin = dtows.sHorarioTrabajoFin
		dto.sTelefono = dtows.sTelefono
		dto.sExts = dtows.sExts
		dto.sMatricula = dtows.sMatricula
		dto.sCveModalidad = dtows.sCveModalidad
		dto.siCveMunicipio = dtows.siCveMunicipio
		dto.siCveEntidadFederativa = dtows.siCveEntidadFederativa
		dto.sHorarioObservaciones = dtows.sHorarioObservaciones
		dto.bEnviar = dtows.bEjecutado
		Return dto

	End Function

	''' <summary>
	''' Copies five fields back for UPDATE_ASISTENCIA_PERSONA_AUTORIZADA_SYNC.
	''' </summary>
	Private Function ConvertToAsistenciaPersonaAutDto(ByVal dtows As wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto) As Dto.AsistenciaPersonaAutDto

		Dim dto As New Dto.AsistenciaPersonaAutDto()

		dto.sMesIngreso = dtows.sMesIngreso
		dto.dFecha = dtows.dFecha
		dto.sCURPNino = dtows.sCurpNino
		dto.iConsecutivo = dtows.iConsecutivo
		dto.sCvePersonaAutorizada = dtows.sCvePersonaAutorizada
		Return dto

	End Function

	''' <summary>
	''' Maps the i-prefixed state and municipality keys back to their si-prefixed local names, along
	''' with the other authorized-person fields.
	''' </summary>
	Private Function ConvertToPersonaAutorizadaDto(ByVal dtows As wsBeldetorSyncSmartClient.PersonaAutorizadaDto) As Dto.PersonaAutorizadaDto

		Dim dto As New Dto.PersonaAutorizadaDto()

		dto.sCURP = dtows.sCurp
		dto.sApellidoPaterno = dtows.sApellidoPaterno
		dto.sApellidoMaterno = dtows.sApellidoMaterno
		dto.sCvePersonaAutorizada = dtows.sCvePersonaAutorizada
		dto.sNombre = dtows.sNombre
		dto.sCalle = dtows.sCalle
		dto.sNumeroExterior = dtows.sNumeroExterior
		dto.sNumeroInterior = dtows.sNumeroInterior
		dto.sColonia = dtows.sColonia
		dto.sCodigoPostal = dtows.sCodigoPostal
		dto.sTelefonoCasa = dtows.sTelefonoCasa
		dto.sTelefonoTrabajo = dtows.sTelefonoTrabajo
		dto.sExtension = dtows.sExtension
		dto.siCveEntidadFederativa = dtows.iCveEntidadFederativa
		dto.siCveMunicipio = dtows.iCveMunicipio

		Return dto
	End Function

	''' <summary>
	''' Copies the eleven schedule fields back, keeping the dProgarmadoDel spelling.
	''' </summary>
	Private Function ConvertToEvDProgramacionNinoExamenDto(ByVal dtows As wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto) As Dto.EvDProgramacionNinoExamenDto

		Dim dto As New Dto.EvDProgramacionNinoExamenDto()

		dto.iConsecutivo = dtows.iConsecutivo
		dto.sCveExamen = dtows.sCveExamen
		dto.sCURPNino = dtows.sCURPNino
		dto.dProgarmadoDel = dtows.dProgarmadoDel
		dto.dProgramadoAl = dtows.dProgramadoAl
		dto.dFechaAplicacion = dtows.dFechaAplicacion
		dto.iCveTipoEvaluacion = dtows.iCveTipoEvaluacion
		dto.sCveEstatus = dtows.sCveEstatus
		dto.bAplicado = dtows.bAplicado
		dto.sObservacion = dtows.sObservacion
		dto.sObservacionEliminada = dtows.sObservacionEliminada
		Return dto

	End Function

	''' <summary>
	''' Copies the eight answer fields back for UPDATE_EVD_RESPUESTA_EXAMEN_SYNC.
	''' </summary>
	Private Function ConvertToEvDRespuestaExamenDto(ByVal dtows As wsBeldetorSyncSmartClient.EvDRespuestaExamenDto) As Dto.EvDRespuestaExamenDto

		Dim dto As New Dto.EvDRespuestaExamenDto()

		dto.iConsecutivo = dtows.iConsecutivo
		dto.sCveExamen = dtows.sCveExamen
		dto.sCURPNino = dtows.sCURPNino
		dto.sCvePregunta = dtows.sCvePregunta
		dto.sCveRespuesta = dtows.sCveRespuesta
		dto.iCveTipoEvaluacion = dtows.iCveTipoEvaluacion
		dto.sObservacion = dtows.sObservacion
		dto.bActivo = dtows.bActivo
		Return dto

	End Function

	''' <summary>
	''' Copies the three link fields back for UPDATE_NINO_RESPONSABLE_SYNC.
	''' </summary>
	Private Function ConvertToNinoResponsableDto(ByVal dtows As wsBeldetorSyncSmartClient.NinoResponsableDto) As Dto.NinoResponsableDto

		Dim dto As New Dto.NinoResponsableDto

		dto.sCURPNino = dtows.sCURPNino
		dto.sCvePersonaAutorizada = dtows.sCvePersonaAutorizada
		dto.sParentesco = dtows.sParentesco
		Return dto

	End Function

	''' <summary>
	''' Reverses the size and weight mapping: iPeso to nPeso, iTalla to nTalla and iTipoPeso to
	''' iTallaPeso.
	''' </summary>
	Private Function ConvertToNinoTallaPesoDto(ByVal dtows As BELDETOR.Dto.BDSIAGSync.NinosTallaPesoDtoSync) As Dto.NinoTallaPesoDto

		Dim dto As New Dto.NinoTallaPesoDto

		dto.sCURPNino = dtows.sCURPNino
		dto.nPeso = dtows.iPeso
		dto.nTalla = dtows.iTalla
		dto.dFechaMedicion = dtows.dFechaMedicion
		dto.sObservaciones = dtows.sObservaciones
		dto.sAcciones = dtows.sAcciones
		dto.iTallaPeso = dtows.iTipoPeso
		dto.iTipoTalla = dtows.iTipoTalla
		dto.iCveIndPeso = dtows.iCveIndPeso
		dto.iCveIndTalla = dtows.iCveIndTalla
		dto.nPC = dtows.nPC
		Return dto

	End Function

	''' <summary>
	''' Copies six disability fields back into the plural-named DiscapacidadesNinoDto.
	''' </summary>
	Private Function ConvertToDiscapacidadNinoDto(ByVal dtows As BELDETOR.Dto.BDSIAGSync.DiscapacidadNinoDtoSync) As Dto.DiscapacidadesNinoDto

		Dim dto As New Dto.DiscapacidadesNinoDto

		dto.sCveDiscapacidad = dtows.sCveDiscapacidad
		dto.sCveGrupoDiscapacidad = dtows.sCveGrupoDiscapacidad
		dto.sCURPNino = dtows.sCURPNino
		dto.iConsecutivo = dtows.iConsecutivo
		dto.dFechaInicioDiscapacidad = dtows.dFechaInicioDiscapacidad
		dto.dFechaFinDiscapacidad = dtows.dFechaFinDiscapacidad
		Return dto

	End Function

	''' <summary>
	''' Copies the ten tutor-change log fields back unchanged.
	''' </summary>
	Private Function ConvertToBitacoraCambioTipoTutorDto(ByVal dtows As BELDETOR.Dto.BDSIAGSync.BitacoraCambioTipoTutorDtoSync) As Dto.BitacoraCambioTipoTutorDto

		Dim dto As New Dto.BitacoraCambioTipoTutorDto

		dto.iIdBitacoraCambioTipoTutor = dtows.iIdBitacoraCambioTipoTutor
		dto.dFechaMovimiento = dtows.dFechaMovimiento
		dto.cMatriculaAnt = dtows.cMatriculaAnt
		dto.cRazonSocialAnt = dtows.cRazonSocialAnt
		dto.cNSSAnt = dtows.cNSSAnt
		dto.iIdCatTipoTutorAnt = dtows.iIdCatTipoTutorAnt
		dto.cMatriculaNva = dtows.cMatriculaNva
		dto.cRazonSocialNva = dtows.cRazonSocialNva
		dto.cNSSNvo = dtows.cNSSNvo
		dto.iIdCatTipoTutorNvo = dtows.iIdCatTipoTutorNvo
		Return dto

	End Function

	''' <summary>
	''' Copies the four justification fields back.
	''' </summary>
	Private Function ConvertToJustificacionDto(ByVal dtows As BELDETOR.Dto.BDSIAGSync.JustificacionDtoSync) As Dto.JustificacionDto

		Dim dto As New Dto.JustificacionDto

		dto.sMesIngreso = dtows.sMesIngreso
		dto.sCURPNino = dtows.sCURPNino
		dto.dFecha = dtows.dFecha
		dto.sObservaciones = dtows.sObservaciones
		Return dto

	End Function

	''' <summary>
	''' Restores the local prefixes (sCURPNino, sCveVacuna, dFechaProg and so on) for
	''' UPDATE_CARTILLA_VACUNACION_SYNC.
	''' </summary>
	Private Function ConvertToCartillaVacunacionDto(ByVal dtows As BELDETOR.Dto.BDSIAGSync.CartillaVacunacionDtoSync) As Dto.CartillaVacunacionDto

		Dim dto As New Dto.CartillaVacunacionDto

		dto.sCURPNino = dtows.CURPNino
		dto.sCveVacuna = dtows.CveVacuna
		dto.sCveDosis = dtows.CveDosis
		dto.dFechaProg = dtows.FechProg
		dto.dFechaAplic = dtows.FechAplic
		dto.sObservaciones = dtows.Observaciones
		dto.iCveEsquemaVacunacion = dtows.CveEsquemaVacunacion
		dto.iCveTipoAplicacionDosis = dtows.CveTipoAplicacionDosis
		dto.bReprogramada = dtows.bReprogramada
		Return dto

	End Function

	''' <summary>
	''' Restores the local prefixes for the exam fields up to cMotivoEdicion. The properties
	''' GenerarListadoExamenMedico sends after that one are not set here, so
	''' UPDATE_EXAMEN_MEDICO_SYNC receives their defaults.
	''' </summary>
	Private Function ConvertToExamenMedicoDto(ByVal dtows As BELDETOR.Dto.BDSIAGSync.ExamenMedicoDtoSync) As Dto.ExamenMedicoDto

		Dim dto As New Dto.ExamenMedicoDto

		dto.sCURPNino = dtows.CURPNino
		dto.dFechaExamen = dtows.FechaExamen
		dto.bControlCrecimiento = dtows.ControlCrecimiento
		dto.bInmunizaciones = dtows.Inmunizaciones
		dto.bAlergias = dtows.Alergias
		dto.bConvulsiones = dtows.Convulsiones
		dto.bFimicos = dtows.Fimicos
		dto.bCardiopatia = dtows.Cardiopatia
		dto.bOncologicos = dtows.Oncologicos
		dto.bEndocrinos = dtows.Endocrinos
		dto.bHemofilicos = dtows.Hemofilicos
		dto.bSordera = dtows.Sordera
		dto.bOtros = dtows.Otros
		dto.sOtrosAntecedentes = dtows.OtrosAntecedentes
		dto.iEdadMadre = dtows.EdadMadre
		dto.sG = dtows.G
		dto.sP = dtows.P
		dto.sC = dtows.C
		dto.sA = dtows.A
		dto.bControlPrenatal = dtows.ControlPrenatal
		dto.sControlPrenatalComplicaciones = dtows.ControlPrenatalComplicaciones
		dto.bVaginal = dtows.Vaginal
		dto.bAbdominal = dtows.Abdominal
		dto.sMotivoCesarea = dtows.MotivoCesarea
		dto.bHipoxiaNeonatal = dtows.HipoxiaNeonatal
		dto.sApgar = dtows.Apgar
		dto.nPesoPerinatal = dtows.PesoPerinatal
		dto.sTallaPerinatal = dtows.TallaPerinatal
		dto.sIncubadora = dtows.Incubadora
		dto.bSenoMaterno = dtows.SenoMaterno
		dto.bFormula = dtows.Formula
		dto.bMixta = dtows.Mixta
		dto.sAblactacion = dtows.Ablactacion
		dto.sDestete = dtows.Destete
		dto.sAntecedentesPersonales = dtows.AntecedentesPersonales
		dto.sPeso = dtows.Peso
		dto.sTalla = dtows.Talla
		dto.sPC = dtows.PC
		dto.sFC = dtows.FC
		dto.sFR = dtows.FR
		dto.sTemperatura = dtows.Temperatura
		dto.bCabeza = dtows.Cabeza
		dto.bCavOral = dtows.CavOral
		dto.bTorax = dtows.Torax
		dto.bExtremidades = dtows.Extremidades
		dto.bAno = dtows.Ano
		dto.bOsteomuscular = dtows.Osteomuscular
		dto.bExpNeurologica = dtows.ExpNeurologica
		dto.bCuello = dtows.Cuello
		dto.bAbdomen = dtows.Abdomen
		dto.bGenitales = dtows.Genitales
		dto.bPiel = dtows.Piel
		dto.bDesPsicomotor = dtows.DesPsicomotor
		dto.sDiagnostico = dtows.Diagnostico
		dto.bApto = dtows.Apto
		dto.bNuevoExamen = dtows.NuevoExamen
		dto.sNombreMedico = dtows.NombreMedico
		dto.sMatricula = dtows.Matricula
		dto.dFechaEmision = dtows.dFechaEmision
		dto.dFechaProximaRevaloracion = dtows.dFechaProximaRevaloracion
		dto.cMotivoEdicion = dtows.cMotivoEdicion
		Return dto

	End Function

	''' <summary>
	''' Copies the four version fields back for UPDATE_VERSION_SYNC.
	''' </summary>
	Private Function ConvertToVersionDto(ByVal dtows As BELDETOR.Dto.BDSIAGSync.VersionDtoSync) As Dto.VersionDto

		Dim dto As New Dto.VersionDto

		dto.sOIDVersion = dtows.sOIDVersion
		dto.sDescripcion = dtows.sDescripcion
		dto.dFecha = dtows.dFecha
		dto.iActual = dtows.iActual
		Return dto

	End Function

#End Region


End Class
