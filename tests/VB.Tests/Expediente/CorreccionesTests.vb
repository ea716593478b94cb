Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Namespace Expediente

    ''' <summary>Modificar CURP (frmCambiaCURP), Modificar NSS (frmCambiaNSS) and the tutors' list (frmListaAsegurado).</summary>
    Public Class CorreccionesTests

        <Fact>
        Public Sub CambiaCURP_CambiaElDelNino_YRechazaUnoIncompleto()
            Unidad()
            Dim curp As String = NinoValido(Date.Today.AddMonths(-3))
            Dim nuevo As String = "TY" & curp.Substring(2)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmCambiaCURP = AbreDesdeMenu(Of Global.IxdeVio.frmCambiaCURP)(main, "opcExpModificarCURP_Click")
                    Escribe(frm, "txtCurp", curp)
                    Dim nuevoTxt As Global.IxdeVio.TextValidator = Busca(Of Global.IxdeVio.TextValidator)(frm, "txtCURPNuevo")
                    Escribe(frm, "txtCURPNuevo", nuevo.Substring(0, 17))
                    Pulsa(frm, "btnModificar")
                    Assert.StartsWith("El formato de CURP es:", nuevoTxt.ep.GetError(nuevoTxt))
                    Assert.Equal(0L, CLng(Sql("select count(*) from ninos where CURPNino = @p0", nuevo)))
                    Escribe(frm, "txtCURPNuevo", nuevo)
                    Pulsa(frm, "btnModificar")
                    Assert.Equal({"Cambio realizado con éxito"}, dialogos.Textos)
                End Using
                Assert.Equal(1L, CLng(Sql("select count(*) from ninos where CURPNino = @p0", nuevo)))
                Assert.Equal(1L, CLng(Sql("select count(*) from salasnino where CURPNino = @p0", nuevo)))
            Finally
                Borra(nuevo)
                Borra(curp)
            End Try
        End Sub

        <Fact>
        Public Sub CambiaNSS_CambiaElDelTutor_YNoAceptaElMismo()
            Unidad()
            Dim curp As String = NinoValido(Date.Today.AddMonths(-3))
            Dim nss As String = CStr(Sql("select NSS from ninos where CURPNino = @p0", curp))
            Dim nuevo As String = "8" & nss.Substring(1, 9) & DigitoNss("8" & nss.Substring(1, 9))
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmCambiaNSS = AbreDesdeMenu(Of Global.IxdeVio.frmCambiaNSS)(main, "opcExpModificarNSS_Click")
                    Escribe(frm, "txtNSSAnterior", nss)
                    Escribe(frm, "txtNSSNuevo", nss)
                    Pulsa(frm, "btnModificar")
                    Escribe(frm, "txtNSSNuevo", nuevo)
                    Pulsa(frm, "btnModificar")
                    Assert.Equal({"El NSS es el mismo a modificar, deben de ser diferentes los valores", "Cambio realizado con éxito"}, dialogos.Textos)
                End Using
                Assert.Equal(nuevo, CStr(Sql("select NSS from ninos where CURPNino = @p0", curp)))
            Finally
                Borra(curp)
                Sql("delete from asegurados where NSS = @p0", nuevo)
            End Try
        End Sub

        <Fact>
        Public Sub ListaTutores_FiltraPorNSS_EImprime()
            Unidad()
            Dim salida As String = Path.Combine(Path.GetTempPath(), "vbtests_expediente_oo")
            Environment.SetEnvironmentVariable("OPENOFFICE_OUTPUT_DIR", salida)
            Dim curp As String = NinoValido(Date.Today.AddMonths(-3))
            Dim nss As String = CStr(Sql("select NSS from ninos where CURPNino = @p0", curp))
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmListaAsegurado = AbreDesdeMenu(Of Global.IxdeVio.frmListaAsegurado)(main, "opcExpListaAsegurados_Click")
                    Escribe(frm, "txtNSS", "00000000000")
                    Pulsa(frm, "btnImprime")
                    Escribe(frm, "txtNSS", nss)
                    Assert.Equal(1, Busca(Of DataGridView)(frm, "dgvAsegurados").Rows.Count)
                    Pulsa(frm, "btnImprime")
                    Assert.Equal({"No hay información de Tutores"}, dialogos.Textos)
                End Using
                Dim reporte As String = File.ReadAllText(Path.Combine(salida, "rptListadoAsegurados.doc.txt"))
                Assert.Contains("B2" & vbTab & nss, reporte)
                Assert.Contains("J2" & vbTab & "PRUEBA Z NINO", reporte)
            Finally
                Borra(curp)
            End Try
        End Sub

    End Class

End Namespace
