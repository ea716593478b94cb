' Syncs justification records with the central server and writes the results back locally. Pending
' rows are read through JustificacionDao and copied into JustificacionDtoSync rows on the shared
' EnvioInformacion.Instancia. They are then sent, and each row the server marks as executed is
' written back through the same DAO. PerformOperation sets the shared sender's URL and progress
' bar, builds the list, and sends and updates only when the list is non-empty. It fills the
' ConteoTablasDto from the results and always reports one table-count row. Server row messages and
' database errors collect in ExceptionList, while web transport failures become Spanish validation
' messages through ObtieneError.
Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dao
Imports System.Data.SqlClient
Imports BELDETOR.Dto
Imports System.Net
Imports BELDETOR.Dto.BDSIAGSync
Imports IxdeVio.Web.Service
Imports IxdeVio.Web.Service.Proxy.Sincronizacion



Public Class DataSyncJustificacionesCmd
    Inherits AbstractCmd

   

    Private strServer As String
    Private prgBarSync As System.Windows.Forms.ProgressBar
    Private lblMsgAvance As System.Windows.Forms.Label
    ''' <summary>
    ''' Supplied by the caller, updated in place by PerformOperation and returned by RegresaDto.
    ''' </summary>
    Private dto As ConteoTablasDto

    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As System.Windows.Forms.ProgressBar, ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        Me.bIsEncrypted = True
    End Sub
    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function
    Protected Overrides Function GetName() As String
        Return "DataSyncJustificacionesCmd"
    End Function
    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function
    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Returns True on every path; results are read from the dto, ExceptionList and validation
    ''' errors. Reading and writing back both use the inherited sqlConnection and sqlTransaction.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean

        Dim resp As Boolean = True
        Dim envio As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia
        envio.PrgBarSync = prgBarSync
        envio.UrlServer = strServer
        ' A failed read can leave partly built rows on the shared list, so it is emptied here, and
        ' the Count check below then skips the send.
        If Not GenerarListadoJustificacion() Then
            EnvioInformacion.Instancia.DatosJustificacion.Clear()
        End If
        Dim r_Justificacion As List(Of JustificacionDtoSync)
        If EnvioInformacion.Instancia.DatosJustificacion.Count > 0 Then
            r_Justificacion = EnviarJustificacion()
            ' Runs before counting, so every returned row is either written back locally or has
            ' its message logged.
            ActualizaStatusEnvioJustificacion(r_Justificacion)
            ' The central count is the number of rows the server accepted.
            dto.iNumeroRegistrosCentral = r_Justificacion.Where(Function(lis) lis.bEjecutado).Count()
            ' Example: five rows returned, four executed, give a central count of 4 and status
            ' True. A failed send returns an empty list, giving count 0 and status False; here
            ' status depends on rows coming back, not on the send not throwing.
            dto.bEstatus = (r_Justificacion.Count > 0)

        End If
        ' Only this command's row is placed on the shared count list before EnvioConteoTablas, so
        ' each table is reported on its own.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim tmp As New wsBeldetorSyncSmartClient.ConteoTablasDto
        tmp.NombreTable = dto.sNombreTabla
        tmp.NumeroRegistros = dto.iNumeroRegistros
        tmp.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        tmp.Estatus = dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(tmp)
        Dim r_conteToltablas As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto)
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            r_conteToltablas = envio.EnvioConteoTablas()
        End If
        ' An empty message tells listeners the send step has ended.
        RaiseEvent MandaMensaje("")
            Return resp
    End Function
    ''' <summary>
    ''' Este método es usado para recuperar
    ''' la respuesta del comando, en este caso devuelve el
    ''' el número de registros procesados
    ''' </summary>
    ''' <returns>ConteoTablasDto</returns>
    Public Function RegresaDto() As ConteoTablasDto

        Return dto

    End Function

#Region "ENVIO JUSTIFICACION"


    ''' <summary>
    ''' Reads pending justifications and copies sMesIngreso, sCURPNino, dFecha and sObservaciones
    ''' into sync rows. The shared list is cleared only after the DAO call returns, so a query
    ''' failure leaves older contents that PerformOperation then clears. On exception it logs the
    ''' message chain and stack trace and returns the default False.
    ''' </summary>
    Private Function GenerarListadoJustificacion() As Boolean
        Dim resp As Boolean = True

        Try
           
            Dim daoSync As New JustificacionDao(sqlConnection, sqlTransaction)
            Dim listDatosJustificacion = daoSync.SEARCH_JUSTIFICACION_SYNC()
            EnvioInformacion.Instancia.DatosJustificacion.Clear() 'Limpiamos arreglo de Justificaciones
            For Each dto As JustificacionDto In listDatosJustificacion
                Dim tmp As New JustificacionDtoSync
                tmp.sMesIngreso = dto.sMesIngreso
                tmp.sCURPNino = dto.sCURPNino
                tmp.dFecha = dto.dFecha
                tmp.sObservaciones = dto.sObservaciones
                EnvioInformacion.Instancia.DatosJustificacion.Add(tmp)
            Next
            Return resp
        Catch ex As Exception
            
            Dim msg As String
            If ex.InnerException Is Nothing Then
                msg = "Mensage: " & ex.Message & Environment.NewLine
            Else
                msg = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & System.Environment.NewLine
            End If
            msg = msg + "StackTrace: " & ex.StackTrace
            ExceptionList.Add(New AbstractException(msg))

        End Try
    End Function

    ''' <summary>
    ''' Sends the shared list and returns the server's per-row results, or the initial empty list
    ''' when the call throws.
    ''' </summary>
    Private Function EnviarJustificacion() As List(Of JustificacionDtoSync)

        Dim listJustificacion = New List(Of JustificacionDtoSync)
        Dim obj As IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Justificacion")
        Try

            listJustificacion = obj.EnvioJustificacion
            ' Each row with a non-empty sMensaje is added to ExceptionList as its own exception.
            Dim liJustificacionEx = listJustificacion.Where(Function(lis) lis.sMensaje.Length > 0).[Select](Function(lis) lis).ToList()
            'Agregando las excepciones de los registros que no se sincronizaron
            For Each item As JustificacionDtoSync In liJustificacionEx
                ExceptionList.Add(New AbstractException(item.sMensaje))
            Next
            ' When the shared sender's GetListExceptionSinc list has any entry, a single summary
            ' validation error is added that points the user to the log file.
            If obj.GetListExceptionSinc.Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Justificaciones, favor de verificar el archivo Log.")
            End If
        Catch ex As Exception

            Dim exWeb As WebException = TryCast(ex, WebException)
            If exWeb IsNot Nothing Then
                ObtieneError(exWeb)
            Else
                ExceptionList.Add(New AbstractException(ex.Message))
            End If

        End Try
        Return listJustificacion
    End Function

    ''' <summary>
    ''' Writes back each executed row through UPDATE_JUSTIFICACION_SYNC after converting it with
    ''' ConvertToJustificacionDto. A failing update is logged, and the loop goes on to the next row.
    ''' For rows not executed, the server's message is logged instead. Always returns True, and an
    ''' empty list does nothing.
    ''' </summary>
    Private Function ActualizaStatusEnvioJustificacion(ByVal listJustificacion As List(Of JustificacionDtoSync)) As Boolean
        Dim resp As Boolean = True
        Dim daoSync As New JustificacionDao(sqlConnection, sqlTransaction)

        For Each dto As JustificacionDtoSync In listJustificacion

            If dto.bEjecutado Then

                Try

                    daoSync.UPDATE_JUSTIFICACION_SYNC(ConvertToJustificacionDto(dto))

                Catch ex As Exception

                    ExceptionList.Add(New AbstractException(ex.Message))

                End Try

            Else

                ExceptionList.Add(New AbstractException(dto.sMensaje))

            End If

        Next
        Return resp
    End Function

    ''' <summary>
    ''' Copies the same four fields GenerarListadoJustificacion sent; the server-side fields
    ''' bEjecutado and sMensaje are not carried over.
    ''' </summary>
    Private Function ConvertToJustificacionDto(ByVal dtows As JustificacionDtoSync) As JustificacionDto
        Dim objt As New JustificacionDto
        objt.sMesIngreso = dtows.sMesIngreso
        objt.sCURPNino = dtows.sCURPNino
        objt.dFecha = dtows.dFecha
        objt.sObservaciones = dtows.sObservaciones
        Return objt
    End Function

    ''' <summary>
    ''' Maps a WebException status to a Spanish validation message through AddValidationError;
    ''' statuses not listed here add nothing.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As WebException)

        Select Case exWeb.Status
            Case WebExceptionStatus.ConnectFailure
                AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
                Exit Select

            Case WebExceptionStatus.ConnectionClosed
                AddValidationError("La conexión se ha cerrado prematuramente.")
                Exit Select
            Case WebExceptionStatus.KeepAliveFailure
                AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
                Exit Select
            Case WebExceptionStatus.MessageLengthLimitExceeded
                AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
                Exit Select
            Case WebExceptionStatus.NameResolutionFailure
                AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
                Exit Select

            Case WebExceptionStatus.Pending
                AddValidationError("Está pendiente una solicitud asincrónica interna.")
                Exit Select
            Case WebExceptionStatus.PipelineFailure
                AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
                Exit Select
            Case WebExceptionStatus.ProtocolError
                AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
                Exit Select
            Case WebExceptionStatus.ProxyNameResolutionFailure
                AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
                Exit Select

            Case WebExceptionStatus.ReceiveFailure
                AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
                Exit Select
            Case WebExceptionStatus.RequestCanceled
                AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
                Exit Select

            Case WebExceptionStatus.SecureChannelFailure
                AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
                Exit Select

            Case WebExceptionStatus.SendFailure
                AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
                Exit Select

            Case WebExceptionStatus.ServerProtocolViolation
                AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
                Exit Select
            Case WebExceptionStatus.Success
                AddValidationError("No se ha encontrado ningún error.")
                Exit Select

            Case WebExceptionStatus.Timeout
                AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
                Exit Select
            Case WebExceptionStatus.TrustFailure
                AddValidationError("No se ha podido validar un certificado del servidor.")
                Exit Select
            Case WebExceptionStatus.UnknownError
                AddValidationError("Se ha producido una excepción de tipo desconocido. ")
                Exit Select
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Listeners subscribe to MandaMensaje to receive progress text during the send.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)

    Public Event MandaMensaje As Mensaje

End Class
