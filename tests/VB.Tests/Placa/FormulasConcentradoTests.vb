Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Namespace Placa

    ''' <summary>
    ''' Milk formulas, the served-ration concentrate and its monthly report through the forms frmMain
    ''' opens: the checks that keep a wrong entry out, against the SQL Server stand-in.
    ''' </summary>
    Public Class FormulasConcentradoTests

        ''' <summary>
        ''' xUnit builds a new instance of the class for each Fact, so the connection is set up
        ''' again before every test and no test depends on another's state.
        ''' </summary>
        Public Sub New()
            ConexionBd()
        End Sub

        <Fact>
        Public Sub FormulasLacteas_RechazaCurpInvalidaYMenorNoCandidato()
            Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm = AbrePlaca(Of Global.IxdeVio.frmFormulasLacteas)(main, "opcPcaCalcularFormulasLacteas_Click")
                Dim pestanas = Busca(Of TabControl)(frm, "tcFormulas")
                ' The CURP box and the add button are used with the breast-milk page selected, as
                ' a user would have it.
                pestanas.SelectedTab = pestanas.TabPages("tpLecheMaterna")
                Dim curp = Busca(Of TextBox)(frm, "txtCurp")
                curp.Text = "ABC"
                Pulsa(frm, "btnAgregar")
                ' Last() reads the message raised by the press just before it, so each assertion
                ' is tied to its own button press.
                Assert.Contains("CURP del menor", avisos.Textos.Last())

                ' A CURP of no child in an infant regimen: the command refuses it.
                curp.Text = "ZZZZ000000HDFZZZ01"
                Pulsa(frm, "btnAgregar")
                Assert.Contains("no es candidato", avisos.Textos.Last())
                ' Counts the rows whose first cell holds the refused CURP. Zero proves that the
                ' refusal also kept the child out of the list.
                Assert.Equal(0, Busca(Of DataGridView)(frm, "dgvLecheMaterna").Rows.Cast(Of DataGridViewRow)().Count(Function(r) CStr(r.Cells(0).Value) = "ZZZZ000000HDFZZZ01"))
            End Using
        End Sub

        <Fact>
        Public Sub FormulasLacteas_CalculaLasFormulasYRechazaAUnMenorFueraDeLactantes()
            ' The birth date is taken relative to today, so the child is always 20 months old
            ' whatever the run date. That is past infancy, which is what makes the command answer
            ' "no es candidato" later.
            Sql("insert into ninos (CURPNino, Nombre, FechaNacimiento, CveEstatus) values ('TFORMULA0000000001', 'MATERNAL', @p0, 3)", Date.Today.AddMonths(-20))
            ' Try/Finally removes the inserted rows even when an assertion fails.
            Try
                Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                    Dim frm = AbrePlaca(Of Global.IxdeVio.frmFormulasLacteas)(main, "opcPcaCalcularFormulasLacteas_Click")
                    ' The modified formula's bottles of the day: its dishes, the reserve and the total.
                    Pulsa(frm, "btnCalcularFormula")
                    Dim formulas = Busca(Of DataGridView)(frm, "dgvFormulas").Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToList()
                    ' Rows with a blank first cell are dropped, so only the labelled rows are
                    ' compared. Assert.Equal compares sequences element by element, so the order
                    ' of the two bottles, the reserve and the total matters too.
                    Assert.Equal({"FORMULA DE INICIO 120 ML", "FORMULA DE INICIO 150 ML", "Reserva 150 ml", "Total"}, formulas.Where(Function(t) t <> ""))

                    ' A 20-month child takes no bottles: the command's message.
                    Dim pestanas = Busca(Of TabControl)(frm, "tcFormulas")
                    pestanas.SelectedTab = pestanas.TabPages("tpLecheMaterna")
                    Busca(Of TextBox)(frm, "txtCurp").Text = "TFORMULA0000000001"
                    Pulsa(frm, "btnAgregar")
                    Assert.Contains("no es candidato", avisos.Textos.Last())
                End Using
            Finally
                ' Empties the whole formula table, not only this test's rows.
                Sql("delete from tbl_pca_formulamodprotseg")
                Sql("delete from ninos where CURPNino = 'TFORMULA0000000001'")
            End Try
        End Sub

        <Fact>
        Public Sub FormulasLacteas_BuscarLlenaLaCurpDelLactanteElegido()
            ' A three-month-old child, given a room row as well so it can be found as an enrolled
            ' infant. Cleanup deletes the room row before the child.
            Sql("insert into ninos (CURPNino, ApellidoPaterno, Nombre, FechaNacimiento, CveEstatus) values ('TLACTANTE000000001', 'BUSCADO', 'LACTANTE', @p0, 3)", Date.Today.AddMonths(-3))
            Sql("insert into salasnino (CURPNino, MesIngreso, CveNumeroSala) values ('TLACTANTE000000001', '202001', '101')")
            Try
                Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                    ' The search dialog: the infant found by its CURP is accepted.
                    LlenaUnaVez(Of Global.IxdeVio.frmBuscaNinoCurp)(avisos, Sub(f)
                                                                           Busca(Of TextBox)(f, "txtCurp").Text = "TLACTANTE000000001"
                                                                           Pulsa(f, "btnAceptar")
                                                                       End Sub)
                    Dim frm = AbrePlaca(Of Global.IxdeVio.frmFormulasLacteas)(main, "opcPcaCalcularFormulasLacteas_Click")
                    Dim pestanas = Busca(Of TabControl)(frm, "tcFormulas")
                    pestanas.SelectedTab = pestanas.TabPages("tpLecheMaterna")
                    Pulsa(frm, "btnBuscarNino")
                    ' The accepted child's CURP is copied back into the main form's box.
                    Assert.Equal("TLACTANTE000000001", Busca(Of TextBox)(frm, "txtCurp").Text)
                End Using
            Finally
                Sql("delete from salasnino where CURPNino = 'TLACTANTE000000001'")
                Sql("delete from ninos where CURPNino = 'TLACTANTE000000001'")
            End Try
        End Sub

        <Fact>
        Public Sub ConcentradoRaciones_ValidaElPeriodoYLasAsistencias()
            Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm = AbrePlaca(Of Global.IxdeVio.frmConcentradoRaciones)(main, "opcPcaConcentradoRacionesServ_Click")
                Busca(Of DateTimePicker)(frm, "dtpFechaInicio").Value = New Date(2030, 3, 8)
                Busca(Of DateTimePicker)(frm, "dtpFechaFin").Value = New Date(2030, 3, 4)
                Pulsa(frm, "btnCalcularCenso")
                Assert.Contains("no puede ser mayor", avisos.Textos.Last())

                ' Only the end moves, so the start stays on 8 March and the period becomes valid.
                Busca(Of DateTimePicker)(frm, "dtpFechaFin").Value = New Date(2030, 3, 12)
                Pulsa(frm, "btnCalcularCenso")
                Assert.Contains("No hay asistencias", avisos.Textos.Last())
                Assert.False(Busca(Of Button)(frm, "btnGenerarPlaneacionAtomatica").Enabled)
            End Using
        End Sub

        <Fact>
        Public Sub ConcentradoRaciones_VisualizarCenso_GuardarValidaYDevuelveElCensoEditado()
            ' A child present on Monday 3 March 2025; the census dialog as Visualizar Censo opens it.
            Sql("insert into ninos (CURPNino, Nombre, FechaNacimiento, CveEstatus) values ('TCENSOEDITADO00001', 'MATERNAL', '2022-12-01', 3)")
            Sql("insert into asistencias (Consecutivo, Fecha, MesIngreso, CURPNino) values (1, '2025-03-03', '202503', 'TCENSOEDITADO00001')")
            Try
                Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                    Dim frm = AbrePlaca(Of Global.IxdeVio.frmConcentradoRaciones)(main, "opcPcaConcentradoRacionesServ_Click")
                    ' 3 to 9 March 2025 is the Monday-to-Sunday week that holds the inserted
                    ' attendance.
                    Busca(Of DateTimePicker)(frm, "dtpFechaInicio").Value = New Date(2025, 3, 3)
                    Busca(Of DateTimePicker)(frm, "dtpFechaFin").Value = New Date(2025, 3, 9)
                    Pulsa(frm, "btnCalcularCenso")
                    ' The first save has txtN2DT1 empty and must be refused. The second saves 7.
                    ' Both run inside the one dialog opened by btnVisualizarCenso.
                    LlenaUnaVez(Of Global.IxdeVio.frmAdministrarCenso)(avisos, Sub(f)
                                                                               Busca(Of TextBox)(f, "txtN2DT1").Text = ""
                                                                               Pulsa(f, "btnGuardar")
                                                                               Busca(Of TextBox)(f, "txtN2DT1").Text = "7"
                                                                               Pulsa(f, "btnGuardar")
                                                                           End Sub)
                    Pulsa(frm, "btnVisualizarCenso")
                    ' Checked against all messages, not Last(), because the refusal comes before
                    ' whatever the second save shows.
                    Assert.Contains("Deberá capturar todas las asistencias del censo, verifique nuevamente.", avisos.Textos)
                    ' The 7 typed in txtN2DT1 comes back as iRacNorm2_Des, and the form marks the
                    ' census as edited.
                    Assert.Equal(7, frm.ConteosCenso.iRacNorm2_Des)
                    Assert.True(frm.CensoEditado)
                    Assert.False(Busca(Of Button)(frm, "btnVisualizarCenso").Enabled)
                End Using
            Finally
                Sql("delete from asistencias where CURPNino = 'TCENSOEDITADO00001'")
                Sql("delete from ninos where CURPNino = 'TCENSOEDITADO00001'")
            End Try
        End Sub

        <Fact>
        Public Sub ReporteConcentradoMensual_RechazaUnMesFuturo()
            Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm = AbrePlaca(Of Global.IxdeVio.frmReporteConcentradoMensual)(main, "opcPcaRptConcentradoRaciones_Click")
                ' Two months ahead always falls in a later month than the current one, whatever
                ' today's date.
                Busca(Of DateTimePicker)(frm, "dtpMes").Value = Date.Today.AddMonths(2)
                Pulsa(frm, "btnGenerar")
                Assert.Contains("posterior al mes actual", avisos.Textos.Last())
            End Using
        End Sub

        <Fact>
        Public Sub ReporteConcentradoCenso_ImprimeElPromedioDeLaSemanaComoTal()
            ' A child present on Monday 3 March 2025: the period's report ends with the week's average.
            Sql("insert into ninos (CURPNino, Nombre, FechaNacimiento, CveEstatus) values ('TCENSOREPORTE00001', 'MATERNAL', '2022-12-01', 3)")
            Sql("insert into asistencias (Consecutivo, Fecha, MesIngreso, CURPNino) values (1, '2025-03-03', '202503', 'TCENSOREPORTE00001')")
            ' A GUID in "N" format (32 hex digits, no hyphens) gives each run its own folder, so
            ' no run reads another's report.
            Dim salida As String = Path.Combine(Path.GetTempPath(), "vbtests_censo_" & Guid.NewGuid().ToString("N"))
            ' Sets a process-wide variable. The report is then read from that folder. Reporte
            ' returns "" when the file is missing, so a missing report fails the Contains checks
            ' instead of throwing.
            Environment.SetEnvironmentVariable("OFFICE_OUTPUT_DIR", salida)
            Try
                Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                    Dim frm = AbrePlaca(Of Global.IxdeVio.frmReportConcentadoCenso)(main, "opcPcaRptConcentradoYCenso_Click")
                    Busca(Of DateTimePicker)(frm, "dtpFechaInicio").Value = New Date(2025, 3, 3)
                    ' 3 to 7 March 2025 is exactly Monday to Friday of the attendance week.
                    Busca(Of DateTimePicker)(frm, "dtpFechaFin").Value = New Date(2025, 3, 7)
                    Pulsa(frm, "btnConcentrado")
                    Dim texto As String = Global.VB.Tests.AyudaPlaca.Reporte(salida, "rptConcentradoCenso.xls")
                    ' Cell A5, a tab, then the attendance day: the report's first dated row is
                    ' that Monday.
                    Assert.Contains("A5" & vbTab & "03/03/2025", texto)
                    Assert.Contains(vbTab & "Promedio semana ", texto)
                    ' 01/01/0001 is Date's default value. Its absence shows that no row, the
                    ' weekly average included, was printed as an empty date.
                    Assert.DoesNotContain("01/01/0001", texto)
                End Using
            Finally
                If Directory.Exists(salida) Then Directory.Delete(salida, True)
                Sql("delete from asistencias where CURPNino = 'TCENSOREPORTE00001'")
                Sql("delete from ninos where CURPNino = 'TCENSOREPORTE00001'")
            End Try
        End Sub

        <Fact>
        Public Sub ConcentradoRaciones_CalculaElCensoYGeneraLaPlaneacion()
            ' A child's attendance in the counting week (Monday 3 March 2025); the catalogue ships the
            ' 72 meal times of the rations. The calendar holds the last day of the planned menus.
            Catalogos()
            ' Monday plus 11 days is the Friday of the second planned week: menus 11 to 20 fill
            ' ten weekdays, Monday through that Friday. Making it a holiday forces the last menu
            ' to move.
            Dim feriado As Date = LunesPlaneado().AddDays(11)
            ' "on conflict do nothing" keeps an existing holiday on that day. Cleanup deletes only
            ' by this description.
            Sql("insert into dianolaborable values (@p0, 'PRUEBA CONCENTRADO') on conflict do nothing", feriado)
            Sql("insert into ninos (CURPNino, Nombre, FechaNacimiento, CveEstatus) values ('TPLANEACION0000001', 'LACTANTE', '2024-12-01', 3)")
            Sql("insert into asistencias (Consecutivo, Fecha, MesIngreso, CURPNino) values (1, '2025-03-03', '202503', 'TPLANEACION0000001')")
            ' Every concentrate key above this snapshot belongs to this test. BorraPlaneacion
            ' deletes just those.
            Dim concentradoPrevio As Integer = UltimoConcentrado()
            ' The cycle starts this Monday: the current week is its first, a planning week.
            Dim primeraMinuta As Object = Sql("select dPrimeraMinuta from tbl_pca_parametros where iCveParametro = 1")
            Sql("update tbl_pca_parametros set dPrimeraMinuta = @p0 where iCveParametro = 1", BELDETOR.Framework.Util.CommonUtils.GetDateFirstDayWeek(Date.Now).Date)
            Try
                Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                    Dim frm = AbrePlaca(Of Global.IxdeVio.frmConcentradoRaciones)(main, "opcPcaConcentradoRacionesServ_Click")
                    Busca(Of DateTimePicker)(frm, "dtpFechaInicio").Value = New Date(2025, 3, 3)
                    Busca(Of DateTimePicker)(frm, "dtpFechaFin").Value = New Date(2025, 3, 9)
                    Pulsa(frm, "btnCalcularCenso")
                    Assert.True(Busca(Of Button)(frm, "btnVisualizarCenso").Enabled)
                    Assert.NotNull(frm.ConteosCenso)

                    Pulsa(frm, "btnGenerarPlaneacionAtomatica")
                    Assert.Contains("correctamente", avisos.Textos.Last())
                    ' A key above the snapshot proves that a new concentrate was saved.
                    Assert.True(UltimoConcentrado() > concentradoPrevio)
                    Assert.False(Busca(Of Button)(frm, "btnGenerarPlaneacionAtomatica").Enabled)
                    ' The planned concentrate counts the pickers' period; the holiday's menu moves, none is lost.
                    Dim planeado As String = "from tbl_pca_concentradoraciones where bPlaneado and iCveConcentradoRaciones > " & concentradoPrevio
                    Assert.Equal(New Date(2025, 3, 3), CDate(Sql("select dFechaInicio " & planeado)))
                    Assert.Equal(New Date(2025, 3, 9), CDate(Sql("select dFechaFin " & planeado)))
                    Dim fechas As String = "from tbl_pca_minutadesarrollada where iCveConcentradoRaciones = (select iCveConcentradoRaciones " & planeado & ")"
                    ' Ten developed menus: none was dropped for the holiday.
                    Assert.Equal(10L, CLng(Sql("select count(*) " & fechas)))
                    ' The ::date cast ignores any time part, so a menu stamped at any hour of the
                    ' holiday would count.
                    Assert.Equal(0L, CLng(Sql("select count(*) " & fechas & " and dFechaAplicacion::date = @p0", feriado)))

                    ' Its census report is dated by the period.
                    Dim salida As String = Path.Combine(Path.GetTempPath(), "vbtests_censo_" & Guid.NewGuid().ToString("N"))
                    Environment.SetEnvironmentVariable("OFFICE_OUTPUT_DIR", salida)
                    Dim reporte = AbrePlaca(Of Global.IxdeVio.frmReportConcentadoCenso)(main, "opcPcaRptConcentradoYCenso_Click")
                    Dim concentrados = Busca(Of DataGridView)(reporte, "dgvConcentrados")
                    ' Selects the row whose first cell holds the newest concentrate key, the one
                    ' just planned.
                    concentrados.CurrentCell = concentrados.Rows.Cast(Of DataGridViewRow)().First(Function(r) CInt(r.Cells(0).Value) = UltimoConcentrado()).Cells(0)
                    Pulsa(reporte, "btnCenso")
                    Assert.Contains("A5" & vbTab & "03/03/2025", Global.VB.Tests.AyudaPlaca.Reporte(salida, "rptConcentradoCenso.xls"))
                    Directory.Delete(salida, True)
                End Using
            Finally
                ' Cleanup runs dependents before the rows they refer to. The catalogues go last
                ' because the planning's menus point at them.
                Sql("delete from dianolaborable where Descripcion = 'PRUEBA CONCENTRADO'")
                Sql("update tbl_pca_parametros set dPrimeraMinuta = @p0 where iCveParametro = 1", primeraMinuta)
                BorraPlaneacion(concentradoPrevio)
                Sql("delete from asistencias where CURPNino = 'TPLANEACION0000001'")
                Sql("delete from ninos where CURPNino = 'TPLANEACION0000001'")
                BorraCatalogos()
            End Try
        End Sub

    End Class

End Namespace
