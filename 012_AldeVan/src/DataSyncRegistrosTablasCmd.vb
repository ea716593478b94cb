' Counts the records of each sync table locally, sends those counts to the sync web service, and
' keeps the counts the service sends back. PerformOperation first has GenerarListaConteoTablasUpdt
' read the counts through ConteoTablasDao for the given status and load them into the shared
' EnvioInformacion singleton's DatosConteoTablas. It then calls the singleton's EnvioConteoTablas
' and turns the reply into local DTOs through CopiaListaConteoTablas. Callers read the result with
' ObtenerConteoTablas after the command has run. Web failures become Spanish validation messages
' through ObtieneError, and other failures go to ExceptionList.
Imports BELDETOR.Command
Imports BELDETOR.Dto
Imports BELDETOR.Dao.DataSync
Imports BELDETOR.Framework.Common
Imports BELDETOR.Framework.Exceptions

Imports System.Net
Imports System.Windows.Forms


Imports IxdeVio.Web.Service.Proxy
Imports IxdeVio.Web.Service
Public Class DataSyncRegistrosTablasCmd
    Inherits AbstractCmd

    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Holds the counts returned by the service. It is Nothing until a run with at least one local
    ''' count succeeds, so ObtenerConteoTablas can return Nothing.
    ''' </summary>
    Private listConteoTablas As List(Of ConteoTablasDto)
    ''' <summary>
    ''' Status value passed unchanged to READ_TABLAS_CONTEO to select which table counts are read.
    ''' </summary>
    Private estatus As Integer

    Public Delegate Sub Mensaje(ByVal mensaje As String)

    Public Event MandaMensaje As Mensaje

    ''' <summary>
    ''' Only stores its arguments, and no database or network work happens until PerformOperation.
    ''' The address later becomes the singleton's UrlServer and the progress bar its PrgBarSync.
    ''' </summary>
    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal msgAvance As Label, ByVal estatus As Integer)
        Me.estatus = estatus
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        lblMsgAvance = msgAvance
        bIsEncrypted = True
    End Sub


    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncRegistrosTablasCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    Protected Overrides Function PerformOperation() As Boolean
        Dim bExito As Boolean = True
        ' EnvioInformacion is one shared instance, so setting its progress bar and URL here
        ' replaces whatever an earlier caller set.
        Dim sinc As Sincronizacion.EnvioInformacion = Sincronizacion.EnvioInformacion.Instancia

        sinc.PrgBarSync = prgBarSync
        sinc.UrlServer = strServer

        ' The local counts must be in the singleton before the service call. If reading them
        ' failed, the command stops here with the error already recorded in ExceptionList.
        If Not GenerarListaConteoTablasUpdt() Then
            Return False
        End If
        Try
            ' With no local rows the service is not called and listConteoTablas keeps its earlier
            ' value. For example, three counted tables give three entries here and one service
            ' call.
            If Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
                Dim listConteoTablasDataSync As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto) = sinc.EnvioConteoTablas()
                'Se usa para obtener los conteos distintos de base de datos remota y central en sincronización de catálogos
                Me.listConteoTablas = CopiaListaConteoTablas(listConteoTablasDataSync)
            End If

        Catch ex As Exception
            bExito = False
            ' A WebException is singled out so that its Status can be mapped to a readable
            ' message. Any other exception keeps only its Message.
            Dim exWeb As WebException = TryCast(ex, WebException)
            If exWeb IsNot Nothing Then
                ObtieneError(exWeb)
            Else
                ExceptionList.Add(New AbstractException(ex.Message))
            End If
        End Try
        Return bExito
    End Function

#Region "Metodos Publicos"
    ''' <summary>
    ''' Returns the list stored by the last successful service call on this instance, or Nothing if
    ''' there has been none.
    ''' </summary>
    Public Function ObtenerConteoTablas() As List(Of ConteoTablasDto)
        Return listConteoTablas
    End Function
#End Region

#Region "Manejo de Exceptiones"
    ''' <summary>
    ''' Each listed WebExceptionStatus adds one fixed Spanish validation message. A status that is
    ''' not listed falls to Case Else and adds no message, yet PerformOperation still returns False.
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
            Case Else
                Exit Select
        End Select
    End Sub
#End Region

#Region "Métodos privados"

    ''' <summary>
    ''' Copia la lista de conteos recibida del servicio a una lista de Dto
    ''' </summary>
    Private Function CopiaListaConteoTablas(ByVal listawsConteoTablas As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto)) As List(Of ConteoTablasDto)
        ' Copies each field from the service DTO back to the local DTO, the reverse of the mapping
        ' in GenerarListaConteoTablasUpdt. An empty input gives an empty list.
        Dim listaDtoConteoTablas As List(Of ConteoTablasDto) = New List(Of ConteoTablasDto)

        For Each conteoWs As wsBeldetorSyncSmartClient.ConteoTablasDto In listawsConteoTablas
            Dim conteo As ConteoTablasDto = New ConteoTablasDto
            conteo.sNombreTabla = conteoWs.NombreTable
            conteo.iNumeroRegistros = conteoWs.NumeroRegistros
            conteo.iNumeroRegistrosCentral = conteoWs.NumeroRegistrosCentral
            conteo.bEstatus = conteoWs.Estatus
            listaDtoConteoTablas.Add(conteo)
        Next

        Return listaDtoConteoTablas
    End Function


    ''' <summary>
    ''' Genera arreglo que cuenta los registros a sincronizar de la central y los genera en los nodos
    ''' </summary>
    Private Function GenerarListaConteoTablasUpdt() As Boolean
        Dim bExito As Boolean = True
        Dim conteoTablas As ConteoTablasDao
        Dim listaConteoTablas As New List(Of ConteoTablasDto)
        Try
            ' Uses the connection and transaction inherited from AbstractCmd, while
            ' IsTransactional reports False for this command.
            conteoTablas = New ConteoTablasDao(Me.sqlConnection, Me.sqlTransaction)
            listaConteoTablas = conteoTablas.READ_TABLAS_CONTEO(estatus)
            ' Cleared before filling, so repeated runs on the shared singleton do not add to the
            ' counts of earlier runs.
            Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()
            For Each dtoConteoTablas As ConteoTablasDto In listaConteoTablas
                Dim conteoDtoWs As New wsBeldetorSyncSmartClient.ConteoTablasDto

                ' Copies the local count, the central count and the status flag as read, so the
                ' service gets both counts for each table.
                conteoDtoWs.NombreTable = dtoConteoTablas.sNombreTabla
                conteoDtoWs.NumeroRegistros = dtoConteoTablas.iNumeroRegistros
                conteoDtoWs.NumeroRegistrosCentral = dtoConteoTablas.iNumeroRegistrosCentral
                conteoDtoWs.Estatus = dtoConteoTablas.bEstatus

                Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(conteoDtoWs)
            Next

            Return bExito

        Catch ex As Exception
            ' Builds one message from the exception text, the inner exception text when there is
            ' one, and the stack trace. No Return runs on this path, so the function yields False,
            ' its default value, and PerformOperation treats that as failure.
            Dim mensageError As String
            If ex.InnerException Is Nothing Then
                mensageError = "Mensage: " + ex.Message + Environment.NewLine
            Else
                mensageError = "Mensage: " + ex.Message + " | " + ex.InnerException.Message + Environment.NewLine
            End If
            mensageError = mensageError + "StackTrace: " + ex.StackTrace
            ExceptionList.Add(New AbstractException(mensageError))
        End Try
    End Function

#End Region
End Class
