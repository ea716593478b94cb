' Reads the insured records waiting to be synchronized from the local database, sends them to the
' central server through the shared EnvioInformacion instance, and marks locally each record the
' server accepted. PerformOperation runs the steps in order: GenerarListadoAsegurados fills the
' singleton's DatosAsegurado list, EnviarAsegurados sends it, and ActualizaStatusEnvioAsegurado
' writes back the accepted rows. After that, one table-count record is built from the
' ConteoTablasDto given to the constructor and is sent as well. Errors are not thrown to the
' caller but are gathered into ExceptionList or added as validation errors, so PerformOperation
' returns True whenever it completes. Progress text goes out through the MandaMensaje event.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports BELDETOR.Framework.Exceptions

Imports BELDETOR.Command
Imports BELDETOR.Dao
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports IxdeVio.Web.Service.wsBeldetorSyncSmartClient

Public Class DataSyncAseguradoCmd
    Inherits AbstractCmd

#Region "Variables"
    ''' <summary>
    ''' Address of the sync server, handed to EnvioInformacion as UrlServer on each run.
    ''' </summary>
    Dim strServer As String
#End Region

    'Barra de progreso
    Dim prgBarSync As System.Windows.Forms.ProgressBar
    Dim lblMsgAvance As System.Windows.Forms.Label
    ''' <summary>
    ''' Counts record supplied by the caller; PerformOperation fills its central count and status,
    ''' and RegresaDto hands the same instance back.
    ''' </summary>
    Dim dto As BELDETOR.Dto.ConteoTablasDto

    ''' <summary>
    ''' Only stores the arguments; nothing is read or contacted until PerformOperation runs.
    ''' </summary>
    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As System.Windows.Forms.ProgressBar, ByVal dto As BELDETOR.Dto.ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        bIsEncrypted = True
    End Sub

#Region "Metodos AbstractCmd"

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncAseguradoCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The rows are read before the count check, so when nothing is pending locally the send and
    ''' the status update are skipped and dto keeps its incoming central count and status.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim bResultado As Boolean = True
        Dim envio As EnvioInformacion = EnvioInformacion.Instancia
        ' EnvioInformacion is a shared singleton, so the progress bar and URL set here remain on
        ' it for any later user of Instancia.
        envio.PrgBarSync = prgBarSync
        envio.UrlServer = strServer


        '1.- Poblar el listado de Datos Asegurado a Sincronizar
        GenerarListadoAsegurados()

        Dim dtosEnviados As List(Of AseguradoDto)
        If EnvioInformacion.Instancia.DatosAsegurado.Count > 0 Then
            dtosEnviados = EnviarAsegurados()
            ActualizaStatusEnvioAsegurado(dtosEnviados)
            ' The central count is the number of rows the server accepted.
            dto.iNumeroRegistrosCentral = dtosEnviados.Where(Function(lis) lis.bEjecutado).Count()
            ' Example: if the server returns 5 rows and 3 have bEjecutado set, the central count
            ' is 3 and the status is True; if the send threw, EnviarAsegurados returns an empty
            ' list, giving 0 and False.
            dto.bEstatus = (dtosEnviados.Count > 0)

        End If

        ' The count list is cleared first so that only this table's record is sent; the record
        ' copies the four values of dto into the unqualified ConteoTablasDto that EnvioInformacion
        ' sends.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        Dim bdto As New ConteoTablasDto
        bdto.NombreTable = dto.sNombreTabla
        bdto.NumeroRegistros = dto.iNumeroRegistros
        bdto.NumeroRegistrosCentral = dto.iNumeroRegistrosCentral
        bdto.Estatus = dto.bEstatus
        EnvioInformacion.Instancia.DatosConteoTablas.Add(bdto)

        Dim dtosConteoTablas As List(Of ConteoTablasDto)
        ' The list was just given one record, so this check always passes and EnvioConteoTablas is
        ' read; its returned list is not used afterwards.
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            dtosConteoTablas = envio.EnvioConteoTablas
        End If

        ' Raises an empty message once all steps are done, after the progress text sent during the
        ' upload.
        RaiseEvent MandaMensaje("")

        Return bResultado
    End Function

    ''' <summary>
    ''' Returns the same counts object given to the constructor, as updated by PerformOperation.
    ''' </summary>
    Public Function RegresaDto() As BELDETOR.Dto.ConteoTablasDto
        Return dto
    End Function

#End Region

#Region "DataSyncAseguradoCmd"
    ''' <summary>
    ''' Copies a row returned by the server back into the local BELDETOR type for the update; every
    ''' field set in GenerarListadoAsegurados is copied back except the photo, so the update
    ''' receives no image.
    ''' </summary>
    Private Function ConvertToAseguradoDto(ByVal dtows As AseguradoDto) As BELDETOR.Dto.AseguradoDto
        Dim CircularLetterDto As New BELDETOR.Dto.AseguradoDto
        CircularLetterDto.sApellidoPaterno = dtows.sApellidoPaterno
        CircularLetterDto.sNSS = dtows.sNSS
        CircularLetterDto.sApellidoMaterno = dtows.sApellidoMaterno
        CircularLetterDto.sNombre = dtows.sNombre
        CircularLetterDto.sCalle = dtows.sCalle
        CircularLetterDto.sNumeroExterior = dtows.sNumeroExterior
        CircularLetterDto.sNumeroInterior = dtows.sNumeroInterior
        CircularLetterDto.sColonia = dtows.sColonia
        CircularLetterDto.sCodigoPostal = dtows.sCodigoPostal
        CircularLetterDto.sCURP = dtows.sCURP
        CircularLetterDto.sTelefono = dtows.sTelefono
        CircularLetterDto.sGenero = dtows.sGenero
        CircularLetterDto.dFechaBajaSINDO = dtows.dFechaBajaSINDO
        CircularLetterDto.bPuedeDarBaja = dtows.bPuedeDarBaja

        CircularLetterDto.sAdscripcion = dtows.sAdscripcion
        CircularLetterDto.sCorreoElectronico = dtows.sCorreoElectronico
        CircularLetterDto.sCveEstadoCivil = dtows.sCveEstadoCivil
        CircularLetterDto.sCveUnidadMedica = dtows.sCveUnidadMedica
        CircularLetterDto.sCveParentesco = dtows.sCveParentesco

        CircularLetterDto.sCveDelegacion = dtows.sCveDelegacion
        CircularLetterDto.siCveEstatus = dtows.siCveEstatus
        CircularLetterDto.siCveMovimiento = dtows.siCveMovimiento
        CircularLetterDto.siCveMunicipio = dtows.siCveMunicipio
        CircularLetterDto.siCveEntidadFederativa = dtows.siCveEntidadFederativa
        CircularLetterDto.iIdCatTipoTutor = dtows.iIdCatTipoTutor

        Return CircularLetterDto
    End Function

    ''' <summary>
    ''' Walks the server's result. Accepted rows are updated locally one by one, and a failing
    ''' update only adds its message, so the remaining rows still run. Rejected rows add the
    ''' server's sMensaje. The method returns True whenever it finishes, and PerformOperation
    ''' ignores the value.
    ''' </summary>
    Private Function ActualizaStatusEnvioAsegurado(ByVal listAsegurados As List(Of AseguradoDto)) As Boolean
        Dim bResultado As Boolean = True
        Dim dao As New AseguradoDao(sqlConnection, sqlTransaction)
        For Each dtoSync As AseguradoDto In listAsegurados
            If dtoSync.bEjecutado Then
                Try
                    dao.UPDATE_ASEGURADO_SYNC(ConvertToAseguradoDto(dtoSync))
                Catch ex As Exception
                    ExceptionList.Add(New AbstractException(ex.Message))
                End Try
            Else
                ExceptionList.Add(New AbstractException(dtoSync.sMensaje))
            End If
        Next

        Return bResultado
    End Function


    ''' <summary>
    ''' Turns a network failure into a readable Spanish validation error chosen by its Status; any
    ''' status not listed here, such as the cache or proxy-prohibited ones, adds no message.
    ''' </summary>
    Private Sub ObtieneError(ByVal exWeb As System.Net.WebException)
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

    ''' <summary>
    ''' Sends the singleton's DatosAsegurado list through EnvioAsegurados and collects the message
    ''' of every returned row whose sMensaje is not empty. If the call throws, the empty list
    ''' created at the start is returned, so callers see no rows as sent. A WebException is
    ''' translated by ObtieneError; anything else is stored with its own message.
    ''' </summary>
    Private Function EnviarAsegurados() As System.Collections.Generic.List(Of AseguradoDto)
        Dim listAseguradosEnviados As New List(Of AseguradoDto)
        Dim envio As EnvioInformacion = EnvioInformacion.Instancia
        RaiseEvent MandaMensaje("Enviando Información de Asegurados")
        Try
            listAseguradosEnviados = envio.EnvioAsegurados()
            Dim listaConError = listAseguradosEnviados.Where(Function(lis) lis.sMensaje.Length > 0).Select(Function(lis) lis).ToList()

            For Each aseguradoConError In listaConError
                ExceptionList.Add(New AbstractException(aseguradoConError.sMensaje))
            Next
        Catch wex As Exception
            If TypeOf wex Is Net.WebException Then
                ObtieneError(CType(wex, Net.WebException))
            Else
                ExceptionList.Add(New AbstractException(wex.Message))
            End If
        End Try
        Return listAseguradosEnviados
    End Function

    ''' <summary>
    ''' Reads the pending rows through SEARCH_ASEGURADOS_SYNC and copies each into the unqualified
    ''' AseguradoDto held in the singleton's DatosAsegurado. That list is cleared first so rows from
    ''' an earlier run are not sent again.
    ''' </summary>
    Private Function GenerarListadoAsegurados() As Boolean
        Dim bResultado As Boolean = True

        Try
            Dim dao As New AseguradoDao(sqlConnection, sqlTransaction)
            Dim lstAsegurados = dao.SEARCH_ASEGURADOS_SYNC()

            EnvioInformacion.Instancia.DatosAsegurado.Clear()
            ' The loop variable dto hides the class field of the same name, so inside the loop it
            ' is the database row, not the counts record.
            For Each dto As BELDETOR.Dto.AseguradoDto In lstAsegurados
                Dim newDto As New AseguradoDto
                newDto.sApellidoPaterno = dto.sApellidoPaterno
                newDto.sNSS = dto.sNSS
                newDto.sApellidoMaterno = dto.sApellidoMaterno
                newDto.sNombre = dto.sNombre
                newDto.sCalle = dto.sCalle
                newDto.sNumeroExterior = dto.sNumeroExterior
                newDto.sNumeroInterior = dto.sNumeroInterior
                newDto.sColonia = dto.sColonia
                newDto.sCodigoPostal = dto.sCodigoPostal
                newDto.sCURP = dto.sCURP
                newDto.sTelefono = dto.sTelefono
                newDto.sGenero = dto.sGenero
                newDto.dFechaBajaSINDO = dto.dFechaBajaSINDO
                ' bPuedeDarBaja is read through Value, so a row without a value throws; the catch
                ' then records the error, and the list keeps only the rows copied before it.
                newDto.bPuedeDarBaja = dto.bPuedeDarBaja.Value

                newDto.sAdscripcion = dto.sAdscripcion
                newDto.sCorreoElectronico = dto.sCorreoElectronico
                newDto.sCveEstadoCivil = dto.sCveEstadoCivil
                newDto.sCveUnidadMedica = dto.sCveUnidadMedica
                newDto.sCveParentesco = dto.sCveParentesco

                newDto.sCveDelegacion = dto.sCveDelegacion
                newDto.siCveEstatus = dto.siCveEstatus
                newDto.siCveMovimiento = dto.siCveMovimiento
                newDto.siCveMunicipio = dto.siCveMunicipio
                newDto.siCveEntidadFederativa = dto.siCveEntidadFederativa
                newDto.iIdCatTipoTutor = dto.iIdCatTipoTutor
                ' The photo bytes travel to the server under the name Foto.
                newDto.Foto = dto.btFoto

                EnvioInformacion.Instancia.DatosAsegurado.Add(newDto)
            Next

            Return bResultado
        Catch ex As Exception
            Dim msg As String

            If ex.InnerException Is Nothing Then
                msg = "Mensage: " & ex.Message & System.Environment.NewLine

            Else
                msg = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & System.Environment.NewLine
            End If
            msg &= "StackTrace: " & ex.StackTrace
            ExceptionList.Add(New AbstractException(msg))

        End Try

    End Function
#End Region

    ''' <summary>
    ''' Signature for progress text sent to listeners; PerformOperation and EnviarAsegurados raise
    ''' MandaMensaje with it.
    ''' </summary>
    Public Delegate Sub Mensaje(ByVal mensaje As String)

    Public Event MandaMensaje As Mensaje
End Class
