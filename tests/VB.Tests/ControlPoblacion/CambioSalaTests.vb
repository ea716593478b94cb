Imports System.Windows.Forms
Imports Xunit

Namespace ControlPoblacion

    ''' <summary>
    ''' Cambio de Sala preescolar (frmNuevoCambioSala): Guardar with no children to move; Cambio de
    ''' Sala / Área (frmCambioSalaArea) in a closed month.
    ''' </summary>
    Public Class CambioSalaTests

        <Fact>
        Public Sub CambioSala_SinNinos_NoEjecutaElCambio()
            Unidad()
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
                    Assert.Equal("No puede realizar cambios para un mes cerrado.", Busca(Of Label)(frm, "lblMensaje").Text)
                    Assert.False(Busca(Of Button)(frm, "btnGuardar").Enabled)
                End Using
            Finally
                Sql("delete from bitacoraenvios where Folio = 'FZ25'")
                Sql("delete from salas where CveNumeroSala = 'Z92'")
                Sql("delete from numerossala where CveNumeroSala = 'Z92'")
            End Try
        End Sub

    End Class

End Namespace
