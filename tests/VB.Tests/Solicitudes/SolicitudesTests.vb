Imports System.Data
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

Namespace Solicitudes

    ''' <summary>
    ''' Solicitudes Pendientes / en Trámite: the listings frmMain opens (frmListaSolicitud) and the
    ''' reports of requests in process (frmReportesSolicitudesTramite), on the report stand-ins.
    ''' </summary>
    Public Class SolicitudesTests

        ''' <summary>The Office and OpenOffice stand-ins' output folder, fresh for the test.</summary>
        Private Shared Function CarpetaOffice() As String
            ' Each call makes a new folder under the temp path, named with a GUID in "N" format
            ' (32 hex digits, no dashes), so no file left by an earlier run or another test can
            ' match the later lookup in Salida. Both environment variables are set to that same
            ' folder, and they apply to the whole test process.
            Dim carpeta As String = Path.Combine(Path.GetTempPath(), "vbtests_office_" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(carpeta)
            Environment.SetEnvironmentVariable("OFFICE_OUTPUT_DIR", carpeta)
            Environment.SetEnvironmentVariable("OPENOFFICE_OUTPUT_DIR", carpeta)
            Return carpeta
        End Function

        Private Shared Function Salida(ByVal carpeta As String, ByVal plantilla As String) As String
            ' Only file names that start with the template name and end in .txt count. When
            ' several match, the first one GetFiles returns is read. When none match, the empty
            ' string comes back, and the rejection test uses that to show that no report was
            ' written.
            Dim archivos As String() = Directory.GetFiles(carpeta, plantilla & "*.txt")
            Return If(archivos.Length = 0, "", File.ReadAllText(archivos(0)))
        End Function

        Private Shared Sub MenuDeMain(ByVal frm As Global.IxdeVio.frmMain, ByVal metodo As String)
            ' The menu handlers are private instance methods, so the lookup needs NonPublic Or
            ' Instance. Each handler is invoked with the form itself as sender and
            ' EventArgs.Empty. A misspelled handler name makes GetMethod return Nothing, so the
            ' Invoke throws and the test fails.
            frm.GetType().GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, New Object() {frm, EventArgs.Empty})
        End Sub

        <Fact>
        Public Sub ListadoPendientes_DesdeElMenu_MuestraYImprimeLasSolicitudesPendientes()
            ConexionBd()
            Dim carpeta As String = CarpetaOffice()
            ' Rows of year 1998 are cleared first, so a rerun after an interrupted run starts from
            ' the same two known rows.
            Sql("delete from solicitudes where Anio = 1998")
            ' The two rows differ only in CveEstatus and folio. Status 1 must appear in the
            ' pending listing and status 2 must not, so the test tells the two apart by status
            ' alone.
            Sql("insert into solicitudes (Anio, Folio, CURPNino, CveEstatus, FechaEmision, cFolioInternet) values (1998, 9101, 'PEND980101HDFXXX01', 1, now(), 'INT-9101')")
            Sql("insert into solicitudes (Anio, Folio, CURPNino, CveEstatus, FechaEmision, cFolioInternet) values (1998, 9102, 'TRAM980101HDFXXX02', 2, now(), 'INT-9102')")
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    main.Show()
                    MenuDeMain(main, "opcSolPenListadoSolPendientes_Click")
                    ' Single fails the test if the menu handler opened no frmListaSolicitud among
                    ' the MDI children, or more than one.
                    Dim lista As Global.IxdeVio.frmListaSolicitud = main.MdiChildren.OfType(Of Global.IxdeVio.frmListaSolicitud)().Single()
                    Dim grid As DataGridView = Busca(Of DataGridView)(lista, "dgvSolicitudes")
                    ' The new-row placeholder is skipped, and the CURP is read from the sCURPNino
                    ' column of each bound DataRowView. The cast fails if a row is bound to
                    ' anything else.
                    Dim curps As List(Of String) = grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(CType(r.DataBoundItem, DataRowView)("sCURPNino"))).ToList()
                    Assert.Empty(avisos.Textos)
                    Assert.Contains("PEND980101HDFXXX01", curps)
                    Assert.DoesNotContain("TRAM980101HDFXXX02", curps)

                    ' Printing must produce an rptListadoSolicitudes text file in the fresh
                    ' folder. That file should carry the pending title and folio INT-9101, but not
                    ' INT-9102 of the request in process.
                    Pulsa(lista, "btnImprime")
                    Dim texto As String = Salida(carpeta, "rptListadoSolicitudes")
                    Assert.Contains("RELACIÓN DE SOLICITUDES PENDIENTES DE INGRESO", texto)
                    Assert.Contains("INT-9101", texto)
                    Assert.DoesNotContain("INT-9102", texto)
                End Using
            Finally
                ' The Finally removes the test rows even when an assertion above fails.
                Sql("delete from solicitudes where Anio = 1998")
            End Try
        End Sub

        <Fact>
        Public Sub ReporteCanceladas_LlenaUnRenglonPorSolicitudCanceladaEnElPeriodo()
            ConexionBd()
            Dim carpeta As String = CarpetaOffice()
            Sql("delete from solicitudes where Anio = 1997")
            ' Both rows have status 6 and were issued on 2020-03-01. Only the cancellation date
            ' differs: 2020-03-10 falls inside the 1–31 March 2020 range set below, and 2020-04-10
            ' falls after it. So only folio 9201 should be reported.
            Sql("insert into solicitudes (Anio, Folio, CURPNino, CveEstatus, FechaEmision, dFechaCancelacion, cFolioInternet) values (1997, 9201, 'CANC970101HDFXXX01', 6, '2020-03-01', '2020-03-10', 'INT-9201')")
            Sql("insert into solicitudes (Anio, Folio, CURPNino, CveEstatus, FechaEmision, dFechaCancelacion, cFolioInternet) values (1997, 9202, 'CANC970101HDFXXX02', 6, '2020-03-01', '2020-04-10', 'INT-9202')")
            Try
                Using avisos As New Avisos(), frm As New Global.IxdeVio.frmReportesSolicitudesTramite()
                    frm.Show()
                    Busca(Of DateTimePicker)(frm, "dtpFechaInicio").Value = New Date(2020, 3, 1)
                    Busca(Of DateTimePicker)(frm, "dtpFechaFin").Value = New Date(2020, 3, 31)
                    Pulsa(frm, "btnVistaPrevia")
                    Assert.Empty(avisos.Textos)
                End Using
                Dim texto As String = Salida(carpeta, "rptSolicitudesCanceladas")
                ' Each expected entry is a cell address, a tab and a value. The single matching
                ' request must land in row 14, with its internet folio in column A and the child's
                ' CURP in column J.
                Assert.Contains("A14" & vbTab & "INT-9201", texto)
                Assert.Contains("J14" & vbTab & "CANC970101HDFXXX01", texto)
                Assert.DoesNotContain("INT-9202", texto)
            Finally
                Sql("delete from solicitudes where Anio = 1997")
            End Try
        End Sub

        <Fact>
        Public Sub ReporteCanceladas_FechaFinAnteriorALaDeInicio_SeRechazaSinAbrirExcel()
            ConexionBd()
            Dim carpeta As String = CarpetaOffice()
            Using avisos As New Avisos(), frm As New Global.IxdeVio.frmReportesSolicitudesTramite()
                frm.Show()
                ' The start date is 31 March and the end date is 1 March, so the end comes before
                ' the start. The form must show the validation message and stop before any
                ' rptSolicitudesCanceladas file is written, which the empty result from Salida
                ' confirms.
                Busca(Of DateTimePicker)(frm, "dtpFechaInicio").Value = New Date(2020, 3, 31)
                Busca(Of DateTimePicker)(frm, "dtpFechaFin").Value = New Date(2020, 3, 1)
                Pulsa(frm, "btnVistaPrevia")
                Assert.Contains("Fecha Fin no puede ser menor a Fecha Inicio.", avisos.Textos)
            End Using
            Assert.Equal("", Salida(carpeta, "rptSolicitudesCanceladas"))
        End Sub


        ''' <summary>
        ''' Control Población › Autoriza Disponibilidad de Lugares: the places authorised for a room are
        ''' sent to central (SalasDisponibilidadLugares) and kept in the room; more than the suggested
        ''' places are refused before anything is sent.
        ''' </summary>
        <Fact>
        Public Sub DisponibilidadDeLugares_SeEnviaACentralYSeGuardaEnLaSala()
            Unidad()
            ' The process from CentralPropia gets its own temp folder and fills puerto by
            ' reference. The central.xml file it keeps there is read after the run to see what was
            ' sent.
            Dim tienda As String = Path.Combine(Path.GetTempPath(), "vbtests_central_" & Guid.NewGuid().ToString("N"))
            Dim puerto As Integer
            Dim proceso As Process = AccionesTests.CentralPropia(tienda, puerto)
            ' The service address is a shared setting. Its prior value is kept here and restored
            ' in the Finally, and until then it points at the local process on the returned port.
            Dim servidor As String = BELDETOR.Framework.Util.Constants.gsServerInscripcion
            BELDETOR.Framework.Util.Constants.gsServerInscripcion = "http://127.0.0.1:" & puerto & "/SIAGC_WS/Inscripcion.asmx"
            AccionesTests.ReleeUnidad(GetType(Global.IxdeVio.Web.Service.Proxy.Inscripcion.SalaDisponibilidadLugar))
            ' Responde may be called more than once for the same form. The set lets only the first
            ' call for each frmAutorizaDisponibilidadLugares schedule the edits.
            Dim atendidas As New HashSet(Of Form)
            Try
                ' Unit 0001 replaces any existing unit row. Room Z97 takes ages 0 to 71 months and
                ' has a capacity of 10.
                Sql("delete from unidad; insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre, Capacidad, CveSubdelegacion) values ('0001', '09', 'G', '01', 'GUARDERIA ORDINARIA 0001', 1, '01')")
                Sql("insert into numerossala (CveNumeroSala, Descripcion, EdadMinima, UnidadEdadMinima, EdadMaxima, UnidadEdadMaxima) values ('Z97', 'SALA PRUEBA DISPONIBILIDAD', 0, 'M', 71, 'M')")
                Sql("insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad) values ('Z97', '0001', '09', 10)")
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    ' The handler returns False for any form other than the authorisation form,
                    ' and True for that form.
                    avisos.Responde = Function(f As Form)
                                          If Not TypeOf f Is Global.IxdeVio.frmAutorizaDisponibilidadLugares Then Return False
                                          If atendidas.Add(f) Then
                                              ' BeginInvoke queues the edits on the form's message
                                              ' loop, so they run after the form is up rather than
                                              ' inside this callback.
                                              f.BeginInvoke(New Action(Sub()
                                                                           Dim fila As DataGridViewRow = Busca(Of DataGridView)(f, "dgvDisponibilidadSalas").Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(0).Value) = "Z97")
                                                                           ' The value 11 is more than the suggested places, so
                                                                           ' the first Aceptar must be refused with the first
                                                                           ' expected message. The value 3 is then accepted.
                                                                           fila.Cells(11).Value = 11
                                                                           Pulsa(f, "btnAceptar")
                                                                           fila.Cells(11).Value = 3
                                                                           Pulsa(f, "btnAceptar")
                                                                       End Sub))
                                          End If
                                          Return True
                                      End Function
                    main.Show()
                    MenuDeMain(main, "AutorizaDisponibilidadDeLugaresToolStripMenuItem_Click")
                    ' Exactly these two messages must appear, in this order: the refusal first,
                    ' then the success.
                    Assert.Equal({"La disponibilidad autorizada en la sala de atención SALA PRUEBA DISPONIBILIDAD no debe ser mayor a la disponibilidad sugerida",
                                  "La disponibilidad de lugares se realizó correctamente"}, avisos.Textos.ToArray())
                End Using
                ' The room must end up holding 3, the accepted value, not the refused 11.
                Assert.Equal(3, CInt(Sql("select DispAutorizada from salas where CveNumeroSala = 'Z97'")))
                ' The local service's store must contain a SalasLugares element and the room key
                ' Z97, which shows the data reached it.
                Dim store As String = File.ReadAllText(Path.Combine(tienda, "central.xml"))
                Assert.Contains("<SalasLugares>", store)
                Assert.Contains("Z97", store)
            Finally
                Sql("delete from salas where CveNumeroSala = 'Z97'")
                Sql("delete from numerossala where CveNumeroSala = 'Z97'")
                Sql("delete from unidad")
                BELDETOR.Framework.Util.Constants.gsServerInscripcion = servidor
                ' The process is stopped and awaited before its folder is deleted, so the folder
                ' is no longer in use when it is removed.
                If proceso IsNot Nothing Then proceso.Kill() : proceso.WaitForExit()
                If Directory.Exists(tienda) Then Directory.Delete(tienda, True)
            End Try
        End Sub

        ''' <summary>
        ''' Solicitudes Pendientes › Depurar Solicitudes: the pending requests issued before the unit's
        ''' current cycle began (a year before its end of cycle) are deleted with their child and their
        ''' insured person still registered; a newer pending one and an older one in process stay.
        ''' </summary>
        <Fact>
        Public Sub DepurarSolicitudes_BorraLasPendientesAnterioresAlCiclo()
            ConexionBd()
            ' The result decides the cleanup. When it is True, the unit row is deleted at the end;
            ' otherwise the saved FechaFinCiclo is put back.
            Dim unidadNueva As Boolean = FilaUnidad()
            Dim finCiclo As Object = Sql("select FechaFinCiclo from unidad")
            ' With the end of cycle six months ahead, the cycle starts about six months ago. A
            ' request issued two years ago is before that start, and one issued a month ago is
            ' after it.
            Sql("update unidad set FechaFinCiclo = @p0", Date.Today.AddMonths(6))
            Sql("delete from solicitudes where Anio = 1997")
            ' The insured person, the employer link and the child form the chain behind folio
            ' 9111. After the purge, the child and the insured person must be gone.
            Sql("insert into asegurados (NSS, Nombre, ApellidoPaterno, CveEstatus) values ('99700000001', 'TUTORA', 'VENCIDA', 1)")
            Sql("insert into empresaasegurado (NSS, RegistroPatronal) values ('99700000001', '15412345108')")
            Sql("insert into ninos (CURPNino, Nombre, ApellidoPaterno, NSS, CveEstatus) values ('VENC970101HDFXXX01', 'NINO', 'VENCIDO', '99700000001', 1)")
            ' Folio 9111 is pending and two years old, so it should be purged. Folio 9112 is
            ' pending but only a month old, and 9113 is two years old but in process with status
            ' 2, so both must stay.
            Sql("insert into solicitudes (Anio, Folio, CURPNino, CveEstatus, FechaEmision) values " &
                "(1997, 9111, 'VENC970101HDFXXX01', 1, @p0), (1997, 9112, 'NUEV970101HDFXXX02', 1, @p1), (1997, 9113, 'TRAM970101HDFXXX03', 2, @p0)",
                Date.Today.AddYears(-2), Date.Today.AddMonths(-1))
            Try
                Using avisos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    avisos.Responde = Function(f As Form) Si(avisos, f)
                    main.Show()
                    MenuDeMain(main, "opcSolPenDepurarSolicitudes_Click")
                    ' The collected messages, joined with " | ", become the failure text, so an
                    ' unexpected message shows up in the test result.
                    Assert.True(avisos.Textos.Contains("Las solicitudes pendientes se depuraron correctamente."), String.Join(" | ", avisos.Textos))
                End Using
                ' string_agg lists the remaining folios in ascending order, separated by commas.
                ' The list is split and compared with {9112, 9113}.
                Assert.Equal({9112, 9113}, CStr(Sql("select string_agg(Folio::text, ',' order by Folio) from solicitudes where Anio = 1997")).Split(","c).Select(Function(f) CInt(f)).ToArray())
                Assert.Equal(0, CInt(Sql("select count(*) from ninos where CURPNino = 'VENC970101HDFXXX01'")))
                Assert.Equal(0, CInt(Sql("select count(*) from asegurados where NSS = '99700000001'")))
            Finally
                ' The cleanup removes the rows in the reverse order of their insertion: requests,
                ' child, employer link, then insured person.
                Sql("delete from solicitudes where Anio = 1997")
                Sql("delete from ninos where CURPNino = 'VENC970101HDFXXX01'")
                Sql("delete from empresaasegurado where NSS = '99700000001'")
                Sql("delete from asegurados where NSS = '99700000001'")
                If unidadNueva Then Sql("delete from unidad") Else Sql("update unidad set FechaFinCiclo = @p0", finCiclo)
            End Try
        End Sub

    End Class

End Namespace
