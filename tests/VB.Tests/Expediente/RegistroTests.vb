Imports System.Linq
Imports System.Windows.Forms
Imports Xunit

Namespace Expediente

    ''' <summary>Expediente › Registro: frmAcciones on the enrolled children (status 3).</summary>
    Public Class RegistroTests

        <Fact>
        Public Sub Registro_AbreElExpedienteDelNinoInscrito()
            Unidad()
            Dim unidadNueva As Boolean = FilaUnidad("Z999", "99")
            Dim curp As String = Nino(Date.Today.AddMonths(-2))
            ' Room keys are numeric where the record compares rooms (the control-de-población room is Z91).
            Sql("insert into numerossala (CveNumeroSala, Descripcion, EdadMinima, UnidadEdadMinima, EdadMaxima, UnidadEdadMaxima) " &
                "values ('9191', 'SALA PRUEBA 9191', 0, 'M', 71, 'M') on conflict do nothing")
            Sql("insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad) values ('9191', 'Z999', '99', 10) on conflict do nothing")
            Sql("update salasnino set CveNumeroSala = '9191' where CURPNino = @p0", curp)
            Dim folio As Integer = 9000 + New Random().Next(999)
            Sql("insert into solicitudes (Anio, Folio, CURPNino, CveEstatus, FechaInscripcion) values (2026, @p0, @p1, 3, @p2)", folio, curp, Date.Today.AddMonths(-2))
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmAcciones = AbreDesdeMenu(Of Global.IxdeVio.frmAcciones)(main, "opcExpRegistro_Click")
                    Assert.Equal("Registro de Expediente", frm.Text)
                    Busca(Of TextBox)(frm, "txtFolio").Text = CStr(Sql("select ins_folio(2026::smallint, @p0)", folio))
                    Pulsa(frm, "btnConsultar")
                    Assert.Equal(curp, Busca(Of TextBox)(frm, "txtNCURP").Text)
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
