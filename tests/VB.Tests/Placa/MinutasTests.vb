Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Namespace Placa

    ''' <summary>
    ''' The planned developed menus through the forms frmMain opens: the administration of developed
    ''' menus (meal-time swaps, fruit, substitution), purchase orders, the developed-menu report and
    ''' the census report; against the SQL Server stand-in, after a planning of week 1 of the cycle.
    ''' </summary>
    Public Class MinutasTests
        Implements IDisposable

        ''' <summary>
        ''' One folder per test, because each Fact gets a fresh instance and so a fresh GUID.
        ''' </summary>
        Private ReadOnly salida As String = Path.Combine(Path.GetTempPath(), "vbtests_minutas_" & Guid.NewGuid().ToString("N"))
        Private ReadOnly concentradoPrevio As Integer
        Private ReadOnly concentrado As Integer

        ''' <summary>
        ''' Runs before every test in this order. Catalogos must precede Planea, which plans with
        ''' its menus. The key is read just before Planea, so Dispose removes only this planning.
        ''' </summary>
        Public Sub New()
            ConexionBd()
            ' The scheme is a shared static field. One test sets "M", so each test starts from
            ' "O", and Dispose restores it too.
            BELDETOR.Framework.Util.Constants.gsCveEsquema = "O"
            Directory.CreateDirectory(salida)
            Environment.SetEnvironmentVariable("OFFICE_OUTPUT_DIR", salida)
            Catalogos()
            concentradoPrevio = UltimoConcentrado()
            concentrado = Planea()
        End Sub

        ''' <summary>
        ''' xUnit calls Dispose after each test, so the planning, catalogues and report folder never
        ''' outlive the test that made them.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            BELDETOR.Framework.Util.Constants.gsCveEsquema = "O"
            BorraPlaneacion(concentradoPrevio)
            BorraCatalogos()
            Directory.Delete(salida, True)
        End Sub

        ''' <summary>
        ''' The developed menu that the planning placed on the given date.
        ''' </summary>
        Private Function Minuta(ByVal fecha As Date) As Integer
            Return CInt(Sql("select iCveMinutaDesarrollada from tbl_pca_minutadesarrollada where iCveConcentradoRaciones = @p0 and dFechaAplicacion = @p1", concentrado, fecha))
        End Function

        ''' <summary>
        ''' Compares through CStr, so an Integer or Date passed in matches a cell of any type. When
        ''' nothing matches, it throws and lists every value in the column so the failure shows what
        ''' was there.
        ''' </summary>
        Private Shared Function Fila(ByVal grid As DataGridView, ByVal columna As Integer, ByVal valor As Object) As DataGridViewRow
            Dim encontrada = grid.Rows.Cast(Of DataGridViewRow)().FirstOrDefault(Function(r) CStr(r.Cells(columna).Value) = CStr(valor))
            If encontrada Is Nothing Then Throw New InvalidOperationException(CStr(valor) & " not in: " & String.Join(";", grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(columna).Value))))
            Return encontrada
        End Function

        <Fact>
        Public Sub AdministrarMinutas_IntercambioFrutasYSustitucion()
            ' The Monday menu, the first of the planned week.
            Dim primera As Integer = Minuta(LunesPlaneado())
            Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm = AbrePlaca(Of Global.IxdeVio.frmAdminMinDesarrolladas)(main, "opcPcaAdminMinDesarrolladas_Click")
                Dim pestanas = Busca(Of TabControl)(frm, "tcAdminMinDesarrolladas")

                ' The meal-time swap: its 40 menu panels and the menus of the current planning.
                Dim intercambio = CType(pestanas.TabPages("tpIntercambiarTiemposAlimentacion").Controls(0), Global.IxdeVio.frmIntercambiarTA)
                ' 40 panels, one per menu number 1 to 40 that Catalogos gives each regimen.
                Assert.Equal(40, Busca(Of TableLayoutPanel)(intercambio, "tlpMenus").Controls.Count)
                Assert.True(Busca(Of DataGridView)(intercambio, "dgvMinutasDesarrolladas").Rows.Count > 0)

                ' Fruit: none chosen is refused; the breakfast serves a dish and no water: one dish row, which
                ' offers apple (water and dish) and not the catalogue's orange (water only); apple is saved.
                pestanas.SelectedTab = pestanas.TabPages("tpAsignarFrutasAguaPlatillo")
                Dim frutas = CType(pestanas.SelectedTab.Controls(0), Global.IxdeVio.frmSeleccionFrutas)
                Dim minutas = Busca(Of DataGridView)(frutas, "dgvMinutas")
                ' Making the Monday row current with no fruit chosen yet must make the save be
                ' refused.
                minutas.CurrentCell = Fila(minutas, 0, primera).Cells(1)
                Pulsa(frutas, "btnGuardar")
                Assert.Contains("al menos una fruta", avisos.Textos.Last())
                Dim asignaciones = Busca(Of DataGridView)(frutas, "dgvAsignaciones")
                ' Single also asserts that meal time 13 has exactly one assignment row.
                Dim desayuno = asignaciones.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CInt(r.Cells(0).Value) = 13)
                Assert.Equal(2, CInt(desayuno.Cells(1).Value))
                asignaciones.CurrentCell = desayuno.Cells(3)
                ' BeginEdit creates the cell's ComboBox editor. NotifyCurrentCellDirty then
                ' EndEdit commits the picked item into the cell, as a user's choice would.
                asignaciones.BeginEdit(True)
                Dim combo = CType(asignaciones.EditingControl, ComboBox)
                ' FindStringExact returns -1 when no item has that exact text.
                Assert.Equal(-1, combo.FindStringExact("NARANJA"))
                combo.SelectedIndex = combo.FindStringExact("MANZANA PRUEBA")
                asignaciones.NotifyCurrentCellDirty(True)
                asignaciones.EndEdit()
                Pulsa(frutas, "btnGuardar")
                Assert.Contains("correctamente", avisos.Textos.Last())
                Assert.NotEqual(0L, CLng(Sql("select count(*) from tbl_pca_controlfrutasminutadesarrollada where iCveCatFrutas = 9980")))
                ' The save is checked in the database: the fruit control row and the menu's
                ' assigned flag.
                Assert.True(CBool(Sql("select bFrutaAsignada from tbl_pca_minutadesarrollada where iCveMinutaDesarrollada = @p0", primera)))

                ' Substitution of the puree's carrot by a substitute of its group.
                pestanas.SelectedTab = pestanas.TabPages("tpSustituirIngredientes")
                Dim sust = CType(pestanas.SelectedTab.Controls(0), Global.IxdeVio.frmSustitucionIngredientes)
                ' Set in order from menu down to dish. The regimen is passed as Short because the
                ' combo matches a value by type as well as number.
                Busca(Of ComboBox)(sust, "cmbMinuta").SelectedValue = primera
                Busca(Of ComboBox)(sust, "cmbRegimen").SelectedValue = CShort(3)
                Busca(Of ComboBox)(sust, "cmbHorario").SelectedValue = 13
                Busca(Of ComboBox)(sust, "cmbPlatillo").SelectedValue = 9951
                Dim ingredientes = Busca(Of DataGridView)(sust, "dgvIngredientes")
                ingredientes.CurrentCell = Fila(ingredientes, 0, 9911).Cells(1)
                Busca(Of ComboBox)(sust, "cmbSustituto").SelectedValue = 9970
                Pulsa(sust, "btnSustituir")
                Assert.Contains("correctamente", avisos.Textos.Last())
                ' After substitution, the carrot row's third column names the substitute.
                Assert.Equal("CALABAZA PRUEBA", CStr(Fila(ingredientes, 0, 9911).Cells(2).Value))
            End Using
        End Sub

        <Fact>
        Public Sub AdministrarMinutas_SinIntercambioMuestraLaPrimeraPestana()
            ' A scheme without the meal-time swap (M) removes its tab: fruit, now first, is shown with its sub-form.
            BELDETOR.Framework.Util.Constants.gsCveEsquema = "M"
            Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm = AbrePlaca(Of Global.IxdeVio.frmAdminMinDesarrolladas)(main, "opcPcaAdminMinDesarrolladas_Click")
                Dim pestana = Busca(Of TabControl)(frm, "tcAdminMinDesarrolladas").SelectedTab
                Assert.Equal("tpAsignarFrutasAguaPlatillo", pestana.Name)
                Assert.True(pestana.Visible)
                ' Both the tab page and the sub-form inside it must be visible, not only selected.
                Assert.True(pestana.Controls(0).Visible)
            End Using
        End Sub

        <Fact>
        Public Sub OrdenCompra_GuardaElProveedorElegidoEnElDetalle()
            Dim lunes As Date = LunesPlaneado()
            ' Creates orders for the planned Monday and Tuesday through the command. An empty
            ' result means no errors.
            Assert.Empty(New BELDETOR.Command.Placa.OrdenCompra.PlacaGenerarOrdenesCompraCmd(1, lunes, lunes.AddDays(1), Nothing, Nothing, Nothing).Execute())
            Sql("insert into tbl_pca_catproveedor (cEmpresa, cRepresentante, cGiro, cRFC) values ('ABARROTES PRUEBA LINEA', 'JUAN PEREZ', 'ABARROTES', 'APH600101AB1')")
            Try
                Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                    Dim frm = AbrePlaca(Of Global.IxdeVio.frmOrdenCompra)(main, "opcPcaGenerarOrdenCompra_Click")
                    ' A window from a week before to a week after the Monday takes in the new
                    ' order.
                    Busca(Of DateTimePicker)(frm, "dtpFechaInicioOC").Value = lunes.AddDays(-7)
                    Busca(Of DateTimePicker)(frm, "dtpFechaFinOC").Value = lunes.AddDays(7)
                    Busca(Of TabControl)(frm, "tbcOrdenesCompra").SelectedIndex = 1
                    ' Setting CurrentCell raises no CellClick, so OnCellClick is invoked through
                    ' reflection to run the handlers that load the next grid.
                    Dim clic = GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Dim ordenes = Busca(Of DataGridView)(frm, "dgvOrdenesCompra")
                    ordenes.CurrentCell = ordenes.Rows(0).Cells(0)
                    clic.Invoke(ordenes, {New DataGridViewCellEventArgs(0, 0)})
                    ' The first food group with lines in the order.
                    Dim grupos = Busca(Of DataGridView)(frm, "dgvGruposAlimenticios")
                    Dim detalle = Busca(Of DataGridView)(frm, "dgvDetalleOrdenCompra")
                    ' Clicks each food group in turn and stops at the first one whose detail grid
                    ' has lines.
                    For Each grupo As DataGridViewRow In grupos.Rows
                        grupos.CurrentCell = grupo.Cells(0)
                        clic.Invoke(grupos, {New DataGridViewCellEventArgs(0, grupo.Index)})
                        If detalle.Rows.Count > 0 Then Exit For
                    Next
                    Pulsa(frm, "btnIniciarEdicionCantidades")

                    ' The supplier is picked in the line's combo as a user picks it, and saved.
                    detalle.CurrentCell = detalle.Rows(0).Cells("ProveedorColumn")
                    detalle.BeginEdit(True)
                    Dim combo = CType(detalle.EditingControl, ComboBox)
                    combo.SelectedIndex = combo.FindStringExact("ABARROTES PRUEBA LINEA")
                    detalle.NotifyCurrentCellDirty(True)
                    detalle.EndEdit()
                    ' The line key is read before saving, so the saved row can be found
                    ' afterwards.
                    Dim linea As Long = CLng(detalle.Rows(0).Cells(0).Value)
                    Pulsa(frm, "btnGuardarDatos")
                    Assert.Contains("correctamente", avisos.Textos.Last())
                    ' Compared as strings, so differing integer types from the two queries still
                    ' match.
                    Assert.Equal(Convert.ToString(Sql("select iCveCatProveedor from tbl_pca_catproveedor where cEmpresa = 'ABARROTES PRUEBA LINEA'")),
                                 Convert.ToString(Sql("select iCveCatProveedor from tbl_pca_ordencompra_detalle where iCveOrdenCompra_Detalle = @p0", linea)))
                    ' Reloaded from the database, the line shows the name of the supplier whose key it stores.
                    Assert.Equal("ABARROTES PRUEBA LINEA", detalle.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CLng(r.Cells(0).Value) = linea).Cells("ProveedorColumn").FormattedValue)
                End Using
            Finally
                Sql("delete from tbl_pca_catproveedor where cEmpresa = 'ABARROTES PRUEBA LINEA'")
            End Try
        End Sub

        <Fact>
        Public Sub OrdenCompra_PideCincoMinutasYGeneraLaDeLaSemana()
            Dim lunes As Date = LunesPlaneado()
            ' Every menu of this planning is marked as having fruit, so fruit is not what stops
            ' the order.
            Sql("update tbl_pca_minutadesarrollada set bFrutaAsignada = true where iCveConcentradoRaciones = @p0", concentrado)
            Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm = AbrePlaca(Of Global.IxdeVio.frmOrdenCompra)(main, "opcPcaGenerarOrdenCompra_Click")
                Dim minutas = Busca(Of DataGridView)(frm, "dgvMinutasDesarrolladas")
                Busca(Of RadioButton)(frm, "rdbOpcionSurtido1").Checked = True

                minutas.ClearSelection()
                ' One day alone must be refused: the order needs five menus.
                Fila(minutas, 3, lunes).Selected = True
                Pulsa(frm, "btnGenerarOrdenCompra")
                Assert.Contains("Requiere de 5", avisos.Textos.Last())

                minutas.ClearSelection()
                ' Offsets 0 to 4 select Monday to Friday of the planned week.
                For d As Integer = 0 To 4
                    Fila(minutas, 3, lunes.AddDays(d)).Selected = True
                Next
                Pulsa(frm, "btnGenerarOrdenCompra")
                Assert.Contains("satisfactoriamente", avisos.Textos.Last())
                Assert.NotNull(Sql("select iCveOrdenCompra from tbl_pca_minutadesarrollada where iCveMinutaDesarrollada = @p0", Minuta(lunes.AddDays(4))))
                ' The Monday row's seventh column shows a check mark once its order exists.
                Assert.Equal("√", CStr(Fila(minutas, 3, lunes).Cells(6).Value))
            End Using
        End Sub

        <Fact>
        Public Sub OrdenCompra_BuscaProveedorYLoSelecciona()
            Sql("insert into tbl_pca_catproveedor (cEmpresa, cRepresentante, cGiro, cRFC) values ('ABARROTES PRUEBA BUSCA', 'JUAN PEREZ', 'ABARROTES', 'APH800101AB1')")
            Try
                Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                    ' The search dialog: the supplier found by its company is accepted.
                    LlenaUnaVez(Of Global.IxdeVio.frmBuscaProveedorRFC)(avisos, Sub(f)
                                                                               Busca(Of TextBox)(f, "txtBuscadorEmpresa").Text = "ABARROTES PRUEBA BUSCA"
                                                                               Pulsa(f, "btnAceptar")
                                                                           End Sub)
                    Dim frm = AbrePlaca(Of Global.IxdeVio.frmOrdenCompra)(main, "opcPcaGenerarOrdenCompra_Click")
                    Dim pestanas = Busca(Of TabControl)(frm, "tbcOrdenesCompra")
                    pestanas.SelectedTab = pestanas.TabPages("TabPage")
                    ' Uses the button and tab names exactly as the form declares them.
                    Pulsa(frm, "btnBuscaProvvedor")
                    Assert.Equal("ABARROTES PRUEBA BUSCA", Busca(Of Label)(frm, "lblEmpresaBuscada").Text)
                End Using
            Finally
                Sql("delete from tbl_pca_catproveedor where cEmpresa = 'ABARROTES PRUEBA BUSCA'")
            End Try
        End Sub

        <Fact>
        Public Sub ReporteMinutaRDS_EscribeLosPlatillosEIngredientesDelRango()
            Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm = AbrePlaca(Of Global.IxdeVio.frmReporteMinutaRDS)(main, "opcPcaRptMinutasRDS_Click")
                Dim periodos = Busca(Of DataGridView)(frm, "dgvPeriodosMinutas")
                periodos.CurrentCell = Fila(periodos, 0, concentrado).Cells(0)
                Dim inicial = Busca(Of ComboBox)(frm, "cmbMinutaInicial")
                Dim final = Busca(Of ComboBox)(frm, "cmbMinutaFinal")
                ' With the final menu (index 0) before the initial one (index 1), the range is
                ' refused.
                inicial.SelectedIndex = 1
                final.SelectedIndex = 0
                Pulsa(frm, "btnVerMinuta")
                Assert.Contains("no puede ser posterior", avisos.Textos.Last())

                ' Both at index 1 gives a one-menu range. The text shows that index 1 is menu 12
                ' and index 0 menu 11.
                final.SelectedIndex = 1
                Pulsa(frm, "btnVerMinuta")
                Dim texto As String = Reporte(salida, "rptMinutaRDS.xls")
                Assert.Contains("Minuta 12", texto)
                Assert.DoesNotContain("Minuta 11", texto)
                Assert.Contains("PAPILLA PRUEBA", texto)
                Assert.Contains("ZANAHORIA PRUEBA", texto)
                ' Menu 12's normal I meals run past the first page of the template (rows 5 to 45) onto
                ' the second (from row 61).
                Assert.Contains("FRIJOLES DE LA OLLA CON TORTILLA", texto)
                Assert.Contains("B61" & vbTab, texto)
                Assert.DoesNotContain("B46" & vbTab, texto)

                ' The substituted menu names the oats of normal I's oatmeal with their substitute, beside the unsubstituted milk.
                Dim doce As Integer = Minuta(LunesPlaneado().AddDays(1))
                ' The substitution is applied directly through the command, so the form only has
                ' to read it back.
                Assert.Empty(New BELDETOR.Command.Placa.SustituirIngredientes.PlacaSustituirIngredientesCmd(1, doce, doce, 8, 57, 12, 16, 2).Execute())
                ' Switching to the substituted menu makes the next press write the substituted
                ' names.
                Busca(Of RadioButton)(frm, "rdbMinutaSustituida").Checked = True
                Pulsa(frm, "btnVerMinuta")
                Assert.Contains("AVENA - PAN INTEGRAL", Reporte(salida, "rptMinutaRDS.xls"))
            End Using
        End Sub

        <Fact>
        Public Sub ReporteConcentradoCenso_EscribeElCensoDelConcentrado()
            Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm = AbrePlaca(Of Global.IxdeVio.frmReportConcentadoCenso)(main, "opcPcaRptConcentradoYCenso_Click")
                Dim concentrados = Busca(Of DataGridView)(frm, "dgvConcentrados")
                concentrados.CurrentCell = Fila(concentrados, 0, concentrado).Cells(0)
                Pulsa(frm, "btnCenso")
                Dim texto As String = Reporte(salida, "rptConcentradoCenso.xls")
                ' The text holds cell H13 and the title naming this planning's concentrate.
                Assert.Contains("H13", texto)
                Assert.Contains("Censo del concentrado " & concentrado, texto)
            End Using
        End Sub

        <Fact>
        Public Sub ReporteOrdenCompra_EscribeLasLineasDeLaOrden()
            Dim lunes As Date = LunesPlaneado()
            ' Orders for the planned Monday and Tuesday only.
            Dim orden As New BELDETOR.Command.Placa.OrdenCompra.PlacaGenerarOrdenesCompraCmd(1, lunes, lunes.AddDays(1), Nothing, Nothing, Nothing)
            Assert.Empty(orden.Execute())
            Using avisos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm = AbrePlaca(Of Global.IxdeVio.frmReporteOrdenCompra)(main, "opcPcaRptOrdenCompra_Click")
                Busca(Of DateTimePicker)(frm, "dtpFechaInicial").Value = lunes.AddDays(-7)
                Busca(Of DateTimePicker)(frm, "dtpFechaFinal").Value = lunes.AddDays(7)
                Pulsa(frm, "btnBuscar")
                Dim ordenes = Busca(Of DataGridView)(frm, "dgvOrdenesCompra")
                ' Exactly one order falls in the two-week window.
                Assert.Equal(1, ordenes.Rows.Count)
                Pulsa(frm, "btnImprimir")
                Dim texto As String = Reporte(salida, "rptOrdenCompra.xls")
                ' Carrot from the puree and milk from the formula: the ingredients of the two
                ' catalogue dishes appear among the order's lines.
                Assert.Contains("ZANAHORIA PRUEBA", texto)
                Assert.Contains("LECHE PRUEBA", texto)
            End Using
        End Sub

    End Class

End Namespace
