' Sends the local version history to the central sync service and records how many rows the server
' accepted. PerformOperation writes a fixed version row, loads the rows returned by
' SEARCH_VERSION_SYNC into the shared EnvioInformacion singleton, sends them, marks accepted rows
' locally, and finally sends a one-row table-count summary built from the caller's dto. The
' singleton carries the progress bar, server URL and both outgoing lists, so each step reads what
' the previous step placed there. Failures are collected rather than thrown: per-row problems go
' to ExceptionList, and transport or general failures become validation errors. MandaMensaje
' reports progress text to listeners.
Imports System.Net
Imports System.Windows.Forms
Imports BELDETOR.Command
Imports BELDETOR.Dto
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto.BDSIAGSync
Imports BELDETOR.Dao
Imports BELDETOR.Framework
''' <summary>
''' Runs through AbstractCmd's hooks: it takes no arguments, reports itself as non-transactional,
''' always accepts its input, and does all its work in PerformOperation.
''' </summary>
Public Class DataSyncVersionCmd : Inherits AbstractCmd

    ''' <summary>
    ''' Server URL, copied into the singleton before any send.
    ''' </summary>
    Dim strServer As String
    Dim prgBarSync As ProgressBar
    Dim lblMsgAvance As Label
    ''' <summary>
    ''' Count record owned by the caller; PerformOperation overwrites its counts and status only
    ''' when there are versions to send, and RegresaDto hands back the same instance.
    ''' </summary>
    Dim dto As BELDETOR.Dto.ConteoTablasDto

    Public Delegate Sub Mensaje(ByVal mensaje As String)
    ''' <summary>
    ''' Raised with a status text before sending and with an empty string when the command finishes.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

    Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As BELDETOR.Dto.ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncVersionCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    Protected Overrides Function PerformOperation() As Boolean


        Dim resultado As Boolean = True
        Dim listVersion As List(Of VersionDtoSync)

        ' The progress bar and URL must be set on the singleton before EnvioVersion and
        ' EnvioConteoTablas run, because both calls read them from there.
        Dim wsEnvio As EnvioInformacion = EnvioInformacion.Instancia()
        wsEnvio.PrgBarSync() = prgBarSync
        wsEnvio.UrlServer = strServer

        GenerarListadoVersion()

        ' Example: three local rows, of which the server marks two as bEjecutado, gives
        ' iNumeroRegistrosCentral 2, iNumeroRegistros 3 and bEstatus True. If sending throws,
        ' EnviarVersion returns an empty list, which gives a central count of 0 and a status of
        ' False. With no local rows, the dto keeps the values the caller supplied.
        If EnvioInformacion.Instancia().DatosVersion.Count > 0 Then
            listVersion = EnviarVersion()
            ActualizaStatusEnvioVersion(listVersion)
            ' The central count is the number of rows the server accepted; the local count is the
            ' size of the local list.
            dto.iNumeroRegistrosCentral = listVersion.Where(Function(lis) lis.bEjecutado).Count()
            dto.iNumeroRegistros = EnvioInformacion.Instancia().DatosVersion.Count
            dto.bEstatus = (listVersion.Count > 0)
        End If

        ' Cleared first so the summary list holds exactly the one record for this table.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        ' Copies the local dto into the web proxy's own ConteoTablasDto type, which is the type
        ' EnvioConteoTablas sends.
        Dim dtoConteo As New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto
        dtoConteo.NombreTable = dto.sNombreTabla
        dtoConteo.NumeroRegistros = dto.iNumeroRegistros
        dtoConteo.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        dtoConteo.Estatus = dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(dtoConteo)

        Dim resultado1 As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto)
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            resultado1 = wsEnvio.EnvioConteoTablas()
        End If

        ' The empty message lets listeners clear any progress text.
        RaiseEvent MandaMensaje("")

        ' Always True; the real outcome is carried by ExceptionList and the validation errors.
        Return resultado

    End Function

    Public Function RegresaDto() As BELDETOR.Dto.ConteoTablasDto
        Return dto
    End Function
    Private Function GenerarListadoVersion() As Boolean

        Dim resultado As Boolean = True

        Dim versionDev As New VersionDto

        Try
            ' A fixed version row marked current is upserted before the search, so that row exists
            ' locally when the list is read.
            Dim versionDao As New VersionDao(sqlConnection, sqlTransaction)
            Dim versionDto As New VersionDto
            versionDto.iActual = 1
            versionDto.sOIDVersion = "10.0.0.00"
            versionDto.sDescripcion = "Actualización a version SIAGC Web"
            versionDao.UPDATEINSERT_VERSION(versionDto)
            Dim listadoVersion As List(Of VersionDto) = versionDao.SEARCH_VERSION_SYNC()

            ' Cleared before filling so rows from an earlier run in the same process are not sent
            ' again.
            EnvioInformacion.Instancia.DatosVersion.Clear()


            For Each versionDto1 As VersionDto In listadoVersion

                ' Each local row is copied field by field into the sync type that EnvioVersion
                ' sends.
                Dim versionSync As New VersionDtoSync
                versionSync.sOIDVersion = versionDto1.sOIDVersion
                versionSync.sDescripcion = versionDto1.sDescripcion
                versionSync.dFecha = versionDto1.dFecha
                versionSync.iActual = versionDto1.iActual
                EnvioInformacion.Instancia.DatosVersion.Add(versionSync)

            Next


            Return resultado

        Catch ex As Exception
            ' The error text joins the message, the inner message when there is one, and the stack
            ' trace. Nothing is rethrown, so PerformOperation goes on with whatever DatosVersion
            ' holds at that point.
            Dim strMsgError As String
            If ex.InnerException Is Nothing Then
                strMsgError = "Mensage: " & ex.Message & Environment.NewLine
            Else
                strMsgError = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If
            strMsgError = strMsgError + "StackTrace: " & ex.StackTrace
            ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(strMsgError))
        End Try

    End Function
    Private Function EnviarVersion() As List(Of VersionDtoSync)

        Dim resultado As Boolean = False
        Dim listVersion As New List(Of VersionDtoSync)


        Dim wsEnvio As EnvioInformacion = EnvioInformacion.Instancia
        ' Raised before the web call so listeners can show the message while the request is
        ' running.
        RaiseEvent MandaMensaje("Enviando Información de Versión")

        Try
            listVersion = wsEnvio.EnvioVersion()
            ' A row whose sMensaje is non-empty carries an error reported by the server, and that
            ' text is logged as an exception.
            Dim listaErrores As List(Of VersionDtoSync) = (From VersionDtoSync In listVersion
                        Where VersionDtoSync.sMensaje.Length > 0
                        Select VersionDtoSync).ToList

            For Each versionDto As VersionDtoSync In listaErrores
                ExceptionList.Add(New AbstractException(versionDto.sMensaje))
            Next

            ' Errors recorded by the singleton itself produce one summary validation error that
            ' points the user to the log, not one error per row.
            If wsEnvio.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Versiones, favor de verificar el archivo Log.")
            End If

        Catch ex As Exception
            ' A WebException is turned into a status-specific message, while any other exception
            ' uses its own message. In both cases listVersion stays the empty list it started as.
            If TypeOf ex Is WebException Then
                ObtieneError(ex)
            Else
                AddValidationError(ex.Message)
            End If
        End Try

        Return listVersion

    End Function

    Private Function ActualizaStatusEnvioVersion(ByVal listVersion As List(Of VersionDtoSync)) As Boolean


        Dim resultado As Boolean = True
        Dim versionDao As New VersionDao(sqlConnection, sqlTransaction)

        ' Rows the server executed are marked locally through UPDATE_VERSION_SYNC; for the other
        ' rows, the server's message is logged instead.
        For Each itemVersion As VersionDtoSync In listVersion
            If itemVersion.bEjecutado Then
                ' Each update has its own Try, so a failed update is logged and the remaining rows
                ' are still processed.
                Try
                    versionDao.UPDATE_VERSION_SYNC(ConvertToVersionDto(itemVersion))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try

            Else
                ExceptionList.Add(New AbstractException(itemVersion.sMensaje))
            End If
        Next

        Return resultado

    End Function

    ''' <summary>
    ''' Maps a row returned by the server back to the local VersionDto that the DAO update expects.
    ''' </summary>
    Private Function ConvertToVersionDto(ByVal dtows As VersionDtoSync) As VersionDto
        Dim dto As New VersionDto
        dto.sOIDVersion = dtows.sOIDVersion
        dto.sDescripcion = dtows.sDescripcion
        dto.dFecha = dtows.dFecha.Value
        dto.iActual = dtows.iActual
        Return dto

    End Function

    Private Sub ObtieneError(ByVal exWeb As WebException)

        ' Adds one Spanish validation message for each WebExceptionStatus listed here; a status
        ' not listed adds nothing, and the failure then shows no validation error.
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
