Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports Xunit

Namespace Expediente

    ''' <summary>
    ''' Control de Inmunizaciones (frmControlVacunaMes: the month's applied vaccines and their print),
    ''' Control de Peso y Talla (frmReportePesoTalla: the weight-change report between two dates) and
    ''' the WHO tables of Consulta de Controles › Peso y Talla (frmTablasOMS).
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
        Public Sub PesoYTalla_ReporteDeAlteraciones_PideLasFechas()
            Unidad()
            Dim unidadNueva As Boolean = FilaUnidad("Z999", "99")
            Dim salida As String = Path.Combine(Path.GetTempPath(), "vbtests_expediente_oo")
            Environment.SetEnvironmentVariable("OPENOFFICE_OUTPUT_DIR", salida)
            Dim curp As String = Nino(Date.Today.AddMonths(-4), "ALTERADO")
            ' Weight key 1 is an alteration (severe wasting).
            Sql("insert into ninostallapeso (CURPNino, FechaMedicion, Peso, Talla, TipoPeso, TipoTalla) values (@p0, @p1, 8.5, 80, 1, 4)", curp, Date.Today)
            Dim atendidas As New HashSet(Of Form)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    dialogos.Responde = Function(f As Form)
                                            If atendidas.Contains(f) Then Return True
                                            If Not TypeOf f Is Global.IxdeVio.frmAlteracionRangos Then Return False
                                            atendidas.Add(f)
                                            Busca(Of DateTimePicker)(f, "dtInicial").Value = Date.Today.AddDays(-7)
                                            Busca(Of DateTimePicker)(f, "dtFinal").Value = Date.Today.AddDays(1)
                                            f.BeginInvoke(New Action(Sub() Pulsa(f, "btnAceptar")))
                                            Return True
                                        End Function
                    Dim frm As Global.IxdeVio.frmReportePesoTalla = AbreDesdeMenu(Of Global.IxdeVio.frmReportePesoTalla)(main, "opcExpCtrlPesoYTalla_Click")
                    Pulsa(frm, "btnAlteracion")
                    Assert.Equal(1, atendidas.Count)
                    Assert.Empty(dialogos.Textos)
                End Using
                Assert.Contains("ALTERADO", File.ReadAllText(Path.Combine(salida, "rptAlteracionPeso_OO.xls.txt")))
            Finally
                Sql("delete from ninostallapeso where CURPNino = @p0", curp)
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
