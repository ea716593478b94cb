' Uploads pending local vaccination-card rows to the central sync service and reports how many the
' server accepted. PerformOperation runs the steps in a fixed order.
' GenerarListadoCartillaVacunacion reads pending rows through the DAO and stages them on the
' shared EnvioInformacion singleton. EnviarCartillaVacunacion sends them and returns the server's
' per-row results, and ActualizaStatusEnvioCartillaVacunacion marks the accepted rows locally. The
' caller's ConteoTablasDto is then filled and sent as the table-count record. Failures are not
' thrown: they go to the base class's ExceptionList or become validation errors, with ObtieneError
' turning network failures into Spanish messages.
Option Strict On
Option Explicit On
Option Infer On

Imports BELDETOR.Framework
Imports BELDETOR.Command
Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports BELDETOR.DAAB
Imports System.Windows.Forms
Imports IxdeVio.Web.Service.Proxy
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports System.Net
Imports System.ServiceProcess
Imports BELDETOR.Framework.Helpers
Imports BELDETOR.Dto.BDSIAGSync
Imports System.Linq

Public Class DataSyncCartillaVacunacionCmd
    Inherits AbstractCmd

    ''' <summary>
    ''' Address of the sync service, copied onto the shared proxy's UrlServer at the start of each
    ''' run.
    ''' </summary>
    Private strServer As String
    ''' <summary>
    ''' Handed to the proxy as PrgBarSync so the proxy can drive it during the upload.
    ''' </summary>
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' Caller-owned count record: PerformOperation writes the central count and status into it, and
    ''' RegresaDto hands back this same object.
    ''' </summary>
    Private dto As ConteoTablasDto

    Public Delegate Sub Mensaje(ByVal mensaje As String)
    ''' <summary>
    ''' Raised with status text for listeners: a sending notice before the upload and an empty
    ''' string when the run ends.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

    Public Sub New(ByVal AddressServBELDETORSync As String,
                    ByVal barra As ProgressBar,
                    ByVal dto As ConteoTablasDto)
        Me.strServer = AddressServBELDETORSync
        Me.prgBarSync = barra
        Me.dto = dto
        Me.bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncCartillaVacunacionCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    Protected Overrides Function PerformOperation() As Boolean

        Dim result As Boolean = True

        ' The proxy is a process-wide singleton, so its lists and settings are shared with other
        ' sync commands; this is why each step clears the list it fills before using it.
        Dim proxySync As EnvioInformacion = EnvioInformacion.Instancia

        proxySync.PrgBarSync = prgBarSync
        proxySync.UrlServer = strServer

        ' The return value is ignored. If reading fails, the error is logged and the staged list
        ' may be empty, in which case the send below is skipped.
        GenerarListadoCartillaVacunacion()

        Dim listCartillaVacunacion As List(Of CartillaVacunacionDtoSync)

        ' When nothing is pending, dto keeps the central count and status the caller supplied, and
        ' only the table-count record is sent.
        If EnvioInformacion.Instancia.DatosCartillaVacunacion.Count > 0 Then
            listCartillaVacunacion = EnviarCartillaVacunacion()
            ActualizaStatusEnvioCartillaVacunacion(listCartillaVacunacion)
            ' The central count is the number of rows the server accepted.
            dto.iNumeroRegistrosCentral = listCartillaVacunacion.Where(Function(lis) lis.bEjecutado).Count()
            ' Example: the server returns 5 results, 3 with bEjecutado, giving a central count of
            ' 3 and bEstatus True. If the send throws a WebException, the list is empty, giving a
            ' count of 0 and status False.
            dto.bEstatus = (listCartillaVacunacion.Count > 0)
        End If

        ' Cleared so the count upload below carries only this table's record and none left by
        ' earlier commands.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()

        ' Copies the local count record field by field into the web-service contract type that
        ' EnvioConteoTablas sends.
        Dim dtoWs As New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto
        dtoWs.NombreTable = dto.sNombreTabla
        dtoWs.NumeroRegistros = dto.iNumeroRegistros
        dtoWs.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        dtoWs.Estatus = dto.bEstatus

        EnvioInformacion.Instancia.DatosConteoTablas.Add(dtoWs)

        Dim lisTbl As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto)

        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            lisTbl = proxySync.EnvioConteoTablas()
        End If

        RaiseEvent MandaMensaje("")

        Return result
    End Function

    Public Function RegresaDto() As BELDETOR.Dto.ConteoTablasDto

        Return dto

    End Function


    ''' <summary>
    ''' Reads the rows the DAO reports as pending and maps each into a CartillaVacunacionDtoSync on
    ''' the shared proxy list, staged for the argument-less EnvioCartillaVacunacion call. The
    ''' nullable date and key fields are read with .Value. A row missing any of them throws
    ''' InvalidOperationException, which the catch records with message, inner message and stack
    ''' trace. Rows added before the failing one stay staged.
    ''' </summary>
    Private Function GenerarListadoCartillaVacunacion() As Boolean
        Dim result As Boolean = True
        Dim cartillaVacunacion As New CartillaVacunacionDto

        Try
            Dim oCartillaVacunacionDao As New CartillaVacunacionDao(sqlConnection, sqlTransaction)
            Dim listCartillaVacunacion As List(Of BELDETOR.Dto.CartillaVacunacionDto) = oCartillaVacunacionDao.SEARCH_CARTILLA_VACUNACION_SYNC()

            ' Empties whatever an earlier run left in the shared list, so only rows from this
            ' query are sent.
            EnvioInformacion.Instancia.DatosCartillaVacunacion.Clear()

            For Each cartillaVacunacion In listCartillaVacunacion

                Dim cartillaVacunacionDtoSync As New CartillaVacunacionDtoSync

                cartillaVacunacionDtoSync.CURPNino = cartillaVacunacion.sCURPNino
                cartillaVacunacionDtoSync.CveVacuna = cartillaVacunacion.sCveVacuna
                cartillaVacunacionDtoSync.CveDosis = cartillaVacunacion.sCveDosis
                cartillaVacunacionDtoSync.FechProg = cartillaVacunacion.dFechaProg.Value
                cartillaVacunacionDtoSync.FechAplic = cartillaVacunacion.dFechaAplic.Value
                cartillaVacunacionDtoSync.Observaciones = cartillaVacunacion.sObservaciones
                cartillaVacunacionDtoSync.CveEsquemaVacunacion = cartillaVacunacion.iCveEsquemaVacunacion.Value
                cartillaVacunacionDtoSync.CveTipoAplicacionDosis = cartillaVacunacion.iCveTipoAplicacionDosis.Value
                cartillaVacunacionDtoSync.bReprogramada = cartillaVacunacion.bReprogramada

                EnvioInformacion.Instancia.DatosCartillaVacunacion.Add(cartillaVacunacionDtoSync)

            Next

            Return result

        Catch exGenerico As Exception
            Dim errorStr As String

            If exGenerico.InnerException Is Nothing Then
                errorStr = "Mensage: " & exGenerico.Message & System.Environment.NewLine
            Else
                errorStr = "Mensage: " & exGenerico.Message &
                                " | " & exGenerico.InnerException.Message & System.Environment.NewLine
            End If
            errorStr += "StackTrace: " & exGenerico.StackTrace
            MyBase.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(errorStr))
        End Try

    End Function

    ''' <summary>
    ''' Sends the staged rows and returns the server's per-row results. Each result with a non-empty
    ''' sMensaje is logged as an exception. If the proxy gathered sync exceptions, one validation
    ''' error points the user to the log file. A WebException is translated by ObtieneError, and any
    ''' other exception stores only its message. When the send call itself throws, the empty list
    ''' created below is what gets returned.
    ''' </summary>
    Private Function EnviarCartillaVacunacion() As List(Of CartillaVacunacionDtoSync)
        Dim result As Boolean = False
        Dim listCartillaVacunacionDtoSync As List(Of CartillaVacunacionDtoSync) = New List(Of CartillaVacunacionDtoSync)
        Dim cartillaVacunacionDtoSync As CartillaVacunacionDtoSync

        Dim proxySincronizacion As IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia

        RaiseEvent MandaMensaje("Enviando Información de Cartilla vacunación")

        Try
            listCartillaVacunacionDtoSync = proxySincronizacion.EnvioCartillaVacunacion()

            Dim listFail = (From lis In listCartillaVacunacionDtoSync
                            Where lis.sMensaje.Length > 0
                            Select lis).ToList
            For Each cartillaVacunacionDtoSyncFail In listFail

                MyBase.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(cartillaVacunacionDtoSyncFail.sMensaje))
            Next


            If proxySincronizacion.GetListExceptionSinc.Count > 0 Then
                MyBase.AddValidationError("No se sincronizó la información de algunas Catillas de Vacunación, favor de verificar el archivo Log.")
            End If

        Catch wsEx As WebException
            ObtieneError(wsEx)
        Catch ex As Exception
            MyBase.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
        End Try

        Return listCartillaVacunacionDtoSync
    End Function

    ''' <summary>
    ''' Writes back each row the server accepted (bEjecutado) through
    ''' UPDATE_CARTILLA_VACUNACION_SYNC, after converting it to the local DTO. Each update has its
    ''' own Try, so one failing row does not stop the rest. Rejected rows record the server's
    ''' sMensaje instead. Always returns True.
    ''' </summary>
    Private Function ActualizaStatusEnvioCartillaVacunacion(ByVal listCartillaVacunacion As List(Of CartillaVacunacionDtoSync)) As Boolean
        Dim result As Boolean = True
        Dim oCartillaVacunacionDao As New BELDETOR.Dao.CartillaVacunacionDao(sqlConnection, sqlTransaction)

        For Each cartillaVacunacionDto In listCartillaVacunacion

            If cartillaVacunacionDto.bEjecutado Then

                Try
                    oCartillaVacunacionDao.UPDATE_CARTILLA_VACUNACION_SYNC(ConvertToCartillaVacunacionDto(cartillaVacunacionDto))
                Catch ex As Exception
                    MyBase.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
                End Try

            Else
                MyBase.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(cartillaVacunacionDto.sMensaje))
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Reverse of the mapping in GenerarListadoCartillaVacunacion: the nullable local fields
    ''' receive values from the sync DTO's non-nullable fields.
    ''' </summary>
    Private Function ConvertToCartillaVacunacionDto(ByVal dtows As CartillaVacunacionDtoSync) As CartillaVacunacionDto
        Dim dto As New CartillaVacunacionDto

        dto.sCURPNino = dtows.CURPNino
        dto.sCveVacuna = dtows.CveVacuna
        dto.sCveDosis = dtows.CveDosis
        dto.dFechaProg = dtows.FechProg
        dto.dFechaAplic = dtows.FechAplic
        dto.sObservaciones = dtows.Observaciones
        dto.iCveEsquemaVacunacion = dtows.CveEsquemaVacunacion
        dto.iCveTipoAplicacionDosis = dtows.CveTipoAplicacionDosis
        dto.bReprogramada = dtows.bReprogramada

        Return dto
    End Function

    ''' <summary>
    ''' Turns WebException.Status into a Spanish validation error shown to the user. Statuses not
    ''' listed fall into Case Else and add no message.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As WebException)
        Select Case exWeb.Status
            Case WebExceptionStatus.ConnectFailure
                MyBase.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
            Case WebExceptionStatus.ConnectionClosed
                MyBase.AddValidationError("La conexión se ha cerrado prematuramente.")
            Case WebExceptionStatus.KeepAliveFailure
                MyBase.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
            Case WebExceptionStatus.MessageLengthLimitExceeded
                MyBase.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
            Case WebExceptionStatus.NameResolutionFailure
                MyBase.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
            Case WebExceptionStatus.Pending
                MyBase.AddValidationError("Está pendiente una solicitud asincrónica interna.")
            Case WebExceptionStatus.PipelineFailure
                MyBase.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
            Case WebExceptionStatus.ProtocolError
                MyBase.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
            Case WebExceptionStatus.ProxyNameResolutionFailure
                MyBase.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
            Case WebExceptionStatus.ReceiveFailure
                MyBase.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
            Case WebExceptionStatus.RequestCanceled
                MyBase.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
            Case WebExceptionStatus.SecureChannelFailure
                MyBase.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
            Case WebExceptionStatus.SendFailure
                MyBase.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
            Case WebExceptionStatus.ServerProtocolViolation
                MyBase.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
            Case WebExceptionStatus.Success
                MyBase.AddValidationError("No se ha encontrado ningún error.")
            Case WebExceptionStatus.Timeout
                MyBase.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
            Case WebExceptionStatus.TrustFailure
                MyBase.AddValidationError("No se ha podido validar un certificado del servidor.")
            Case WebExceptionStatus.UnknownError
                MyBase.AddValidationError("Se ha producido una excepción de tipo desconocido. ")
            Case Else
        End Select
    End Sub

End Class
