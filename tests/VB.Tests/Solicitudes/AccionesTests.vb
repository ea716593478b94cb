Imports System.IO
Imports System.Linq
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms
Imports BELDETOR.Framework.Util
Imports Xunit

Namespace Solicitudes

    ''' <summary>
    ''' frmAcciones as frmMain opens it from Solicitudes Pendientes › Registro: registering a
    ''' request, moving it on (pending to in process) and the tutor's rights validity, against the
    ''' SQL Server and central stand-ins.
    ''' </summary>
    Public Class AccionesTests
        Implements IDisposable

        ''' <summary>Whether Catalogos added the unit row (removed after: the tests that follow add their own).</summary>
        Private unidadNueva As Boolean

        ''' <summary>
        ''' xUnit builds a new instance of this class for each test and disposes it after that test,
        ''' so unidadNueva reflects only the test just run. When it is set, every row of unidad is
        ''' deleted, not only the one added, so the next test starts with no unit and adds its own.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If unidadNueva Then Sql("delete from unidad")
        End Sub

        ''' <summary>A CURP that passes the field's check (birth date 200101, sex H).</summary>
        Private Shared Function Curp(ByVal inicio As String) As String
            ' The result is inicio, the fixed part for the birth date and sex, five random capital
            ' letters from A to Z, a literal "0" and one random digit from 0 to 9. With a
            ' four-letter inicio that makes 18 characters. The random letters make it unlikely
            ' that two calls, or rows left by other runs, share a CURP.
            Dim r As New Random()
            Return inicio & "200101H" & New String(Enumerable.Range(0, 5).Select(Function(i) ChrW(AscW("A"c) + r.Next(26))).ToArray()) & "0" & r.Next(10).ToString()
        End Function

        ''' <summary>
        ''' Evaluated once, when the class is first used. A child born 20 months ago falls in a 12
        ''' to 71 month room and outside a 0 to 6 month room, which is what the room tests below
        ''' rely on.
        ''' </summary>
        Private Shared ReadOnly Nacimiento As Date = Date.Today.AddMonths(-20)

        ''' <summary>
        ''' Busca finds the control by its designer name, so renaming a text box on the form breaks
        ''' every test that types into it through this helper.
        ''' </summary>
        Private Shared Sub Texto(ByVal frm As Form, ByVal nombre As String, ByVal valor As String)
            Busca(Of TextBox)(frm, nombre).Text = valor
        End Sub

        ''' <summary>The request's fields that the form requires, all valid.</summary>
        Private Shared Sub LlenaSolicitud(ByVal frm As Form, ByVal curpNino As String, ByVal nss As String)
            ' The child's CURP and the NSS come from the caller so the test can find and delete
            ' the rows afterwards. The tutor's CURP is generated anew on every call because no
            ' assertion reads it back.
            Texto(frm, "txtNCURP", curpNino)
            Texto(frm, "txtNNombre", "NINO")
            Texto(frm, "txtNApellidoPaterno", "SOLICITUD")
            Busca(Of DateTimePicker)(frm, "dtNFechaNacimiento").Value = Nacimiento
            Texto(frm, "txtANSS", nss)
            Texto(frm, "txtANombre", "TUTORA")
            Texto(frm, "txtAApellidoPaterno", "SOLICITUD")
            Texto(frm, "txtACURP", Curp("TUSA"))
            Texto(frm, "txtAEmail", "tutora@prueba.mx")
            Texto(frm, "txtATelefono", "5555555555")
            Texto(frm, "txtACalle", "CALLE")
            Texto(frm, "txtANumeroExterior", "1")
            Texto(frm, "txtAColonia", "CENTRO")
            Texto(frm, "txtACodigoPostal", "06000")
            Texto(frm, "txtERazonSocial", "EMPRESA")
            Texto(frm, "txtERegistroPatronal", "15412345108")
            Texto(frm, "txtECalle", "CALLE")
            Texto(frm, "txtENumeroExterior", "2")
            Texto(frm, "txtEColonia", "CENTRO")
            Texto(frm, "txtECodigoPostal", "06000")
            Texto(frm, "txtETelefono", "5555555556")
        End Sub

        ''' <summary>The unit; the catalogues the form's combos load ship with the database (01_data.sql).</summary>
        Private Sub Catalogos()
            ' The value FilaUnidad returns is kept in unidadNueva, which Dispose checks before it
            ' deletes the unit rows.
            Unidad()
            unidadNueva = FilaUnidad()
        End Sub

        Private Shared Function NssValido() As String
            ' Next excludes its upper bound, so the nine digits run from 100000000 to 999999998.
            ' With the leading 8 that gives ten digits, and DigitoNss adds one more computed from
            ' them, for an 11-digit NSS.
            Dim diez As String = "8" & New Random().Next(100000000, 999999999).ToString()
            Return diez & DigitoNss(diez)
        End Function

        ''' <summary>Without central at hand (ExisteConexion False) the request is saved on its own.</summary>
        <Fact>
        Public Sub Registro_AgregaLaSolicitudPendiente_DesdeElMenu()
            Catalogos()
            Dim curpNino As String = Curp("SOLA")
            Dim nss As String = NssValido()
            Dim servidor As String = Constants.gsServerInscripcion
            ' Port 1 on loopback refuses the connection, so every call to central fails. That
            ' sends Aceptar down the path where the request is saved locally only. The previous
            ' address is kept in servidor and restored in Finally, so later tests see the
            ' configured server even when an assertion throws.
            Constants.gsServerInscripcion = "http://127.0.0.1:1/SIAGC_WS/Inscripcion.asmx"
            Try
                ' Avisos records every message the forms show. The main form and Avisos are both
                ' disposed when the Using ends, before the database is checked, so the rows read
                ' below are what the form left after closing.
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolPenRegistro_Click")
                    Pulsa(frm, "btnAgregar")
                    LlenaSolicitud(frm, curpNino, nss)
                    Pulsa(frm, "btnAceptar")
                    Assert.Contains("La solicitud se registró correctamente.", avisos.Textos)
                End Using
                ' Status 1 is a pending request. The second query proves that the child row was
                ' linked to the NSS typed into txtANSS, not to some other tutor.
                Assert.Equal(1, CInt(Sql("select CveEstatus from solicitudes where CURPNino = @p0", curpNino)))
                Assert.Equal(nss, CStr(Sql("select NSS from ninos where CURPNino = @p0", curpNino)))
            Finally
                Constants.gsServerInscripcion = servidor
                ' The rows go in the same order as BorraPendiente: the request, then the child,
                ' then the employer link and the tutor, both keyed by NSS.
                Sql("delete from solicitudes where CURPNino = @p0", curpNino)
                Sql("delete from ninos where CURPNino = @p0", curpNino)
                Sql("delete from empresaasegurado where NSS = @p0", nss)
                Sql("delete from asegurados where NSS = @p0", nss)
            End Try
        End Sub

        ''' <summary>A tutor who is a Becario DRARONO (matrícula given): the registro patronal the form fixes passes its check and the request is saved with it.</summary>
        <Fact>
        Public Sub Registro_TutorBecarioDRARONO_SeGuardaConElRegistroPatronalDRARONO()
            Catalogos()
            Dim curpNino As String = Curp("SOLB")
            Dim nss As String = NssValido()
            Dim servidor As String = Constants.gsServerInscripcion
            Constants.gsServerInscripcion = "http://127.0.0.1:1/SIAGC_WS/Inscripcion.asmx"
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolPenRegistro_Click")
                    Pulsa(frm, "btnAgregar")
                    LlenaSolicitud(frm, curpNino, nss)
                    ' With the DRARONO tutor type chosen and a matrícula given, the form uses its
                    ' own registro patronal in place of the typed "15412345108". The assertion
                    ' below reads back which one reached empresaasegurado.
                    Busca(Of RadioButton)(frm, "rbTipoTutorBecarioDRARONO").Checked = True
                    Texto(frm, "txtEMatricula", "A0001234")
                    Pulsa(frm, "btnAceptar")
                    ' The joined notices become the failure text, so a refused save reports what
                    ' the form actually said.
                    Assert.True(avisos.Textos.Contains("La solicitud se registró correctamente."), String.Join(" | ", avisos.Textos))
                End Using
                Assert.Equal(Constants.sRegistroPatronalDRARONO, CStr(Sql("select RegistroPatronal from empresaasegurado where NSS = @p0", nss)))
            Finally
                Constants.gsServerInscripcion = servidor
                BorraPendiente(curpNino, nss)
            End Try
        End Sub

        ''' <summary>
        ''' A central stand-in of the test's own (its store fresh from the seed) on a free port; the
        ''' process.
        ''' </summary>
        Friend Shared Function CentralPropia(ByVal tienda As String, ByRef puerto As Integer) As Process
            ' Binding to port 0 makes the system pick a free port. The port is read from the
            ' endpoint, and the listener is stopped so the stub process can bind the same port.
            Dim libre As New TcpListener(IPAddress.Loopback, 0)
            libre.Start()
            puerto = CType(libre.LocalEndpoint, IPEndPoint).Port
            libre.Stop()
            Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            ' Starting from the test binaries' folder, the loop climbs one parent at a time until
            ' it reaches a folder that contains "stubs". That folder is taken as the repository
            ' root for the stub's relative path.
            Do Until Directory.Exists(Path.Combine(d.FullName, "stubs"))
                d = d.Parent
            Loop
            ' The stub runs under mono and takes two arguments, the port and the store folder.
            ' Both paths are quoted so spaces in them survive.
            Dim p As Process = Process.Start("mono", """" & Path.Combine(d.FullName, "stubs/CentralServices/bin/Debug/CentralServices.exe") & """ " & puerto & " """ & tienda & """")
            ' The loop polls up to 60 times, 500 ms apart, for about 30 seconds in all. The first
            ' connection that succeeds means the stub is listening, and the process is returned at
            ' once.
            For i As Integer = 1 To 60
                Try
                    Using t As New TcpClient("127.0.0.1", puerto)
                        Return p
                    End Using
                Catch ex As SocketException
                    Threading.Thread.Sleep(500)
                End Try
            Next
            ' When no connection ever succeeds, the process is still returned, so the caller can
            ' always kill it in its Finally.
            Return p
        End Function

        ''' <summary>
        ''' The proxies keep the unit's header of their first use (a single instance each): dropped, so
        ''' that the next use reads the unit of the test.
        ''' </summary>
        Friend Shared Sub ReleeUnidad(ParamArray singletons As Type())
            For Each singleton As Type In singletons
                ' The loop finds the one non-public static field whose type is the class itself,
                ' which holds the instance, and sets it to Nothing. Single throws when a type has
                ' no such field or has more than one.
                singleton.GetFields(BindingFlags.NonPublic Or BindingFlags.Static).Single(Function(f) f.FieldType Is singleton).SetValue(Nothing, Nothing)
            Next
        End Sub

        ''' <summary>
        ''' With central at hand, Aceptar downloads the online requests central holds for the unit
        ''' (its seed: WEB-2026-1001 pending and WEB-2026-1002 in process), saves them with the new
        ''' one, confirms them to central and shows them in frmListaSolicitudesProcesadas.
        ''' </summary>
        <Fact>
        Public Sub Registro_ConCentral_DescargaLasSolicitudesEnLineaYMuestraLasProcesadas()
            Catalogos()
            ' A new folder name for each run, so the stub starts from its seed rather than from a
            ' store an earlier run changed.
            Dim tienda As String = Path.Combine(Path.GetTempPath(), "vbtests_central_" & Guid.NewGuid().ToString("N"))
            Dim puerto As Integer
            Dim proceso As Process = CentralPropia(tienda, puerto)
            Dim servidores As String() = {Constants.gsServerInscripcion, Constants.gsServerBELDETORSync}
            ' Both the download service and the sync service point to the same stub on the chosen
            ' port.
            Constants.gsServerInscripcion = "http://127.0.0.1:" & puerto & "/SIAGC_WS/Inscripcion.asmx"
            Constants.gsServerBELDETORSync = "http://127.0.0.1:" & puerto & "/SIAGC_WS/BeldetorSyncSmartClient.asmx"
            ' The cached instances are dropped after the addresses change and before the form
            ' opens. That way the first use in this test builds them against the stub, with the
            ' unit inserted below.
            ReleeUnidad(GetType(Global.IxdeVio.Web.Service.Proxy.Inscripcion.DescargaSol), GetType(Global.IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion))
            ' These are the two children's CURPs in the stub's seed. Index 0 is the pending
            ' request and index 1 is the one in process, as the assertions on status 1 and 2 below
            ' show.
            Dim descargadas As String() = {"PEGC240101HDFRRR06", "HEGM230606MDFRML07"}
            Dim curpNino As String = Curp("DESA")
            Dim nss As String = NssValido()
            Dim procesadas As New List(Of String)
            Dim total As String = ""
            Try
                ' Every unit row is replaced by the one central knows. unidadNueva is then set by
                ' hand, so Dispose removes this row even though Catalogos may have found the unit
                ' already there.
                Sql("delete from unidad; insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre, Capacidad, CveSubdelegacion) values ('0001', '09', 'G', '01', 'GUARDERIA ORDINARIA 0001', 1, '01')")
                unidadNueva = True
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    ' The handler takes only the processed-requests list. It copies each row as
                    ' "CURP|status" along with the total box, closes the list with Aceptar and
                    ' returns True. For any other form it returns False.
                    avisos.Responde = Function(f As Form)
                                          If Not TypeOf f Is Global.IxdeVio.frmListaSolicitudesProcesadas Then Return False
                                          Dim grid As DataGridView = Busca(Of DataGridView)(f, "dgvSolicitudes")
                                          procesadas.AddRange(grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("sCURPNino").Value) & "|" & CStr(r.Cells("icveEstatus").Value)))
                                          total = Busca(Of TextBox)(f, "TxtSolProcesadas").Text
                                          Pulsa(f, "btnAceptar")
                                          Return True
                                      End Function
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolPenRegistro_Click")
                    Pulsa(frm, "btnAgregar")
                    LlenaSolicitud(frm, curpNino, nss)
                    Pulsa(frm, "btnAceptar")
                    Assert.True(avisos.Textos.Contains("La solicitud se registró correctamente."), String.Join(" | ", avisos.Textos))
                End Using
                Assert.Equal("2", total)
                ' The sort is ordinal, so the "HEGM…" CURP with status 2 comes before the "PEGC…"
                ' CURP with status 1. That is why the expected array starts with descargadas(1).
                Assert.Equal({descargadas(1) & "|2", descargadas(0) & "|1"}, procesadas.OrderBy(Function(c) c).ToArray())
                Assert.Equal("WEB-2026-1001", CStr(Sql("select cFolioInternet from solicitudes where CURPNino = @p0 and CveEstatus = 1", descargadas(0))))
                Assert.Equal("WEB-2026-1002", CStr(Sql("select cFolioInternet from solicitudes where CURPNino = @p0 and CveEstatus = 2", descargadas(1))))
                Assert.Equal(1, CInt(Sql("select CveEstatus from solicitudes where CURPNino = @p0", curpNino)))
                ' Central marks both downloaded (ConfirmaSolicitudDescargada).
                Dim store As String = File.ReadAllText(Path.Combine(tienda, "central.xml"))
                ' Splitting on the marker gives one piece more than the number of times it occurs.
                ' Two confirmed downloads give three pieces, and 3 minus 1 is 2.
                Assert.Equal(2, store.Split({"<Descargada>true</Descargada>"}, StringSplitOptions.None).Length - 1)
            Finally
                For Each curp As String In descargadas.Concat({curpNino})
                    ' The downloaded children carry the NSS from central's data, so it is read
                    ' from ninos. When that lookup gives Nothing, the test's own NSS is used
                    ' instead.
                    BorraPendiente(curp, CStr(If(Sql("select NSS from ninos where CURPNino = @p0", curp), nss)))
                Next
                Constants.gsServerInscripcion = servidores(0)
                Constants.gsServerBELDETORSync = servidores(1)
                ' The stub is killed and awaited before its folder is deleted, so no file in the
                ' store is still held open.
                If proceso IsNot Nothing Then proceso.Kill() : proceso.WaitForExit()
                If Directory.Exists(tienda) Then Directory.Delete(tienda, True)
            End Try
        End Sub

        ''' <summary>
        ''' An empty child CURP must stop Aceptar. No success message appears, and no tutor row is
        ''' written for the NSS, so nothing of the request is saved in part.
        ''' </summary>
        <Fact>
        Public Sub Registro_SinCurpDelNino_NoSeGuarda()
            Catalogos()
            Dim nss As String = NssValido()
            Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolPenRegistro_Click")
                Pulsa(frm, "btnAgregar")
                LlenaSolicitud(frm, "", nss)
                Pulsa(frm, "btnAceptar")
                Assert.DoesNotContain("La solicitud se registró correctamente.", avisos.Textos)
            End Using
            Assert.Equal(0, CInt(Sql("select count(*) from asegurados where NSS = @p0", nss)))
        End Sub

        ''' <summary>A pending request (status 1, or the status given) of this year with its child and tutor; its folio as the form takes it.</summary>
        Private Shared Function Pendiente(ByVal folio As Integer, ByVal curpNino As String, ByVal nss As String, Optional ByVal estatus As Short = 1) As String
            ' The tutor, child, employer link and request are inserted in that order. The child is
            ' 20 months old, and the tutor's CURP is random because nothing reads it back.
            Sql("insert into asegurados (NSS, Nombre, ApellidoPaterno, ApellidoMaterno, Genero, CveEstatus, CveDelegacion, CveUnidadMedica, CURP, CorreoElectronico) " &
                "values (@p0, 'TUTORA', 'PENDIENTE', 'Z', 'M', 1, '09', '001', @p1, 'tutora@prueba.mx')", nss, Curp("TUPE"))
            Sql("insert into ninos (CURPNino, Nombre, ApellidoPaterno, ApellidoMaterno, FechaNacimiento, NSS, Genero, CveEstatus) values (@p0, 'NINO', 'PENDIENTE', 'Z', @p1, @p2, 'H', 1)",
                curpNino, Date.Today.AddMonths(-20), nss)
            Sql("insert into empresaasegurado (NSS, RegistroPatronal, RazonSocial, CveModalidad) values (@p0, '15412345108', 'EMPRESA', '10')", nss)
            ' @p3 is the status. Only status 2 (in process) gets a FechaTramite; for any other
            ' status the case has no else and the column stays null.
            Sql("insert into solicitudes (Anio, Folio, CURPNino, CveEstatus, FechaEmision, FechaTramite) values (@p0, @p1, @p2, @p3, now(), case when @p3 = 2 then now() end)", CShort(Date.Today.Year), folio, curpNino, estatus)
            ' The folio is "99Z999", then the year's last two digits, then the number padded to
            ' four digits. For folio 9304 in a year ending in yy, that gives "99Z999yy9304", 12
            ' characters in all.
            Return "99Z999" & (Date.Today.Year Mod 100).ToString("00") & folio.ToString("0000")
        End Function

        ''' <summary>
        ''' Children go before parents: the request by the child's CURP, then the child, then the
        ''' employer link and tutor by NSS.
        ''' </summary>
        Private Shared Sub BorraPendiente(ByVal curpNino As String, ByVal nss As String)
            Sql("delete from solicitudes where CURPNino = @p0", curpNino)
            Sql("delete from ninos where CURPNino = @p0", curpNino)
            Sql("delete from empresaasegurado where NSS = @p0", nss)
            Sql("delete from asegurados where NSS = @p0", nss)
        End Sub

        ''' <summary>Clicks a button as the user does: its tab shown first.</summary>
        Private Shared Sub Clic(ByVal frm As Form, ByVal boton As String)
            ' Every TabPage between the button and the form is made the selected tab of its
            ' TabControl, from the inside outward. PerformClick raises Click only for a button
            ' that can be selected, so a button on a hidden tab would do nothing.
            Dim b As Button = Busca(Of Button)(frm, boton)
            Dim c As Control = b.Parent
            Do Until c Is Nothing
                If TypeOf c Is TabPage Then CType(c.Parent, TabControl).SelectedTab = CType(c, TabPage)
                c = c.Parent
            Loop
            b.PerformClick()
        End Sub

        ''' <summary>The grid filled once, on opening, shows the request's folio (the columns named before the source is set).</summary>
        <Fact>
        Public Sub Registro_AlAbrirListaLasPendientesConSuFolio()
            Catalogos()
            Dim curpNino As String = Curp("LISA")
            Dim nss As String = NssValido()
            Dim folio As String = Pendiente(9304, curpNino, nss)
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolPenRegistro_Click")
                    ' Cell 0 of each row holds the folio shown. The query is lazy and runs when
                    ' Assert.Contains enumerates it, while the form is still open.
                    Dim folios = Busca(Of DataGridView)(frm, "dgvSSolicitudes").Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value))
                    ' The unit's keys lead the folio shown; its year and number end it.
                    Assert.Contains(folios, Function(f) f.EndsWith(folio.Substring(6)))
                End Using
            Finally
                BorraPendiente(curpNino, nss)
            End Try
        End Sub

        <Fact>
        Public Sub Tramitar_LaSolicitudPendientePasaAEnTramite()
            Catalogos()
            Dim curpNino As String = Curp("TRAA")
            Dim nss As String = NssValido()
            Dim folio As String = Pendiente(9302, curpNino, nss)
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolPenRegistro_Click")
                    Texto(frm, "txtFolio", folio)
                    ' Cambio de estado happens first. The fields are filled after it so that they
                    ' hold valid values when Aceptar checks them.
                    Clic(frm, "btnCambioEstado")
                    LlenaSolicitud(frm, curpNino, nss)
                    Clic(frm, "btnAceptar")
                    Assert.True(avisos.Textos.Contains("La solicitud se guardó correctamente."), String.Join(" | ", avisos.Textos))
                End Using
                ' 2 is in process. The request must also have a FechaTramite, which Pendiente left
                ' null for status 1.
                Assert.Equal(2, CInt(Sql("select CveEstatus from solicitudes where CURPNino = @p0", curpNino)))
                Assert.NotNull(Sql("select FechaTramite from solicitudes where CURPNino = @p0", curpNino))
            Finally
                BorraPendiente(curpNino, nss)
            End Try
        End Sub

        ''' <summary>
        ''' Registro, folio, Cancelar (btnEliminar, Sí), Aceptar: with the reason list left on its placeholder the
        ''' form asks for the reason and the request keeps its status; with a reason chosen it is
        ''' cancelled (4) with that reason and its log row names the session's user.
        ''' </summary>
        <Fact>
        Public Sub Cancelar_PideElMotivoYCancelaConElElegido()
            Catalogos()
            Dim curpNino As String = Curp("CANA")
            Dim nss As String = NssValido()
            Dim folio As String = Pendiente(9311, curpNino, nss)
            Dim usuario As String = Constants.NombreCompleto
            ' A user name unique to this test, so the log row can be told apart from any other.
            ' The old name is restored in Finally.
            Constants.NombreCompleto = "USUARIO " & curpNino
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    ' The handler Si answers the confirmation that Cancelar raises, as the user
                    ' would with Sí.
                    avisos.Responde = Function(f) Si(avisos, f)
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolPenRegistro_Click")
                    Texto(frm, "txtFolio", folio)
                    Clic(frm, "btnConsultar")
                    ' The designer hides Cancelar (btnEliminar), so its click is raised directly.
                    GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Busca(Of Button)(frm, "btnEliminar"), New Object() {EventArgs.Empty})
                    Texto(frm, "txtObservaCancela", "LO PIDE LA TUTORA")
                    Clic(frm, "btnAceptar")
                    ' A reason list left on its placeholder must be refused, and the request still
                    ' pending (1) proves nothing was written.
                    Assert.Contains("Favor de capturar el motivo y las observaciones de la cancelación.", avisos.Textos)
                    Assert.Equal(1, CInt(Sql("select CveEstatus from solicitudes where CURPNino = @p0", curpNino)))

                    ' 3S is a Short. SelectedValue matches items by comparing boxed values, so the
                    ' literal must have the type the list's values carry.
                    Busca(Of ComboBox)(frm, "cmbMotivoCancelacion").SelectedValue = 3S
                    Clic(frm, "btnAceptar")
                    Assert.True(avisos.Textos.Contains("La solicitud se canceló correctamente."), String.Join(" | ", avisos.Textos))
                End Using
                Assert.Equal(4, CInt(Sql("select CveEstatus from solicitudes where CURPNino = @p0", curpNino)))
                Assert.Equal(3, CInt(Sql("select iIdMotivoCancelacion from solicitudes where CURPNino = @p0", curpNino)))
                ' The log row is described by the four-digit year followed by the folio number
                ' 9311.
                Assert.Equal("USUARIO " & curpNino, CStr(Sql("select NombreUsuario from bitacora where Descripcion = @p0", Date.Today.Year.ToString("0000") & "9311")))
            Finally
                Constants.NombreCompleto = usuario
                Sql("delete from bitacora where Descripcion = @p0", Date.Today.Year.ToString("0000") & "9311")
                BorraPendiente(curpNino, nss)
            End Try
        End Sub

        ''' <summary>
        ''' Solicitudes en Trámite › Registro, folio, Cancelar, Aceptar: the cancelled request in process
        ''' gives its place back to the room of the child's age, not to the first room of the list.
        ''' </summary>
        <Fact>
        Public Sub Cancelar_EnTramiteDevuelveElLugarASuSala()
            Catalogos()
            Dim curpNino As String = Curp("CATA")
            Dim nss As String = NssValido()
            Dim folio As String = Pendiente(9313, curpNino, nss, 2)
            ' The first regular room is for babies; the 20-month-old's room comes second.
            Sql("insert into numerossala (CveNumeroSala, Descripcion, EdadMinima, UnidadEdadMinima, EdadMaxima, UnidadEdadMaxima, CveRegimen) values ('995', 'SALA PRUEBA BEBES', 0, 'M', 6, 'M', '01'), ('996', 'SALA PRUEBA MATERNALES', 12, 'M', 71, 'M', '01')")
            ' Both rooms start with DispAutorizada 0, so the one that rises to 1 is the one that
            ' got the place back.
            Sql("insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad, DispAutorizada) values ('995', 'Z999', '99', 10, 0), ('996', 'Z999', '99', 10, 0)")
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    avisos.Responde = Function(f) Si(avisos, f)
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolTramRegistro_Click")
                    Texto(frm, "txtFolio", folio)
                    Clic(frm, "btnConsultar")
                    GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Busca(Of Button)(frm, "btnEliminar"), New Object() {EventArgs.Empty})
                    Texto(frm, "txtObservaCancela", "LO PIDE LA TUTORA")
                    Busca(Of ComboBox)(frm, "cmbMotivoCancelacion").SelectedValue = 1S
                    Clic(frm, "btnAceptar")
                    Assert.True(avisos.Textos.Contains("La solicitud se canceló correctamente."), String.Join(" | ", avisos.Textos))
                End Using
                ' The child is 20 months old, so only room 996 (12 to 71 months) matches its age.
                ' Room 995 (0 to 6 months) comes first in the list and must stay at 0.
                Assert.Equal(1, CInt(Sql("select DispAutorizada from salas where CveNumeroSala = '996'")))
                Assert.Equal(0, CInt(Sql("select DispAutorizada from salas where CveNumeroSala = '995'")))
            Finally
                Sql("delete from bitacora where Descripcion = @p0", Date.Today.Year.ToString("0000") & "9313")
                BorraPendiente(curpNino, nss)
                Sql("delete from salas where CveNumeroSala in ('995', '996')")
                Sql("delete from numerossala where CveNumeroSala in ('995', '996')")
            End Try
        End Sub

        ''' <summary>
        ''' Solicitudes en Trámite › Registro, Inscribir: the request in process (2) is accepted and
        ''' its child enrolled (3) in the room of its age; with the orientation talk not before the
        ''' enrolment date it is refused.
        ''' </summary>
        <Fact>
        Public Sub Inscribir_LaSolicitudEnTramitePasaAInscrito()
            Catalogos()
            Dim curpNino As String = Curp("INSA")
            Dim nss As String = NssValido()
            Dim folio As String = Pendiente(9306, curpNino, nss, 2)
            ' A regular room (regime 01) of the unit for the child's age.
            Sql("insert into numerossala (CveNumeroSala, Descripcion, EdadMinima, UnidadEdadMinima, EdadMaxima, UnidadEdadMaxima, CveRegimen) values ('997', 'SALA PRUEBA INSCRIPCION', 0, 'M', 71, 'M', '01')")
            Sql("insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad) values ('997', 'Z999', '99', 10)")
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolTramRegistro_Click")
                    Texto(frm, "txtFolio", folio)
                    Clic(frm, "btnConsultar")
                    Clic(frm, "btnCambioEstado")
                    LlenaSolicitud(frm, curpNino, nss)
                    ' The talk and the enrolment fall on the same day, and the form refuses that
                    ' because the talk must come strictly before the enrolment.
                    Busca(Of DateTimePicker)(frm, "dtSFechaInscripcion").Value = Date.Today
                    Busca(Of DateTimePicker)(frm, "dtSFechaPlatica").Value = Date.Today
                    Busca(Of ComboBox)(frm, "cbNSalaActual").SelectedValue = "997"
                    ' The room and shift are chosen by their keys. The room is the "997" just
                    ' created for the unit, in the 0 to 71 month range.
                    Busca(Of ComboBox)(frm, "cbNTurno").SelectedValue = "01"
                    Clic(frm, "btnAceptar")
                    Assert.Contains("La plática de orientación inicial debe ser anterior a la fecha de inscripción del niño.", String.Join(" | ", avisos.Textos))

                    ' A week before the enrolment satisfies the check, so the second Aceptar
                    ' enrols the child.
                    Busca(Of DateTimePicker)(frm, "dtSFechaPlatica").Value = Date.Today.AddDays(-7)
                    Clic(frm, "btnAceptar")
                    Assert.True(avisos.Textos.Contains("El niño se inscribió correctamente."), String.Join(" | ", avisos.Textos))
                End Using
                Assert.Equal(3, CInt(Sql("select CveEstatus from solicitudes where CURPNino = @p0", curpNino)))
                ' Enrolment sets status 3 on both the request and the child, and records the room
                ' in salasnino.
                Assert.Equal(3, CInt(Sql("select CveEstatus from ninos where CURPNino = @p0", curpNino)))
                Assert.Equal("997", CStr(Sql("select CveNumeroSala from salasnino where CURPNino = @p0", curpNino)))
            Finally
                Borra(curpNino)
                BorraPendiente(curpNino, nss)
                Sql("delete from salas where CveNumeroSala = '997'")
                Sql("delete from numerossala where CveNumeroSala = '997'")
            End Try
        End Sub

        ''' <summary>A request processed on a Tuesday: its limit date is the later one, counted from the non-required exam.</summary>
        <Fact>
        Public Sub Consultar_TramitadaEnMartes_LimiteDesdeElExamenNoRequisitado()
            Catalogos()
            Dim curpNino As String = Curp("MARA")
            Dim nss As String = NssValido()
            Dim folio As String = Pendiente(9314, curpNino, nss, 2)
            ' Processing is set on a Tuesday and the non-required exam two weeks later. The
            ' expected limit is one week after the exam date, the later of the candidate limits.
            Sql("update solicitudes set FechaTramite = '2026-01-06', dFechaExamenNoRequisitado = '2026-01-20' where CURPNino = @p0", curpNino)
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolTramRegistro_Click")
                    Texto(frm, "txtFolio", folio)
                    Clic(frm, "btnConsultar")
                    Assert.Equal(New Date(2026, 1, 27), Busca(Of DateTimePicker)(frm, "dtSFechaLimite").Value.Date)
                End Using
            Finally
                BorraPendiente(curpNino, nss)
            End Try
        End Sub

        <Fact>
        Public Sub Requisitos_SeImprimenConLosDatosDeLaSolicitud()
            Catalogos()
            ' A new folder for each run, so only the report this test produces can match the file
            ' search below.
            Dim carpeta As String = IO.Path.Combine(IO.Path.GetTempPath(), "vbtests_req_" & Guid.NewGuid().ToString("N"))
            IO.Directory.CreateDirectory(carpeta)
            ' The output folder is given under both variable names, so the report lands here
            ' whichever of the two the form reads.
            Environment.SetEnvironmentVariable("OFFICE_OUTPUT_DIR", carpeta)
            Environment.SetEnvironmentVariable("OPENOFFICE_OUTPUT_DIR", carpeta)
            Dim curpNino As String = Curp("REQA")
            Dim nss As String = NssValido()
            Dim folio As String = Pendiente(9304, curpNino, nss)
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolPenRegistro_Click")
                    Texto(frm, "txtFolio", folio)
                    Clic(frm, "btnNSolicitudInsc")
                    Assert.True(avisos.Textos.Count = 0, String.Join(" | ", avisos.Textos))
                End Using
                ' Exactly one requirements report must appear. Each bookmark is a tab-separated
                ' line of "bookmark", the field name and its value.
                Dim archivos As String() = IO.Directory.GetFiles(carpeta, "rptRequisitos*.txt")
                Assert.Single(archivos)
                Dim salida As String = IO.File.ReadAllText(archivos(0))
                Assert.Contains("bookmark" & vbTab & "CURPNino" & vbTab & curpNino, salida)
                Assert.Contains("bookmark" & vbTab & "NSS" & vbTab & nss, salida)
            Finally
                BorraPendiente(curpNino, nss)
            End Try
        End Sub

        ''' <summary>
        ''' Documentos entregados and Discapacidades of a request in process, opened from frmAcciones while
        ''' the request is being modified: the document and the disability chosen are recorded for the
        ''' child. With an invalid folio they do not open.
        ''' </summary>
        <Fact>
        Public Sub DocumentosYDiscapacidades_SeRegistranParaElNinoDeLaSolicitud()
            Catalogos()
            ' A document group and a disability group of the test's own, both keyed Z9 with item
            ' Z901, so the tree node can be found by its tag and the rows removed afterwards.
            Sql("insert into grupodocumento (CveGrupoDocumento, Descripcion) values ('Z9', 'DOCUMENTOS PRUEBA')")
            Sql("insert into documento (CveGrupoDocumento, CveDocumento, Descripcion, Discapacidad) values ('Z9', 'Z901', 'ACTA PRUEBA', false)")
            Sql("insert into grupodiscapacidad (CveGrupoDiscapacidad, Descripcion) values ('Z9', 'DISCAPACIDADES PRUEBA')")
            Sql("insert into discapacidad (CveGrupoDiscapacidad, CveDiscapacidad, Descripcion) values ('Z9', 'Z901', 'DISCAPACIDAD PRUEBA')")
            Dim curpNino As String = Curp("DOCA")
            Dim nss As String = NssValido()
            Dim folio As String = Pendiente(9305, curpNino, nss, 2)
            Dim atendidas As New HashSet(Of Form)
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    avisos.Responde = Function(f As Form)
                                          ' The tree to use depends on the form: tvPorEntregar for
                                          ' documents, tvExistentes for disabilities. Any other
                                          ' form gets Nothing and is left alone by returning
                                          ' False.
                                          Dim arbol As String = If(TypeOf f Is Global.IxdeVio.frmDocumentosEntregados, "tvPorEntregar", If(TypeOf f Is Global.IxdeVio.frmDiscapacidades, "tvExistentes", Nothing))
                                          If arbol Is Nothing Then Return False
                                          ' HashSet.Add is True only the first time a form is
                                          ' seen, so the work is queued once per form even if the
                                          ' handler runs again. The form is still claimed on every
                                          ' call.
                                          If atendidas.Add(f) Then
                                              ' BeginInvoke posts the work to the form's message
                                              ' queue. It then runs once the dialog is shown and
                                              ' pumping messages, not inside the handler.
                                              f.BeginInvoke(New Action(Sub()
                                                                           Dim tv As TreeView = Busca(Of TreeView)(f, arbol)
                                                                           ' The search looks only at second-level nodes, the
                                                                           ' items under each group. The tag is the item key, a
                                                                           ' dash, then the group key, so Z901 in group Z9
                                                                           ' reads "Z901-Z9". Single throws when there is no
                                                                           ' match or more than one.
                                                                           tv.SelectedNode = tv.Nodes.Cast(Of TreeNode)().SelectMany(Function(g) g.Nodes.Cast(Of TreeNode)()).Single(Function(n) CStr(n.Tag) = "Z901-Z9")
                                                                           Pulsa(f, "btnAgregar")
                                                                           Pulsa(f, "btnSalir")
                                                                       End Sub))
                                          End If
                                          Return True
                                      End Function
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolTramRegistro_Click")
                    Texto(frm, "txtFolio", folio)
                    Clic(frm, "btnModificar")
                    ' Dropping the first character leaves an 11-character folio. The form reports
                    ' it as invalid and opens neither dialog, which the empty set confirms.
                    Texto(frm, "txtFolio", folio.Substring(1))
                    Clic(frm, "btnNDocsEntregados")
                    Assert.Contains("Folio Inválido", avisos.Textos)
                    Assert.Empty(atendidas)

                    Texto(frm, "txtFolio", folio)
                    Clic(frm, "btnNDocsEntregados")
                    Clic(frm, "btnNDiscapacidades")
                    ' One form for documents and one for disabilities. Each was handled exactly
                    ' once.
                    Assert.Equal(2, atendidas.Count)
                End Using
                Assert.Equal(1, CInt(Sql("select count(*) from documentosnino where CURPNino = @p0 and CveGrupoDocumento = 'Z9' and CveDocumento = 'Z901'", curpNino)))
                ' The disability must be open-ended, with no end date recorded.
                Assert.Equal(1, CInt(Sql("select count(*) from discapacidadesnino where CURPNino = @p0 and CveDiscapacidad = 'Z901' and FechaFinDiscapacidad is null", curpNino)))
            Finally
                Sql("delete from documentosnino where CURPNino = @p0", curpNino)
                Sql("delete from discapacidadesnino where CURPNino = @p0", curpNino)
                Sql("delete from documento where CveGrupoDocumento = 'Z9'")
                Sql("delete from grupodocumento where CveGrupoDocumento = 'Z9'")
                Sql("delete from discapacidad where CveGrupoDiscapacidad = 'Z9'")
                Sql("delete from grupodiscapacidad where CveGrupoDiscapacidad = 'Z9'")
                BorraPendiente(curpNino, nss)
            End Try
        End Sub

        ''' <summary>
        ''' Solicitudes en Trámite › Registro, Modificar › Examen médico as the user opens it (the
        ''' question on the tutor's format answered Sí); llena works on the exam form once shown, which
        ''' is closed if it still stands after.
        ''' </summary>
        Private Shared Sub Examen(ByVal avisos As Avisos, ByVal main As Global.IxdeVio.frmMain, ByVal folio As String, ByVal llena As Action(Of Form))
            ' LlenaUnaVez is set up before the menu opens, so the exam form is handled as soon as
            ' it appears. atendido reports afterwards whether that happened.
            Dim atendido As Func(Of Boolean) = LlenaUnaVez(Of Global.IxdeVio.frmExamenMedico)(avisos, llena)
            Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolTramRegistro_Click")
            Texto(frm, "txtFolio", folio)
            Clic(frm, "btnModificar")
            Clic(frm, "btnNExamenMedico")
            Assert.True(atendido(), String.Join(" | ", avisos.Textos))
            ' The handler is cleared, so later dialogs in the same Using are not treated as the
            ' exam form.
            avisos.Responde = Nothing
        End Sub

        ''' <summary>The exam's fields as a doctor fills them, then Aceptar; the child fit unless permanente.</summary>
        Private Shared Sub LlenaExamen(ByVal f As Form, ByVal permanente As Boolean)
            Texto(f, "txtMadreEdad", "30")
            Texto(f, "txtPesoPerinatal", "3.2")
            Busca(Of RadioButton)(f, "rbPadecimientoNoControladoSi").Checked = True
            ' permanente picks which radio is checked: Sí for permanent conditions makes the child
            ' unfit, No keeps it fit. The uncontrolled condition is always answered Sí.
            Busca(Of RadioButton)(f, If(permanente, "rbCondicionesPermanentesSi", "rbCondicionesPermanentesNo")).Checked = True
            Texto(f, "txtNombreMedico", "MEDICO PRUEBA")
            ' The button is found under its designer name, btnAcepatar, as written. PerformClick
            ' is called directly rather than through Clic.
            Busca(Of Button)(f, "btnAcepatar").PerformClick()
        End Sub

        ''' <summary>
        ''' A child found fit keeps its request in process (2) without cancellation data and its room
        ''' keeps its places, and the exam's log row names the session's user; Inscribir then enrols it (3) in the catalogue's room of its age (104,
        ''' the room key as the enrolment age check reads it).
        ''' </summary>
        <Fact>
        Public Sub ExamenMedico_NinoApto_QuedaEnTramiteYSeInscribe()
            Catalogos()
            ' Central is started for the exam tests that save, and the returned process is killed
            ' in Finally.
            Dim proceso As Process = AyudaDBConfig.ArrancaCentral()
            Dim curpNino As String = Curp("EXAP")
            Dim nss As String = NssValido()
            Dim folio As String = Pendiente(9307, curpNino, nss, 2)
            Dim usuario As String = Constants.NombreCompleto
            Constants.NombreCompleto = "USUARIO " & curpNino
            ' Room 104 of unit Z999 starts with 5 places. A fit child must leave it at 5; the
            ' unfit test expects 6.
            Sql("insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad, DispAutorizada) values ('104', 'Z999', '99', 10, 5)")
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Examen(avisos, main, folio, Sub(f) LlenaExamen(f, False))
                    ' The exam's log row (described by year and folio) names the session's user.
                    Assert.Equal("USUARIO " & curpNino, CStr(Sql("select NombreUsuario from bitacora where Descripcion = @p0", Date.Today.Year.ToString("0000") & "9307")))
                    Assert.Equal(1, CInt(Sql("select count(*) from examenmedico where CURPNino = @p0", curpNino)))
                    Assert.Equal(2, CInt(Sql("select CveEstatus from solicitudes where CURPNino = @p0", curpNino)))
                    Assert.IsType(Of DBNull)(Sql("select iIdMotivoCancelacion from solicitudes where CURPNino = @p0", curpNino))
                    Assert.Equal(5, CInt(Sql("select DispAutorizada from salas where CveNumeroSala = '104' and CveNumeroUnidad = 'Z999'")))

                    ' Examen opened this frmAcciones, and it is the last one among the main form's
                    ' MDI children. The enrolment continues on the same form.
                    Dim frm As Global.IxdeVio.frmAcciones = main.MdiChildren.OfType(Of Global.IxdeVio.frmAcciones)().Last()
                    Texto(frm, "txtFolio", folio)
                    Clic(frm, "btnConsultar")
                    Clic(frm, "btnCambioEstado")
                    LlenaSolicitud(frm, curpNino, nss)
                    Busca(Of DateTimePicker)(frm, "dtSFechaInscripcion").Value = Date.Today
                    Busca(Of DateTimePicker)(frm, "dtSFechaPlatica").Value = Date.Today.AddDays(-7)
                    Busca(Of ComboBox)(frm, "cbNSalaActual").SelectedValue = "104"
                    Busca(Of ComboBox)(frm, "cbNTurno").SelectedValue = "01"
                    Clic(frm, "btnAceptar")
                    Assert.True(avisos.Textos.Contains("El niño se inscribió correctamente."), String.Join(" | ", avisos.Textos))
                    ' A success message alone is not enough: no notice may start with "Ocurrió un
                    ' error" either.
                    Assert.DoesNotContain(avisos.Textos, Function(t) t.StartsWith("Ocurrió un error"))
                End Using
                Assert.Equal(3, CInt(Sql("select CveEstatus from solicitudes where CURPNino = @p0", curpNino)))
                Assert.Equal("104", CStr(Sql("select CveNumeroSala from salasnino where CURPNino = @p0", curpNino)))
            Finally
                Constants.NombreCompleto = usuario
                Sql("delete from bitacora where Descripcion = @p0", Date.Today.Year.ToString("0000") & "9307")
                Sql("delete from examenmedico where CURPNino = @p0", curpNino)
                Borra(curpNino)
                BorraPendiente(curpNino, nss)
                Sql("delete from salas where CveNumeroSala = '104' and CveNumeroUnidad = 'Z999'")
                If proceso IsNot Nothing Then proceso.Kill() : proceso.WaitForExit()
            End Try
        End Sub

        ''' <summary>A child with permanent conditions (not fit) has the request cancelled (0) and the room's place returned.</summary>
        <Fact>
        Public Sub ExamenMedico_NinoNoApto_CancelaLaSolicitudYDevuelveElLugar()
            Catalogos()
            Dim proceso As Process = AyudaDBConfig.ArrancaCentral()
            Dim curpNino As String = Curp("EXNA")
            Dim nss As String = NssValido()
            Dim folio As String = Pendiente(9308, curpNino, nss, 2)
            Sql("insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad, DispAutorizada) values ('104', 'Z999', '99', 10, 5)")
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Examen(avisos, main, folio, Sub(f) LlenaExamen(f, True))
                End Using
                Assert.Equal(0, CInt(Sql("select CveEstatus from solicitudes where CURPNino = @p0", curpNino)))
                ' An unfit child ends with status 0 and reason 6. The room's places go from 5 to
                ' 6.
                Assert.Equal(6, CInt(Sql("select iIdMotivoCancelacion from solicitudes where CURPNino = @p0", curpNino)))
                Assert.Equal(6, CInt(Sql("select DispAutorizada from salas where CveNumeroSala = '104' and CveNumeroUnidad = 'Z999'")))
            Finally
                Sql("delete from examenmedico where CURPNino = @p0", curpNino)
                BorraPendiente(curpNino, nss)
                Sql("delete from salas where CveNumeroSala = '104' and CveNumeroUnidad = 'Z999'")
                If proceso IsNot Nothing Then proceso.Kill() : proceso.WaitForExit()
            End Try
        End Sub

        ''' <summary>Aceptar on the first tab, the doctor's fields on another one left empty: the form asks for them and saves nothing.</summary>
        <Fact>
        Public Sub ExamenMedico_SinDatosDelMedico_PideLosCamposObligatorios()
            Catalogos()
            Dim curpNino As String = Curp("EXAA")
            Dim nss As String = NssValido()
            Dim folio As String = Pendiente(9303, curpNino, nss, 2)
            Sql("insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad, DispAutorizada) values ('104', 'Z999', '99', 10, 5)")
            Dim nombre As String = ""
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Examen(avisos, main, folio, Sub(f)
                                                    ' The form loads the child's name and both surnames
                                                    ' from Pendiente's rows, joined by spaces: "NINO",
                                                    ' "PENDIENTE" and "Z".
                                                    nombre = Busca(Of TextBox)(f, "txtNombreMenor").Text
                                                    ' Aceptar is pressed from the first tab, so the
                                                    ' required fields on the other tabs are checked even
                                                    ' though they are not in view.
                                                    Busca(Of TabControl)(f, "TabControl1").SelectedIndex = 0
                                                    Busca(Of Button)(f, "btnAcepatar").PerformClick()
                                                    f.Close()
                                                End Sub)
                    Assert.Contains("Favor de capturar los campos obligatorios marcados con *.", avisos.Textos)
                End Using
                Assert.Equal("NINO PENDIENTE Z", nombre)
                Assert.Equal(0, CInt(Sql("select count(*) from examenmedico where CURPNino = @p0", curpNino)))
            Finally
                BorraPendiente(curpNino, nss)
                Sql("delete from salas where CveNumeroSala = '104' and CveNumeroUnidad = 'Z999'")
            End Try
        End Sub

        ''' <summary>Aceptar with Edad de la madre, then Peso perinatal, left empty asks for the required fields and saves nothing; filled, the exam is saved.</summary>
        <Fact>
        Public Sub ExamenMedico_SinEdadDeLaMadreOPesoPerinatal_PideLosCamposObligatorios()
            Catalogos()
            Dim proceso As Process = AyudaDBConfig.ArrancaCentral()
            Dim curpNino As String = Curp("EXAE")
            Dim nss As String = NssValido()
            Dim folio As String = Pendiente(9310, curpNino, nss, 2)
            Sql("insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad, DispAutorizada) values ('104', 'Z999', '99', 10, 5)")
            ' -1 marks the count as never read. Reaching 0 proves the query ran after the two
            ' refused attempts.
            Dim guardados As Integer = -1
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Examen(avisos, main, folio, Sub(f)
                                                    Texto(f, "txtNombreMedico", "MEDICO PRUEBA")
                                                    Texto(f, "txtPesoPerinatal", "3.2")
                                                    Busca(Of Button)(f, "btnAcepatar").PerformClick()
                                                    Texto(f, "txtMadreEdad", "30")
                                                    Texto(f, "txtPesoPerinatal", "")
                                                    Busca(Of Button)(f, "btnAcepatar").PerformClick()
                                                    ' The count is taken inside the handler, after both
                                                    ' refusals and before LlenaExamen saves, so it shows
                                                    ' that neither refused attempt wrote a row.
                                                    guardados = CInt(Sql("select count(*) from examenmedico where CURPNino = @p0", curpNino))
                                                    LlenaExamen(f, False)
                                                End Sub)
                    Assert.Equal(2, avisos.Textos.Where(Function(t) t = "Favor de capturar los campos obligatorios marcados con *.").Count())
                End Using
                Assert.Equal(0, guardados)
                Assert.Equal(1, CInt(Sql("select count(*) from examenmedico where CURPNino = @p0", curpNino)))
            Finally
                Sql("delete from examenmedico where CURPNino = @p0", curpNino)
                BorraPendiente(curpNino, nss)
                Sql("delete from salas where CveNumeroSala = '104' and CveNumeroUnidad = 'Z999'")
                If proceso IsNot Nothing Then proceso.Kill() : proceso.WaitForExit()
            End Try
        End Sub

        ''' <summary>
        ''' The exam's tabs and group boxes carry captions (not their designer names), and every field
        ''' outside a captioned group box has a captioned label on its left.
        ''' </summary>
        <Fact>
        Public Sub ExamenMedico_CadaCampoTieneSuTitulo()
            Catalogos()
            Dim curpNino As String = Curp("EXAT")
            Dim nss As String = NssValido()
            Dim folio As String = Pendiente(9309, curpNino, nss, 2)
            Sql("insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad, DispAutorizada) values ('104', 'Z999', '99', 10, 5)")
            Dim faltan As New List(Of String)
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Examen(avisos, main, folio, Sub(f)
                                                    faltan.AddRange(SinTitulo(f))
                                                    f.Close()
                                                End Sub)
                End Using
                Assert.Empty(faltan)
            Finally
                BorraPendiente(curpNino, nss)
                Sql("delete from salas where CveNumeroSala = '104' and CveNumeroUnidad = 'Z999'")
            End Try
        End Sub

        ''' <summary>The tabs and group boxes without a caption of their own, and the fields without one.</summary>
        Private Shared Function SinTitulo(ByVal c As Control) As List(Of String)
            Dim lista As New List(Of String)
            For Each h As Control In c.Controls
                If TypeOf h Is TabPage OrElse TypeOf h Is GroupBox Then
                    ' A tab or group box fails when its text is blank or still equals its designer
                    ' name.
                    If h.Text.Trim = "" OrElse h.Text = h.Name Then lista.Add(h.Name)
                ElseIf TypeOf h Is TextBox OrElse TypeOf h Is ComboBox OrElse TypeOf h Is DateTimePicker Then
                    ' A field passes when its container is a group box with a caption. Otherwise
                    ' it needs a sibling label with text whose right edge is at or left of the
                    ' field's left edge and whose top is within 4 pixels. For a label with top 10
                    ' and right 100 and a field with left 110, a field top of 13 passes and 16
                    ' fails.
                    If Not (TypeOf c Is GroupBox AndAlso c.Text.Trim <> "") AndAlso
                       Not c.Controls.OfType(Of Label)().Any(Function(l) l.Text.Trim <> "" AndAlso l.Right <= h.Left AndAlso Math.Abs(l.Top - h.Top) <= 4) Then lista.Add(h.Name)
                End If
                ' The recursion descends into every child, so fields inside nested tabs and group
                ' boxes are checked against their own container.
                lista.AddRange(SinTitulo(h))
            Next
            Return lista
        End Function

        <Fact>
        Public Sub VigenciaDeDerechos_ConsultaACentralPorNss()
            Catalogos()
            Dim proceso As Process = AyudaDBConfig.ArrancaCentral()
            ' The unit central knows (its header authorises the call).
            Sql("delete from unidad; insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre, Capacidad, CveSubdelegacion) values ('0001', '09', 'G', '01', 'GUARDERIA ORDINARIA 0001', 1, '01')")
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcSolTramRegistro_Click")
                    Pulsa(frm, "btnAgregar")
                    ' The stub central answers this NSS as having rights, and the form fills
                    ' txtACertificacionDerecho with the certification date central returns.
                    Texto(frm, "txtANSS", "12345678903")
                    Clic(frm, "btnNVigenciaDerecho")
                    Assert.True(avisos.Textos.Contains("El asegurado cuenta con vigencia de derechos."), String.Join(" | ", avisos.Textos))
                    Assert.Equal("2015-03-01", Busca(Of TextBox)(frm, "txtACertificacionDerecho").Text)

                    Texto(frm, "txtANSS", "34567890123")
                    Clic(frm, "btnNVigenciaDerecho")
                    Assert.Contains("El asegurado no cuenta con vigencia de derechos.", avisos.Textos)

                    ' A three-digit NSS is refused before any call, with the request to capture
                    ' the NSS.
                    Texto(frm, "txtANSS", "123")
                    Clic(frm, "btnNVigenciaDerecho")
                    Assert.Contains("Favor de capturar el NSS del asegurado.", avisos.Textos)
                End Using
            Finally
                ' All unit rows are deleted, since this test replaced them with the one central
                ' knows.
                Sql("delete from unidad")
                If proceso IsNot Nothing Then proceso.Kill() : proceso.WaitForExit()
            End Try
        End Sub

    End Class

End Namespace
