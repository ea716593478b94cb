' Sends local personnel records that are pending sync to a web service, then reports a per-table
' count for them. PerformOperation drives the sequence: GenerarListadoPersonal fills the shared
' EnvioInformacion singleton's DatosPersonal list, EnviarPersonal posts it, and
' ActualizaStatusEnvioPersonal marks accepted rows locally. The counts from the caller's dto are
' then posted through the same singleton. State is shared through the singleton's lists, which are
' cleared before each fill, and through the dto passed to the constructor, which is updated in
' place and returned by RegresaDto.
Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports IxdeVio.Web.Service.Proxy.Sincronizacion
Imports IxdeVio.Web.Service.wsBeldetorSyncSmartClient


''' <summary>
''' A command run through AbstractCmd. PerformOperation uses the inherited sqlConnection,
''' sqlTransaction and ExceptionList, so its errors reach the caller through the base class rather
''' than through exceptions.
''' </summary>
Public Class DataSynctbl_PersonalCmd
    Inherits AbstractCmd

    ''' <summary>
    ''' MandaMensaje is raised with a progress text just before the send and with an empty string at
    ''' the end of PerformOperation.
    ''' </summary>
    Public Delegate Sub Mensaje(mensaje As String)
    Public Event MandaMensaje As Mensaje
    Private strServer As String
    Private prgBarSync As ProgressBar
    Private lblMsgAvance As Label
    ''' <summary>
    ''' The caller's dto is shared in place. sNombreTabla and iNumeroRegistros are only read, while
    ''' iNumeroRegistrosCentral and bEstatus are written when there were rows to send.
    ''' </summary>
    Private dto As BELDETOR.Dto.ConteoTablasDto

    ''' <summary>
    ''' The values are only stored here. The server address and progress bar are handed to the
    ''' singleton proxy when PerformOperation runs.
    ''' </summary>
    Public Sub New(AddressServBELDETORSync As String, barra As ProgressBar, dto As BELDETOR.Dto.ConteoTablasDto)
        Me.strServer = AddressServBELDETORSync
        Me.prgBarSync = barra
        Me.dto = dto
        Me.bIsEncrypted = True
    End Sub

#Region "Override Methods"

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSynctbl_PersonalCmd"
    End Function

    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns True on every path. Failures show up only in ExceptionList, in validation errors and
    ''' in the dto's bEstatus.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim bRetorno As Boolean = True
        Dim proxy As EnvioInformacion = EnvioInformacion.Instancia


        ' The proxy is a singleton, so these settings stay in place for any later user of
        ' EnvioInformacion.Instancia. They must be set before any send.
        proxy.PrgBarSync = Me.prgBarSync
        proxy.UrlServer = Me.strServer


        GenerarListadoPersonal()
        ' DatosPersonal is empty both when no rows are pending and when GenerarListadoPersonal
        ' failed. In either case the dto's central count and bEstatus keep their prior values, and
        ' the counts are still posted below.
        If EnvioInformacion.Instancia.DatosPersonal.Count > 0 Then
            Dim listRetornoPersonal = EnviarPersonal()
            If listRetornoPersonal IsNot Nothing Then
                ActualizaStatusEnvioPersonal(listRetornoPersonal)
                ' The central count is the number of rows the service accepted.
                Me.dto.iNumeroRegistrosCentral = listRetornoPersonal.Where(Function(lis) lis.bEjecutado).Count()
                Me.dto.bEstatus = True
            Else
                ' Nothing from EnviarPersonal means the whole send failed, so no local rows are
                ' marked.
                Me.dto.bEstatus = False
            End If

        End If

        ' Cleared first so that exactly one count record, the one for this table, is posted.
        EnvioInformacion.Instancia.DatosConteoTablas.Clear()
        ' Example: with iNumeroRegistros 10 and the service marking 8 rows bEjecutado, the record
        ' carries NumeroRegistros 10, NumeroRegistrosCentral 8 and Estatus True.
        Dim dtoConteo As New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto()
        dtoConteo.NombreTable = Me.dto.sNombreTabla
        dtoConteo.NumeroRegistros = Me.dto.iNumeroRegistros
        dtoConteo.NumeroRegistrosCentral = Me.dto.iNumeroRegistrosCentral
        dtoConteo.Estatus = Me.dto.bEstatus

        EnvioInformacion.Instancia.DatosConteoTablas.Add(dtoConteo)


        Dim listConteoTablas As List(Of ConteoTablasDto)
        If EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            ' This call sits outside any Try, so an exception from EnvioConteoTablas leaves
            ' PerformOperation.
            listConteoTablas = proxy.EnvioConteoTablas()

        End If

        RaiseEvent MandaMensaje("")
        Return bRetorno

    End Function

    ''' <summary>
    ''' Returns the same instance passed to the constructor, holding the values PerformOperation
    ''' wrote.
    ''' </summary>
    Public Function RegresaDto() As BELDETOR.Dto.ConteoTablasDto
        Return Me.dto
    End Function

    ''' <summary>
    ''' Reads pending rows through SEARCH_PERSONAL_SYNC and maps each one onto the service's
    ''' PersonalDto. PerformOperation ignores the Boolean result and checks DatosPersonal.Count
    ''' instead.
    ''' </summary>
    Private Function GenerarListadoPersonal() As Boolean
        Dim bRes As Boolean = True
        Dim daoPersonal As BELDETOR.Dao.Personal.PersonalDao
        Dim listPersonal As New List(Of BELDETOR.Dto.PersonalDto)

        Try
            daoPersonal = New BELDETOR.Dao.Personal.PersonalDao(Me.sqlConnection, Me.sqlTransaction)

            listPersonal = daoPersonal.SEARCH_PERSONAL_SYNC()
            ' Cleared only after the query succeeds. If the query throws, the Catch clears the
            ' list instead, so rows from an earlier run are never resent.
            EnvioInformacion.Instancia.DatosPersonal.Clear()

            Dim dtoPersonal As IxdeVio.Web.Service.wsBeldetorSyncSmartClient.PersonalDto

            ' These 22 fields must match those copied back in ConvertToPersonalDto. A field added
            ' on one side needs the other side too.
            For Each item As BELDETOR.Dto.PersonalDto In listPersonal
                dtoPersonal = New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.PersonalDto()
                dtoPersonal.sNss = item.sNss
                dtoPersonal.sNombre = item.sNombre
                dtoPersonal.sApellidoPaterno = item.sApellidoPaterno
                dtoPersonal.sApellidoMaterno = item.sApellidoMaterno
                dtoPersonal.sCveEstadoCivil = item.sCveEstadoCivil
                dtoPersonal.sCalle = item.sCalle
                dtoPersonal.sNumeroExterior = item.sNumeroExterior
                dtoPersonal.sNumeroInterior = item.sNumeroInterior
                dtoPersonal.sCodigoPostal = item.sCodigoPostal
                dtoPersonal.sColonia = item.sColonia
                ' Value on these Nullable fields throws when a row holds Nothing. The Catch logs
                ' the error and empties DatosPersonal, so nothing is sent.
                dtoPersonal.siCveEntidadFederativa = item.siCveEntidadFederativa.Value
                dtoPersonal.siCveMunicipio = item.siCveMunicipio.Value
                dtoPersonal.sTelefono = item.sTelefono
                dtoPersonal.sTelefonoCelular = item.sTelefonoCelular
                dtoPersonal.sCorreoElectronico = item.sCorreoElectronico
                dtoPersonal.siCveEstadoContrato = item.siCveEstadoContrato.Value
                dtoPersonal.siEstatus = item.siEstatus.Value
                dtoPersonal.sCveNumeroSala = item.sCveNumeroSala
                dtoPersonal.sObservaciones = item.sObservaciones
                dtoPersonal.sCurp = item.sCurp
                dtoPersonal.siCveCategoria = item.siCveCategoria.Value
                dtoPersonal.sCveTurno = item.sCveTurno
                EnvioInformacion.Instancia.DatosPersonal.Add(dtoPersonal)
            Next

            Return bRes
        Catch ex As Exception
            ' The log text holds the message, the inner exception's message when there is one, and
            ' the stack trace.
            Dim excepcion As String
            If ex.InnerException Is Nothing Then
                excepcion = "Mensage: " & ex.Message + Environment.NewLine
            Else
                excepcion = "Mensage: " & ex.Message & " | " & ex.InnerException.Message & Environment.NewLine
            End If
            excepcion = excepcion + "StackTrace: " & ex.StackTrace
            MyBase.ExceptionList.Add(New AbstractException(excepcion))
            EnvioInformacion.Instancia.DatosPersonal.Clear()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Posts DatosPersonal and returns the service's per-row result list, or Nothing when the call
    ''' or the result scan throws.
    ''' </summary>
    Private Function EnviarPersonal() As List(Of PersonalDto)
        Dim bResults As Boolean = False
        Dim dtoListPersonal As New List(Of PersonalDto)
        Dim proxy = EnvioInformacion.Instancia

        RaiseEvent MandaMensaje("Enviando Información de Personal")

        Try
            dtoListPersonal = proxy.EnvioPersonal()
            ' Every result with a non-empty sMensaje is logged. A Nothing sMensaje would throw on
            ' Length and fall into the Catch, which makes the method return Nothing.
            Dim listMsgError = (From lis In dtoListPersonal
                                Where lis.sMensaje.Length > 0
                                Select lis).ToList
            For Each item In listMsgError
                MyBase.ExceptionList.Add(New AbstractException(item.sMensaje))
            Next

            ' Any entry in the proxy's own exception list adds one summary validation error. The
            ' per-row results are still returned.
            If (proxy.GetListExceptionSinc.Count > 0) Then
                MyBase.AddValidationError("No se sincronizó la información de algunos Personales, favor de verificar el archivo Log.")
            End If
        Catch exNet As Exception
            ' A network error is turned into a Spanish message by ObtieneError; any other failure
            ' is logged with its message. Nothing is returned so the caller sees the failure.
            Dim exWeb As Net.WebException = TryCast(exNet, Net.WebException)
            If exWeb IsNot Nothing Then
                ObtieneError(exWeb)
            Else
                MyBase.ExceptionList.Add(New AbstractException(exNet.Message))
            End If
            dtoListPersonal = Nothing
        End Try
        Return dtoListPersonal
    End Function

    ''' <summary>
    ''' Each row the service marks bEjecutado is converted back to the local DTO and flagged through
    ''' UPDATE_PERSONAL_SYNC. Rows not executed have their sMensaje logged. Always returns True.
    ''' </summary>
    Private Function ActualizaStatusEnvioPersonal(listPersonal As List(Of PersonalDto)) As Boolean
        Dim bRes As Boolean = True
        Dim dao As New BELDETOR.Dao.Personal.PersonalDao(sqlConnection, sqlTransaction)
        For Each itm As PersonalDto In listPersonal
            If itm.bEjecutado Then
                Try
                    ' An update failure is logged and the loop goes on, so one bad row does not
                    ' stop the rest from being marked.
                    dao.UPDATE_PERSONAL_SYNC(ConvertToPersonalDto(itm))
                Catch ex As Exception
                    MyBase.ExceptionList.Add(New AbstractException(ex.Message))
                End Try

            Else
                MyBase.ExceptionList.Add(New AbstractException(itm.sMensaje))
            End If
        Next
        Return bRes
    End Function

    ''' <summary>
    ''' Field-by-field copy back into the local DTO that PersonalDao accepts. It copies the same 22
    ''' fields that GenerarListadoPersonal maps out.
    ''' </summary>
    Private Function ConvertToPersonalDto(dtows As PersonalDto) As BELDETOR.Dto.PersonalDto
        Dim dto As New BELDETOR.Dto.PersonalDto
        dto.sNss = dtows.sNss
        dto.sNombre = dtows.sNombre
        dto.sApellidoPaterno = dtows.sApellidoPaterno
        dto.sApellidoMaterno = dtows.sApellidoMaterno
        dto.sCveEstadoCivil = dtows.sCveEstadoCivil
        dto.sCalle = dtows.sCalle
        dto.sNumeroExterior = dtows.sNumeroExterior
        dto.sNumeroInterior = dtows.sNumeroInterior
        dto.sCodigoPostal = dtows.sCodigoPostal
        dto.sColonia = dtows.sColonia
        dto.siCveEntidadFederativa = dtows.siCveEntidadFederativa
        dto.siCveMunicipio = dtows.siCveMunicipio
        dto.sTelefono = dtows.sTelefono
        dto.sTelefonoCelular = dtows.sTelefonoCelular
        dto.sCorreoElectronico = dtows.sCorreoElectronico
        dto.siCveEstadoContrato = dtows.siCveEstadoContrato
        dto.siEstatus = dtows.siEstatus
        dto.sCveNumeroSala = dtows.sCveNumeroSala
        dto.sObservaciones = dtows.sObservaciones
        dto.sCurp = dtows.sCurp
        dto.siCveCategoria = dtows.siCveCategoria
        dto.sCveTurno = dtows.sCveTurno
        Return dto
    End Function

    ''' <summary>
    ''' Turns the WebException status into one Spanish validation error. A status not listed here
    ''' adds no message, so the caller sees only the Nothing result.
    ''' </summary>
    Private Sub ObtieneError(exWeb As Net.WebException)
        Select Case exWeb.Status
            Case Net.WebExceptionStatus.ConnectFailure
                Me.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
            Case Net.WebExceptionStatus.ConnectionClosed
                Me.AddValidationError("La conexión se ha cerrado prematuramente.")
            Case Net.WebExceptionStatus.KeepAliveFailure
                Me.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
            Case Net.WebExceptionStatus.MessageLengthLimitExceeded
                Me.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
            Case Net.WebExceptionStatus.NameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
            Case Net.WebExceptionStatus.Pending
                Me.AddValidationError("Está pendiente una solicitud asincrónica interna.")
            Case Net.WebExceptionStatus.PipelineFailure
                Me.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
            Case Net.WebExceptionStatus.ProtocolError
                Me.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
            Case Net.WebExceptionStatus.ProxyNameResolutionFailure
                Me.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
            Case Net.WebExceptionStatus.ReceiveFailure
                Me.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
            Case Net.WebExceptionStatus.RequestCanceled
                Me.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
            Case Net.WebExceptionStatus.SecureChannelFailure
                Me.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
            Case Net.WebExceptionStatus.SendFailure
                Me.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
            Case Net.WebExceptionStatus.ServerProtocolViolation
                Me.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
            Case Net.WebExceptionStatus.Success
                Me.AddValidationError("No se ha encontrado ningún error.")
            Case Net.WebExceptionStatus.Timeout
                Me.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
            Case Net.WebExceptionStatus.TrustFailure
                Me.AddValidationError("No se ha podido validar un certificado del servidor.")
            Case Net.WebExceptionStatus.UnknownError
                Me.AddValidationError("Se ha producido una excepción de tipo desconocido. ")
        End Select
    End Sub
#End Region

End Class
