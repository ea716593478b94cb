' Sends locally pending withdrawal records ("bajas") to a synchronization web service and then
' reports how many of them the server accepted. PerformOperation drives the flow.
' GenerarListadoBajas reads pending rows through BajasDao and copies them into the DatosBaja list
' of the shared EnvioInformacion singleton. EnviarBajas calls EnvioBaja, and
' ActualizaStatusEnvioBajas marks each accepted row locally. A single per-table count is then sent
' through EnvioConteoTablas. Failures are not thrown to the caller; they are collected in
' ExceptionList or as validation errors, and the MandaMensaje event carries progress text to
' listeners.
Imports System.Data.SqlClient

Imports BELDETOR.Framework
Imports BELDETOR.Framework.Data

Imports BELDETOR.Dto
Imports BELDETOR.Util.DT
Imports BELDETOR.Util.DT.WS.Sincronizacion
Imports BELDETOR.Command

Imports IxdeVio.Web.Service
Imports IxdeVio.Web.Service.wsBeldetorSyncSmartClient
Imports IxdeVio.Web.Service.Proxy.Sincronizacion

Imports BELDETOR.Dao

''' <summary>
''' Uses inherited members such as sqlConnection, sqlTransaction, ExceptionList, AddValidationError
''' and bIsEncrypted, so every DAO created here shares the command's connection and transaction.
''' </summary>
Public Class DataSyncBajasCmd
    Inherits AbstractCmd

    Private strServer As String
    Private prgBarSync As System.Windows.Forms.ProgressBar
    Private lblMsgAvance As System.Windows.Forms.Label
    ''' <summary>
    ''' Caller-supplied count record that PerformOperation updates and RegresaDto returns
    ''' afterwards.
    ''' </summary>
    Private dto As BELDETOR.Dto.ConteoTablasDto

    ''' <summary>
    ''' Stores the service address, progress bar and count record; they are applied to the singleton
    ''' only when PerformOperation runs.
    ''' </summary>
    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As System.Windows.Forms.ProgressBar, ByVal dto As BELDETOR.Dto.ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        Me.bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String

        Return ""

    End Function

    Protected Overrides Function GetName() As String

        Return "DataSyncBajasCmd"

    End Function

    Protected Overrides Function IsTransactional() As Boolean

        Return False

    End Function


    Protected Overrides Function IsValidInput() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' Always returns True. Callers must inspect ExceptionList and the validation errors to learn
    ''' whether any row failed.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim bRes As Boolean = True
        Dim instaciaEnvio As EnvioInformacion = EnvioInformacion.Instancia
        instaciaEnvio.PrgBarSync = prgBarSync
        instaciaEnvio.UrlServer = strServer

        'Actualizamos la información
        If GenerarListadoBajas() AndAlso EnvioInformacion.Instancia.DatosBaja.Count > 0 Then
            ' If the send hits a WebException this list comes back empty, so no rows are marked
            ' and the count record keeps its previous values.
            Dim lstEnviadas As List(Of wsBeldetorSyncSmartClient.BajaDto) = EnviarBajas()
            ActualizaStatusEnvioBajas(lstEnviadas)

            ' The central count is the number of rows the server accepted.
            If lstEnviadas.Count > 0 Then
                ' Only rows flagged bEjecutado are counted. For example, 5 returned rows with 3
                ' flagged gives iNumeroRegistrosCentral = 3 and bEstatus = True.
                Me.dto.iNumeroRegistrosCentral = lstEnviadas.Where(Function(lis) lis.bEjecutado).Count()
                Me.dto.bEstatus = True
            End If

        End If

        ' Clearing first means the service receives exactly this command's one table entry, not
        ' entries left over from an earlier command that used the singleton.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim ct As New wsBeldetorSyncSmartClient.ConteoTablasDto
        ct.NombreTable = Me.dto.sNombreTabla
        ct.NumeroRegistros = Me.dto.iNumeroRegistros
        ct.NumeroRegistrosCentral = Me.dto.iNumeroRegistrosCentral
        ct.Estatus = Me.dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(ct)

        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            instaciaEnvio.EnvioConteoTablas()
        End If

        ' An empty message tells listeners to clear the progress text.
        RaiseEvent MandaMensaje("")

        Return bRes

    End Function

    ''' <summary>
    ''' Returns the same instance passed to the constructor, now carrying the updated central count
    ''' and status.
    ''' </summary>
    Public Function RegresaDto() As BELDETOR.Dto.ConteoTablasDto
        Return Me.dto
    End Function


    ''' <summary>
    ''' Returns True only if every pending row was copied. On any exception, it records the message
    ''' (plus the inner message if present) and the stack trace, then returns False. Rows added
    ''' before the failure stay in DatosBaja, but PerformOperation then skips sending.
    ''' </summary>
    Private Function GenerarListadoBajas() As Boolean
        Dim bRes As Boolean = True

        Dim dto As New BELDETOR.Dto.BajaDto

        Dim baja As BELDETOR.Dto.BajaDto
        Dim bajaWs As wsBeldetorSyncSmartClient.BajaDto

        Try
            Dim daoBaja As New BajasDao(Me.sqlConnection, Me.sqlTransaction)

            Dim lstBaja As List(Of BELDETOR.Dto.BajaDto) = daoBaja.SEARCH_BAJAS_SYNC()

            ' The shared list is emptied so that rows from a previous run are not sent again.
            EnvioInformacion.Instancia.DatosBaja.Clear()

            For Each baja In lstBaja
                bajaWs = New wsBeldetorSyncSmartClient.BajaDto
                'Asignamos los valores
                bajaWs.iConsecutivo = baja.iConsecutivo.Value
                bajaWs.sCURPNino = baja.sCURPNino
                ' The reinstatement date is optional; when absent, the service DTO keeps its
                ' default value for that field.
                If baja.dFechaReingreso.HasValue Then
                    bajaWs.dFechaReingreso = baja.dFechaReingreso.Value
                End If
                bajaWs.dFechaBaja = baja.dFechaBaja.Value
                bajaWs.sCveTipoBaja = baja.sCveTipoBaja
                bajaWs.sCveMotivoBaja = baja.sCveMotivoBaja
                bajaWs.sObservaciones = baja.sObservaciones
                ' The local bEnviar flag travels as bEjecutado; ConvertToBajaDto maps it back the
                ' other way.
                bajaWs.bEjecutado = baja.bEnviar.Value

                EnvioInformacion.Instancia.DatosBaja.Add(bajaWs)
            Next
            Return bRes
        Catch ex As Exception
            Dim strError As String
            If ex.InnerException Is Nothing Then
                strError = "Mensage: " & ex.Message & Environment.NewLine
            Else
                strError = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If

            strError = strError & "StackTrace: " & ex.StackTrace

            Me.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(strError))
        Finally

        End Try

        Return False
    End Function

    ''' <summary>
    ''' Sends the rows held in the singleton and returns the service's per-row results. Each result
    ''' with a non-empty sMensaje becomes an ExceptionList entry. Only WebException is caught; in
    ''' that case the empty list created here is returned.
    ''' </summary>
    Private Function EnviarBajas() As List(Of wsBeldetorSyncSmartClient.BajaDto)
        Dim bRes As Boolean = False
        Dim lstBajas As New List(Of wsBeldetorSyncSmartClient.BajaDto)

        Dim instancia As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Bajas")
        Try
            'Enviamos información actualizada
            lstBajas = instancia.EnvioBaja()
            ' Each returned item must have a non-null sMensaje, because Length is read without a
            ' null check.
            Dim lstBajaErrores As List(Of wsBeldetorSyncSmartClient.BajaDto) = (From bajaError As wsBeldetorSyncSmartClient.BajaDto In lstBajas Where bajaError.sMensaje.Length > 0 Select bajaError).ToList

            For Each baja As wsBeldetorSyncSmartClient.BajaDto In lstBajaErrores
                Me.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(baja.sMensaje))
            Next
            ' A single summary validation error is added when the singleton holds any sync
            ' exceptions, however many there are.
            If instancia.GetListExceptionSinc.Count > 0 Then
                Me.AddValidationError("No se sincronizó la información de algunas Bajas, favor de verificar el archivo Log.")
            End If
        Catch e As System.Net.WebException
            ObtieneError(e)
        End Try

        Return lstBajas
    End Function

    ''' <summary>
    ''' Marks accepted rows through UPDATE_BAJA_SYNC. A failed update is recorded, and the loop
    ''' continues with the next row. Rows not flagged bEjecutado stay unmarked and their service
    ''' message is recorded. Always returns True, and the caller ignores the result.
    ''' </summary>
    Private Function ActualizaStatusEnvioBajas(ByVal listBajas As List(Of wsBeldetorSyncSmartClient.BajaDto)) As Boolean
        Dim bRes As Boolean = False

        bRes = True

        Dim daoBajas As New BajasDao(Me.sqlConnection, Me.sqlTransaction)

        'Actualizar la vandera de sincrinizado para las Bajas
        For Each baja As wsBeldetorSyncSmartClient.BajaDto In listBajas
            If baja.bEjecutado Then
                Try
                    daoBajas.UPDATE_BAJA_SYNC(ConvertToBajaDto(baja))
                Catch ex As Exception
                    Me.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
                End Try

            Else
                Me.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(baja.sMensaje))

            End If
        Next

        Return bRes

    End Function

    ''' <summary>
    ''' Reverses the mapping done in GenerarListadoBajas, so the row passed to UPDATE_BAJA_SYNC
    ''' carries the server's bEjecutado as bEnviar.
    ''' </summary>
    Private Function ConvertToBajaDto(ByVal dtows As wsBeldetorSyncSmartClient.BajaDto) As BELDETOR.Dto.BajaDto
        Dim dtoBaja As New BELDETOR.Dto.BajaDto

        dtoBaja.iConsecutivo = dtows.iConsecutivo
        dtoBaja.sCURPNino = dtows.sCURPNino
        dtoBaja.dFechaReingreso = dtows.dFechaReingreso
        dtoBaja.dFechaBaja = dtows.dFechaBaja
        dtoBaja.sCveTipoBaja = dtows.sCveTipoBaja
        dtoBaja.sCveMotivoBaja = dtows.sCveMotivoBaja
        dtoBaja.sObservaciones = dtows.sObservaciones
        dtoBaja.bEnviar = dtows.bEjecutado

        Return dtoBaja
    End Function

    ''' <summary>
    ''' Turns the WebException status into a Spanish validation message. Statuses not listed here
    ''' add no message at all.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As System.Net.WebException)
        Select Case exWeb.Status
            Case System.Net.WebExceptionStatus.ConnectFailure
                AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")

            Case System.Net.WebExceptionStatus.ConnectionClosed
                AddValidationError("La conexión se ha cerrado prematuramente.")

            Case System.Net.WebExceptionStatus.KeepAliveFailure
                AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")

            Case System.Net.WebExceptionStatus.MessageLengthLimitExceeded
                AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")

            Case System.Net.WebExceptionStatus.NameResolutionFailure
                AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")

            Case System.Net.WebExceptionStatus.Pending
                AddValidationError("Está pendiente una solicitud asincrónica interna.")

            Case System.Net.WebExceptionStatus.PipelineFailure
                AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")

            Case System.Net.WebExceptionStatus.ProtocolError
                AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")

            Case System.Net.WebExceptionStatus.ProxyNameResolutionFailure
                AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")

            Case System.Net.WebExceptionStatus.ReceiveFailure
                AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")

            Case System.Net.WebExceptionStatus.RequestCanceled
                AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")

            Case System.Net.WebExceptionStatus.SecureChannelFailure
                AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")

            Case System.Net.WebExceptionStatus.SendFailure
                AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")

            Case System.Net.WebExceptionStatus.ServerProtocolViolation
                AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")

            Case System.Net.WebExceptionStatus.Success
                AddValidationError("No se ha encontrado ningún error.")

            Case System.Net.WebExceptionStatus.Timeout
                AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")

            Case System.Net.WebExceptionStatus.TrustFailure
                AddValidationError("No se ha podido validar un certificado del servidor.")

            Case System.Net.WebExceptionStatus.UnknownError
                AddValidationError("Se ha producido una excepción de tipo desconocido. ")
        End Select
    End Sub

    ''' <summary>
    ''' Signature for progress text; the class raises it before sending and with an empty string
    ''' when finished.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)

    Public Event MandaMensaje As Mensaje

End Class
