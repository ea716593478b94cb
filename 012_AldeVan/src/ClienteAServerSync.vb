Imports BELDETOR.Command.DataSync
Imports BELDETOR.Dto
Imports BELDETOR.Dto.DataSync
Imports BELDETOR.Framework.Exceptions
Imports IxdeVio.Web.Service.wsBeldetorSyncSmartClient
Imports System.Windows.Forms

''' <summary>
''' The unit-to-central step of the sync: the unit's pending data versions (Version, Comando) go to
''' central in one call of SyncUnidadACentral, and the rows sent (IdDataVersionUnidad from first to
''' last) are then marked executed, with central's log id kept as their parameters. Counterpart of
''' ServerAClienteSync.
''' </summary>
Public Class ClienteAServerSync
    Dim Log As LogSync
    Private Const TransaccionOrigen As String = "SincronizacionClienteAServer"

    ''' <summary>
    ''' Returns "" when the versions were sent and marked, "NOK" when not; a failure is written to the
    ''' sync log and the history. The bar, when given with Maximum 0, takes numRegs as its Maximum
    ''' and advances one step per version sent.
    ''' </summary>
    Public Function SincronizaClienteAServer(ByVal DatosCliente As DataView, ByVal ServBELDETORSync As String, ByVal barra As ProgressBar, ByVal numRegs As Long) As String
        Dim DatosSyncCliente As New DatosSync
        Dim registros As New List(Of RegistroSync)
        Dim versionIni As Integer = Integer.MaxValue
        Dim versionFin As Integer = Integer.MinValue
        Dim error_str As String = ""
        Dim listError As ExceptionList

        Log = New LogSync
        If DatosCliente.Count < 1 Then Return ""

        If Not barra Is Nothing Then
            If barra.Maximum = 0 Then barra.Maximum = CInt(numRegs)
            barra.Step = 1
        End If

        For Each fila As DataRowView In DatosCliente
            Dim registro As New RegistroSync
            registro.Comando = CStr(fila("Comando"))
            registro.Version = fila("Version").ToString()
            registros.Add(registro)
            versionIni = Math.Min(versionIni, CInt(fila("IdDataVersionUnidad")))
            versionFin = Math.Max(versionFin, CInt(fila("IdDataVersionUnidad")))
        Next
        DatosSyncCliente.Registro = registros.ToArray()

        Try
            Dim proxySync As New IxdeVio.Web.Service.Proxy.ProxySync(ServBELDETORSync)
            listError = proxySync.GetListException
            If listError.Count > 0 Then
                For Each ex As Object In listError
                    error_str &= ex.ToString & Environment.NewLine
                Next
                Throw New Exception(error_str)
            End If

            Dim resultadoCentral As ResultadoSyncClienteCentral = proxySync.SyncUnidadACentral(DatosSyncCliente)

            'Marca como ejecutadas las versiones enviadas
            Dim dataVersionUnidadDto As New DataVersionUnidadExtendedDto
            dataVersionUnidadDto.iVersionIni = versionIni
            dataVersionUnidadDto.iVersionFin = versionFin
            dataVersionUnidadDto.sParametros = resultadoCentral.IdBitacoraCentral
            Dim cmdActualizaDataVersionUnidad As New DataSyncActualizaDataVersionUnidadCmd(dataVersionUnidadDto)
            listError = cmdActualizaDataVersionUnidad.Execute()
            If listError.Count > 0 Then
                For Each ex As Object In listError
                    error_str &= ex.ToString & Environment.NewLine
                Next
                Throw New Exception("No se pudo actualizar DataVersionUnidad: " & error_str)
            End If
        Catch Exc As Exception
            GuardaError(Exc.Message)
            Return "NOK"
        End Try

        If Not barra Is Nothing Then
            For i As Integer = 1 To registros.Count
                barra.PerformStep()
            Next
        End If
        Return ""
    End Function

    Private Sub GuardaError(ByVal mensaje As String)
        Dim msg As String = ""
        Dim listError As ExceptionList
        Dim HistoricoRegError As New BitacoraHistoricoSyncDto

        HistoricoRegError.sTransaccionOrigen = TransaccionOrigen
        HistoricoRegError.iCveResultadoTransaccion = 0
        HistoricoRegError.sMensajeTransaccion = "Error General de Sincronización: " & mensaje
        HistoricoRegError.sInstruccionTransaccion = "Envío de Datos de Cliente a Central"
        HistoricoRegError.iVersionServer = 0

        Log.EscribeLogSync(HistoricoRegError.sMensajeTransaccion & ":  " & TransaccionOrigen)

        listError = New DataSyncInsertarBitacoraHistoricoSyncCmd(HistoricoRegError).Execute()
        If listError.Count > 0 Then
            For Each ex As Object In listError
                msg &= ex.ToString & Environment.NewLine
            Next
            Log.EscribeLogSync("No se pudo Insertar Registro en BitacoraHistoricoSync: " & msg)
        End If
    End Sub
End Class
