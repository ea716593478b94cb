' Sends the local professional-experience rows of staff to a central sync server and then reports
' per-table counts for that send. PerformOperation drives the flow: it writes the server URL and
' progress bar onto the shared EnvioInformacion singleton, has
' GenerarListadoPersonalExperienciaProf stage the mapped rows on that singleton, and calls
' EnviarPersonalExperienciaProf only when rows were staged. The server's per-row answer sets the
' central count and status on the caller's ConteoTablasDto. A single count entry is then sent.
' Failures go to the base class error lists instead of stopping the run, so PerformOperation still
' returns True.
Imports System.Data.SqlClient
Imports BELDETOR.Framework
Imports BELDETOR.Framework.Collections
Imports BELDETOR.Dao
Imports BELDETOR.Dao.Personal
Imports BELDETOR.Framework.DataLayer
Imports BELDETOR.Framework.Security.Encryption
Imports BELDETOR.Command
Imports System.Linq
Imports BELDETOR.Dto
Imports BELDETOR.Dao.Catalogs
Imports BELDETOR.Dao.General
Imports BELDETOR.Framework.Util
Imports System.Net
Imports BELDETOR.Dto.BDSIAGSync


Public Class DataSyncPersonalExperienciaProfCmd
    Inherits AbstractCmd

#Region "Delegados & Eventos"

    ''' <summary>
    ''' MandaMensaje is raised with a progress text just before the send call and with an empty
    ''' string at the end of PerformOperation.
    ''' </summary>
    Public Delegate Sub Mensaje(mensaje As String)
    Public Event MandaMensaje As Mensaje

#End Region

    ''' <summary>
    ''' strServer is the server address from the constructor, copied onto the singleton's UrlServer
    ''' at the start of each PerformOperation.
    ''' </summary>
    Private strServer As String
    Private prgBarSync As System.Windows.Forms.ProgressBar
    Private lblMsgAvance As System.Windows.Forms.Label
    ''' <summary>
    ''' dto arrives from the caller with the table name and local row count. PerformOperation fills
    ''' in the central count and status, and RegresaDto hands the field back.
    ''' </summary>
    Private dto As ConteoTablasDto

    Public Sub New(ByVal AddressServBELDETORSync As String, ByVal barra As System.Windows.Forms.ProgressBar, ByVal dto As ConteoTablasDto)
        strServer = AddressServBELDETORSync
        prgBarSync = barra
        Me.dto = dto
        bIsEncrypted = True
    End Sub

    Protected Overrides Function GetArgumentString() As String
        Return ""
    End Function

    Protected Overrides Function GetName() As String
        Return "DataSyncPersonalExperienciaProfCmd"
    End Function

    ''' <summary>
    ''' El proceso de syncronizacion es el unico command no transaccional por esto
    ''' cuando falla alguna subetapa no se marca como fallido toda la operacion para 
    ''' que esta pueda continuar con las demas subetapas y completar la sincronizacion, 
    ''' sin importar si ha ocurrido un error
    ''' </summary>
    Protected Overrides Function IsTransactional() As Boolean
        Return False
    End Function

    Protected Overrides Function IsValidInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' This method always returns True. Failures are recorded in ExceptionList or as validation
    ''' errors, so a failed step does not stop the other sync steps.
    ''' </summary>
    Protected Overrides Function PerformOperation() As Boolean
        Dim result As Boolean = True

        ' The singleton is shared state, so the progress bar and URL are written on every run
        ' before anything is sent through it.
        Dim Envio As IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia

        Envio.PrgBarSync = Me.prgBarSync
        Envio.UrlServer = Me.strServer

        ' The Boolean result is not used. Whether the send happens depends only on the count of
        ' the staged list on the singleton.
        GenerarListadoPersonalExperienciaProf()
        If IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalExperienciaProf.Count > 0 Then
            Dim datModificadosCentral As List(Of BELDETOR.Dto.BDSIAGSync.PersonalExperienciaProfDtoSync)
            datModificadosCentral = EnviarPersonalExperienciaProf()
            ' The central count is the number of rows the server accepted.
            If datModificadosCentral IsNot Nothing Then
                ' Only rows the server flagged with bEjecutado are counted. If 5 rows come back
                ' and 3 are flagged, iNumeroRegistrosCentral becomes 3.
                Me.dto.iNumeroRegistrosCentral = datModificadosCentral.Where(Function(lis) lis.bEjecutado).Count()
                ' Status is set to True even when some returned rows carry error messages. If
                ' nothing was staged, or the call returned Nothing, the count and status keep the
                ' values the caller supplied.
                Me.dto.bEstatus = True
            End If
        End If

        '------------------------Reporte---------------
        IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Clear()

        ' The count list was cleared just above, so the report sent next holds only this table's
        ' entry. It is built from the dto values as they stand, whether or not the send succeeded.
        Dim dtoconteo As New IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto
        dtoconteo.NombreTable = Me.dto.sNombreTabla
        dtoconteo.NumeroRegistros = Me.dto.iNumeroRegistros
        dtoconteo.NumeroRegistrosCentral = Me.dto.iNumeroRegistrosCentral
        dtoconteo.Estatus = Me.dto.bEstatus
        IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Add(dtoconteo)
        If IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosConteoTablas.Count > 0 Then
            Dim lstDatosConteoTablas As List(Of IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto)
            ' The count report is sent even when the data send failed or was skipped.
            lstDatosConteoTablas = Envio.EnvioConteoTablas()
        End If
        '-----------------------------------------------------

        RaiseEvent MandaMensaje("")
        Return result
    End Function

    Public Function RegresaDto() As ConteoTablasDto
        Return Me.dto
    End Function

#Region " Metodos para el envio de la informacion "

    ''' <summary>
    ''' Reads the rows to sync through the DAO on the base connection and transaction, and maps each
    ''' one field by field into a sync DTO on the singleton. On an exception it records the details
    ''' and falls out of the Try, so the function yields the default False.
    ''' </summary>
    Private Function GenerarListadoPersonalExperienciaProf() As Boolean
        Dim result As Boolean = True
        Try
            ' The list is cleared before the query, so a failing query leaves it empty and
            ' PerformOperation skips the send.
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalExperienciaProf.Clear()
            Dim pexepdao As New PersonalExperienciaProfesionalDao(sqlConnection, sqlTransaction)
            Dim lstPersonalExperienciaProf As List(Of PersonalExperienciaProfesionalDto) = pexepdao.ObtenerPersonalExpProfesionalSync

            'Comienza la asignación de objetos dto a dtos sincronizables y se almacenan en el singleton para su envio
            For Each pexep As PersonalExperienciaProfesionalDto In lstPersonalExperienciaProf
                Dim ppsync As New BELDETOR.Dto.BDSIAGSync.PersonalExperienciaProfDtoSync
                ppsync.CveExperienciaProfesional = pexep.iCveExperienciaProfesional
                ppsync.Curp = pexep.sCurp
                ppsync.PeriodoDesde = pexep.dPeriodoDesde
                ppsync.PeriodoHasta = pexep.dPeriodoHasta
                ppsync.Compania = pexep.sCompania
                ppsync.Puesto = pexep.sPuesto
                ppsync.Funciones = pexep.sFunciones
                ppsync.Referencia = pexep.sReferencia
                ppsync.Telefono = pexep.sTelefono
                ppsync.Estatus = pexep.siEstatus
                IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalExperienciaProf.Add(ppsync)
            Next
            Return result
        Catch ex As Exception
            ' The error text has the form "Mensage: outer | inner" followed by a newline and
            ' "StackTrace: ...". The inner part is added only when an InnerException exists.
            Dim errorDetalle As String
            If ex.InnerException Is Nothing Then
                errorDetalle = ("Mensage: " & ex.Message & System.Environment.NewLine)
            Else
                errorDetalle = ("Mensage: " & ex.Message & " | " & ex.InnerException.Message & System.Environment.NewLine)
            End If
            errorDetalle = errorDetalle & ("StackTrace: " & ex.StackTrace)

            MyBase.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(errorDetalle))
        End Try
    End Function

    ''' <summary>
    ''' Sends the outgoing list and returns the server's per-row answer. If the call throws,
    ''' Nothing is returned.
    ''' </summary>
    Private Function EnviarPersonalExperienciaProf() As List(Of BELDETOR.Dto.BDSIAGSync.PersonalExperienciaProfDtoSync)
        ' The empty list is replaced by the server's answer once the call returns.
        Dim datModificadosCentral As New List(Of BELDETOR.Dto.BDSIAGSync.PersonalExperienciaProfDtoSync)
        Dim envio As IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia

        RaiseEvent MandaMensaje("Enviando Información de PersonalExperienciaProf")
        Try
            datModificadosCentral = envio.EnvioPersonalExperienciaProf()
            ' Rows with a non-empty sMensaje are the rows the server reported problems for. Each
            ' of those messages is added to ExceptionList, but the list itself is still returned.
            Dim Errores As List(Of BELDETOR.Dto.BDSIAGSync.PersonalExperienciaProfDtoSync) = (From lis As PersonalExperienciaProfDtoSync In datModificadosCentral
                                                                                          Where lis.sMensaje.Length > 0
                                                                                          Select lis).ToList

            For Each elemento As BELDETOR.Dto.BDSIAGSync.PersonalExperienciaProfDtoSync In Errores
                MyBase.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(elemento.sMensaje))
            Next
        Catch wex As WebException
            ' Nothing tells PerformOperation to leave the count and status untouched. The network
            ' failure is turned into a readable validation error, not an ExceptionList entry.
            datModificadosCentral = Nothing
            ObtieneError(wex)
        Catch ex As Exception
            datModificadosCentral = Nothing
            ' Any other failure, including one raised while filtering the answer, also returns
            ' Nothing and records only the exception message.
            MyBase.ExceptionList.Add(New BELDETOR.Framework.Exceptions.AbstractException(ex.Message))
        End Try
        Return datModificadosCentral
    End Function

    ''' <summary>
    ''' Maps the WebException status to a Spanish message and adds it as a validation error. A
    ''' status not listed here adds nothing.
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
        End Select
    End Sub
#End Region  'Envio de Información
End Class
