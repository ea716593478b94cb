Imports System.Windows.Forms
Imports Xunit

Namespace ControlPoblacion

    ''' <summary>
    ''' Continuidad del Servicio (frmDefinirContinuidadServicio): a child about to turn four, listed as
    ''' a candidate, is given continuity of service on its request.
    ''' </summary>
    Public Class ContinuidadServicioTests

        <Fact>
        Public Sub Continuidad_SeDefineParaUnCandidato_YSinModificarSeAvisa()
            Unidad()
            ' The folio the list shows begins with the unit's keys (unidad row).
            Dim unidadNueva As Boolean = CLng(Sql("select count(*) from unidad")) = 0
            If unidadNueva Then Sql("insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre, Capacidad, CveSubdelegacion) values ('Z999', '99', 'G', '01', 'GUARDERIA PRUEBA', 10, '01')")
            Dim curp As String = Nino(Date.Today.AddMonths(-6), "CONTINUA")
            ' A birth date four years minus one month ago means the child turns four next month,
            ' which makes it a candidate.
            Sql("update ninos set FechaNacimiento = @p1 where CURPNino = @p0", curp, Date.Today.AddYears(-4).AddMonths(1))
            ' Takes the next folio of 2024, or 9001 when there is none, so the insert cannot clash
            ' with existing requests.
            Dim folio As Integer = CInt(Sql("select coalesce(max(Folio), 9000) + 1 from solicitudes where Anio = 2024"))
            Sql("insert into solicitudes (Anio, Folio, CURPNino, CveEstatus, FechaEmision) values (2024, @p0, @p1, 3, now())", folio, curp)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmDefinirContinuidadServicio = AbreDesdeMenu(Of Global.IxdeVio.frmDefinirContinuidadServicio)(main, "ContinuidadDelServicioToolStripMenuItem_Click")
                    ' Pressing Aceptar before choosing a child and Modificar only produces the
                    ' warning.
                    Pulsa(frm, "btnAceptar")
                    Assert.Contains("Debe seleccionar algún menor y la opción Modificar.", dialogos.Textos)

                    Dim grid As DataGridView = Busca(Of DataGridView)(frm, "dgvSolicitudes")
                    Dim fila As DataGridViewRow = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("CURPNinoColumn").Value) = curp)
                    ' Clearing first leaves the child's row as the only selected one when
                    ' Modificar reads the selection.
                    grid.ClearSelection()
                    fila.Selected = True
                    Pulsa(frm, "btnModificar")
                    Busca(Of RadioButton)(frm, "rbtSi").Checked = True
                    Busca(Of TextBox)(frm, "txtObservaciones").Text = "CONTINUA EN PREESCOLAR"
                    Pulsa(frm, "btnAceptar")
                End Using
                ' With rbtSi checked, Aceptar sets bContinuidad on that request.
                Assert.True(CBool(Sql("select bContinuidad from solicitudes where Anio = 2024 and Folio = @p0", folio)))
            Finally
                Sql("delete from solicitudes where CURPNino = @p0", curp)
                Borra(curp)
                If unidadNueva Then Sql("delete from unidad")
            End Try
        End Sub

    End Class

End Namespace
