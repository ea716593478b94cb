' Synchronizes a local unit (guardería) database with a central server in both directions, and
' installs the background Windows service that can run the same work unattended. SincronizaIxdeVio
' is the interactive path: it refreshes the unit and room data from the server, downloads and
' applies server changes, rechecks sent documents that still lack a folio, and then, unless the
' unit's status is 1, runs auxiliary commands and uploads local changes. Sincroniza is a shorter
' path for callers without a user interface, with no progress bars and no folio check. Every
' database step goes through a command object whose Execute returns an ExceptionList; a non-empty
' list is joined into the shared sLog text and thrown. Failures in the refresh and download steps
' are written to the sync history table before being rethrown. Progress messages from the commands
' reach the caller through the MandaMensajeDataSync event.
Option Explicit On

Imports BELDETOR.Framework
Imports BELDETOR.Framework.Log
Imports System.IO
Imports BELDETOR.Framework.Enums
Imports System.Xml
Imports System.Xml.XPath
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Strings
Imports BELDETOR.Framework.Validation
Imports BELDETOR.Framework.Extensions
Imports BELDETOR.Command
Imports BELDETOR.Command.DataSync
Imports BELDETOR.Dto
Imports BELDETOR.Dto.DataSync
Imports BELDETOR.Dto.WebServices
Imports BELDETOR.Dto.TipoDatos
Imports IxdeVio.Web.Service.Proxy
Imports IxdeVio.Web.Service
Imports AldeVan.AldeVan
Imports System.Windows.Forms


Public Class DataSync
    ''' <summary>
    ''' Scratch buffer shared by every method: each check clears it, then appends one line per
    ''' collected exception before throwing. Its contents are only meaningful right after a failure.
    ''' </summary>
    Private sLog As String = ""
    Private _unidadDto As UnidadDto
    ''' <summary>
    ''' Holds the ExceptionList returned by the most recent command or proxy, so after a call it
    ''' reflects only the last step that ran.
    ''' </summary>
    Private listException
    Public noPaquetes As Integer
    Private paqueteAvance As Integer
    Private ServBELDETORSincroniza As String
    ''' <summary>
    ''' These four keys are copied from the local unit record by SincronizaUnidadSalas. They stay at
    ''' their previous values when no local unit is found.
    ''' </summary>
    Public vgCveDelegacion As String
    Public vgCveNumeroUnidad As String
    Public vgCveEsquema As String
    Public vgCveLocalidad As String
    ''' <summary>
    ''' Writer for the text sync log. It receives the errors that SincronizaIxdeVio records without
    ''' stopping, and the message it returns on failure.
    ''' </summary>
    Private log As LogSync = New LogSync
    ''' <summary>
    ''' Used three ways: to find the service executable next to the running program, to match an
    ''' already registered service, and to build the installed executable's path.
    ''' </summary>
    Private Const gsNombreServicioWindows As String = "BELDETORSyncWindowsService"

    ''' <summary>
    ''' These values are stored in the submission log. Status 3 is also used as a literal in
    ''' SincronizaIxdeVio.
    ''' </summary>
    Public Enum EEstatusEnvio
        eNoConcluido = 0
        eEnviado = 1
        eCancelado = 2
        eEnviadoSinFolio = 3
        eEnviadoConFolioRecuperado = 4
    End Enum

    ''' <summary>
    ''' Signature shared with the commands' MandaMensaje events, so MuestraMensaje can be attached
    ''' to them directly and pass their text on.
    ''' </summary>
    Public Delegate Sub MensajeDataSync(ByVal mensaje As String)

    ''' <summary>
    ''' Returns the exception list left by the last step. After a successful call it is usually
    ''' empty, but it is never reset between public calls.
    ''' </summary>
    Public Function GetListException() As ExceptionList
        Return listException
    End Function

    Public Event MandaMensajeDataSync As MensajeDataSync
    ''' <summary>
    ''' Builds a UnidadDto from the first row of the server's Unidad view only; any later rows are
    ''' ignored. Each column is assigned with implicit conversion, so a missing column or an
    ''' incompatible value throws here. That exception is caught by SincronizaUnidadSalas and
    ''' logged.
    ''' </summary>
    Private Function AsignaValoresUnidad(ByVal View As DataView) As UnidadDto
        ' FindSystemTimeZoneById throws TimeZoneNotFoundException if the machine has no time zone
        ' with this id.
        Dim cstTimeZoneInfo As TimeZoneInfo = TimeZoneInfo.FindSystemTimeZoneById("Central Standard Time (Mexico)")
        Dim csTimeZoneLocal As TimeZoneInfo = TimeZoneInfo.Local
        Dim unidadDto As New UnidadDto
        unidadDto.sCveNumeroUnidad = View(0)("CveNumeroUnidad")
        unidadDto.sCveDelegacion = View(0)("CveDelegacion")
        unidadDto.sCveLocalidad = View(0)("CveLocalidad")
        unidadDto.sCveEsquema = View(0)("CveEsquema")
        unidadDto.sNombre = View(0)("Nombre")
        unidadDto.sCvePresupuestal = View(0)("CvePresupuestal")
        unidadDto.iCapacidad = View(0)("Capacidad")
        ' Keeps the two characters at positions 2 and 3, for example "0912" becomes "12". A value
        ' shorter than four characters throws ArgumentOutOfRangeException.
        unidadDto.sCveSubdelegacion = CStr(View(0)("CveSubdelegacion")).Substring(2, 2)
        unidadDto.sDirectora = View(0)("Directora")
        unidadDto.sTelefono = View(0)("TelefonoD1")
        unidadDto.sExtension = View(0)("Extension")
        unidadDto.sCorreoElectronico = View(0)("CorreoElectronico")
        unidadDto.sCalle = View(0)("Calle")
        unidadDto.sNumeroExterior = View(0)("NumeroExterior")
        unidadDto.sNumeroInterior = View(0)("NumeroInterior")
        unidadDto.sColonia = View(0)("Colonia")
        unidadDto.sCodigoPostal = View(0)("CodigoPostal")
        unidadDto.sUltimaSalaAse = View(0)("UltimaSalaAse")
        unidadDto.sUltimaSalaDRARONO = View(0)("UltimaSalaDRARONO")
        unidadDto.dFechaFinCiclo = View(0)("FechaFinCiclo")
        unidadDto.doCuota = View(0)("Cuota")
        unidadDto.sRFC = View(0)("RFC")
        unidadDto.sDomicilioFiscal = View(0)("DomicilioFiscal")
        unidadDto.sDescLocalidad = View(0)("DescLocalidad")
        unidadDto.dFechaInicio = CType(View(0)("FechaInicio"), Date?)
        unidadDto.sCvePrei = View(0)("CvePREI")
        ' Entry and exit times arrive as local clock values and are stored in the central Mexico
        ' zone. On a machine already set to that zone the value is unchanged. On a machine one
        ' hour ahead, 08:00 becomes 07:00.
        unidadDto.dHoraEntrada = TimeZoneInfo.ConvertTime(CDate(View(0)("HoraEntrada")), csTimeZoneLocal, cstTimeZoneInfo)
        unidadDto.dHoraSalida = TimeZoneInfo.ConvertTime(CDate(View(0)("HoraSalida")), csTimeZoneLocal, cstTimeZoneInfo)
        unidadDto.sRegistroPatronal = View(0)("cRegistroPatronal")
        unidadDto.sIncorporacionSEP = View(0)("IncorporacionSEP")
        unidadDto.sRegistroSEP = View(0)("RegistroSEP")
        unidadDto.iCveEstatus = View(0)("iCveEstatus")
        ' Only this column is tested for DBNull. When it is null, dCierreDefinitivo keeps the
        ' DTO's default value.
        If (View(0)("dCierreDefinitivo") IsNot DBNull.Value) Then unidadDto.dCierreDefinitivo = Convert.ToDateTime(View(0)("dCierreDefinitivo"))
        Return unidadDto
    End Function
    ''' <summary>
    ''' Copies only the four columns the capacity insert needs from one Salas row.
    ''' </summary>
    Private Function AsignaValoresSala(ByVal dataRow As DataRow) As SalaDto
        Dim salaDto As New SalaDto
        salaDto.sCveNumeroSala = dataRow("CveNumeroSala")
        salaDto.sCveNumeroUnidad = dataRow("CveNumeroUnidad")
        salaDto.sCveDelegacion = dataRow("CveDelegacion")
        salaDto.iCapacidad = dataRow("Capacidad")

        Return salaDto
    End Function
    ''' <summary>
    ''' Re-raises a command's progress text as this class's event. With no subscriber, RaiseEvent
    ''' does nothing.
    ''' </summary>
    Public Sub MuestraMensaje(ByVal mensaje As String)
        RaiseEvent MandaMensajeDataSync(mensaje)
    End Sub

    ''' <summary>
    ''' Step 1 of both sync paths. It reads the unit from the local database, fetches that unit's
    ''' data from the server, updates the local unit record, then inserts one capacity row per room.
    ''' Any failure along the way lands in the outer Catch, which writes a history entry and
    ''' rethrows.
    ''' </summary>
    Public Sub SincronizaUnidadSalas(ByVal ServBELDETORSync As String)
        Dim dsWcfSyncSmartClient As DataSet
        Try
            'Recupero los datos desde el servidor local
            Dim unidadDtoO As New UnidadDto
            ' The command searches the local database. The DTO passed in carries no search keys
            ' set here.
            Dim dataSyncBuscarDatosUnidadCmd As New DataSyncBuscarDatosUnidadCmd(unidadDtoO)
            ' The command's returned list replaces this new instance. The same pair of lines
            ' precedes every command below.
            listException = New ExceptionList
            listException = dataSyncBuscarDatosUnidadCmd.Execute()
            sLog = ""
            If listException.Count > 0 Then
                Debug.Write("!Error al obtener los datos de la guardería¡")
                For Each e As Object In listException
                    sLog += e.ToString & Environment.NewLine
                Next
                Throw New Exception("Error al obtener los datos de la guardería." & vbCrLf & sLog)
            Else
                'Seteo el resultado de la busqueda
                unidadDtoO = dataSyncBuscarDatosUnidadCmd.GetResultUnidad
                ' With no local unit, the method returns quietly. Nothing is fetched from the
                ' server, and _unidadDto keeps whatever an earlier call left.
                If unidadDtoO Is Nothing Then Exit Sub
                'Recupero los claves de la unidad
                vgCveDelegacion = unidadDtoO.sCveDelegacion
                vgCveNumeroUnidad = unidadDtoO.sCveNumeroUnidad
                vgCveLocalidad = unidadDtoO.sCveLocalidad
                vgCveEsquema = unidadDtoO.sCveEsquema
            End If

            'Recupero los datos desde la central
            Dim proxySync As New IxdeVio.Web.Service.Proxy.ProxySync(ServBELDETORSync)
            ' The proxy constructor reports its setup errors through its own exception list, not
            ' by throwing. That list is checked here before any remote call is made.
            listException = New ExceptionList
            listException = proxySync.GetListException
            sLog = ""
            If listException.Count > 0 Then
                For Each e As Object In listException
                    sLog += e.ToString & Environment.NewLine
                Next
                Throw New Exception(sLog)
            End If
            ' Both catch branches turn the failure into a plain Exception with a user-facing
            ' message. The outer Catch at the end of the method then logs it.
            Try
                dsWcfSyncSmartClient = proxySync.DataUnidad
            Catch xw As System.Net.WebException
                Dim msg As String = ""
                ' On a WebException the VB Err object is consulted. The "not responding" text is
                ' used only when Err.Number equals 5.
                If Err.Number = 5 Then
                    msg = "El servidor no responde" & vbCrLf & Err.Description
                Else
                    msg = "No se pudo establecer comunicación con servidor."
                End If
                Debug.Write(msg)
                Throw New Exception(msg)
            Catch ex As Exception
                Debug.Write("!No se pudo establecer comunicación con el servidor¡")
                Throw New Exception("Problema no identificado con la conexión al servidor." & vbCrLf & ex.ToString)
            End Try
            ' A dataset with no tables is taken to mean the server did not recognize the unit.
            If dsWcfSyncSmartClient.Tables.Count = 0 Then
                Throw New Exception("Número de guardería inválido.")
            End If
            ' The Unidad table is expected in any non-empty dataset. Both it and Salas are read
            ' through their DefaultView.
            Dim returnTable As DataView = dsWcfSyncSmartClient.Tables("Unidad").DefaultView
            'obtengo los datos de la unidad
            If returnTable.Count = 0 Then
                Debug.Write("No se encontraron datos de la unidad")
                Throw New Exception("No se encontraron datos de la unidad")
            Else
                Dim unidadDTO As New UnidadDto
                unidadDTO = AsignaValoresUnidad(returnTable)

                ' SincronizaIxdeVio reads iCveEstatus from this field after the sync.
                ' It is assigned only here, when the server sends at least one Unidad row.
                _unidadDto = unidadDTO

                'ACTUALIZAR UNIDAD DATOS DE CENTRALIZACIÓN
                Dim dataSyncActualizarUnidadCmd As New DataSyncActualizarUnidadCmd(unidadDTO)
                listException = New ExceptionList
                listException = dataSyncActualizarUnidadCmd.Execute()
                sLog = ""
                If listException.Count > 0 Then
                    For Each e As Object In listException
                        sLog += e.ToString & Environment.NewLine
                    Next
                    Debug.Write("SincronizaUnidadSalas-UdpateUnidad: " & sLog)
                    Throw New Exception("Error no identificado al actualizar los datos de la guardería." & vbCrLf & sLog)
                End If
            End If

            '####################################################################################
            'HACIA LA GUARDERIA
            returnTable = dsWcfSyncSmartClient.Tables("Salas").DefaultView
            'obtengo las capacidades de las salas
            If returnTable.Count = 0 Then
                Debug.Write("No se encontraron datos de capacidades de las salas de la unidad")
                Throw New Exception("No se ecnontraron datos de capacidades de las salas")
            Else
                'INSERTAR CAPACIDAD DE LAS SALAS DE LA UNIDAD
                For i As Integer = 0 To returnTable.Count - 1 Step 1
                    Dim dataRow As DataRow = returnTable(i).Row
                    Dim salaDTO As New SalaDto
                    salaDTO = AsignaValoresSala(dataRow)

                    Dim dataSyncInsertarCapacidadSalaCmd As New DataSyncInsertarCapacidadSalaCmd(salaDTO)
                    listException = New ExceptionList
                    listException = dataSyncInsertarCapacidadSalaCmd.Execute()
                    sLog = ""
                    If listException.Count > 0 Then
                        For Each e As Object In listException
                            sLog += e.ToString & Environment.NewLine
                        Next
                        Debug.Write("SincronizaUnidadSalas-InsertCapacidad: " & sLog)
                        Throw New Exception("Error no identificado al actualizar la capacidad de las salas de la guardería." & vbCrLf & sLog)
                    End If
                Next
            End If
        Catch ex As Exception
            Dim bitacoraHistoricoSyncDto As New BitacoraHistoricoSyncDto
            bitacoraHistoricoSyncDto.sTransaccionOrigen = "Proceso de Sincronizacion"
            bitacoraHistoricoSyncDto.iCveResultadoTransaccion = 0
            bitacoraHistoricoSyncDto.sMensajeTransaccion = ex.ToString
            bitacoraHistoricoSyncDto.sInstruccionTransaccion = "SincronizaUnidadSalas"
            bitacoraHistoricoSyncDto.iVersionServer = 0

            Dim dataSyncInsertarBitacoraHistoricoSyncCmd As New DataSyncInsertarBitacoraHistoricoSyncCmd(bitacoraHistoricoSyncDto)
            listException = New ExceptionList
            listException = dataSyncInsertarBitacoraHistoricoSyncCmd.Execute()
            sLog = ""
            ' If the history write itself fails, both sets of errors are combined into the thrown
            ' message. Otherwise only the original message is rethrown, so the stack trace stays
            ' in the history entry.
            If listException.Count > 0 Then
                For Each e As Object In listException
                    sLog += e.ToString & Environment.NewLine
                Next
                Throw New Exception("DataSync.SincronizaUnidadSalas: " & vbCrLf & sLog & ex.Message)
            End If

            Throw New Exception("DataSync.SincronizaUnidadSalas: " & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Step 2 of both sync paths. It reads the last server version applied locally, sends it to the
    ''' server and returns the changes the server reports for the unit. On failure it writes a
    ''' history entry and rethrows; it never returns Nothing normally.
    ''' </summary>
    Public Function ObtieneCambiosDeServidor(ByVal ServBELDETORSync As String) As IxdeVio.Web.Service.wsBeldetorSyncSmartClient.DatosSync
        Dim cambiosServidor As IxdeVio.Web.Service.wsBeldetorSyncSmartClient.DatosSync
        ' resultado and mensaje are filled by the inner catches. The outer Catch reads them to
        ' build the history entry, so they must be set before each rethrow.
        Dim resultado As String = "0"
        Dim mensaje As String = ""
        Dim proxySync As New IxdeVio.Web.Service.Proxy.ProxySync(ServBELDETORSync)
        Try
            Try
                ' NumVersionCliente keeps the VersionCliente default when no local version row
                ' exists. The server then receives that default instead of a stored version.
                Dim versionSync As New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.VersionCliente
                Dim dataVersionServerDTO As New DataVersionServerDto
                Dim dataSyncBuscarVersionServerCmd As New DataSyncBuscarVersionServerCmd(dataVersionServerDTO)
                listException = New ExceptionList
                listException = dataSyncBuscarVersionServerCmd.Execute()
                sLog = ""
                If listException.Count > 0 Then
                    For Each e As Object In listException
                        sLog += e.ToString & Environment.NewLine
                    Next
                    ' A local lookup error also goes to the generic inner catch below. It is
                    ' therefore reported as a connection problem, with resultado "0".
                    Throw New Exception(sLog)
                Else
                    dataVersionServerDTO = dataSyncBuscarVersionServerCmd.GetResultVersion
                    If Not dataVersionServerDTO Is Nothing Then
                        versionSync.NumVersionCliente = dataVersionServerDTO.iVersion
                    End If

                    cambiosServidor = proxySync.SyncCentralAUnidad(versionSync)
                End If
            Catch xz As System.Net.WebException
                Dim msg As String = ""
                If Err.Number = 5 Then
                    msg = "El servidor no responde" & vbCrLf & Err.Description
                Else
                    msg = "No se pudo establecer comunicación con servidor."
                End If
                Debug.Write(msg)
                ' Err.Number is stored as text so the outer Catch can CInt it into the history
                ' entry's result code.
                resultado = Err.Number.ToString
                mensaje = msg
                Throw New Exception(msg)
            Catch ex As Exception
                Debug.Write("No se pudo establecer comunicación con el servidor para la sincronización Servidor->Guardería")
                resultado = "0"
                mensaje = ex.ToString
                Throw New Exception("Problema no identificado con la conexión al servidor." & vbCrLf & ex.ToString)
            End Try
            Return cambiosServidor
        Catch ex As Exception
            Debug.Write("ActualizaCambiosEnServidor: " & ex.ToString)
            Dim bitacoraHistoricoSyncDto As New BitacoraHistoricoSyncDto
            bitacoraHistoricoSyncDto.sTransaccionOrigen = "SincronizacionServerACliente"
            bitacoraHistoricoSyncDto.iCveResultadoTransaccion = CInt(resultado)
            bitacoraHistoricoSyncDto.sMensajeTransaccion = mensaje
            bitacoraHistoricoSyncDto.sInstruccionTransaccion = "Descarga de Datos de Central a Cliente"
            bitacoraHistoricoSyncDto.iVersionServer = 0

            Dim dataSyncInsertarBitacoraHistoricoSyncCmd As New DataSyncInsertarBitacoraHistoricoSyncCmd(bitacoraHistoricoSyncDto)
            listException = New ExceptionList
            listException = dataSyncInsertarBitacoraHistoricoSyncCmd.Execute()
            sLog = ""
            If listException.Count > 0 Then
                For Each e As Object In listException
                    sLog += e.ToString & Environment.NewLine
                Next
                Throw New Exception("ActualizaCambiosEnServidor: " & vbCrLf & sLog & ex.Message)
            End If

            Throw New Exception("ActualizaCambiosEnServidor: " & vbCrLf & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Full interactive sync. The two bars and the label are handed to the commands and sync
    ''' helpers, and Nothing bars are tolerated where this method touches them. Every exception is
    ''' caught at the end, so the caller always receives a string: accumulated result text on
    ''' success, or an error message.
    ''' </summary>
    Public Function SincronizaIxdeVio(ByVal ServerBELDETORSync As String, ByVal barraDeCentral As ProgressBar, ByVal barraDeCliente As ProgressBar, ByVal msgAvance As Label, ByVal ServerPlaCASync As String) As String
        Dim resultado As String = ""
        Try
            'Validamos historicos con update a estatus en 3 que no aparecieron en el servidor
            Dim bitacoraEnviosDto As New BitacoraEnviosDto
            Dim listaBitacoraEnvio As New List(Of BitacoraEnviosDto)
            ' Status 3 is EEstatusEnvio.eEnviadoSinFolio. This first query takes a snapshot of the
            ' sent documents still lacking a folio before the download runs.
            bitacoraEnviosDto.iEstatus = 3
            Dim dataSyncBuscarBitacoraEnviosCmd As New DataSyncBuscarBitacoraEnviosCmd(bitacoraEnviosDto)
            listException = New ExceptionList
            listException = dataSyncBuscarBitacoraEnviosCmd.Execute()
            sLog = ""
            If listException.Count > 0 Then
                For Each e As Object In listException
                    sLog += e.ToString & Environment.NewLine
                Next
                Throw New Exception(sLog)
            Else
                listaBitacoraEnvio = dataSyncBuscarBitacoraEnviosCmd.GetResultEnviosByEstatus()
                'paso 1 ACTUALIZAR UNIDAD Y SALAS DESDE CENTRAL A LOCAL
                SincronizaUnidadSalas(ServerBELDETORSync)

                'paso 2 DESCARGO LOS CAMBIOS EN EL SERVIDOR hacia la unidad
                Dim ds As IxdeVio.Web.Service.wsBeldetorSyncSmartClient.DatosSync
                ' The downloaded changes may fill in folios. That is why the status-3 list is
                ' queried again after this step.
                ds = ObtieneCambiosDeServidor(ServerBELDETORSync)
                If ds.Registro.Length > 0 Then
                    Dim srv As New ServerAClienteSync
                    resultado = srv.SincronizaServerACliente(ds, barraDeCentral)
                Else
                    ' With no server records, the central bar is set to one step and advanced
                    ' once, so it shows as complete.
                    If (Not barraDeCentral Is Nothing) Then
                        barraDeCentral.Maximum = 1
                        barraDeCentral.Step = 1
                        barraDeCentral.PerformStep()
                    End If
                End If
            End If
            'Validamos historicos con update a estatus en 3 que no aparecieron en el servidor
            If listaBitacoraEnvio.Count > 0 Then
                bitacoraEnviosDto = New BitacoraEnviosDto
                listaBitacoraEnvio = New List(Of BitacoraEnviosDto)
                bitacoraEnviosDto.iEstatus = 3
                dataSyncBuscarBitacoraEnviosCmd = New DataSyncBuscarBitacoraEnviosCmd(bitacoraEnviosDto)
                listException = New ExceptionList
                listException = dataSyncBuscarBitacoraEnviosCmd.Execute()
                sLog = ""
                If listException.Count > 0 Then
                    For Each e As Object In listException
                        sLog += e.ToString & Environment.NewLine
                    Next
                    Throw New Exception(sLog)
                Else
                    listaBitacoraEnvio = dataSyncBuscarBitacoraEnviosCmd.GetResultEnviosByEstatus()
                End If
                If listaBitacoraEnvio.Count > 0 Then
                    VerificaFolios(listaBitacoraEnvio)
                    Dim mensajeDescargaFolios As String = "Los folios de sus envíos no pudieron ser descargados desde la sincronización. Envíe los documentos nuevamente."
                    ' MsgBox shows a modal dialog. The method waits here until the user closes it,
                    ' including when called from a background thread.
                    MsgBox(mensajeDescargaFolios & vbCrLf & vbCrLf & "Nota: Verifique que la hora de su computadora coincida con la hora de la página del BELDETOR.", MsgBoxStyle.Information)
                    log.EscribeLogSync(mensajeDescargaFolios)

                    ' Line breaks are replaced with spaces so this notice stays on one line inside
                    ' the returned result text.
                    resultado = resultado & mensajeDescargaFolios.Replace(vbLf, " ").Replace(vbCr, " ")
                End If
            End If
            'chechar que no exista la version 4 para que siga con la subida de datos al server
            If _unidadDto Is Nothing OrElse _unidadDto.iCveEstatus <> 1 Then
                'Hacemos llamada al proceso de recuperacion de asistentes
                Dim monitor As New DataSyncMonitorCmd(ServerBELDETORSync, barraDeCliente, msgAvance)
                ' Forwards the command's progress text through MandaMensajeDataSync. Each call to
                ' this method attaches a new handler to a new command instance.
                AddHandler monitor.MandaMensaje, AddressOf Me.MuestraMensaje
                listException = New ExceptionList
                listException = monitor.Execute()
                ' Errors from these three auxiliary commands are only written to the sync log.
                ' Unlike the other steps, they do not stop the sync.
                If listException.Count > 0 Then
                    For Each msj As AbstractException In listException
                        log.EscribeLogSync(msj.ToString & " " & Environment.NewLine)
                    Next
                End If

                Dim placa As New DataSyncPlacaCmd(ServerPlaCASync, barraDeCliente, msgAvance)
                AddHandler placa.MandaMensaje, AddressOf Me.MuestraMensaje
                listException = New ExceptionList
                listException = placa.Execute()
                If listException.Count > 0 Then
                    For Each msj As AbstractException In listException
                        log.EscribeLogSync(msj.ToString & " " & Environment.NewLine)
                    Next
                End If

                Dim EncuestaBajas As New DataSyncEncuestaBajasCmd(ServerBELDETORSync, barraDeCliente, msgAvance)
                AddHandler EncuestaBajas.MandaMensaje, AddressOf Me.MuestraMensaje
                listException = New ExceptionList
                listException = EncuestaBajas.Execute()
                If listException.Count > 0 Then
                    For Each msj As AbstractException In listException
                        log.EscribeLogSync(msj.ToString & " " & Environment.NewLine)
                    Next
                End If

                'variables a usar en la sincronizaciòn como datos iniciales
                Dim iVersion As Integer = 5000
                Dim numRegs As Long = 0
                Dim procesoReload As Boolean = False
                Dim ClienteServer As New ClienteAServerSync
                Dim ds As DataView
                'Obtengo informacion del cliente a sincronizar hacia el servidor.
                Dim dataVersionUnidadDto As New DataVersionUnidadDto
                dataVersionUnidadDto.iVersion = iVersion
                Dim dataSyncSincronizaClienteCentralCmd As New DataSyncSincronizaClienteCentralCmd(dataVersionUnidadDto)
                listException = New ExceptionList
                listException = dataSyncSincronizaClienteCentralCmd.Execute()
                sLog = ""
                If listException.Count > 0 Then
                    For Each e As Object In listException
                        sLog += e.ToString & Environment.NewLine
                    Next
                    Throw New Exception(sLog)
                Else
                    ' Besides the pending records, the command reports a record count for the
                    ' progress bar and whether a reload process is pending.
                    ds = dataSyncSincronizaClienteCentralCmd.GetResultDataVersion
                    numRegs = dataSyncSincronizaClienteCentralCmd.GetResultNumeroRegistros
                    procesoReload = dataSyncSincronizaClienteCentralCmd.GetResultDetectaProcesoReload
                    If ds.Count > 0 Then
                        If Not barraDeCliente Is Nothing Then
                            ' The bar is reset to 0 before it is handed to
                            ' SincronizaClienteAServer, together with numRegs.
                            barraDeCliente.Maximum = 0
                        End If

                        resultado = resultado & ClienteServer.SincronizaClienteAServer(ds, ServerBELDETORSync, barraDeCliente, numRegs)
                    Else
                        If (Not barraDeCliente Is Nothing) Then
                            ' When nothing is pending, the bar is set to one step and advanced
                            ' once. When a reload is pending, its Maximum is left as it was,
                            ' because the loop below will keep reporting.
                            If (Not procesoReload) Then
                                barraDeCliente.Maximum = 1
                            End If
                            barraDeCliente.Step = 1
                            barraDeCliente.PerformStep()
                        End If
                    End If
                End If

                ' The reload loop re-queries pending versions after each upload and stops only
                ' when a query returns no rows. For example, 120 rows and then 0 gives one upload,
                ' one 30-second wait and an exit. A query error throws out of the loop.
                If procesoReload Then
                    dataVersionUnidadDto = New DataVersionUnidadDto
                    dataVersionUnidadDto.iVersion = iVersion
                    Dim dataSyncBuscarVersionUnidadCmd As New DataSyncBuscarVersionUnidadCmd(dataVersionUnidadDto)
                    listException = New ExceptionList
                    listException = dataSyncBuscarVersionUnidadCmd.Execute()
                    sLog = ""
                    If listException.Count > 0 Then
                        For Each exc As Exception In listException
                            sLog += exc.ToString & Environment.NewLine
                        Next
                        Throw New Exception(sLog)
                    Else
                        ds = dataSyncBuscarVersionUnidadCmd.GetResultDataVersion
                        numRegs = ds.Count
                        Do While numRegs > 0
                            resultado = resultado & ClienteServer.SincronizaClienteAServer(ds, ServerBELDETORSync, barraDeCliente, numRegs)
                            dataVersionUnidadDto = New DataVersionUnidadDto
                            dataVersionUnidadDto.iVersion = iVersion
                            dataSyncBuscarVersionUnidadCmd = New DataSyncBuscarVersionUnidadCmd(dataVersionUnidadDto)
                            listException = New ExceptionList
                            listException = dataSyncBuscarVersionUnidadCmd.Execute()
                            sLog = ""
                            If listException.Count > 0 Then
                                For Each exc As Object In listException
                                    sLog += exc.ToString & Environment.NewLine
                                Next
                                Throw New Exception(sLog)
                            Else
                                ds = dataSyncBuscarVersionUnidadCmd.GetResultDataVersion
                                numRegs = ds.Count
                            End If
                            ' Thread.Sleep blocks the calling thread for 30 seconds after each
                            ' round, including the final empty one.
                            Threading.Thread.Sleep(30000)
                        Loop
                    End If
                End If

                'VALIDAR EL PROCESO DE RECUPERA HISTORICO
                'Recupero lo que no se pudo enviar a la central en la sincronización
                Dim controlHistoricoDto As New ControlHistoricoDto
                ' Any row returned by this command counts as a failed history recovery. Only the
                ' first one or two messages are logged, and "NOK" is appended to the result.
                Dim listControlHistorico As New List(Of ControlHistoricoExtendedDto)
                Dim dataSyncRecuperaHistoricoCmd As New DataSyncRecuperaHistoricoCmd(controlHistoricoDto)
                listException = New ExceptionList
                listException = dataSyncRecuperaHistoricoCmd.Execute()
                sLog = ""
                If listException.Count > 0 Then
                    For Each e As Object In listException
                        sLog += e.ToString & Environment.NewLine
                    Next
                    Throw New Exception(sLog)
                Else
                    listControlHistorico = dataSyncRecuperaHistoricoCmd.GetResultControlHistorico()
                    If listControlHistorico.Count > 0 Then
                        If listControlHistorico.Count = 1 Then
                            log.EscribeLogSync("No se pudo llevar a cabo el proceso Recupera Historico: " & listControlHistorico(0).sMensaje)
                        Else
                            log.EscribeLogSync("No se pudo llevar a cabo el proceso Recupera Historico: " & listControlHistorico(0).sMensaje & ", " & listControlHistorico(1).sMensaje)
                        End If
                        resultado = resultado & "NOK"
                    End If
                End If

            End If

            Return resultado

        Catch ex As System.Exception
            log.EscribeLogSync(ex.Message)
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Marks each listed submission as sent without folio: status eNoConcluido, blank folio, record
    ''' status eEnviadoSinFolio. Records are matched by send date, month and document type. The
    ''' first failed update throws and leaves the remaining entries unchanged.
    ''' </summary>
    Public Function VerificaFolios(ByVal listFolios As List(Of BitacoraEnviosDto)) As String

        For Each bitacoraEnviosDto As BitacoraEnviosDto In listFolios
            Dim bitacoraEnvioExtendedDTO As New BitacoraEnvioExtendedDto
            bitacoraEnvioExtendedDTO.dFecha_Envio = bitacoraEnviosDto.dFecha_Envio
            bitacoraEnvioExtendedDTO.sMesInfo = bitacoraEnviosDto.sMesInfo
            bitacoraEnvioExtendedDTO.sTipoDocumento = bitacoraEnviosDto.sTipoDocumento
            bitacoraEnvioExtendedDTO.iEstatusEnvio = EEstatusEnvio.eNoConcluido
            bitacoraEnvioExtendedDTO.sFolio = ""
            bitacoraEnvioExtendedDTO.iEstatus = EEstatusEnvio.eEnviadoSinFolio

            Dim dataSyncActualizarBitacoraEnviosCmd As New DataSyncActualizarBitacoraEnviosCmd(bitacoraEnvioExtendedDTO)
            listException = New ExceptionList
            listException = dataSyncActualizarBitacoraEnviosCmd.Execute()
            sLog = ""
            If listException.Count > 0 Then
                For Each e As Object In listException
                    sLog += e.ToString & Environment.NewLine
                Next
                Throw New Exception(sLog)
            End If

            ' A type "01" submission also has its matching "02" record, with the same date and
            ' month, reset the same way.
            If bitacoraEnviosDto.sTipoDocumento = "01" Then
                'Actualizar el historico al estatus 3 eEnviadoSinFolio
                bitacoraEnvioExtendedDTO = New BitacoraEnvioExtendedDto
                bitacoraEnvioExtendedDTO.dFecha_Envio = bitacoraEnviosDto.dFecha_Envio
                bitacoraEnvioExtendedDTO.sMesInfo = bitacoraEnviosDto.sMesInfo
                bitacoraEnvioExtendedDTO.sTipoDocumento = "02"
                bitacoraEnvioExtendedDTO.iEstatusEnvio = EEstatusEnvio.eNoConcluido
                bitacoraEnvioExtendedDTO.sFolio = ""
                bitacoraEnvioExtendedDTO.iEstatus = EEstatusEnvio.eEnviadoSinFolio

                dataSyncActualizarBitacoraEnviosCmd = New DataSyncActualizarBitacoraEnviosCmd(bitacoraEnvioExtendedDTO)
                listException = New ExceptionList
                listException = dataSyncActualizarBitacoraEnviosCmd.Execute()
                sLog = ""
                If listException.Count > 0 Then
                    For Each e As Object In listException
                        sLog += e.ToString & Environment.NewLine
                    Next
                    Throw New Exception(sLog)
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Non-interactive sync: the same steps 1 and 2 with no progress bar, then a single upload pass
    ''' of pending versions. There is no reload loop, status gate, folio check or auxiliary command.
    ''' It returns True only when SincronizaClienteAServer returned non-empty text, and False when
    ''' nothing was pending.
    ''' </summary>
    Public Function Sincroniza(ByVal ServerBELDETORSync As String) As Boolean
        Dim resultado As String = ""
        Try

            'paso 1 ACTUALIZAR UNIDAD Y SALAS DESDE CENTRAL A LOCAL
            SincronizaUnidadSalas(ServerBELDETORSync)

            'paso 2 DESCARGO LOS CAMBIOS EN EL SERVIDOR hacia la unidad
            Dim ds As IxdeVio.Web.Service.wsBeldetorSyncSmartClient.DatosSync
            ds = ObtieneCambiosDeServidor(ServerBELDETORSync)
            If ds.Registro.Length > 0 Then
                Dim srv As New ServerAClienteSync
                ' The return value of the server-to-client apply is not used. Only the upload
                ' result decides this method's return value.
                srv.SincronizaServerACliente(ds, Nothing)
            End If

            'variables a usar en la sincronizaciòn como datos iniciales
            Dim iVersion As Integer = 5000

            Dim dataVersionUnidadDto As DataVersionUnidadDto
            dataVersionUnidadDto = New DataVersionUnidadDto
            dataVersionUnidadDto.iVersion = iVersion
            Dim dataSyncBuscarVersionUnidadCmd As New DataSyncBuscarVersionUnidadCmd(dataVersionUnidadDto)
            listException = New ExceptionList
            listException = dataSyncBuscarVersionUnidadCmd.Execute()
            sLog = ""
            If listException.Count > 0 Then
                For Each exc As Object In listException
                    sLog += exc.ToString & Environment.NewLine
                Next
                Throw New Exception(sLog)
            Else
                Dim dsDataVersionUnidad As DataView
                dsDataVersionUnidad = dataSyncBuscarVersionUnidadCmd.GetResultDataVersion
                If dsDataVersionUnidad.Count > 0 Then
                    Dim vgClienteAServerSync As New ClienteAServerSync
                    resultado = vgClienteAServerSync.SincronizaClienteAServer(dsDataVersionUnidad, ServerBELDETORSync, Nothing, dsDataVersionUnidad.Count)
                End If
            End If
            Return resultado.Length > 0

        Catch ex As System.Exception
            Sincroniza = True
            ' Unlike SincronizaIxdeVio, errors are logged and then rethrown with the VB Err.Number
            ' in the message.
            log.EscribeLogSync("Error al actualizar los datos de la guardería en el servidor. " & ex.Message)

            Throw New Exception("Número de error: " & Err.Number.ToString & " Error al actualizar los datos de la guardería en el servidor." & vbCrLf & ex.ToString)

        End Try
    End Function

    ''' <summary>
    ''' Reinstalls the sync Windows service from the files next to the running program. It
    ''' uninstalls any registered copy, refreshes the service folder, installs with the .NET
    ''' installutil tool and starts the service. It returns True on reaching the end. Missing files
    ''' or file errors throw, and the installutil exit codes are not read.
    ''' </summary>
    Public Shared Function InstalaServicioWindows() As Boolean

        Dim scServer As New ServiceProcess.ServiceController
        Dim bExisteArchivo As Boolean = False

        ' The parent of the System folder, e.g. C:\Windows\System32 gives C:\Windows. The
        ' service folder goes at that drive's root, e.g. C:\BeldetorSyncSrvW.
        Dim frameworkSystem As String = Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.System))
        Dim pathInstalacionWindowsService As String = Path.GetPathRoot(frameworkSystem) & "BeldetorSyncSrvW"
        ' installutil is taken from the Framework folder under the Windows directory, next to the
        ' System folder.
        Dim installUtilPath As String = frameworkSystem & "\Microsoft.NET\Framework\v4.0.30319\"
        Dim nameService As String = pathInstalacionWindowsService & "\" & gsNombreServicioWindows.Trim & ".exe"

        ' The source files are looked up in the entry assembly's folder, not the current working
        ' directory.
        Dim currDir As String = Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly().Location)
        'Checa que exista el servicio
        Dim strFiles() As String = Directory.GetFiles(currDir)
        ' The file name is compared case-insensitively. Without the service executable nothing is
        ' uninstalled or copied.
        For Each str As String In strFiles
            If Path.GetFileName(str).ToLower = gsNombreServicioWindows.Trim.ToLower & ".exe" Then
                bExisteArchivo = True
            End If
        Next

        If Not bExisteArchivo Then
            Throw New Exception("Archivo de Servicio Windows NO Encontrado")
        End If

        'Checa que existan módulos para su instalación
        Dim sc As ServiceProcess.ServiceController
        ' Only a service already registered under this name triggers "-u" (uninstall). The wait is
        ' capped at 60 seconds, after which the copy continues regardless.
        For Each sc In ServiceProcess.ServiceController.GetServices()
            If sc.ServiceName.ToUpper = gsNombreServicioWindows.Trim.ToUpper Then
                Dim procInstalaServicio As New Process
                Dim psiInstalaServicio As New ProcessStartInfo
                psiInstalaServicio.WindowStyle = ProcessWindowStyle.Hidden
                psiInstalaServicio.CreateNoWindow = True
                psiInstalaServicio.FileName = installUtilPath & "Installutil.exe"
                psiInstalaServicio.Arguments = "-u " & nameService
                psiInstalaServicio.LoadUserProfile = True
                psiInstalaServicio.WorkingDirectory = installUtilPath
                procInstalaServicio.StartInfo = psiInstalaServicio
                procInstalaServicio.Start()
                procInstalaServicio.WaitForExit(60000)
                Exit For
            End If
        Next

        'Copia los modulos para su instalación
        If Not Directory.Exists(pathInstalacionWindowsService) Then
            Dim di As DirectoryInfo = New DirectoryInfo(pathInstalacionWindowsService)
            di.Create()
        Else
            ' Existing copies are deleted first because File.Copy throws when the target exists.
            ' SIAGC.WCF.dll and ConfigBeldetorSyncWindowsService.xml are only removed here; the
            ' copy step below does not bring them back.
            If File.Exists(nameService) Then File.Delete(nameService)
            If File.Exists(pathInstalacionWindowsService & "\conn.xml") Then File.Delete(pathInstalacionWindowsService & "\conn.xml")
            If File.Exists(pathInstalacionWindowsService & "\Servers.xml") Then File.Delete(pathInstalacionWindowsService & "\Servers.xml")
            If File.Exists(pathInstalacionWindowsService & "\BELDETOR.Framework.dll") Then File.Delete(pathInstalacionWindowsService & "\BELDETOR.Framework.dll")
            If File.Exists(pathInstalacionWindowsService & "\BELDETOR.Dto.dll") Then File.Delete(pathInstalacionWindowsService & "\BELDETOR.Dto.dll")
            If File.Exists(pathInstalacionWindowsService & "\BELDETOR.Dao.dll") Then File.Delete(pathInstalacionWindowsService & "\BELDETOR.Dao.dll")
            If File.Exists(pathInstalacionWindowsService & "\BELDETOR.Command.dll") Then File.Delete(pathInstalacionWindowsService & "\BELDETOR.Command.dll")
            If File.Exists(pathInstalacionWindowsService & "\SIAGC.WCF.dll") Then File.Delete(pathInstalacionWindowsService & "\SIAGC.WCF.dll")
            If File.Exists(pathInstalacionWindowsService & "\AldeVan.dll") Then File.Delete(pathInstalacionWindowsService & "\AldeVan.dll")
            If File.Exists(pathInstalacionWindowsService & "\IxdeVio.Web.Service.dll") Then File.Delete(pathInstalacionWindowsService & "\IxdeVio.Web.Service.dll")
            If File.Exists(pathInstalacionWindowsService & "\ConfigBeldetorSyncWindowsService.xml") Then File.Delete(pathInstalacionWindowsService & "\ConfigBeldetorSyncWindowsService.xml")
        End If

        ' Copied without an existence check, so it relies on the delete above or on a freshly
        ' created folder. A missing source file throws FileNotFoundException.
        File.Copy(currDir & "\" & gsNombreServicioWindows & ".exe", nameService)
        If Not File.Exists(pathInstalacionWindowsService & "\conn.xml") Then File.Copy(currDir & "\conn.xml", pathInstalacionWindowsService & "\conn.xml")
        If Not File.Exists(pathInstalacionWindowsService & "\Servers.xml") Then File.Copy(currDir & "\Servers.xml", pathInstalacionWindowsService & "\Servers.xml")
        If Not File.Exists(pathInstalacionWindowsService & "\BELDETOR.Framework.dll") Then File.Copy(currDir & "\BELDETOR.Framework.dll", pathInstalacionWindowsService & "\BELDETOR.Framework.dll")
        If Not File.Exists(pathInstalacionWindowsService & "\BELDETOR.Dto.dll") Then File.Copy(currDir & "\BELDETOR.Dto.dll", pathInstalacionWindowsService & "\BELDETOR.Dto.dll")
        If Not File.Exists(pathInstalacionWindowsService & "\BELDETOR.Dao.dll") Then File.Copy(currDir & "\BELDETOR.Dao.dll", pathInstalacionWindowsService & "\BELDETOR.Dao.dll")
        If Not File.Exists(pathInstalacionWindowsService & "\BELDETOR.Command.dll") Then File.Copy(currDir & "\BELDETOR.Command.dll", pathInstalacionWindowsService & "\BELDETOR.Command.dll")
        If Not File.Exists(pathInstalacionWindowsService & "\AldeVan.dll") Then File.Copy(currDir & "\AldeVan.dll", pathInstalacionWindowsService & "\AldeVan.dll")
        If Not File.Exists(pathInstalacionWindowsService & "\IxdeVio.Web.Service.dll") Then File.Copy(currDir & "\IxdeVio.Web.Service.dll", pathInstalacionWindowsService & "\IxdeVio.Web.Service.dll")

        Dim procInstalaServicio_1 As New Process
        Dim psiInstalaServicio_1 As New ProcessStartInfo
        psiInstalaServicio_1.WindowStyle = ProcessWindowStyle.Hidden
        psiInstalaServicio_1.CreateNoWindow = True
        psiInstalaServicio_1.FileName = installUtilPath & "Installutil.exe"
        ' Without "-u", installutil installs the service from the copied executable. This wait is
        ' also capped at 60 seconds.
        psiInstalaServicio_1.Arguments = nameService
        psiInstalaServicio_1.LoadUserProfile = True
        psiInstalaServicio_1.WorkingDirectory = installUtilPath
        procInstalaServicio_1.StartInfo = psiInstalaServicio_1
        procInstalaServicio_1.Start()
        procInstalaServicio_1.WaitForExit(60000)

        ' Starts the service by the literal name, which equals gsNombreServicioWindows. The True
        ' argument makes Shell wait until NET START exits.
        Shell("NET START BELDETORSyncWindowsService", AppWinStyle.Hide, True)

        InstalaServicioWindows = True
    End Function
End Class
