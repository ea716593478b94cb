' Reads the child-room rows the local database marks for sync, sends them to the central sync
' server, and marks locally only the rows the server reports as executed. PerformOperation runs
' the steps in a fixed order. GenerarListadoSalasNino fills DatosSalaNino on the shared
' EnvioInformacion singleton, EnviarSalasNino posts that list and returns the server's per-row
' answers, and ActualizaStatusEnvioSalasNino writes those answers back. A table-count record built
' from the constructor's ConteoTablasDto is then sent. Failures are gathered in ExceptionList or
' as validation errors rather than thrown, and the updated counts are read back through
' RegresaDto.
Imports System.Net
Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports System.Collections.Generic
Imports BELDETOR.Dto
Imports BELDETOR.Dao
Imports System.Windows.Forms

Imports System.Data.Odbc
Imports IxdeVio.Web.Service
Imports IxdeVio.Web.Service.Proxy.Sincronizacion

''' <summary>
''' Runs as an AbstractCmd whose overrides below report no argument string, a non-transactional run
''' and input that is always valid, so PerformOperation carries all the work.
''' </summary>
Public Class DataSyncSalasNinoCmd
    ''' <summary>
    '''  Esta clase se utiliza para cacturar la información tabla, tabla de la aplicación InfantWS y reportsarla al BELDETOR-Central.
    ''' </summary>
    ''' <remarks></remarks>
    ''' 

    Inherits AbstractCmd

    ''' <summary>
    ''' Address of the central sync server; it is copied onto EnvioInformacion.UrlServer at the
    ''' start of every run.
    ''' </summary>
    Dim strServer As String

    ''' <summary>
    ''' Handed to the shared EnvioInformacion instance so the sending code can report progress on
    ''' it.
    ''' </summary>
    Dim prgBarSync As ProgressBar

    Dim lblMsgAvance As Label

    ''' <summary>
    ''' Count record for this table: the caller supplies the name and local row count, while
    ''' PerformOperation fills iNumeroRegistrosCentral and bEstatus when there are rows to send.
    ''' </summary>
    Private dto As ConteoTablasDto

    Public Delegate Sub Mensaje(ByVal mensaje As String)

    ''' <summary>
    ''' Carries progress text to a listener; an empty string is raised when the run ends.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncSalasNinoCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns False only when the row list could not be built; send failures and rejected rows
    ''' leave it True and are reported through ExceptionList and validation errors instead. The
    ''' table-count record is sent on every path, including when there are no rows.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim EnvioCorrecto As Boolean = True
        ' EnvioSalasNino and EnvioConteoTablas read the bar and URL from this shared instance, so
        ' both must be set before either send.
        Dim EnvioInfo As EnvioInformacion = EnvioInformacion.Instancia
        EnvioInfo.PrgBarSync = prgBarSync
        EnvioInfo.UrlServer = strServer
        '*** Envio Información de Cambios de Sala de los Niños

        'Generar Listado de Salas de Niños a sincronizar
        If Not GenerarListadoSalasNino() Then
            ' Clearing here keeps any partly built list from being sent, because the count check
            ' below then skips the room send.
            EnvioInformacion.Instancia.DatosSalaNino.Clear()
            EnvioCorrecto = False
        End If

        'Enviar Información de Actualización de Salas de Niños
        If EnvioInformacion.Instancia.DatosSalaNino.Count > 0 Then
            Dim listSalasNinoDto As List(Of wsBeldetorSyncSmartClient.SalaNinoDto) = EnviarSalasNino()
            ActualizaStatusEnvioSalasNino(listSalasNinoDto)
            ' The central count is the number of rows the server accepted.
            dto.iNumeroRegistrosCentral = listSalasNinoDto.Where(Function(lis) lis.bEjecutado).Count()
            ' True whenever the server returned any answer, even if every row was rejected. For
            ' example, 3 rows answered with 1 executed give 1 and True, while a failed call
            ' returns an empty list and gives 0 and False.
            dto.bEstatus = (listSalasNinoDto.Count > 0)
        End If

        'Limpiamos los ConteoTablas Sync del Web Service
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()

        'Se envia el conteo de tablas
        Dim cte As New wsBeldetorSyncSmartClient.ConteoTablasDto()
        ' Copies the local count record into the service's DTO shape.
        cte.NombreTable = dto.sNombreTabla
        cte.NumeroRegistros = dto.iNumeroRegistros
        cte.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        cte.Estatus = dto.bEstatus

        ' Exactly one count record is queued per run, for this command's table.
        EnvioInformacion.Instancia.DatosConteoTablas.Add(cte)
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            Dim ListConteo As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto) = EnvioInfo.EnvioConteoTablas()
        End If

        RaiseEvent MandaMensaje("")

        'envio de info
        Return EnvioCorrecto
    End Function

    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

    '*** Metodos para Envio de Información de Cambios de Sala de los Niños

    ''' <summary>
    ''' Genera el listado de las Salas de Niños a sincronizar
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GenerarListadoSalasNino() As Boolean
        ' On success the method returns True; the only False comes from the Catch block.
        Dim bandera As Boolean = True
        Try
            ' The DAO works on the connection and transaction that AbstractCmd provides.
            Dim SalaNinoDao As New SalaNinoDao(sqlConnection, sqlTransaction)

            Dim listSalNin As List(Of SalaNinoDto) = SalaNinoDao.SEARCH_SALANINO_SYNC()

            ' The singleton outlives one run, so the list is emptied before filling to avoid
            ' resending rows from an earlier run.
            EnvioInformacion.Instancia.DatosSalaNino.Clear()

            For Each dto As SalaNinoDto In listSalNin
                '*****IMPORTANTE
                '*** Se deben clonar los Dto para evitar errores al actualizar el dto en la Tabla

                Dim dtows As New wsBeldetorSyncSmartClient.SalaNinoDto
                ' These seven key fields identify the row when the server's answer is turned back
                ' into a local DTO for the update.
                dtows.sCURPNino = dto.sCURPNino
                dtows.sCveTurno = dto.sCveTurno
                dtows.sMesIngreso = dto.sMesIngreso
                dtows.sCveNumeroSala = dto.sCveNumeroSala
                dtows.sCveNumeroUnidad = dto.sCveNumeroUnidad
                dtows.sCveDelegacion = dto.sCveDelegacion
                dtows.dFechaRegistro = dto.dFechaRegistro

                EnvioInformacion.Instancia.DatosSalaNino.Add(dtows)
            Next
            Return bandera
        Catch ex As Exception
            ' Joins the outer and any inner exception message, then the stack trace, into one log
            ' entry.
            Dim message As String
            If (ex.InnerException Is Nothing) Then
                message = "Mensage: " + ex.Message + Environment.NewLine
            Else
                message = "Mensage: " + ex.Message + " | " + ex.InnerException.Message + Environment.NewLine
            End If
            message = message + "StackTrace: " + ex.StackTrace
            ' Returning False makes PerformOperation clear DatosSalaNino and report the run as
            ' failed.
            ExceptionList.Add(New AbstractException(message))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Envia las Listado de Salas del Niño a Sincronizar
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EnviarSalasNino() As List(Of wsBeldetorSyncSmartClient.SalaNinoDto)
        Dim BanderaEnvio As Boolean = False
        'Variable Temporal
        Dim ListResp As New List(Of wsBeldetorSyncSmartClient.SalaNinoDto)
        Dim EnvioInfo As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Cambios de Sala de los Niños")
        Try
            '*** Nomral
            ListResp = EnvioInfo.EnvioSalasNino()

            ' Each answer with a non-empty sMensaje is recorded as its own exception entry.
            Dim ListError As List(Of wsBeldetorSyncSmartClient.SalaNinoDto) = (From lis As wsBeldetorSyncSmartClient.SalaNinoDto In ListResp Where lis.sMensaje.Length > 0 Select lis).ToList

            For Each se As wsBeldetorSyncSmartClient.SalaNinoDto In ListError
                ExceptionList.Add(New AbstractException(se.sMensaje))
            Next

            '*** Verificamos si Hubo Error en el Envio de la Información Sincronizada
            If EnvioInfo.GetListExceptionSinc().Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Salas de Niño, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ' Network failures get a message chosen by their status; any other exception's message
            ' is used as is.
            If TypeOf ex Is WebException Then
                ObtieneError(DirectCast(ex, WebException))
            Else
                AddValidationError(ex.Message)
            End If
        End Try

        Return ListResp

    End Function

    ''' <summary>
    ''' Asigna el status del envio de las Salas de Niño. 1 - Sincronizada, 0 - No Sincronizada
    ''' </summary>
    ''' <param name="listSalasNino">Lista de Salas de Niño Sincronizadas </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ActualizaStatusEnvioSalasNino(ByVal listSalasNino As List(Of wsBeldetorSyncSmartClient.SalaNinoDto)) As Boolean
        Dim Bandera As Boolean = True
        Dim salaNinoDao As New SalaNinoDao(sqlConnection, sqlTransaction)
        For Each SalNin As wsBeldetorSyncSmartClient.SalaNinoDto In listSalasNino
            'Se actualiza el campo bEjecutado únicamente de los registros que no aparecen en el error
            If SalNin.bEjecutado Then
                Try
                    ' A failed update on one row is logged and the loop continues with the
                    ' remaining rows.
                    salaNinoDao.UPDATE_SALANINO_SYNC(ConvertToSalaNinoDto(SalNin))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message()))
                End Try
            Else
                ExceptionList.Add(New AbstractException(SalNin.sMensaje))
            End If
        Next
        Return Bandera
    End Function

    ''' <summary>
    ''' Rebuilds a local DTO from a server answer for the update. dFechaRegistro must hold a value,
    ''' since reading Value on an empty Nullable throws, and that exception is then caught by the
    ''' caller's Try.
    ''' </summary>
    Private Function ConvertToSalaNinoDto(ByVal dtows As wsBeldetorSyncSmartClient.SalaNinoDto) As SalaNinoDto
        Dim dto As New SalaNinoDto
        dto.sCURPNino = dtows.sCURPNino
        dto.sCveTurno = dtows.sCveTurno
        dto.sMesIngreso = dtows.sMesIngreso
        dto.sCveNumeroSala = dtows.sCveNumeroSala
        dto.sCveNumeroUnidad = dtows.sCveNumeroUnidad
        dto.sCveDelegacion = dtows.sCveDelegacion
        dto.dFechaRegistro = dtows.dFechaRegistro.Value
        Return dto
    End Function

    ''' <summary>
    ''' Turns a WebException status into a Spanish validation message; a status not listed here adds
    ''' no message.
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

End Class
