Imports BELDETOR.Command
Imports BELDETOR.Dto
Imports BELDETOR.Dao.Personal
Imports IxdeVio.Web.Service
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports BELDETOR.Framework.Exceptions

''' <summary>
''' Sends the local staff room-assignment rows to the central service, records each row the service
''' rejects in ExceptionList, and then sends this table's local and central record counts.
''' </summary>
Public Class DataSynctbl_PersonalSalaCmd
    Inherits AbstractCmd

    Dim strServer As String
    Dim prgBarSync As ProgressBar
    Dim lblMsgAvance As Label
    Dim dto As ConteoTablasDto

    ''' <summary>
    ''' Progress text for the caller's display. An empty string is raised when the operation ends.
    ''' </summary>
    Public Delegate Sub Mensaje(mensaje As String)
    Public Event MandaMensaje As Mensaje

    ''' <summary>
    ''' The dto is kept by reference and updated in place. The caller must fill sNombreTabla and
    ''' iNumeroRegistros first, because they are sent to the central service unchanged.
    ''' </summary>
    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, dto As ConteoTablasDto)
        MyBase.New()
        Me.strServer = AddressServBELDETORSync
        Me.prgBarSync = barra
        Me.dto = dto

        bIsEncrypted = True
    End Sub
    ''' <summary>
    ''' Este método regresa un cadena vacia
    ''' </summary>
    ''' <returns>Indica una cadena de caracter vacia</returns>
    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function
    ''' <summary>
    ''' Este método da el nombre del comando
    ''' </summary>
    ''' <returns>Indica el nombre de este comando</returns>
    Protected Overrides Function GetName() As String
        Return "DataSynctbl_PersonalSalaCmd"
    End Function

    ''' <summary>
    ''' Este comando no es transaccional.
    ''' </summary>
    ''' <returns>Siempre regresa falso</returns>
    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Este método siempre regresa verdadero
    ''' </summary>
    ''' <returns>Siempre regresa verdadero</returns>
    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Realiza el proceso de sincronizacion de los movimientos de personal Sala de Estancia
    ''' </summary>
    ''' <returns>Siempre regresa verdadero</returns>
    Protected Overrides Function PerformOperation() As Boolean
        ' Failures are recorded in ExceptionList and as validation errors, not thrown, so this
        ' stays True.
        Dim bResult As Boolean = True

        Dim mySync As EnvioInformacion = EnvioInformacion.Instancia
        ' EnvioInformacion is a shared instance, so the progress bar and URL must be set here
        ' before any send. Values left by an earlier command would otherwise be used.
        mySync.PrgBarSync = prgBarSync
        mySync.UrlServer = strServer

        ' A read failure is logged in ExceptionList and the operation continues with whatever
        ' DatosPersonalSala holds afterwards.
        GenerarListadoPersonalSala()

        '' SE ENVIA INFORMACIÒN DE MOVIMIENTOS A LA CENTRAL.'
        If EnvioInformacion.Instancia.DatosPersonalSala.Count > 0 Then
            Dim envioMovimientos As List(Of wsBeldetorSyncSmartClient.PersonalSalaDto) = EnviarPersonalSala()
            ' The central count is the number of rows the server accepted.
            ' When no rows are queued, the count and status keep the values the dto had on entry.
            dto.iNumeroRegistrosCentral = envioMovimientos.Where(Function(lis) lis.bEjecutado).Count()
            dto.bEstatus = (envioMovimientos.Count > 0)
        End If

        ' The shared count list is emptied so that only this table's count is sent, and counts
        ' left by a previous command are not sent again.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim item As wsBeldetorSyncSmartClient.ConteoTablasDto = New wsBeldetorSyncSmartClient.ConteoTablasDto
        item.NombreTable = dto.sNombreTabla
        item.NumeroRegistros = dto.iNumeroRegistros
        item.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        item.Estatus = dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(item)

        ' The Add above makes the count at least 1, so the counts are sent even when no rows were
        ' sent.
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            Dim envioTablas As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto) = mySync.EnvioConteoTablas()
        End If

        RaiseEvent MandaMensaje("")
        Return bResult

    End Function

    ''' <summary>
    ''' Returns the same dto given to the constructor, with the central count and status set by
    ''' PerformOperation.
    ''' </summary>
    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

    ''' <summary>
    ''' Rebuilds the shared DatosPersonalSala list from the local rows. An exception is logged in
    ''' ExceptionList instead of propagating.
    ''' </summary>
    Private Function GenerarListadoPersonalSala() As Boolean
        Dim bResult As Boolean = True
        Try
            Dim daoPersonalSala As New PersonalSalaDao(MyBase.sqlConnection, MyBase.sqlTransaction)
            Dim objPersonalSala As List(Of PersonalSalaDto) = daoPersonalSala.SEARCH_PERSONALSALA_SYNC()
            ' Cleared before filling so that rows from an earlier run are not sent twice.
            EnvioInformacion.Instancia.DatosPersonalSala.Clear()

            For Each itemPersonalSala As PersonalSalaDto In objPersonalSala
                Dim personalSalaWs As New wsBeldetorSyncSmartClient.PersonalSalaDto
                With personalSalaWs
                    .iConsecutivo = itemPersonalSala.iConsecutivo
                    .sCurp = itemPersonalSala.sCurp
                    .sCveNumeroSala = itemPersonalSala.sCveNumeroSala
                    ' The local DTO spells this property dFechaIncio, while the service DTO uses
                    ' dFechaInicio.
                    .dFechaInicio = itemPersonalSala.dFechaIncio
                    .dFechaFin = itemPersonalSala.dFechaFin
                End With
                EnvioInformacion.Instancia.DatosPersonalSala.Add(personalSalaWs)
            Next

            Return bResult
        Catch ex As Exception
            Dim sMsg As String
            If ex.InnerException Is Nothing Then
                sMsg = "Mensage: " & ex.Message & Environment.NewLine
            Else
                sMsg = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If
            sMsg = sMsg & "StackTrace: " & ex.StackTrace
            MyBase.ExceptionList.Add(New AbstractException(sMsg))
        End Try
    End Function

    ''' <summary>
    ''' Sends the queued rows and returns the service's full response list. That list is empty when
    ''' the call throws.
    ''' </summary>
    Private Function EnviarPersonalSala() As List(Of wsBeldetorSyncSmartClient.PersonalSalaDto)
        Dim bEnvioExitoso As Boolean = False
        Dim objWSListPersonalSalaTempo As New List(Of wsBeldetorSyncSmartClient.PersonalSalaDto)
        Dim objWSListPersonalSala As List(Of wsBeldetorSyncSmartClient.PersonalSalaDto)
        Dim objSync As EnvioInformacion = EnvioInformacion.Instancia

        RaiseEvent MandaMensaje("Enviando Información de Cambios de Sala de Personal")
        Try
            objWSListPersonalSalaTempo = objSync.EnvioPersonalSala()
            ' A returned row with a non-empty sMensaje is treated as rejected. For example, 10
            ' rows returned with 2 messages add 2 entries to ExceptionList.
            objWSListPersonalSala = objWSListPersonalSalaTempo.Where(Function(lis) lis.sMensaje.Length > 0).Select(Function(lis) lis).ToList()

            For Each itemPersonalSala As wsBeldetorSyncSmartClient.PersonalSalaDto In objWSListPersonalSala
                MyBase.ExceptionList.Add(New AbstractException(itemPersonalSala.sMensaje))
            Next

            ' This summary error depends on the shared instance's own exception list, separate
            ' from the per-row messages added above.
            If objSync.GetListExceptionSinc.Count > 0 Then
                MyBase.AddValidationError("No se sincronizó la información de algunas Salas de Personal, favor de verificar el archivo Log.")
            End If


        Catch ex As System.Net.WebException
            ObtieneError(ex)
        Catch ex As Exception
            MyBase.ExceptionList.Add(New AbstractException(ex.Message))
        End Try

        Return objWSListPersonalSalaTempo

    End Function

    ''' <summary>
    ''' For each returned row, bEjecutado True updates the local row's sync state, and False logs
    ''' the service message. A failed update is logged, and the loop moves on to the next row.
    ''' </summary>
    Private Function ActualizaStatusEnvioPersonalSala(ByVal listPersonalSala As List(Of wsBeldetorSyncSmartClient.PersonalSalaDto)) As Boolean

        Dim bResult As Boolean = True
        Dim daoPersonalSala As New PersonalSalaDao(MyBase.sqlConnection, MyBase.sqlTransaction)

        For Each itemDatoPersonalSala As wsBeldetorSyncSmartClient.PersonalSalaDto In listPersonalSala
            If itemDatoPersonalSala.bEjecutado Then
                Try
                    daoPersonalSala.UPDATE_PERSONALSALA_SYNC(ConvertToPersonalSalaDto(itemDatoPersonalSala))
                Catch ex As Exception
                    MyBase.ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                MyBase.ExceptionList.Add(New AbstractException(itemDatoPersonalSala.sMensaje))
            End If
        Next

        Return bResult
    End Function

    ''' <summary>
    ''' The reverse of the mapping in GenerarListadoPersonalSala, converting a service row back to
    ''' the local DTO for the DAO update.
    ''' </summary>
    Private Function ConvertToPersonalSalaDto(ByVal dtows As wsBeldetorSyncSmartClient.PersonalSalaDto) As PersonalSalaDto
        Dim aux As New PersonalSalaDto
        aux.iConsecutivo = dtows.iConsecutivo
        aux.sCurp = dtows.sCurp
        aux.sCveNumeroSala = dtows.sCveNumeroSala
        aux.dFechaIncio = dtows.dFechaInicio
        aux.dFechaFin = dtows.dFechaFin
        Return aux

    End Function

    ''' <summary>
    ''' Turns a WebException status into a user-facing validation error. A status not listed here
    ''' adds no error.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As System.Net.WebException)
        Select Case exWeb.Status

            Case System.Net.WebExceptionStatus.ConnectFailure '' Esta excepción se presenta cuando no se ha podido establecer contacto con el servidor Web.
                MyBase.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")

            Case System.Net.WebExceptionStatus.ConnectionClosed '' La conexión se cerró prematuramente.
                MyBase.AddValidationError("La conexión se ha cerrado prematuramente.")

            Case System.Net.WebExceptionStatus.KeepAliveFailure '' Se produjo un error al intentar renovar una conexión Keep-alive existente. Este valor no aparece en las versiones de .NET Framework anteriores a la 1.1.
                MyBase.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")

            Case System.Net.WebExceptionStatus.MessageLengthLimitExceeded '' Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.
                MyBase.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")

            Case System.Net.WebExceptionStatus.NameResolutionFailure '' Este servicio de resolución de nombres no ha podido resolver el nombre de host.
                MyBase.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")

            Case System.Net.WebExceptionStatus.Pending '' Es un estado interno y no se puede devolver como resultado del método. Este valor no aparece en las versiones de .NET Framework anteriores a la 1.1. 
                MyBase.AddValidationError("Está pendiente una solicitud asincrónica interna.")

            Case System.Net.WebExceptionStatus.PipelineFailure ''  Se produjo un error en la canalización de la solicitud. Este error sólo ocurre cuando se usa un método canalizado, como POST o PUT. 
                MyBase.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")

            Case System.Net.WebExceptionStatus.ProtocolError '' La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. 
                MyBase.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")

            Case System.Net.WebExceptionStatus.ProxyNameResolutionFailure ''  El servicio de resolución de nombres no pudo resolver el nombre de host del proxy. Este valor no aparece en las versiones de .NET Framework anteriores a la 1.1. 
                MyBase.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")

            Case System.Net.WebExceptionStatus.ReceiveFailure '' Se recibió una respuesta parcial de un servidor. 
                MyBase.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")

            Case System.Net.WebExceptionStatus.RequestCanceled '' La solicitud fue cancelada, se llamó al método WebRequest.Abort o se produjo un error no clasificable. 
                MyBase.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")

            Case System.Net.WebExceptionStatus.SecureChannelFailure ''  Se ha producido un error en el vínculo de un canal seguro. 
                MyBase.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")

            Case System.Net.WebExceptionStatus.SendFailure
                MyBase.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")

            Case System.Net.WebExceptionStatus.ServerProtocolViolation '' El servidor ha enviado una respuesta no válida. 
                MyBase.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")

            Case System.Net.WebExceptionStatus.Success '' No se ha encontrado ningún error. 
                MyBase.AddValidationError("No se ha encontrado ningún error.")

            Case System.Net.WebExceptionStatus.Timeout '' No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud.
                MyBase.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")

            Case System.Net.WebExceptionStatus.TrustFailure
                MyBase.AddValidationError("No se ha podido validar un certificado del servidor.")

            Case System.Net.WebExceptionStatus.UnknownError ''  Se ha producido una excepción de tipo desconocido. 
                MyBase.AddValidationError("Se ha producido una excepción de tipo desconocido. ")

        End Select

    End Sub
End Class
