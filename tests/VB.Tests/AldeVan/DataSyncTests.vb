Imports System.Data.SqlClient
Imports Xunit

Namespace AldeVanTests
    ''' <summary>
    ''' One sync through DataSync.SincronizaIxdeVio against the SQL Server stand-in (BaseDatos) and the
    ''' central services stand-in on 127.0.0.1:8090, whose seed registers unit 0001 of delegación 09 with
    ''' rooms and two SQL commands for it. The unit row, one unsent change of each kind (a justification,
    ''' a data version) and a closed history recovery are written before and removed after.
    ''' </summary>
    Public Class DataSyncTests
        Private Const Central As String = "http://127.0.0.1:8090/SIAGC_WS/BeldetorSyncSmartClient.asmx"
        ''' <summary>
        ''' Same path on port 1 of the local host, used as a central that cannot be reached, so a
        ''' command's failure path runs without starting any process.
        ''' </summary>
        Private Const Caido As String = "http://127.0.0.1:1/SIAGC_WS/BeldetorSyncSmartClient.asmx"

        ''' <summary>
        ''' Opens a fresh connection per call and runs the whole text as one command, so a
        ''' semicolon-separated batch of deletes and inserts goes in one round trip; the result is
        ''' the first column of the first row, which the delete/insert batches simply discard.
        ''' </summary>
        Private Shared Function Ejecuta(ByVal sql As String) As Object
            Using cn As New SqlConnection("Server=127.0.0.1," & Puerto() & ";Database=BDSIAG;User ID=sa;Password=sa")
                cn.Open()
                Return New SqlCommand(sql, cn).ExecuteScalar()
            End Using
        End Function

        <Fact>
        Public Sub SincronizaIxdeVio_baja_la_unidad_y_corre_los_comandos_de_central()
            ConexionBd()
            Dim proceso As Process = AyudaDBConfig.ArrancaCentral()
            ' The sync's own outputs (turno 02, version CAT2026, dataversionserver) are cleared
            ' first so the asserts see only what this run brought down; the unit starts named SIN
            ' SINCRONIZAR so the name check below proves the row was overwritten.
            Ejecuta("delete from unidad; delete from turno where CveTurno = '02'; delete from version where OIDVersion = 'CAT2026'; delete from dataversionserver; " &
                    "insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre, Capacidad, CveSubdelegacion) values ('0001', '09', 'G', '01', 'SIN SINCRONIZAR', 1, '01'); " &
                    "delete from justificaciones; insert into justificaciones (MesIngreso, CURPNino, Fecha, Observaciones) values ('202612', 'HEGM220505HDFRMR05', '2026-12-01', 'CITA MEDICA'); " &
                    "delete from dataversionunidad; insert into dataversionunidad (Fecha, Comando) values (now(), 'SELECT 1'); " &
                    "delete from controlhistorico; insert into controlhistorico (Cuarteto) values (0)")
            Try
                ' A New expression cannot start a VB statement on its own, so the result is taken
                ' into a variable here and Call is used in the tests below.
                Dim resultado As String = New Global.AldeVan.DataSync().SincronizaIxdeVio(Central, Nothing, Nothing, Nothing, Central)

                ' An empty string is the result this test expects from a sync that went through.
                Assert.Equal("", resultado)
                Assert.Equal("GUARDERIA ORDINARIA 0001", Ejecuta("select Nombre from unidad"))
                Assert.Equal("VESPERTINO", Ejecuta("select Descripcion from turno where CveTurno = '02'"))
                ' The seed registers two SQL commands for the unit, so running both leaves the
                ' highest recorded version at 2.
                Assert.Equal(2, CInt(Ejecuta("select max(Version) from dataversionserver")))
                ' The unit's unsent rows went up: central flagged them done and the unit marked them sent.
                Assert.False(CBool(Ejecuta("select bEnviar from justificaciones")))
                ' Both halves must hold in the one boolean column: central ran the command and
                ' sent back its parameters.
                Assert.True(CBool(Ejecuta("select Ejecutado and Parametros is not null from dataversionunidad")))
            Finally
                ' Rooms for unit 0001 come only from the sync, so they are removed here along with
                ' every seeded table; this runs even when an assert fails.
                Ejecuta("delete from unidad; delete from salas where CveNumeroUnidad = '0001'; delete from justificaciones; delete from dataversionunidad; delete from controlhistorico; " &
                        "delete from turno where CveTurno = '02'; delete from version where OIDVersion = 'CAT2026'; delete from dataversionserver")
                ' In a single-line If, every colon-separated statement belongs to Then, so
                ' WaitForExit only runs on a started process and the port is free before the next
                ' test starts central again.
                If proceso IsNot Nothing Then proceso.Kill() : proceso.WaitForExit()
            End Try
        End Sub

        ''' <summary>
        ''' A child pending upload for unit 0001 is marked sent once central accepts it.
        ''' </summary>
        <Fact>
        Public Sub DataSyncNinosCmd_marca_enviados_los_ninos_aceptados()
            ConexionBd()
            Dim proceso As Process = AyudaDBConfig.ArrancaCentral()
            ' The child is deleted before the insert so a run left over from a failed test cannot
            ' break the primary key.
            Ejecuta("delete from unidad; insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre) values ('0001', '09', 'G', '01', 'U'); " &
                    "delete from ninos where CURPNino = 'ENVI200101HDFNNN01'; insert into ninos (CURPNino, Nombre, FechaNacimiento, FechaInscripcion, CveEstatus, NumeroModificacion) " &
                    "values ('ENVI200101HDFNNN01', 'ENVIADO', '2020-01-01', '2026-01-05', 1, 0)")
            Try
                ' The table name tbl_Nino on the counts object is the only setting this command is
                ' given besides the central URL.
                Call New Global.AldeVan.DataSyncNinosCmd(Central, Nothing, New BELDETOR.Dto.ConteoTablasDto() With {.sNombreTabla = "tbl_Nino"}).Execute()
                Assert.False(CBool(Ejecuta("select bEnviar from ninos where CURPNino = 'ENVI200101HDFNNN01'")))
            Finally
                Ejecuta("delete from unidad; delete from ninos where CURPNino = 'ENVI200101HDFNNN01'")
                If proceso IsNot Nothing Then proceso.Kill() : proceso.WaitForExit()
            End Try
        End Sub

        ''' <summary>
        ''' With central out of reach, a child, a food-stock row and a staff course pending upload are not counted as received there.
        ''' </summary>
        <Fact>
        Public Sub Sin_central_los_pendientes_no_cuentan_como_recibidos()
            ' No central process is started here; every command goes to the unreachable URL.
            ConexionBd()
            Ejecuta("delete from unidad; insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre) values ('0001', '09', 'G', '01', 'U'); " &
                    "insert into ninos (CURPNino, Nombre, FechaNacimiento, FechaInscripcion, CveEstatus, NumeroModificacion) values ('CAID200101HDFNNN01', 'CAIDO', '2020-01-01', '2026-01-05', 1, 0); " &
                    "insert into tbl_pca_stockalimentos_detalle (iCveStockAlimentos, cPresentacion, dExistencia, dFechaEntrada) values (1, 'CAIDO', 1, '2026-01-05'); " &
                    "insert into tbl_personaldatoscomplementarios (cCurp, cCurso, iHoras, iCveTipoDocumento, iEstatus, dPeriodoDesde, dPeriodoHasta) values ('CAID800101HDFLLL01', 'CAIDO', 1, 1, 1, '2020-01-01', '2020-02-01')")
            ' Each command fills its own counts object, so each can be checked separately after
            ' the three run.
            Dim ninos As New BELDETOR.Dto.ConteoTablasDto(), stock As New BELDETOR.Dto.ConteoTablasDto(), cursos As New BELDETOR.Dto.ConteoTablasDto()
            Try
                Call New Global.AldeVan.DataSyncNinosCmd(Caido, Nothing, ninos).Execute()
                Call New Global.AldeVan.DataSynctbl_Pca_StockAlimentos_DetalleCmd(Caido, Nothing, stock).Execute()
                Call New Global.AldeVan.DataSyncPersonalDatosComplementaCmd(Caido, Nothing, cursos).Execute()
                ' Assert.Equal on two integer arrays compares them element by element, so each of
                ' the three received-at-central counts must be zero.
                Assert.Equal({0, 0, 0}, {ninos.iNumeroRegistrosCentral, stock.iNumeroRegistrosCentral, cursos.iNumeroRegistrosCentral})
                ' Or does not short-circuit: the assert passes only when both the children's and
                ' the courses' status are False; the stock status is not checked.
                Assert.False(ninos.bEstatus Or cursos.bEstatus)
            Finally
                Ejecuta("delete from unidad; delete from ninos where CURPNino = 'CAID200101HDFNNN01'; delete from tbl_pca_stockalimentos_detalle where cPresentacion = 'CAIDO'; delete from tbl_personaldatoscomplementarios where cCurso = 'CAIDO'")
            End Try
        End Sub

        ''' <summary>
        ''' A work-experience row goes out with its own phone, not its reference.
        ''' </summary>
        <Fact>
        Public Sub DataSyncPersonalExperienciaProfCmd_envia_el_telefono()
            ConexionBd()
            Ejecuta("delete from unidad; insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre) values ('0001', '09', 'G', '01', 'U'); " &
                    "insert into tbl_personalexperienciaprof (cCurp, cCompania, cReferencia, cTelefono, iEstatus) values ('TELE800101HDFLLL01', 'ACME', 'JUAN PEREZ', '5551234567', 1)")
            Try
                ' Central is unreachable, yet the row is still read afterwards from the shared
                ' EnvioInformacion instance, so the payload built for sending is checked without
                ' any server.
                Call New Global.AldeVan.DataSyncPersonalExperienciaProfCmd(Caido, Nothing, New BELDETOR.Dto.ConteoTablasDto()).Execute()
                ' Single throws unless exactly one collected row has this CURP; the seed row's
                ' reference is a name and its phone a number, so a swapped field would fail here.
                Assert.Equal("5551234567", Global.IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosPersonalExperienciaProf.Cast(Of BELDETOR.Dto.BDSIAGSync.PersonalExperienciaProfDtoSync)().Single(Function(p) p.Curp = "TELE800101HDFLLL01").Telefono)
            Finally
                Ejecuta("delete from unidad; delete from tbl_personalexperienciaprof where cCurp = 'TELE800101HDFLLL01'")
            End Try
        End Sub
    End Class
End Namespace
