Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports BELDETOR.Framework.Util
Imports Xunit

Namespace AldeVanTests
    ''' <summary>
    ''' One sync through DataSync.SincronizaIxdeVio against the stand-ins on 127.0.0.1: the SQL Server
    ''' stand-in (port 1433) over the database built from database/, and the central services stand-in
    ''' (port 8090) with its seed (unit 0001 of delegación 09, rooms 01-03, two SQL commands for the unit).
    ''' conn.xml is read beside the entry assembly, so the runner runs without app domains.
    ''' </summary>
    Public Class DataSyncTests
        Private Const Central As String = "http://127.0.0.1:8090/SIAGC_WS/BeldetorSyncSmartClient.asmx"
        Private Const Conexion As String = "Server=127.0.0.1,1433;Database=BDSIAG;User ID=sa;Password=sa;Pooling=false"

        Private Shared Function Ejecuta(ByVal sql As String) As Object
            Using cn As New SqlConnection(Conexion)
                cn.Open()
                Return New SqlCommand(sql, cn).ExecuteScalar()
            End Using
        End Function

        Private Shared Sub EscribeConn()
            Dim crypto As New Cryptography("<CRYPTO_PASSWORD>", "<CRYPTO_SALT>")
            Dim ruta As String = Path.Combine(Path.GetDirectoryName(Assembly.GetEntryAssembly().Location), "conn.xml")
            File.WriteAllText(ruta, "<Conn><Server>" & crypto.Encrypt("127.0.0.1,1433") & "</Server><DB>" & crypto.Encrypt("BDSIAG") &
                              "</DB><User>" & crypto.Encrypt("sa") & "</User><Pwd>" & crypto.Encrypt("sa") & "</Pwd></Conn>")
        End Sub

        <Fact>
        Public Sub SincronizaIxdeVio_baja_la_unidad_y_corre_los_comandos_de_central()
            EscribeConn()
            Ejecuta("delete from unidad; delete from turno where CveTurno = '02'; delete from version where OIDVersion = 'CAT2026'; delete from dataversionserver; " &
                    "insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre, Capacidad, CveSubdelegacion) values ('0001', '09', 'G', '01', 'SIN SINCRONIZAR', 1, '01')")

            Dim resultado As String = New Global.AldeVan.DataSync().SincronizaIxdeVio(Central, Nothing, Nothing, Nothing, Central)

            Assert.DoesNotContain("NOK", resultado)
            Assert.Equal("GUARDERIA ORDINARIA 0001", Ejecuta("select Nombre from unidad"))
            Assert.Equal("VESPERTINO", Ejecuta("select Descripcion from turno where CveTurno = '02'"))
            Assert.Equal(2, CInt(Ejecuta("select max(Version) from dataversionserver")))
        End Sub
    End Class
End Namespace
