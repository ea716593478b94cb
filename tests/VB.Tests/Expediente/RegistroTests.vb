Imports System.Data
Imports System.Linq
Imports System.Windows.Forms
Imports Xunit

Namespace Expediente

    ''' <summary>Expediente › Registro: frmAcciones on the enrolled children (status 3).</summary>
    Public Class RegistroTests

        <Fact>
        Public Sub Registro_ListaYAbreElExpedienteDelNinoInscrito()
            ConexionBd()
            BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad = "Z999"
            BELDETOR.Framework.Util.Constants.gsCveDelegacion = "99"
            ' Numeric room keys, as the catalogue's are ("111" preschool): the command compares them as numbers.
            ' 990 takes the babies, 991 the child (born 2020) at its enrolment age.
            Sql("insert into numerossala (CveNumeroSala, Descripcion, EdadMinima, UnidadEdadMinima, EdadMaxima, UnidadEdadMaxima, CveRegimen) " &
                "values ('990', 'SALA PRUEBA 990', 0, 'M', 11, 'M', '01'), ('991', 'SALA PRUEBA 991', 12, 'M', 95, 'M', '01') on conflict do nothing")
            Sql("insert into turno (CveTurno, Descripcion) select '01', 'MATUTINO' where not exists (select 1 from turno where CveTurno = '01')")
            Sql("insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad) values ('990', 'Z999', '99', 10), ('991', 'Z999', '99', 10) on conflict do nothing")
            Dim unidadNueva As Boolean = FilaUnidad("Z999", "99")
            Dim curp As String = NinoValido(Date.Today.AddMonths(-2))
            Sql("update salasnino set CveNumeroSala = '991' where CURPNino = @p0", curp)
            Dim folio As Integer = 9000 + New Random().Next(999)
            Sql("insert into solicitudes (Anio, Folio, CURPNino, CveEstatus, FechaInscripcion) values (2026, @p0, @p1, 3, @p2)", folio, curp, Date.Today.AddMonths(-2))
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcExpRegistro_Click")
                    Assert.Equal("Registro de Expediente", frm.Text)
                    ' The child's row of the list, and its folio as a click on it takes it.
                    Dim grid As DataGridView = Busca(Of DataGridView)(frm, "dgvSSolicitudes")
                    Dim fila As DataRow = CType(grid.DataSource, DataTable).Rows.Cast(Of DataRow)().Single(Function(r) CStr(r("sCURPNino")) = curp)
                    Assert.EndsWith("26" & folio.ToString("0000"), CStr(fila("sFolio")))
                    Busca(Of TextBox)(frm, "txtFolio").Text = CStr(fila("sFolio"))
                    Pulsa(frm, "btnConsultar")
                    Assert.Empty(dialogos.Textos)
                    Assert.Equal(curp, Busca(Of TextBox)(frm, "txtNCURP").Text)
                    Assert.Equal("PRUEBA Z NINO", Busca(Of Label)(frm, "lblNombreMenor").Text.Trim())
                    ' The first room stands alone: the child's age at enrolment fits no lower room.
                    Dim inicial As ComboBox = Busca(Of ComboBox)(frm, "cbNSalaInicial")
                    Assert.Equal(1, inicial.Items.Count)
                    Assert.Equal("991", CStr(inicial.SelectedValue))
                    Assert.False(inicial.Enabled)
                End Using
            Finally
                Sql("delete from solicitudes where Anio = 2026 and Folio = @p0", folio)
                Borra(curp)
                Sql("delete from salas where CveNumeroSala in ('990', '991')")
                Sql("delete from numerossala where CveNumeroSala in ('990', '991')")
                If unidadNueva Then Sql("delete from unidad")
            End Try
        End Sub

    End Class

End Namespace
