Imports System.Linq
Imports System.Windows.Forms
Imports Xunit

Namespace Expediente

    ''' <summary>Expediente › Registro: frmAcciones on the enrolled children (status 3).</summary>
    Public Class RegistroTests

        <Fact>
        Public Sub Registro_ListaLasSolicitudesDeNinosInscritos()
            Unidad()
            Dim unidadNueva As Boolean = FilaUnidad("Z999", "99")
            Dim curp As String = Nino(Date.Today.AddMonths(-2))
            Dim folio As Integer = 9000 + New Random().Next(999)
            Sql("insert into solicitudes (Anio, Folio, CURPNino, CveEstatus, FechaInscripcion) values (2026, @p0, @p1, 3, @p2)", folio, curp, Date.Today.AddMonths(-2))
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcExpRegistro_Click")
                    Assert.Equal("Registro de Expediente", frm.Text)
                    Dim grid As DataGridView = Busca(Of DataGridView)(frm, "dgvSSolicitudes")
                    Assert.True(grid.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow) >= 1)
                    Assert.Empty(dialogos.Textos)
                End Using
            Finally
                Sql("delete from solicitudes where Anio = 2026 and Folio = @p0", folio)
                Borra(curp)
                If unidadNueva Then Sql("delete from unidad")
            End Try
        End Sub

    End Class

End Namespace
