' Writes a menu's dish-and-ingredient detail into an Excel worksheet. Each dish gets a header row,
' then one row per ingredient with its per-regime quantities in columns F through N.
' DetalleIngredientesPlatillo does the writing and asks GetNextRowIndex for every row advance, so
' the page entries passed in decide the row sequence and are flagged as processed as they are
' reached. Both methods share the worksheet in _hojaExcel. Option Compare Text makes every string
' = and <> here case-insensitive, including the hour matching and the empty-name test.
Option Compare Text

Imports Microsoft.Office.Interop
Imports BELDETOR.Framework.Business
Imports BELDETOR.Framework
Imports BELDETOR.Dto
Imports BELDETOR.Framework.Util

Partial Public Class frmReporteMinutaRDS
    Inherits AbstractForm
    Partial Public Class ExcelReport

        ''' <summary>
        ''' Target sheet for every cell write in DetalleIngredientesPlatillo; it must be assigned
        ''' before that method runs, or the first write throws a NullReferenceException.
        ''' </summary>
        Private _hojaExcel As Excel.Worksheet

        ''' <summary>
        ''' Returns the row after the blank separator that follows the last dish, so a caller can
        ''' continue below. With no detail rows it writes nothing and returns the first entry's
        ''' start row unchanged.
        ''' </summary>
        Private Function DetalleIngredientesPlatillo(ByVal detalleMinuta As IEnumerable(Of Placa.Pca_MinutaDesarrollada_DetalleExtendedDto), ByVal paginas As List(Of ReportPageIndex)) As Integer
            ' First() throws InvalidOperationException on an empty page list, so at least one
            ' entry is required.
            Dim FilaExcel As Integer = paginas.First().IndiceInicial
            Dim total As Decimal = 0.0D


            ' Changes the DTOs in place: each meal-time description gets the feeding-schedule
            ' suffix appended, so the dish headers below show it, and the change stays on the
            ' objects after this method returns.
            For Each item In detalleMinuta
                item.Pca_CatTiempoAlimentacionDto.cDescripcion += Constants.PcaDeterminarNumeroHorarioAlimentacion(item.iCveHorarioAlimentacion)
            Next

            ' Anonymous types with Key fields compare by value, so Distinct collapses the
            ' per-ingredient, per-regime rows into one entry per dish, hour and meal time. The
            ' same dish at two hours yields two headers. Sorting is by the hour string, so it is
            ' text order, not time order: "13:30" sorts before "9:00".
            Dim Platillos = detalleMinuta.Select(Function(pla) New With {Key .iCveCatPlatillo = pla.iCveCatPlatillo, _
                                                                        Key .nombrePlatillo = pla.Pca_CatPlatilloDto.cDescripcion, _
                                                                        Key .cHoraProgramada = pla.cHoraProgramada, _
                                                                        Key .nombreTiempoAlimentacion = pla.Pca_CatTiempoAlimentacionDto.cDescripcion}).Distinct().OrderBy(Function(x) x.cHoraProgramada).ToList()

            For Each Platillo In Platillos

                _hojaExcel.Cells.Item(FilaExcel, "B") = String.Format("{0}  {1} ({2})", Platillo.cHoraProgramada, Platillo.nombrePlatillo, Platillo.nombreTiempoAlimentacion)

                _hojaExcel.Cells.Item(FilaExcel, "O") = String.Empty

                ' Bolding and merging B:O turns the header into one wide cell; Excel keeps the
                ' upper-left value, which is the text in B.
                _hojaExcel.Range(_hojaExcel.Cells.Item(FilaExcel, "B"), _hojaExcel.Cells.Item(FilaExcel, "O")).Font.Bold = True

                _hojaExcel.Range(_hojaExcel.Cells(FilaExcel, "B"), _hojaExcel.Cells(FilaExcel, "O")).MergeCells = True

                ' Each advance moves to the next entry's row: the next row of the menu's pages.
                FilaExcel = GetNextRowIndex(FilaExcel, paginas)

                ' Reduces the rows of this dish to distinct ingredients. Because the substitution
                ' id and name are part of the key, one ingredient with two different substitutions
                ' produces two rows.
                Dim Ingredientes = detalleMinuta.Where(Function(x) x.iCveCatPlatillo = Platillo.iCveCatPlatillo).Select(Function(ing) New With {Key .cClaveCBA = ing.Pca_IngredienteDto.cClaveCBA, _
                                                                                                                              Key .iCveIngrediente = ing.iCveIngrediente, _
                                                                                                                              Key .cNombreIngrediente = ing.Pca_IngredienteDto.cDescripcion, _
                                                                                                                              Key .iCveCatIngredienteSustitucion = ing.iCveCatIngredienteSustitucion, _
                                                                                                                              Key .cNombreIngredienteSustituido = ing.Pca_CatIngredienteSustitucionDto.cDescripcion, _
                                                                                                                              Key .bFrutaAsignada = ing.Pca_MinutaDesarrolladaDto.bFrutaAsignada, _
                                                                                                                              Key .cUnidadMedida = ing.Pca_IngredienteDto.Pca_CatUnidadMedidaDto.cAbreviacionSingular}).Distinct().ToList()
                'PARA LOS INGREDIENTES QUE SE SUSTITUYEN
                If (Ingredientes.Any(Function(x) x.cNombreIngredienteSustituido <> "")) Then


                    ' Taken only when at least one ingredient of the dish has a non-empty
                    ' substitution name; substituted ingredients are then labeled "ingredient -
                    ' substitute".
                    For Each item In Ingredientes

                        _hojaExcel.Cells.Item(FilaExcel, "A") = item.cClaveCBA
                        If item.iCveCatIngredienteSustitucion > 0 Then

                            _hojaExcel.Cells.Item(FilaExcel, "B") = "   " & item.cNombreIngrediente & " - " & item.cNombreIngredienteSustituido
                        Else

                            _hojaExcel.Cells.Item(FilaExcel, "B") = "   " & item.cNombreIngrediente
                        End If

                        _hojaExcel.Cells.Item(FilaExcel, "E") = item.cUnidadMedida

                        ' Substituted rows gather quantities by substitution id rather than
                        ' ingredient id, so every row of this dish and hour sharing that
                        ' substitution contributes. In both branches, suggested dishes
                        ' (bPlatilloSugerido not 0) never contribute.
                        Dim Totales
                        If item.iCveCatIngredienteSustitucion > 0 Then
                            Totales = detalleMinuta.Where(Function(x) x.cHoraProgramada = Platillo.cHoraProgramada And x.iCveCatPlatillo = Platillo.iCveCatPlatillo And x.Pca_CatPlatilloDto.bPlatilloSugerido = 0 And x.iCveCatIngredienteSustitucion.Equals(item.iCveCatIngredienteSustitucion)).Select(Function(ing) New With {Key .dTotalIngrediente = ing.dTotalIngrediente, Key .iCveCatRegimenAlimenticio = ing.iCveCatRegimenAlimenticio}).ToList()
                        Else
                            Totales = detalleMinuta.Where(Function(x) x.cHoraProgramada = Platillo.cHoraProgramada And x.iCveCatPlatillo = Platillo.iCveCatPlatillo And x.Pca_CatPlatilloDto.bPlatilloSugerido = 0 And x.iCveIngrediente = item.iCveIngrediente).Select(Function(ing) New With {Key .dTotalIngrediente = ing.dTotalIngrediente, Key .iCveCatRegimenAlimenticio = ing.iCveCatRegimenAlimenticio}).ToList()
                        End If


                        For Each registro In Totales
                            total = registro.dTotalIngrediente
                            ' For ingredient 6, a positive amount below 0.001 is raised to 0.001;
                            ' for example, 0.0004 is written as "0.001". Zero, negative and larger
                            ' amounts pass through unchanged.
                            If total > 0 AndAlso item.iCveIngrediente = 6 AndAlso Convert.ToDouble(total) < 0.001 Then
                                total = 0.001D
                            End If
                            ' Produces at least three and at most seven decimals, using the
                            ' current culture's separator: 2.5 gives "2.500" and 0.12345678 gives
                            ' "0.1234568". The cell receives text, not a number.
                            Dim Dotacion As String = String.Format("{0:0.000####}", total).ToString()
                            ' Regime ids 1 to 9 map to columns F through N; any other id is not
                            ' written. If several records share a regime, the last one written
                            ' wins.
                            Select Case registro.iCveCatRegimenAlimenticio
                                Case 1 'DES
                                    _hojaExcel.Cells.Item(FilaExcel, "F") = Dotacion
                                Case 2 'COM
                                    _hojaExcel.Cells.Item(FilaExcel, "G") = Dotacion
                                Case 3 'CEN
                                    _hojaExcel.Cells.Item(FilaExcel, "H") = Dotacion
                                Case 4 'LUN
                                    _hojaExcel.Cells.Item(FilaExcel, "I") = Dotacion
                                Case 5 'MER
                                    _hojaExcel.Cells.Item(FilaExcel, "J") = Dotacion
                                Case 6 'CINA
                                    _hojaExcel.Cells.Item(FilaExcel, "K") = Dotacion
                                Case 7 'LIQ
                                    _hojaExcel.Cells.Item(FilaExcel, "L") = Dotacion
                                Case 8 'APER
                                    _hojaExcel.Cells.Item(FilaExcel, "M") = Dotacion
                                Case 9 'UNT
                                    _hojaExcel.Cells.Item(FilaExcel, "N") = Dotacion
                            End Select
                        Next
                        ' Each ingredient takes exactly one row, whether or not any quantity was
                        ' found for it.
                        FilaExcel = GetNextRowIndex(FilaExcel, paginas)
                    Next
                Else

                    ' No ingredient of this dish has a substitution name, so names are plain and
                    ' totals match by ingredient id only.
                    For Each item In Ingredientes
                        _hojaExcel.Cells.Item(FilaExcel, "A") = item.cClaveCBA
                        _hojaExcel.Cells.Item(FilaExcel, "B") = "   " & item.cNombreIngrediente

                        _hojaExcel.Cells.Item(FilaExcel, "E") = item.cUnidadMedida

                        Dim Totales = detalleMinuta.Where(Function(x) x.cHoraProgramada = Platillo.cHoraProgramada And x.iCveCatPlatillo = Platillo.iCveCatPlatillo And x.Pca_CatPlatilloDto.bPlatilloSugerido = 0 And x.iCveIngrediente = item.iCveIngrediente).Select(Function(ing) New With {Key .dTotalIngrediente = ing.dTotalIngrediente, Key .iCveCatRegimenAlimenticio = ing.iCveCatRegimenAlimenticio}).ToList()

                        For Each registro In Totales
                            total = registro.dTotalIngrediente
                            If total > 0 AndAlso item.iCveIngrediente = 6 AndAlso Convert.ToDouble(total) < 0.001 Then
                                total = 0.001D
                            End If
                            Dim Dotacion As String = String.Format("{0:0.000####}", total).ToString()
                            Select Case registro.iCveCatRegimenAlimenticio
                                Case 1 'DES
                                    _hojaExcel.Cells.Item(FilaExcel, "F") = Dotacion
                                Case 2 'COM
                                    _hojaExcel.Cells.Item(FilaExcel, "G") = Dotacion
                                Case 3 'CEN
                                    _hojaExcel.Cells.Item(FilaExcel, "H") = Dotacion
                                Case 4 'LUN
                                    _hojaExcel.Cells.Item(FilaExcel, "I") = Dotacion
                                Case 5 'MER
                                    _hojaExcel.Cells.Item(FilaExcel, "J") = Dotacion
                                Case 6 'CINA
                                    _hojaExcel.Cells.Item(FilaExcel, "K") = Dotacion
                                Case 7 'LIQ
                                    _hojaExcel.Cells.Item(FilaExcel, "L") = Dotacion
                                Case 8 'APER
                                    _hojaExcel.Cells.Item(FilaExcel, "M") = Dotacion
                                Case 9 'UNT
                                    _hojaExcel.Cells.Item(FilaExcel, "N") = Dotacion
                            End Select
                        Next

                        FilaExcel = GetNextRowIndex(FilaExcel, paginas)
                    Next
                End If
                ' Leaves a blank separator row between one dish's last ingredient and the next
                ' dish's header.
                _hojaExcel.Cells.Item(FilaExcel, "O") = String.Empty
                FilaExcel = GetNextRowIndex(FilaExcel, paginas)
            Next

            Return FilaExcel
        End Function

        ''' <summary>
        ''' Returns the row after RowIndex. If RowIndex is the start row of a page entry other than the
        ''' last, it returns the next entry's start row instead and marks that entry processed.
        ''' </summary>
        Private Function GetNextRowIndex(ByVal RowIndex As Integer, ByVal pageIndexCollection As List(Of ReportPageIndex)) As Integer
            ' FindIndex returns the first entry whose start row equals RowIndex, or -1 if none
            ' does; when start rows are duplicated, the first one wins.
            Dim foundPage = pageIndexCollection.FindIndex(Function(x) x.IndiceInicial = RowIndex)
            ' Example with start rows 10, 60 and 110: 10 gives 60, 60 gives 110, and 110, being
            ' the last entry, gives 111. Any row that is not a start row simply increases by one.
            If foundPage >= 0 AndAlso foundPage + 1 < pageIndexCollection.Count Then
                ' The last entry's start row has no next entry and simply advances by one.
                Dim nextPage = pageIndexCollection.Item(foundPage + 1)
                ' The entry is marked processed at the moment the row sequence jumps to it, before
                ' anything is written on its row.
                nextPage.WasProcessed = True 'ya se proceso esta pagina
                Return nextPage.IndiceInicial
            Else
                Return RowIndex + 1
            End If
        End Function

    End Class

End Class
