using System;
using BELDETOR.Command.Inicio;
using BELDETOR.Dto;
using Xunit;

namespace CSharp.Tests.DbAcceso
{
    /// <summary>
    /// The start's check of the sync service's install record (InstalacionServicioWin) through
    /// InicioVerificaServicioWindowsCmd, against the stand-in and the database built from database/.
    /// </summary>
    public class ServicioWindowsTests
    {
        public ServicioWindowsTests() { ConexionBd.Asegura(); }

        static int Verifica(string version, bool instalado)
        {
            int llamadas = 0;
            var cmd = new InicioVerificaServicioWindowsCmd(new InstalacionServicioWinExtendedDto { sTabla = "InstalacionServicioWin", sVersion = version });
            cmd.EjecutaServicioWin += (ref bool respuesta) => { llamadas++; respuesta = instalado; };
            Assert.Empty(cmd.Execute());
            return llamadas;
        }

        [Fact]
        public void UnaVersionNuevaSeInstalaHastaQueLaInstalacionTermina()
        {
            // A version above any recorded before (digits without dots must fit an Int32).
            string nueva = "1." + ((long)(DateTime.UtcNow - new DateTime(2020, 1, 1)).TotalSeconds % 1000000000).ToString("D9");

            Assert.Equal(1, Verifica(nueva, false));   // install failed: nothing is recorded
            Assert.Equal(1, Verifica(nueva, true));    // so it is installed again, and recorded
            Assert.Equal(0, Verifica("1.0", true));    // an older program version installs nothing
        }

        [Fact]
        public void LasPartesDeLaVersionSeComparanComoNumeros()
        {
            try
            {
                DbAsistencia.DatosPrueba.Sql("insert into instalacionserviciowin (Version, Fecha, Estatus) values ('1.5.10', now(), true)");
                Assert.Equal(1, Verifica("1.6.0", true));   // 1.6.0 is above 1.5.10
            }
            finally
            {
                DbAsistencia.DatosPrueba.Sql("delete from instalacionserviciowin where Version in ('1.5.10', '1.6.0')");
            }
        }
    }
}
