Imports BELDETOR.Dto
Imports BELDETOR.Command.Placa.IntercambiarTiemposAlimentacion

''' <summary>
''' Preview of the menus after the meal-time swaps of a regime, for the developed menus from
''' MinutaInicial to MinutalFinal (PlacaBuscarMenuModificadoCmd); frmIntercambiarTA opens it.
''' </summary>
Public Class frmPreviewMenuModificado

    Public Property RegimenAlimenticio As Integer
    Public Property MinutaInicial As Integer
    Public Property MinutalFinal As Integer

    ''' <summary>
    ''' The load handler reads RegimenAlimenticio, MinutaInicial and MinutalFinal, so the opener
    ''' must set all three before showing the form; unset properties stay 0.
    ''' </summary>
    Private Sub frmPreviewMenuModificado_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim filtro As New Pca_MinutaDesarrollada_DetalleDto()
        filtro.Pca_MinutaDesarrolladaDto.iCveMinutaDesarrollada = MinutaInicial
        filtro.iCveMinutaDesarrollada = MinutalFinal
        ' CShort narrows the regime key to a Short and throws an OverflowException for values
        ' above 32767.
        filtro.iCveCatRegimenAlimenticio = CShort(RegimenAlimenticio)
        Dim cmd As New PlacaBuscarMenuModificadoCmd(filtro)
        dc = cmd.Execute()
        ' Any message from the command, fatal or not, goes to the error form, and the grid is left
        ' unbound.
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Vista Previa de Menús", "- Buscar Menú Modificado", dc)
            Exit Sub
        End If
        Dim tabla As New DataTable()
        tabla.Columns.Add("Minuta", GetType(Integer))
        tabla.Columns.Add("Régimen")
        tabla.Columns.Add("Tiempo de Alimentación")
        tabla.Columns.Add("Platillo")
        tabla.Columns.Add("Kilocalorías", GetType(Decimal))
        ' When the command returns no list, the empty table is still bound, so the grid shows its
        ' headers with no rows.
        If cmd.GetResult() IsNot Nothing Then
            For Each item As Pca_MinutaDesarrollada_DetalleDto In cmd.GetResult()
                ' Values are passed in the same order as the columns added above: minuta number,
                ' regime, meal time, dish, kilocalories.
                tabla.Rows.Add(item.Pca_MinutaDesarrolladaDto.iNumeroMinuta, item.Pca_CatRegimenAlimenticioDto.cDescripcion, _
                               item.Pca_CatTiempoAlimentacionDto.cDescripcion, item.Pca_CatPlatilloDto.cDescripcion, item.Pca_IngredienteDto.dKilocalorias)
            Next
        End If
        dgvMenus.DataSource = tabla
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
