' Sends the local child-to-guardian records to a remote sync service, marks the accepted ones as
' sent in the local database, and then reports a per-table row count to the server.
' PerformOperation drives the run. It points the shared EnvioInformacion singleton at the progress
' bar and server address, fills the singleton's DatosNinoResponsable list from the DAO, and sends
' that list. It then updates local rows from the per-row results and sends one ConteoTablasDto.
' The helper methods record most failures in ExceptionList or as validation errors instead of
' letting them escape. Progress text goes out through the MandaMensaje event.
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports BELDETOR.Dao
Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports IxdeVio.Web.Service
Imports IxdeVio.Web.Service.Proxy.Sincronizacion

Public Class DataSyncNinosResponsableCmd
    Inherits AbstractCmd

    ''' <summary>
    ''' Server address, copied into the singleton's UrlServer on every PerformOperation run.
    ''' </summary>
    Private strServer As String

    ''' <summary>
    ''' Handed to the singleton as PrgBarSync so it can report sending progress.
    ''' </summary>
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label

    ''' <summary>
    ''' The caller's count record: PerformOperation fills iNumeroRegistrosCentral and bEstatus, and
    ''' RegresaDto hands back this same instance.
    ''' </summary>
    Private dto As ConteoTablasDto

    Public Delegate Sub Mensaje(mensaje As String)

    ''' <summary>
    ''' Raised with a status text before sending and with an empty string when the run ends.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

    Public Sub New(
        ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, dto As ConteoTablasDto)

        strServer = AddressServBELDETORSync

        prgBarSync = barra

        Me.dto = dto

        bIsEncrypted = True

    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncNinosResponsableCmd"
    End Function

    ''' <summary>
    ''' Tells the base class not to treat this command as transactional; the DAOs still receive
    ''' whatever sqlTransaction the base holds.
    ''' </summary>
    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    Protected Overrides Function PerformOperation() As Boolean

        Dim Result As Boolean = True

        Dim envio = EnvioInformacion.Instancia
        envio.PrgBarSync = prgBarSync

        envio.UrlServer = strServer

        'Envio de Responsables de Niños
        GenerarListadoNinoResponsable()
        ' With no rows to send, no send or local update happens, and the dto keeps the central
        ' count and status the caller gave it.
        If EnvioInformacion.Instancia.DatosNinoResponsable.Count > 0 Then
            Dim listNinoResp = EnviarNinoResponsable()
            ActualizaStatusEnvioNinoResponsable(listNinoResp)
            ' The central count is the number of rows the server accepted.
            dto.iNumeroRegistrosCentral = listNinoResp.Where(Function(lis) lis.bEjecutado).Count()
            ' True whenever the server returned any rows, even if none of them were accepted; an
            ' empty list after a failed send gives False.
            dto.bEstatus = (listNinoResp.Count > 0)
        End If

        'Limpiar lista de dto
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()

        'dar de alta la lista de dto
        Dim dt = New wsBeldetorSyncSmartClient.ConteoTablasDto
        ' The count list was cleared just above, so only this table's summary goes out in the
        ' EnvioConteoTablas call.
        dt.NombreTable = dto.sNombreTabla
        dt.NumeroRegistros = dto.iNumeroRegistros
        dt.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        dt.Estatus = dto.bEstatus

        EnvioInformacion.Instancia.DatosConteoTablas.Add(dt)

        ' The list holds exactly the one entry added above, so this branch always runs.
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            Dim ResultDto = envio.EnvioConteoTablas()
        End If

        ' An empty message clears whatever progress text the listener last showed.
        RaiseEvent MandaMensaje("")

        ' Always True, so callers learn about failures only from ExceptionList and the validation
        ' errors.
        Return Result

    End Function

    ''' <summary>
    ''' Gives back the constructor's dto, read after PerformOperation has filled in the central
    ''' count and status.
    ''' </summary>
    Public Function RegresaDto() As ConteoTablasDto

        Return Me.dto

    End Function

#Region "Responsable Nino"
    ''' <summary>
    ''' Loads the rows still pending sync through SEARCH_NINO_RESPONSABLE_SYNC and copies their
    ''' child key, authorized-person key and relationship into web-service DTOs on the singleton. It
    ''' returns True on success. On an exception it logs the message, any inner message after " | ",
    ''' and the stack trace, then returns False, the VB default.
    ''' </summary>
    Private Function GenerarListadoNinoResponsable() As Boolean

        Dim Result As Boolean = True

        Dim NinoResponsableDao As NinoResponsableDao
        Dim NinoResponsableDto As NinoResponsableDto
        Dim NinoResponsables As List(Of NinoResponsableDto)

        Dim NinoResponsableWebDto As wsBeldetorSyncSmartClient.NinoResponsableDto
        NinoResponsableDto = New NinoResponsableDto

        Try

            NinoResponsableDao = New NinoResponsableDao(Me.sqlConnection, Me.sqlTransaction)
            NinoResponsables = NinoResponsableDao.SEARCH_NINO_RESPONSABLE_SYNC

            ' Cleared first so rows from an earlier run are not sent again; if the loop throws,
            ' the rows already added stay and PerformOperation still sends them.
            EnvioInformacion.Instancia.DatosNinoResponsable.Clear()

            For Each iterNinoResponsable In NinoResponsables
                NinoResponsableWebDto = New wsBeldetorSyncSmartClient.NinoResponsableDto
                NinoResponsableWebDto.sCURPNino = iterNinoResponsable.sCURPNino
                NinoResponsableWebDto.sCvePersonaAutorizada = iterNinoResponsable.sCvePersonaAutorizada
                NinoResponsableWebDto.sParentesco = iterNinoResponsable.sParentesco

                EnvioInformacion.Instancia.DatosNinoResponsable.Add(NinoResponsableWebDto)
            Next
            Return Result

        Catch ex As Exception
            Dim strMensageError As String
            If ex.InnerException Is Nothing Then
                strMensageError = "Mensage: " & ex.Message & Environment.NewLine

            Else
                strMensageError = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine

            End If
            strMensageError += "StackTrace: " & ex.StackTrace

            ExceptionList.Add(New AbstractException(strMensageError))
        End Try

    End Function

    ''' <summary>
    ''' Calls the singleton's EnvioNinoResponsable, which returns one result per row with bEjecutado
    ''' and sMensaje. If the call throws, the empty list created here is returned, which leaves
    ''' bEstatus False and the central count at 0.
    ''' </summary>
    Private Function EnviarNinoResponsable() As List(Of wsBeldetorSyncSmartClient.NinoResponsableDto)

        Dim bIsErrorExecName As Boolean = False 'Bandera que indica si se capturó una excepción al ejecutar alguna función
        Dim listNinResponsablesDto As List(Of wsBeldetorSyncSmartClient.NinoResponsableDto) = New List(Of wsBeldetorSyncSmartClient.NinoResponsableDto)

        Dim envio = EnvioInformacion.Instancia

        RaiseEvent MandaMensaje("Enviando Información de PersonasAutorizadas")
        Try

            listNinResponsablesDto = envio.EnvioNinoResponsable


            ' A non-empty sMensaje marks a row the server reported on; each such message is
            ' logged.
            Dim ListExceptions = (From lis In listNinResponsablesDto
                             Where lis.sMensaje.Length > 0
                             Select lis).ToList()

            For Each ex In ListExceptions
                ExceptionList.Add(New AbstractException(ex.sMensaje))
            Next

            ' The user-facing warning depends on the singleton's own sync exception list, not on
            ' the messages collected just above.
            If envio.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunos Responsables de Niños, favor de verificar el archivo Log.")
            End If

        Catch ex As Exception
            ' A WebException is turned into a Spanish validation message by its status; any other
            ' exception is logged with only its message.
            Dim exWeb As Net.WebException = TryCast(ex, Net.WebException)
            If exWeb IsNot Nothing Then
                ObtieneError(exWeb)
            Else
                ExceptionList.Add(New AbstractException(ex.Message))
            End If
        End Try

        Return listNinResponsablesDto
    End Function

    ''' <summary>
    ''' Marks each accepted row as synced through UPDATE_NINO_RESPONSABLE_SYNC and logs the server
    ''' message of each rejected row. Each update has its own Try, so one failing row does not stop
    ''' the rest. It always returns True.
    ''' </summary>
    Private Function ActualizaStatusEnvioNinoResponsable(ByVal listNinoResponsable As List(Of wsBeldetorSyncSmartClient.NinoResponsableDto)) As Boolean

        Dim Result As Boolean = True

        Dim NinoResponsableDao As NinoResponsableDao = New NinoResponsableDao(Me.sqlConnection, Me.sqlTransaction)

        For Each ninoResponsab As wsBeldetorSyncSmartClient.NinoResponsableDto In listNinoResponsable
            If ninoResponsab.bEjecutado Then
                Try
                    NinoResponsableDao.UPDATE_NINO_RESPONSABLE_SYNC(ConvertToNinoResponsableDto(ninoResponsab))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try

            Else
                ExceptionList.Add(New AbstractException(ninoResponsab.sMensaje))
            End If
        Next

        Return Result

    End Function

    ''' <summary>
    ''' Copies back only the three key fields, which are what the local update receives.
    ''' </summary>
    Private Function ConvertToNinoResponsableDto(ByVal dtows As wsBeldetorSyncSmartClient.NinoResponsableDto) As NinoResponsableDto

        Dim NinoResponsable As NinoResponsableDto = New NinoResponsableDto

        NinoResponsable.sCURPNino = dtows.sCURPNino
        NinoResponsable.sCvePersonaAutorizada = dtows.sCvePersonaAutorizada
        NinoResponsable.sParentesco = dtows.sParentesco

        Return NinoResponsable

    End Function

    ' Sólo se ejecuta cuando ocurre alguna excepción al momento de ejecutar el webservice en el cliente
    Private Sub ObtieneError(ByVal exWeb As Net.WebException)

        ' There is no Case Else, so a status not listed here adds no validation error at all.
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
