Imports System.Data
Imports System.Windows.Forms
Imports Xunit

Namespace ControlPoblacion

    ''' <summary>
    ''' Proyección de Salas: one room (frmConsultaSala) and a room with the one before and after it
    ''' (frmConsultaTresSalas), projected by the children's age to a date.
    ''' </summary>
    Public Class ProyeccionTests

        ''' <summary>
        ''' Reads sCURPNino from each row's bound DataRowView instead of a cell, so column order and
        ''' visibility do not matter. The new-row placeholder is skipped because it has no bound
        ''' row.
        ''' </summary>
        Private Shared Function Curps(ByVal grid As DataGridView) As List(Of String)
            Return grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(CType(r.DataBoundItem, DataRowView)("sCURPNino"))).ToList()
        End Function

        <Fact>
        Public Sub UnaSala_ProyectaLosNinosDeLaSala()
            Unidad()
            Dim curp As String = Nino(Date.Today.AddMonths(-2))
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmConsultaSala = AbreDesdeMenu(Of Global.IxdeVio.frmConsultaSala)(main, "opcCtrlPobProyeccionUnaSala_Click")
                    Busca(Of ComboBox)(frm, "cbSalas").SelectedValue = "Z91"
                    Busca(Of ComboBox)(frm, "cbTurnos").SelectedValue = "01"
                    Pulsa(frm, "btnConsultar")
                    Assert.Empty(dialogos.Textos)
                    ' The projected grid must list this child.
                    Assert.Contains(curp, Curps(Busca(Of DataGridView)(frm, "dgvNiniosProyectados")))
                    ' The assertion is at least 1 rather than exactly 1, because room Z91 may hold
                    ' other children in the database.
                    Assert.True(CInt(Busca(Of Label)(frm, "txtTotal").Text) >= 1)
                End Using
            Finally
                Borra(curp)
            End Try
        End Sub

        <Fact>
        Public Sub TresSalas_MuestraLaSalaAnterior_YQueNoHaySiguiente()
            Unidad()
            ' Two room numbers are added: 991 covers ages 0 to 11 and 992 covers 12 to 71, both
            ' with unit 'M'. on conflict do nothing lets a rerun find them already present.
            Sql("insert into numerossala (CveNumeroSala, Descripcion, EdadMinima, UnidadEdadMinima, EdadMaxima, UnidadEdadMaxima) values " &
                "('991', 'LACTANTES Z', 0, 'M', 11, 'M'), ('992', 'MATERNALES Z', 12, 'M', 71, 'M') on conflict do nothing")
            ' Rooms of both numbers are added in unit Z999. Finally deletes these rooms but leaves
            ' the numerossala rows for later runs.
            Sql("insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad) values ('991', 'Z999', '99', 10), ('992', 'Z999', '99', 10) on conflict do nothing")
            Dim curp As String = Nino(Date.Today.AddMonths(-2))
            ' Moving the child into 992 makes 991 the room before it, and the test expects no room
            ' after it.
            Sql("update salasnino set CveNumeroSala = '992' where CURPNino = @p0", curp)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmConsultaTresSalas = AbreDesdeMenu(Of Global.IxdeVio.frmConsultaTresSalas)(main, "opcCtrlPobProyeccionTresSalas_Click")
                    Busca(Of ComboBox)(frm, "cbSalas").SelectedValue = "992"
                    Busca(Of ComboBox)(frm, "cbTurnos").SelectedValue = "01"
                    Pulsa(frm, "btnConsultar")
                    Assert.Empty(dialogos.Textos)
                    ' Trim is applied because the label text may carry padding. The previous
                    ' room's description is the one given to 991.
                    Assert.Equal("LACTANTES Z", Trim(Busca(Of Label)(frm, "lblDescSalaAnterior").Text))
                    Assert.Equal("NO EXISTE SALA SIGUIENTE", Busca(Of Label)(frm, "lblDescSalaSiguiente").Text)
                    Assert.Contains(curp, Curps(Busca(Of DataGridView)(frm, "dgvSalaSolicitada")))
                    ' The count must be 1, the single child placed in 992.
                    Assert.Equal("1", Busca(Of Label)(frm, "txtContinuanSalSol").Text)
                End Using
            Finally
                Borra(curp)
                ' Only the Z999 rooms of 991 and 992 are deleted. Borra has already removed the
                ' child, so its room assignment is gone first.
                Sql("delete from salas where CveNumeroSala in ('991', '992') and CveNumeroUnidad = 'Z999'")
            End Try
        End Sub

    End Class

End Namespace
