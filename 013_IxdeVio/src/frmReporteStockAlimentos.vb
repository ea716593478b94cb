Imports BELDETOR.Framework.Util
Imports BELDETOR.Command.Placa.Stock
Imports BELDETOR.Dto.Placa

''' <summary>
''' Stock report (PlaCA): the items of the chosen stocks with existence and shortfall
''' (PlacaObtenerReporteStockCmd), or the items under their need (PlacaObtenerAlarmaStockReporteCmd),
''' written to the Excel template rptStockAlimentos.xls.
''' </summary>
Public Class frmReporteStockAlimentos

    ''' <summary>
    ''' Chooses one of two reads. The alarm read ignores the stock checkboxes, while the stock read
    ''' needs at least one of them. Either read sets dc and fills lista, and the checks after the If
    ''' apply to both.
    ''' </summary>
    Private Sub btnGenerar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGenerar.Click
        Dim lista As List(Of Pca_StockAlimentos_DetalleExtendedDto)
        If rdbAlarma.Checked Then
            Dim cmdAlarma As New PlacaObtenerAlarmaStockReporteCmd()
            dc = cmdAlarma.Execute()
            lista = cmdAlarma.GetResult()
        Else
            ' The three boxes map in order to the three flags of PlacaObtenerReporteStockCmd.
            If Not (chkStock1.Checked Or chkStock2.Checked Or chkStock3.Checked) Then
                MsgBox("Seleccione al menos un stock.", MsgBoxStyle.Information, "Reporte de Stock")
                Exit Sub
            End If
            Dim cmd As New PlacaObtenerReporteStockCmd(chkStock1.Checked, chkStock2.Checked, chkStock3.Checked)
            dc = cmd.Execute()
            lista = cmd.GetResultStockAlimentosDetalle()
        End If
        ' dc belongs to whichever command just ran. Any message goes to the error form, and no
        ' sheet is opened.
        If dc.Count > 0 Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Reporte de Stock", "- Obtener Stock", dc)
            Exit Sub
        End If
        ' A Nothing or empty result shows a message instead of an empty sheet.
        If lista Is Nothing OrElse lista.Count = 0 Then
            MsgBox("No hay información para el reporte.", MsgBoxStyle.Information, "Reporte de Stock")
            Exit Sub
        End If
        ReporteStock(lista)
    End Sub

    ''' <summary>
    ''' Writes the header in rows 1 to 3, the titles in row 5, and one item per row from row 6 down.
    ''' rdbAlarma is read again here to pick the title set and the cells per item, matching the read
    ''' that btnGenerar_Click made.
    ''' </summary>
    Private Sub ReporteStock(ByVal lista As List(Of Pca_StockAlimentos_DetalleExtendedDto))
        Dim oExcel As Excel.Application = Reports.GetExcelApplication(Constants.gsAppPath & "rptStockAlimentos.xls")
        Dim oSheet As Excel.Worksheet = oExcel.Workbooks.Item(1).Worksheets.Item(1)
        oSheet.Cells(1, 1) = "Guardería: " & Constants.gsCveEsquema & "-" & Trim$(Constants.gsCveNumeroUnidad) & " " & Trim$(Constants.gsDescUnidad)
        ' IIf returns Object, and the chosen title lands in A2.
        oSheet.Cells(2, 1) = IIf(rdbAlarma.Checked, "Alarma de Stock", "Reporte de Stock")
        oSheet.Cells(3, 1) = "Fecha de Impresión: " & Date.Now.ToString("dd/MM/yyyy")
        Dim titulos As String() = {"Stock", "Ingrediente", "Presentación", "Necesario", "Existencia", "Faltante", "Unidad"}
        ' The alarm's reader fills the stock key, the ration per child, the rations and the presentations to buy.
        If rdbAlarma.Checked Then titulos = {"Stock", "Ingrediente", "Ración por Niño", "Raciones", "Necesario", "Presentación", "Presentaciones Requeridas", "Unidad"}
        ' The stock read has seven titles and the alarm read eight, each matching the cells
        ' written per item below.
        For c As Integer = 0 To titulos.Length - 1
            oSheet.Cells(5, c + 1) = titulos(c)
        Next
        Dim fila As Integer = 6
        For Each item As Pca_StockAlimentos_DetalleExtendedDto In lista
            If rdbAlarma.Checked Then
                ' The alarm row reads the stock, its type and its ingredient without Nothing
                ' checks, so the alarm read must fill all three. The stock row below checks each
                ' link.
                oSheet.Cells(fila, 1) = "Stock " & item.Pca_StockAlimentosDto.Pca_CatTipoStock.iCveCatTipoStock
                oSheet.Cells(fila, 2) = item.Pca_StockAlimentosDto.Pca_IngredienteDto.cDescripcion
                oSheet.Cells(fila, 3) = item.Pca_StockAlimentosDto.cRacionNino
                oSheet.Cells(fila, 4) = item.iNumeroRaciones
                oSheet.Cells(fila, 5) = item.dCantidadNecesaria
                oSheet.Cells(fila, 6) = item.cPresentacion
                oSheet.Cells(fila, 7) = item.iPresentacionesRequeridas
                oSheet.Cells(fila, 8) = item.cUnidadMedidaPresentacion
                fila += 1
                ' Continue For skips the stock-row cells, so an alarm item writes exactly eight
                ' cells.
                Continue For
            End If
            ' A missing stock, type or ingredient leaves that cell as the template has it, and the
            ' remaining five cells are still written.
            If item.Pca_StockAlimentosDto IsNot Nothing Then
                If item.Pca_StockAlimentosDto.Pca_CatTipoStock IsNot Nothing Then oSheet.Cells(fila, 1) = item.Pca_StockAlimentosDto.Pca_CatTipoStock.cDescripcion
                If item.Pca_StockAlimentosDto.Pca_IngredienteDto IsNot Nothing Then oSheet.Cells(fila, 2) = item.Pca_StockAlimentosDto.Pca_IngredienteDto.cDescripcion
            End If
            oSheet.Cells(fila, 3) = item.cPresentacion
            oSheet.Cells(fila, 4) = item.dCantidadNecesaria
            oSheet.Cells(fila, 5) = item.dExistencia
            oSheet.Cells(fila, 6) = item.dCantidadFaltante
            oSheet.Cells(fila, 7) = item.cUnidadMedidaPresentacion
            fila += 1
        Next
        oExcel.Visible = True
    End Sub

    Private Sub btnSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
