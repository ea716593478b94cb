Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Namespace Bajas

    ''' <summary>Bajas › Reportes (frmBajaReporte): the withdrawals of a period, written to rptBajas on the report stand-ins.</summary>
    Public Class ReporteBajasTests

        <Fact>
        Public Sub Reporte_ListaLasBajasDefinitivasDelPeriodo()
            Unidad()
            ' A fresh folder per run: Guid "N" gives 32 hex digits with no hyphens, so the file
            ' search later sees only this run's output.
            Dim carpeta As String = Path.Combine(Path.GetTempPath(), "vbtests_office_" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(carpeta)
            ' Both output variables point at the folder, so the report file lands where the test
            ' reads it.
            Environment.SetEnvironmentVariable("OFFICE_OUTPUT_DIR", carpeta)
            Environment.SetEnvironmentVariable("OPENOFFICE_OUTPUT_DIR", carpeta)
            ' A fixed date in 1999, so the period holds only this test's withdrawal.
            Dim dia As Date = New Date(1999, 3, 10)
            Dim curp As String = Nino(dia.AddMonths(-2), "REPORTE")
            ' CveTipoBaja '01' with reason 07 is the definitive change-of-unit withdrawal the
            ' report text is checked for.
            Sql("insert into bajas (Consecutivo, CURPNino, FechaBaja, CveTipoBaja, CveMotivoBaja) values (1, @p0, @p1, '01', '07')", curp, dia)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmBajaReporte = AbreDesdeMenu(Of Global.IxdeVio.frmBajaReporte)(main, "opcBajasReportes_Click")
                    ' A period before the withdrawal: nothing to report.
                    Busca(Of DateTimePicker)(frm, "dtFechaInicial").Value = dia.AddDays(-9)
                    ' The period ends the day before the withdrawal.
                    Busca(Of DateTimePicker)(frm, "dtFechaFinal").Value = dia.AddDays(-1)
                    Pulsa(frm, "btnImprime")
                    Assert.Contains("No existen bajas registradas en el periodo seleccionado.", dialogos.Textos)
                    ' Moving the end to 20 days after the withdrawal brings it into the period.
                    Busca(Of DateTimePicker)(frm, "dtFechaFinal").Value = dia.AddDays(20)
                    Pulsa(frm, "btnImprime")
                    ' The only message is still the earlier one, so the second print raised none.
                    Assert.Single(dialogos.Textos)
                End Using
                ' Exactly one rptBajas file shows the empty period wrote nothing.
                Dim archivos As String() = Directory.GetFiles(carpeta, "rptBajas*.txt")
                Assert.Single(archivos)
                Dim texto As String = File.ReadAllText(archivos(0))
                Assert.Contains("DEFINITIVAS", texto)
                Assert.Contains(curp, texto)
                Assert.Contains("CAMBIO DE UNIDAD", texto)
            Finally
                Borra(curp)
                ' Deletes the folder recursively, with its report file.
                Directory.Delete(carpeta, True)
            End Try
        End Sub

    End Class

End Namespace
