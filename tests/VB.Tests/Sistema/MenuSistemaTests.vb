Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

Namespace Sistema

    ''' <summary>
    ''' The Sistema menu's jobs that frmMain runs itself: month close (frmMesCierre), sync now
    ''' (frmAvance, AldeVan's SincronizaIxdeVio against the central services stand-in), the sync log
    ''' files, and the sync service screen (frmSrvWindows on the service-manager stand-in).
    ''' </summary>
    Public Class MenuSistemaTests

        ''' <summary>
        ''' The address given to the sync; the sync test expects the process started by
        ''' ArrancaCentral to answer on it.
        ''' </summary>
        Private Const Central As String = "http://127.0.0.1:8090/SIAGC_WS/BeldetorSyncSmartClient.asmx"

        ''' <summary>Runs a method of frmMain that a handler starts on its own thread.</summary>
        Private Shared Sub Ejecuta(ByVal frm As Global.IxdeVio.frmMain, ByVal metodo As String)
            ' Invokes the non-public, parameterless method on the test thread and waits for it, so
            ' the test checks the result only after the work a handler would start elsewhere has
            ' finished.
            frm.GetType().GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, Nothing)
        End Sub

        ''' <summary>
        ''' Answers the modal windows from inside their message loop: frmMesCierre takes the month
        ''' given and Aceptar, frmAviso is accepted; message boxes are closed and their texts kept.
        ''' </summary>
        Private Class Respuestas
            Implements IDisposable
            ''' <summary>
            ''' Texts of the message windows closed by the timer, in the order they were seen.
            ''' </summary>
            Public ReadOnly Textos As New List(Of String)
            Private ReadOnly mes As Date
            ''' <summary>
            ''' A Windows Forms timer ticks on the UI thread's message loop, and a modal dialog runs
            ''' its own loop, so a tick every 100 ms reaches the modal windows while they wait.
            ''' </summary>
            Private WithEvents reloj As New Timer With {.Interval = 100}

            Public Sub New(ByVal mes As Date)
                Me.mes = mes
                ' Starts ticking at once, so Respuestas must be created before the form whose menu
                ' opens the modal windows.
                reloj.Start()
            End Sub

            Private Sub reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles reloj.Tick
                ' Copied into a list because closing a form while looping would change
                ' Application.OpenForms.
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    ' Only modal windows are answered; frmMain and the other non-modal forms are
                    ' left alone.
                    If Not f.Modal Then Continue For
                    If TypeOf f Is Global.IxdeVio.frmMesCierre Then
                        ' The month is set before Aceptar. For New Date(2020, 1, 15) the close is
                        ' for January 2020, kept as "202001".
                        Busca(Of DateTimePicker)(f, "dtMes").Value = mes
                        Pulsa(f, "btnAceptar")
                    ElseIf TypeOf f Is Global.IxdeVio.frmAviso Then
                        ' Accepted once this tick ends, so that later ticks answer the job's messages.
                        If f.Visible Then f.BeginInvoke(New MethodInvoker(Sub() Pulsa(f, "btnAceptar")))
                    ElseIf TypeOf f Is Global.IxdeVio.frmBackUpBD Then
                        ' Closes itself when its job ends.
                    Else
                        ' The text is read from the private field msgbox_text. A window without
                        ' that field is still closed, but its text is not kept.
                        Dim texto As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        If texto IsNot Nothing Then Textos.Add(CStr(texto.GetValue(f)))
                        ' frmBackUpBD's messages run on its worker thread: closed on theirs.
                        If f.InvokeRequired Then f.BeginInvoke(New MethodInvoker(AddressOf f.Close)) Else f.Close()
                    End If
                Next
            End Sub

            ''' <summary>
            ''' Stops the timer, so no window opened after the Using is answered.
            ''' </summary>
            Public Sub Dispose() Implements IDisposable.Dispose
                reloj.Dispose()
            End Sub
        End Class

        <Fact>
        Public Sub CierreMes_CierraElMesElegido_YLoRegistraEnLaBitacora()
            ConexionBd()
            ' Clears earlier records for 202001, so the newest bitacoracierre row read below comes
            ' from this run.
            AccesoTests.Ejecuta("delete from bitacoracierre where MesCierre = '202001'; delete from bitacoraenvios where MesInfo = '202001'")
            Try
                Using respuestas As New Respuestas(New Date(2020, 1, 15)), frm As New Global.IxdeVio.frmMain()
                    MenuPrincipalTests.Clic(frm, "opcSistCierreMes")
                    Assert.Contains("El cierre del mes Enero de 2020 se realizó correctamente.", respuestas.Textos)
                End Using
                ' "order by ID desc limit 1" takes the newest record for the month, whose Estatus
                ' must be true.
                Assert.True(CBool(AccesoTests.Ejecuta("select Estatus from bitacoracierre where MesCierre = '202001' order by ID desc limit 1")))
            Finally
                AccesoTests.Ejecuta("delete from bitacoracierre where MesCierre = '202001'")
            End Try
        End Sub

        ''' <summary>A month with an entry without exit, or whose statistics report was sent, is not closed.</summary>
        <Fact>
        Public Sub CierreMes_ConAsistenciaSinSalidaOReporteEnviado_NoSeCierra()
            ConexionBd()
            ' Sets up two blocks: a report already sent for 202002 and an entry with no exit in
            ' 202003. Closing March must give the attendance message; closing February must not
            ' report success.
            AccesoTests.Ejecuta("delete from bitacoracierre where MesCierre in ('202002', '202003'); delete from bitacoraenvios where MesInfo = '202002'; " &
                                "delete from asistencias where CURPNino = 'PRUE200101HDFXXX01'; " &
                                "insert into bitacoraenvios (Fecha_Envio, MesInfo, TipoDocumento, Folio, Estatus) values (now(), '202002', 'RE', 'F1', 1); " &
                                "insert into asistencias (Consecutivo, Fecha, MesIngreso, CURPNino, EsManual, Hora, CveTipoPersona) values (1, '2020-03-10 08:00', '202003', 'PRUE200101HDFXXX01', 0, '08:00', 1)")
            Try
                Using respuestas As New Respuestas(New Date(2020, 3, 1)), frm As New Global.IxdeVio.frmMain()
                    MenuPrincipalTests.Clic(frm, "opcSistCierreMes")
                    Assert.True(respuestas.Textos.Exists(Function(t) t.StartsWith("Existen niños con asistencia sin registro de salida en el mes:")))
                End Using
                Using respuestas As New Respuestas(New Date(2020, 2, 1)), frm As New Global.IxdeVio.frmMain()
                    MenuPrincipalTests.Clic(frm, "opcSistCierreMes")
                    Assert.DoesNotContain("El cierre del mes Febrero de 2020 se realizó correctamente.", respuestas.Textos)
                End Using
                ' Neither month may have a record with a true Estatus.
                Assert.Equal(0, CInt(AccesoTests.Ejecuta("select count(*) from bitacoracierre where MesCierre in ('202002', '202003') and Estatus")))
            Finally
                AccesoTests.Ejecuta("delete from bitacoracierre where MesCierre in ('202002', '202003'); delete from bitacoraenvios where MesInfo = '202002'; " &
                                    "delete from asistencias where CURPNino = 'PRUE200101HDFXXX01'")
            End Try
        End Sub

        ''' <summary>
        ''' Room changes at the end of May 2020 (unit Z998): the close moves by age a child who outgrows
        ''' LACTANTES C (103); a child turning 72 months in PREESCOLAR 2 (110), whose move to 111 is left
        ''' to Cambio de Sala, holds it back until that change is made; one who turns 72 only in June does not.
        ''' </summary>
        <Fact>
        Public Sub CierreMes_SoloLoDetienenLosCambiosDeSalaQueElCierreNoHace()
            Unidad()
            Dim ninos As New Dictionary(Of String, String)
            ' Each pair is a birth date and a room. Ages at the end of May 2020 come out as 19
            ' months for 2018-10-15, 72 months on 15 May for 2014-05-15, and 71 months for
            ' 2014-06-15, which only reaches 72 in June.
            For Each n As String() In {New String() {"2018-10-15", "103"}, New String() {"2014-05-15", "110"}, New String() {"2014-06-15", "110"}}
                Dim curp As String = Nino(New Date(2020, 5, 1))
                AccesoTests.Ejecuta("update ninos set FechaNacimiento = @p1 where CURPNino = @p0", curp, Date.Parse(n(0)))
                AccesoTests.Ejecuta("update salasnino set CveNumeroSala = @p1, CveNumeroUnidad = 'Z998' where CURPNino = @p0", curp, n(1))
                ' Keyed by birth date so the checks below can pick each child's CURP.
                ninos.Add(n(0), curp)
            Next
            ' unnest gives one room row for each of 103, 104, 110 and 111 in unit Z998, each with
            ' capacity 10.
            AccesoTests.Ejecuta("delete from bitacoracierre where MesCierre = '202005'; delete from bitacoraenvios where MesInfo = '202005'; " &
                                "insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad) select s, 'Z998', '99', 10 from unnest(array['103', '104', '110', '111']) s")
            Try
                Using respuestas As New Respuestas(New Date(2020, 5, 1)), frm As New Global.IxdeVio.frmMain()
                    MenuPrincipalTests.Clic(frm, "opcSistCierreMes")
                    ' The exact text lists only the child turning 72 in May. The 103 child is
                    ' moved by the close itself and the June child is not due yet, so neither
                    ' appears.
                    Assert.Contains("Existen niños que deben cambiar de sala:" & vbCr & ninos("2014-05-15") & vbCr & vbCr & "No es posible realizar el cierre de mes.", respuestas.Textos)
                End Using
                ' A row in room 111 for 202006 stands in for the change made through Cambio de
                ' Sala, which is what lets the second close run.
                AccesoTests.Ejecuta("insert into salasnino (CURPNino, MesIngreso, CveTurno, CveNumeroSala, CveNumeroUnidad, CveDelegacion) values (@p0, '202006', '01', '111', 'Z998', '99')", ninos("2014-05-15"))
                Using respuestas As New Respuestas(New Date(2020, 5, 1)), frm As New Global.IxdeVio.frmMain()
                    MenuPrincipalTests.Clic(frm, "opcSistCierreMes")
                    Assert.Contains("El cierre del mes Mayo de 2020 se realizó correctamente.", respuestas.Textos)
                End Using
                ' The close has put the child from 103 into 104 for June.
                Assert.Equal("104", AccesoTests.Ejecuta("select CveNumeroSala from salasnino where CURPNino = @p0 and MesIngreso = '202006'", ninos("2018-10-15")))
            Finally
                AccesoTests.Ejecuta("delete from bitacoracierre where MesCierre = '202005'; delete from salas where CveNumeroUnidad = 'Z998'")
                For Each curp As String In ninos.Values
                    AccesoTests.Ejecuta("delete from tbl_evdprogramacionninoexamen where cCURPNino = @p0", curp)
                    Borra(curp)
                Next
            End Try
        End Sub

        <Fact>
        Public Sub Sincronizar_BajaLaUnidadDeCentral_YListaLosArchivosLog()
            ConexionBd()
            Dim proceso As Process = AyudaDBConfig.ArrancaCentral()
            Dim anterior As String = BELDETOR.Framework.Util.Constants.gsServerBELDETORSync
            ' Replaces every unit with unit 0001 under a local name, so the name after the sync
            ' shows that it came from central.
            AccesoTests.Ejecuta("delete from unidad; insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre, Capacidad, CveSubdelegacion) values ('0001', '09', 'G', '01', 'SIN SINCRONIZAR', 1, '01')")
            Try
                BELDETOR.Framework.Util.Constants.gsServerBELDETORSync = Central
                Using respuestas As New Respuestas(Date.Today), frm As New Global.IxdeVio.frmMain()
                    ' Reading Handle creates the form's window handle without showing the form;
                    ' the assert only checks that it exists before the sync runs.
                    Assert.NotEqual(IntPtr.Zero, frm.Handle)
                    ' opcSistSincronizar puts the alarms away before it starts the sync.
                    Dim alarmas As FieldInfo = GetType(Global.IxdeVio.frmMain).GetField("encenderAlarmas", BindingFlags.NonPublic Or BindingFlags.Instance)
                    ' Turns the alarms off as the menu option does; the check below shows that the
                    ' sync turns them back on when it ends.
                    alarmas.SetValue(frm, False)
                    ' Runs on the test thread, so every message has been answered before the
                    ' asserts that follow.
                    Ejecuta(frm, "PantallaSincronizar")
                    Assert.Contains("La sincronización terminó correctamente.", respuestas.Textos)
                    Assert.True(CBool(alarmas.GetValue(frm)))
                    Assert.Equal("GUARDERIA ORDINARIA 0001", AccesoTests.Ejecuta("select Nombre from unidad"))
                    ' No frmAvance may stay open after the sync.
                    Assert.Empty(Application.OpenForms.OfType(Of Global.IxdeVio.frmAvance)())

                    ' The status bar's sync icon lists the log files.
                    Dim log As New Global.AldeVan.LogSync
                    ' Writing a line makes sure the log file exists before the list is built.
                    log.EscribeLogSync("prueba de sistema")
                    ' VerificaArchivosLog returns an ArrayList of names, cast to String so it can
                    ' be searched.
                    Dim archivos As ArrayList = CType(frm.GetType().GetMethod("VerificaArchivosLog", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, Nothing), ArrayList)
                    Assert.Contains(Path.GetFileName(log.PathCarpetaLogs), archivos.Cast(Of String)())
                End Using
            Finally
                BELDETOR.Framework.Util.Constants.gsServerBELDETORSync = anterior
                ' Also removes the unit 0001 rooms, together with the units.
                AccesoTests.Ejecuta("delete from unidad; delete from salas where CveNumeroUnidad = '0001'")
                If proceso IsNot Nothing Then proceso.Kill() : proceso.WaitForExit()
            End Try
        End Sub

        ''' <summary>
        ''' Checks the condition at once and then every 100 ms, up to 100 checks, about ten seconds.
        ''' It returns True on the first success and False if the condition never holds.
        ''' </summary>
        Private Shared Function Espera(ByVal condicion As Func(Of Boolean)) As Boolean
            For i As Integer = 1 To 100
                If condicion() Then Return True
                Threading.Thread.Sleep(100)
            Next
            Return False
        End Function

        <Fact>
        Public Sub ServicioWindows_SeIniciaPausaYDetiene()
            Dim carpeta As String = Path.Combine(Path.GetTempPath(), "ServiceManager")
            ' The service's state file: its first line is the status and its second the program to
            ' run.
            Dim archivo As String = Path.Combine(carpeta, "BELDETORSyncWindowsService")
            Directory.CreateDirectory(carpeta)
            Dim dirExe As String = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location)
            Dim creados As New List(Of String)
            For Each nombre As String In {"conn.xml", "Servers.xml"}
                ' Each file is written beside the entry assembly only if it is missing and is
                ' recorded in creados, so the Finally deletes only files this test made.
                If Not File.Exists(Path.Combine(dirExe, nombre)) Then File.WriteAllText(Path.Combine(dirExe, nombre), "<x/>") : creados.Add(Path.Combine(dirExe, nombre))
            Next
            ' The service's folder, made where the program resolves it (AldeVan's service install makes it).
            Dim carpetaServicio As String = Path.GetDirectoryName(Path.GetFullPath("C:\BeldetorSyncSrvW\conn.xml"))
            ' Remembered so that only a folder made by this test is deleted afterwards.
            Dim creaCarpeta As Boolean = Not Directory.Exists(carpetaServicio)
            Directory.CreateDirectory(carpetaServicio)
            ' The sync service's program, which the stand-in runs under mono-service.
            Dim raiz As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            ' Walks up from the test's base folder; some ancestor must hold a stubs folder,
            ' because the program path is built from that root.
            Do Until Directory.Exists(Path.Combine(raiz.FullName, "stubs"))
                raiz = raiz.Parent
            Loop
            Dim programa As String = Path.Combine(raiz.FullName, "003_BELDETORSyncWindowsService/src/bin/Debug/BELDETORSyncWindowsService.exe")
            ' Installed and stopped: "Stopped" on the first line and the program path on the
            ' second, separated by vbLf.
            File.WriteAllText(archivo, "Stopped" & vbLf & programa)
            Try
                Using respuestas As New Respuestas(Date.Today), frm As New Global.IxdeVio.frmSrvWindows()
                    frm.Show()
                    Assert.Equal("Stopped", Busca(Of TextBox)(frm, "txtEstadoServicio").Text)
                    Pulsa(frm, "btnIniciar")
                    Assert.Equal("Running", Busca(Of TextBox)(frm, "txtEstadoServicio").Text)
                    ' The .lock file receives the started process's id; the test waits until it is
                    ' there and not blank.
                    Assert.True(Espera(Function() File.Exists(archivo & ".lock") AndAlso File.ReadAllText(archivo & ".lock").Trim() <> ""))
                    ' A /proc/<id> folder exists only while that process runs, so it serves as a
                    ' liveness check.
                    Dim proceso As String = "/proc/" & File.ReadAllText(archivo & ".lock").Trim()
                    Assert.True(Directory.Exists(proceso))
                    Pulsa(frm, "btnPausar")
                    Assert.Equal("Paused", Busca(Of TextBox)(frm, "txtEstadoServicio").Text)
                    Pulsa(frm, "btnDetener")
                    ' After Detener the first line of the state file must be back to "Stopped",
                    ' and the process must end.
                    Assert.Equal("Stopped", File.ReadAllLines(archivo)(0))
                    Assert.True(Espera(Function() Not Directory.Exists(proceso)))
                    ' Once stopped, Detener can no longer be pressed.
                    Assert.False(Busca(Of Button)(frm, "btnDetener").Enabled)
                End Using
            Finally
                ' Kills a service process left running by a failed assert before the lock and
                ' state files are deleted.
                If File.Exists(archivo & ".lock") AndAlso Directory.Exists("/proc/" & File.ReadAllText(archivo & ".lock").Trim()) Then Process.Start("kill", File.ReadAllText(archivo & ".lock").Trim()).WaitForExit()
                File.Delete(archivo & ".lock")
                File.Delete(archivo)
                For Each c As String In creados
                    File.Delete(c)
                Next
                ' Deleted only if this test made the folder, as recorded before it ran.
                If creaCarpeta Then Directory.Delete(carpetaServicio, True)
            End Try
        End Sub

        <Fact>
        Public Sub ServicioWindows_NoInstalado_LoAvisa()
            ' Without the state file the service counts as not installed.
            File.Delete(Path.Combine(Path.Combine(Path.GetTempPath(), "ServiceManager"), "BELDETORSyncWindowsService"))
            Using respuestas As New Respuestas(Date.Today), frm As New Global.IxdeVio.frmSrvWindows()
                frm.Show()
                Assert.Contains("El Servicio no se encuentra instalado o dado de alta en la máquina", respuestas.Textos)
                Assert.False(Busca(Of Button)(frm, "btnIniciar").Enabled)
            End Using
        End Sub

        ''' <summary>
        ''' State file of the SQL Server service; its first line is read as the service state.
        ''' </summary>
        Private Shared ReadOnly Servicio As String = Path.Combine(Path.GetTempPath(), "ServiceManager", "MSSQL$BELDETOR")
        Private Const ClaveSql As String = "Software\Microsoft\Microsoft SQL Server\BELDETOR\Setup"

        ''' <summary>
        ''' SQLPath of the instance's setup key set to the SQL Server stand-in's folder (SQLSTANDIN_SQLPATH,
        ''' by default MSSQL.BELDETOR in the temporary folder), whose start registered the service
        ''' MSSQL$BELDETOR; C:\ made where the program resolves it (a folder named C: in the working
        ''' folder). Returns the data folder.
        ''' </summary>
        Private Shared Function PreparaServidor() As String
            ' An unset or empty variable falls back to MSSQL.BELDETOR in the temporary folder.
            Dim sqlPath As String = Environment.GetEnvironmentVariable("SQLSTANDIN_SQLPATH")
            If String.IsNullOrEmpty(sqlPath) Then sqlPath = Path.Combine(Path.GetTempPath(), "MSSQL.BELDETOR")
            ' CreateSubKey opens the key or creates it, so running the setup again overwrites
            ' SQLPath.
            Using clave As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(ClaveSql)
                clave.SetValue("SQLPath", sqlPath)
            End Using
            ' Makes the folder that C:\bdsiag.mdf resolves into, so the copies have somewhere to
            ' go.
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath("C:\bdsiag.mdf")))
            ' The data files are expected under SQLPath in Data; the maintenance test compares its
            ' bdsiag.mdf with the copy.
            Return Path.Combine(sqlPath, "Data")
        End Function

        ''' <summary>The service running again, as the server's administrator leaves it.</summary>
        Private Shared Sub LimpiaServidor()
            ' Leaves the service running for the next test, whatever state this test ended in.
            File.WriteAllText(Servicio, "Running")
            File.Delete(Path.GetFullPath("C:\bdsiag.mdf"))
            File.Delete(Path.GetFullPath("C:\bdsiag.ldf"))
            ' With False, a key that is already missing raises no exception.
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(ClaveSql, False)
        End Sub

        ''' <summary>
        ''' Generar Respaldo: frmAviso's Aceptar runs frmBackUpBD (iAccion 2), which stops the SQL Server
        ''' service and copies the data files named by the SQLPath registry value to C:\. PostgreSQL
        ''' recreates the database from the copied bdsiag.mdf (RESTORE DATABASE on the stand-in), with
        ''' the unit and its child.
        ''' </summary>
        <Fact>
        Public Sub Respaldo_DetieneElServicio_YLaCopiaRecreaLaBaseDeDatos()
            PreparaServidor()
            Unidad()
            ' Replaces every unit with Z999, so the restored copy can hold only this unit.
            AccesoTests.Ejecuta("delete from unidad; insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre, Capacidad) values ('Z999', '99', 'G', '01', 'GUARDERIA RESPALDO', 10)")
            Dim curp As String = Nino(Date.Today.AddMonths(-1), "RESPALDO")
            Try
                Using respuestas As New Respuestas(Date.Today), frm As New Global.IxdeVio.frmMain()
                    MenuPrincipalTests.Clic(frm, "opcSistGenerarRespaldo")
                End Using
                ' The backup stops the service and does not start it again.
                Assert.Equal("Stopped", File.ReadAllLines(Servicio)(0))
                Assert.True(File.Exists(Path.GetFullPath("C:\bdsiag.ldf")))
                ' The path goes in as @p0, so the restore reads exactly the copied file.
                AccesoTests.Ejecuta("RESTORE DATABASE BDSIAG_RESPALDO FROM DISK = @p0", Path.GetFullPath("C:\bdsiag.mdf"))
                ' A separate connection, because AccesoTests.Ejecuta always opens BDSIAG.
                Using cn As New SqlClient.SqlConnection("Server=127.0.0.1," & Puerto() & ";Database=BDSIAG_RESPALDO;User ID=sa;Password=sa"),
                      cmd As New SqlClient.SqlCommand("select u.Nombre || ' ' || n.Nombre from unidad u join salasnino s on s.CveNumeroUnidad = u.CveNumeroUnidad join ninos n on n.CURPNino = s.CURPNino where n.CURPNino = @p0", cn)
                    cn.Open()
                    cmd.Parameters.AddWithValue("@p0", curp)
                    ' Unit name and child name joined by a space, so the child's name must be
                    ' RESPALDO.
                    Assert.Equal("GUARDERIA RESPALDO RESPALDO", cmd.ExecuteScalar())
                End Using
            Finally
                LimpiaServidor()
                AccesoTests.Ejecuta("delete from unidad")
                Borra(curp)
            End Try
        End Sub

        ''' <summary>A backup whose data files cannot be copied says so and starts the service again.</summary>
        <Fact>
        Public Sub Respaldo_SinArchivosDeDatos_LoAvisaYArrancaElServicio()
            PreparaServidor()
            ' SQLPath now points at SinDatos, which this test never makes, so the copy cannot find
            ' the data files.
            Microsoft.Win32.Registry.LocalMachine.CreateSubKey(ClaveSql).SetValue("SQLPath", Path.Combine(Path.GetTempPath(), "SinDatos"))
            Try
                Using respuestas As New Respuestas(Date.Today), frm As New Global.IxdeVio.frmMain()
                    MenuPrincipalTests.Clic(frm, "opcSistGenerarRespaldo")
                    Assert.Contains("No se pudo realizar el BackUp de la Base de Datos.", respuestas.Textos)
                End Using
                ' After the failed backup the service is running again.
                Assert.Equal("Running", File.ReadAllLines(Servicio)(0))
            Finally
                LimpiaServidor()
            End Try
        End Sub

        ''' <summary>
        ''' Mantenimiento a Base de Datos: frmBackUpBD (iAccion 3) keeps a copy of both files in C:\,
        ''' deletes the log, starts the service again and has the server (localhost\BELDETOR, found
        ''' through the SQL Server Browser) rebuild its log, which PostgreSQL does as a checkpoint.
        ''' </summary>
        <Fact>
        Public Sub Mantenimiento_GuardaLosArchivos_YRegeneraLaBitacora()
            Dim datos As String = PreparaServidor()
            Dim consulta As String = "select checkpoint_lsn::text from pg_control_checkpoint()"
            ' Checkpoint position before the maintenance; a different value afterwards shows that
            ' a checkpoint ran.
            Dim antes As Object = AccesoTests.Ejecuta(consulta)
            Try
                Using respuestas As New Respuestas(Date.Today), frm As New Global.IxdeVio.frmMain()
                    ' The maintenance option, reached through its property name.
                    MenuPrincipalTests.Clic(frm, "ToolStripMenuItem1")
                    ' A maintenance that succeeds shows no message at all.
                    Assert.Empty(respuestas.Textos)
                End Using
                ' The copy in C:\ must have the same content as bdsiag.mdf in the data folder.
                Assert.Equal(File.ReadAllText(Path.Combine(datos, "bdsiag.mdf")), File.ReadAllText(Path.GetFullPath("C:\bdsiag.mdf")))
                Assert.True(File.Exists(Path.GetFullPath("C:\bdsiag.ldf")))
                ' The log is deleted from the data folder, with its copy kept in C:\.
                Assert.False(File.Exists(Path.Combine(datos, "bdsiag.ldf")))
                Assert.Equal("Running", File.ReadAllLines(Servicio)(0))
                Assert.NotEqual(antes, AccesoTests.Ejecuta(consulta))
            Finally
                LimpiaServidor()
            End Try
        End Sub

        ''' <summary>Without SQL Server's setup key the maintenance says so and leaves the service stopped.</summary>
        <Fact>
        Public Sub Mantenimiento_SinRutaDeSqlServer_LoAvisa()
            Dim datos As String = PreparaServidor()
            ' The overload without the flag throws when the key is missing; it exists here because
            ' PreparaServidor has just created it.
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(ClaveSql)
            Try
                Using respuestas As New Respuestas(Date.Today), frm As New Global.IxdeVio.frmMain()
                    MenuPrincipalTests.Clic(frm, "ToolStripMenuItem1")
                    Assert.Contains("No se pudo realizar la reducción del LDF de la Base de Datos.", respuestas.Textos)
                End Using
                ' Without SQLPath the service stays stopped and the log file stays in the data
                ' folder.
                Assert.Equal("Stopped", File.ReadAllLines(Servicio)(0))
                Assert.True(File.Exists(Path.Combine(datos, "bdsiag.ldf")))
            Finally
                LimpiaServidor()
            End Try
        End Sub

    End Class

End Namespace
