' Reads the pending medical exam rows from the local database through ExamenMedicoDao, converts
' each into the sync DTO shape and queues them on the shared EnvioInformacion.Instancia singleton,
' which is then asked to send them to the server at the address given to the constructor.
' PerformOperation drives the run: GenerarListadoExamenMedico must succeed and leave at least one
' queued row before EnviarExamenMedico sends anything. The rows the service returns are counted to
' fill in the caller's ConteoTablasDto, and that record is then queued and sent as a table count
' whether or not any exams went out. Rejected rows and exceptions go to ExceptionList, and
' WebException statuses become Spanish validation messages through ObtieneError. The queues live
' on the singleton, not on this command, so each step clears its queue before refilling it.
Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports System.Data.SqlClient
Imports System.Net
Imports System.Windows.Forms
Imports BELDETOR.Dao.Inscripcion
Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports BELDETOR.Dto.BDSIAGSync
Imports IxdeVio.Web.Service.Proxy
Imports IxdeVio.Web.Service.Proxy.Sincronizacion


''' <summary>
''' Referente al Examen Médico para Extracción y envío a DataSync  
''' </summary>
Public Class DataSyncExamenMedicoCmd
    Inherits AbstractCmd
    ''' <summary>
    ''' Service address, handed to the singleton's UrlServer at the start of PerformOperation.
    ''' </summary>
    Dim strServer As String
    ''' <summary>
    ''' Progress bar handed to the singleton's PrgBarSync; this class never touches it directly.
    ''' </summary>
    Dim prgBarSync As ProgressBar
    Dim lblMsgAvance As Label
    ''' <summary>
    ''' Caller's table-count record: sNombreTabla and iNumeroRegistros are read from it, and
    ''' PerformOperation writes iNumeroRegistrosCentral and bEstatus back into it when exams were
    ''' sent.
    ''' </summary>
    Dim dto As ConteoTablasDto

    ''' <summary>
    ''' Progress text for the user interface, raised once before the exams are sent and once at the
    ''' end of PerformOperation.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)

    Public Event MandaMensaje As Mensaje


    ''' <summary>
    ''' Only stores its arguments; the connection and transaction used by the DAO calls come from
    ''' the inherited sqlConnection and sqlTransaction members, not from here.
    ''' </summary>
    Public Sub New(AddressServBELDETORSync As String, ByVal barra As ProgressBar, dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        Me.bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncExamenMedicoCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns True on every path, because successful is never changed; failures surface only
    ''' through ExceptionList and the validation errors the helpers add.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim successful As Boolean = True
        Dim listExamenMedico As List(Of ExamenMedicoDtoSync)
        ' Configured before any call on the singleton, so the later EnvioExamenMedico and
        ' EnvioConteoTablas calls on this same instance have this command's address and progress
        ' bar.
        Dim serv As Sincronizacion.EnvioInformacion = EnvioInformacion.Instancia
        serv.PrgBarSync = prgBarSync
        serv.UrlServer = strServer

        ' AndAlso skips the count check when the query failed. With zero queued rows nothing is
        ' sent, and dto keeps whatever iNumeroRegistrosCentral and bEstatus values the caller
        ' supplied.
        If GenerarListadoExamenMedico() AndAlso EnvioInformacion.Instancia.DatosExamenMedico.Count > 0 Then
            listExamenMedico = EnviarExamenMedico()
            ' This is the number of records the service accepted, those returned with an empty
            ' message. The status is True only when every queued row was accepted.
            Dim iAceptados As Integer = listExamenMedico.Where(Function(lis) String.IsNullOrEmpty(lis.sMensaje)).Count()
            ' Example: 5 rows queued and 5 returned, 2 of them carrying a message, gives
            ' iAceptados 3 and bEstatus False. If EnviarExamenMedico caught an exception before a
            ' reply came back, it returns an empty list, so iAceptados is 0 and bEstatus is False.
            dto.iNumeroRegistrosCentral = iAceptados
            dto.bEstatus = (iAceptados = EnvioInformacion.Instancia.DatosExamenMedico.Count)
        End If

        'Envio de conteo de Registros
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        ' The count record is sent even when the exam step was skipped or failed. The web service
        ' type is written out in full because the unqualified ConteoTablasDto here is the local
        ' type with the prefixed field names, so each value is copied across by hand.
        Dim oDto As New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto
        oDto.NombreTable = dto.sNombreTabla
        oDto.NumeroRegistros = dto.iNumeroRegistros
        oDto.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        oDto.Estatus = dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(oDto)

        ' Right after the Add the queue holds this one row, so the check passes and the call is
        ' made; the list EnvioConteoTablas returns is not used.
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then Dim ListenvioConteoTablas As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto) = serv.EnvioConteoTablas()

        RaiseEvent MandaMensaje("")

        Return successful
    End Function

    ''' <summary>
    ''' Returns the same count record the constructor stored, after PerformOperation has had the
    ''' chance to fill in the central count and status.
    ''' </summary>
    Function RegresaDto() As ConteoTablasDto
        Return Me.dto
    End Function

    ''' <summary>
    ''' Runs the sync query on the inherited connection and transaction, then rebuilds the
    ''' singleton's DatosExamenMedico queue with one ExamenMedicoDtoSync per row returned. An empty
    ''' result still returns True; PerformOperation then stops on the queue count instead.
    ''' </summary>
    Private Function GenerarListadoExamenMedico() As Boolean
        Dim successful As Boolean = True
        Dim daoExamenMedico As ExamenMedicoDao
        Dim oExamenMedicoDto As New ExamenMedicoDto
        Dim listaExamenMedico As List(Of ExamenMedicoDto)

        Try
            daoExamenMedico = New ExamenMedicoDao(sqlConnection, sqlTransaction)
            listaExamenMedico = daoExamenMedico.SEARCH_EXAMEN_MEDICO_SYNC()

            ' The shared list is cleared only after the query succeeds. If the query throws,
            ' whatever the list held from an earlier run stays in it, and the method returns
            ' False so PerformOperation does not send it.
            EnvioInformacion.Instancia.DatosExamenMedico.Clear()
            ' The loop variable dto hides the class field of the same name, so inside this loop
            ' dto is the database row, not the table-count record.
            For Each dto As ExamenMedicoDto In listaExamenMedico
                Dim oExamenMedicoSync = New ExamenMedicoDtoSync
                oExamenMedicoSync.CURPNino = dto.sCURPNino
                oExamenMedicoSync.FechaExamen = dto.dFechaExamen
                oExamenMedicoSync.ControlCrecimiento = dto.bControlCrecimiento
                oExamenMedicoSync.Inmunizaciones = dto.bInmunizaciones
                oExamenMedicoSync.Alergias = dto.bAlergias
                oExamenMedicoSync.Convulsiones = dto.bConvulsiones
                oExamenMedicoSync.Fimicos = dto.bFimicos
                oExamenMedicoSync.Cardiopatia = dto.bCardiopatia
                oExamenMedicoSync.Oncologicos = dto.bOncologicos
                oExamenMedicoSync.Endocrinos = dto.bEndocrinos
                oExamenMedicoSync.Hemofilicos = dto.bHemofilicos
                oExamenMedicoSync.Sordera = dto.bSordera
                oExamenMedicoSync.Otros = dto.bOtros
                oExamenMedicoSync.OtrosAntecedentes = dto.sOtrosAntecedentes
                oExamenMedicoSync.EdadMadre = dto.iEdadMadre
                oExamenMedicoSync.G = dto.sG
                oExamenMedicoSync.P = dto.sP
                oExamenMedicoSync.C = dto.sC
                oExamenMedicoSync.A = dto.sA
                oExamenMedicoSync.ControlPrenatal = dto.bControlPrenatal
                oExamenMedicoSync.ControlPrenatalComplicaciones = dto.sControlPrenatalComplicaciones
                oExamenMedicoSync.Vaginal = dto.bVaginal
                oExamenMedicoSync.Abdominal = dto.bAbdominal
                oExamenMedicoSync.MotivoCesarea = dto.sMotivoCesarea
                oExamenMedicoSync.HipoxiaNeonatal = dto.bHipoxiaNeonatal
                oExamenMedicoSync.Apgar = dto.sApgar
                oExamenMedicoSync.PesoPerinatal = dto.nPesoPerinatal
                oExamenMedicoSync.TallaPerinatal = dto.sTallaPerinatal
                oExamenMedicoSync.Incubadora = dto.sIncubadora
                oExamenMedicoSync.SenoMaterno = dto.bSenoMaterno
                oExamenMedicoSync.Formula = dto.bFormula
                oExamenMedicoSync.Mixta = dto.bMixta
                oExamenMedicoSync.Ablactacion = dto.sAblactacion
                oExamenMedicoSync.Destete = dto.sDestete
                oExamenMedicoSync.AntecedentesPersonales = dto.sAntecedentesPersonales
                oExamenMedicoSync.Peso = dto.sPeso
                oExamenMedicoSync.Talla = dto.sTalla
                oExamenMedicoSync.PC = dto.sPC
                oExamenMedicoSync.FC = dto.sFC
                oExamenMedicoSync.FR = dto.sFR
                oExamenMedicoSync.Temperatura = dto.sTemperatura
                oExamenMedicoSync.Cabeza = dto.bCabeza
                oExamenMedicoSync.CavOral = dto.bCavOral
                oExamenMedicoSync.Torax = dto.bTorax
                oExamenMedicoSync.Extremidades = dto.bExtremidades
                oExamenMedicoSync.Ano = dto.bAno
                oExamenMedicoSync.Osteomuscular = dto.bOsteomuscular
                oExamenMedicoSync.ExpNeurologica = dto.bExpNeurologica
                oExamenMedicoSync.Cuello = dto.bCuello
                oExamenMedicoSync.Abdomen = dto.bAbdomen
                oExamenMedicoSync.Genitales = dto.bGenitales
                oExamenMedicoSync.Piel = dto.bPiel
                oExamenMedicoSync.DesPsicomotor = dto.bDesPsicomotor
                oExamenMedicoSync.Diagnostico = dto.sDiagnostico
                oExamenMedicoSync.Apto = dto.bApto
                oExamenMedicoSync.NuevoExamen = dto.bNuevoExamen
                oExamenMedicoSync.NombreMedico = dto.sNombreMedico
                oExamenMedicoSync.Matricula = dto.sMatricula
                oExamenMedicoSync.dFechaEmision = dto.dFechaEmision
                oExamenMedicoSync.dFechaProximaRevaloracion = dto.dFechaProximaRevaloracion
                oExamenMedicoSync.cMotivoEdicion = dto.cMotivoEdicion
                ' From here down the fields are copied outward only; ConvertToExamenMedicoDto maps
                ' back just the fields up to cMotivoEdicion, so a new field must be added in both
                ' places if it has to travel both ways.
                oExamenMedicoSync.sApgar5Minutos = dto.sApgar5Minutos
                oExamenMedicoSync.bRegurgitacionesOxigeno = dto.bRegurgitacionesOxigeno
                oExamenMedicoSync.bAplicacionMedicamentos = dto.bAplicacionMedicamentos
                oExamenMedicoSync.bEnfermedadCirculatorioCardiopatia = dto.bEnfermedadCirculatorioCardiopatia
                oExamenMedicoSync.bAlimentacionEnteral = dto.bAlimentacionEnteral
                oExamenMedicoSync.bReposoInmovilizacion = dto.bReposoInmovilizacion
                oExamenMedicoSync.bEnfermedadTransmisible = dto.bEnfermedadTransmisible
                oExamenMedicoSync.bPadecimientoNoControlado = dto.bPadecimientoNoControlado
                oExamenMedicoSync.bValoracionEspecialista = dto.bValoracionEspecialista
                oExamenMedicoSync.bEstudiosLaboratorio = dto.bEstudiosLaboratorio
                oExamenMedicoSync.bHeridaContinuidadTejido = dto.bHeridaContinuidadTejido
                oExamenMedicoSync.bCondicionesPermanentes = dto.bCondicionesPermanentes
                oExamenMedicoSync.sIndicacionesParaAtencion = dto.sIndicacionesParaAtencion
                oExamenMedicoSync.bValoracionOtraEspecialidad = dto.bValoracionOtraEspecialidad
                oExamenMedicoSync.sEspecifiqueOtraEspecialidad = dto.sEspecifiqueOtraEspecialidad
                oExamenMedicoSync.bPresentaDiscapacidad = dto.bPresentaDiscapacidad
                oExamenMedicoSync.sReuneCondicionesColumna = dto.sReuneCondicionesColumna
                oExamenMedicoSync.bFisicaMotriz = dto.bFisicaMotriz
                oExamenMedicoSync.bIntelectual = dto.bIntelectual
                oExamenMedicoSync.bSensorial = dto.bSensorial
                oExamenMedicoSync.bMentalPsicosocial = dto.bMentalPsicosocial
                oExamenMedicoSync.bRequiereRehabilitacion = dto.bRequiereRehabilitacion
                oExamenMedicoSync.sEspecifiqueRehabilitacion = dto.sEspecifiqueRehabilitacion
                oExamenMedicoSync.sMedicoCveDelegacion = dto.sMedicoCveDelegacion
                oExamenMedicoSync.sMedicoCveUnidadMedica = dto.sMedicoCveUnidadMedica
                oExamenMedicoSync.sMedicoCedulaProfesional = dto.sMedicoCedulaProfesional
                ' Added to the singleton's queue rather than a local list, because that queue is
                ' what PerformOperation checks and counts against after this method returns.
                Sincronizacion.EnvioInformacion.Instancia.DatosExamenMedico.Add(oExamenMedicoSync)
            Next

            Return successful
        Catch ex As Exception
            ' Builds one log entry from the message, the inner exception's message when there is
            ' one, and the stack trace. No Return follows the Try block, so the function ends with
            ' the Boolean default value False.
            Dim strMensajeError As String
            If ex.InnerException Is Nothing Then
                strMensajeError = "Mensage: " + ex.Message + Environment.NewLine
            Else
                strMensajeError = "Mensage: " + ex.Message + " | " + ex.InnerException.Message + Environment.NewLine
            End If

            strMensajeError += "StackTrace: " + ex.StackTrace

            ExceptionList.Add(New AbstractException(strMensajeError))
        End Try

    End Function

    ''' <summary>
    ''' Sends the queued exams through the singleton and returns every row the service handed back,
    ''' accepted and rejected alike, because PerformOperation does its own count of the accepted
    ''' ones from this list.
    ''' </summary>
    Private Function EnviarExamenMedico() As List(Of ExamenMedicoDtoSync)
        Dim listaExamenMedico As List(Of ExamenMedicoDtoSync)
        Dim successful As Boolean = False
        Dim lstTemp As New List(Of ExamenMedicoDtoSync)
        Dim serv = EnvioInformacion.Instancia

        RaiseEvent MandaMensaje("Enviando Información de Examen Médico")
        Try
            ' If this call throws, lstTemp keeps the empty list created above, so the caller still
            ' receives a list object, one with no accepted rows.
            lstTemp = serv.EnvioExamenMedico()

            ' A row with a non-empty sMensaje is treated as rejected, and each such message
            ' becomes its own ExceptionList entry for the log.
            listaExamenMedico = lstTemp.Where(Function(lis) lis.sMensaje.Length > 0).Select(Function(lis) lis).ToList
            For Each examenMedico As ExamenMedicoDtoSync In listaExamenMedico
                ExceptionList.Add(New AbstractException(examenMedico.sMensaje))
            Next

            ' Apart from the per-row messages, a non-empty GetListExceptionSinc on the singleton
            ' adds one general validation error that points the user to the log file.
            If serv.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunos Exámenes Médicos, favor de verificar el archivo Log.")
            End If

        Catch ex As Exception
            ' WebExceptions are turned into a translated user message by ObtieneError; any other
            ' exception goes to ExceptionList with its raw message only.
            Dim exWeb As WebException = TryCast(ex, WebException)
            If exWeb IsNot Nothing Then
                ObtieneError(exWeb)
            Else
                ExceptionList.Add(New AbstractException(ex.Message))
            End If
        End Try

        Return lstTemp
    End Function

    ''' <summary>
    ''' Writes back the outcome of a send: each row the service marks with bEjecutado is converted
    ''' and updated through the DAO, and each other row has its sMensaje logged. The result is True
    ''' whatever happens to the rows; failures appear only in ExceptionList.
    ''' </summary>
    Private Function ActualizaStatusEnvioExamenMedico(listExamenMedico As List(Of ExamenMedicoDtoSync)) As Boolean
        Dim successful As Boolean = True
        Dim daoExamenMedico = New ExamenMedicoDao(sqlConnection, sqlTransaction)

        For Each dto As ExamenMedicoDtoSync In listExamenMedico
            If dto.bEjecutado Then
                Try
                    ' Each update has its own Try, so one failing row is logged and the remaining
                    ' rows are still processed.
                    daoExamenMedico.UPDATE_EXAMEN_MEDICO_SYNC(ConvertToExamenMedicoDto(dto))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(dto.sMensaje))
            End If
        Next

        Return successful
    End Function

    ''' <summary>
    ''' Reverse of the mapping in GenerarListadoExamenMedico, producing the argument
    ''' UPDATE_EXAMEN_MEDICO_SYNC takes. It copies fields only through cMotivoEdicion, so the later
    ''' fields on the returned object stay as New ExamenMedicoDto leaves them.
    ''' </summary>
    Private Function ConvertToExamenMedicoDto(dtows As ExamenMedicoDtoSync) As BELDETOR.Dto.ExamenMedicoDto
        Dim oExamenMedicoDto As New ExamenMedicoDto

        oExamenMedicoDto.sCURPNino = dtows.CURPNino
        oExamenMedicoDto.dFechaExamen = dtows.FechaExamen
        oExamenMedicoDto.bControlCrecimiento = dtows.ControlCrecimiento
        oExamenMedicoDto.bInmunizaciones = dtows.Inmunizaciones
        oExamenMedicoDto.bAlergias = dtows.Alergias
        oExamenMedicoDto.bConvulsiones = dtows.Convulsiones
        oExamenMedicoDto.bFimicos = dtows.Fimicos
        oExamenMedicoDto.bCardiopatia = dtows.Cardiopatia
        oExamenMedicoDto.bOncologicos = dtows.Oncologicos
        oExamenMedicoDto.bEndocrinos = dtows.Endocrinos
        oExamenMedicoDto.bHemofilicos = dtows.Hemofilicos
        oExamenMedicoDto.bSordera = dtows.Sordera
        oExamenMedicoDto.bOtros = dtows.Otros
        oExamenMedicoDto.sOtrosAntecedentes = dtows.OtrosAntecedentes
        oExamenMedicoDto.iEdadMadre = dtows.EdadMadre
        oExamenMedicoDto.sG = dtows.G
        oExamenMedicoDto.sP = dtows.P
        oExamenMedicoDto.sC = dtows.C
        oExamenMedicoDto.sA = dtows.A
        oExamenMedicoDto.bControlPrenatal = dtows.ControlPrenatal
        oExamenMedicoDto.sControlPrenatalComplicaciones = dtows.ControlPrenatalComplicaciones
        oExamenMedicoDto.bVaginal = dtows.Vaginal
        oExamenMedicoDto.bAbdominal = dtows.Abdominal
        oExamenMedicoDto.sMotivoCesarea = dtows.MotivoCesarea
        oExamenMedicoDto.bHipoxiaNeonatal = dtows.HipoxiaNeonatal
        oExamenMedicoDto.sApgar = dtows.Apgar
        oExamenMedicoDto.nPesoPerinatal = dtows.PesoPerinatal
        oExamenMedicoDto.sTallaPerinatal = dtows.TallaPerinatal
        oExamenMedicoDto.sIncubadora = dtows.Incubadora
        oExamenMedicoDto.bSenoMaterno = dtows.SenoMaterno
        oExamenMedicoDto.bFormula = dtows.Formula
        oExamenMedicoDto.bMixta = dtows.Mixta
        oExamenMedicoDto.sAblactacion = dtows.Ablactacion
        oExamenMedicoDto.sDestete = dtows.Destete
        oExamenMedicoDto.sAntecedentesPersonales = dtows.AntecedentesPersonales
        oExamenMedicoDto.sPeso = dtows.Peso
        oExamenMedicoDto.sTalla = dtows.Talla
        oExamenMedicoDto.sPC = dtows.PC
        oExamenMedicoDto.sFC = dtows.FC
        oExamenMedicoDto.sFR = dtows.FR
        oExamenMedicoDto.sTemperatura = dtows.Temperatura
        oExamenMedicoDto.bCabeza = dtows.Cabeza
        oExamenMedicoDto.bCavOral = dtows.CavOral
        oExamenMedicoDto.bTorax = dtows.Torax
        oExamenMedicoDto.bExtremidades = dtows.Extremidades
        oExamenMedicoDto.bAno = dtows.Ano
        oExamenMedicoDto.bOsteomuscular = dtows.Osteomuscular
        oExamenMedicoDto.bExpNeurologica = dtows.ExpNeurologica
        oExamenMedicoDto.bCuello = dtows.Cuello
        oExamenMedicoDto.bAbdomen = dtows.Abdomen
        oExamenMedicoDto.bGenitales = dtows.Genitales
        oExamenMedicoDto.bPiel = dtows.Piel
        oExamenMedicoDto.bDesPsicomotor = dtows.DesPsicomotor
        oExamenMedicoDto.sDiagnostico = dtows.Diagnostico
        oExamenMedicoDto.bApto = dtows.Apto
        oExamenMedicoDto.bNuevoExamen = dtows.NuevoExamen
        oExamenMedicoDto.sNombreMedico = dtows.NombreMedico
        oExamenMedicoDto.sMatricula = dtows.Matricula
        oExamenMedicoDto.dFechaEmision = dtows.dFechaEmision
        oExamenMedicoDto.dFechaProximaRevaloracion = dtows.dFechaProximaRevaloracion
        oExamenMedicoDto.cMotivoEdicion = dtows.cMotivoEdicion


        Return oExamenMedicoDto
    End Function
    ''' <summary>
    ''' Turns the WebException status into one Spanish validation message for the user. The Select
    ''' Case has no Case Else, so a status not listed below adds no message at all.
    ''' </summary>
    Private Sub ObtieneError(exWeb As WebException)
        Select Case exWeb.Status
            ' Example: a server that is offline or unreachable usually fails with ConnectFailure,
            ' which lands here; a slow reply that exceeds the request time limit lands on Timeout
            ' further down.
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
