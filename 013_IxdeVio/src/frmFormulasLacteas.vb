Imports BELDETOR.Dto
Imports BELDETOR.Dto.Placa
Imports BELDETOR.Command.Placa.CalcularFormulasLacteas
Imports BELDETOR.Framework.Exceptions

''' <summary>
''' Milk formulas of the day (PlaCA): bottles of a formula type (PlacaBuscarFormulaModProtSegCmd),
''' hydration (PlacaBuscarHidratacionCmd) and the children fed breast milk (add with the ration
''' PlacaCalcularBiberonesRacionNinoCmd gives, remove, list). frmBuscaNinoCurp fills txtCurp and
''' txtNombre (its option 6).
''' </summary>
Public Class frmFormulasLacteas

    ''' <summary>
    ''' Index 0 is selected first so that btnCalcularFormula always has a formula type to send.
    ''' SelectedIndex + 1 gives 1 for the first entry, but would give 0 if nothing were selected.
    ''' </summary>
    Private Sub frmFormulasLacteas_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        cmbTipoFormula.SelectedIndex = 0
        ' The breast-milk list is loaded right away, with no button, so the grid already shows the
        ' stored children when the form opens.
        CargarLecheMaterna()
    End Sub

    ''' <summary>
    ''' Every command handler calls this right after Execute. It returns True only when dc is empty.
    ''' Fatal errors are sorted by severity and go to the error form; any other entries go to the
    ''' validation form. Callers stop on False, so no grid is replaced and no follow-up command
    ''' runs.
    ''' </summary>
    Private Function Revisar(ByVal accion As String) As Boolean
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Fórmulas Lácteas", accion, dc)
            Else
                RedirectToValidationForm("Fórmulas Lácteas", accion, dc)
            End If
            Return False
        End If
        Return True
    End Function

    Private Sub btnCalcularFormula_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCalcularFormula.Click
        Dim dto As New Pca_PresentacionFormulaDto()
        ' The combo is zero-based and the type is one-based. For example, the third entry (index
        ' 2) is sent as type 3.
        dto.iTipoFormula = cmbTipoFormula.SelectedIndex + 1
        Dim cmd As New PlacaBuscarFormulaModProtSegCmd(dto)
        ' dc is overwritten by each command, so Revisar sees only this command's errors.
        dc = cmd.Execute()
        If Not Revisar("- Calcular Fórmula") Then Exit Sub
        Dim tabla As New DataTable()
        tabla.Columns.Add("Platillo")
        tabla.Columns.Add("Biberones", GetType(Integer))
        tabla.Columns.Add("Agua", GetType(Decimal))
        tabla.Columns.Add("Fórmula", GetType(Decimal))
        ' When the result is Nothing, the grid still gets the new empty table with its headers,
        ' which clears the rows from an earlier calculation.
        If cmd.GetResultFormulaModProtSeg() IsNot Nothing Then
            For Each f As Pca_PresentacionFormulaExtendedDto In cmd.GetResultFormulaModProtSeg()
                tabla.Rows.Add(f.sDescPlatillo, f.iNumeroBiberones, f.nCantidadAgua, f.nCantidadFormula)
            Next
        End If
        dgvFormulas.DataSource = tabla
    End Sub

    Private Sub btnCalcularHidratacion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCalcularHidratacion.Click
        ' Hydration is searched with an empty DTO, so nothing from the form narrows the result.
        Dim cmd As New PlacaBuscarHidratacionCmd(New Pca_PresentacionHidratacionDto())
        dc = cmd.Execute()
        If Not Revisar("- Calcular Hidratación") Then Exit Sub
        Dim tabla As New DataTable()
        tabla.Columns.Add("Platillo")
        tabla.Columns.Add("Biberones", GetType(Integer))
        tabla.Columns.Add("Tazas", GetType(Integer))
        tabla.Columns.Add("Cantidad", GetType(Decimal))
        tabla.Columns.Add("Cantidad Total", GetType(Decimal))
        If cmd.GetResultHidratacion() IsNot Nothing Then
            For Each h As Pca_PresentacionHidratacionExtendedDto In cmd.GetResultHidratacion()
                tabla.Rows.Add(h.sDescPlatillo, h.iNumeroBiberones, h.iNumeroTazas, h.nCantidad, h.nCantidadTotal)
            Next
        End If
        dgvHidratacion.DataSource = tabla
    End Sub

    ''' <summary>
    ''' This runs on load and again after each add or remove, so the grid always shows what the
    ''' command reads back, not a local edit.
    ''' </summary>
    Private Sub CargarLecheMaterna()
        Dim cmd As New PlacaBuscarFormulaLecheMaternaCmd(New Pca_NinoTipoLacteoDto())
        dc = cmd.Execute()
        If Not Revisar("- Buscar Niños con Leche Materna") Then Exit Sub
        Dim tabla As New DataTable()
        tabla.Columns.Add("CURP")
        tabla.Columns.Add("Nombre")
        tabla.Columns.Add("Lácteo")
        tabla.Columns.Add("Sala")
        tabla.Columns.Add("Ración", GetType(Integer))
        tabla.Columns.Add("Biberones", GetType(Integer))
        If cmd.GetResultFormulaLecheMaterna() IsNot Nothing Then
            For Each n As Pca_NinoTipoLacteoExtendedDto In cmd.GetResultFormulaLecheMaterna()
                ' CURP must stay the first column because btnEliminar reads Cells(0) as the CURP.
                tabla.Rows.Add(n.sCURPNino, n.sNombreNino, n.sNombreLacteo, n.sDescSala, n.iTotalRacion, n.iNumeroBiberones)
            Next
        End If
        dgvLecheMaterna.DataSource = tabla
    End Sub

    Private Sub btnBuscarNino_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBuscarNino.Click
        Dim frm As New frmBuscaNinoCurp()
        ' ShowDialog(Me) from an MDI child makes frmMain the owner; the dialog writes to its owner.
        frm.Owner = Me
        ' ShowDialog blocks until the search dialog closes, so txtCurp is already filled when the
        ' user goes on to btnAgregar.
        frm.ShowDialog()
    End Sub

    Private Sub btnAgregar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAgregar.Click
        ' Only the trimmed length is checked, not the characters. For example, "  " plus 18
        ' letters passes, but 17 characters are rejected.
        If txtCurp.Text.Trim().Length <> 18 Then
            MsgBox("Capture o busque la CURP del menor.", MsgBoxStyle.Exclamation, "Fórmulas Lácteas")
            Exit Sub
        End If
        Dim nino As New Pca_NinoTipoLacteoDto()
        ' The CURP is trimmed and upper-cased, so one typed in lower case is sent the same way as
        ' one filled in by the search.
        nino.sCURPNino = txtCurp.Text.Trim().ToUpper()
        ' Two commands run in order. The ration is calculated first, and only if it succeeds is
        ' the child added. A calculation error stops before anything is stored.
        Dim cmdRacion As New PlacaCalcularBiberonesRacionNinoCmd(nino)
        dc = cmdRacion.Execute()
        If Not Revisar("- Calcular Biberones del Menor") Then Exit Sub
        Dim racion As Pca_NinoTipoLacteoDto = cmdRacion.GetResultBiberonesRacionNino()
        ' Only the two counts are copied from the result. The CURP sent to the add command stays
        ' the trimmed, upper-cased one from the text box.
        nino.iTotalRacion = racion.iTotalRacion
        nino.iNumeroBiberones = racion.iNumeroBiberones
        Dim cmd As New PlacaAgregarNinoFormulaLecheMaternaCmd(nino)
        dc = cmd.Execute()
        If Not Revisar("- Agregar Menor") Then Exit Sub
        ' The list is reloaded so the new row shows the ration and bottles as stored.
        CargarLecheMaterna()
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEliminar.Click
        ' CurrentRow is Nothing when the grid has no rows or no row is selected.
        If dgvLecheMaterna.CurrentRow Is Nothing Then
            MsgBox("Seleccione el menor.", MsgBoxStyle.Exclamation, "Fórmulas Lácteas")
            Exit Sub
        End If
        Dim nino As New Pca_NinoTipoLacteoDto()
        nino.sCURPNino = CStr(dgvLecheMaterna.CurrentRow.Cells(0).Value)
        Dim cmd As New PlacaEliminarNinoFormulaLecheMaternaCmd(nino)
        dc = cmd.Execute()
        If Not Revisar("- Eliminar Menor") Then Exit Sub
        ' The list is reloaded so the removed child disappears from the grid.
        CargarLecheMaterna()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
