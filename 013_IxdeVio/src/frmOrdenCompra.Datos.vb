Option Compare Text

Imports BELDETOR.Dto
Imports BELDETOR.Dto.Placa
Imports BELDETOR.Command.Placa.OrdenCompra
Imports BELDETOR.Command.Placa.ReporteMinutaDesarrollada
Imports BELDETOR.Framework.Exceptions

''' <summary>
''' The data calls and grid fillers of frmOrdenCompra's three tabs, and the handlers of the close,
''' exit and supplier buttons.
''' </summary>
Partial Public Class frmOrdenCompra

    ''' <summary>Supplier tab: "A" while adding, "M" while modifying, "" otherwise.</summary>
    Private _modoProveedor As String = ""

#Region "Datos"

    ''' <summary>
    ''' Each data call stores its command's result in the shared errores and then calls this. An
    ''' empty collection returns True. With fatal errors the list is sorted by severity and the
    ''' error form is shown; otherwise the validation form is shown. Either way it returns False,
    ''' and the caller stops or returns an empty result.
    ''' </summary>
    Private Function Revisar(ByVal accion As String) As Boolean
        If errores.Count > 0 Then
            If ErrorHandler.HasFatalErrors(errores) Then
                errores.OrderBySeverity()
                RedirectToErrorForm("Órdenes de Compra", accion, errores)
            Else
                RedirectToValidationForm("Órdenes de Compra", accion, errores)
            End If
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' If the command fails, this returns an empty list, not Nothing. A successful command with a
    ''' null result is also turned into an empty list, so callers can bind or iterate without
    ''' checking for Nothing.
    ''' </summary>
    Private Function ObtenerListaMinutasDesarrolladas(ByVal fechaInicial As DateTime, ByVal fechaFinal As DateTime) As List(Of Pca_MinutaDesarrolladaExtendedDto)
        ' Type 2: the menus applied in the date range.
        Dim cmd As New PlacaObtenerMinutasDesarrolladasCmd(2, 0, fechaInicial, fechaFinal)
        errores = cmd.Execute()
        If Not Revisar("- Obtener Minutas Desarrolladas :") Then Return New List(Of Pca_MinutaDesarrolladaExtendedDto)
        Return If(cmd.GetResult(), New List(Of Pca_MinutaDesarrolladaExtendedDto))
    End Function

    ''' <summary>
    ''' Rebuilds the table on every call, so the columns stay in place even when the list is Nothing
    ''' or empty.
    ''' </summary>
    Private Sub LlenarDataGridViewMinutasDesarrolladas(ByVal lista As List(Of Pca_MinutaDesarrolladaExtendedDto))
        ' Columns 4 to 6 hold the marks RowPostPaint colours: fruit ("X" menu not planned, "√"
        ' assigned, empty pending), substitution and purchase order ("√" done, "X" not done).
        Dim tabla As New DataTable()
        tabla.Columns.Add("Clave")
        tabla.Columns.Add("Minuta")
        tabla.Columns.Add("Fecha Elaboración")
        tabla.Columns.Add("Fecha Aplicación", GetType(Date))
        tabla.Columns.Add("Frutas")
        tabla.Columns.Add("Sustitución")
        tabla.Columns.Add("Orden de Compra")
        If lista IsNot Nothing Then
            ' OrderBy on the nullable application date puts menus without a date first, then the
            ' rest in ascending date order.
            For Each minuta As Pca_MinutaDesarrolladaExtendedDto In lista.OrderBy(Function(m) m.dFechaAplicacion)
                ' A menu with no rations summary counts as not planned.
                Dim planeada As Boolean = minuta.Pca_ConcentradoRacionesDto IsNot Nothing AndAlso minuta.Pca_ConcentradoRacionesDto.bPlaneado
                ' Example: not planned gives "X". Planned with bFrutaAsignada True gives "√".
                ' Planned with bFrutaAsignada False or Nothing gives "".
                Dim frutas As String = If(Not planeada, "X", If(minuta.bFrutaAsignada.GetValueOrDefault(), "√", ""))
                ' The elaboration date is stored as preformatted text. The application date stays
                ' a typed Date, or DBNull when missing, so the grid sorts that column by date
                ' rather than by text.
                tabla.Rows.Add(minuta.iCveMinutaDesarrollada, minuta.iNumeroMinuta, _
                               If(minuta.dFechaElaboracion.HasValue, minuta.dFechaElaboracion.Value.ToString("dd/MM/yyyy"), ""), _
                               If(minuta.dFechaAplicacion.HasValue, CObj(minuta.dFechaAplicacion.Value.Date), DBNull.Value), _
                               frutas, If(minuta.iEstadoSustitucion > 0, "√", "X"), If(minuta.iCveOrdenCompra.HasValue, "√", "X"))
            Next
        End If
        ' Binding selects the first row by default; clearing it leaves no menu picked until the
        ' user chooses one.
        dgvMinutasDesarrolladas.DataSource = tabla
        dgvMinutasDesarrolladas.ClearSelection()
    End Sub

    ''' <summary>
    ''' Monday to Friday of one week: each date is the day after the one before.
    ''' </summary>
    Private Function ValidarFechasContinuas(ByVal fecha1 As DateTime, ByVal fecha2 As DateTime, ByVal fecha3 As DateTime, ByVal fecha4 As DateTime, ByVal fecha5 As DateTime) As Boolean
        ' DateTime equality includes the time of day. A Monday at 00:00 followed by Tuesday
        ' through Friday at 00:00 passes. A fecha2 of Tuesday at 08:00 fails, as does any fecha1
        ' that is not a Monday.
        Return fecha1.DayOfWeek = DayOfWeek.Monday AndAlso fecha2 = fecha1.AddDays(1) AndAlso fecha3 = fecha1.AddDays(2) _
            AndAlso fecha4 = fecha1.AddDays(3) AndAlso fecha5 = fecha1.AddDays(4)
    End Function

    ''' <summary>
    ''' The five dates are nullable and passed through unchanged. On errors this returns Nothing;
    ''' otherwise it returns whatever string the command produced.
    ''' </summary>
    Private Function GenerarOrdenesCompra(ByVal opcionSurtido As Integer, ByVal fecha1 As DateTime?, ByVal fecha2 As DateTime?, ByVal fecha3 As DateTime?, ByVal fecha4 As DateTime?, ByVal fecha5 As DateTime?) As String
        Dim cmd As New PlacaGenerarOrdenesCompraCmd(opcionSurtido, fecha1, fecha2, fecha3, fecha4, fecha5)
        errores = cmd.Execute()
        If Not Revisar("- Generar Órdenes de Compra :") Then Return Nothing
        Return cmd.GetResult()
    End Function

    ''' <summary>
    ''' The range is taken as given. The close-order handler passes the dates without their time
    ''' parts.
    ''' </summary>
    Private Function ObtenerListaOrdenesCompra(ByVal fechaInicial As DateTime, ByVal fechaFinal As DateTime) As List(Of Pca_OrdenCompraDto)
        Dim cmd As New PlacaObtenerOrdenesCompraPeriodoSurtidoCmd(fechaInicial, fechaFinal)
        errores = cmd.Execute()
        If Not Revisar("- Obtener Órdenes de Compra :") Then Return New List(Of Pca_OrdenCompraDto)
        Return If(cmd.GetResult(), New List(Of Pca_OrdenCompraDto))
    End Function

    ''' <summary>
    ''' The group and detail grids and the total belong to the previously selected order. They are
    ''' emptied whenever the order list is rebound, so stale detail is never shown.
    ''' </summary>
    Private Sub LlenarDatGridViewOrdenesCompra(ByVal lista As List(Of Pca_OrdenCompraDto))
        dgvOrdenesCompra.AutoGenerateColumns = False
        dgvOrdenesCompra.DataSource = lista
        dgvGruposAlimenticios.DataSource = Nothing
        dgvDetalleOrdenCompra.DataSource = Nothing
        lblTotalImporte.Text = "$ 0.00"
    End Sub

    ''' <summary>
    ''' Returns an empty list on errors or a null result, so binding still succeeds.
    ''' </summary>
    Private Function ObtenerListaGruposAlimenticios() As List(Of Pca_CatGrupoAlimenticioDto)
        Dim cmd As New PlacaObtenerGruposAlimenticiosCmd()
        errores = cmd.Execute()
        If Not Revisar("- Obtener Grupos Alimenticios :") Then Return New List(Of Pca_CatGrupoAlimenticioDto)
        Return If(cmd.GetResult(), New List(Of Pca_CatGrupoAlimenticioDto))
    End Function

    ''' <summary>
    ''' AutoGenerateColumns is off, so only the designer's columns show, bound by their
    ''' DataPropertyName.
    ''' </summary>
    Private Sub LlenarDataGridViewGruposAlimenticios(ByVal lista As List(Of Pca_CatGrupoAlimenticioDto))
        dgvGruposAlimenticios.AutoGenerateColumns = False
        dgvGruposAlimenticios.DataSource = lista
    End Sub

    ''' <summary>
    ''' The detail is filtered by both the order key and the food-group key.
    ''' </summary>
    Private Function ObtenerListaOrdenCompraDetalle(ByVal iCveOrdenCompra As Integer, ByVal iCveCatGrupoAlimenticio As Integer) As List(Of Pca_OrdenCompra_DetalleDto)
        Dim cmd As New PlacaObtenerOrdenCompraDetalleEdicionCmd(iCveOrdenCompra, iCveCatGrupoAlimenticio)
        errores = cmd.Execute()
        If Not Revisar("- Obtener Detalle de la Orden de Compra :") Then Return New List(Of Pca_OrdenCompra_DetalleDto)
        Return If(cmd.GetResult(), New List(Of Pca_OrdenCompra_DetalleDto))
    End Function

    ''' <summary>
    ''' The detail grid's columns (0 key to 15 supplier) are the designer's, bound by DataPropertyName
    ''' to a table of text columns; the supplier column lists the suppliers given.
    ''' </summary>
    Private Sub LlenarDataGridViewOrdenCompraDetalle(ByVal lista As List(Of Pca_OrdenCompra_DetalleDto), ByVal proveedores As List(Of Pca_CatProveedorDto))
        ' Each designer column's DataPropertyName becomes a table column of the same name. Every
        ' column starts as String, except the supplier column changed below.
        Dim tabla As New DataTable()
        For Each columna As DataGridViewColumn In dgvDetalleOrdenCompra.Columns
            tabla.Columns.Add(columna.DataPropertyName)
        Next
        ' Object, not Integer: Mono commits the combo's shown name, which tabla_ColumnChanging maps to its key.
        tabla.Columns("ProveedorColumn").DataType = GetType(Object)
        ' The table is new on each fill, so the handler is attached to that new instance each
        ' time.
        AddHandler tabla.ColumnChanging, AddressOf tabla_ColumnChanging

        ' The displayed total is the sum of every row's dCostoTotal, whatever supplier the row
        ' has.
        Dim total As Decimal = 0
        For Each detalle As Pca_OrdenCompra_DetalleDto In lista
            Dim fila As DataRow = tabla.NewRow()
            ' Values are written as text with the current culture's ToString, matching the String
            ' columns.
            fila("IdOrdenCompraDetalleColumn") = detalle.iCveOrdenCompra_Detalle.ToString()
            If detalle.Pca_IngredienteDto IsNot Nothing Then
                fila("IngredienteColumn") = detalle.Pca_IngredienteDto.cDescripcion
                If detalle.Pca_IngredienteDto.Pca_CatUnidadMedidaDto IsNot Nothing Then fila("UnidadMedidaColumn") = detalle.Pca_IngredienteDto.Pca_CatUnidadMedidaDto.cAbreviacionSingular
            End If
            ' A day without a quantity is left as an empty cell rather than "0".
            fila("CantUtilizarLunesColumn") = If(detalle.dCantidadLunes.HasValue, detalle.dCantidadLunes.Value.ToString(), "")
            fila("CantUtilizarMartesColumn") = If(detalle.dCantidadMartes.HasValue, detalle.dCantidadMartes.Value.ToString(), "")
            fila("CantUtilizarMiércolesColumn") = If(detalle.dCantidadMiercoles.HasValue, detalle.dCantidadMiercoles.Value.ToString(), "")
            fila("CantUtilizarJuevesColumn") = If(detalle.dCantidadJueves.HasValue, detalle.dCantidadJueves.Value.ToString(), "")
            fila("CantUtilizarViernesColumn") = If(detalle.dCantidadViernes.HasValue, detalle.dCantidadViernes.Value.ToString(), "")
            fila("CantTotalColumn") = detalle.dCantidadTotal.ToString()
            fila("CantPresentaciónColumn") = detalle.dCantidadPresentacion.ToString()
            fila("CantSurtidaColumn") = detalle.dCantidadSurtida.ToString()
            fila("CantRecibidaColumn") = detalle.dCantidadRecibida.ToString()
            fila("CostoUnitarioPresentacionColumn") = detalle.dCostoUnitario.ToString()
            fila("CostoTotalColumn") = detalle.dCostoTotal.ToString()
            fila("ObservacionesColumn") = If(detalle.cObservaciones, "")
            ' A supplier key that is Nothing or not above zero leaves the cell as DBNull, so the
            ' combo shows blank.
            If detalle.iCveCatProveedor.HasValue AndAlso detalle.iCveCatProveedor.Value > 0 Then fila("ProveedorColumn") = detalle.iCveCatProveedor.Value
            tabla.Rows.Add(fila)
            total += detalle.dCostoTotal
        Next

        ' The combo's supplier list, display name and key are set before the grid is bound, so
        ' each stored key can be shown as its company name. A value not found in the list raises
        ' the grid's DataError.
        ProveedorColumn.DataSource = proveedores
        ProveedorColumn.DisplayMember = "cEmpresa"
        ProveedorColumn.ValueMember = "iCveCatProveedor"
        dgvDetalleOrdenCompra.AutoGenerateColumns = False
        dgvDetalleOrdenCompra.DataSource = tabla
        ' "F2" gives two decimals in the current culture, e.g. 1234.5 becomes "$ 1234.50".
        lblTotalImporte.Text = "$ " & total.ToString("F2")
    End Sub

    ''' <summary>
    ''' Sends the whole list in one command. The success message appears only when Revisar finds no
    ''' errors; nothing is reloaded here.
    ''' </summary>
    Private Sub ActualizarValoresOrdenCompraDetalle(ByVal lista As List(Of Pca_OrdenCompra_DetalleDto))
        Dim cmd As New PlacaActualizarOrdenCompraDetalleCmd(lista)
        errores = cmd.Execute()
        If Revisar("- Actualizar Detalle de la Orden de Compra :") Then
            MsgBox("Los datos de la orden de compra se guardaron correctamente.", MsgBoxStyle.Information, "Órdenes de Compra")
        End If
    End Sub

    Private Function ObtenerListaProveedores() As List(Of Pca_CatProveedorDto)
        Dim cmd As New PlacaObtenerProveedoresCmd()
        errores = cmd.Execute()
        If Not Revisar("- Obtener Proveedores :") Then Return New List(Of Pca_CatProveedorDto)
        Return If(cmd.GetResult(), New List(Of Pca_CatProveedorDto))
    End Function

    ''' <summary>
    ''' The column order fixes the cell indexes the supplier handlers read: 0 key, 1 company,
    ''' through 6 registration card.
    ''' </summary>
    Private Sub LlenarDataGridViewProveedores(ByVal lista As List(Of Pca_CatProveedorDto))
        Dim tabla As New DataTable()
        tabla.Columns.Add("Clave", GetType(Integer))
        tabla.Columns.Add("Empresa")
        tabla.Columns.Add("Representante")
        tabla.Columns.Add("Giro")
        tabla.Columns.Add("RFC")
        tabla.Columns.Add("Domicilio")
        tabla.Columns.Add("Cédula de Empadronamiento")
        For Each p As Pca_CatProveedorDto In lista
            tabla.Rows.Add(p.iCveCatProveedor, p.cEmpresa, p.cRepresentante, p.cGiro, p.cRFC, p.cDomicilio, p.cCedEmpadronamiento)
        Next
        dgvProveedores.DataSource = tabla
        ' The key column is hidden but still holds the value read through Cells(0). The guard
        ' covers a grid with no columns.
        If dgvProveedores.Columns.Count > 0 Then dgvProveedores.Columns(0).Visible = False
    End Sub

    ''' <summary>
    ''' The text boxes and the accept button are switched together, so saving is possible only while
    ''' the fields can be edited.
    ''' </summary>
    Private Sub HabilitarCamposProveedor(ByVal habilitar As Boolean)
        txtEmpresa.Enabled = habilitar
        txtRepresentante.Enabled = habilitar
        txtGiro.Enabled = habilitar
        txtRFC.Enabled = habilitar
        txtDomicilio.Enabled = habilitar
        txtCedEmpadronamiento.Enabled = habilitar
        btnAceptarProveedor.Enabled = habilitar
    End Sub

#End Region

#Region "Botones"

    ''' <summary>
    ''' Closing uses the selected row of the order grid: cell 4 is read as the closed flag and cell
    ''' 0 as the order key.
    ''' </summary>
    Private Sub btnCerarOrdenCompra_Click(sender As Object, e As EventArgs) Handles btnCerarOrdenCompra.Click
        If dgvOrdenesCompra.CurrentRow Is Nothing Then
            MsgBox("Seleccione la órden de compra que desea cerrar.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If dgvOrdenesCompra.CurrentRow.Cells(4).Value = True Then
            MsgBox("La órden de compra ya se encuentra cerrada.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MsgBox("Una orden cerrada ya no puede editarse. ¿Desea cerrar la órden de compra?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Órdenes de Compra") <> MsgBoxResult.Yes Then Exit Sub

        Dim cmd As New PlacaCerrarOrdenCompraCmd(CInt(dgvOrdenesCompra.CurrentRow.Cells(0).Value))
        errores = cmd.Execute()
        If Not Revisar("- Cerrar Orden de Compra :") Then Exit Sub
        MsgBox("La órden de compra se cerró correctamente.", MsgBoxStyle.Information, "Órdenes de Compra")
        ' Reloading the list with the order tab's dates also clears the group and detail grids and
        ' the total (see LlenarDatGridViewOrdenesCompra).
        LlenarDatGridViewOrdenesCompra(ObtenerListaOrdenesCompra(dtpFechaInicioOC.Value.Date, dtpFechaFinOC.Value.Date))
    End Sub

    ''' <summary>
    ''' One handler serves the exit button of each of the three tabs.
    ''' </summary>
    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalirTab1.Click, btnSalirTab2.Click, btnSalirTab3.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Setting ThrowException to False keeps an invalid value, such as text in a numeric cell or an
    ''' unknown supplier, from raising an exception; the user gets a message instead.
    ''' </summary>
    Private Sub dgvDetalleOrdenCompra_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvDetalleOrdenCompra.DataError
        MsgBox("El valor capturado no es válido.", MsgBoxStyle.Exclamation, "Órdenes de Compra")
        e.ThrowException = False
    End Sub

#End Region

#Region "Proveedores"

    ''' <summary>
    ''' While adding, selection changes must not overwrite what the user is typing. In other modes
    ''' the fields mirror the current row's cells 1 to 6.
    ''' </summary>
    Private Sub dgvProveedores_SelectionChanged(sender As Object, e As EventArgs) Handles dgvProveedores.SelectionChanged
        If _modoProveedor = "A" Then Exit Sub
        If dgvProveedores.CurrentRow Is Nothing Then Exit Sub
        Dim fila As DataGridViewRow = dgvProveedores.CurrentRow
        txtEmpresa.Text = fila.Cells(1).Value.ToString()
        txtRepresentante.Text = fila.Cells(2).Value.ToString()
        txtGiro.Text = fila.Cells(3).Value.ToString()
        txtRFC.Text = fila.Cells(4).Value.ToString()
        txtDomicilio.Text = fila.Cells(5).Value.ToString()
        txtCedEmpadronamiento.Text = fila.Cells(6).Value.ToString()
    End Sub

    ''' <summary>
    ''' Returns to browsing: the mode is cleared, the fields become read-only and the grid is usable
    ''' again. The fields are refilled from the current row.
    ''' </summary>
    Private Sub btnConsultarProveedor_Click(sender As Object, e As EventArgs) Handles btnConsultarProveedor.Click
        _modoProveedor = ""
        HabilitarCamposProveedor(False)
        btnLimpiarCamposProveedor.Enabled = False
        dgvProveedores.Enabled = True
        dgvProveedores_SelectionChanged(sender, e)
    End Sub

    ''' <summary>
    ''' The mode is set to "A" before the fields are cleared. The grid is disabled so its selection
    ''' cannot change during the add.
    ''' </summary>
    Private Sub btnAgregarProveedor_Click(sender As Object, e As EventArgs) Handles btnAgregarProveedor.Click
        _modoProveedor = "A"
        btnLimpiarCamposProveedor_Click(sender, e)
        HabilitarCamposProveedor(True)
        btnLimpiarCamposProveedor.Enabled = True
        dgvProveedores.Enabled = False
    End Sub

    ''' <summary>
    ''' The grid is disabled after loading the row, so CurrentRow stays the supplier whose key the
    ''' accept button reads.
    ''' </summary>
    Private Sub btnModificarProveedor_Click(sender As Object, e As EventArgs) Handles btnModificarProveedor.Click
        If dgvProveedores.CurrentRow Is Nothing Then
            MsgBox("Seleccione el proveedor que desea modificar.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        _modoProveedor = "M"
        dgvProveedores_SelectionChanged(sender, e)
        HabilitarCamposProveedor(True)
        btnLimpiarCamposProveedor.Enabled = True
        dgvProveedores.Enabled = False
    End Sub

    ''' <summary>
    ''' The command receives the row's key and True. Afterwards only suppliers with bEliminado False
    ''' are listed, so the removed one drops out of the grid.
    ''' </summary>
    Private Sub btnEliminarProveedor_Click(sender As Object, e As EventArgs) Handles btnEliminarProveedor.Click
        If dgvProveedores.CurrentRow Is Nothing Then
            MsgBox("Seleccione el proveedor que desea eliminar.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MsgBox("¿Desea eliminar al proveedor " & dgvProveedores.CurrentRow.Cells(1).Value.ToString() & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Proveedores") <> MsgBoxResult.Yes Then Exit Sub
        ' The status given is the supplier's disabled flag.
        Dim cmd As New BELDETOR.Command.Placa.OrdenCompra.PlacaDeshabilitarProveedorCmd(CInt(dgvProveedores.CurrentRow.Cells(0).Value), True)
        errores = cmd.Execute()
        If Not Revisar("- Eliminar Proveedor :") Then Exit Sub
        LlenarDataGridViewProveedores(ObtenerListaProveedores().Where(Function(p) p.bEliminado = False).ToList)
    End Sub

    ''' <summary>
    ''' Only the text boxes are cleared; the mode and the grid selection are unchanged.
    ''' </summary>
    Private Sub btnLimpiarCamposProveedor_Click(sender As Object, e As EventArgs) Handles btnLimpiarCamposProveedor.Click
        txtEmpresa.Text = ""
        txtRepresentante.Text = ""
        txtGiro.Text = ""
        txtRFC.Text = ""
        txtDomicilio.Text = ""
        txtCedEmpadronamiento.Text = ""
    End Sub

    ''' <summary>
    ''' Company and RFC are required. All fields are trimmed and uppercased before saving.
    ''' </summary>
    Private Sub btnAceptarProveedor_Click(sender As Object, e As EventArgs) Handles btnAceptarProveedor.Click
        If txtEmpresa.Text.Trim() = "" OrElse txtRFC.Text.Trim() = "" Then
            MsgBox("Capture la empresa y el RFC del proveedor.", MsgBoxStyle.Exclamation, "Proveedores")
            Exit Sub
        End If
        Dim proveedor As New Pca_CatProveedorDto()
        proveedor.cEmpresa = txtEmpresa.Text.Trim().ToUpper()
        proveedor.cRepresentante = txtRepresentante.Text.Trim().ToUpper()
        proveedor.cGiro = txtGiro.Text.Trim().ToUpper()
        proveedor.cRFC = txtRFC.Text.Trim().ToUpper()
        proveedor.cDomicilio = txtDomicilio.Text.Trim().ToUpper()
        proveedor.cCedEmpadronamiento = txtCedEmpadronamiento.Text.Trim().ToUpper()

        ' Under Option Compare Text, the mode comparisons are case-insensitive. With mode ""
        ' nothing is saved.
        If _modoProveedor = "M" Then
            proveedor.iCveCatProveedor = CInt(dgvProveedores.CurrentRow.Cells(0).Value)
            errores = New PlacaActualizarProveedorCmd(proveedor).Execute()
        ElseIf _modoProveedor = "A" Then
            errores = New PlacaCrearProveedorCmd(proveedor).Execute()
        Else
            Exit Sub
        End If
        If Not Revisar("- Guardar Proveedor :") Then Exit Sub

        MsgBox("El proveedor se guardó correctamente.", MsgBoxStyle.Information, "Proveedores")
        ' After a successful save the form returns to the browsing state and the list is reloaded
        ' without removed suppliers.
        _modoProveedor = ""
        HabilitarCamposProveedor(False)
        btnLimpiarCamposProveedor.Enabled = False
        dgvProveedores.Enabled = True
        LlenarDataGridViewProveedores(ObtenerListaProveedores().Where(Function(p) p.bEliminado = False).ToList)
    End Sub

    ''' <summary>
    ''' frmBuscaProveedorRFC leaves the chosen supplier's key in txtBuscadorRFC; its row is then
    ''' selected here.
    ''' </summary>
    Private Sub btnBuscaProvvedor_Click(sender As Object, e As EventArgs) Handles btnBuscaProvvedor.Click
        ' After the dialog closes, txtBuscadorRFC holds the key to look for.
        Dim frmBusca As New frmBuscaProveedorRFC()
        ' ShowDialog(Me) from an MDI child makes frmMain the owner; the dialog writes to its owner.
        frmBusca.Owner = Me
        frmBusca.ShowDialog()
        ' If no row's key matches, the label stays empty and the selection is unchanged.
        lblEmpresaBuscada.Text = ""
        For Each fila As DataGridViewRow In dgvProveedores.Rows
            ' The key in hidden cell 0 is compared as text, case-insensitively under Option
            ' Compare Text.
            If fila.Cells(0).Value.ToString() = txtBuscadorRFC.Text Then
                ' Cell 1 is used because a hidden cell cannot be made current. Changing the
                ' current cell raises SelectionChanged, which fills the fields unless an add is in
                ' progress.
                dgvProveedores.CurrentCell = fila.Cells(1)
                lblEmpresaBuscada.Text = fila.Cells(1).Value.ToString()
                Exit For
            End If
        Next
    End Sub

#End Region

End Class
