Imports BELDETOR.Dto

Partial Public Class frmReporteMinutaRDS

    Partial Public Class ExcelReport

        Public Sub New(ByVal hojaExcel As Excel.Worksheet)
            _hojaExcel = hojaExcel
        End Sub

        ''' <summary>
        ''' Writes one developed menu from the row given: its heading, then its dishes and ingredients
        ''' on pages of 41 rows spaced 56 apart (as the menu template's pages). Returns the next free row.
        ''' </summary>
        Public Function Imprime(ByVal detalleMinuta As List(Of Placa.Pca_MinutaDesarrollada_DetalleExtendedDto), ByVal filaInicial As Integer) As Integer
            Dim minuta = detalleMinuta.First().Pca_MinutaDesarrolladaDto
            _hojaExcel.Cells.Item(filaInicial, "B") = "Minuta " & minuta.iNumeroMinuta & "   Fecha de aplicación: " & _
                If(minuta.dFechaAplicacion.HasValue, minuta.dFechaAplicacion.Value.ToString("dd/MM/yyyy"), "")
            Dim paginas As New List(Of ReportPageIndex)
            For p As Integer = 0 To 19
                paginas.Add(New ReportPageIndex With {.IndiceInicial = filaInicial + 1 + p * 56, .IndiceFinal = filaInicial + 41 + p * 56, .WasProcessed = (p = 0)})
            Next
            Return DetalleIngredientesPlatillo(detalleMinuta, paginas) + 1
        End Function

    End Class

End Class
