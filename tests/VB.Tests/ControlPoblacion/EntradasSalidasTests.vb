Imports System.Data
Imports System.Windows.Forms
Imports Xunit

Namespace ControlPoblacion

    ''' <summary>Consulta de Entradas y Salidas (frmEntraSal): a day's entries and exits of a room.</summary>
    Public Class EntradasSalidasTests

        <Fact>
        Public Sub EntradasSalidas_MuestraLasHorasYCuentaLosQuePermanecen()
            Unidad()
            ' dia is the day the attendance is recorded on. Both children are created with the
            ' month before it, the same month written as MesIngreso in yyyyMM form.
            Dim dia As Date = DiaHabil()
            Dim sale As String = Nino(dia.AddMonths(-1))
            Dim queda As String = Nino(dia.AddMonths(-1))
            Dim mes As String = dia.AddMonths(-1).ToString("yyyyMM")
            ' Each array holds Consecutivo, CURP and hour. sale enters at 08:00 and leaves at
            ' 14:00 with Consecutivo 2. queda only enters, at 08:30. So the counts expected below
            ' are 2 entries, 1 exit and 2 − 1 = 1 child still present.
            For Each m As Object() In {New Object() {1, sale, "08:00:00"}, New Object() {2, sale, "14:00:00"}, New Object() {1, queda, "08:30:00"}}
                Sql("insert into asistencias (Consecutivo, Fecha, MesIngreso, CURPNino, EsManual, Hora, CveTipoPersona) values (@p0, @p1, @p2, @p3, 1, @p4, 1)", m(0), dia, mes, m(1), m(2))
            Next
            ' Both children are deleted in Finally, so a failed assertion still leaves no rows
            ' behind for the next run.
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmEntraSal = AbreDesdeMenu(Of Global.IxdeVio.frmEntraSal)(main, "opcCtrlPobConsultaEntradasSalidas_Click")
                    Busca(Of ComboBox)(frm, "cbsala").SelectedValue = "Z91"
                    Busca(Of ComboBox)(frm, "cbTurno").SelectedValue = "01"
                    Busca(Of DateTimePicker)(frm, "dtMes").Value = dia
                    Pulsa(frm, "btnConsultar")
                    ' A successful query opens no message at all.
                    Assert.Empty(dialogos.Textos)
                    Assert.Equal("2", Busca(Of TextBox)(frm, "txtEntraron").Text)
                    Assert.Equal("1", Busca(Of TextBox)(frm, "txtSalieron").Text)
                    Assert.Equal("1", Busca(Of TextBox)(frm, "txtPermanecen").Text)
                    ' The first entry row is sale's 08:00, not queda's 08:30, and the hour appears
                    ' without its seconds.
                    Assert.Equal("08:00", Busca(Of DataGridView)(frm, "dgvEntradas").Rows(0).Cells("sHora").Value)
                    Assert.Equal("14:00", Busca(Of DataGridView)(frm, "dgvSalidas").Rows(0).Cells("sHora1").Value)
                End Using
            Finally
                Borra(sale)
                Borra(queda)
            End Try
        End Sub

    End Class

End Namespace
