Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports Xunit

Namespace Expediente

    ''' <summary>
    ''' Control de Inmunizaciones (frmControlVacunaMes: the month's applied vaccines and their print)
    ''' and the WHO tables of Consulta de Controles › Peso y Talla (frmTablasOMS).
    ''' </summary>
    Public Class ControlesTests

        <Fact>
        Public Sub VacunasDelMes_ImprimeLasAplicadas()
            Unidad()
            Dim unidadNueva As Boolean = FilaUnidad("Z999", "99")
            Dim salida As String = Path.Combine(Path.GetTempPath(), "vbtests_expediente_oo")
            Environment.SetEnvironmentVariable("OPENOFFICE_OUTPUT_DIR", salida)
            Sql("insert into vacuna (CveVacuna, Descripcion) values ('Z1', 'VACUNA PRUEBA') on conflict do nothing")
            Dim curp As String = Nino(Date.Today.AddMonths(-4), "VACUNADO")
            Sql("insert into cartillavacunacion (CURPNino, CveVacuna, CveDosis, FechaProg, FechaAplic) values (@p0, 'Z1', '1', @p1, @p1)", curp, Date.Today)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmControlVacunaMes = AbreDesdeMenu(Of Global.IxdeVio.frmControlVacunaMes)(main, "opcExpCtrlInmunizaciones_Click")
                    Pulsa(frm, "btnImprime")
                    Assert.Empty(dialogos.Textos)
                End Using
                Assert.Contains("VACUNADO", File.ReadAllText(Path.Combine(salida, "rptAlarmaInmunizacionesV2.xls.txt")))
            Finally
                Sql("delete from cartillavacunacion where CURPNino = @p0", curp)
                Borra(curp)
                If unidadNueva Then Sql("delete from unidad")
            End Try
        End Sub

        <Fact>
        Public Sub TablasOMS_SeAbrenDesdeLaConsultaDePesoYTalla()
            ConexionBd()
            Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                Dim frm As Global.IxdeVio.frmTablasOMS = AbreDesdeMenu(Of Global.IxdeVio.frmTablasOMS)(main, "opcExpConsultaPesoYTalla_Click")
                Assert.True(Busca(Of RadioButton)(frm, "rbNinosT").Checked)
                Assert.Empty(dialogos.Textos)
            End Using
        End Sub

    End Class

End Namespace
