Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Namespace Placa

    ''' <summary>
    ''' PlaCA: stock entry, warehouse voucher, non-working days, suppliers and purchase orders,
    ''' and the stock report, through the forms frmMain opens, against the SQL Server stand-in.
    ''' </summary>
    Public Class StockTests
        Implements IDisposable

        ''' <summary>
        ''' Every instance gets its own temp folder named by a fresh GUID, so runs never share
        ''' report files; the constructor creates it and Dispose deletes it with everything in it.
        ''' </summary>
        Private ReadOnly salida As String = Path.Combine(Path.GetTempPath(), "vbtests_placa_" & Guid.NewGuid().ToString("N"))

        ''' <summary>
        ''' xUnit builds a new instance for every fact, so this runs before each test: it clears
        ''' leftovers first, then seeds stock type 1, ingredient 9812 and stock row 9812, leaving no
        ''' detail rows for stock 9812.
        ''' </summary>
        Public Sub New()
            ConexionBd()
            Directory.CreateDirectory(salida)
            ' The variable is process-wide, so reports the forms write land in salida, where
            ' Reporte reads them back.
            Environment.SetEnvironmentVariable("OFFICE_OUTPUT_DIR", salida)
            Limpia()
            ' Limpia never deletes stock type 1, so "on conflict do nothing" lets this insert
            ' succeed when the row is already there.
            Sql("insert into tbl_pca_cattipostock values (1, 'ALMACEN PRUEBA') on conflict do nothing")
            Sql("insert into tbl_pca_catingrediente (iCveIngrediente, cDescripcion) values (9812, 'FRIJOL PRUEBA')")
            ' The alarm test relies on these values: '50 G' and '1 KG' come back as columns C and
            ' F, and 10 is the quantity needed against the 4 KG it seeds.
            Sql("insert into tbl_pca_stockalimentos values (9812, 1, 9812, '50 G', '1 KG', 10, 'KG')")
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Limpia()
            Directory.Delete(salida, True)
        End Sub

        ''' <summary>
        ''' Movements are found through a subquery on the detail rows, so they must be deleted
        ''' before those rows; otherwise the subquery matches nothing and the movements remain.
        ''' </summary>
        Private Shared Sub Limpia()
            Sql("delete from tbl_pca_movimientosstock where iCveStockAlimentosDetalle in " &
                "(select iCveStockAlimentosDetalle from tbl_pca_stockalimentos_detalle where iCveStockAlimentos = 9812)")
            Sql("delete from tbl_pca_stockalimentos_detalle where iCveStockAlimentos = 9812")
            Sql("delete from tbl_pca_stockalimentos where iCveStockAlimentos = 9812")
            Sql("delete from tbl_pca_catingrediente where iCveIngrediente = 9812")
            ' The RFC is matched in upper case because the supplier test types it in lower case
            ' and expects it stored upper-cased.
            Sql("delete from tbl_pca_catproveedor where cRFC = 'PRU990101AAA'")
            Sql("delete from dianolaborable where Descripcion = 'PRUEBA CALENDARIO'")
        End Sub

        ''' <summary>
        ''' If the value is not among the combo's items, SelectedValue does not take it and the
        ''' assert fails here, before any button is pressed.
        ''' </summary>
        Private Shared Sub Elige(ByVal combo As ComboBox, ByVal valor As Integer)
            combo.SelectedValue = valor
            Assert.Equal(valor, CInt(combo.SelectedValue))
        End Sub

        <Fact>
        Public Sub IngresoStock_IngresaLaCantidadYValidaLaCaptura()
            ' The test reads the most recent message through avisos.Textos.Last().
            Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm = AbrePlaca(Of Global.IxdeVio.frmIngresaStock)(main, "opcPcaIngresoStock_Click")
                Elige(Busca(Of ComboBox)(frm, "cmbIngrediente"), 9812)
                Busca(Of TextBox)(frm, "txtPresentacion").Text = "1"
                Busca(Of TextBox)(frm, "txtUnidad").Text = "KG"

                ' No amount: refused, nothing entered.
                Pulsa(frm, "btnGuardar")
                ' The refused save must leave the detail table for stock 9812 still empty.
                Assert.Contains("cantidad mayor a cero", avisos.Textos.Last())
                Assert.Equal(0, CInt(Sql("select count(*) from tbl_pca_stockalimentos_detalle where iCveStockAlimentos = 9812")))

                Busca(Of TextBox)(frm, "txtCantidad").Text = "4"
                Pulsa(frm, "btnGuardar")
                Assert.Contains("correctamente", avisos.Textos.Last())
                ' The stock starts empty, so entering 4 gives 0 + 4 = 4, and the label begins "4
                ' ".
                Assert.StartsWith("4 ", Busca(Of Label)(frm, "lblExistencia").Text)
            End Using
        End Sub

        <Fact>
        Public Sub ValeAlmacen_RechazaElExcesoYMuestraElVale()
            ' Seeds 4 KG of ingredient 9812 in stock 1 through the command; the test requires
            ' Execute to return an empty result.
            Assert.Empty(New BELDETOR.Command.Placa.Stock.PlacaModificaStockIngredienteCmd(9812, 1, "KG", 4).Execute())
            Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm = AbrePlaca(Of Global.IxdeVio.frmValeStock)(main, "opcPcaValeStock_Click")
                Elige(Busca(Of ComboBox)(frm, "cmbIngrediente"), 9812)
                Busca(Of TextBox)(frm, "txtJustificacion").Text = "COMIDA"

                ' 5 exceeds the 4 in stock and is refused; the 3 below fits and leaves 1.
                Busca(Of TextBox)(frm, "txtCantidad").Text = "5"
                Pulsa(frm, "btnGenerar")
                Assert.Contains("excede la existencia", avisos.Textos.Last())

                Busca(Of TextBox)(frm, "txtCantidad").Text = "3"
                Pulsa(frm, "btnGenerar")
                Dim vale = Busca(Of DataGridView)(frm, "dgvVale")
                Assert.Equal(1, vale.Rows.Count)
                ' Column 0 holds the voucher's folio, which starts with "V"; column 2 holds the
                ' ingredient's description.
                Assert.StartsWith("V", CStr(vale.Rows(0).Cells(0).Value))
                Assert.Equal("FRIJOL PRUEBA", CStr(vale.Rows(0).Cells(2).Value))
            End Using
        End Sub

        <Fact>
        Public Sub DiasNoLaborables_DistingueCalendarioFinDeSemanaYDiaLaborable()
            ' 2031-06-04 is a Wednesday, so only the calendar row makes it non-working; Limpia
            ' removes the row by its description.
            Sql("insert into dianolaborable values ('2031-06-04', 'PRUEBA CALENDARIO')")
            Using main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm = AbrePlaca(Of Global.IxdeVio.frmDiasNoLaborables)(main, "opcPcaDiasNoLaborables_Click")
                Dim fecha = Busca(Of DateTimePicker)(frm, "dtpFecha")
                Dim resultado = Busca(Of Label)(frm, "lblResultado")

                fecha.Value = New Date(2031, 6, 4)
                Pulsa(frm, "btnConsultar")
                Assert.Equal("Día no laborable (calendario)", resultado.Text)
                Dim dias = Busca(Of DataGridView)(frm, "dgvDias")
                Assert.Equal("PRUEBA CALENDARIO", CStr(dias.Rows(0).Cells(1).Value))

                ' 2031-06-07 is a Saturday with no calendar row, so the weekend rule decides.
                fecha.Value = New Date(2031, 6, 7)
                Pulsa(frm, "btnConsultar")
                Assert.Equal("Día no laborable (fin de semana)", resultado.Text)

                ' 2031-06-05 is a Thursday with no calendar row, so neither rule applies.
                fecha.Value = New Date(2031, 6, 5)
                Pulsa(frm, "btnConsultar")
                Assert.Equal("Día laborable", resultado.Text)
            End Using
        End Sub

        <Fact>
        Public Sub Proveedores_AltaPideEmpresaYRfcYLaListaLoMuestra()
            Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm = AbrePlaca(Of Global.IxdeVio.frmOrdenCompra)(main, "opcPcaGenerarOrdenCompra_Click")
                ' Selects the third tab (index 2) before adding a supplier.
                Busca(Of TabControl)(frm, "tbcOrdenesCompra").SelectedIndex = 2
                Pulsa(frm, "btnAgregarProveedor")
                Busca(Of TextBox)(frm, "txtEmpresa").Text = "Abarrotes Prueba"
                Pulsa(frm, "btnAceptarProveedor")
                Assert.Contains("empresa y el RFC", avisos.Textos.Last())

                Busca(Of TextBox)(frm, "txtRFC").Text = "pru990101aaa"
                Pulsa(frm, "btnAceptarProveedor")
                Assert.Contains("correctamente", avisos.Textos.Last())
                Assert.Equal("ABARROTES PRUEBA", CStr(Sql("select cEmpresa from tbl_pca_catproveedor where cRFC = 'PRU990101AAA'")))
                Dim lista = Busca(Of DataGridView)(frm, "dgvProveedores")
                ' Column 4 of the supplier list holds the RFC.
                Assert.Contains(lista.Rows.Cast(Of DataGridViewRow)(), Function(r) CStr(r.Cells(4).Value) = "PRU990101AAA")
            End Using
        End Sub

        <Fact>
        Public Sub ReporteStock_EscribeLosIngredientesDelStockElegido()
            ' The 4 KG gives the chosen stock an ingredient row for the report to write.
            Assert.Empty(New BELDETOR.Command.Placa.Stock.PlacaModificaStockIngredienteCmd(9812, 1, "KG", 4).Execute())
            Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm = AbrePlaca(Of Global.IxdeVio.frmReporteStockAlimentos)(main, "opcPcaRptStock_Click")
                Pulsa(frm, "btnGenerar")
                Assert.Contains("al menos un stock", avisos.Textos.Last())

                ' chkStock1 picks stock type 1, the one seeded in the constructor.
                Busca(Of CheckBox)(frm, "chkStock1").Checked = True
                Pulsa(frm, "btnGenerar")
                Dim texto As String = Reporte(salida, "rptStockAlimentos.xls")
                Assert.Contains("FRIJOL PRUEBA", texto)
                Assert.Contains("Reporte de Stock", texto)
            End Using
        End Sub

        <Fact>
        Public Sub ReporteStock_AlarmaEscribeRacionesYPresentacionesRequeridas()
            ' 4 KG of the 10 needed: 6 presentations of 1 KG to buy.
            Assert.Empty(New BELDETOR.Command.Placa.Stock.PlacaModificaStockIngredienteCmd(9812, 1, "KG", 4).Execute())
            Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm = AbrePlaca(Of Global.IxdeVio.frmReporteStockAlimentos)(main, "opcPcaRptStock_Click")
                Busca(Of RadioButton)(frm, "rdbAlarma").Checked = True
                Pulsa(frm, "btnGenerar")
                ' Splitting on both CRLF and LF and dropping blanks lets lines compare whatever
                ' line ending the file uses.
                Dim lineas As String() = Reporte(salida, "rptStockAlimentos.xls").Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                ' Each line is a cell reference, a tab and a value; the line holding the
                ' ingredient gives its cell, and dropping the first character leaves the row, e.g.
                ' "B12<tab>FRIJOL PRUEBA" gives "12", assuming a one-letter column.
                Dim fila As String = lineas.First(Function(l) l.EndsWith(vbTab & "FRIJOL PRUEBA")).Split(vbTab)(0).Substring(1)
                ' The same row then carries the stock name (A), the portion (C), the presentation
                ' (F) and the count to buy (G): (10 − 4) / 1 KG = 6.
                Assert.Contains("A" & fila & vbTab & "Stock 1", lineas)
                Assert.Contains("C" & fila & vbTab & "50 G", lineas)
                Assert.Contains("F" & fila & vbTab & "1 KG", lineas)
                Assert.Contains("G" & fila & vbTab & "6", lineas)
            End Using
        End Sub

        <Fact>
        Public Sub PreFactura_PideUnPorcentajeValidoYMuestraElFolioDelMes()
            ' The folio is built from these global keys; they are assigned here and not restored
            ' by this class.
            BELDETOR.Framework.Util.Constants.gsCveDelegacion = "99"
            BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad = "Z999"
            Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm = AbrePlaca(Of Global.IxdeVio.frmReporteFactura)(main, "opcSistPrefacura_Click")
                ' 150 lies outside 1 to 100, so it is refused before the unit row exists.
                Busca(Of TextBox)(frm, "txtPorcentaje").Text = "150"
                Pulsa(frm, "btnGenerar")
                Assert.Contains("entre 1 y 100", avisos.Textos.Last())

                ' The unit is inserted only after the refusal; Limpia does not remove it, so the
                ' Finally deletes it even when an assert fails.
                Sql("insert into unidad (CveNumeroUnidad, CveDelegacion, Nombre, RFC, Cuota) values ('Z999', '99', 'GUARDERIA PRUEBA', 'GPR990101AAA', 100)")
                Try
                    Busca(Of TextBox)(frm, "txtPorcentaje").Text = "50"
                    Busca(Of DateTimePicker)(frm, "dtpMes").Value = New Date(2030, 5, 1)
                    Pulsa(frm, "btnGenerar")
                    ' Delegation "99" + unit "Z999", then "-", the picked month May 2030 as
                    ' "203005", and "-" before the rest of the folio.
                    Assert.StartsWith("99Z999-203005-", Busca(Of Label)(frm, "lblFolio").Text)
                    Assert.Contains("GUARDERIA PRUEBA", Busca(Of Label)(frm, "lblUnidad").Text)
                    Assert.StartsWith("50%", Busca(Of Label)(frm, "lblPago").Text)
                Finally
                    Sql("delete from unidad where CveNumeroUnidad = 'Z999' and CveDelegacion = '99'")
                End Try
            End Using
        End Sub

    End Class

End Namespace
