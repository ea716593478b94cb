/*
 * Checks that unit data sent through the sync command is read back by the records command, joined
 * to its delegation and locality descriptions. Borra clears the test unit, locality and
 * delegation, and runs both before and after the test so rows from an earlier run do not get in
 * the way.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Command.DataSync;
using BELDETOR.Command.Expediente;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using CSharp.Tests.DbAcceso;
using Xunit;

namespace CSharp.Tests.DbUnidad
{
    /// <summary>
    /// The unit's data as central sends it (DataSyncActualizarUnidadCmd) and as the forms read it
    /// (ExpBuscarDatosUnidadCmd), against the stand-in and the database built from database/. The
    /// unit T098 of delegation 98 is written for the test and removed after it, as the database
    /// holds one unit.
    /// </summary>
    public class UnidadTests
    {
        public UnidadTests() { ConexionBd.Asegura(); }

        static void Sql(string texto)
        {
            // The port comes from SQLSTANDIN_PORT, or 1433 when that variable is unset or empty.
            string puerto = Environment.GetEnvironmentVariable("SQLSTANDIN_PORT");
            using (var con = new SqlConnection("Data Source=127.0.0.1," + (string.IsNullOrEmpty(puerto) ? "1433" : puerto)
                                               + ";Initial Catalog=BDSIAG;User ID=sa;Password=sa"))
            using (var cmd = new SqlCommand(texto, con))
            {
                con.Open();
                cmd.ExecuteNonQuery();
            }
        }

        static void Borra()
        {
            // The unit goes first, then the locality and delegation it refers to.
            Sql("delete from unidad where CveDelegacion = '98' and CveNumeroUnidad = 'T098'");
            Sql("delete from localidad where CveDelegacion = '98'");
            Sql("delete from delegacion where CveDelegacion = '98'");
        }

        [Fact]
        public void DatosDeLaUnidad_SeActualizanYSeLeenConDelegacionYLocalidad()
        {
            Borra();
            try
            {
                Sql("insert into delegacion (CveDelegacion, Descripcion, DescripcionCorta) values ('98', 'DELEGACION PRUEBA', 'PRUEBA')");
                Sql("insert into localidad (CveDelegacion, CveLocalidad, Descripcion) values ('98', '0098', 'LOCALIDAD PRUEBA')");
                // The unit starts with the name ANTES, so the name read later proves the update
                // replaced it.
                Sql("insert into unidad (CveNumeroUnidad, CveDelegacion, Nombre) values ('T098', '98', 'ANTES')");

                // Only the time of day matters in the two hour fields; the exit time must read
                // back unchanged.
                var unidad = new UnidadDto
                {
                    sCveDelegacion = "98", sCveNumeroUnidad = "T098", sCveTipoUnidad = "", sNombre = "GUARDERIA PRUEBA",
                    sDirectora = "DIRECTORA PRUEBA", sTelefono = "5550000", sExtension = "10", sCorreoElectronico = "g@prueba.mx",
                    iCapacidad = 120, doCuota = 150, dFechaFinCiclo = new DateTime(2027, 7, 15), sCveLocalidad = "0098",
                    dHoraEntrada = new DateTime(2000, 1, 1, 7, 0, 0), dHoraSalida = new DateTime(2000, 1, 1, 16, 0, 0),
                    sIncorporacionSEP = "SEP-123", sRegistroSEP = "REG-9", iCveEstatus = 3
                };
                Assert.Empty(new DataSyncActualizarUnidadCmd(unidad).Execute());

                var lectura = new ExpBuscarDatosUnidadCmd(new UnidadDto { sCveDelegacion = "98", sCveNumeroUnidad = "T098", sCveLocalidad = "0098" });
                Assert.Empty(lectura.Execute());
                UnidadExtendedDto datos = lectura.GetResultDatosUnidad();
                Assert.Equal("DELEGACION PRUEBA", datos.sDescDelegacion);
                Assert.Equal("GUARDERIA PRUEBA", datos.sNombre);
                Assert.Equal("DIRECTORA PRUEBA", datos.sDirectora);
                Assert.Equal("SEP-123", datos.sIncorporacionSEP);
                Assert.Equal(new DateTime(2027, 7, 15), datos.dFechaFinCiclo);
                Assert.Equal(new DateTime(2000, 1, 1, 16, 0, 0), datos.dHoraSalida);
                Assert.Equal("LOCALIDAD PRUEBA", datos.sDescLocalidad);

                // Locality 0099 was never written, so the start date read for it is null.
                var otraLocalidad = new ExpBuscarDatosUnidadCmd(new UnidadDto { sCveDelegacion = "98", sCveNumeroUnidad = "T098", sCveLocalidad = "0099" });
                otraLocalidad.Execute();
                Assert.Null(otraLocalidad.GetResultsUnidadFechaInicio());
            }
            finally
            {
                Borra();
            }
        }
    }
}
