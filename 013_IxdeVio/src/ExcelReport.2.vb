' Fills a pre-laid-out Excel worksheet with a meal-plan report and then trims its unused blank
' pages. The constructor sorts the detail rows and builds three fixed tables of page row ranges,
' one per section. GetReport then runs headers, body, footer and AditionalStep. PrintBody splits
' the rows by classification A, B and C and passes each subset, with its page table, to helpers in
' the other part of the class, keeping the row each one returns. GetNextRowIndex moves a row
' across a page boundary and marks the new page processed. AditionalStep uses those marks and the
' stored rows to blank and delete each section's leftover rows, bottom section first.
Imports BELDETOR.Dto.Placa
Imports BELDETOR.Dto

Partial Public Class ExcelReport

    Private _cveEsquema As String
    Private _cveNumeroUnidad As String
    Private _nombre As String
    Private _descDelegacion As String
    Private _descLocalidad As String
    ''' <summary>
    ''' Kept as a deferred sorted query, so each Where in PrintBody re-runs the sort over the source
    ''' sequence and keeps that order within each section.
    ''' </summary>
    Private _minutas As IEnumerable(Of tbl_Pca_MinutaDesarrollada_DetalleExtendedDto)
    Private _hojaExcel As Microsoft.Office.Interop.Excel.Worksheet

    ''' <summary>
    ''' The constructor sets this to True, so as shown AditionalStep always runs after the footer.
    ''' </summary>
    Private _needsAditionalStep As Boolean = False

    ''' <summary>
    ''' Row returned by DetalleIngredientesPlatillo for each section; AditionalStep blanks from this
    ''' row through the end of that section's first unused page.
    ''' </summary>
    Private rowIndexDesayuno As Integer
    Private rowIndexComida As Integer
    Private rowIndexMerienda As Integer

    ''' <summary>
    ''' One page table per section: each entry's data rows run from IndiceInicial to IndiceFinal,
    ''' and WasProcessed marks pages the output has reached.
    ''' </summary>
    Private paginasDesayuno As New List(Of ReportPageIndex)
    Private paginasComida As New List(Of ReportPageIndex)
    Private paginasMerienda As New List(Of ReportPageIndex)


    Public Sub New(CveEsquema As String, CveNumeroUnidad As String, _
                   DescripcionUnidad As String, Delegacion As String, _
                   Localidad As String, Minutas As IEnumerable(Of tbl_Pca_MinutaDesarrollada_DetalleExtendedDto), _
                   HojaExcel As Microsoft.Office.Interop.Excel.Worksheet)
        _cveEsquema = CveEsquema
        _cveNumeroUnidad = CveNumeroUnidad
        _nombre = DescripcionUnidad
        _descDelegacion = Delegacion
        _descLocalidad = Localidad

        ' Sorting by classification first means the A, B and C subsets taken in PrintBody come out
        ' ordered by regime, scheduled hour, dish and ingredient.
        _minutas = Minutas.OrderBy(Function(min) min.cClasificacionReporteMinuta) _
            .ThenBy(Function(min) min.iCveCatRegimenAlimenticio) _
            .ThenBy(Function(min) min.cHoraProgramada) _
            .ThenBy(Function(min) min.cNombrePlatillo) _
            .ThenBy(Function(min) min.cNombreIngrediente)

        _hojaExcel = HojaExcel

        _needsAditionalStep = True

        ' Each page has 41 data rows (16 to 56), and pages start 56 rows apart, leaving 15 rows
        ' between pages (57 to 71); AditionalStep relies on that 15 when it deletes from
        ' IndiceInicial - 15. The first page is pre-marked processed so it is never picked as
        ' unused.
        paginasDesayuno.Add(New ReportPageIndex With {.IndiceInicial = 16, .IndiceFinal = 56, .WasProcessed = True})
        paginasDesayuno.Add(New ReportPageIndex With {.IndiceInicial = 72, .IndiceFinal = 112})
        paginasDesayuno.Add(New ReportPageIndex With {.IndiceInicial = 128, .IndiceFinal = 168})
        paginasDesayuno.Add(New ReportPageIndex With {.IndiceInicial = 184, .IndiceFinal = 224})
        paginasDesayuno.Add(New ReportPageIndex With {.IndiceInicial = 240, .IndiceFinal = 280})
        paginasDesayuno.Add(New ReportPageIndex With {.IndiceInicial = 296, .IndiceFinal = 336})
        paginasDesayuno.Add(New ReportPageIndex With {.IndiceInicial = 352, .IndiceFinal = 392})
        paginasDesayuno.Add(New ReportPageIndex With {.IndiceInicial = 408, .IndiceFinal = 448})
        paginasDesayuno.Add(New ReportPageIndex With {.IndiceInicial = 464, .IndiceFinal = 504})
        paginasDesayuno.Add(New ReportPageIndex With {.IndiceInicial = 520, .IndiceFinal = 560})

        ' Comida continues the same 56-row stride right after Desayuno's last page: 560 + 1 = 561
        ' = 576 - 15.
        paginasComida.Add(New ReportPageIndex With {.IndiceInicial = 576, .IndiceFinal = 616, .WasProcessed = True})
        paginasComida.Add(New ReportPageIndex With {.IndiceInicial = 632, .IndiceFinal = 672})
        paginasComida.Add(New ReportPageIndex With {.IndiceInicial = 688, .IndiceFinal = 728})
        paginasComida.Add(New ReportPageIndex With {.IndiceInicial = 744, .IndiceFinal = 784})
        paginasComida.Add(New ReportPageIndex With {.IndiceInicial = 800, .IndiceFinal = 840})
        paginasComida.Add(New ReportPageIndex With {.IndiceInicial = 856, .IndiceFinal = 896})
        paginasComida.Add(New ReportPageIndex With {.IndiceInicial = 912, .IndiceFinal = 952})
        paginasComida.Add(New ReportPageIndex With {.IndiceInicial = 968, .IndiceFinal = 1008})
        paginasComida.Add(New ReportPageIndex With {.IndiceInicial = 1024, .IndiceFinal = 1064})
        paginasComida.Add(New ReportPageIndex With {.IndiceInicial = 1080, .IndiceFinal = 1120})

        ' Merienda follows on in the same way and ends at row 1680, the last row any section uses.
        paginasMerienda.Add(New ReportPageIndex With {.IndiceInicial = 1136, .IndiceFinal = 1176, .WasProcessed = True})
        paginasMerienda.Add(New ReportPageIndex With {.IndiceInicial = 1192, .IndiceFinal = 1232})
        paginasMerienda.Add(New ReportPageIndex With {.IndiceInicial = 1248, .IndiceFinal = 1288})
        paginasMerienda.Add(New ReportPageIndex With {.IndiceInicial = 1304, .IndiceFinal = 1344})
        paginasMerienda.Add(New ReportPageIndex With {.IndiceInicial = 1360, .IndiceFinal = 1400})
        paginasMerienda.Add(New ReportPageIndex With {.IndiceInicial = 1416, .IndiceFinal = 1456})
        paginasMerienda.Add(New ReportPageIndex With {.IndiceInicial = 1472, .IndiceFinal = 1512})
        paginasMerienda.Add(New ReportPageIndex With {.IndiceInicial = 1528, .IndiceFinal = 1568})
        paginasMerienda.Add(New ReportPageIndex With {.IndiceInicial = 1584, .IndiceFinal = 1624})
        paginasMerienda.Add(New ReportPageIndex With {.IndiceInicial = 1640, .IndiceFinal = 1680})

    End Sub


    ''' <summary>
    ''' The order matters: the headers read the first sorted row, and AditionalStep needs the row
    ''' indexes and page marks that PrintBody leaves behind.
    ''' </summary>
    Public Sub GetReport()

        PrintHeaders()
        PrintBody()
        PrintFooter()

        If (_needsAditionalStep) Then
            AditionalStep()
        End If
    End Sub


    Protected Overridable Sub PrintHeaders()
        _hojaExcel.Cells(9, "B") = _cveEsquema & " - " & _cveNumeroUnidad
        _hojaExcel.Cells(9, "F") = _nombre
        _hojaExcel.Cells(9, "N") = _descDelegacion
        _hojaExcel.Cells(10, "N") = _descLocalidad

        ' Needs at least one row: on an empty sequence FirstOrDefault yields Nothing and the
        ' member access throws. Both dates must also hold values, since .Value is read.
        _hojaExcel.Cells(10, "B") = _minutas.FirstOrDefault().iNumeroMinuta.ToString()
        _hojaExcel.Cells(10, "F") = _minutas.FirstOrDefault().dFechaElaboracion.Value.Date
        _hojaExcel.Cells(10, "J") = _minutas.FirstOrDefault().dFechaAplicacion.Value.Date
    End Sub


    ''' <summary>
    ''' DetalleAsistentesRegimenTiempo runs before DetalleIngredientesPlatillo for each section, and
    ''' only the latter's return value is kept for the clearing step.
    ''' </summary>
    Protected Overridable Sub PrintBody()
        Dim collection As IEnumerable(Of tbl_Pca_MinutaDesarrollada_DetalleExtendedDto)
        ' Select(m => m) passes rows through unchanged, and Where keeps the constructor's sort
        ' order. An empty subset still goes to both helpers.
        collection = _minutas.Select(Function(m) m).Where(Function(m) m.cClasificacionReporteMinuta = "A")
        DetalleAsistentesRegimenTiempo(collection, paginasDesayuno)
        rowIndexDesayuno = DetalleIngredientesPlatillo(collection, paginasDesayuno)

        collection = _minutas.Select(Function(m) m).Where(Function(m) m.cClasificacionReporteMinuta = "B")
        DetalleAsistentesRegimenTiempo(collection, paginasComida)
        rowIndexComida = DetalleIngredientesPlatillo(collection, paginasComida)

        collection = _minutas.Select(Function(m) m).Where(Function(m) m.cClasificacionReporteMinuta = "C")
        DetalleAsistentesRegimenTiempo(collection, paginasMerienda)
        rowIndexMerienda = DetalleIngredientesPlatillo(collection, paginasMerienda)
    End Sub


    ''' <summary>
    ''' Empty here; as an Overridable member, a subclass can supply the footer.
    ''' </summary>
    Protected Overridable Sub PrintFooter()

    End Sub


    ''' <summary>
    ''' Clears all three ranges before deleting any rows, then deletes from Merienda, then Comida,
    ''' then Desayuno. Going from the bottom of the sheet upward means no deletion shifts the fixed
    ''' row numbers still to be used above it.
    ''' </summary>
    Protected Overridable Sub AditionalStep()
        ' Index 0 of each list is marked processed in the constructor, so the page found here
        ' is never the first one and the index minus one used below is at least 0.
        ' When every page of a section is processed none is found, and that section is only
        ' cleared through its last page.
        Dim pageOut As ReportPageIndex = paginasMerienda.FirstOrDefault(Function(pag) Not (pag.WasProcessed))
        Dim pageComi As ReportPageIndex = paginasComida.FirstOrDefault(Function(pag) Not (pag.WasProcessed))
        Dim pageDesa As ReportPageIndex = paginasDesayuno.FirstOrDefault(Function(pag) Not (pag.WasProcessed))

        ' Hold column B of the first two data rows of the last page reached; the Object values are
        ' converted implicitly to String for the emptiness test.
        Dim firstCollumn, secondColumn As Object


        ' Blanks everything from the row returned by DetalleIngredientesPlatillo through the
        ' last row of the first unused page, or of the last page when every page is used.
        _hojaExcel.Rows(rowIndexDesayuno.ToString & ":" & If(pageDesa, paginasDesayuno.Last).IndiceFinal.ToString).Value = String.Empty

        _hojaExcel.Rows(rowIndexComida.ToString & ":" & If(pageComi, paginasComida.Last).IndiceFinal.ToString).Value = String.Empty

        _hojaExcel.Rows(rowIndexMerienda.ToString & ":" & If(pageOut, paginasMerienda.Last).IndiceFinal.ToString).Value = String.Empty


        Dim p As Integer

        '----------------------------------------------------------------------------------------------------------------------
        If pageOut IsNot Nothing Then
        p = paginasMerienda.IndexOf(pageOut) - 1
        firstCollumn = _hojaExcel.Cells(paginasMerienda(p).IndiceInicial, "B").Value
        secondColumn = _hojaExcel.Cells(paginasMerienda(p).IndiceInicial + 1, "B").Value

        ' If both of those cells are empty, the reached page counts as unused and is deleted along
        ' with the 15 rows above it. Otherwise deletion starts 15 rows above the first unused
        ' page, so the reached page stays. Either way it runs to the section's last page.
        If (String.IsNullOrEmpty(firstCollumn) And String.IsNullOrEmpty(secondColumn)) Then
            _hojaExcel.Rows(paginasMerienda(p).IndiceInicial - 15 & ":" & paginasMerienda.Last.IndiceFinal.ToString).Delete()
        Else
            _hojaExcel.Rows(pageOut.IndiceInicial - 15 & ":" & paginasMerienda.Last.IndiceFinal.ToString).Delete()
        End If
        End If


        '------------------------------------------------------------------------------------------------------------------
        'Second Page
        If pageComi IsNot Nothing Then
        p = paginasComida.IndexOf(pageComi) - 1
        firstCollumn = _hojaExcel.Cells(paginasComida(p).IndiceInicial, "B").Value
        secondColumn = _hojaExcel.Cells(paginasComida(p).IndiceInicial + 1, "B").Value

        If (String.IsNullOrEmpty(firstCollumn) And String.IsNullOrEmpty(secondColumn)) Then
            _hojaExcel.Rows(paginasComida(p).IndiceInicial - 15 & ":" & paginasComida.Last.IndiceFinal.ToString).Delete()
        Else
            _hojaExcel.Rows(pageComi.IndiceInicial - 15 & ":" & paginasComida.Last.IndiceFinal.ToString).Delete()
        End If
        End If


        '------------------------------------------------------------------------------------------------------------------
        'First Page
        If pageDesa IsNot Nothing Then
        ' Example: the output reached pages 1 and 2, so pageDesa is the page at 128 and p = 1 (row
        ' 72). If B72 and B73 are empty, rows 57:560 go. Otherwise rows 113:560 go, 113 being 128
        ' - 15, the row right after page 2 ends at 112.
        p = paginasDesayuno.IndexOf(pageDesa) - 1

        firstCollumn = _hojaExcel.Cells(paginasDesayuno(p).IndiceInicial, "B").Value
        secondColumn = _hojaExcel.Cells(paginasDesayuno(p).IndiceInicial + 1, "B").Value

        If (String.IsNullOrEmpty(firstCollumn) And String.IsNullOrEmpty(secondColumn)) Then
            _hojaExcel.Rows(paginasDesayuno(p).IndiceInicial - 15 & ":" & paginasDesayuno.Last.IndiceFinal.ToString).Delete()
        Else
            _hojaExcel.Rows(pageDesa.IndiceInicial - 15 & ":" & paginasDesayuno.Last.IndiceFinal.ToString).Delete()
        End If
        End If

    End Sub


    ''' <summary>
    ''' Maps a schedule id to a label with a leading space, ready to append to other text. Several
    ''' ids share the same label, and any id not listed, including 0, returns an empty string.
    ''' </summary>
    Private Function GetNumeroHorarioAlimentacion(idHorarioAlimentacion As Integer) As String
        Select Case idHorarioAlimentacion
            Case 1
                Return " 1"
            Case 2
                Return " 2"
            Case 4
                Return " 3"
            Case 5
                Return " 4"
            Case 6
                Return " 5"
            Case 7
                Return " 1"
            Case 8
                Return " 2"
            Case 10
                Return " 3"
            Case 11
                Return " 4"
            Case 12
                Return " 5"
            Case 14
                Return " 1"
            Case 15
                Return " 1"
            Case 17
                Return " 2"
            Case 18
                Return " 2"
            Case 19
                Return " 3"
            Case 20
                Return " 4"
            Case 22
                Return " 1"
            Case 23
                Return " 1"
            Case 25
                Return " 2"
            Case 26
                Return " 2"
            Case 28
                Return " 3"
            Case 29
                Return " 4"
            Case 31
                Return " 1"
            Case 32
                Return " 1"
            Case 34
                Return " 2"
            Case 35
                Return " 2"
            Case 37
                Return " 3"
            Case 38
                Return " 4"
            Case 40
                Return " 1"
            Case 64
                Return " 1"
            Case 42
                Return " 2"
            Case 43
                Return " 2"
            Case 44
                Return " 1"
            Case 46
                Return " 3"
            Case 47
                Return " 2"
            Case 49
                Return " 1"
            Case 65
                Return " 1"
            Case 51
                Return " 2"
            Case 52
                Return " 2"
            Case 53
                Return " 1"
            Case 55
                Return " 3"
            Case 56
                Return " 2"
            Case 58
                Return " Matutina"
            Case 60
                Return " Vespertina"
            Case 61
                Return " 1"
            Case 63
                Return " 2"
            Case Else
                Return ""
        End Select
    End Function


    ''' <summary>
    ''' Moves a row forward by one, except at a page's last row, where it jumps to the next page's
    ''' first row and sets that page's WasProcessed flag, the flag AditionalStep searches for.
    ''' Example: 56 returns 72 and marks the page at 72; 100 returns 101; 1120 ends Comida's last
    ''' page, which has no next page, so it returns 1121.
    ''' </summary>
    Private Function GetNextRowIndex(ByVal RowIndex As Integer, ByVal pageIndexCollection As List(Of ReportPageIndex)) As Integer
        ' Only the given section's table is searched; FindIndex returns -1 when no page ends on
        ' this row, and the test below sends that case to the +1 branch.
        Dim currentPageIntex As Integer = pageIndexCollection.FindIndex(Function(pag) pag.IndiceFinal = RowIndex)
        If (currentPageIntex >= 0 AndAlso currentPageIntex + 1 < pageIndexCollection.Count) Then
            Dim page As ReportPageIndex = pageIndexCollection(currentPageIntex + 1)
            page.WasProcessed = True
            Return page.IndiceInicial
        Else
            'No tiene una página próxima
            Return RowIndex + 1
        End If

    End Function

End Class
