' Sends locally recorded staff departures (bajas) to a remote sync service and reports a per-table
' count back to it. PerformOperation reads pending rows through PersonalBajaDao and copies them
' into the shared EnvioInformacion singleton's DatosPersonalBaja list. It then sends that list,
' marks the accepted rows locally, replaces the singleton's DatosConteoTablas with one entry built
' from the dto, and sends that too. The singleton's lists, URL and progress bar are shared state,
' so the steps must run in this order, after the URL is set. Failures are not thrown; they collect
' in ExceptionList or as validation errors, while MandaMensaje reports progress.
Imports System.Net
Imports System.Windows.Forms
Imports BELDETOR
Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports IxdeVio.Web.Service

''' <summary>
''' The overrides below fill the AbstractCmd hooks, and both DAO instances share the inherited
''' sqlConnection and sqlTransaction.
''' </summary>
Public Class DataSynctbl_PersonalBajaCmd
    Inherits AbstractCmd

#Region "Varaiables"

    ''' <summary>
    ''' Sync service address, copied onto the singleton's UrlServer at the start of every
    ''' PerformOperation run.
    ''' </summary>
    Private strServer As String
    ''' <summary>
    ''' Handed to the singleton on each run.
    ''' </summary>
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label

    ''' <summary>
    ''' Count carrier for this table: sNombreTabla and iNumeroRegistros come in with it, this
    ''' command fills iNumeroRegistrosCentral and bEstatus, and RegresaDto hands the same object
    ''' back.
    ''' </summary>
    Private dto As Dto.ConteoTablasDto

#End Region

#Region "Evento Delegado"

    Public Delegate Sub Mensaje(ByVal mensaje As String)
    ''' <summary>
    ''' Raised with a status text before the departures are sent, and with an empty string once the
    ''' whole run is over.
    ''' </summary>
    Public Event MandaMensaje As Mensaje

#End Region

#Region "Propiedades"

#End Region

#Region "Constructores"

    '23/06/2009
    'CONSTRUCTOR
    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As ProgressBar, ByVal dto As Dto.ConteoTablasDto)

        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        bIsEncrypted = True
    End Sub

#End Region

#Region "Metodos Propios de Migración"

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSynctbl_PersonalBajaCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Always returns True; the real outcome reaches the caller through ExceptionList, validation
    ''' errors and the dto.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim bResultado As Boolean = True

        Dim seProx As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia
        seProx.PrgBarSync = prgBarSync
        seProx.UrlServer = strServer

        'Generar lista de personas de bajas 
        GenerarListadoPersonalBaja()

        'Enviando personas de bajas 
        If Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalBaja.Count > 0 Then
            ' Example: if the server answers with 5 rows and 3 have bEjecutado set, those 3 are
            ' marked locally, iNumeroRegistrosCentral becomes 3 and bEstatus becomes True.
            Dim listBajas = EnviarPersonalBaja()
            ActualizaStatusEnvioPersonalBaja(listBajas)
            ' The central count is the number of rows the server accepted.
            dto.iNumeroRegistrosCentral = listBajas.Where(Function(lis) lis.bEjecutado).Count()
            ' Status depends only on getting any row back, so 4 returned rows with none executed
            ' give a central count of 0 but bEstatus True; an empty reply, as after a caught web
            ' error, gives False.
            dto.bEstatus = (listBajas.Count > 0)
        End If

        'Limpiar la lista de conteo ws-beldetor-tablas
        Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()

        'Crear indice por tabla del numero de registros
        Dim dtoConteo As New wsBeldetorSyncSmartClient.ConteoTablasDto
        ' When no departures were pending, the dto's central count and status are sent exactly as
        ' they arrived, since the block above was skipped.
        dtoConteo.NombreTable = dto.sNombreTabla
        dtoConteo.NumeroRegistros = dto.iNumeroRegistros
        dtoConteo.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        dtoConteo.Estatus = dto.bEstatus
        Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(dtoConteo)

        'Enviar información de Conteo de tablas 
        Dim respServer As List(Of wsBeldetorSyncSmartClient.ConteoTablasDto)
        If Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            ' The list was just cleared and given one entry, so this send happens on every run.
            respServer = seProx.EnvioConteoTablas()
        End If

        'Continuar con la sincronización de la siguiente tabla de la clase EnviarArchivo
        RaiseEvent MandaMensaje("")
        Return bResultado
    End Function

    Public Function RegresaDto() As Dto.ConteoTablasDto
        Return dto
    End Function

    ''' <summary>
    ''' Refills the singleton's DatosPersonalBaja from the rows PersonalBajaDao reports as pending;
    ''' EnviarPersonalBaja sends exactly that list.
    ''' </summary>
    Private Function GenerarListadoPersonalBaja() As Boolean
        Dim bRes As Boolean = True
        Try
            Dim PBDao As New Dao.Personal.PersonalBajaDao(sqlConnection, sqlTransaction)
            Dim listPBDto As List(Of Dto.PersonalBajaDto) = PBDao.SEARCH_PERSONALBAJA_SYNC()

            ' The clear runs only after the query returns. If the query throws, the list is
            ' cleared in the catch below.
            Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalBaja.Clear()

            Dim personalBajaWeb As wsBeldetorSyncSmartClient.PersonalBajaDto
            ' Only the consecutive number, CURP and departure date are carried over to the
            ' web-service DTO.
            For Each item As Dto.PersonalBajaDto In listPBDto
                personalBajaWeb = New wsBeldetorSyncSmartClient.PersonalBajaDto
                personalBajaWeb.iConsecutivo = item.iConsecutivo
                personalBajaWeb.sCurp = item.sCurp
                personalBajaWeb.dFechaBaja = item.dFechaBaja

                Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalBaja.Add(personalBajaWeb)
            Next

            Return bRes
        Catch ex As Exception
            ' Emptying the list here stops rows from an earlier run being resent after a failed
            ' query.
            Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalBaja.Clear()
            Dim strMensaje As String
            ' The logged text joins the outer and, when present, inner exception messages,
            ' followed by the stack trace.
            If ex.InnerException Is Nothing Then
                strMensaje = "Mensage: " & ex.Message & System.Environment.NewLine
            Else
                strMensaje = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & System.Environment.NewLine
            End If
            strMensaje &= "StackTrace: " & ex.StackTrace
            ExceptionList.Add(New AbstractException(strMensaje))

        End Try
    End Function

    ''' <summary>
    ''' Returns the server's per-row reply, or an empty list when the web call itself throws.
    ''' </summary>
    Private Function EnviarPersonalBaja() As List(Of wsBeldetorSyncSmartClient.PersonalBajaDto)
        Dim bRes As Boolean = False
        Dim listRespServer As New List(Of wsBeldetorSyncSmartClient.PersonalBajaDto)
        Dim seProx As Proxy.Sincronizacion.EnvioInformacion = Proxy.Sincronizacion.EnvioInformacion.Instancia

        RaiseEvent MandaMensaje("Enviando Información de Bajas de Personal")

        Try
            listRespServer = seProx.EnvioPersonalBaja()
            ' A non-empty sMensaje marks a row the server reported on; each such message becomes
            ' its own log entry.
            Dim ListaResp = From lis In listRespServer Where lis.sMensaje.Length > 0 Select lis

            Dim ListFinal As List(Of wsBeldetorSyncSmartClient.PersonalBajaDto) = ListaResp.ToList()
            For Each lexc As wsBeldetorSyncSmartClient.PersonalBajaDto In ListFinal
                ExceptionList.Add(New AbstractException(lexc.sMensaje))
            Next

            ' This warning depends on the singleton's own exception list, not on the rows just
            ' logged.
            If seProx.GetListExceptionSinc().Count > 0 Then
                AddValidationError("No se sincronizó la información de algunas Bajas de Personal, favor de verificar el archivo Log.")
            End If

        Catch ex As Exception
            ' Web failures become readable validation errors by status; any other exception is
            ' logged with its message only.
            If TypeOf ex Is WebException Then
                ObtieneError(DirectCast(ex, WebException))
            Else
                ExceptionList.Add(New AbstractException(ex.Message))
            End If
        End Try

        Return listRespServer
    End Function



    ''' <summary>
    ''' Uses the server's reply per row: executed rows are marked as synced locally, and every other
    ''' row's server message is logged; always returns True.
    ''' </summary>
    Private Function ActualizaStatusEnvioPersonalBaja(ByVal listPersonalBaja As List(Of wsBeldetorSyncSmartClient.PersonalBajaDto)) As Boolean
        Dim bRes As Boolean = True

        Dim PerBajDao As New Dao.Personal.PersonalBajaDao(sqlConnection, sqlTransaction)
        For Each item As wsBeldetorSyncSmartClient.PersonalBajaDto In listPersonalBaja
            If item.bEjecutado Then
                ' Each update has its own Try, so one failed row does not stop the rest from being
                ' marked.
                Try
                    PerBajDao.UPDATE_PERSONALBAJA_SYNC(ConvertToPersonalBajaDto(item))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(item.sMensaje))
            End If
        Next

        Return bRes
    End Function

    ''' <summary>
    ''' Copies back the same three fields GenerarListadoPersonalBaja sent, which is all
    ''' UPDATE_PERSONALBAJA_SYNC is given.
    ''' </summary>
    Private Function ConvertToPersonalBajaDto(ByVal dtows As wsBeldetorSyncSmartClient.PersonalBajaDto) As Dto.PersonalBajaDto
        Dim dto As New Dto.PersonalBajaDto
        dto.iConsecutivo = dtows.iConsecutivo
        dto.sCurp = dtows.sCurp
        dto.dFechaBaja = dtows.dFechaBaja

        Return dto
    End Function

#End Region

#Region "Excepciones"

    ''' <summary>
    ''' Turns a web failure status into a Spanish validation message; statuses not listed here add
    ''' no message at all.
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

#End Region
End Class
