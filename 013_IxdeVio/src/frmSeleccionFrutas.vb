Imports BELDETOR.Dto
Imports BELDETOR.Dto.Placa
Imports BELDETOR.Command.Placa.AsignarFrutasAguaPlatillo
Imports BELDETOR.Command.Placa.ReporteMinutaDesarrollada

''' <summary>
''' Fruit and water assignment of a developed menu (a tab of frmAdminMinDesarrolladas): per meal time
''' that serves drinks or dishes, the fruit for the water (type 1) and for the dish (type 2)
''' (Placa/AsignarFrutasAguaPlatillo).
''' </summary>
Public Class frmSeleccionFrutas

    Private Sub frmSeleccionFrutas_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The fruit catalogue loads first because colFruta.DataSource is later filtered per row in
        ' dgvMinutas_SelectionChanged. btnGuardar also uses it to map fruit names back to keys.
        Dim cmdFrutas As New PlacaObtenerFrutasCmd()
        dc = cmdFrutas.Execute()
        If Not Revisar("- Obtener Frutas") Then Exit Sub
        ' A null result becomes an empty list, so the later casts to List(Of Pca_CatFrutasDto)
        ' still hold.
        colFruta.DataSource = If(cmdFrutas.GetResult(), New List(Of Pca_CatFrutasDto))
        colFruta.DisplayMember = "cDescripcion"
        colFruta.ValueMember = "iCveCatFrutas"

        ' The query window runs from five days before today to sixty days after it. On day D, for
        ' example, that is D-5 through D+60.
        Dim cmd As New PlacaObtenerMinutasDesarrolladasCmd(2, 0, Date.Today.AddDays(-5), Date.Today.AddDays(60))
        dc = cmd.Execute()
        If Not Revisar("- Obtener Minutas Desarrolladas") Then Exit Sub
        Dim tabla As New DataTable()
        tabla.Columns.Add("Clave", GetType(Long))
        tabla.Columns.Add("Minuta", GetType(Integer))
        tabla.Columns.Add("Fecha de Aplicación")
        tabla.Columns.Add("Frutas Asignadas", GetType(Boolean))
        If cmd.GetResult() IsNot Nothing Then
            ' Only menus without a purchase order are listed, oldest application date first. A
            ' missing date shows as empty text and a missing flag as False. Column 0 holds the key
            ' the other handlers read, and column 3 is the flag set after saving.
            For Each m As Pca_MinutaDesarrolladaExtendedDto In cmd.GetResult().Where(Function(x) Not x.iCveOrdenCompra.HasValue).OrderBy(Function(x) x.dFechaAplicacion)
                tabla.Rows.Add(m.iCveMinutaDesarrollada, m.iNumeroMinuta, If(m.dFechaAplicacion.HasValue, m.dFechaAplicacion.Value.ToString("dd/MM/yyyy"), ""), m.bFrutaAsignada.GetValueOrDefault())
            Next
        End If
        dgvMinutas.DataSource = tabla
    End Sub

    ''' <summary>
    ''' Revisar treats any message in the shared dc field as an error. It sorts the messages by
    ''' severity, shows the error form, and returns False so the calling handler stops.
    ''' </summary>
    Private Function Revisar(ByVal accion As String) As Boolean
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Asignar Frutas a Agua y Platillo", accion, dc)
            Return False
        End If
        Return True
    End Function

    Private Sub dgvMinutas_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvMinutas.SelectionChanged
        ' The grid is cleared first, so a lost selection or a failed lookup leaves no rows from
        ' the previous menu.
        dgvAsignaciones.Rows.Clear()
        If dgvMinutas.CurrentRow Is Nothing Then Exit Sub
        ' Cell 0 of the current row is the menu key from the Clave column.
        Dim cmd As New BELDETOR.Command.Placa.MinutaDesarrollada.PlacaObtenerMinutaRdsDisponibilidadAguaPlatilloCmd(New tbl_Pca_MinutaDesarrollada_DetalleExtendedDto() With {.iCveMinutaDesarrollada = CLng(dgvMinutas.CurrentRow.Cells(0).Value)})
        dc = cmd.Execute()
        If Not Revisar("- Obtener Disponibilidad de Agua y Platillo") Then Exit Sub
        ' One row per water (1) or dish (2) the meal time serves, offering the fruits for that type or both (3).
        For Each d As tbl_Pca_MinutaDesarrollada_DetalleExtendedDto In cmd.GetResultOperation()
            Dim tipo As Integer = d.iCveCatPlatillo.Value
            ' The cells hold the meal-time key (0), the type (1), its label (2) and an empty fruit
            ' combo (3). btnGuardar later reads cells 0, 1 and 3.
            Dim fila As DataGridViewRow = dgvAsignaciones.Rows(dgvAsignaciones.Rows.Add(d.iCveHorarioAlimentacion, tipo, If(tipo = 1, "Agua", "Platillo"), Nothing))
            ' Each row gets its own filtered copy of the catalogue, so its combo offers only the
            ' fruits allowed for that row's type.
            CType(fila.Cells(3), DataGridViewComboBoxCell).DataSource = CType(colFruta.DataSource, List(Of Pca_CatFrutasDto)).Where(Function(f) f.iCveAsignacionAguaPlatillo = tipo OrElse f.iCveAsignacionAguaPlatillo = 3).ToList()
        Next
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGuardar.Click
        If dgvMinutas.CurrentRow Is Nothing Then
            MsgBox("Seleccione una minuta desarrollada.", MsgBoxStyle.Exclamation, "Asignar Frutas")
            Exit Sub
        End If
        ' Each tuple is (type, meal-time key, fruit key), taken from cells 1, 0 and 3. Rows with
        ' no fruit chosen are skipped, so a partial assignment can be saved.
        Dim asignaciones As New List(Of Tuple(Of Integer, Integer, Integer))
        For Each fila As DataGridViewRow In dgvAsignaciones.Rows
            If fila.Cells(3).Value IsNot Nothing AndAlso Not IsDBNull(fila.Cells(3).Value) Then
                Dim fruta As Object = fila.Cells(3).Value
                ' Mono keeps the chosen fruit's name as the cell's value (Windows its key): the name is mapped to its key.
                If TypeOf fruta Is String Then fruta = CType(colFruta.DataSource, List(Of Pca_CatFrutasDto)).First(Function(f) f.cDescripcion = CStr(fruta)).iCveCatFrutas
                asignaciones.Add(Tuple.Create(CInt(fila.Cells(1).Value), CInt(fila.Cells(0).Value), CInt(fruta)))
            End If
        Next
        If asignaciones.Count = 0 Then
            MsgBox("Seleccione al menos una fruta.", MsgBoxStyle.Exclamation, "Asignar Frutas")
            Exit Sub
        End If
        ' The menu key comes from cell 0 of the selected menu row.
        Dim cmd As New PlacaAsignarFrutasAguaPlatilloCmd(CInt(dgvMinutas.CurrentRow.Cells(0).Value), asignaciones)
        dc = cmd.Execute()
        If Not Revisar("- Asignar Frutas") Then Exit Sub
        ' After a save with no messages, the Frutas Asignadas cell is set to True in place,
        ' without reloading the grid.
        dgvMinutas.CurrentRow.Cells(3).Value = True
        MsgBox("Las frutas se asignaron correctamente.", MsgBoxStyle.Information, "Asignar Frutas")
    End Sub
End Class
