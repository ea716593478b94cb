Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports System.Net
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BELDETOR.Dto
Imports BELDETOR.Dao
Imports BELDETOR.Dao.DataSync
''' <summary>
''' Wraps one call to ConteoTablasDao.READ_TABLAS_CONTEO_ENV as an AbstractCmd and keeps the DAO's
''' Boolean answer in actualizado, which ObtenerConteoTablas returns after the command runs.
''' </summary>
Public Class DataSyncUpdateTablasCmd : Inherits AbstractCmd
    Private strServer As String
    Private prgBarSync As ProgressBar
    Private dto As ConteoTablasDto
    Private estatus As Integer
#Region "Atributs"
    Private actualizado As Boolean
#End Region

#Region "Property"

#End Region

    Public Delegate Sub Mensaje(ByVal mensaje As String)

    Public Event MandaMensaje As Mensaje

    ''' <summary>
    ''' Stores the server address, progress bar, dto and estatus, but only dto is passed on, to the
    ''' DAO in PerformOperation. actualizado starts False, so ObtenerConteoTablas reports False
    ''' until a run succeeds. bIsEncrypted is not declared in this class and is set to True for
    ''' every instance.
    ''' </summary>
    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As ConteoTablasDto, ByVal estatus As Integer)
        Me.estatus = estatus
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        actualizado = False
        Me.dto = dto
        bIsEncrypted = True

    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncUpdateTablasCmd"
    End Function

    ''' <summary>
    ''' Returns False, so the command declares itself non-transactional, yet the DAO is still built
    ''' with the sqlConnection and sqlTransaction values it sees.
    ''' </summary>
    Protected Overrides Function IsTransactional() As Boolean

        Return False
    End Function

    ''' <summary>
    ''' Performs no input checks, so dto reaches the DAO exactly as given to the constructor.
    ''' </summary>
    Protected Overrides Function IsValidInput() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' Returns True once the DAO call finishes without throwing, whatever the DAO answered. On an
    ''' exception the Catch has no Return, so Visual Basic yields the Boolean default False, and the
    ''' failure is recorded in ExceptionList instead of being rethrown.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim success As Boolean = True
        Try
            Dim obj As New ConteoTablasDao(sqlConnection, sqlTransaction)

            ' The DAO's answer is kept only here. The Boolean this method returns shows only
            ' whether an exception occurred.
            actualizado = obj.READ_TABLAS_CONTEO_ENV(dto)
            Return success
        Catch ex As Exception

            Dim result As String

            ' Builds one text from the message, then the inner exception's message after " | "
            ' when there is one, then the stack trace. For example, messages A and B give
            ' "Mensage: A | B", a newline, and then "StackTrace: ...".
            If ex.InnerException Is Nothing Then
                result = "Mensage: " & ex.Message & System.Environment.NewLine
            Else
                result = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & System.Environment.NewLine
            End If
            result = result + "StackTrace: " & ex.StackTrace
            ExceptionList.Add(New AbstractException(result))

        End Try

    End Function

    ''' <summary>
    ''' Meaningful only after the command has executed. Before any successful run it returns False.
    ''' </summary>
    Public Function ObtenerConteoTablas() As Boolean
        Return actualizado
    End Function

    ''' <summary>
    ''' Translates a WebException status into one Spanish validation error through
    ''' AddValidationError. Statuses not listed add nothing, and Success still adds a message.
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
