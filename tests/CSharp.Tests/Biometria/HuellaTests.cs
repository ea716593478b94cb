using System;
using System.Drawing;
using System.Windows.Forms;
using BELDETOR.Biometria.Inscripcion;
using BELDETOR.Command.Huella_Digital;
using BELDETOR.Dto.HuellaDigital;
using BELDETOR.Framework.Util;
using CSharp.Tests.DbAcceso;
using Neurotec.Biometrics;
using Neurotec.Biometrics.Gui;
using Xunit;

namespace CSharp.Tests.Biometria
{
    /// <summary>
    /// Huella as the tutor and authorised-person forms use it, on the fingerprint SDK stand-in, whose
    /// licensing always refuses. The capture tests begin behind the licence step: they create what
    /// activate creates once the licences are obtained (extractor, matcher, stored prints).
    /// </summary>
    public class HuellaTests
    {
        private readonly Form forma = new Form();
        private readonly NFingerView pbHuella = new NFingerView();
        private readonly TextBox txtResultado = new TextBox();
        private readonly TextBox txtCurp = new TextBox();

        private Huella NuevaHuella()
        {
            Form f = forma;
            PictureBox p = pbHuella;
            TextBox r = txtResultado, c = txtCurp;
            return new Huella(ref f, ref p, ref r, ref c, Constants.BiometricSubjectType.Tutor);
        }

        /// <summary>A 64 x 64 print: rings around (cx, cy) with the given spacing.</summary>
        private static Bitmap Imagen(int cx, int cy, double espaciado)
        {
            Bitmap b = new Bitmap(64, 64);
            for (int y = 0; y < 64; y++)
                for (int x = 0; x < 64; x++)
                {
                    double r = Math.Sqrt((x - cx) * (x - cx) + (y - cy) * (y - cy));
                    int g = (int)(128 + 120 * Math.Sin(r / espaciado));
                    b.SetPixel(x, y, Color.FromArgb(g, g, g));
                }
            return b;
        }

        [Fact]
        public void ActivarSeDetieneEnLaLicenciaRechazada()
        {
            Huella huella = NuevaHuella();
            huella.activate(Huella.ProgramMode.Enrolar);

            Assert.Equal("No se pudieron cargar las licencias de los lectores biométricos.", txtResultado.Text);
            Assert.False(huella.DispositivoConectado());
        }

        /// <summary>
        /// Without the database: the template the forms take after a capture (Verificar mode stores
        /// and searches nothing) matches the same image captured again and not another one.
        /// </summary>
        [Fact]
        public void PlantillaCapturadaCoincideSoloConLaMismaImagen()
        {
            Huella huella = NuevaHuella();
            huella.activate(Huella.ProgramMode.Verificar);
            // Behind the licence step.
            Data.NFExtractor = new NFExtractor();
            Data.NMatcher = new NMatcher();
            huella.RecognizeBitmap(Imagen(20, 26, 3.0));
            byte[] a = huella.ObtenerTemplateHuella();
            huella.RecognizeBitmap(Imagen(20, 26, 3.0));
            byte[] otraVez = huella.ObtenerTemplateHuella();
            huella.RecognizeBitmap(Imagen(44, 36, 5.0));
            byte[] b = huella.ObtenerTemplateHuella();

            Data.NMatcher.IdentifyStart(a);
            Assert.Equal(100, Data.NMatcher.IdentifyNext(otraVez));
            Assert.Equal(0, Data.NMatcher.IdentifyNext(b));
            Data.NMatcher.IdentifyEnd();
        }

        [Fact]
        public void EnrolaDosHuellasEncuentraDuplicadoEIdentifica()
        {
            ConexionBd.Asegura();
            Bitmap a = Imagen(20, 26, 3.0), b = Imagen(44, 36, 5.0);
            Huella huella = NuevaHuella();
            huella.activate(Huella.ProgramMode.Enrolar);
            // Behind the licence step.
            Data.NFExtractor = new NFExtractor();
            Data.NMatcher = new NMatcher();
            Data.Database = new Database();
            try
            {
                Assert.Equal("0@Huella digitalizada correctamente.@0@TUAA000101HDFXXX01@0@0", Enrola(huella, a, "TUAA000101HDFXXX01"));
                Assert.Equal("0@Huella digitalizada correctamente.@0@TUBB000101MDFXXX02@0@0", Enrola(huella, b, "TUBB000101MDFXXX02"));

                // The first print again, for another person: found as the first one's (hand 1, finger 2).
                txtCurp.Text = "TUCC000101HDFXXX03";
                huella.RecognizeBitmap(a);
                Assert.Equal("1@La huella ya está registrada.@0@TUAA000101HDFXXX01@1@2", txtResultado.Text);

                huella.activate(Huella.ProgramMode.Identificar);
                huella.RecognizeBitmap(b);
                Assert.Equal("0@Huella digitalizada correctamente.@100@TUBB000101MDFXXX02@1@2", txtResultado.Text);
            }
            finally
            {
                foreach (string curp in new[] { "TUAA000101HDFXXX01", "TUBB000101MDFXXX02" })
                    new HDEliminarHuellaCmd(new HDDigitalHuellaDto { sCURP = curp, iMano = 1, iDedo = 2 }).Execute();
            }
        }

        /// <summary>A stored print without a template is passed over: the identification still finds the print.</summary>
        [Fact]
        public void IdentificaConUnaHuellaGuardadaSinPlantilla()
        {
            ConexionBd.Asegura();
            Bitmap b = Imagen(44, 36, 5.0);
            Huella huella = NuevaHuella();
            huella.activate(Huella.ProgramMode.Enrolar);
            // Behind the licence step.
            Data.NFExtractor = new NFExtractor();
            Data.NMatcher = new NMatcher();
            Data.Database = new Database();
            try
            {
                Assert.Equal("0@Huella digitalizada correctamente.@0@TUBB000101MDFXXX02@0@0", Enrola(huella, b, "TUBB000101MDFXXX02"));
                HDDigitalHuellaDto sinPlantilla = new HDDigitalHuellaDto("TUAA000101HDFXXX01", null, DateTime.Now, 1, true, 1, 2);
                Assert.Equal(0, new HDAgregaHuellaCmd(sinPlantilla).Execute().Count);

                huella.activate(Huella.ProgramMode.Identificar);
                huella.RecognizeBitmap(b);
                Assert.Equal("0@Huella digitalizada correctamente.@100@TUBB000101MDFXXX02@1@2", txtResultado.Text);
            }
            finally
            {
                foreach (string curp in new[] { "TUAA000101HDFXXX01", "TUBB000101MDFXXX02" })
                    new HDEliminarHuellaCmd(new HDDigitalHuellaDto { sCURP = curp, iMano = 1, iDedo = 2 }).Execute();
            }
        }

        /// <summary>Captures the print and stores its template as the forms do (HDAgregaHuellaCmd).</summary>
        private string Enrola(Huella huella, Bitmap imagen, string curp)
        {
            txtCurp.Text = curp;
            huella.RecognizeBitmap(imagen);
            string resultado = txtResultado.Text;
            HDDigitalHuellaDto dto = new HDDigitalHuellaDto(curp, huella.ObtenerTemplateHuella(), DateTime.Now, 1, true, 1, 2);
            Assert.Equal(0, new HDAgregaHuellaCmd(dto).Execute().Count);
            return resultado;
        }
    }
}
