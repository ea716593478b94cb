' Builds a list of subdelegation records, sends it to the central sync service and then reports a
' row-count result for the table. PerformOperation drives the flow: GenerarListadoSubdelegaciones
' reads rows through SubdelegacionDao and copies them into the shared EnvioInformacion.Instancia
' singleton, EnviarSubdelegaciones posts that list, and the outcome updates the caller's
' ConteoTablasDto before it is sent with EnvioConteoTablas. The singleton's lists, progress bar
' and URL are shared state that each step sets or clears before use. Failures are not thrown; they
' are gathered in ExceptionList or as validation errors.
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto.BDSIAGSync
Imports BELDETOR.Command
Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports System.Net
Imports IxdeVio
Imports IxdeVio.Web.Service

Public Class DataSyncSubdelegacionesCmd : Inherits AbstractCmd

    Dim strServer As String
    Private prgBarSync As System.Windows.Forms.ProgressBar
    Private lblMsgAvance As System.Windows.Forms.Label
    ''' <summary>
    ''' Count record supplied by the caller; PerformOperation writes the central count and status
    ''' into this same instance, which RegresaDto later returns.
    ''' </summary>
    Private dto As ConteoTablasDto

    Public Delegate Sub Mensaje(mensaje As String)

    ''' <summary>
    ''' Raised with a progress text before the subdelegations are sent and with an empty string when
    ''' the operation finishes.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

    Sub New(AddressServBELDETORSync As String, barra As System.Windows.Forms.ProgressBar, ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        MyBase.bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncSubdelegacionesCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    Protected Overrides Function PerformOperation() As Boolean

        ' Set to True up front and never changed, so a failed listing or send does not show in the
        ' return value, only in ExceptionList and the validation errors.
        PerformOperation = True

        ' The proxy is a shared singleton, so its progress bar and server URL are assigned here,
        ' before any send call, on every run.
        With Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia
            .PrgBarSync = prgBarSync
            .UrlServer = strServer
            Dim bListado As Boolean = GenerarListadoSubdelegaciones()

            ' Sending is skipped when the listing failed or found no rows; the dto then keeps
            ' whatever central count and status it already had, yet its count is still sent below.
            If bListado AndAlso Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosSubdelegaciones.Count > 0 Then
                Dim listaSub As List(Of BDSIAGSync.SubdelegacionesDtoSync) = EnviarSubdelegaciones()

                ' The central count is the number of rows the service accepted.
                If listaSub IsNot Nothing Then
                    ' Only rows the service marked as executed are counted. For example, 5 rows
                    ' returned with 3 having bEjecutado True gives a central count of 3, and
                    ' bEstatus becomes True even though 2 rows were not applied.
                    dto.iNumeroRegistrosCentral = listaSub.Where(Function(lis) lis.bEjecutado).Count()
                    dto.bEstatus = True
                End If


            End If

            ' Cleared so the count list holds only this table's entry, not counts left over from
            ' earlier commands that used the singleton.
            Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()

            Dim cctd As New wsBeldetorSyncSmartClient.ConteoTablasDto

            cctd.NombreTable = dto.sNombreTabla
            cctd.NumeroRegistros = dto.iNumeroRegistros
            cctd.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
            cctd.Estatus = dto.bEstatus
            Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(cctd)

            ' Always true here, because exactly one entry was just added.
            If Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
                Dim eConteo As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto)
                eConteo = .EnvioConteoTablas()
            End If
        End With

        RaiseEvent MandaMensaje("")

    End Function

    Public Function RegresaDto() As ConteoTablasDto
        Return dto
    End Function

    ''' <summary>
    ''' Returns True once every row has been copied. On an exception, Exit Function leaves the
    ''' implicit Boolean default False, so PerformOperation skips the send. Uses the connection and
    ''' transaction inherited from AbstractCmd.
    ''' </summary>
    Private Function GenerarListadoSubdelegaciones() As Boolean

        Dim bResultado As Boolean = True
        Dim cercDao As SubdelegacionDao
        Dim listaSubdelegaciones As List(Of SubdelegacionDto)
        Try

            cercDao = New SubdelegacionDao(sqlConnection, sqlTransaction)
            listaSubdelegaciones = cercDao.ObtenerSubdelegacionSync()

            ' Emptied first so rows from a previous run are not sent again together with this
            ' run's rows.
            Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosSubdelegaciones.Clear()
            Dim sDto As BDSIAGSync.SubdelegacionesDtoSync
            For Each subDto As SubdelegacionDto In listaSubdelegaciones
                sDto = New BDSIAGSync.SubdelegacionesDtoSync()

                sDto.CveDelegacion = subDto.sCveDelegacion
                sDto.CveSubdelegacion = subDto.sCveSubdelegacion
                sDto.Descripcion = subDto.sDescripcion
                sDto.Calle = subDto.sCalle

                sDto.NumeroExterior = subDto.sNumeroExterior
                sDto.NumeroInterior = subDto.sNumeroInterior
                sDto.CodigoPostal = subDto.sCodigoPostal
                sDto.Colonia = subDto.sColonia
                sDto.Ciudad = subDto.sCiudad
                Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosSubdelegaciones.Add(sDto)
            Next

            Return bResultado

        Catch ex As Exception

            Dim sError As String

            ' The message has the form "Mensage: outer | inner" when there is an inner exception,
            ' followed by the stack trace on the next line.
            If ex.InnerException Is Nothing Then
                sError = "Mensage: " + ex.Message + Environment.NewLine
            Else
                sError = "Mensage: " + ex.Message + " | " + ex.InnerException.Message + Environment.NewLine
            End If

            sError += "StackTrace: " + ex.StackTrace

            ExceptionList.Add(New AbstractException(sError))

            Exit Function
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Returns the service's per-row response list, or Nothing when the call or the filtering of
    ''' its results fails.
    ''' </summary>
    Private Function EnviarSubdelegaciones() As List(Of BDSIAGSync.SubdelegacionesDtoSync)

        Dim listaIE As New List(Of BDSIAGSync.SubdelegacionesDtoSync)
        With Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia
            RaiseEvent MandaMensaje("Enviando Información de Subdelegaciones")

            Dim result As List(Of BDSIAGSync.SubdelegacionesDtoSync)
            Try
                listaIE = .EnvioSubdelegaciones()

                ' A non-empty sMensaje marks a row the service reported as failed, and each such
                ' message becomes its own exception entry. A row whose sMensaje is Nothing makes
                ' Length throw, which lands in the Catch and discards the whole list.
                result = (From lis In listaIE
                          Where lis.sMensaje.Length > 0
                          Select lis).ToList()

                For Each lisDto In result
                    ExceptionList.Add(New AbstractException(lisDto.sMensaje))
                Next

            Catch ex As Exception
                ' Network failures are turned into readable messages by status, while any other
                ' exception keeps only its own message.
                Dim exWeb As WebException = TryCast(ex, WebException)
                If exWeb IsNot Nothing Then
                    ObtieneError(exWeb)
                Else
                    ExceptionList.Add(New AbstractException(ex.Message))
                End If
                listaIE = Nothing
            End Try

            ' If the call fails, Nothing is returned.
            Return listaIE
        End With

    End Function

    ''' <summary>
    ''' Maps each listed WebExceptionStatus to a Spanish validation message. A status not named in
    ''' the Select adds nothing, so that failure leaves no message.
    ''' </summary>
    Private Sub ObtieneError(exWeb As WebException)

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
