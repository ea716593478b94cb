' Sends locally stored records to a remote synchronization web service and then marks, through the
' DAOs, each record the server reports as done. It runs as a command on the AbstractCmd base.
' PerformOperation handles one table at a time in a fixed order, in three steps. A GenerarListado
' method queries a DAO and maps every row into a web-service DTO held in a list on the shared
' EnvioInformacion.Instancia. An Enviar method calls the matching proxy operation and returns the
' server's reply list. An ActualizaStatus method converts each reply row flagged bEjecutado back
' into a local DTO with a ConvertTo method and passes it to the DAO's UPDATE method. Most failures
' are recorded in ExceptionList or as validation errors instead of stopping the run, and the
' MandaMensaje event reports which table is being sent.
Imports BELDETOR
Imports BELDETOR.Command
Imports System.Data.SqlClient
Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports BELDETOR.Framework.Exceptions
Imports IxdeVio
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports IxdeVio.Web.Service
Imports System.Net
Imports System.Windows.Forms



Namespace AldeVan
''' <summary>
''' Uses sqlConnection, sqlTransaction, ExceptionList, AddValidationError and bIsEncrypted inherited
''' from AbstractCmd. Every DAO built in this class, whether for reading or for marking rows,
''' receives that same connection and transaction pair, so reads and updates for all tables share
''' one database session.
''' </summary>
Public Class DataSyncMonitorCmd
    Inherits AbstractCmd

    ''' <summary>
    ''' Service address given to the proxy as UrlServer at the start of PerformOperation. It is set
    ''' once by the constructor and is not read anywhere else in this class.
    ''' </summary>
    Private strServer As String

    ''' <summary>
    ''' Progress bar given to the proxy in PerformOperation. This class never touches the bar
    ''' itself, so any progress shown during the sends comes from the proxy side.
    ''' </summary>
    Dim prgBarSync As ProgressBar
    Dim lblMsgAvance As Label

    ''' <summary>
    ''' Handler signature for MandaMensaje: one status text per call. PerformOperation ends by
    ''' passing an empty string, which a handler can use to clear whatever it displays.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)

    ''' <summary>
    ''' AddressServBELDETORSync becomes the proxy's UrlServer and barra its progress bar. Both are
    ''' applied in PerformOperation, not here.
    ''' </summary>
    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal msgAvance As Label)
        ' Stored as given, with no trimming or check for an empty value. PerformOperation copies
        ' it to the proxy unchanged before the first send.
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        lblMsgAvance = msgAvance
        ' Sets a flag inherited from AbstractCmd to True for every instance of this command.
        ' Nothing in this class reads it afterwards.
        bIsEncrypted = True
    End Sub

    ''' <summary>
    ''' The command reports no arguments to the base class. The server address and the UI controls
    ''' given to the constructor are not included in this string.
    ''' </summary>
    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    ''' <summary>
    ''' Fixed command name returned to the base class; it does not depend on any constructor value.
    ''' </summary>
    Protected Overrides Function GetName() As String
        Return "DataSyncMonitorCmd"
    End Function

    ''' <summary>
    ''' Reports False to the base class. Every DAO below is still built with whatever sqlTransaction
    ''' the base class holds, passed along unchanged.
    ''' </summary>
    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Input is always accepted. Because nothing is checked, an empty server address or a Nothing
    ''' progress bar reaches the proxy as is when PerformOperation runs.
    ''' </summary>
    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Raised before each send with a Spanish description of the table, and once at the end with an
    ''' empty string. RaiseEvent calls handlers synchronously on the thread running
    ''' PerformOperation, so a slow handler delays the next network call.
    ''' </summary>
    Public Event MandaMensaje As Mensaje
    ''' <summary>
    ''' Runs every table block in sequence and always returns True, because bResultado is never
    ''' reassigned. Callers learn about problems only through ExceptionList and the validation
    ''' errors. Each block depends on its Generar step having just cleared and refilled the shared
    ''' Datos list: the Count test reads that list, and the Enviar step takes no arguments, so that
    ''' list is the only place the rows are handed over.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim bResultado As Boolean = True

        ' The proxy is a single shared instance. The progress bar and server address assigned here
        ' are properties of that instance and are visible to any other code that uses
        ' EnvioInformacion.Instancia.
        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        servEnvioInformacionProxy.PrgBarSync = prgBarSync
        ' Both assignments must come before the first Enviar call, which happens inside the first
        ' block below. Moving them later would make the first sends use whatever address the
        ' shared instance already had.
        servEnvioInformacionProxy.UrlServer = strServer

        'MANDA LLAMAR LOS LISTADOS DE PERSONAL LISTADOS Y ENVIA LOS CAMBIOS DE STATUS A LOS QUE FUERON SINCRONIZADOS
#Region "Personal"
        ' The Boolean returned by each Generar method is ignored. Only the Count of the shared
        ' list decides whether the block goes on. For example, if the DAO returns zero rows,
        ' DatosPersonal stays empty after its Clear, and neither EnviarPersonal nor
        ' ActualizaStatusEnvioPersonal runs for this pass.
        GenerarListadoPersonal()
        If EnvioInformacion.Instancia.DatosPersonal.Count > 0 Then
            ' listpersonal is the server's reply, not DatosPersonal. ActualizaStatusEnvioPersonal
            ' iterates this reply, so if the reply holds fewer rows than were sent, only the rows
            ' present in it can be marked locally.
            Dim listpersonal = EnviarPersonal()
            ActualizaStatusEnvioPersonal(listpersonal)
        End If

        ' Same three-step pattern for entry records. This block runs whether or not the personal
        ' block above succeeded, because nothing here checks ExceptionList between blocks.
        GenerarListadoPersonalIngreso()
        If EnvioInformacion.Instancia.DatosPersonalIngreso.Count > 0 Then
            Dim listPersonalIngreso = EnviarPersonalIngreso()
            ActualizaStatusEnvioPersonalIngreso(listPersonalIngreso)
        End If

        GenerarListadoPersonalBaja()
        If EnvioInformacion.Instancia.DatosPersonalBaja.Count > 0 Then
            Dim listPersonalBaja = EnviarPersonalBaja()
            ActualizaStatusEnvioPersonalBaja(listPersonalBaja)
        End If

        ' The Count here reads DatosPersonalSala, the list GenerarListadoPersonalSala refills.
        ' Each Datos list on the proxy belongs to exactly one block.
        GenerarListadoPersonalSala()
        If EnvioInformacion.Instancia.DatosPersonalSala.Count > 0 Then
            Dim listPersonalSala = EnviarPersonalSala()
            ActualizaStatusEnvioPersonalSala(listPersonalSala)
        End If

        GenerarListadoIndicadorPersonal()
        ' The list for this block is named DatosIndicadorPersonalSync, matching the
        ' IndicadorPersonalSyncDto service type that GenerarListadoIndicadorPersonal adds to it.
        If EnvioInformacion.Instancia.DatosIndicadorPersonalSync.Count > 0 Then
            Dim listIndicadorPersonal = EnviarIndicadorPersonal()
            ActualizaStatusEnvioIndicadorPersonal(listIndicadorPersonal)
        End If
#End Region

        'MANDA LLAMAR LOS LISTADOS DE ASEGURADOS, NINOS, SALASNINO Y ENVIA LOS CAMBIOS DE STATUS A LOS QUE FUERON SINCRONIZADOS
#Region "Asegurados, Niños y SalaNino"
        ' Each block finishes all of its UPDATE calls before the next block queries its own table.
        ' The order of blocks in this method is therefore also the order in which tables are read,
        ' sent and marked.
        GenerarListadoAsegurados()
        If EnvioInformacion.Instancia.DatosAsegurado.Count > 0 Then
            Dim listAsegurados = EnviarAsegurados()
            ActualizaStatusEnvioAsegurado(listAsegurados)
        End If


        GenerarListadoNinos()
        If EnvioInformacion.Instancia.DatosNinos.Count > 0 Then
            Dim listNinos = EnviarNinos()
            ActualizaStatusEnvioNinos(listNinos)
        End If

        GenerarListadoSalasNino()
        If EnvioInformacion.Instancia.DatosSalaNino.Count > 0 Then
            Dim listSalasNino = EnviarSalasNino()
            ActualizaStatusEnvioSalasNino(listSalasNino)
        End If
#End Region

        'MANDA LLAMAR LOS LISTADOS DE TABLAS QUE REPONDEN A LA LOGICA DE NEGOCIO Y ENVIA LOS CAMBIOS DE STATUS A LOS QUE FUERON SINCRONIZADOS
#Region "Solicitudes, Bajas y Asistencias"
        ' Request, withdrawal and attendance blocks follow the same shape. Asistencias is the only
        ' one whose query receives a filter DTO; see GenerarListadoAsistencias.
        GenerarListadoSolicitudes()
        If EnvioInformacion.Instancia.DatosSolicitud.Count > 0 Then
            Dim listSolicitudes = EnviarSolicitudes()
            ActualizaStatusEnvioSolicitud(listSolicitudes)
        End If

        GenerarListadoBajas()
        If EnvioInformacion.Instancia.DatosBaja.Count > 0 Then
            Dim listBajas = EnviarBajas()
            ActualizaStatusEnvioBajas(listBajas)
        End If


        GenerarListadoAsistencias()
        If EnvioInformacion.Instancia.DatosAsistencia.Count > 0 Then
            Dim listAsistencias = EnviarAsistencias()
            ActualizaStatusEnvioAsistencias(listAsistencias)
        End If

        GenerarListadoEmpresaAsegurado()
        If EnvioInformacion.Instancia.DatosEmpresaAsegurado.Count > 0 Then
            Dim listEmpresaAsegurado = EnviarEmpresaAsegurado()
            ActualizaStatusEnvioEmpresaAsegurado(listEmpresaAsegurado)
        End If

        GenerarListadoPersonasAutorizadas()
        If EnvioInformacion.Instancia.DatosPersonaAutorizada.Count > 0 Then
            Dim listPersonaAutorizada = EnviarPersonasAutorizadas()
            ActualizaStatusEnvioPersonasAutorizadas(listPersonaAutorizada)
        End If

        ' The two EvD blocks and NinoResponsable use service types from wsBeldetorSyncSmartClient,
        ' like every block above. From NinoTallaPeso onward the reply types come from BDSIAGSync.
        GenerarListadoEvDProgramacionNinoExamen()
        If EnvioInformacion.Instancia.DatosEvDProgramacionNinoExamen.Count > 0 Then
            Dim listEvDProgramacionNinoExamen = EnviarEvDProgramacionNinoExamen()
            ActualizaStatusEnvioEvDProgramacionNinoExamen(listEvDProgramacionNinoExamen)
        End If

        GenerarListadoEvDRespuestaExamen()
        If EnvioInformacion.Instancia.DatosEvDRespuestaExamen.Count > 0 Then
            Dim listEvDRespuestaExamen = EnviarEvDRespuestaExamen()
            ActualizaStatusEnvioEvDRespuestaExamen(listEvDRespuestaExamen)
        End If

        GenerarListadoNinoResponsable()
        If EnvioInformacion.Instancia.DatosNinoResponsable.Count > 0 Then
            Dim listNinoResponsable = EnviarNinoResponsable()
            ActualizaStatusEnvioNinoResponsable(listNinoResponsable)
        End If
#End Region

        'MANDA LLAMAR LOS LISTADOS DE ASISTENCIAPERSONAAUT, NINOTALLAPESO, DISCAPACIDADNINO, CARTILLA VACUNACION Y EXAMEN MEDICO
#Region "Más tablas"
        GenerarListadoAsistenciaPersonaAut()
        If EnvioInformacion.Instancia.DatosAsistenciaPersonaAut.Count > 0 Then
            Dim listAsistenciaPersonaAut = EnviarAsistenciaPersonaAut()
            ActualizaStatusEnvioAsistenciaPersonaAut(listAsistenciaPersonaAut)
        End If

        GenerarListadoNinoTallaPeso()
        ' The Count is read from DatosNinosTallaPeso, spelled with Ninos, which is the list
        ' GenerarListadoNinoTallaPeso fills.
        If EnvioInformacion.Instancia.DatosNinosTallaPeso.Count > 0 Then
            Dim listNinoTallaPeso = EnviarNinoTallaPeso()
            ActualizaStatusEnvioNinoTallaPeso(listNinoTallaPeso)
        End If

        GenerarListadoDiscapacidadNino()
        If EnvioInformacion.Instancia.DatosDiscapacidadNino.Count > 0 Then
            Dim listDiscapacidadNino = EnviarDiscapacidadNino()
            ActualizaStatusEnvioDiscapacidadNino(listDiscapacidadNino)
        End If
        GenerarListadoCartillaVacunacion()
        If EnvioInformacion.Instancia.DatosCartillaVacunacion.Count > 0 Then
            Dim listCartillaVacunacion = EnviarCartillaVacunacion()
            ActualizaStatusEnvioCartillaVacunacion(listCartillaVacunacion)
        End If
        GenerarListadoExamenMedico()
        If EnvioInformacion.Instancia.DatosExamenMedico.Count > 0 Then
            Dim listExamenMedico = EnviarExamenMedico()
            ActualizaStatusEnvioExamenMedico(listExamenMedico)
        End If

        ' The version block goes through the same clear, send and mark steps as the data tables.
        ' Its reply is handled by ActualizaStatusEnvioVersion.
        GenerarListadoVersion()
        If EnvioInformacion.Instancia.DatosVersion.Count > 0 Then
            Dim listVersion = EnviarVersion()
            ActualizaStatusEnvioVersion(listVersion)
        End If
#End Region

        ' Justificacion and BitacoraCambioTipoTutor sit after the last #End Region. Region markers
        ' do not affect execution, so these two simply run last.
        GenerarListadoJustificacion()
        If EnvioInformacion.Instancia.DatosJustificacion.Count > 0 Then
            Dim listJustificacion = EnviarJustificacion()
            ActualizaStatusEnvioJustificacion(listJustificacion)
        End If

        GenerarListadoBitacoraCambioTipoTutor()
        If EnvioInformacion.Instancia.DatosBitacoraCambioTipoTutor.Count > 0 Then
            Dim listBitacoraCambioTipoTutor = EnviarBitacoraCambioTipoTutor()
            ActualizaStatusEnvioBitacoraCambioTipoTutor(listBitacoraCambioTipoTutor)
        End If

        ' Reached only after the last block. If an exception escapes any block, for example from a
        ' DAO constructor in an ActualizaStatus method, this closing empty message is not raised.
        RaiseEvent MandaMensaje("")

        ' Always True; see the note on PerformOperation.
        Return bResultado

    End Function

    ''' <summary>
    ''' Turns a WebException's Status into a Spanish validation message through AddValidationError.
    ''' Status values not listed, such as RequestProhibitedByProxy or CacheEntryNotFound, add no
    ''' message at all. Success still adds one, so every WebException routed here with a listed
    ''' status is reported. Any other exception only adds its message to ExceptionList.
    ''' </summary>
    Private Sub ObtieneError(ByVal ex As Exception)
        Dim exWeb As WebException = TryCast(ex, WebException)
        If exWeb Is Nothing Then
            ExceptionList.Add(New AbstractException(ex.Message))
            Return
        End If
        ' Only exWeb.Status is examined. exWeb.Response is never read, so a ProtocolError produces
        ' the same text whatever HTTP code or body the server returned.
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
                ' The text for ProtocolError mentions an access-denied example. It is fixed text
                ' and is not built from the actual response.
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

#Region "Manda Llamar Listados"
    ''' <summary>
    ''' Reads the personal rows the DAO selects for synchronization and maps each one into the
    ''' service's PersonalDto, copying 22 fields one to one. Returns True after the loop. If
    ''' anything throws, the Catch records the message and the function reaches End Function without
    ''' a Return, so Visual Basic yields False; PerformOperation never inspects that value.
    ''' </summary>
    Private Function GenerarListadoPersonal() As Boolean
        Dim bRes As Boolean = True

        ' This empty list is replaced by the DAO's result two statements later; it is never filled
        ' itself.
        Dim listPersonal As New List(Of PersonalDto)

        Try
            ' Clear runs before the DAO query, so a query that throws leaves DatosPersonal empty
            ' and the Count check in PerformOperation sends nothing. This Clear is what keeps rows
            ' from an earlier run from being sent a second time. Every GenerarListado method
            ' follows the same order.
            EnvioInformacion.Instancia.DatosPersonal.Clear()
            ' Built on the base class's shared connection and transaction, the same pair that
            ' ActualizaStatusEnvioPersonal later passes to a second PersonalDao for the updates.
            Dim personalDao As New Dao.Personal.PersonalDao(sqlConnection, sqlTransaction)
            listPersonal = personalDao.SEARCH_PERSONAL_SYNC

            ' Each local row becomes a new proxy object. The property names are identical on both
            ' types, and ConvertToPersonalDto copies the same 22 fields back in the same order, so
            ' adding a field means touching both methods.
            For Each personal As PersonalDto In listPersonal
                Dim personalWeb As New Web.Service.wsBeldetorSyncSmartClient.PersonalDto
                personalWeb.sNss = personal.sNss
                personalWeb.sNombre = personal.sNombre
                personalWeb.sApellidoPaterno = personal.sApellidoPaterno
                personalWeb.sApellidoMaterno = personal.sApellidoMaterno
                personalWeb.sCveEstadoCivil = personal.sCveEstadoCivil
                personalWeb.sCalle = personal.sCalle
                personalWeb.sNumeroExterior = personal.sNumeroExterior
                personalWeb.sNumeroInterior = personal.sNumeroInterior
                personalWeb.sCodigoPostal = personal.sCodigoPostal
                personalWeb.sColonia = personal.sColonia
                personalWeb.siCveEntidadFederativa = personal.siCveEntidadFederativa
                personalWeb.siCveMunicipio = personal.siCveMunicipio
                personalWeb.sTelefono = personal.sTelefono
                personalWeb.sTelefonoCelular = personal.sTelefonoCelular
                personalWeb.sCorreoElectronico = personal.sCorreoElectronico
                personalWeb.siCveEstadoContrato = personal.siCveEstadoContrato
                personalWeb.siEstatus = personal.siEstatus
                personalWeb.sCveNumeroSala = personal.sCveNumeroSala
                personalWeb.sObservaciones = personal.sObservaciones
                personalWeb.sCurp = personal.sCurp
                personalWeb.siCveCategoria = personal.siCveCategoria
                personalWeb.sCveTurno = personal.sCveTurno

                ' Appending to the shared instance's list is how a row reaches EnvioPersonal,
                ' which takes no arguments.
                EnvioInformacion.Instancia.DatosPersonal.Add(personalWeb)
            Next

            Return bRes
        Catch ex As Exception
            ' Only the message text is kept. The original exception's type and stack trace are not
            ' passed to AbstractException, so ExceptionList shows only what ex.Message said.
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Collects personal entry rows and copies five fields into the service type. All five come
    ''' back unchanged through ConvertToPersonalIngresoDto for the status update, so
    ''' UPDATE_PERSONALINGRESO_SYNC receives sMes, siFolio, sAnio, sCurp and dFechaIngreso as the
    ''' server echoed them.
    ''' </summary>
    Private Function GenerarListadoPersonalIngreso() As Boolean
        Dim bRes As Boolean = True

        Try
            EnvioInformacion.Instancia.DatosPersonalIngreso.Clear()
            Dim personalingresoDao As New Dao.Personal.PersonalIngresoDao(sqlConnection, sqlTransaction)
            ' The list is declared directly from the DAO call, without the extra empty list that
            ' GenerarListadoPersonal creates first. The behaviour is the same.
            Dim listPersonalIngreso As List(Of PersonalIngresoDto) = personalingresoDao.SEARCH_PERSONALINGRESO_SYNC

            For Each personalingreso As PersonalIngresoDto In listPersonalIngreso
                Dim personalingresoWeb As New Web.Service.wsBeldetorSyncSmartClient.PersonalIngresoDto
                personalingresoWeb.sMes = personalingreso.sMes
                personalingresoWeb.siFolio = personalingreso.siFolio
                personalingresoWeb.sAnio = personalingreso.sAnio
                personalingresoWeb.sCurp = personalingreso.sCurp
                personalingresoWeb.dFechaIngreso = personalingreso.dFechaIngreso

                EnvioInformacion.Instancia.DatosPersonalIngreso.Add(personalingresoWeb)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Copies iConsecutivo, sCurp and dFechaBaja, the same three values ConvertToPersonalBajaDto
    ''' later gives back to UPDATE_PERSONALBAJA_SYNC.
    ''' </summary>
    Private Function GenerarListadoPersonalBaja() As Boolean
        Dim bRes As Boolean = True

        Try
            EnvioInformacion.Instancia.DatosPersonalBaja.Clear()
            Dim personalbajaDao As New Dao.Personal.PersonalBajaDao(sqlConnection, sqlTransaction)
            Dim listPersonalbaja As List(Of PersonalBajaDto) = personalbajaDao.SEARCH_PERSONALBAJA_SYNC

            For Each personalbaja As PersonalBajaDto In listPersonalbaja
                Dim personalbajaWeb As New Web.Service.wsBeldetorSyncSmartClient.PersonalBajaDto
                personalbajaWeb.iConsecutivo = personalbaja.iConsecutivo
                personalbajaWeb.sCurp = personalbaja.sCurp
                personalbajaWeb.dFechaBaja = personalbaja.dFechaBaja

                EnvioInformacion.Instancia.DatosPersonalBaja.Add(personalbajaWeb)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Maps room assignment rows for personal. The locals personalBajaDao and personalBajaWeb below
    ''' actually hold PersonalSalaDao and PersonalSalaDto objects; only the variable names differ
    ''' from the types.
    ''' </summary>
    Private Function GenerarListadoPersonalSala() As Boolean

        Dim bRes As Boolean = True

        Try
            EnvioInformacion.Instancia.DatosPersonalSala.Clear()
            Dim personalBajaDao As New Dao.Personal.PersonalSalaDao(sqlConnection, sqlTransaction)
            Dim listPersonalSala As List(Of PersonalSalaDto) = personalBajaDao.SEARCH_PERSONALSALA_SYNC

            For Each personalSala As PersonalSalaDto In listPersonalSala
                Dim personalBajaWeb As New Web.Service.wsBeldetorSyncSmartClient.PersonalSalaDto
                personalBajaWeb.iConsecutivo = personalSala.iConsecutivo
                personalBajaWeb.sCurp = personalSala.sCurp
                personalBajaWeb.sCveNumeroSala = personalSala.sCveNumeroSala
                ' The local property is spelled dFechaIncio and the service property dFechaInicio.
                ' ConvertToPersonalSalaDto maps them in the opposite direction, so renaming either
                ' side means changing both places.
                personalBajaWeb.dFechaInicio = personalSala.dFechaIncio
                personalBajaWeb.dFechaFin = personalSala.dFechaFin
                EnvioInformacion.Instancia.DatosPersonalSala.Add(personalBajaWeb)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Uses IndicadorPersonalSyncDto on the service side rather than a type named like the local
    ''' IndicadorPersonalDto, and fills DatosIndicadorPersonalSync.
    ''' </summary>
    Private Function GenerarListadoIndicadorPersonal() As Boolean
        Dim bRes As Boolean = True

        Try
            EnvioInformacion.Instancia.DatosIndicadorPersonalSync.Clear()
            Dim indicadorpersonalDao As New Dao.Personal.IndicadorPersonalDao(sqlConnection, sqlTransaction)
            Dim listIndicador As List(Of IndicadorPersonalDto) = indicadorpersonalDao.SEARCH_INDICADOR_SYNC

            For Each indpers As IndicadorPersonalDto In listIndicador
                Dim indpersWeb As New Web.Service.wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto
                indpersWeb.iConsecutivo = indpers.iConsecutivo
                indpersWeb.sCurp = indpers.sCurp
                indpersWeb.dFecha = indpers.dFecha
                indpersWeb.sHora = indpers.sHora
                ' bEsManual is sent, but ConvertToIndicadorPersonalDto does not copy it back. The
                ' DTO passed to UPDATE_INDICADORPERSONAL_SYNC therefore carries only iConsecutivo,
                ' sCurp, dFecha and sHora.
                indpersWeb.bEsManual = indpers.bEsManual


                EnvioInformacion.Instancia.DatosIndicadorPersonalSync.Add(indpersWeb)
            Next


            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Maps 25 fields per insured person into the service AseguradoDto. The trailing parentheses on
    ''' New at the next statement are optional in Visual Basic and change nothing.
    ''' </summary>
    Private Function GenerarListadoAsegurados() As Boolean
        Dim bRes As Boolean = True

        Try
            EnvioInformacion.Instancia.DatosAsegurado.Clear()
            Dim aseguradoDao As New Dao.AseguradoDao(sqlConnection, sqlTransaction)
            ' Rows come back as a typed list. The loop below relies on its order only in that
            ' DatosAsegurado is filled in the same order.
            Dim listAseguradosSync As List(Of AseguradoDto) = aseguradoDao.SEARCH_ASEGURADOS_SYNC

            For Each asegurado As AseguradoDto In listAseguradosSync
                Dim aseguradoWS As New Web.Service.wsBeldetorSyncSmartClient.AseguradoDto()
                aseguradoWS.sApellidoPaterno = asegurado.sApellidoPaterno
                aseguradoWS.sNSS = asegurado.sNSS
                aseguradoWS.sApellidoMaterno = asegurado.sApellidoMaterno
                aseguradoWS.sNombre = asegurado.sNombre
                aseguradoWS.sCalle = asegurado.sCalle
                aseguradoWS.sNumeroExterior = asegurado.sNumeroExterior
                aseguradoWS.sNumeroInterior = asegurado.sNumeroInterior
                aseguradoWS.sColonia = asegurado.sColonia
                aseguradoWS.sCodigoPostal = asegurado.sCodigoPostal
                aseguradoWS.sCURP = asegurado.sCURP
                aseguradoWS.sTelefono = asegurado.sTelefono
                aseguradoWS.sGenero = asegurado.sGenero
                aseguradoWS.dFechaBajaSINDO = asegurado.dFechaBajaSINDO
                aseguradoWS.bPuedeDarBaja = asegurado.bPuedeDarBaja
                aseguradoWS.sAdscripcion = asegurado.sAdscripcion
                aseguradoWS.sCorreoElectronico = asegurado.sCorreoElectronico
                aseguradoWS.sCveEstadoCivil = asegurado.sCveEstadoCivil
                aseguradoWS.sCveUnidadMedica = asegurado.sCveUnidadMedica
                aseguradoWS.sCveParentesco = asegurado.sCveParentesco
                aseguradoWS.sCveDelegacion = asegurado.sCveDelegacion
                aseguradoWS.siCveEstatus = asegurado.siCveEstatus
                aseguradoWS.siCveMovimiento = asegurado.siCveMovimiento
                aseguradoWS.siCveMunicipio = asegurado.siCveMunicipio
                aseguradoWS.siCveEntidadFederativa = asegurado.siCveEntidadFederativa
                ' Last of the 25 fields. ConvertToAseguradoDto copies all 25 back, so the
                ' insured-person round trip loses no field except the reply-only bEjecutado and
                ' sMensaje.
                aseguradoWS.iIdCatTipoTutor = asegurado.iIdCatTipoTutor

                EnvioInformacion.Instancia.DatosAsegurado.Add(aseguradoWS)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Maps ten fields per child record into the service NinoDto, including iNumeroModificacion,
    ''' which ConvertToNinoDto also returns unchanged.
    ''' </summary>
    Private Function GenerarListadoNinos() As Boolean
        Dim bRes As Boolean = True

        Try
            EnvioInformacion.Instancia.DatosNinos.Clear()
            Dim ninoDao As New Dao.NinoDao(sqlConnection, sqlTransaction)
            Dim listNinosSync As List(Of NinoDto) = ninoDao.SEARCH_NINO_SYNC

            For Each nino As NinoDto In listNinosSync
                Dim ninoWS As New Web.Service.wsBeldetorSyncSmartClient.NinoDto
                ninoWS.sApellidoPaterno = nino.sApellidoPaterno
                ninoWS.sCURPNino = nino.sCURPNino
                ninoWS.sApellidoMaterno = nino.sApellidoMaterno
                ninoWS.sNombre = nino.sNombre
                ninoWS.dFechaNacimiento = nino.dFechaNacimiento
                ' The .Value call unwraps a nullable date. A row whose dFechaInscripcion holds no
                ' value throws InvalidOperationException here, and the Catch records the message.
                ' Rows already appended stay in DatosNinos and are still sent, while the failing
                ' row and every row after it are left out of this run.
                ninoWS.dFechaInscripcion = nino.dFechaInscripcion.Value
                ninoWS.sNSS = nino.sNSS
                ninoWS.sGenero = nino.sGenero
                ninoWS.siCveEstatus = nino.siCveEstatus
                ninoWS.iNumeroModificacion = nino.iNumeroModificacion

                EnvioInformacion.Instancia.DatosNinos.Add(ninoWS)
            Next
            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Seven fields per child room record, with no consecutive number. The status update therefore
    ''' receives only sCURPNino, sCveTurno, sMesIngreso, sCveNumeroSala, sCveNumeroUnidad,
    ''' sCveDelegacion and dFechaRegistro.
    ''' </summary>
    Private Function GenerarListadoSalasNino() As Boolean
        Dim bRes As Boolean = True

        Try
            EnvioInformacion.Instancia.DatosSalaNino.Clear()
            Dim salaNinoDao As New Dao.SalaNinoDao(sqlConnection, sqlTransaction)
            Dim listSalasNinoSync As List(Of SalaNinoDto) = salaNinoDao.SEARCH_SALANINO_SYNC

            For Each sala As SalaNinoDto In listSalasNinoSync
                Dim salaWS As New Web.Service.wsBeldetorSyncSmartClient.SalaNinoDto

                salaWS.sCURPNino = sala.sCURPNino
                salaWS.sCveTurno = sala.sCveTurno
                salaWS.sMesIngreso = sala.sMesIngreso
                salaWS.sCveNumeroSala = sala.sCveNumeroSala
                salaWS.sCveNumeroUnidad = sala.sCveNumeroUnidad
                salaWS.sCveDelegacion = sala.sCveDelegacion
                salaWS.dFechaRegistro = sala.dFechaRegistro

                EnvioInformacion.Instancia.DatosSalaNino.Add(salaWS)
            Next
            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other Generar methods, the query here takes a filter DTO, and dFecha is the only
    ''' field set on it.
    ''' </summary>
    Private Function GenerarListadoAsistencias() As Boolean
        Dim bRes As Boolean = True
        Dim asistenciaDao As AsistenciaDao
        Dim asistenciaDto As New AsistenciaDto
        Try
            EnvioInformacion.Instancia.DatosAsistencia.Clear()
            ' The date is a constant in the code, not derived from the clock, so every run passes
            ' the same value. How SEARCH_ASISTENCIAS_SYNC applies it is decided inside the DAO.
            Dim dFecha As Date = New Date(2010, 12, 31)
            asistenciaDto.dFecha = dFecha
            asistenciaDao = New AsistenciaDao(sqlConnection, sqlTransaction)
            Dim sync As List(Of AsistenciaDto) = asistenciaDao.SEARCH_ASISTENCIAS_SYNC(asistenciaDto)
            ' The loop variable listAsistencias holds a single AsistenciaDto despite its plural
            ' name; sync is the list. Seven fields are copied, and ConvertToAsistenciaDto returns
            ' all seven.
            For Each listAsistencias As AsistenciaDto In sync

                Dim asistenciaWeb As New Web.Service.wsBeldetorSyncSmartClient.AsistenciaDto
                asistenciaWeb.iConsecutivo = listAsistencias.iConsecutivo
                asistenciaWeb.dFecha = listAsistencias.dFecha
                asistenciaWeb.sMesIngreso = listAsistencias.sMesIngreso
                asistenciaWeb.sCURPNino = listAsistencias.sCURPNino
                asistenciaWeb.iEsManual = listAsistencias.iEsManual
                asistenciaWeb.sHora = listAsistencias.sHora
                asistenciaWeb.iCveTipoPersona = listAsistencias.iCveTipoPersona

                EnvioInformacion.Instancia.DatosAsistencia.Add(asistenciaWeb)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Maps 25 fields per request. Several fields change names between the two types, and
    ''' ConvertToSolicitudDto reverses only part of the mapping.
    ''' </summary>
    Private Function GenerarListadoSolicitudes() As Boolean
        Dim bRes As Boolean = True
        Dim solicitudDao As Dao.Inscripcion.SolicitudDao
        Dim solicitudDto As New SolicitudDto
        Try
            EnvioInformacion.Instancia.DatosSolicitud.Clear()
            solicitudDao = New Dao.Inscripcion.SolicitudDao(sqlConnection, sqlTransaction)
            Dim listSolicitudesSync As List(Of SolicitudDto) = solicitudDao.SEARCH_SOLICITUD_SYNC

            For Each solicitud As SolicitudDto In listSolicitudesSync
                Dim solicitudWS As New Web.Service.wsBeldetorSyncSmartClient.SolicitudDto
                solicitudWS.siAnio = solicitud.siAnio
                solicitudWS.dcFolio = solicitud.dcFolio
                solicitudWS.sCURPNino = solicitud.sCURPNino
                solicitudWS.dFechaEmision = solicitud.dFechaEmision
                solicitudWS.dFechaProbableInscripcion = solicitud.dFechaProbableInscripcion
                solicitudWS.dFechaOrientacionInicial = solicitud.dFechaOrientacionInicial
                solicitudWS.sObservaciones = solicitud.sObservaciones
                solicitudWS.iCveEstatus = solicitud.iCveEstatus
                solicitudWS.dFechaInscripcion = solicitud.dFechaInscripcion
                solicitudWS.dFechaTramite = solicitud.dFechaTramite
                ' The service field bEjecutado carries the local bEnviar value outward. On the way
                ' back, ActualizaStatusEnvioSolicitud reads that same field as the server's
                ' success flag, and ConvertToSolicitudDto writes it into bEnviar again.
                solicitudWS.bEjecutado = solicitud.bEnviar
                solicitudWS.iIdInternet = solicitud.iIdInternet
                solicitudWS.iRedictaminacion = solicitud.iRedictaminacion
                ' Renamed pairs in this mapping: iPrioridad becomes iIdPrioridad,
                ' siAnioReferenciaContinuidad becomes iAnioReferenciaContinuidad,
                ' dcFolioReferenciaContinuidad becomes iFolioReferenciaContinuidad, and
                ' sCveNumeroSalaDiscapacidad becomes cCveNumeroSalaDiscapacidad.
                solicitudWS.iIdPrioridad = solicitud.iPrioridad
                ' dFechaCancelacion, the three cancellation ids and dFechaExamenNoRequisitado are
                ' sent, but ConvertToSolicitudDto does not copy them back, so
                ' UPDATE_SOLICITUD_SYNC never sees those six values.
                solicitudWS.dFechaCancelacion = solicitud.dFechaCancelacion
                solicitudWS.iIdMedioCancelacion = solicitud.iIdMedioCancelacion
                solicitudWS.iIdMotivoCancelacion = solicitud.iIdMotivoCancelacion
                solicitudWS.iCveEstatusAlCancelar = solicitud.iCveEstatusAlCancelar
                solicitudWS.bContinuidad = solicitud.bContinuidad
                solicitudWS.dFechaContinuidad = solicitud.dFechaContinuidad
                solicitudWS.iAnioReferenciaContinuidad = solicitud.siAnioReferenciaContinuidad
                solicitudWS.iFolioReferenciaContinuidad = solicitud.dcFolioReferenciaContinuidad
                solicitudWS.bDiscapacidad = solicitud.bDiscapacidad
                solicitudWS.cCveNumeroSalaDiscapacidad = solicitud.sCveNumeroSalaDiscapacidad
                solicitudWS.dFechaExamenNoRequisitado = solicitud.dFechaExamenNoRequisitado

                EnvioInformacion.Instancia.DatosSolicitud.Add(solicitudWS)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Eight fields per withdrawal. As with requests, the local bEnviar travels outward in
    ''' bEjecutado, and the same field then carries the server's answer on return.
    ''' </summary>
    Private Function GenerarListadoBajas() As Boolean
        Dim bRes As Boolean = True
        Dim bajaDao As BajasDao
        Dim bajaDto As New BajaDto()

        Try
            EnvioInformacion.Instancia.DatosBaja.Clear()
            bajaDao = New BajasDao(sqlConnection, sqlTransaction)
            Dim listBajasSync As List(Of BajaDto) = bajaDao.SEARCH_BAJAS_SYNC

            For Each baja As BajaDto In listBajasSync
                Dim bajasWeb As New Web.Service.wsBeldetorSyncSmartClient.BajaDto
                bajasWeb.iConsecutivo = baja.iConsecutivo
                bajasWeb.sCURPNino = baja.sCURPNino
                bajasWeb.dFechaReingreso = baja.dFechaReingreso
                bajasWeb.dFechaBaja = baja.dFechaBaja
                bajasWeb.sCveTipoBaja = baja.sCveTipoBaja
                bajasWeb.sCveMotivoBaja = baja.sCveMotivoBaja
                bajasWeb.sObservaciones = baja.sObservaciones
                bajasWeb.bEjecutado = baja.bEnviar

                EnvioInformacion.Instancia.DatosBaja.Add(bajasWeb)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Copies 18 fields per employer record. Nothing sets bEjecutado on the outgoing object, so the
    ''' flag that ActualizaStatusEnvioEmpresaAsegurado tests comes entirely from the server's reply.
    ''' </summary>
    Private Function GenerarListadoEmpresaAsegurado() As Boolean
        Dim bRes As Boolean = True
        Dim empresaAseguradaDao As EmpresaAseguradoDao
        Dim empresaAseguradoDto As New EmpresaAseguradoDto()

        Try
            EnvioInformacion.Instancia.DatosEmpresaAsegurado.Clear()
            empresaAseguradaDao = New EmpresaAseguradoDao(sqlConnection, sqlTransaction)
            Dim listEmpresaAseguradoSync As List(Of EmpresaAseguradoDto) = empresaAseguradaDao.SEARCH_EMPRESAASEGURADO_SYNC

            For Each empresaAsegurada As EmpresaAseguradoDto In listEmpresaAseguradoSync
                Dim empresaAseguradaWeb As New Web.Service.wsBeldetorSyncSmartClient.EmpresaAseguradoDto
                empresaAseguradaWeb.sNSS = empresaAsegurada.sNSS
                empresaAseguradaWeb.sRegistroPatronal = empresaAsegurada.sRegistroPatronal
                empresaAseguradaWeb.sPuesto = empresaAsegurada.sPuesto
                empresaAseguradaWeb.sRazonSocial = empresaAsegurada.sRazonSocial
                empresaAseguradaWeb.sCalle = empresaAsegurada.sCalle
                empresaAseguradaWeb.sNumeroExterior = empresaAsegurada.sNumeroExterior
                empresaAseguradaWeb.sNumeroInterior = empresaAsegurada.sNumeroInterior
                empresaAseguradaWeb.sColonia = empresaAsegurada.sColonia
                empresaAseguradaWeb.sCodigoPostal = empresaAsegurada.sCodigoPostal
                empresaAseguradaWeb.sHorarioTrabajoInicio = empresaAsegurada.sHorarioTrabajoInicio
                empresaAseguradaWeb.sHorarioTrabajoFin = empresaAsegurada.sHorarioTrabajoFin
                empresaAseguradaWeb.sTelefono = empresaAsegurada.sTelefono
                empresaAseguradaWeb.sExts = empresaAsegurada.sExts
                empresaAseguradaWeb.sMatricula = empresaAsegurada.sMatricula
                empresaAseguradaWeb.sCveModalidad = empresaAsegurada.sCveModalidad
                empresaAseguradaWeb.siCveMunicipio = empresaAsegurada.siCveMunicipio
                empresaAseguradaWeb.siCveEntidadFederativa = empresaAsegurada.siCveEntidadFederativa
                empresaAseguradaWeb.sHorarioObservaciones = empresaAsegurada.sHorarioObservaciones

                EnvioInformacion.Instancia.DatosEmpresaAsegurado.Add(empresaAseguradaWeb)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Five fields per attendance of an authorised person. ConvertToAsistenciaPersonaAutDto copies
    ''' the same five back, so nothing is dropped in the round trip. The local sCURPNino and the
    ''' service sCurpNino differ only in letter case.
    ''' </summary>
    Private Function GenerarListadoAsistenciaPersonaAut() As Boolean
        Dim bRes As Boolean = True
        Dim asistenciaPAut As AsistenciaPersonaAutDao
        Dim asistenciaPAutDto As New AsistenciaPersonaAutDto()

        Try
            EnvioInformacion.Instancia.DatosAsistenciaPersonaAut.Clear()
            asistenciaPAut = New AsistenciaPersonaAutDao(sqlConnection, sqlTransaction)
            Dim ListAsistenciasPAut As List(Of AsistenciaPersonaAutDto) = asistenciaPAut.SEARCH_ASISTENCIA_PERSONA_AUTORIZADA_SYNC

            For Each asistenciaPersonaAut As AsistenciaPersonaAutDto In ListAsistenciasPAut
                Dim asistenciaPAutWeb As New Web.Service.wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto
                asistenciaPAutWeb.sMesIngreso = asistenciaPersonaAut.sMesIngreso
                asistenciaPAutWeb.dFecha = asistenciaPersonaAut.dFecha
                asistenciaPAutWeb.sCurpNino = asistenciaPersonaAut.sCURPNino
                asistenciaPAutWeb.iConsecutivo = asistenciaPersonaAut.iConsecutivo
                asistenciaPAutWeb.sCvePersonaAutorizada = asistenciaPersonaAut.sCvePersonaAutorizada

                EnvioInformacion.Instancia.DatosAsistenciaPersonaAut.Add(asistenciaPAutWeb)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Copies 15 fields per authorised person. The local siCveEntidadFederativa and siCveMunicipio
    ''' go into the service's iCveEntidadFederativa and iCveMunicipio, and
    ''' ConvertToPersonaAutorizadaDto reverses that pairing.
    ''' </summary>
    Private Function GenerarListadoPersonasAutorizadas() As Boolean
        Dim bRes As Boolean = True
        Dim personaAutorizadaDao As PersonaAutorizadaDao
        Dim personaAutorizadaDto As New PersonaAutorizadaDto()

        Try
            EnvioInformacion.Instancia.DatosPersonaAutorizada.Clear()
            personaAutorizadaDao = New PersonaAutorizadaDao(sqlConnection, sqlTransaction)
            Dim ListPersonasAutorizadas As List(Of PersonaAutorizadaDto) = personaAutorizadaDao.SEARCH_PERSONA_AUTORIZADA_SYNC

            For Each personaAut As PersonaAutorizadaDto In ListPersonasAutorizadas
                Dim personaAutWeb As New Web.Service.wsBeldetorSyncSmartClient.PersonaAutorizadaDto
                personaAutWeb.sCurp = personaAut.sCURP
                personaAutWeb.sApellidoPaterno = personaAut.sApellidoPaterno
                personaAutWeb.sApellidoMaterno = personaAut.sApellidoMaterno
                personaAutWeb.sCvePersonaAutorizada = personaAut.sCvePersonaAutorizada
                personaAutWeb.sNombre = personaAut.sNombre
                personaAutWeb.sCalle = personaAut.sCalle
                personaAutWeb.sNumeroExterior = personaAut.sNumeroExterior
                personaAutWeb.sNumeroInterior = personaAut.sNumeroInterior
                personaAutWeb.sColonia = personaAut.sColonia
                personaAutWeb.sCodigoPostal = personaAut.sCodigoPostal
                personaAutWeb.sTelefonoCasa = personaAut.sTelefonoCasa
                personaAutWeb.sTelefonoTrabajo = personaAut.sTelefonoTrabajo
                personaAutWeb.sExtension = personaAut.sExtension
                personaAutWeb.iCveEntidadFederativa = personaAut.siCveEntidadFederativa
                personaAutWeb.iCveMunicipio = personaAut.siCveMunicipio

                EnvioInformacion.Instancia.DatosPersonaAutorizada.Add(personaAutWeb)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function


    ''' <summary>
    ''' Eleven fields per scheduled exam. dProgarmadoDel is spelled that way on both types, so both
    ''' this mapping and ConvertToEvDProgramacionNinoExamenDto must keep that spelling.
    ''' </summary>
    Private Function GenerarListadoEvDProgramacionNinoExamen() As Boolean
        Dim bRes As Boolean = True
        Dim EvDProgramacionNinoExamenDao As EvDProgramacionNinoExamenDao
        Dim EvDProgramacionNinoExamenDto As New EvDProgramacionNinoExamenDto()

        Try
            EnvioInformacion.Instancia.DatosEvDProgramacionNinoExamen.Clear()
            EvDProgramacionNinoExamenDao = New EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction)
            Dim ListEvDProgramacionNinoExamen As List(Of EvDProgramacionNinoExamenDto) = EvDProgramacionNinoExamenDao.SEARCH_EVD_PROGRAMACION_NINO_EXAMEN_SYNC

            For Each Examen As EvDProgramacionNinoExamenDto In ListEvDProgramacionNinoExamen
                Dim ExamenWeb As New Web.Service.wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto
                ExamenWeb.iConsecutivo = Examen.iConsecutivo
                ExamenWeb.sCveExamen = Examen.sCveExamen
                ExamenWeb.sCURPNino = Examen.sCURPNino
                ExamenWeb.dProgarmadoDel = Examen.dProgarmadoDel
                ExamenWeb.dProgramadoAl = Examen.dProgramadoAl
                ExamenWeb.dFechaAplicacion = Examen.dFechaAplicacion
                ExamenWeb.iCveTipoEvaluacion = Examen.iCveTipoEvaluacion
                ExamenWeb.sCveEstatus = Examen.sCveEstatus
                ExamenWeb.bAplicado = Examen.bAplicado
                ExamenWeb.sObservacion = Examen.sObservacion
                ExamenWeb.sObservacionEliminada = Examen.sObservacionEliminada

                EnvioInformacion.Instancia.DatosEvDProgramacionNinoExamen.Add(ExamenWeb)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Eight fields per exam answer, including bActivo. ConvertToEvDRespuestaExamenDto copies all
    ''' eight back, so the update sees exactly the reply's values.
    ''' </summary>
    Private Function GenerarListadoEvDRespuestaExamen() As Boolean
        Dim bRes As Boolean = True
        Dim EvDRespuestaExamenDao As EvDRespuestaExamenDao
        Dim EvDRespuestaExamenDto As New EvDRespuestaExamenDto()

        Try
            EnvioInformacion.Instancia.DatosEvDRespuestaExamen.Clear()
            EvDRespuestaExamenDao = New EvDRespuestaExamenDao(sqlConnection, sqlTransaction)
            Dim ListEvDRespuestaExamen As List(Of EvDRespuestaExamenDto) = EvDRespuestaExamenDao.SEARCH_EVD_RESPUESTA_EXAMEN_SYNC

            For Each Respuesta As EvDRespuestaExamenDto In ListEvDRespuestaExamen
                Dim RespuestaWeb As New Web.Service.wsBeldetorSyncSmartClient.EvDRespuestaExamenDto
                RespuestaWeb.iConsecutivo = Respuesta.iConsecutivo
                RespuestaWeb.sCveExamen = Respuesta.sCveExamen
                RespuestaWeb.sCURPNino = Respuesta.sCURPNino
                RespuestaWeb.sCvePregunta = Respuesta.sCvePregunta
                RespuestaWeb.sCveRespuesta = Respuesta.sCveRespuesta
                RespuestaWeb.iCveTipoEvaluacion = Respuesta.iCveTipoEvaluacion
                RespuestaWeb.sObservacion = Respuesta.sObservacion
                RespuestaWeb.bActivo = Respuesta.bActivo


                EnvioInformacion.Instancia.DatosEvDRespuestaExamen.Add(RespuestaWeb)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Three fields linking sCURPNino to sCvePersonaAutorizada and sParentesco. The same three
    ''' return through ConvertToNinoResponsableDto for the update.
    ''' </summary>
    Private Function GenerarListadoNinoResponsable() As Boolean
        Dim bRes As Boolean = True
        Dim NinoResponsableDao As NinoResponsableDao
        Dim NinoResponsableDto As New NinoResponsableDto()

        Try
            EnvioInformacion.Instancia.DatosNinoResponsable.Clear()
            NinoResponsableDao = New NinoResponsableDao(sqlConnection, sqlTransaction)
            Dim ListNinoResponsable As List(Of NinoResponsableDto) = NinoResponsableDao.SEARCH_NINO_RESPONSABLE_SYNC

            For Each nino As NinoResponsableDto In ListNinoResponsable
                Dim ninoWeb As New Web.Service.wsBeldetorSyncSmartClient.NinoResponsableDto
                ninoWeb.sCURPNino = nino.sCURPNino
                ninoWeb.sCvePersonaAutorizada = nino.sCvePersonaAutorizada
                ninoWeb.sParentesco = nino.sParentesco

                EnvioInformacion.Instancia.DatosNinoResponsable.Add(ninoWeb)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Growth measurements. From here on the web types come from BDSIAGSync rather than
    ''' wsBeldetorSyncSmartClient, and the matching Enviar, ActualizaStatus and ConvertTo methods must
    ''' use the same BDSIAGSync types.
    ''' </summary>
    Private Function GenerarListadoNinoTallaPeso() As Boolean
        Dim bRes As Boolean = True
        Dim NinoTallaPesoDao As NinoTallaPesoDao
        Dim NinoTallaPesoDto As New NinoTallaPesoDto()

        Try
            EnvioInformacion.Instancia.DatosNinosTallaPeso.Clear()
            NinoTallaPesoDao = New NinoTallaPesoDao(sqlConnection, sqlTransaction)
            Dim ListNinoTallaPeso As List(Of NinoTallaPesoDto) = NinoTallaPesoDao.SEARCH_NINO_TALLA_PESO_SYNC

            For Each ninoTallaPeso As NinoTallaPesoDto In ListNinoTallaPeso
                Dim ninoTallaPesoWeb As New BDSIAGSync.NinosTallaPesoDtoSync
                ninoTallaPesoWeb.sCURPNino = ninoTallaPeso.sCURPNino
                ' The local nPeso and nTalla go into iPeso and iTalla, and the local iTallaPeso
                ' goes into iTipoPeso. ConvertToNinoTallaPesoDto performs the same renamings in
                ' reverse, so a change of name or type on one side has to be matched in both
                ' methods.
                ninoTallaPesoWeb.iPeso = ninoTallaPeso.nPeso
                ninoTallaPesoWeb.iTalla = ninoTallaPeso.nTalla
                ninoTallaPesoWeb.dFechaMedicion = ninoTallaPeso.dFechaMedicion
                ninoTallaPesoWeb.sObservaciones = ninoTallaPeso.sObservaciones
                ninoTallaPesoWeb.sAcciones = ninoTallaPeso.sAcciones
                ninoTallaPesoWeb.iTipoPeso = ninoTallaPeso.iTallaPeso
                ninoTallaPesoWeb.iTipoTalla = ninoTallaPeso.iTipoTalla
                ninoTallaPesoWeb.iCveIndPeso = ninoTallaPeso.iCveIndPeso
                ninoTallaPesoWeb.iCveIndTalla = ninoTallaPeso.iCveIndTalla
                ninoTallaPesoWeb.iCveIndTalla = ninoTallaPeso.iCveIndTalla
                ninoTallaPesoWeb.nPC = ninoTallaPeso.nPC
                EnvioInformacion.Instancia.DatosNinosTallaPeso.Add(ninoTallaPesoWeb)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' The local type is DiscapacidadesNinoDto, plural, while the service type is
    ''' DiscapacidadNinoDtoSync. Six fields go out, and all six come back through
    ''' ConvertToDiscapacidadNinoDto.
    ''' </summary>
    Private Function GenerarListadoDiscapacidadNino() As Boolean
        Dim bRes As Boolean = True
        Dim DiscapacidadNinoDao As DiscapacidadNinoDao
        Dim DiscapacidadNinoDto As New DiscapacidadesNinoDto()

        Try
            EnvioInformacion.Instancia.DatosDiscapacidadNino.Clear()
            DiscapacidadNinoDao = New DiscapacidadNinoDao(sqlConnection, sqlTransaction)
            Dim ListDiscapacidadNino As List(Of DiscapacidadesNinoDto) = DiscapacidadNinoDao.SEARCH_DISCAPACIDADES_NINO_SYNC

            For Each discapacidadNino As DiscapacidadesNinoDto In ListDiscapacidadNino
                Dim discapacidadNinoWeb As New BDSIAGSync.DiscapacidadNinoDtoSync
                discapacidadNinoWeb.sCveDiscapacidad = discapacidadNino.sCveDiscapacidad
                discapacidadNinoWeb.sCveGrupoDiscapacidad = discapacidadNino.sCveGrupoDiscapacidad
                discapacidadNinoWeb.sCURPNino = discapacidadNino.sCURPNino
                discapacidadNinoWeb.iConsecutivo = discapacidadNino.iConsecutivo
                discapacidadNinoWeb.dFechaInicioDiscapacidad = discapacidadNino.dFechaInicioDiscapacidad
                discapacidadNinoWeb.dFechaFinDiscapacidad = discapacidadNino.dFechaFinDiscapacidad
                EnvioInformacion.Instancia.DatosDiscapacidadNino.Add(discapacidadNinoWeb)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Ten fields per log entry, from iIdBitacoraCambioTipoTutor to iIdCatTipoTutorNvo, are copied
    ''' with identical names. All ten are returned unchanged by ConvertToBitacoraCambioTipoTutorDto.
    ''' </summary>
    Private Function GenerarListadoBitacoraCambioTipoTutor() As Boolean
        Dim bRes As Boolean = True
        Dim BitacoraCambioTipoTutorDao As BitacoraCambioTipoTutorDao

        Try
            EnvioInformacion.Instancia.DatosBitacoraCambioTipoTutor.Clear()
            BitacoraCambioTipoTutorDao = New BitacoraCambioTipoTutorDao(sqlConnection, sqlTransaction)
            Dim ListBitacoraCambioTipoTutor As List(Of BitacoraCambioTipoTutorDto) = BitacoraCambioTipoTutorDao.SEARCH_BITACORA_CAMBIO_TIPO_TUTOR_SYNC

            For Each bitacora As BitacoraCambioTipoTutorDto In ListBitacoraCambioTipoTutor
                Dim bitacoraWeb As New BDSIAGSync.BitacoraCambioTipoTutorDtoSync
                bitacoraWeb.iIdBitacoraCambioTipoTutor = bitacora.iIdBitacoraCambioTipoTutor
                bitacoraWeb.dFechaMovimiento = bitacora.dFechaMovimiento
                bitacoraWeb.cMatriculaAnt = bitacora.cMatriculaAnt
                bitacoraWeb.cRazonSocialAnt = bitacora.cRazonSocialAnt
                bitacoraWeb.cNSSAnt = bitacora.cNSSAnt
                bitacoraWeb.iIdCatTipoTutorAnt = bitacora.iIdCatTipoTutorAnt
                bitacoraWeb.cMatriculaNva = bitacora.cMatriculaNva
                bitacoraWeb.cRazonSocialNva = bitacora.cRazonSocialNva
                bitacoraWeb.cNSSNvo = bitacora.cNSSNvo
                bitacoraWeb.iIdCatTipoTutorNvo = bitacora.iIdCatTipoTutorNvo
                EnvioInformacion.Instancia.DatosBitacoraCambioTipoTutor.Add(bitacoraWeb)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Four fields per justification: sMesIngreso, sCURPNino, dFecha and sObservaciones. These are
    ''' the only values UPDATE_JUSTIFICACION_SYNC later receives.
    ''' </summary>
    Private Function GenerarListadoJustificacion() As Boolean
        Dim bRes As Boolean = True
        Dim JustificacionDao As JustificacionDao
        Try
            EnvioInformacion.Instancia.DatosJustificacion.Clear()
            JustificacionDao = New JustificacionDao(sqlConnection, sqlTransaction)
            Dim ListJustificaciones As List(Of JustificacionDto) = JustificacionDao.SEARCH_JUSTIFICACION_SYNC

            For Each jus As JustificacionDto In ListJustificaciones
                Dim WsJustificacion As New BDSIAGSync.JustificacionDtoSync
                WsJustificacion.sMesIngreso = jus.sMesIngreso
                WsJustificacion.sCURPNino = jus.sCURPNino
                WsJustificacion.dFecha = jus.dFecha
                WsJustificacion.sObservaciones = jus.sObservaciones

                EnvioInformacion.Instancia.DatosJustificacion.Add(WsJustificacion)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Service names drop the s, d and i prefixes and shorten Fecha to Fech, for example dFechaProg
    ''' becomes FechProg. Nine fields map one to one, and ConvertToCartillaVacunacionDto reverses
    ''' each, including bReprogramada, which keeps its prefix on both sides.
    ''' </summary>
    Private Function GenerarListadoCartillaVacunacion() As Boolean
        Dim bRes As Boolean = True
        Dim cartillaVacunacionDao As CartillaVacunacionDao
        Dim cartillaVacunacionDto As New CartillaVacunacionDto()
        Try
            EnvioInformacion.Instancia.DatosCartillaVacunacion.Clear()
            cartillaVacunacionDao = New CartillaVacunacionDao(sqlConnection, sqlTransaction)
            Dim listCartillaVacunacion As List(Of CartillaVacunacionDto) = cartillaVacunacionDao.SEARCH_CARTILLA_VACUNACION_SYNC

            For Each vacuna As CartillaVacunacionDto In listCartillaVacunacion
                Dim vacunaWeb As New BDSIAGSync.CartillaVacunacionDtoSync
                vacunaWeb.CURPNino = vacuna.sCURPNino
                vacunaWeb.CveVacuna = vacuna.sCveVacuna
                vacunaWeb.CveDosis = vacuna.sCveDosis
                vacunaWeb.FechProg = vacuna.dFechaProg
                vacunaWeb.FechAplic = vacuna.dFechaAplic
                vacunaWeb.Observaciones = vacuna.sObservaciones
                vacunaWeb.CveEsquemaVacunacion = vacuna.iCveEsquemaVacunacion
                vacunaWeb.CveTipoAplicacionDosis = vacuna.iCveTipoAplicacionDosis
                vacunaWeb.bReprogramada = vacuna.bReprogramada

                EnvioInformacion.Instancia.DatosCartillaVacunacion.Add(vacunaWeb)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Copies 87 fields per medical exam. Most service names drop the local type prefix, for
    ''' example sCURPNino becomes CURPNino and bApto becomes Apto; the fields from dFechaEmision
    ''' onward keep their prefixes on both sides.
    ''' </summary>
    Private Function GenerarListadoExamenMedico() As Boolean
        Dim bRes As Boolean = True
        Dim examenMedicoDao As Dao.Inscripcion.ExamenMedicoDao
        Dim examenMedicoDto As New ExamenMedicoDto()
        Try
            EnvioInformacion.Instancia.DatosExamenMedico.Clear()
            examenMedicoDao = New Dao.Inscripcion.ExamenMedicoDao(sqlConnection, sqlTransaction)
            Dim listExamenMedico As List(Of ExamenMedicoDto) = examenMedicoDao.SEARCH_EXAMEN_MEDICO_SYNC

            For Each Examen As ExamenMedicoDto In listExamenMedico
                Dim exmWeb As New BDSIAGSync.ExamenMedicoDtoSync
                exmWeb.CURPNino = Examen.sCURPNino
                exmWeb.FechaExamen = Examen.dFechaExamen
                exmWeb.ControlCrecimiento = Examen.bControlCrecimiento
                exmWeb.Inmunizaciones = Examen.bInmunizaciones
                exmWeb.Alergias = Examen.bAlergias
                exmWeb.Convulsiones = Examen.bConvulsiones
                exmWeb.Fimicos = Examen.bFimicos
                exmWeb.Cardiopatia = Examen.bCardiopatia
                exmWeb.Oncologicos = Examen.bOncologicos
                exmWeb.Endocrinos = Examen.bEndocrinos
                exmWeb.Hemofilicos = Examen.bHemofilicos
                exmWeb.Sordera = Examen.bSordera
                exmWeb.Otros = Examen.bOtros
                exmWeb.OtrosAntecedentes = Examen.sOtrosAntecedentes
                exmWeb.EdadMadre = Examen.iEdadMadre
                exmWeb.G = Examen.sG
                exmWeb.P = Examen.sP
                exmWeb.C = Examen.sC
                exmWeb.A = Examen.sA
                exmWeb.ControlPrenatal = Examen.bControlPrenatal
                exmWeb.ControlPrenatalComplicaciones = Examen.sControlPrenatalComplicaciones
                exmWeb.Vaginal = Examen.bVaginal
                exmWeb.Abdominal = Examen.bAbdominal
                exmWeb.MotivoCesarea = Examen.sMotivoCesarea
                exmWeb.HipoxiaNeonatal = Examen.bHipoxiaNeonatal
                exmWeb.Apgar = Examen.sApgar
                exmWeb.PesoPerinatal = Examen.nPesoPerinatal
                exmWeb.TallaPerinatal = Examen.sTallaPerinatal
                exmWeb.Incubadora = Examen.sIncubadora
                exmWeb.SenoMaterno = Examen.bSenoMaterno
                exmWeb.Formula = Examen.bFormula
                exmWeb.Mixta = Examen.bMixta
                exmWeb.Ablactacion = Examen.sAblactacion
                exmWeb.Destete = Examen.sDestete
                exmWeb.AntecedentesPersonales = Examen.sAntecedentesPersonales
                exmWeb.Peso = Examen.sPeso
                exmWeb.Talla = Examen.sTalla
                exmWeb.PC = Examen.sPC
                exmWeb.FC = Examen.sFC
                exmWeb.FR = Examen.sFR
                exmWeb.Temperatura = Examen.sTemperatura
                exmWeb.Cabeza = Examen.bCabeza
                exmWeb.CavOral = Examen.bCavOral
                exmWeb.Torax = Examen.bTorax
                exmWeb.Extremidades = Examen.bExtremidades
                exmWeb.Ano = Examen.bAno
                exmWeb.Osteomuscular = Examen.bOsteomuscular
                exmWeb.ExpNeurologica = Examen.bExpNeurologica
                exmWeb.Cuello = Examen.bCuello
                exmWeb.Abdomen = Examen.bAbdomen
                exmWeb.Genitales = Examen.bGenitales
                exmWeb.Piel = Examen.bPiel
                exmWeb.DesPsicomotor = Examen.bDesPsicomotor
                exmWeb.Diagnostico = Examen.sDiagnostico
                exmWeb.Apto = Examen.bApto
                exmWeb.NuevoExamen = Examen.bNuevoExamen
                exmWeb.NombreMedico = Examen.sNombreMedico
                exmWeb.Matricula = Examen.sMatricula
                exmWeb.dFechaEmision = Examen.dFechaEmision
                exmWeb.dFechaProximaRevaloracion = Examen.dFechaProximaRevaloracion
                exmWeb.cMotivoEdicion = Examen.cMotivoEdicion
                ' ConvertToExamenMedicoDto stops after cMotivoEdicion. The 26 fields from
                ' sApgar5Minutos through sMedicoCedulaProfesional are sent, but they are not part
                ' of the DTO given to UPDATE_EXAMEN_MEDICO_SYNC.
                exmWeb.sApgar5Minutos = Examen.sApgar5Minutos
                exmWeb.bRegurgitacionesOxigeno = Examen.bRegurgitacionesOxigeno
                exmWeb.bAplicacionMedicamentos = Examen.bAplicacionMedicamentos
                exmWeb.bEnfermedadCirculatorioCardiopatia = Examen.bEnfermedadCirculatorioCardiopatia
                exmWeb.bAlimentacionEnteral = Examen.bAlimentacionEnteral
                exmWeb.bReposoInmovilizacion = Examen.bReposoInmovilizacion
                exmWeb.bEnfermedadTransmisible = Examen.bEnfermedadTransmisible
                exmWeb.bPadecimientoNoControlado = Examen.bPadecimientoNoControlado
                exmWeb.bValoracionEspecialista = Examen.bValoracionEspecialista
                exmWeb.bEstudiosLaboratorio = Examen.bEstudiosLaboratorio
                exmWeb.bHeridaContinuidadTejido = Examen.bHeridaContinuidadTejido
                exmWeb.bCondicionesPermanentes = Examen.bCondicionesPermanentes
                exmWeb.sIndicacionesParaAtencion = Examen.sIndicacionesParaAtencion
                exmWeb.bValoracionOtraEspecialidad = Examen.bValoracionOtraEspecialidad
                exmWeb.sEspecifiqueOtraEspecialidad = Examen.sEspecifiqueOtraEspecialidad
                exmWeb.bPresentaDiscapacidad = Examen.bPresentaDiscapacidad
                exmWeb.sReuneCondicionesColumna = Examen.sReuneCondicionesColumna
                exmWeb.bFisicaMotriz = Examen.bFisicaMotriz
                exmWeb.bIntelectual = Examen.bIntelectual
                exmWeb.bSensorial = Examen.bSensorial
                exmWeb.bMentalPsicosocial = Examen.bMentalPsicosocial
                exmWeb.bRequiereRehabilitacion = Examen.bRequiereRehabilitacion
                exmWeb.sEspecifiqueRehabilitacion = Examen.sEspecifiqueRehabilitacion
                exmWeb.sMedicoCveDelegacion = Examen.sMedicoCveDelegacion
                exmWeb.sMedicoCveUnidadMedica = Examen.sMedicoCveUnidadMedica
                exmWeb.sMedicoCedulaProfesional = Examen.sMedicoCedulaProfesional

                EnvioInformacion.Instancia.DatosExamenMedico.Add(exmWeb)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Four fields per version row, with iActual copied as is. The version table goes through the
    ''' same send and mark cycle as the data tables.
    ''' </summary>
    Private Function GenerarListadoVersion() As Boolean
        Dim bRes As Boolean = True
        Dim versionDao As VersionDao
        Dim versionDto As New VersionDto()

        Try
            EnvioInformacion.Instancia.DatosVersion.Clear()
            versionDao = New VersionDao(sqlConnection, sqlTransaction)
            Dim listVersion As List(Of VersionDto) = versionDao.SEARCH_VERSION_SYNC

            For Each ver As VersionDto In listVersion
                Dim verWeb As New BDSIAGSync.VersionDtoSync
                verWeb.sOIDVersion = ver.sOIDVersion
                verWeb.sDescripcion = ver.sDescripcion
                verWeb.dFecha = ver.dFecha
                verWeb.iActual = ver.iActual

                EnvioInformacion.Instancia.DatosVersion.Add(verWeb)
            Next

            Return bRes
        Catch ex As Exception
            ExceptionList.Add(New AbstractException(ex.Message))
        End Try
    End Function
#End Region

#Region "Envia información"

    ''' <summary>
    ''' Calls the proxy's EnvioPersonal and returns its reply, the rows ActualizaStatusEnvioPersonal
    ''' will mark. The empty list created first is what comes back when the call throws, which turns
    ''' the status update into a loop over nothing. A non-empty GetListExceptionSinc adds a single
    ''' summary validation error however many rows failed, and the message sends the user to a log
    ''' file.
    ''' </summary>
    Private Function EnviarPersonal() As List(Of Web.Service.wsBeldetorSyncSmartClient.PersonalDto)
        Dim bResultado As Boolean = False
        Dim listPersonal As New List(Of Web.Service.wsBeldetorSyncSmartClient.PersonalDto)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        ' The event fires before the network call, so a handler can show the text while the call
        ' is in progress.
        RaiseEvent MandaMensaje("Enviando Información de Personal")
        Try
            listPersonal = servEnvioInformacionProxy.EnvioPersonal()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunos Personales, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ' Both WebException and other exceptions end up here. ObtieneError decides whether the
            ' failure becomes a validation error or an ExceptionList entry, and listPersonal keeps
            ' its empty value.
            ObtieneError(ex)
        End Try

        Return listPersonal

    End Function
    ''' <summary>
    ''' Same send shape for entry records. The reply list, or an empty list on failure, goes to
    ''' ActualizaStatusEnvioPersonalIngreso.
    ''' </summary>
    Private Function EnviarPersonalIngreso() As List(Of Web.Service.wsBeldetorSyncSmartClient.PersonalIngresoDto)

        Dim bResultado As Boolean = False
        Dim listPersonalIngreso As New List(Of Web.Service.wsBeldetorSyncSmartClient.PersonalIngresoDto)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Ingresos de Personal")
        Try
            listPersonalIngreso = servEnvioInformacionProxy.EnvioPersonalIngreso()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunos Ingresos de Personal, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listPersonalIngreso
    End Function
    ''' <summary>
    ''' Sends the withdrawal records for personal. A failure leaves the returned list empty, so no
    ''' PersonalBaja row is marked in this run.
    ''' </summary>
    Private Function EnviarPersonalBaja() As List(Of Web.Service.wsBeldetorSyncSmartClient.PersonalBajaDto)

        Dim bResultado As Boolean = False
        Dim listPersonalBaja As New List(Of Web.Service.wsBeldetorSyncSmartClient.PersonalBajaDto)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Bajas de Personal")
        Try
            listPersonalBaja = servEnvioInformacionProxy.EnvioPersonalBaja()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Bajas de Personal, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listPersonalBaja
    End Function
    ''' <summary>
    ''' Sends room assignments for personal. Summary errors read GetListExceptionSinc right after
    ''' this call, on the same shared proxy instance.
    ''' </summary>
    Private Function EnviarPersonalSala() As List(Of Web.Service.wsBeldetorSyncSmartClient.PersonalSalaDto)

        Dim bResultado As Boolean = False
        Dim listPersonalSala As New List(Of Web.Service.wsBeldetorSyncSmartClient.PersonalSalaDto)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Cambios de Sala de Personal")

        Try
            listPersonalSala = servEnvioInformacionProxy.EnvioPersonalSala()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Salas de Personal, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listPersonalSala

    End Function
    ''' <summary>
    ''' Returns a list of IndicadorPersonalSyncDto, the type ActualizaStatusEnvioIndicadorPersonal
    ''' expects.
    ''' </summary>
    Private Function EnviarIndicadorPersonal() As List(Of Web.Service.wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto)

        Dim bResultado As Boolean = False
        Dim listIndicador As New List(Of Web.Service.wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Indicador de Personal")

        Try
            listIndicador = servEnvioInformacionProxy.EnvioIndicadorPersonal()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunos Indicadores de Personal, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listIndicador
    End Function
    ''' <summary>
    ''' Returns the reply of EnvioAsegurados directly. This method does not consult
    ''' GetListExceptionSinc, so rejected rows show up only as the sMensaje entries that
    ''' ActualizaStatusEnvioAsegurado adds. The local named bResultado holds the reply list, not a
    ''' Boolean.
    ''' </summary>
    Private Function EnviarAsegurados() As List(Of Web.Service.wsBeldetorSyncSmartClient.AseguradoDto)

        Dim bResultado As New List(Of Web.Service.wsBeldetorSyncSmartClient.AseguradoDto)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Asegurados")

        Try
            bResultado = servEnvioInformacionProxy.EnvioAsegurados()
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return bResultado

    End Function
    ''' <summary>
    ''' Like EnviarAsegurados, no GetListExceptionSinc check is made here. Per-row rejections reach
    ''' the user only through ActualizaStatusEnvioNinos.
    ''' </summary>
    Private Function EnviarNinos() As List(Of Web.Service.wsBeldetorSyncSmartClient.NinoDto)

        Dim bResultado As Boolean = False
        Dim listNinos As New List(Of Web.Service.wsBeldetorSyncSmartClient.NinoDto)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Niños")

        Try
            listNinos = servEnvioInformacionProxy.EnvioNinos()
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listNinos

    End Function
    ''' <summary>
    ''' Sends child room records. A non-empty GetListExceptionSinc adds one summary error, and the
    ''' reply is still returned for marking.
    ''' </summary>
    Private Function EnviarSalasNino() As List(Of Web.Service.wsBeldetorSyncSmartClient.SalaNinoDto)

        Dim bResultado As Boolean = False
        Dim listSalasNino As New List(Of Web.Service.wsBeldetorSyncSmartClient.SalaNinoDto)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Cambios de Sala de los Niños")

        Try
            listSalasNino = servEnvioInformacionProxy.EnvioSalasNino()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Salas de Niño, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listSalasNino

    End Function
    ''' <summary>
    ''' Sends attendance records. The summary error and the per-row sMensaje entries from
    ''' ActualizaStatusEnvioAsistencias can both appear for the same failed rows.
    ''' </summary>
    Private Function EnviarAsistencias() As List(Of Web.Service.wsBeldetorSyncSmartClient.AsistenciaDto)

        Dim bResultado As Boolean = False
        Dim listasistencias As New List(Of Web.Service.wsBeldetorSyncSmartClient.AsistenciaDto)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Asistencias")

        Try
            listasistencias = servEnvioInformacionProxy.EnvioAsistencias()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Asistencias, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listasistencias

    End Function
    ''' <summary>
    ''' No GetListExceptionSinc check here either. The reply's bEjecutado values decide which
    ''' requests ActualizaStatusEnvioSolicitud marks.
    ''' </summary>
    Private Function EnviarSolicitudes() As List(Of Web.Service.wsBeldetorSyncSmartClient.SolicitudDto)

        Dim bResultado As Boolean = False
        Dim listSolicitud As New List(Of Web.Service.wsBeldetorSyncSmartClient.SolicitudDto)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Solicitud")

        Try
            listSolicitud = servEnvioInformacionProxy.EnvioSolicitudes()
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listSolicitud

    End Function

    ''' <summary>
    ''' The proxy operation is EnvioBaja, in the singular. Its reply feeds
    ''' ActualizaStatusEnvioBajas.
    ''' </summary>
    Private Function EnviarBajas() As List(Of Web.Service.wsBeldetorSyncSmartClient.BajaDto)

        Dim bResultado As Boolean = False
        Dim listBajas As New List(Of Web.Service.wsBeldetorSyncSmartClient.BajaDto)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Bajas")
        Try
            listBajas = servEnvioInformacionProxy.EnvioBaja()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Bajas, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listBajas
    End Function

    ''' <summary>
    ''' Sends employer records. The flag tested on each reply row is the one the server set, since
    ''' GenerarListadoEmpresaAsegurado leaves it unset on the way out.
    ''' </summary>
    Private Function EnviarEmpresaAsegurado() As List(Of Web.Service.wsBeldetorSyncSmartClient.EmpresaAseguradoDto)

        Dim bResultado As Boolean = False
        Dim listEmpresaAsegurado As New List(Of Web.Service.wsBeldetorSyncSmartClient.EmpresaAseguradoDto)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de EmpresaAsegurado")
        Try
            listEmpresaAsegurado = servEnvioInformacionProxy.EnvioEmpresaAsegurado()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Empresas de Asegurados, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listEmpresaAsegurado
    End Function


    ''' <summary>
    ''' The proxy method is EnvioAsistenciasPersonasAut, in the plural. Its reply is typed
    ''' AsistenciaPersonaAutDto from wsBeldetorSyncSmartClient.
    ''' </summary>
    Private Function EnviarAsistenciaPersonaAut() As List(Of Web.Service.wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto)

        Dim bResultado As Boolean = False
        Dim listAsistenciaPAut As New List(Of Web.Service.wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de AsistenciaPersonaAut")
        Try
            listAsistenciaPAut = servEnvioInformacionProxy.EnvioAsistenciasPersonasAut()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Asistencias de Personas Autorizadas, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listAsistenciaPAut
    End Function

    ''' <summary>
    ''' Sends authorised persons, and the reply feeds ActualizaStatusEnvioPersonasAutorizadas.
    ''' </summary>
    Private Function EnviarPersonasAutorizadas() As List(Of Web.Service.wsBeldetorSyncSmartClient.PersonaAutorizadaDto)

        Dim bResultado As Boolean = False
        Dim listPersonaAutorizada As New List(Of Web.Service.wsBeldetorSyncSmartClient.PersonaAutorizadaDto)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de PersonasAutorizadas")
        Try
            listPersonaAutorizada = servEnvioInformacionProxy.EnvioPersonasAutorizadas()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Personas Autorizadas, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listPersonaAutorizada
    End Function

    ''' <summary>
    ''' The progress text raised here is the same one used for authorised persons, while the summary
    ''' error names exam schedules. A handler sees both messages with that wording.
    ''' </summary>
    Private Function EnviarEvDProgramacionNinoExamen() As List(Of Web.Service.wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto)

        Dim bResultado As Boolean = False
        Dim listEvDProgramacionNinoExamen As New List(Of Web.Service.wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de PersonasAutorizadas")
        Try
            listEvDProgramacionNinoExamen = servEnvioInformacionProxy.EnvioEvDProgramacionNinoExamen()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Programaciones de Examen de la Evaluación del Desarrollo del Niño, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listEvDProgramacionNinoExamen
    End Function

    ''' <summary>
    ''' Shares its progress text with EnviarPersonasAutorizadas. The validation message is the one
    ''' specific to exam answers.
    ''' </summary>
    Private Function EnviarEvDRespuestaExamen() As List(Of Web.Service.wsBeldetorSyncSmartClient.EvDRespuestaExamenDto)

        Dim bResultado As Boolean = False
        Dim listEvDRespuestaExamen As New List(Of Web.Service.wsBeldetorSyncSmartClient.EvDRespuestaExamenDto)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de PersonasAutorizadas")
        Try
            listEvDRespuestaExamen = servEnvioInformacionProxy.EnvioEvDRespuestaExamen()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Respuestas del Examen de la Evaluación del Desarrollo del Niño, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listEvDRespuestaExamen
    End Function

    ''' <summary>
    ''' Progress text is again the authorised-persons one. The validation message names child
    ''' responsables.
    ''' </summary>
    Private Function EnviarNinoResponsable() As List(Of Web.Service.wsBeldetorSyncSmartClient.NinoResponsableDto)

        Dim bResultado As Boolean = False
        Dim listNinoResponsable As New List(Of Web.Service.wsBeldetorSyncSmartClient.NinoResponsableDto)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de PersonasAutorizadas")
        Try
            listNinoResponsable = servEnvioInformacionProxy.EnvioNinoResponsable()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunos Responsables de Niños, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listNinoResponsable
    End Function

    ''' <summary>
    ''' First of the Enviar methods whose reply type comes from BDSIAGSync. The list type must match
    ''' what ActualizaStatusEnvioNinoTallaPeso declares.
    ''' </summary>
    Private Function EnviarNinoTallaPeso() As List(Of BDSIAGSync.NinosTallaPesoDtoSync)

        Dim bResultado As Boolean = False
        Dim listNinoTallaPeso As New List(Of BDSIAGSync.NinosTallaPesoDtoSync)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Niños Talla Peso")
        Try
            listNinoTallaPeso = servEnvioInformacionProxy.EnvioNinoTallaPeso()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Mediciones de Talla y Peso de Niños, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listNinoTallaPeso
    End Function

    ''' <summary>
    ''' Sends disability records. A failure returns the empty BDSIAGSync list, so
    ''' ActualizaStatusEnvioDiscapacidadNino does nothing.
    ''' </summary>
    Private Function EnviarDiscapacidadNino() As List(Of BDSIAGSync.DiscapacidadNinoDtoSync)

        Dim bResultado As Boolean = False
        Dim listDiscapacidadNino As New List(Of BDSIAGSync.DiscapacidadNinoDtoSync)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Discapacidades Niños")
        Try
            listDiscapacidadNino = servEnvioInformacionProxy.EnvioDiscapacidadNino()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Discapacidades de Niños, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listDiscapacidadNino
    End Function

    ''' <summary>
    ''' No GetListExceptionSinc check is made. Rejections appear only through the sMensaje entries
    ''' added by ActualizaStatusEnvioBitacoraCambioTipoTutor.
    ''' </summary>
    Private Function EnviarBitacoraCambioTipoTutor() As List(Of BDSIAGSync.BitacoraCambioTipoTutorDtoSync)

        Dim bResultado As New List(Of BDSIAGSync.BitacoraCambioTipoTutorDtoSync)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de BitacoraCambioTipoTutor")
        Try
            bResultado = servEnvioInformacionProxy.EnvioBitacoraCambioTipoTutor()
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return bResultado

    End Function

    ''' <summary>
    ''' bResultado holds the reply list, which starts empty so that a thrown exception still yields
    ''' an iterable result.
    ''' </summary>
    Private Function EnviarJustificacion() As List(Of BDSIAGSync.JustificacionDtoSync)
        Dim bResultado As New List(Of BDSIAGSync.JustificacionDtoSync)
        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Justificacion")
        Try
            bResultado = servEnvioInformacionProxy.EnvioJustificacion()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Justificaciones, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return bResultado
    End Function
    ''' <summary>
    ''' Sends vaccination records. The summary message and the reply list follow the same rules as
    ''' the other Enviar methods.
    ''' </summary>
    Private Function EnviarCartillaVacunacion() As List(Of BDSIAGSync.CartillaVacunacionDtoSync)
        Dim bResultado As Boolean = False
        Dim listCartillaVacunacion As New List(Of BDSIAGSync.CartillaVacunacionDtoSync)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Cartilla vacunación")
        Try
            listCartillaVacunacion = servEnvioInformacionProxy.EnvioCartillaVacunacion()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Catillas de Vacunación, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listCartillaVacunacion
    End Function
    ''' <summary>
    ''' Sends medical exams. The reply objects carry all 87 fields, though the status update uses
    ''' only those ConvertToExamenMedicoDto copies.
    ''' </summary>
    Private Function EnviarExamenMedico() As List(Of BDSIAGSync.ExamenMedicoDtoSync)
        Dim bResultado As Boolean = False
        Dim listExamenMedico As New List(Of BDSIAGSync.ExamenMedicoDtoSync)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Examen Médico")
        Try
            listExamenMedico = servEnvioInformacionProxy.EnvioExamenMedico()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunos Exámenes Médicos, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listExamenMedico
    End Function

    ''' <summary>
    ''' Sends version rows last within the regions. Justificacion and BitacoraCambioTipoTutor still
    ''' follow in PerformOperation.
    ''' </summary>
    Private Function EnviarVersion() As List(Of BDSIAGSync.VersionDtoSync)

        Dim bResultado As Boolean = False
        Dim listVersion As New List(Of BDSIAGSync.VersionDtoSync)

        Dim servEnvioInformacionProxy As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Versión")
        Try
            listVersion = servEnvioInformacionProxy.EnvioVersion()
            If servEnvioInformacionProxy.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Versiones, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ObtieneError(ex)
        End Try

        Return listVersion

    End Function

#End Region

#Region "Actualiza Status a enviados los listados"

    ''' <summary>
    ''' Walks the server's reply. Rows with bEjecutado True are converted back and passed to
    ''' UPDATE_ASEGURADO_SYNC; other rows add their sMensaje to ExceptionList. Example: in a reply
    ''' of three rows, the first updates fine, the second has bEjecutado False and the third's
    ''' update throws; the result is one successful update, one sMensaje entry and one exception
    ''' message, and the loop still reaches the end. Always returns True.
    ''' </summary>
    Private Function ActualizaStatusEnvioAsegurado(ByVal listAsegurados As List(Of Web.Service.wsBeldetorSyncSmartClient.AseguradoDto)) As Boolean
        Dim bResultado As Boolean = True
        ' Created outside the Try, so an exception while building the DAO is not caught here and
        ' leaves PerformOperation.
        Dim aseguradoDao As New Dao.AseguradoDao(sqlConnection, sqlTransaction)
        For Each aseguradoWS As Web.Service.wsBeldetorSyncSmartClient.AseguradoDto In listAsegurados
            If (aseguradoWS.bEjecutado) Then
                ' Putting the Try around each row means one failed UPDATE does not stop the rows
                ' after it from being processed.
                Try
                    aseguradoDao.UPDATE_ASEGURADO_SYNC(ConvertToAseguradoDto(aseguradoWS))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ' sMensaje is the text the reply carries for a row the server did not execute.
                ' Wrapping it as an AbstractException puts it in the same list as real exceptions.
                ExceptionList.Add(New AbstractException(aseguradoWS.sMensaje))
            End If
        Next

        Return bResultado
    End Function
    ''' <summary>
    ''' Marks personal rows. The update receives the values the server echoed through
    ''' ConvertToPersonalDto, not the local row originally read, so a field the server changes is
    ''' written back locally.
    ''' </summary>
    Private Function ActualizaStatusEnvioPersonal(ByVal listPersonal As List(Of Web.Service.wsBeldetorSyncSmartClient.PersonalDto)) As Boolean

        Dim bResultado As Boolean = True
        Dim personalDao As New Dao.Personal.PersonalDao(sqlConnection, sqlTransaction)

        For Each dtoPersonal As Web.Service.wsBeldetorSyncSmartClient.PersonalDto In listPersonal
            If (dtoPersonal.bEjecutado) Then
                Try
                    personalDao.UPDATE_PERSONAL_SYNC(ConvertToPersonalDto(dtoPersonal))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(dtoPersonal.sMensaje))
            End If
        Next

        Return bResultado

    End Function
    ''' <summary>
    ''' Marks entry records. Only rows whose reply has bEjecutado True reach
    ''' UPDATE_PERSONALINGRESO_SYNC.
    ''' </summary>
    Private Function ActualizaStatusEnvioPersonalIngreso(ByVal listPersonalIngreso As List(Of Web.Service.wsBeldetorSyncSmartClient.PersonalIngresoDto)) As Boolean

        Dim bResultado As Boolean = True
        Dim personalIngresoDao As New Dao.Personal.PersonalIngresoDao(sqlConnection, sqlTransaction)

        For Each dtoPersonalIngreso As Web.Service.wsBeldetorSyncSmartClient.PersonalIngresoDto In listPersonalIngreso
            If (dtoPersonalIngreso.bEjecutado) Then
                Try
                    personalIngresoDao.UPDATE_PERSONALINGRESO_SYNC(ConvertToPersonalIngresoDto(dtoPersonalIngreso))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(dtoPersonalIngreso.sMensaje))
            End If
        Next

        Return bResultado

    End Function
    ''' <summary>
    ''' Marks personal withdrawals, identified in the DTO by iConsecutivo, sCurp and dFechaBaja as
    ''' echoed by the server.
    ''' </summary>
    Private Function ActualizaStatusEnvioPersonalBaja(ByVal listPersonalBaja As List(Of Web.Service.wsBeldetorSyncSmartClient.PersonalBajaDto)) As Boolean

        Dim bResultado As Boolean = True
        Dim personalBajaDao As New Dao.Personal.PersonalBajaDao(sqlConnection, sqlTransaction)

        For Each dtoPersonalBaja As Web.Service.wsBeldetorSyncSmartClient.PersonalBajaDto In listPersonalBaja
            If (dtoPersonalBaja.bEjecutado) Then
                Try
                    personalBajaDao.UPDATE_PERSONALBAJA_SYNC(ConvertToPersonalBajaDto(dtoPersonalBaja))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(dtoPersonalBaja.sMensaje))
            End If
        Next

        Return bResultado

    End Function
    ''' <summary>
    ''' Marks personal room assignments. The echoed dFechaInicio lands in the local dFechaIncio
    ''' through ConvertToPersonalSalaDto.
    ''' </summary>
    Private Function ActualizaStatusEnvioPersonalSala(ByVal listPersonalSala As List(Of Web.Service.wsBeldetorSyncSmartClient.PersonalSalaDto)) As Boolean

        Dim bResultado As Boolean = True
        Dim personalSalaDao As New Dao.Personal.PersonalSalaDao(sqlConnection, sqlTransaction)

        For Each dtoPersonalSala As Web.Service.wsBeldetorSyncSmartClient.PersonalSalaDto In listPersonalSala
            If (dtoPersonalSala.bEjecutado) Then
                Try
                    personalSalaDao.UPDATE_PERSONALSALA_SYNC(ConvertToPersonalSalaDto(dtoPersonalSala))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(dtoPersonalSala.sMensaje))
            End If
        Next

        Return bResultado

    End Function
    ''' <summary>
    ''' Marks indicator rows. The DTO passed to the update lacks bEsManual, as noted in
    ''' GenerarListadoIndicadorPersonal.
    ''' </summary>
    Private Function ActualizaStatusEnvioIndicadorPersonal(ByVal listIndicadorPersonal As List(Of Web.Service.wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto)) As Boolean

        Dim bResultado As Boolean = True
        Dim personalIndicadorDao As New Dao.Personal.IndicadorPersonalDao(sqlConnection, sqlTransaction)

        For Each dtoIndiPersonal As Web.Service.wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto In listIndicadorPersonal
            If (dtoIndiPersonal.bEjecutado) Then
                Try
                    personalIndicadorDao.UPDATE_INDICADORPERSONAL_SYNC(ConvertToIndicadorPersonalDto(dtoIndiPersonal))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(dtoIndiPersonal.sMensaje))
            End If
        Next

        Return bResultado

    End Function
    ''' <summary>
    ''' Marks child records. The reply's dFechaInscripcion is assigned back without the .Value
    ''' unwrap used on the way out.
    ''' </summary>
    Private Function ActualizaStatusEnvioNinos(ByVal listNinos As List(Of Web.Service.wsBeldetorSyncSmartClient.NinoDto)) As Boolean
        Dim bResultado As Boolean = True
        Dim ninoDao As New Dao.NinoDao(sqlConnection, sqlTransaction)

        For Each ninoWS As Web.Service.wsBeldetorSyncSmartClient.NinoDto In listNinos
            If (ninoWS.bEjecutado) Then
                Try
                    ninoDao.UPDATE_NINO_SYNC(ConvertToNinoDto(ninoWS))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(ninoWS.sMensaje))
            End If
        Next
        Return bResultado
    End Function
    ''' <summary>
    ''' Marks child room records using the seven echoed fields, with no consecutive number involved.
    ''' </summary>
    Private Function ActualizaStatusEnvioSalasNino(ByVal listSalasNino As List(Of Web.Service.wsBeldetorSyncSmartClient.SalaNinoDto)) As Boolean
        Dim bResultado As Boolean = True
        Dim salaNinoDao As New Dao.SalaNinoDao(sqlConnection, sqlTransaction)

        For Each saladto As Web.Service.wsBeldetorSyncSmartClient.SalaNinoDto In listSalasNino
            If (saladto.bEjecutado) Then
                Try
                    salaNinoDao.UPDATE_SALANINO_SYNC(ConvertToSalaNinoDto(saladto))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(saladto.sMensaje))
            End If
        Next
        Return bResultado
    End Function

    ''' <summary>
    ''' Marks attendance rows through a DAO named with the Dao. qualifier. The per-row rules are the
    ''' same as in ActualizaStatusEnvioAsegurado.
    ''' </summary>
    Private Function ActualizaStatusEnvioAsistencias(ByVal listAsistencias As List(Of Web.Service.wsBeldetorSyncSmartClient.AsistenciaDto)) As Boolean
        Dim bResultado As Boolean = True
        Dim asistenciaDao As New Dao.AsistenciaDao(sqlConnection, sqlTransaction)
        For Each asistenciaWS As Web.Service.wsBeldetorSyncSmartClient.AsistenciaDto In listAsistencias
            If (asistenciaWS.bEjecutado) Then
                Try
                    asistenciaDao.UPDATE_ASISTENCIA_SYNC(ConvertToAsistenciaDto(asistenciaWS))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(asistenciaWS.sMensaje))
            End If
        Next
        Return bResultado
    End Function
    ''' <summary>
    ''' Marks requests. Because only rows with bEjecutado True are converted, and
    ''' ConvertToSolicitudDto copies that flag into bEnviar, every DTO reaching
    ''' UPDATE_SOLICITUD_SYNC has bEnviar = True.
    ''' </summary>
    Private Function ActualizaStatusEnvioSolicitud(ByVal listSolicitudes As List(Of Web.Service.wsBeldetorSyncSmartClient.SolicitudDto)) As Boolean
        Dim bResultado As Boolean = True
        Dim solicitudDao As New Dao.Inscripcion.SolicitudDao(sqlConnection, sqlTransaction)

        For Each solicitudws As Web.Service.wsBeldetorSyncSmartClient.SolicitudDto In listSolicitudes
            If (solicitudws.bEjecutado) Then
                Try
                    solicitudDao.UPDATE_SOLICITUD_SYNC(ConvertToSolicitudDto(solicitudws))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(solicitudws.sMensaje))
            End If
        Next

        Return bResultado
    End Function
    ''' <summary>
    ''' Marks withdrawals. As with requests, ConvertToBajaDto sets bEnviar from bEjecutado, so it is
    ''' always True in the DTO passed to UPDATE_BAJA_SYNC.
    ''' </summary>
    Private Function ActualizaStatusEnvioBajas(ByVal listBajas As List(Of Web.Service.wsBeldetorSyncSmartClient.BajaDto)) As Boolean
        Dim bResultado As Boolean = True
        Dim bajasDao As New BajasDao(sqlConnection, sqlTransaction)

        For Each bajaWS As Web.Service.wsBeldetorSyncSmartClient.BajaDto In listBajas
            If (bajaWS.bEjecutado) Then
                Try
                    bajasDao.UPDATE_BAJA_SYNC(ConvertToBajaDto(bajaWS))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(bajaWS.sMensaje))
            End If
        Next

        Return bResultado
    End Function

    ''' <summary>
    ''' Marks employer records. bEnviar is again always True here, for the same reason as in the two
    ''' methods above.
    ''' </summary>
    Private Function ActualizaStatusEnvioEmpresaAsegurado(ByVal listEmpresaAsegurado As List(Of Web.Service.wsBeldetorSyncSmartClient.EmpresaAseguradoDto)) As Boolean
        Dim bResultado As Boolean = True
        Dim empresaAseguradoDao As New EmpresaAseguradoDao(sqlConnection, sqlTransaction)

        For Each empresaAseguradoWS As Web.Service.wsBeldetorSyncSmartClient.EmpresaAseguradoDto In listEmpresaAsegurado
            If (empresaAseguradoWS.bEjecutado) Then
                Try
                    empresaAseguradoDao.UPDATE_EMPRESAASEGURADO_SYNC(ConvertToEmpresaAseguradoDto(empresaAseguradoWS))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(empresaAseguradoWS.sMensaje))
            End If
        Next

        Return bResultado
    End Function

    ''' <summary>
    ''' Marks attendances of authorised persons. Each reply row's five fields go back unchanged.
    ''' </summary>
    Private Function ActualizaStatusEnvioAsistenciaPersonaAut(ByVal listAsistenciaPersonaAut As List(Of Web.Service.wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto)) As Boolean
        Dim bResultado As Boolean = True
        Dim asistenciaPersonaAutDao As New AsistenciaPersonaAutDao(sqlConnection, sqlTransaction)
        For Each AsistenciaPersonaAutWS As Web.Service.wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto In listAsistenciaPersonaAut
            If (AsistenciaPersonaAutWS.bEjecutado) Then
                Try
                    asistenciaPersonaAutDao.UPDATE_ASISTENCIA_PERSONA_AUTORIZADA_SYNC(ConvertToAsistenciaPersonaAutDto(AsistenciaPersonaAutWS))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(AsistenciaPersonaAutWS.sMensaje))
            End If
        Next
        Return bResultado
    End Function
    ''' <summary>
    ''' Marks authorised persons, mapping the iCve service fields back to the local siCve ones.
    ''' </summary>
    Private Function ActualizaStatusEnvioPersonasAutorizadas(ByVal listPersonaAutorizada As List(Of Web.Service.wsBeldetorSyncSmartClient.PersonaAutorizadaDto)) As Boolean
        Dim bResultado As Boolean = True
        Dim personaAutorizadaDao As New PersonaAutorizadaDao(sqlConnection, sqlTransaction)

        For Each personaAutorizadaWS As Web.Service.wsBeldetorSyncSmartClient.PersonaAutorizadaDto In listPersonaAutorizada
            If (personaAutorizadaWS.bEjecutado) Then
                Try
                    personaAutorizadaDao.UPDATE_PERSONA_AUTORIZADA_SYNC(ConvertToPersonaAutorizadaDto(personaAutorizadaWS))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(personaAutorizadaWS.sMensaje))
            End If
        Next

        Return bResultado
    End Function

    ''' <summary>
    ''' Marks exam schedules. dProgarmadoDel is carried back under the same spelling.
    ''' </summary>
    Private Function ActualizaStatusEnvioEvDProgramacionNinoExamen(ByVal listEvDProgramacionNinoExamen As List(Of Web.Service.wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto)) As Boolean
        Dim bResultado As Boolean = True
        Dim EvDProgramacionNinoExamenDao As New EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction)

        For Each EvDProgramacionNinoExamenWS As Web.Service.wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto In listEvDProgramacionNinoExamen
            If (EvDProgramacionNinoExamenWS.bEjecutado) Then
                Try
                    EvDProgramacionNinoExamenDao.UPDATE_EVD_PROGRAMACION_NINO_EXAMEN_SYNC(ConvertToEvDProgramacionNinoExamenDto(EvDProgramacionNinoExamenWS))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(EvDProgramacionNinoExamenWS.sMensaje))
            End If
        Next

        Return bResultado
    End Function

    ''' <summary>
    ''' Marks exam answers, including the echoed bActivo value.
    ''' </summary>
    Private Function ActualizaStatusEnvioEvDRespuestaExamen(ByVal listEvDRespuestaExamen As List(Of Web.Service.wsBeldetorSyncSmartClient.EvDRespuestaExamenDto)) As Boolean
        Dim bResultado As Boolean = True
        Dim EvDRespuestaExamenDao As New EvDRespuestaExamenDao(sqlConnection, sqlTransaction)

        For Each EvDRespuestaExamenWS As Web.Service.wsBeldetorSyncSmartClient.EvDRespuestaExamenDto In listEvDRespuestaExamen
            If (EvDRespuestaExamenWS.bEjecutado) Then
                Try
                    EvDRespuestaExamenDao.UPDATE_EVD_RESPUESTA_EXAMEN_SYNC(ConvertToEvDRespuestaExamenDto(EvDRespuestaExamenWS))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(EvDRespuestaExamenWS.sMensaje))
            End If
        Next

        Return bResultado
    End Function

    ''' <summary>
    ''' Marks child responsable links by the three echoed fields.
    ''' </summary>
    Private Function ActualizaStatusEnvioNinoResponsable(ByVal listNinoResponsable As List(Of Web.Service.wsBeldetorSyncSmartClient.NinoResponsableDto)) As Boolean
        Dim bResultado As Boolean = True
        Dim NinoResponsableDao As New NinoResponsableDao(sqlConnection, sqlTransaction)

        For Each NinoResponsableWS As Web.Service.wsBeldetorSyncSmartClient.NinoResponsableDto In listNinoResponsable
            If (NinoResponsableWS.bEjecutado) Then
                Try
                    NinoResponsableDao.UPDATE_NINO_RESPONSABLE_SYNC(ConvertToNinoResponsableDto(NinoResponsableWS))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(NinoResponsableWS.sMensaje))
            End If
        Next

        Return bResultado
    End Function

    ''' <summary>
    ''' The BDSIAGSync reply type also exposes bEjecutado and sMensaje, which are the only members
    ''' this loop uses beyond what the conversion copies.
    ''' </summary>
    Private Function ActualizaStatusEnvioNinoTallaPeso(ByVal listNinoTallaPeso As List(Of BDSIAGSync.NinosTallaPesoDtoSync)) As Boolean
        Dim bResultado As Boolean = True
        Dim NinoTallaPesoDao As New NinoTallaPesoDao(sqlConnection, sqlTransaction)

        For Each NinoTallaPesoWS As BDSIAGSync.NinosTallaPesoDtoSync In listNinoTallaPeso
            If (NinoTallaPesoWS.bEjecutado) Then
                Try
                    NinoTallaPesoDao.UPDATE_NINO_TALLA_PESO_SYNC(ConvertToNinoTallaPesoDto(NinoTallaPesoWS))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(NinoTallaPesoWS.sMensaje))
            End If
        Next

        Return bResultado
    End Function

    ''' <summary>
    ''' Marks disability rows, converting back into the plural DiscapacidadesNinoDto type.
    ''' </summary>
    Private Function ActualizaStatusEnvioDiscapacidadNino(ByVal listDiscapacidadNino As List(Of BDSIAGSync.DiscapacidadNinoDtoSync)) As Boolean
        Dim bResultado As Boolean = True
        Dim DiscapacidadNinoDao As New DiscapacidadNinoDao(sqlConnection, sqlTransaction)

        For Each discapacidadNinoWS As BDSIAGSync.DiscapacidadNinoDtoSync In listDiscapacidadNino
            If (discapacidadNinoWS.bEjecutado) Then
                Try
                    DiscapacidadNinoDao.UPDATE_DISCAPACIDADES_NINO_SYNC(ConvertToDiscapacidadNinoDto(discapacidadNinoWS))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(discapacidadNinoWS.sMensaje))
            End If
        Next

        Return bResultado
    End Function

    ''' <summary>
    ''' Marks tutor-change log entries. The DAO is referenced with the Dao. qualifier here but
    ''' without it in GenerarListadoBitacoraCambioTipoTutor.
    ''' </summary>
    Private Function ActualizaStatusEnvioBitacoraCambioTipoTutor(ByVal listBitacoraCambioTipoTutor As List(Of BDSIAGSync.BitacoraCambioTipoTutorDtoSync)) As Boolean
        Dim bResultado As Boolean = True
        Dim BitacoraCambioTipoTutorDao As New Dao.BitacoraCambioTipoTutorDao(sqlConnection, sqlTransaction)

        For Each bitacoraWS As BDSIAGSync.BitacoraCambioTipoTutorDtoSync In listBitacoraCambioTipoTutor
            If (bitacoraWS.bEjecutado) Then
                Try
                    BitacoraCambioTipoTutorDao.UPDATE_BITACORA_CAMBIO_TIPO_TUTOR_SYNC(ConvertToBitacoraCambioTipoTutorDto(bitacoraWS))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(bitacoraWS.sMensaje))
            End If
        Next

        Return bResultado
    End Function

    ''' <summary>
    ''' Marks justifications using the four echoed fields.
    ''' </summary>
    Private Function ActualizaStatusEnvioJustificacion(ByVal listJustificacion As List(Of BDSIAGSync.JustificacionDtoSync)) As Boolean
        Dim bResultado As Boolean = True
        Dim JustificacionDao As New Dao.JustificacionDao(sqlConnection, sqlTransaction)

        For Each jusWs As BDSIAGSync.JustificacionDtoSync In listJustificacion
            If (jusWs.bEjecutado) Then
                Try
                    JustificacionDao.UPDATE_JUSTIFICACION_SYNC(ConvertToJustificacionDto(jusWs))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(jusWs.sMensaje))
            End If
        Next

        Return bResultado
    End Function
    ''' <summary>
    ''' Marks vaccination records. The loop variable is named cartillaDto but holds the BDSIAGSync
    ''' reply type.
    ''' </summary>
    Private Function ActualizaStatusEnvioCartillaVacunacion(ByVal listCartillaVacunacion As List(Of BDSIAGSync.CartillaVacunacionDtoSync)) As Boolean
        Dim bResultado As Boolean = True
        Dim cartillaVacunacionDao As New Dao.CartillaVacunacionDao(sqlConnection, sqlTransaction)
        For Each cartillaDto As BDSIAGSync.CartillaVacunacionDtoSync In listCartillaVacunacion
            If (cartillaDto.bEjecutado) Then
                Try
                    cartillaVacunacionDao.UPDATE_CARTILLA_VACUNACION_SYNC(ConvertToCartillaVacunacionDto(cartillaDto))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(cartillaDto.sMensaje))
            End If
        Next

        Return bResultado
    End Function
    ''' <summary>
    ''' Marks medical exams with the 61 fields that ConvertToExamenMedicoDto restores.
    ''' </summary>
    Private Function ActualizaStatusEnvioExamenMedico(ByVal listExamenMedico As List(Of BDSIAGSync.ExamenMedicoDtoSync)) As Boolean
        Dim bResultado As Boolean = True
        Dim examenMedicoDao As New Dao.Inscripcion.ExamenMedicoDao(sqlConnection, sqlTransaction)

        For Each examenDto As BDSIAGSync.ExamenMedicoDtoSync In listExamenMedico
            If (examenDto.bEjecutado) Then
                Try
                    examenMedicoDao.UPDATE_EXAMEN_MEDICO_SYNC(ConvertToExamenMedicoDto(examenDto))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(examenDto.sMensaje))
            End If
        Next

        Return bResultado
    End Function

    ''' <summary>
    ''' Marks version rows. Failures follow the same ExceptionList rules as the data tables.
    ''' </summary>
    Private Function ActualizaStatusEnvioVersion(ByVal listVersion As List(Of BDSIAGSync.VersionDtoSync)) As Boolean
        Dim bResultado As Boolean = True
        Dim versionDao As New VersionDao(sqlConnection, sqlTransaction)

        For Each versionWS As BDSIAGSync.VersionDtoSync In listVersion
            If (versionWS.bEjecutado) Then
                Try
                    versionDao.UPDATE_VERSION_SYNC(ConvertToVersionDto(versionWS))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(versionWS.sMensaje))
            End If
        Next

        Return bResultado
    End Function

#End Region

#Region "Conversion de dtows a dto"
    ''' <summary>
    ''' Reverse of the mapping in GenerarListadoPersonal: copies the same 22 fields from the reply
    ''' object into a new local DTO. bEjecutado and sMensaje are not copied, so the DAO cannot tell
    ''' from this DTO that the server accepted the row; only the fact that the method is called at
    ''' all tells it.
    ''' </summary>
    Private Function ConvertToPersonalDto(ByVal dtows As Web.Service.wsBeldetorSyncSmartClient.PersonalDto) As PersonalDto
        Dim dto As New PersonalDto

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
    ''' Copies back all five entry fields, the same set GenerarListadoPersonalIngreso sent.
    ''' </summary>
    Private Function ConvertToPersonalIngresoDto(ByVal dtows As Web.Service.wsBeldetorSyncSmartClient.PersonalIngresoDto) As PersonalIngresoDto
        Dim dto As New PersonalIngresoDto

        dto.sMes = dtows.sMes
        dto.siFolio = dtows.siFolio
        dto.sAnio = dtows.sAnio
        dto.sCurp = dtows.sCurp
        dto.dFechaIngreso = dtows.dFechaIngreso

        Return dto
    End Function
    ''' <summary>
    ''' Three fields come back, matching the outgoing mapping exactly.
    ''' </summary>
    Private Function ConvertToPersonalBajaDto(ByVal dtows As Web.Service.wsBeldetorSyncSmartClient.PersonalBajaDto) As PersonalBajaDto
        Dim dto As New PersonalBajaDto

        dto.iConsecutivo = dtows.iConsecutivo
        dto.sCurp = dtows.sCurp
        dto.dFechaBaja = dtows.dFechaBaja

        Return dto
    End Function
    ''' <summary>
    ''' Maps dFechaInicio back into the local property spelled dFechaIncio; this is the mirror of
    ''' the outgoing mapping in GenerarListadoPersonalSala.
    ''' </summary>
    Private Function ConvertToPersonalSalaDto(ByVal dtows As Web.Service.wsBeldetorSyncSmartClient.PersonalSalaDto) As PersonalSalaDto
        Dim dto As New PersonalSalaDto

        dto.iConsecutivo = dtows.iConsecutivo
        dto.sCurp = dtows.sCurp
        dto.sCveNumeroSala = dtows.sCveNumeroSala
        dto.dFechaIncio = dtows.dFechaInicio
        dto.dFechaFin = dtows.dFechaFin

        Return dto

    End Function
    ''' <summary>
    ''' Only four of the five fields sent are copied back; bEsManual stays at the local DTO's
    ''' default.
    ''' </summary>
    Private Function ConvertToIndicadorPersonalDto(ByVal dtows As Web.Service.wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto) As IndicadorPersonalDto
        Dim dto As New IndicadorPersonalDto

        dto.iConsecutivo = dtows.iConsecutivo
        dto.sCurp = dtows.sCurp
        dto.dFecha = dtows.dFecha
        dto.sHora = dtows.sHora

        Return dto

    End Function
    ''' <summary>
    ''' Ten fields come back. dFechaInscripcion is assigned directly, while GenerarListadoNinos
    ''' reads the local side through .Value.
    ''' </summary>
    Private Function ConvertToNinoDto(ByVal dtows As Web.Service.wsBeldetorSyncSmartClient.NinoDto) As NinoDto
        Dim dto As New NinoDto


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
    ''' Seven fields come back, the full set sent by GenerarListadoSalasNino.
    ''' </summary>
    Private Function ConvertToSalaNinoDto(ByVal dtows As Web.Service.wsBeldetorSyncSmartClient.SalaNinoDto) As SalaNinoDto
        Dim dto As New SalaNinoDto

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
    ''' Seven fields come back unchanged, including iEsManual and iCveTipoPersona.
    ''' </summary>
    Private Function ConvertToAsistenciaDto(ByVal dtows As Web.Service.wsBeldetorSyncSmartClient.AsistenciaDto) As AsistenciaDto
        Dim dto As New AsistenciaDto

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
    ''' bEnviar receives bEjecutado. Since ActualizaStatusEnvioBajas calls this only when bEjecutado
    ''' is True, the resulting DTO always has bEnviar True.
    ''' </summary>
    Private Function ConvertToBajaDto(ByVal dtows As Web.Service.wsBeldetorSyncSmartClient.BajaDto) As BajaDto
        Dim dto As New BajaDto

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
    ''' Copies back 19 of the 25 fields sent, plus bEnviar from bEjecutado. The renamed continuity
    ''' and room fields are mapped back under their local names.
    ''' </summary>
    Private Function ConvertToSolicitudDto(ByVal dtows As Web.Service.wsBeldetorSyncSmartClient.SolicitudDto) As SolicitudDto
        Dim dto As New SolicitudDto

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
    ''' Copies back all 25 insured-person fields. Neither bEjecutado nor sMensaje is part of the
    ''' local DTO produced.
    ''' </summary>
    Private Function ConvertToAseguradoDto(ByVal dtows As Web.Service.wsBeldetorSyncSmartClient.AseguradoDto) As AseguradoDto
        Dim dto As New AseguradoDto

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
    ''' Copies back the 18 employer fields and sets bEnviar from the reply's bEjecutado, which is
    ''' always True on this path.
    ''' </summary>
    Private Function ConvertToEmpresaAseguradoDto(ByVal dtows As Web.Service.wsBeldetorSyncSmartClient.EmpresaAseguradoDto) As EmpresaAseguradoDto
        Dim dto As New EmpresaAseguradoDto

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
    ''' Maps the service sCurpNino back into the local sCURPNino; the other four fields keep their
    ''' names.
    ''' </summary>
    Private Function ConvertToAsistenciaPersonaAutDto(ByVal dtows As Web.Service.wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto) As AsistenciaPersonaAutDto
        Dim dto As New AsistenciaPersonaAutDto

        dto.sMesIngreso = dtows.sMesIngreso
        dto.dFecha = dtows.dFecha
        dto.sCURPNino = dtows.sCurpNino
        dto.iConsecutivo = dtows.iConsecutivo
        dto.sCvePersonaAutorizada = dtows.sCvePersonaAutorizada

        Return dto
    End Function

    ''' <summary>
    ''' Reverses the iCve to siCve renaming for entidad federativa and municipio.
    ''' </summary>
    Private Function ConvertToPersonaAutorizadaDto(ByVal dtows As Web.Service.wsBeldetorSyncSmartClient.PersonaAutorizadaDto) As PersonaAutorizadaDto
        Dim dto As New PersonaAutorizadaDto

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
    ''' Eleven fields come back, with dProgarmadoDel spelled the same on both sides.
    ''' </summary>
    Private Function ConvertToEvDProgramacionNinoExamenDto(ByVal dtows As Web.Service.wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto) As EvDProgramacionNinoExamenDto
        Dim dto As New EvDProgramacionNinoExamenDto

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
    ''' Eight fields come back, including bActivo.
    ''' </summary>
    Private Function ConvertToEvDRespuestaExamenDto(ByVal dtows As Web.Service.wsBeldetorSyncSmartClient.EvDRespuestaExamenDto) As EvDRespuestaExamenDto
        Dim dto As New EvDRespuestaExamenDto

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
    ''' Three fields come back, the full set sent.
    ''' </summary>
    Private Function ConvertToNinoResponsableDto(ByVal dtows As Web.Service.wsBeldetorSyncSmartClient.NinoResponsableDto) As NinoResponsableDto
        Dim dto As New NinoResponsableDto

        dto.sCURPNino = dtows.sCURPNino
        dto.sCvePersonaAutorizada = dtows.sCvePersonaAutorizada
        dto.sParentesco = dtows.sParentesco

        Return dto
    End Function

    ''' <summary>
    ''' Reverses the renamings from GenerarListadoNinoTallaPeso: iPeso to nPeso, iTalla to nTalla
    ''' and iTipoPeso to iTallaPeso. The remaining fields keep their names.
    ''' </summary>
    Private Function ConvertToNinoTallaPesoDto(ByVal dtows As BDSIAGSync.NinosTallaPesoDtoSync) As NinoTallaPesoDto
        Dim dto As New NinoTallaPesoDto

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
    ''' Six fields come back into the plural DiscapacidadesNinoDto type.
    ''' </summary>
    Private Function ConvertToDiscapacidadNinoDto(ByVal dtows As BDSIAGSync.DiscapacidadNinoDtoSync) As DiscapacidadesNinoDto
        Dim dto As New DiscapacidadesNinoDto

        dto.sCveDiscapacidad = dtows.sCveDiscapacidad
        dto.sCveGrupoDiscapacidad = dtows.sCveGrupoDiscapacidad
        dto.sCURPNino = dtows.sCURPNino
        dto.iConsecutivo = dtows.iConsecutivo
        dto.dFechaInicioDiscapacidad = dtows.dFechaInicioDiscapacidad
        dto.dFechaFinDiscapacidad = dtows.dFechaFinDiscapacidad

        Return dto
    End Function

    ''' <summary>
    ''' All ten tutor-change fields come back unchanged.
    ''' </summary>
    Private Function ConvertToBitacoraCambioTipoTutorDto(ByVal dtows As BDSIAGSync.BitacoraCambioTipoTutorDtoSync) As BitacoraCambioTipoTutorDto
        Dim dto As New BitacoraCambioTipoTutorDto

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
    ''' Four fields come back, the full set sent.
    ''' </summary>
    Private Function ConvertToJustificacionDto(ByVal dtows As BDSIAGSync.JustificacionDtoSync) As JustificacionDto
        Dim dto As New JustificacionDto

        dto.sMesIngreso = dtows.sMesIngreso
        dto.sCURPNino = dtows.sCURPNino
        dto.dFecha = dtows.dFecha
        dto.sObservaciones = dtows.sObservaciones

        Return dto
    End Function
    ''' <summary>
    ''' Adds the prefixes back, for example CURPNino to sCURPNino and FechAplic to dFechaAplic, for
    ''' all nine fields.
    ''' </summary>
    Private Function ConvertToCartillaVacunacionDto(ByVal dtows As BDSIAGSync.CartillaVacunacionDtoSync) As CartillaVacunacionDto
        Dim dto As New CartillaVacunacionDto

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
    ''' Copies back 61 fields, ending at cMotivoEdicion. The last 26 sent fields are not restored,
    ''' so the DTO reaching UPDATE_EXAMEN_MEDICO_SYNC keeps its defaults for them.
    ''' </summary>
    Private Function ConvertToExamenMedicoDto(ByVal dtows As BDSIAGSync.ExamenMedicoDtoSync) As ExamenMedicoDto
        Dim dto As New ExamenMedicoDto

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
    ''' Four fields come back unchanged, including iActual.
    ''' </summary>
    Private Function ConvertToVersionDto(ByVal dtows As BDSIAGSync.VersionDtoSync) As VersionDto
        Dim dto As New VersionDto

        dto.sOIDVersion = dtows.sOIDVersion
        dto.sDescripcion = dtows.sDescripcion
        dto.dFecha = dtows.dFecha
        dto.iActual = dtows.iActual

        Return dto
    End Function
#End Region

End Class
End Namespace
