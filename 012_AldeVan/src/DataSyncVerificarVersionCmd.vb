Imports BELDETOR.Command
Imports BELDETOR.Dto
Imports BELDETOR.Dao
Imports BELDETOR.Framework.Exceptions


''' <summary>
''' Asks the local database, through VersionDao, whether it has the version this tool requires. The
''' result is read with RegresaEstatus.
''' </summary>
Public Class DataSyncVerificarVersionCmd
    Inherits AbstractCmd

    Dim strServer As String
    Dim prgBarSync As ProgressBar
    Dim lblMsgAvance As Label
    Private estatus As Integer

    ''' <summary>
    ''' Progress text for the caller's display. An empty string is raised when the check ends.
    ''' </summary>
    Public Delegate Sub Mensaje(mensaje As String)
    Public Event MandaMensaje As Mensaje

    Public Sub New()
        MyBase.New()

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
        Return "DataSyncVerificarVersionCmd"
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
    ''' Verifica la versión de la base de datos
    ''' </summary>
    ''' <returns>Siempre regresa verdadero</returns>
    Protected Overrides Function PerformOperation() As Boolean
        Dim bResult As Boolean = True
        ' Reset so that a failed check leaves 0 rather than the result of a previous run.
        estatus = 0

        Dim daoVersion As VersionDao
        Dim dto As New VersionDto

        ' These values describe the version the local database must have. Changing sOIDVersion
        ' changes which databases pass the check.
        dto.iActual = 1
        dto.sOIDVersion = "11.0.0.00"
        dto.sDescripcion = "Actualización a version SIAGC Web"

        Try
            daoVersion = New VersionDao(MyBase.sqlConnection, MyBase.sqlTransaction)
            ' The meaning of the returned number is decided by VERIFICA_VERSION_SYNC. This command
            ' only stores it.
            estatus = daoVersion.VERIFICA_VERSION_SYNC(dto)

        Catch ex As Exception
            ' The failure is logged and not rethrown, so estatus stays 0 and the command still
            ' returns True.
            Dim sMsg As String
            If ex.InnerException Is Nothing Then
                sMsg = "Mensage: " & ex.Message & Environment.NewLine
            Else
                sMsg = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If
            sMsg = sMsg & "StackTrace: " & ex.StackTrace
            MyBase.ExceptionList.Add(New AbstractException(sMsg))
        End Try

        RaiseEvent MandaMensaje("")
        ' Always True. Callers must check ExceptionList and RegresaEstatus to know the outcome.
        Return bResult

    End Function

    ''' <summary>
    ''' Regresa el estatus
    ''' </summary>
    Public Function RegresaEstatus() As Integer
        Return estatus
    End Function

    ''' <summary>
    ''' The same status-to-message mapping as the room sync command. A status not listed adds no
    ''' error.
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
