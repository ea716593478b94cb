' Reads the pending exam-scheduling rows through a DAO, copies each one into the web-service DTO
' type and stores them in a list on the shared EnvioInformacion singleton. It then sends that
' list, calls the DAO's sync update for each row the server flagged bEjecutado, and records every
' other outcome in ExceptionList or as a validation error. Afterwards it posts one table-count
' record (local count, central count, status) through the same singleton. The singleton's lists
' are shared state, and each step clears its list before filling it. PerformOperation returns
' False only when building the list fails; send and update errors are reported but do not change
' the return value.
Imports System.Windows.Forms
Imports BELDETOR.Command
Imports BELDETOR.Dao
Imports BELDETOR.Framework.Exceptions


Imports SyncWs = IxdeVio.Web.Service.wsBeldetorSyncSmartClient
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports BELDETOR.Dto
Public Class DataSynctbl_EvDProgramacionNinoExamenCmd
    Inherits AbstractCmd

#Region "Eventos"

    ''' <summary>
    ''' Server address handed to the singleton before anything is sent.
    ''' </summary>
    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' The caller's count record. PerformOperation overwrites its central count and status when
    ''' rows are sent, and RegresaDto returns this same instance.
    ''' </summary>
    Private dto As ConteoTablasDto

    ''' <summary>
    ''' Signature for progress text. The event carries a status text before the send and an empty
    ''' string when the run finishes.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)

    'Private Declaración de Eventos para el proceso Asíncrono  
    Public Event MandaMensaje As Mensaje

#End Region

#Region " Constructors"
    ''' <summary>
    ''' The progress bar and address are only stored here and pushed into the singleton when
    ''' PerformOperation runs. bIsEncrypted is a base-class flag, set to True for every instance.
    ''' </summary>
    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        Me.prgBarSync = barra
        Me.dto = dto
        bIsEncrypted = True
    End Sub
#End Region

#Region "Inicio de Base class"

    ''' <summary>
    ''' Base-class hooks: the command takes no arguments, reports itself as non-transactional and
    ''' accepts any input.
    ''' </summary>
    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSynctbl_EvDProgramacionNinoExamenCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    Protected Overrides Function PerformOperation() As Boolean

        ' env and EnvioInformacion.Instancia are the same object. The progress bar and URL must be
        ' set on it before any send call that uses them.
        Dim env As EnvioInformacion = EnvioInformacion.Instancia
        env.PrgBarSync = Me.prgBarSync
        env.UrlServer = Me.strServer
        Dim estatus As Boolean = True
        Dim listEnviadosEvDProgramacionNinoExamen As List(Of SyncWs.EvDProgramacionNinoExamenDto) = Nothing

        ' Se obtienen los datos que van a ser enviados
        If Not GenerarListadoEvDProgramacionNinoExamen() Then
            ' If the copy loop failed partway, the rows already added are discarded. The Count
            ' check below then skips the send.
            EnvioInformacion.Instancia.DatosEvDProgramacionNinoExamen.Clear()
            estatus = False
        End If

        ' Se envian los datos serializdos al servicio para su almacenamiento
        If EnvioInformacion.Instancia.DatosEvDProgramacionNinoExamen.Count > 0 Then
            listEnviadosEvDProgramacionNinoExamen = EnviarEvDProgramacionNinoExamen()
            ' Rows the server did not flag bEjecutado are logged here, not updated.
            ActualizaStatusEnvioEvDProgramacionNinoExamen(listEnviadosEvDProgramacionNinoExamen)

            ' The central count is the number of rows the server accepted.
            ' With no rows, the count and bEstatus keep whatever the caller's dto held.
            Me.dto.iNumeroRegistrosCentral = listEnviadosEvDProgramacionNinoExamen.Where(Function(lis) lis.bEjecutado).Count()
            ' bEstatus depends only on whether the server returned items. For example, 4 returned
            ' with 0 executed gives a central count of 0 and a status of True. If the send threw,
            ' the empty list gives 0 and False.
            Me.dto.bEstatus = (listEnviadosEvDProgramacionNinoExamen.Count > 0)
        End If


        ' Clearing first and adding exactly one record means the count call below always sends a
        ' single entry for this table.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim conteoTablasDtows As New SyncWs.ConteoTablasDto
        conteoTablasDtows.NombreTable = Me.dto.sNombreTabla
        conteoTablasDtows.NumeroRegistros = Me.dto.iNumeroRegistros
        conteoTablasDtows.NumeroRegistrosCentral = Me.dto.iNumeroRegistrosCentral
        conteoTablasDtows.Estatus = Me.dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(conteoTablasDtows)

        Dim datosEnviadosWs As List(Of SyncWs.ConteoTablasDto)
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then datosEnviadosWs = env.EnvioConteoTablas()


        RaiseEvent MandaMensaje("")

        ' Reflects only the list-building step. Failures from the send or update steps are found
        ' through ExceptionList and validation errors.
        Return estatus

    End Function

    ''' <summary>
    ''' Gives the caller the updated count record after the command has run.
    ''' </summary>
    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

#End Region

#Region "Metodos"

    ''' <summary>
    ''' Returns True after every row has been copied. On any exception it logs the details and falls
    ''' through to Return False, leaving any rows it already added in the singleton's list.
    ''' </summary>
    Private Function GenerarListadoEvDProgramacionNinoExamen() As Boolean

        Dim estatus As Boolean = True

        'Los comandos ya traen embebido el creador del dao
        Dim DaoEvDProgramacionNinoExamen As EvDProgramacionNinoExamenDao
        ' Declared outside the loop and reused as the For Each control variable, so the New
        ' instance here is replaced on the first iteration.
        Dim EvDProgramacionNinoExamenDto As New EvDProgramacionNinoExamenDto

        Try

            Dim listEvDProgramacionNinoExamen As List(Of EvDProgramacionNinoExamenDto)
            Dim EvDProgramacionNinoExamenDtows As SyncWs.EvDProgramacionNinoExamenDto

            'Los comandos ya traen embebido el creador del dao
            DaoEvDProgramacionNinoExamen = New EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction)
            listEvDProgramacionNinoExamen = DaoEvDProgramacionNinoExamen.SEARCH_EVD_PROGRAMACION_NINO_EXAMEN_SYNC()

            ' Cleared so that rows left on the shared singleton by an earlier run are not sent
            ' again.
            EnvioInformacion.Instancia.DatosEvDProgramacionNinoExamen.Clear()

            For Each EvDProgramacionNinoExamenDto In listEvDProgramacionNinoExamen

                ' A new web DTO for each row, so every list entry is a separate object.
                EvDProgramacionNinoExamenDtows = New SyncWs.EvDProgramacionNinoExamenDto

                EvDProgramacionNinoExamenDtows.iConsecutivo = EvDProgramacionNinoExamenDto.iConsecutivo
                EvDProgramacionNinoExamenDtows.sCveExamen = EvDProgramacionNinoExamenDto.sCveExamen
                EvDProgramacionNinoExamenDtows.sCURPNino = EvDProgramacionNinoExamenDto.sCURPNino
                EvDProgramacionNinoExamenDtows.dProgarmadoDel = EvDProgramacionNinoExamenDto.dProgarmadoDel
                EvDProgramacionNinoExamenDtows.dProgramadoAl = EvDProgramacionNinoExamenDto.dProgramadoAl
                EvDProgramacionNinoExamenDtows.dFechaAplicacion = EvDProgramacionNinoExamenDto.dFechaAplicacion
                EvDProgramacionNinoExamenDtows.iCveTipoEvaluacion = EvDProgramacionNinoExamenDto.iCveTipoEvaluacion
                EvDProgramacionNinoExamenDtows.sCveEstatus = EvDProgramacionNinoExamenDto.sCveEstatus
                EvDProgramacionNinoExamenDtows.bAplicado = EvDProgramacionNinoExamenDto.bAplicado
                EvDProgramacionNinoExamenDtows.sObservacion = EvDProgramacionNinoExamenDto.sObservacion
                EvDProgramacionNinoExamenDtows.sObservacionEliminada = EvDProgramacionNinoExamenDto.sObservacionEliminada

                EnvioInformacion.Instancia.DatosEvDProgramacionNinoExamen.Add(EvDProgramacionNinoExamenDtows)

            Next

            Return estatus

        Catch ex As Exception
            Dim mensException As String
            ' Builds text such as "Mensage: outer | inner", then a new line, then "StackTrace:
            ' ...", adding the inner message only when there is one.
            If ex.InnerException Is Nothing Then
                mensException = "Mensage: " & ex.Message & System.Environment.NewLine
            Else
                mensException = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & System.Environment.NewLine
            End If
            mensException = mensException & "StackTrace: " & ex.StackTrace
            ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(mensException))
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Sends the singleton's list and returns the server's per-row results. If the send throws, the
    ''' empty list created below is returned, so the caller neither updates nor counts any rows.
    ''' </summary>
    Private Function EnviarEvDProgramacionNinoExamen() As List(Of SyncWs.EvDProgramacionNinoExamenDto)

        Dim lbStatus As Boolean = False
        Dim listaEnviadosEvDProgramacionNinoExamen As New List(Of SyncWs.EvDProgramacionNinoExamenDto)
        Dim env As EnvioInformacion = EnvioInformacion.Instancia

        RaiseEvent MandaMensaje("Enviando Información de PersonasAutorizadas")

        Try

            listaEnviadosEvDProgramacionNinoExamen = env.EnvioEvDProgramacionNinoExamen()

            ' Any result with a non-empty sMensaje is treated as a server-side error for that row
            ' and logged.
            Dim listadoConError As List(Of SyncWs.EvDProgramacionNinoExamenDto) = (From lis In listaEnviadosEvDProgramacionNinoExamen Where lis.sMensaje.Length > 0 Select lis).ToList
            For Each listado In listadoConError
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(listado.sMensaje))
            Next

            ' Errors the singleton collected during the sync produce one summary validation error
            ' that points the user to the log file.
            If env.GetListExceptionSinc().Count > 0 Then AddValidationError("No se sincronizó la información de algunas Programaciones de Examen de la Evaluación del Desarrollo del Niño, favor de verificar el archivo Log.")
        Catch ex As Exception
            ' Network failures are turned into a status-specific message. Any other exception adds
            ' its raw message.
            If TypeOf ex Is Net.WebException Then
                ObtieneError(DirectCast(ex, Net.WebException))
            Else
                AddValidationError(ex.Message)
            End If
        End Try

        Return listaEnviadosEvDProgramacionNinoExamen

    End Function

    ''' <summary>
    ''' Each executed row is converted back to the local DTO and updated on its own. A failed update
    ''' is logged and the loop moves on, so one bad row does not stop the rest.
    ''' </summary>
    Private Function ActualizaStatusEnvioEvDProgramacionNinoExamen(ByVal listEvDProgramacionNinoExamen As List(Of SyncWs.EvDProgramacionNinoExamenDto)) As Boolean

        Dim estatus As Boolean = True

        Dim EvDProgramacionNinoExamenDao As New EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction)

        For Each EvDProgramacionNinoExamen As SyncWs.EvDProgramacionNinoExamenDto In listEvDProgramacionNinoExamen

            If EvDProgramacionNinoExamen.bEjecutado Then

                Try
                    EvDProgramacionNinoExamenDao.UPDATE_EVD_PROGRAMACION_NINO_EXAMEN_SYNC(ConvertToEvDProgramacionNinoExamenDto(EvDProgramacionNinoExamen))
                Catch ex As Exception
                    ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
                End Try

            Else
                ' Rows the server did not execute have their server message logged in place of an
                ' update.
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(EvDProgramacionNinoExamen.sMensaje))
            End If

        Next

        Return estatus

    End Function

    ''' <summary>
    ''' Field-by-field mirror of the copy in GenerarListadoEvDProgramacionNinoExamen. Both must list
    ''' the same eleven fields, and the server's bEjecutado and sMensaje are not carried back.
    ''' </summary>
    Private Function ConvertToEvDProgramacionNinoExamenDto(ByVal dtows As SyncWs.EvDProgramacionNinoExamenDto) As EvDProgramacionNinoExamenDto

        Dim EvDProgramacionNinoExamenDto As New EvDProgramacionNinoExamenDto

        EvDProgramacionNinoExamenDto.iConsecutivo = dtows.iConsecutivo
        EvDProgramacionNinoExamenDto.sCveExamen = dtows.sCveExamen
        EvDProgramacionNinoExamenDto.sCURPNino = dtows.sCURPNino
        EvDProgramacionNinoExamenDto.dProgarmadoDel = dtows.dProgarmadoDel
        EvDProgramacionNinoExamenDto.dProgramadoAl = dtows.dProgramadoAl
        EvDProgramacionNinoExamenDto.dFechaAplicacion = dtows.dFechaAplicacion
        EvDProgramacionNinoExamenDto.iCveTipoEvaluacion = dtows.iCveTipoEvaluacion
        EvDProgramacionNinoExamenDto.sCveEstatus = dtows.sCveEstatus
        EvDProgramacionNinoExamenDto.bAplicado = dtows.bAplicado
        EvDProgramacionNinoExamenDto.sObservacion = dtows.sObservacion
        EvDProgramacionNinoExamenDto.sObservacionEliminada = dtows.sObservacionEliminada

        Return EvDProgramacionNinoExamenDto

    End Function

    ''' <summary>
    ''' Maps the exception's status to one Spanish validation message. A status not listed in the
    ''' cases adds no message at all.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As Net.WebException)

        ' The WebException.Status The source of the error If Status Is Success, there Is no error condition 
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

            ' Even a Success status adds a validation message, so reaching this method always
            ' counts as a reported error when the status is matched.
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

#End Region


End Class
