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
            Ejecuta("delete from unidad; delete from turno where CveTurno = '02'; delete from version where OIDVersion = 'CAT2026'; delete from dataversionserver; " &
                    "insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre, Capacidad, CveSubdelegacion) values ('0001', '09', 'G', '01', 'SIN SINCRONIZAR', 1, '01'); " &
                    "delete from justificaciones; insert into justificaciones (MesIngreso, CURPNino, Fecha, Observaciones) values ('202612', 'HEGM220505HDFRMR05', '2026-12-01', 'CITA MEDICA'); " &
                    "delete from dataversionunidad; insert into dataversionunidad (Fecha, Comando) values (now(), 'SELECT 1'); " &
                    "delete from controlhistorico; insert into controlhistorico (Cuarteto) values (0)")
            Try
                Dim resultado As String = New Global.AldeVan.DataSync().SincronizaIxdeVio(Central, Nothing, Nothing, Nothing, Central)

                Assert.Equal("", resultado)
                Assert.Equal("GUARDERIA ORDINARIA 0001", Ejecuta("select Nombre from unidad"))
                Assert.Equal("VESPERTINO", Ejecuta("select Descripcion from turno where CveTurno = '02'"))
                Assert.Equal(2, CInt(Ejecuta("select max(Version) from dataversionserver")))
                ' The unit's unsent rows went up: central flagged them done and the unit marked them sent.
                Assert.False(CBool(Ejecuta("select bEnviar from justificaciones")))
                Assert.True(CBool(Ejecuta("select Ejecutado and Parametros is not null from dataversionunidad")))
            Finally
                Ejecuta("delete from unidad; delete from salas where CveNumeroUnidad = '0001'; delete from justificaciones; delete from dataversionunidad; delete from controlhistorico; " &
                        "delete from turno where CveTurno = '02'; delete from version where OIDVersion = 'CAT2026'; delete from dataversionserver")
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
            Ejecuta("delete from unidad; insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre) values ('0001', '09', 'G', '01', 'U'); " &
                    "delete from ninos where CURPNino = 'ENVI200101HDFNNN01'; insert into ninos (CURPNino, Nombre, FechaNacimiento, FechaInscripcion, CveEstatus, NumeroModificacion) " &
                    "values ('ENVI200101HDFNNN01', 'ENVIADO', '2020-01-01', '2026-01-05', 1, 0)")
            Try
                Call New Global.AldeVan.DataSyncNinosCmd(Central, Nothing, New BELDETOR.Dto.ConteoTablasDto() With {.sNombreTabla = "tbl_Nino"}).Execute()
                Assert.False(CBool(Ejecuta("select bEnviar from ninos where CURPNino = 'ENVI200101HDFNNN01'")))
            Finally
                Ejecuta("delete from unidad; delete from ninos where CURPNino = 'ENVI200101HDFNNN01'")
                If proceso IsNot Nothing Then proceso.Kill() : proceso.WaitForExit()
            End Try
        End Sub
    End Class
End Namespace
