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
        Dim cmdFrutas As New PlacaObtenerFrutasCmd()
        dc = cmdFrutas.Execute()
        If Not Revisar("- Obtener Frutas") Then Exit Sub
        colFruta.DataSource = If(cmdFrutas.GetResult(), New List(Of Pca_CatFrutasDto))
        colFruta.DisplayMember = "cDescripcion"
        colFruta.ValueMember = "iCveCatFrutas"

        Dim cmd As New PlacaObtenerMinutasDesarrolladasCmd(2, 0, Date.Today.AddDays(-5), Date.Today.AddDays(60))
        dc = cmd.Execute()
        If Not Revisar("- Obtener Minutas Desarrolladas") Then Exit Sub
        Dim tabla As New DataTable()
        tabla.Columns.Add("Clave", GetType(Long))
        tabla.Columns.Add("Minuta", GetType(Integer))
        tabla.Columns.Add("Fecha de Aplicación")
        tabla.Columns.Add("Frutas Asignadas", GetType(Boolean))
        If cmd.GetResult() IsNot Nothing Then
            For Each m As Pca_MinutaDesarrolladaExtendedDto In cmd.GetResult().Where(Function(x) Not x.iCveOrdenCompra.HasValue).OrderBy(Function(x) x.dFechaAplicacion)
                tabla.Rows.Add(m.iCveMinutaDesarrollada, m.iNumeroMinuta, If(m.dFechaAplicacion.HasValue, m.dFechaAplicacion.Value.ToString("dd/MM/yyyy"), ""), m.bFrutaAsignada.GetValueOrDefault())
            Next
        End If
        dgvMinutas.DataSource = tabla
    End Sub

    Private Function Revisar(ByVal accion As String) As Boolean
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Asignar Frutas a Agua y Platillo", accion, dc)
            Return False
        End If
        Return True
    End Function

    Private Sub dgvMinutas_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvMinutas.SelectionChanged
        dgvAsignaciones.Rows.Clear()
        If dgvMinutas.CurrentRow Is Nothing Then Exit Sub
        Dim iCveMinuta As Integer = CInt(dgvMinutas.CurrentRow.Cells(0).Value)
        Dim cmd As New PlacaObtenerMenusPlatillosDesarrolladosConFrutasMinutaDesarrolladaCmd(iCveMinuta)
        dc = cmd.Execute()
        If Not Revisar("- Obtener Platillos de la Minuta") Then Exit Sub
        If cmd.GetResult() Is Nothing Then Exit Sub
        For Each horario As Integer In cmd.GetResult().Select(Function(p) p.iCveHorarioAlimentacion).Distinct().OrderBy(Function(h) h)
            dgvAsignaciones.Rows.Add(horario, 1, "Agua", Nothing)
            dgvAsignaciones.Rows.Add(horario, 2, "Platillo", Nothing)
        Next
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGuardar.Click
        If dgvMinutas.CurrentRow Is Nothing Then
            MsgBox("Seleccione una minuta desarrollada.", MsgBoxStyle.Exclamation, "Asignar Frutas")
            Exit Sub
        End If
        Dim asignaciones As New List(Of Tuple(Of Integer, Integer, Integer))
        For Each fila As DataGridViewRow In dgvAsignaciones.Rows
            If fila.Cells(3).Value IsNot Nothing AndAlso Not IsDBNull(fila.Cells(3).Value) Then
                asignaciones.Add(Tuple.Create(CInt(fila.Cells(1).Value), CInt(fila.Cells(0).Value), CInt(fila.Cells(3).Value)))
            End If
        Next
        If asignaciones.Count = 0 Then
            MsgBox("Seleccione al menos una fruta.", MsgBoxStyle.Exclamation, "Asignar Frutas")
            Exit Sub
        End If
        Dim cmd As New PlacaAsignarFrutasAguaPlatilloCmd(CInt(dgvMinutas.CurrentRow.Cells(0).Value), asignaciones)
        dc = cmd.Execute()
        If Not Revisar("- Asignar Frutas") Then Exit Sub
        dgvMinutas.CurrentRow.Cells(3).Value = True
        MsgBox("Las frutas se asignaron correctamente.", MsgBoxStyle.Information, "Asignar Frutas")
    End Sub
End Class
