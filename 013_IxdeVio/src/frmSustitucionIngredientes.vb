Imports BELDETOR.Dto
Imports BELDETOR.Dto.Placa
Imports BELDETOR.Command.Placa.SustituirIngredientes
Imports BELDETOR.Command.Placa.ReporteMinutaDesarrollada

''' <summary>
''' Ingredient substitution in the developed menus (a tab of frmAdminMinDesarrolladas): menu, regime,
''' meal time and dish give the dish's ingredients; one is replaced by a substitute of its group,
''' in that dish only or in the whole regime (Placa/SustituirIngredientes).
''' </summary>
Public Class frmSustitucionIngredientes

    ''' <summary>
    ''' _cargando is True while Load fills the menu and regime combos. This stops their shared
    ''' SelectedIndexChanged handler from querying meal times during the fill.
    ''' </summary>
    Private _cargando As Boolean

    Private Sub frmSustitucionIngredientes_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        _cargando = True
        ' The menu query, its date window and the purchase-order filter are the same as in
        ' frmSeleccionFrutas, so both tabs list the same menus.
        Dim cmdMinutas As New PlacaObtenerMinutasDesarrolladasCmd(2, 0, Date.Today.AddDays(-5), Date.Today.AddDays(60))
        dc = cmdMinutas.Execute()
        If Not Revisar("- Obtener Minutas Desarrolladas") Then Exit Sub
        Dim tabla As New DataTable()
        tabla.Columns.Add("iCveMinutaDesarrollada", GetType(Integer))
        tabla.Columns.Add("cDescripcion")
        If cmdMinutas.GetResult() IsNot Nothing Then
            For Each m As Pca_MinutaDesarrolladaExtendedDto In cmdMinutas.GetResult().Where(Function(x) Not x.iCveOrdenCompra.HasValue).OrderBy(Function(x) x.dFechaAplicacion)
                ' The display text reads "Minuta n - dd/MM/yyyy", or ends after the dash when the
                ' date is missing. The value column holds the key as Integer.
                tabla.Rows.Add(CInt(m.iCveMinutaDesarrollada), "Minuta " & m.iNumeroMinuta & " - " & If(m.dFechaAplicacion.HasValue, m.dFechaAplicacion.Value.ToString("dd/MM/yyyy"), ""))
            Next
        End If
        Llenar(cmbMinuta, tabla, "cDescripcion", "iCveMinutaDesarrollada")

        Dim cmdRegimenes As New PlacaObtenerRegimenesAlimenticiosCmd()
        dc = cmdRegimenes.Execute()
        If Not Revisar("- Obtener Regímenes") Then Exit Sub
        Llenar(cmbRegimen, If(cmdRegimenes.GetResult(), New List(Of Pca_CatRegimenAlimenticioDto)), "cDescripcion", "iCveCatRegimenAlimenticio")
        _cargando = False
    End Sub

    ''' <summary>
    ''' The DataSource is cleared before the member names change, so the new DisplayMember and
    ''' ValueMember apply to the new source. The combo ends with nothing selected, so Clave returns
    ''' 0 until the user picks an item.
    ''' </summary>
    Private Sub Llenar(ByVal combo As ComboBox, ByVal origen As Object, ByVal display As String, ByVal valor As String)
        combo.DataSource = Nothing
        combo.DisplayMember = display
        combo.ValueMember = valor
        combo.DataSource = origen
        combo.SelectedIndex = -1
    End Sub

    Private Function Revisar(ByVal accion As String) As Boolean
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Sustitución de Ingredientes", accion, dc)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' 0 means "nothing chosen": no selected index, no value, or a non-numeric value. Right after
    ''' Llenar, for example, SelectedIndex is -1 and Clave returns 0.
    ''' </summary>
    Private Function Clave(ByVal combo As ComboBox) As Integer
        If combo.SelectedIndex < 0 OrElse combo.SelectedValue Is Nothing OrElse Not IsNumeric(combo.SelectedValue) Then Return 0
        Return CInt(combo.SelectedValue)
    End Function

    ''' <summary>
    ''' Both the menu combo and the regime combo run this handler. The meal-time, dish and
    ''' ingredient lists are cleared first so none show stale data. Meal times are queried only once
    ''' both keys are nonzero.
    ''' </summary>
    Private Sub cmbMinutaRegimen_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbMinuta.SelectedIndexChanged, cmbRegimen.SelectedIndexChanged
        If _cargando Then Exit Sub
        cmbHorario.DataSource = Nothing
        cmbPlatillo.DataSource = Nothing
        dgvIngredientes.DataSource = Nothing
        If Clave(cmbMinuta) = 0 OrElse Clave(cmbRegimen) = 0 Then Exit Sub
        Dim cmd As New PlacaObtenerHorariosTiemposAlimentacionCmd(Clave(cmbMinuta), Clave(cmbRegimen))
        dc = cmd.Execute()
        If Not Revisar("- Obtener Tiempos de Alimentación") Then Exit Sub
        Dim tabla As New DataTable()
        tabla.Columns.Add("iCveHorarioAlimentacion", GetType(Integer))
        tabla.Columns.Add("cDescripcion")
        If cmd.GetResult() IsNot Nothing Then
            For Each h As Pca_HorarioAlimentacionDto In cmd.GetResult()
                ' The description comes from the nested meal-time catalogue DTO of each schedule.
                tabla.Rows.Add(h.iCveHorarioAlimentacion, h.Pca_CatTiempoAlimentacionDto.cDescripcion)
            Next
        End If
        Llenar(cmbHorario, tabla, "cDescripcion", "iCveHorarioAlimentacion")
    End Sub

    ''' <summary>
    ''' This handler has no _cargando check. The Clave test stops it when no meal time is chosen,
    ''' after the dishes and ingredients have been cleared.
    ''' </summary>
    Private Sub cmbHorario_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbHorario.SelectedIndexChanged
        cmbPlatillo.DataSource = Nothing
        dgvIngredientes.DataSource = Nothing
        If Clave(cmbHorario) = 0 Then Exit Sub
        ' Dishes are queried by menu and meal time. The regime matters only through the meal-time
        ' list it produced.
        Dim cmd As New PlacaObtenerPlatillosSustIngrCmd(Clave(cmbMinuta), Clave(cmbHorario))
        dc = cmd.Execute()
        If Not Revisar("- Obtener Platillos") Then Exit Sub
        Llenar(cmbPlatillo, If(cmd.GetResult(), New List(Of Pca_CatPlatilloDto)), "cDescripcion", "iCveCatPlatillo")
    End Sub

    Private Sub cmbPlatillo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPlatillo.SelectedIndexChanged
        dgvIngredientes.DataSource = Nothing
        If Clave(cmbPlatillo) = 0 Then Exit Sub
        CargarIngredientes()
    End Sub

    ''' <summary>
    ''' This runs both after a dish is chosen and after each substitution attempt, so "Sustituido
    ''' por" shows the current state. A missing ingredient key becomes 0 in column 0.
    ''' </summary>
    Private Sub CargarIngredientes()
        Dim cmd As New PlacaObtenerIngredientesSustituirYSustituidosCmd(Clave(cmbMinuta), Clave(cmbHorario), Clave(cmbPlatillo))
        dc = cmd.Execute()
        If Not Revisar("- Obtener Ingredientes") Then Exit Sub
        Dim tabla As New DataTable()
        tabla.Columns.Add("Clave", GetType(Integer))
        tabla.Columns.Add("Ingrediente")
        tabla.Columns.Add("Sustituido por")
        If cmd.GetResult() IsNot Nothing Then
            For Each d As Pca_MinutaDesarrollada_DetalleDto In cmd.GetResult()
                tabla.Rows.Add(d.iCveIngrediente.GetValueOrDefault(), d.Pca_IngredienteDto.cDescripcion, d.Pca_CatIngredienteSustitucionDto.cDescripcion)
            Next
        End If
        dgvIngredientes.DataSource = tabla
    End Sub

    Private Sub dgvIngredientes_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvIngredientes.SelectionChanged
        ' The substitute list is cleared first and reloaded only for the ingredient key in cell 0
        ' of the current row.
        cmbSustituto.DataSource = Nothing
        If dgvIngredientes.CurrentRow Is Nothing Then Exit Sub
        Dim cmd As New PlacaObtenerIngredientesSustitucionCmd(CInt(dgvIngredientes.CurrentRow.Cells(0).Value))
        dc = cmd.Execute()
        If Not Revisar("- Obtener Ingredientes de Sustitución") Then Exit Sub
        Llenar(cmbSustituto, If(cmd.GetResult(), New List(Of Pca_CatIngredienteSustitucionDto)), "cDescripcion", "iCveCatIngredienteSustitucion")
    End Sub

    Private Sub btnSustituir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSustituir.Click
        ' Both an ingredient row and a substitute must be chosen. Clave returns 0 when no
        ' substitute is selected.
        If dgvIngredientes.CurrentRow Is Nothing OrElse Clave(cmbSustituto) = 0 Then
            MsgBox("Seleccione el ingrediente y su sustituto.", MsgBoxStyle.Exclamation, "Sustitución de Ingredientes")
            Exit Sub
        End If
        ' Type 1: only this dish at this meal time; type 2: every dish and meal time of the regime.
        Dim tipo As Integer = If(rdbTodoRegimen.Checked, 2, 1)
        Dim cmd As New PlacaSustituirIngredientesCmd(tipo, Clave(cmbMinuta), Clave(cmbMinuta), Clave(cmbRegimen), Clave(cmbHorario), Clave(cmbPlatillo), _
                                                     CInt(dgvIngredientes.CurrentRow.Cells(0).Value), Clave(cmbSustituto))
        dc = cmd.Execute()
        If Not Revisar("- Sustituir Ingrediente") Then Exit Sub
        ' GetResult is read as a Boolean outcome. The ingredient grid is reloaded whichever
        ' message is shown.
        If cmd.GetResult() Then
            MsgBox("El ingrediente se sustituyó correctamente.", MsgBoxStyle.Information, "Sustitución de Ingredientes")
        Else
            MsgBox("No se realizó la sustitución.", MsgBoxStyle.Exclamation, "Sustitución de Ingredientes")
        End If
        ' This reload is skipped only when Revisar finds messages in dc and exits first.
        CargarIngredientes()
    End Sub
End Class
