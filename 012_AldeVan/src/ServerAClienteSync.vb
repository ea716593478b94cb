Imports BELDETOR.Command.DataSync
Imports BELDETOR.Dto
Imports BELDETOR.Framework.Exceptions
Imports IxdeVio.Web.Service.wsBeldetorSyncSmartClient
Imports System.Windows.Forms

Public Class ServerAClienteSync
    ''' <summary>
    ''' Log is created only inside SincronizaServerACliente, so GuardaError relies on that method
    ''' having started first.
    ''' </summary>
    Dim Log As LogSync
    Dim registroLog As New ArrayList
    Private Const TransaccionOrigen As String = "SincronizacionServerACliente"

    ''' <summary>
    ''' Applies each server record's SQL command in up to two passes. Returns "" when everything
    ''' ran, or "NOK" if any record failed in the second pass or threw. An empty Registro returns ""
    ''' at once, without touching the bar or DataVersionServer.
    ''' </summary>
    Public Function SincronizaServerACliente(ByVal DatosServer As DatosSync, ByVal barra As ProgressBar) As String
        Dim DatosServerSync As DatosSync
        Dim RegServerLite As RegistroSync
        Dim ListaRegistros, ListaRegError As ArrayList
        Dim error_str As String
        Dim listError As ExceptionList
        Dim dataVersionServerDto As DataVersionServerDto
        Dim cmdInsertDataVersionServer As DataSyncInsertarDataVersionServerCmd
        Dim executeResult As String = ""


        If DatosServer.Registro.Length < 1 Then Return executeResult

        ' Without a bar, a private ProgressBar is created so the Maximum, Value and PerformStep
        ' calls below need no null checks.
        If barra Is Nothing Then
            barra = New ProgressBar
        End If

        'Objeto para manejar el avance de la barra
        DatosServerSync = DatosServer
        ListaRegistros = New ArrayList
        ListaRegError = New ArrayList
        Log = New LogSync
        registroLog.Clear()
        ' One step per record, so the bar is full exactly when the first pass ends.
        barra.Maximum = DatosServerSync.Registro.Length
        barra.Step = 1
        barra.Value = 0

        'Ejecuta Registros DataVersionServer
        For Each RegServerLite In DatosServerSync.Registro
            Try
                ListaRegError.Clear()
                registroLog.Clear()

                Dim cmdEjecutarDataVersionServer As New DataSyncEjecutarDataVersionServerCmd(RegServerLite.Comando)
                cmdEjecutarDataVersionServer.Execute()
                ListaRegError = cmdEjecutarDataVersionServer.GetResultList()
                ' In this first pass a non-empty result list is neither logged nor counted as
                ' failure. The record is only queued for the second pass.
                If ListaRegError.Count > 0 Then
                    ListaRegistros.Add(RegServerLite)
                End If

            Catch Exc As Exception
                'Excepciones no controladas
                Dim HistoricoRegError As New BitacoraHistoricoSyncDto

                HistoricoRegError.sTransaccionOrigen = TransaccionOrigen
                HistoricoRegError.sMensajeTransaccion = "Error General de Sincronización: " & Exc.Message

                ' Unexpected exceptions go to the text log only, because False skips the
                ' BitacoraHistoricoSync insert. They mark the run as NOK, and the record is not
                ' retried.
                GuardaError(HistoricoRegError, False)
                executeResult = "NOK"
            End Try
            barra.PerformStep()
        Next

        ' The bar is reset only when there is something to retry. Otherwise it stays full.
        If ListaRegistros.Count > 0 Then
            barra.Value = 0
            barra.Maximum = ListaRegistros.Count
        End If

        'Vuelve a Ejecutar Registros que se generan por Implementaciones posteriores a la Versión de BD actual
        For Each RegServerLite In ListaRegistros
            Try
                ListaRegError.Clear()
                registroLog.Clear()
                Dim cmdEjecutarDataVersionServer As New DataSyncEjecutarDataVersionServerCmd(RegServerLite.Comando)
                cmdEjecutarDataVersionServer.Execute()
                ListaRegError = cmdEjecutarDataVersionServer.GetResultList()
                ' Here a non-empty result is final: CreaRegistro turns it into a history entry
                ' that is both logged and inserted.
                If ListaRegError.Count > 0 Then
                    GuardaError(CreaRegistro(ListaRegError, RegServerLite.Comando, RegServerLite.Version), True)
                    executeResult = "NOK"
                End If

            Catch Exc As Exception
                Dim HistoricoRegError As New BitacoraHistoricoSyncDto

                HistoricoRegError.sTransaccionOrigen = TransaccionOrigen
                HistoricoRegError.sMensajeTransaccion = "Error General de Sincronización: " & Exc.Message

                GuardaError(HistoricoRegError, False)
                executeResult = "NOK"
            End Try
            barra.PerformStep()
        Next

        'Actualiza DataVersionInterface
        error_str = ""
        listError = New ExceptionList
        dataVersionServerDto = New DataVersionServerDto
        ' Stores the Version of the last array element as the server version, even when some
        ' records ended NOK. CInt throws on a non-numeric Version, and this step is outside any
        ' Try, so that exception reaches the caller.
        dataVersionServerDto.iVersion = CInt(DatosServerSync.Registro(DatosServerSync.Registro.GetUpperBound(0)).Version)
        cmdInsertDataVersionServer = New DataSyncInsertarDataVersionServerCmd(dataVersionServerDto)
        listError = cmdInsertDataVersionServer.Execute()
        ' Insert failures are only written to the log and leave the returned value unchanged.
        If listError.Count > 0 Then
            For Each ex As AbstractException In listError
                error_str &= ex.ToString & Environment.NewLine
            Next
            Log.EscribeLogSync("No se pudo Insertar Registro en DataVersionServer: " & error_str)
        End If

        Return executeResult
    End Function

    ''' <summary>
    ''' tipoError True writes a detailed legend and also inserts Dto into BitacoraHistoricoSync.
    ''' False only writes a short "message:  origin" line to the log file.
    ''' </summary>
    Private Sub GuardaError(ByVal Dto As BitacoraHistoricoSyncDto, ByVal tipoError As Boolean)
        Dim Leyenda As String = ""
        Dim msg As String
        Dim listError As ExceptionList
        Dim cmdBitacoraHistoricoError As DataSyncInsertarBitacoraHistoricoSyncCmd

        If tipoError = True Then
            Leyenda = Dto.sTransaccionOrigen & " --> Resultado Transacción: " & Dto.iCveResultadoTransaccion & " Versión: " & Dto.iVersionServer & " Instrucción: " & Dto.sInstruccionTransaccion & " Error: " & Dto.sMensajeTransaccion
            Leyenda = Leyenda.Trim
        Else
            Leyenda = Dto.sMensajeTransaccion & ":  " & Dto.sTransaccionOrigen
        End If

        Log.EscribeLogSync(Leyenda)

        'Se Inserta BitacoraHistorico
        If tipoError Then
            msg = ""
            listError = New ExceptionList
            cmdBitacoraHistoricoError = New DataSyncInsertarBitacoraHistoricoSyncCmd(Dto)
            listError = cmdBitacoraHistoricoError.Execute

            ' Failures of the history insert are logged, not rethrown, so they do not stop the
            ' loop in SincronizaServerACliente.
            If listError.Count > 0 Then
                For Each ex As AbstractException In listError
                    msg &= ex.ToString & Environment.NewLine
                Next
                Log.EscribeLogSync("No se pudo Insertar Registro en BitacoraHistoricoSync: " & msg)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Expects errorList(0) to hold a numeric result code and errorList(1) the message. For
    ''' example, {"3","text"} with version "15" gives code 3, message "text" and version 15. A
    ''' shorter list or a non-numeric value throws, and the caller's Catch logs that as a general
    ''' error.
    ''' </summary>
    Private Function CreaRegistro(ByVal errorList As ArrayList, ByVal comandoSql As String, ByVal versionServer As String) As BitacoraHistoricoSyncDto
        Dim HistoricoRegError As New BitacoraHistoricoSyncDto

        HistoricoRegError.sTransaccionOrigen = TransaccionOrigen
        HistoricoRegError.iCveResultadoTransaccion = CInt(errorList(0))
        HistoricoRegError.sMensajeTransaccion = CStr(errorList(1))
        HistoricoRegError.sInstruccionTransaccion = comandoSql
        HistoricoRegError.iVersionServer = CInt(versionServer)

        Return HistoricoRegError
    End Function
End Class
