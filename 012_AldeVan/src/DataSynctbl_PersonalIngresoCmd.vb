Imports BELDETOR.Command
Imports BELDETOR.Dao.Personal
Imports BELDETOR.Dto
Imports IxdeVio.Web.Service
Imports IxdeVio.Web.Service.Proxy
Imports System.Net

Public Class DataSynctbl_PersonalIngresoCmd
    Inherits AbstractCmd

    Dim strServer As String
    Dim prgBarSync As Windows.Forms.ProgressBar
    Dim lblMsgAvance As Windows.Forms.Label
    Dim dto As ConteoTablasDto

    Public Delegate Sub Mensaje(mensaje As String)
    Public Event MandaMensaje As Mensaje

    Public Sub New(AddressServBELDETORSync As String, barra As Windows.Forms.ProgressBar, dto As ConteoTablasDto)
        MyBase.New()
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        MyBase.bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSynctbl_PersonalIngresoCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    Protected Overrides Function PerformOperation() As Boolean
        Dim bResult As Boolean = True

        Dim listAreas As List(Of wsBeldetorSyncSmartClient.PersonalIngresoDto)

        ' The proxy instance has the progress bar and server address set before anything is sent,
        ' so its calls use this command's target.
        PROXY.Sincronizacion.EnvioInformacion.Instancia.PrgBarSync = prgBarSync
        PROXY.Sincronizacion.EnvioInformacion.Instancia.UrlServer = strServer

        'Recupera la información que se va a sincronizar
        If Not GenerarListadoPersonalIngreso() Then
            PROXY.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalIngreso.Clear()
        End If

        ' With no pending rows nothing is sent. The count record still goes out, carrying whatever
        ' iNumeroRegistrosCentral and bEstatus the caller put in dto.
        If PROXY.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalIngreso.Count > 0 Then
            'Envia Información de Ingresos de Personal
            listAreas = EnviarPersonalIngreso()
            ActualizaStatusEnvioPersonalIngreso(listAreas)
            ' This is the number of rows the central office marked as executed. bEstatus is True
            ' only when every queued row was accepted.
            dto.iNumeroRegistrosCentral = (From lis In listAreas Where lis.bEjecutado Select lis).Count()
            dto.bEstatus = (dto.iNumeroRegistrosCentral = PROXY.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalIngreso.Count)
        End If

        ' The count list is cleared and given exactly this one table's entry, so EnvioConteoTablas
        ' below always sends a single record.
        PROXY.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim dtowsConteoTabla As New wsBeldetorSyncSmartClient.ConteoTablasDto
        dtowsConteoTabla.NombreTable = dto.sNombreTabla
        dtowsConteoTabla.NumeroRegistros = dto.iNumeroRegistros
        dtowsConteoTabla.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        dtowsConteoTabla.Estatus = dto.bEstatus
        PROXY.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(dtowsConteoTabla)

        Dim listComplementacion As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto)

        If PROXY.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            'Envia el Conteo de registros
            listComplementacion = PROXY.Sincronizacion.EnvioInformacion.Instancia.EnvioConteoTablas()
        End If

        ' An empty message is sent at the end so the listener can clear the progress text.
        RaiseEvent MandaMensaje("")
        ' This always returns True; problems are reported only through ExceptionList and the
        ' validation errors.
        Return bResult
    End Function

    ''' <summary>
    ''' The dto is returned so the caller can read the counts and status set during
    ''' PerformOperation.
    ''' </summary>
    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

    Private Function GenerarListadoPersonalIngreso() As Boolean
        Dim bResult As Boolean = True
        Try
            Dim PersonalIngresoDao As New PersonalIngresoDao(sqlConnection, sqlTransaction)
            Dim listPersonalIngreso As List(Of PersonalIngresoDto)
            Dim dtowsPersonalIngreso As wsBeldetorSyncSmartClient.PersonalIngresoDto

            ' The rows are read before the proxy list is cleared. If the query throws, the proxy
            ' keeps whatever it held before.
            listPersonalIngreso = PersonalIngresoDao.SEARCH_PERSONALINGRESO_SYNC()
            PROXY.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalIngreso.Clear()

            For Each dtoPersonalIngreso As PersonalIngresoDto In listPersonalIngreso
                dtowsPersonalIngreso = New wsBeldetorSyncSmartClient.PersonalIngresoDto
                dtowsPersonalIngreso.sMes = dtoPersonalIngreso.sMes
                dtowsPersonalIngreso.siFolio = dtoPersonalIngreso.siFolio
                dtowsPersonalIngreso.sAnio = dtoPersonalIngreso.sAnio
                dtowsPersonalIngreso.sCurp = dtoPersonalIngreso.sCurp
                ' A row with no dFechaIngreso throws here. The catch below records it, and rows
                ' already added stay in the proxy list.
                dtowsPersonalIngreso.dFechaIngreso = dtoPersonalIngreso.dFechaIngreso.Value

                PROXY.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalIngreso.Add(dtowsPersonalIngreso)
            Next

            Return bResult
        Catch ex As System.Exception
            ' The message joins the outer and inner exception text with the stack trace, so the
            ' log shows where the read failed. On this path the function returns False, and
            ' PerformOperation then clears the proxy list so nothing is sent.
            Dim message As String
            If ex.InnerException Is Nothing Then
                message = "Mensage: " & ex.Message & Environment.NewLine
            Else
                message = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If
            message = message & "StackTrace: " & ex.StackTrace
            ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(message))
        End Try

    End Function

    Private Function EnviarPersonalIngreso() As List(Of wsBeldetorSyncSmartClient.PersonalIngresoDto)
        Dim bResult As Boolean = False
        Dim listPersonalIngreso As New List(Of wsBeldetorSyncSmartClient.PersonalIngresoDto)

        RaiseEvent MandaMensaje("Enviando Información de Ingresos de Personal")
        Try
            listPersonalIngreso = PROXY.Sincronizacion.EnvioInformacion.Instancia.EnvioPersonalIngreso()
            Dim listErrors As List(Of wsBeldetorSyncSmartClient.PersonalIngresoDto)
            ' Any row whose sMensaje is non-empty is treated as rejected by the central office.
            ' This requires every returned row to carry a non-null sMensaje.
            listErrors = (From lis In listPersonalIngreso
                          Where lis.sMensaje.Length > 0
                          Select lis).ToList
            For Each lisErr In listErrors
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(lisErr.sMensaje))
            Next
            ' Besides the per-row messages, one summary warning in Spanish tells the user to check
            ' the log whenever the proxy recorded sync exceptions.
            If PROXY.Sincronizacion.EnvioInformacion.Instancia.GetListExceptionSinc().Count > 0 Then
                AddValidationError("No se sincronizó la información de algunos Ingresos de Personal, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception
            ' Connection failures are turned into a user-facing message based on the WebException
            ' status.
            Dim exWeb As WebException = TryCast(ex, WebException)
            If exWeb IsNot Nothing Then
                ObtieneError(exWeb)
            Else
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
            End If
        End Try
        ' If the call failed, the empty list created above is returned.
        Return listPersonalIngreso
    End Function

    ''' <summary>
    ''' Only rows the central office marks as bEjecutado are marked as synced locally. Other rows
    ''' add their sMensaje to the error list, and an update that throws is also recorded there
    ''' without stopping the loop.
    ''' </summary>
    Private Function ActualizaStatusEnvioPersonalIngreso(listPersonalIngreso As List(Of wsBeldetorSyncSmartClient.PersonalIngresoDto)) As Boolean
        Dim bResult As Boolean = True
        Dim PersonalIngresoDao As New PersonalIngresoDao(sqlConnection, sqlTransaction)

        For Each dtows As wsBeldetorSyncSmartClient.PersonalIngresoDto In listPersonalIngreso
            If dtows.bEjecutado Then
                Try
                    'Sí se ejecutó la sincronización en central entonces se actualiza aquí
                    PersonalIngresoDao.UPDATE_PERSONALINGRESO_SYNC(ConvertToPersonalIngresoDto(dtows))
                Catch ex As Exception
                    ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
                End Try
            Else
                'Sí no se ejecutó la sincronización en central entonces se muestra la excepción al usuario
                ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(dtows.sMensaje))
            End If
        Next
        Return bResult
    End Function

    ''' <summary>
    ''' This copies only the five key and date fields back into the local DTO shape that the update
    ''' uses.
    ''' </summary>
    Private Function ConvertToPersonalIngresoDto(dtows As wsBeldetorSyncSmartClient.PersonalIngresoDto) As PersonalIngresoDto
        Dim NewDto As New PersonalIngresoDto
        NewDto.sMes = dtows.sMes
        NewDto.siFolio = dtows.siFolio
        NewDto.sAnio = dtows.sAnio
        NewDto.sCurp = dtows.sCurp
        NewDto.dFechaIngreso = dtows.dFechaIngreso
        Return NewDto
    End Function

    ''' <summary>
    ''' Each WebException status is mapped to a Spanish message for the user. A status not listed
    ''' here adds no message at all.
    ''' </summary>
    Private Sub ObtieneError(exWeb As WebException)
        Select Case exWeb.Status
            Case WebExceptionStatus.ConnectFailure
                'si no hay contacto con el servidor
                AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
            Case WebExceptionStatus.ConnectionClosed
                'ConnectionClosed: la conexión está inoperable porque se ha cerrado de forma prematura.
                AddValidationError("La conexión se ha cerrado prematuramente.")
            Case WebExceptionStatus.KeepAliveFailure
                'KeepAliveFailure: conexión con una solicitud que especificaba el encabezado keep-alive se cerró inesperadamente.
                AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
            Case WebExceptionStatus.MessageLengthLimitExceeded
                'MessageLengthLimitExceeded: si se recibió un mensaje que excedía el límite especificado al enviar una solicitud o recibir una respuesta del servidor.
                AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
            Case WebExceptionStatus.NameResolutionFailure
                'NameResolutionFailure: si el servicio de resolución de nombres no resolvió el nombre de host.
                AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
            Case WebExceptionStatus.Pending
                'Pending: una solicitud asincrónica interna aún está pendiente.
                AddValidationError("Está pendiente una solicitud asincrónica interna.")
            Case WebExceptionStatus.PipelineFailure
                'PipelineFailure: es una solicitud canalizada y la conexión se cerró antes de recibir una respuesta.
                AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
            Case WebExceptionStatus.ProtocolError
                'ProtocolError: la respuesta recibida del servidor está completa, aunque indica que hubo un error a nivel de protocolo. Por ejemplo, un error de protocolo HTTP como “401 Access Denied” usaría este estado.
                AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
            Case WebExceptionStatus.ProxyNameResolutionFailure
                'ProxyNameResolutionFailure: el servicio de resolución de nombres no resolvió el nombre de host del proxy.
                AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
            Case WebExceptionStatus.ReceiveFailure
                'ReceiveFailure: la respuesta completa no se recibió del servidor remoto.
                AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
            Case WebExceptionStatus.RequestCanceled
                'RequestCanceled: la solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificado. Este es el valor predeterminado de la propiedad System.Net.WebException.Status.
                AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
            Case WebExceptionStatus.SecureChannelFailure
                'SecureChannelFailure: se ha producido un error al establecer un canal seguro.
                AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
            Case WebExceptionStatus.SendFailure
                'SendFailure: la solicitud completa no podía enviarse al servidor remoto.
                AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
            Case WebExceptionStatus.ServerProtocolViolation
                'ServerProtocolViolation: la respuesta del servidor no fue una respuesta HTTP válida.
                AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
            ' Success still adds a validation error, so any WebException that reaches this point
            ' is reported to the user.
            Case WebExceptionStatus.Success
                'Success: no se encontró ningún error.
                AddValidationError("No se ha encontrado ningún error.")
            Case WebExceptionStatus.Timeout
                'Timeout: no se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud.
                AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
            Case WebExceptionStatus.TrustFailure
                'TrustFailure: no se pudo establecer un certificado de servidor.
                AddValidationError("No se ha podido validar un certificado del servidor.")
            Case WebExceptionStatus.UnknownError
                'UnknownError: se produjo una excepción de tipo desconocido.
                AddValidationError("Se ha producido una excepción de tipo desconocido. ")
        End Select
    End Sub

End Class
