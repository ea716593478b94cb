Imports System.Linq
Imports System.Windows.Forms
Imports Xunit

Namespace ControlPoblacion

    ''' <summary>
    ''' Cambio de Sala preescolar (frmNuevoCambioSala): Guardar with no children to move, a child moved
    ''' on to the next preschool room; Cambio de Sala / Área (frmCambioSalaArea) in a closed month, a
    ''' child of a special room integrated into the room of its age.
    ''' </summary>
    Public Class CambioSalaTests

        <Fact>
        Public Sub CambioSala_SinNinos_NoEjecutaElCambio()
            Unidad()
            ' The form is created directly instead of from the menu, and Show runs its load so the
            ' combos fill. Since no children are chosen, Ejecuta must refuse.
            Using dialogos As New Avisos(), frm As New Global.IxdeVio.frmNuevoCambioSala()
                frm.Show()
                ' Every shift of the catalogue (a sync run by another test may have brought more than 01).
                Assert.Equal(CInt(Sql("select count(*) from turno")), Busca(Of ComboBox)(frm, "cboTurno").Items.Count)
                Pulsa(frm, "btnEjecuta")
                Assert.Contains("No hay niños para efectuar el cambio de sala.", dialogos.Textos)
            End Using
        End Sub

        <Fact>
        Public Sub CambioSalaArea_MesCerrado_NoPermiteGuardar()
            Unidad()
            ' Z92 is an extra room kind for 0 to 71 months with regime '02'. "on conflict do
            ' nothing" tolerates a row left by a previous run.
            Sql("insert into numerossala (CveNumeroSala, Descripcion, EdadMinima, UnidadEdadMinima, EdadMaxima, UnidadEdadMaxima, CveRegimen) " &
                "values ('Z92', 'INTEGRACION Z', 0, 'M', 71, 'M', '02') on conflict do nothing")
            Sql("insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad) values ('Z92', 'Z999', '99', 10) on conflict do nothing")
            ' This month closed: its report sent (folio FZ25, removed after).
            Sql("insert into bitacoraenvios (Fecha_Envio, MesInfo, TipoDocumento, Folio, Estatus) values (now(), @p0, 'RE', 'FZ25', 1)", Date.Today.ToString("yyyyMM"))
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmCambioSalaArea = AbreDesdeMenu(Of Global.IxdeVio.frmCambioSalaArea)(main, "CambioDeSalaAreaToolStripMenuItem_Click")
                    Busca(Of ComboBox)(frm, "cbxSalas").SelectedValue = "Z92"
                    Busca(Of DateTimePicker)(frm, "dtpMesAño").Value = Date.Today
                    Pulsa(frm, "btnConsultar")
                    ' The closed month is reported on lblMensaje, with Guardar disabled, rather
                    ' than in a dialog.
                    Assert.Equal("No puede realizar cambios para un mes cerrado.", Busca(Of Label)(frm, "lblMensaje").Text)
                    Assert.False(Busca(Of Button)(frm, "btnGuardar").Enabled)
                End Using
            Finally
                ' Deletion runs in reverse order of creation: the report row first, then the
                ' unit's room, then the room kind it uses.
                Sql("delete from bitacoraenvios where Folio = 'FZ25'")
                Sql("delete from salas where CveNumeroSala = 'Z92'")
                Sql("delete from numerossala where CveNumeroSala = 'Z92'")
            End Try
        End Sub

        <Fact>
        Public Sub CambioSala_NinoDePreescolar1_PasaAPreescolar2ElMesSiguiente()
            Unidad()
            ' Rooms 109 and 110 are added for the test unit; the preschool combo must list exactly
            ' these.
            Sql("insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad) values ('109', 'Z999', '99', 10), ('110', 'Z999', '99', 10) on conflict do nothing")
            ' Nino enrolls the child today in Z91; the updates below move it to 109 and set its
            ' age.
            Dim curp As String = Nino(Date.Today)
            Try
                ' Five years old this month, in Preescolar 1 (109): old enough for Preescolar 2 (110).
                Sql("update ninos set FechaNacimiento = @p1 where CURPNino = @p0", curp, Date.Today.AddMonths(-60))
                Sql("update salasnino set CveNumeroSala = '109' where CURPNino = @p0", curp)
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmNuevoCambioSala = AbreDesdeMenu(Of Global.IxdeVio.frmNuevoCambioSala)(main, "opcCtrlPobCambioSala_Click")
                    Dim salas As ComboBox = Busca(Of ComboBox)(frm, "cboSala")
                    ' The combo holds SalaExtendedDto items, and its keys must be 109 then 110.
                    ' Z91 and the other rooms do not appear.
                    Assert.Equal({"109", "110"}, salas.Items.Cast(Of BELDETOR.Dto.SalaExtendedDto)().Select(Function(s) s.sCveNumeroSala).ToArray())
                    salas.SelectedValue = "109"
                    Pulsa(frm, "btConsultar")
                    ' One child in 109 is due to move.
                    Assert.Equal("1", Busca(Of TextBox)(frm, "txtNinos").Text)
                    Pulsa(frm, "btnEjecuta")
                    ' The texts are joined so Contains looks for the message as a substring across
                    ' all dialogs.
                    Assert.Contains("El proceso se efectuó satisfactoriamente!", String.Join(" | ", dialogos.Textos))
                End Using
                ' The change writes next month's salasnino row (today plus one month, as yyyyMM)
                ' with room 110.
                Assert.Equal("110", CStr(Sql("select CveNumeroSala from salasnino where CURPNino = @p0 and MesIngreso = @p1", curp, Date.Today.AddMonths(1).ToString("yyyyMM"))))
            Finally
                Borra(curp)
                ' Only the test unit's 109 and 110 rows are deleted, because other units may use
                ' the same room keys.
                Sql("delete from salas where CveNumeroSala in ('109', '110') and CveNumeroUnidad = 'Z999'")
            End Try
        End Sub

        <Fact>
        Public Sub CambioSalaArea_Integracion_GuardaLaSalaDeSuEdadYLoAvisa()
            Unidad()
            Sql("insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad) values ('106', 'Z999', '99', 10), ('115', 'Z999', '99', 10) on conflict do nothing")
            Dim curp As String = Nino(Date.Today)
            Try
                ' In the special mixed room (115) for the disability of its request; 33 months old next
                ' month, the age of Maternal B2 (106).
                Sql("update ninos set FechaNacimiento = @p1 where CURPNino = @p0", curp, New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(-32))
                Sql("update salasnino set CveNumeroSala = '115' where CURPNino = @p0", curp)
                ' The request marks a disability with room 115, which ties the child to the
                ' special room. Its fixed year and folio are deleted in Finally.
                Sql("insert into solicitudes (Anio, Folio, CURPNino, CveEstatus, bDiscapacidad, cCveNumeroSalaDiscapacidad) values (2026, 99915, @p0, 3, true, '115')", curp)
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmCambioSalaArea = AbreDesdeMenu(Of Global.IxdeVio.frmCambioSalaArea)(main, "CambioDeSalaAreaToolStripMenuItem_Click")
                    Busca(Of ComboBox)(frm, "cbxSalas").SelectedValue = "115"
                    Pulsa(frm, "btnConsultar")
                    ' Guardar right after Consultar integrates the listed child without choosing a
                    ' row.
                    Pulsa(frm, "btnGuardar")
                    Assert.Equal("El proceso se efectuó satisfactoriamente.", Busca(Of Label)(frm, "lblMensaje").Text)
                End Using
                ' Next month's row holds 106, the room for its age.
                Assert.Equal("106", CStr(Sql("select CveNumeroSala from salasnino where CURPNino = @p0 and MesIngreso = @p1", curp, Date.Today.AddMonths(1).ToString("yyyyMM"))))
            Finally
                Sql("delete from solicitudes where CURPNino = @p0", curp)
                Borra(curp)
                Sql("delete from salas where CveNumeroSala in ('106', '115') and CveNumeroUnidad = 'Z999'")
            End Try
        End Sub

    End Class

End Namespace
