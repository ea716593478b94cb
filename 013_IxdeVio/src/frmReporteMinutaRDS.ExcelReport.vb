Imports BELDETOR.Dto

Partial Public Class frmReporteMinutaRDS

    Partial Public Class ExcelReport

        Public Sub New(ByVal hojaExcel As Excel.Worksheet)
            _hojaExcel = hojaExcel
        End Sub

        ''' <summary>
        ''' Writes one developed menu from the row given: its heading, then its dishes and ingredients
        ''' on pages of 41 rows spaced 56 apart (as the menu template's pages). GetNextRowIndex moves
        ''' from an entry's row to the next entry's, so each row of the pages is an entry, as many as
        ''' the menu can take. Returns the next free row.
        ''' </summary>
        Public Function Imprime(ByVal detalleMinuta As List(Of Placa.Pca_MinutaDesarrollada_DetalleExtendedDto), ByVal filaInicial As Integer) As Integer
            Dim minuta = detalleMinuta.First().Pca_MinutaDesarrolladaDto
            _hojaExcel.Cells.Item(filaInicial, "B") = "Minuta " & minuta.iNumeroMinuta & "   Fecha de aplicación: " & _
                If(minuta.dFechaAplicacion.HasValue, minuta.dFechaAplicacion.Value.ToString("dd/MM/yyyy"), "")
            Dim paginas As New List(Of ReportPageIndex)
            ' At most, per dish: each of its headers (hour and meal time) with a blank row and the dish's detail rows.
            Dim filas As Integer = detalleMinuta.GroupBy(Function(d) d.iCveCatPlatillo).Sum(Function(g) g.Select(Function(d) d.cHoraProgramada & "|" & d.iCveHorarioAlimentacion).Distinct().Count() * (g.Count() + 2))
            For r As Integer = 0 To filas
                Dim fila As Integer = filaInicial + 1 + (r \ 41) * 56 + r Mod 41
                paginas.Add(New ReportPageIndex With {.IndiceInicial = fila, .IndiceFinal = fila, .WasProcessed = (r = 0)})
            Next
            Return DetalleIngredientesPlatillo(detalleMinuta, paginas) + 1
        End Function

    End Class

End Class
