Option Compare Text

Imports BELDETOR.Dto
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Dto.Expediente
Imports BELDETOR.Command.ControlPoblacion
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Exceptions

''' <summary>
''' Members frmReportes calls: the unit's data for the headers (Buscadatos, through
''' frmDocEstadistico's), the Word/Excel versions of the reports whose OpenOffice version exists, the
''' attendance sheet filler of the Excel path, the nutrition and pick-up reports, and the insured
''' statistics sheet (through frmDocEstadistico's).
''' </summary>
Partial Public Class frmReportes

    ''' <summary>
    ''' The unit's data for the headers, as frmDocEstadistico's Buscadatos reads it into the same
    ''' fields.
    ''' </summary>
    Private Function Buscadatos()
        ' A temporary frmDocEstadistico does the lookup with its own Buscadatos. Its six results
        ' are copied into this form's fields of the same names before Using disposes it. The
        ' report headers below read deleg and uni from those fields, so this must run before them.
        Using doc As New frmDocEstadistico
            doc.Buscadatos()
            uni = doc.uni
            deleg = doc.deleg
            directora = doc.directora
            cveTipoUnidad = doc.cveTipoUnidad
            CveTipoDocumento = doc.CveTipoDocumento
            guarderia = doc.guarderia
        End Using
        ' The function has no declared type and always returns Nothing; only the copied fields
        ' matter to callers.
        Return Nothing
    End Function

    ''' <summary>
    ''' The Word version of ReporteMadresDRARONO_OO: the same template, bookmarks and table.
    ''' </summary>
    Private Function ReporteMadresDRARONO() As Boolean
        ' An empty AseguradoDto is the command's argument, and the command alone decides which
        ' insured mothers come back.
        Dim ad As AseguradoDto = New AseguradoDto()
        Dim inscGrd As New CtrlPobGeneraReporteMadreDRARONOCmd(ad)
        dc = inscGrd.Execute
        If dc.Count > 0 Then
            ' Fatal messages are ordered and shown in the error form, and non-fatal ones in the
            ' validation form. Either way the report returns False without opening Word.
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Reportes Control de Población", "- Genera reporte Madre DRARONO :", dc)
            Else
                RedirectToValidationForm("Reportes Control de Población", "- Genera reporte Madre DRARONO :", dc)
            End If
            Return False
        End If

        ' The command's result supplies the table rows in the order they are written.
        Dim lista As List(Of AseguradoExtendedDto) = inscGrd.GetResultAsegurado()
        ' An empty result returns False after a message, also before Word is opened.
        If lista.Count = 0 Then
            MsgBox("No hay información de madres DRARONO usarias del servicio de guarderias", MsgBoxStyle.Information, Nothing)
            Return False
        End If

        ' The wait cursor is set just before the template opens and is restored after Word is
        ' shown. The early returns above leave the cursor untouched.
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Dim oWord As Microsoft.Office.Interop.Word.Application = Reports.GetWordApplication(Constants.gsAppPath + "rptMadresDRARONO.doc")
        Dim document As Microsoft.Office.Interop.Word.Document = oWord.Documents(1)
        ' The bookmarks are replaced in the document opened by Reports.GetWordApplication. deleg
        ' and uni come from Buscadatos.
        document.Bookmarks("Delegacion").Range.Text = Trim(Constants.gsCveDelegacion) + " " + Trim(deleg)
        document.Bookmarks("Unidad").Range.Text = Constants.gsCveEsquema & "-" & Trim(Constants.gsCveNumeroUnidad) + " " + Trim(uni)
        ' A Date assigned to Range.Text is converted to text with the current culture's date
        ' format.
        document.Bookmarks("Fecha").Range.Text = Date.Today()

        ' The five header cells of row 1 are written in code, so the table titles do not depend on
        ' the template text.
        document.Tables(1).Cell(1, 1).Range.Text = "Número de Seguridad Social"
        document.Tables(1).Cell(1, 2).Range.Text = "Nombre del Tutor"
        document.Tables(1).Cell(1, 3).Range.Text = "Menores Dependientes"
        document.Tables(1).Cell(1, 4).Range.Text = "Matrícula"
        document.Tables(1).Cell(1, 5).Range.Text = "Adscripción"

        ' For every person a row is appended first and then row i is filled, so the table grows by
        ' one row per person. Example: three people fill rows 2, 3 and 4, and the table gains
        ' three rows.
        Dim i As Integer = 2
        For Each asegurado As AseguradoExtendedDto In lista
            document.Tables(1).Rows.Add()
            document.Tables(1).Cell(i, 1).Range.Text = asegurado.sNSS
            ' The tutor name is paternal surname, maternal surname and given name, separated by
            ' single spaces.
            document.Tables(1).Cell(i, 2).Range.Text = asegurado.sApellidoPaterno + " " + asegurado.sApellidoMaterno + " " + asegurado.sNombre
            document.Tables(1).Cell(i, 3).Range.Text = asegurado.sNombreNino
            document.Tables(1).Cell(i, 4).Range.Text = asegurado.sMatricula
            document.Tables(1).Cell(i, 5).Range.Text = asegurado.sAdscripcion
            i = i + 1
        Next

        oWord.Visible = True
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        Return True
    End Function

    ''' <summary>
    ''' The Word version of ReporteNuevoIngreso_OO: the same template, bookmarks and table.
    ''' </summary>
    Private Sub ReporteNuevoIngreso()
        ' The filter carries the unit's delegation and number, the room chosen in cbSala, and the
        ' week's first day as yyyy/MM/dd text. The turn is left as Nothing.
        Dim ninoDto As New NinoExtendedDto
        ninoDto.sCveDelegacion = Constants.gsCveDelegacion
        ninoDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad
        ninoDto.sCveNumeroSala = cbSala.SelectedValue
        ninoDto.sCveTurno = Nothing
        ninoDto.sInicioReporte = dtSemana.Value.Date.ToString("yyyy/MM/dd")
        ' The week is seven days inclusive, so it ends on the start plus six. dFfin only feeds the
        ' bookmarks; the command receives just the start. Example: a week starting on the 28th of
        ' a 30-day month ends on the 4th of the next month. diaInicial then shows 28 and diaFinal
        ' 4, while mesFinal and anioFinal name the next month and its year.
        Dim dFfin As Date = dtSemana.Value.Date.AddDays(6)

        Dim lCmd As New CtrlPobGeneraReporteSemanalNuevoIngresoCmd(ninoDto)
        dc = lCmd.Execute
        ' Messages are split as in the other reports: fatal ones go to the error form, the rest to
        ' the validation form, and nothing else runs.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Reportes Control de Población", "- Genera Reporte :", dc)
            Else
                RedirectToValidationForm("Reportes Control de Población", "- Genera Reporte :", dc)
            End If
            Return
        End If

        Dim nuevosIngresos As List(Of NinoExtendedDto) = lCmd.GetReporteSemanaNuevoIngreso
        ' An empty result shows a message and opens no document.
        If nuevosIngresos.Count = 0 Then
            MsgBox("No hay registros para este mes", MsgBoxStyle.Information)
            Return
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim oWord As Microsoft.Office.Interop.Word.Application = Reports.GetWordApplication(Constants.gsAppPath & "rptRelacionSemanalNinosReingreso.doc")
        Dim resultado As Microsoft.Office.Interop.Word.Document = oWord.Documents(1)
        resultado.Bookmarks("diaInicial").Range.Text = dtSemana.Value.Date.Day
        resultado.Bookmarks("diaFinal").Range.Text = dFfin.Day
        ' Format with MMMM gives the full month name in the current culture.
        resultado.Bookmarks("mesFinal").Range.Text = Format(dFfin.Date, "MMMM")
        resultado.Bookmarks("anioFinal").Range.Text = dFfin.Year

        ' Unlike ReporteMadresDRARONO, a row is added only from the third record on, so the first
        ' record fills the template's row 2. Example: four records fill rows 2 to 5 and add three
        ' rows.
        Dim nn As Integer = 2
        For Each reporte As NinoExtendedDto In nuevosIngresos
            If nn > 2 Then resultado.Tables(1).Rows.Add()
            ' Both dates are read through .Value, so each record needs an enrolment date and a
            ' birth date.
            resultado.Tables(1).Cell(nn, 1).Range.Text = reporte.dFechaInscripcion.Value.ToShortDateString
            resultado.Tables(1).Cell(nn, 2).Range.Text = reporte.sNombreCompleto
            resultado.Tables(1).Cell(nn, 3).Range.Text = reporte.dFechaNacimiento.Value.ToShortDateString
            ' Every row shows the room name of the first record, nuevosIngresos(0), rather than
            ' each record's own.
            resultado.Tables(1).Cell(nn, 4).Range.Text = nuevosIngresos(0).sDescSala
            nn = nn + 1
        Next

        oWord.Visible = True
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills one sheet of the attendance workbook (Excel path of ReporteAsistencia) as
    ''' ReporteAsistencia_OO fills its sheet: the header, a row per child with the day marks and
    ''' totals, the day totals and the removal of the unused template rows.
    ''' </summary>
    Private Sub GenerarHojaAsync(ByVal libro As Microsoft.Office.Interop.Excel.Workbook, ByVal hoja As Microsoft.Office.Interop.Excel.Worksheet, ByVal lista As List(Of ReporteAsistenciaDto), ByVal salaSel As SalaExtendedDto)
        Dim alComprueba As New ArrayList
        Dim ld As Date
        Dim oTipoAsistencia As Object
        Dim nId As Short
        Dim la As Short
        Dim nColumna As Integer
        Dim nNumeroRegistros As Integer
        Dim nNumeroRenglon As Integer
        Dim nNumeroDiaActual As Integer
        Dim nPrimeraFila As Integer
        Dim sCurp As String
        Dim sCurpSiguiente As String
        Dim sMarca As String
        Dim DiaSemana As String
        Dim bNegrita As Boolean
        Dim bCursiva As Boolean
        Dim bEsManual As Boolean
        ' These are per-day counters indexed by day of month minus one. They and the month totals
        ' are locals, so each call starts them at zero, and a sheet never carries counts from
        ' another sheet of the workbook.
        Dim aiDiaAusente(31) As Integer  'ausentes
        Dim aiDiaIAPrimariaNoAsistioAAdd(31) As Integer
        Dim aiDiaActividadesManual(31) As Integer
        Dim aiDiaActividades(31) As Integer
        Dim aiDiaIAPreescolarSinPuntoNoAsistido(31) As Integer
        Dim aiDiaFaltasInJustificadas(31) As Integer
        Dim aiDiaTotalFaltas(31) As Integer
        Dim iTotalActividades As Integer
        Dim iTotalFaltas As Integer
        Dim iTotalAdd As Integer
        Dim iTotalPreescolarSinPuntoNoAsistidoJustifi As Integer
        Dim iFaltasJustificadas As Integer
        Dim iTotalAprendinasistencia As Integer
        Dim iTotalAusentes As Integer
        Dim iAddNoInaistioToAndando As Integer
        Dim iTotalandos As Integer
        Dim iTotalPreescolarSinPuntoNoAsistido As Integer
        Dim iTotalActividadesManual As Integer
        ' The month's factor total is a Decimal and adds one fFactorNino per child row.
        Dim dTotalFactorNino As Decimal = 0
        Dim iTotalFaltasACctividades As Integer = 0
        Dim iTotalFaltasAdd As Integer = 0
        Dim iTotalAUAREtardos As Integer = 0
        Dim iTotalCARENCIAMaterno As Integer = 0

        ' The unit, month and room cells are written before the empty-list check. A sheet with no
        ' records therefore still gets its header, while its template rows and totals stay
        ' untouched.
        hoja.Cells(8, 28) = Constants.gsCveEsquema & "-" & Trim(Constants.gsCveNumeroUnidad) & " " & Trim(Constants.gsDescUnidad)
        ' The year is removed from the month picker's text wherever it appears. The rest is
        ' upper-cased, and the year is appended after two spaces.
        hoja.Cells(7, 28) = UCase(Me.dtMes.Text.Replace(Me.dtMes.Value.Year.ToString(), "")) & "  " & Me.dtMes.Value.Year
        hoja.Cells(6, 28) = Trim(Me.cbSala.Text)
        ' With no records the method ends here: no child rows, no totals, no blanking of day
        ' headers and no row deletion.
        If lista.Count = 0 Then Exit Sub

            ' nColumna is the sheet row counter. Each child writes to row nColumna + 1, so the
            ' first child lands in row 13 and each following child one row lower.
            nColumna = 12
            nNumeroRegistros = 0
            nId = 0

            nNumeroRegistros = lista.Count
            'Por cada registro en la tabla temporal
            nNumeroRenglon = 1
            ' One pass of this loop handles one child, that is, one run of consecutive records
            ' with the same trimmed CURP.
            While nId < nNumeroRegistros
                ' The child's birth date goes to column 2 and the trimmed name to column 4 of the
                ' child's row.
                hoja.Cells(nColumna + 1, 1 + 1) = lista(nId).dNacimiento
                hoja.Cells(nColumna + 1, 3 + 1) = Trim(lista(nId).sNombre)
                sCurp = Trim(lista(nId).sCURPNino)
                ' Starts equal to sCurp so that the inner loop always consumes at least the
                ' current record.
                sCurpSiguiente = Trim(lista(nId).sCURPNino)

                'Iniciador de totales
                iTotalActividades = 0
                ' The counters reset here are the ones written to the child's own row. The month
                ' totals and the per-day arrays carry on across children.
                iTotalFaltas = 0
                iTotalAdd = 0
                iFaltasJustificadas = 0
                iTotalAprendinasistencia = 0
                iTotalAUAREtardos = 0

                ' Children are detected as runs of equal trimmed CURP, so the records must arrive
                ' grouped by child. A CURP that reappears later starts a new sheet row. The
                ' comparison is case-insensitive because of Option Compare Text.
                While sCurpSiguiente = sCurp And nId < nNumeroRegistros
                    ' Both format flags start false for every record, so one day's formatting
                    ' never carries over to the next record's cell.
                    bNegrita = False
                    bCursiva = False
                    ' bEsManual is only used after the Select, for the bold rule on marks shown as
                    ' A.
                    bEsManual = CBool(lista(nId).bEsManual)
                    ' Under Option Compare Text this Select Case is case-insensitive, so a
                    ' lowercase type code such as "a" falls into Case "A". Marks that differ only
                    ' by case ("B"/"b", "T"/"t", "I"/"i") differ only in the cell text.
                    Select Case lista(nId).sTipoAsistencia
                        ' Each code adds to one of three per-child totals: iTotalActividades,
                        ' iTotalAdd or iTotalFaltas. Each also adds to the matching month total
                        ' (iTotalandos, iTotalPreescolarSinPuntoNoAsistido or
                        ' iTotalActividadesManual) and the matching per-day array. A new code must
                        ' update all three together, or the bottom totals stop matching the sum of
                        ' the child rows.
                        Case "1"
                            sMarca = "F"
                            iTotalFaltas = iTotalFaltas + 1
                            ' Day(dDia) - 1 turns the record's date into its array slot. A record
                            ' on the 15th adds to index 14, which the totals loop later writes to
                            ' column 14 + 6 + 1 = 21. That is the same column as the child's mark
                            ' for that day (5 + 15 + 1).
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalActividadesManual = iTotalActividadesManual + 1
                        Case "2"
                            ' Codes 2, D and E count the same way, as attendance, and differ only
                            ' in mark formatting: a plain, bold or italic A.
                            sMarca = "A"
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                        Case "3"
                            sMarca = "J"
                            ' Code 3 counts only in the third group of counters: iTotalAdd and its
                            ' day and month totals. Codes 6, 9, C and M add these same counts plus
                            ' their own.
                            iTotalAdd = iTotalAdd + 1
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalPreescolarSinPuntoNoAsistido = iTotalPreescolarSinPuntoNoAsistido + 1
                        ' Codes 4, 5 and 6 are counted twice: once in the attendance block (rows
                        ' 213 to 216) and once in aiDiaIAPrimariaNoAsistioAAdd /
                        ' iAddNoInaistioToAndando, which feed rows 218 to 220.
                        Case "4"
                            sMarca = "T"
                            bNegrita = True
                            iTotalAprendinasistencia = iTotalAprendinasistencia + 1
                            aiDiaIAPrimariaNoAsistioAAdd(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaIAPrimariaNoAsistioAAdd(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iAddNoInaistioToAndando = iAddNoInaistioToAndando + 1
                            ' Apart from the secondary count, code 4 counts exactly as code 2
                            ' does. On the sheet the two differ only by the bold T mark.
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                        Case "5"
                            sMarca = "t"
                            iTotalAprendinasistencia = iTotalAprendinasistencia + 1
                            aiDiaIAPrimariaNoAsistioAAdd(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaIAPrimariaNoAsistioAAdd(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iAddNoInaistioToAndando = iAddNoInaistioToAndando + 1
                            ' Code 5 adds the secondary count and then counts as code 1 does.
                            iTotalFaltas = iTotalFaltas + 1
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalActividadesManual = iTotalActividadesManual + 1
                        Case "6"
                            sMarca = "T"
                            bCursiva = True
                            iTotalAprendinasistencia = iTotalAprendinasistencia + 1
                            aiDiaIAPrimariaNoAsistioAAdd(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaIAPrimariaNoAsistioAAdd(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iAddNoInaistioToAndando = iAddNoInaistioToAndando + 1
                            ' Code 6 adds the secondary count and then counts as code 3 does.
                            iTotalAdd = iTotalAdd + 1
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalPreescolarSinPuntoNoAsistido = iTotalPreescolarSinPuntoNoAsistido + 1
                        ' Codes 7, 8, 9, F and G also add one to the child's iFaltasJustificadas,
                        ' the day's aiDiaAusente and the month's iTotalAusentes. Later records of
                        ' the same child may take that one back again.
                        Case "7"
                            sMarca = "B"
                            bNegrita = False
                            'Inasistencia Canalizado
                            iFaltasJustificadas = iFaltasJustificadas + 1
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalAusentes = iTotalAusentes + 1
                            ' After the absence, code 7 counts attendance as code 2 does. Code 8
                            ' pairs the absence with the code 1 counts, and code 9 pairs it with
                            ' the code 3 counts.
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                        Case "8"
                            sMarca = "b"
                            'Inasistencia Canalizado
                            iFaltasJustificadas = iFaltasJustificadas + 1
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalAusentes = iTotalAusentes + 1
                            iTotalFaltas = iTotalFaltas + 1
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalActividadesManual = iTotalActividadesManual + 1
                        Case "9"
                            sMarca = "b"
                            bCursiva = True
                            'Inasistencia Canalizado
                            iFaltasJustificadas = iFaltasJustificadas + 1
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalAusentes = iTotalAusentes + 1
                            iTotalAdd = iTotalAdd + 1
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalPreescolarSinPuntoNoAsistido = iTotalPreescolarSinPuntoNoAsistido + 1
                        Case "A"
                            sMarca = "I"
                            bNegrita = False
                            ' Codes A, H and J count attendance as code 2 does and then cancel one
                            ' earlier absence. B, K and L pair that cancel with the code 1 counts,
                            ' and C and M pair it with the code 3 counts.
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                            ' A later record of this child cancels one earlier 7/8/9/F/G absence:
                            ' the child's count and the month count each drop by one. The per-day
                            ' count drops on this record's day, not on the day of the absence.
                            ' This only cancels within the same child, because iFaltasJustificadas
                            ' is reset for each child while iTotalAusentes is not.
                            If iFaltasJustificadas > 0 Then
                                iFaltasJustificadas = iFaltasJustificadas - 1
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) - 1
                                iTotalAusentes = iTotalAusentes - 1
                            End If
                        Case "B"
                            sMarca = "i"
                            ' Code B counts as code 1 does, then applies the same one-absence
                            ' cancel as code A.
                            iTotalFaltas = iTotalFaltas + 1
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalActividadesManual = iTotalActividadesManual + 1
                            If iFaltasJustificadas > 0 Then
                                iFaltasJustificadas = iFaltasJustificadas - 1
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) - 1
                                iTotalAusentes = iTotalAusentes - 1
                            End If
                        Case "C"
                            sMarca = "i"
                            bCursiva = True
                            ' Code C counts as code 3 does, then applies the same one-absence
                            ' cancel.
                            iTotalAdd = iTotalAdd + 1
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalPreescolarSinPuntoNoAsistido = iTotalPreescolarSinPuntoNoAsistido + 1
                            If iFaltasJustificadas > 0 Then
                                iFaltasJustificadas = iFaltasJustificadas - 1
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) - 1
                                iTotalAusentes = iTotalAusentes - 1
                            End If
                        Case "D"
                            'Grupo F F
                            sMarca = "A"
                            bNegrita = True
                            ' Code D counts as code 2 does and is always shown as a bold A.
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                        Case "E"
                            'Grupo T F
                            sMarca = "A"
                            bCursiva = True
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                        Case "F"
                            sMarca = "B"
                            bNegrita = True
                            'Inasistencia Canalizado
                            iFaltasJustificadas = iFaltasJustificadas + 1
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalAusentes = iTotalAusentes + 1
                            ' Codes F and G count exactly as code 7 does and differ only in the
                            ' bold or italic B mark.
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                        Case "G"
                            sMarca = "B"
                            bCursiva = True
                            'Inasistencia Canalizado
                            iFaltasJustificadas = iFaltasJustificadas + 1
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalAusentes = iTotalAusentes + 1
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                        Case "H"
                            sMarca = "I"
                            bNegrita = True
                            'Inasistencia Canalizado
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                            If iFaltasJustificadas > 0 Then
                                iFaltasJustificadas = iFaltasJustificadas - 1
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) - 1
                                iTotalAusentes = iTotalAusentes - 1
                            End If
                        Case "J"
                            sMarca = "I"
                            bCursiva = True
                            iTotalActividades = iTotalActividades + 1
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaActividades(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalandos = iTotalandos + 1
                            If iFaltasJustificadas > 0 Then
                                iFaltasJustificadas = iFaltasJustificadas - 1
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) - 1
                                iTotalAusentes = iTotalAusentes - 1
                            End If
                        ' K, L, M and N additionally feed aiDiaTotalFaltas (row 217) and
                        ' iTotalFaltasACctividades (cell 42,217).
                        Case "K", "L"
                            sMarca = "i*"
                            ' K and L share one branch and one mark. Apart from the extra counters
                            ' at the end, they count as code B does.
                            iTotalFaltas = iTotalFaltas + 1
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalActividadesManual = iTotalActividadesManual + 1
                            If iFaltasJustificadas > 0 Then
                                iFaltasJustificadas = iFaltasJustificadas - 1
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) - 1
                                iTotalAusentes = iTotalAusentes - 1
                            End If
                            iTotalFaltasAdd = iTotalFaltasAdd + 1
                            aiDiaTotalFaltas(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaTotalFaltas(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalFaltasACctividades = iTotalFaltasACctividades + 1
                        Case "M"
                            sMarca = "I*"
                            bCursiva = True
                            ' Code M counts as code C does, then adds the same extra counters as K
                            ' and L.
                            iTotalAdd = iTotalAdd + 1
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaIAPreescolarSinPuntoNoAsistido(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalPreescolarSinPuntoNoAsistido = iTotalPreescolarSinPuntoNoAsistido + 1
                            If iFaltasJustificadas > 0 Then
                                iFaltasJustificadas = iFaltasJustificadas - 1
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                                aiDiaAusente(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) - 1
                                iTotalAusentes = iTotalAusentes - 1
                            End If
                            iTotalFaltasAdd = iTotalFaltasAdd + 1
                            aiDiaTotalFaltas(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaTotalFaltas(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalFaltasACctividades = iTotalFaltasACctividades + 1
                        Case "N"
                            sMarca = "F*"
                            ' Code N counts as code 1 does and adds the extra counters, but it
                            ' does not cancel an earlier absence.
                            iTotalFaltas = iTotalFaltas + 1
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaFaltasInJustificadas(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalActividadesManual = iTotalActividadesManual + 1
                            iTotalFaltasAdd = iTotalFaltasAdd + 1
                            aiDiaTotalFaltas(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) = _
                            aiDiaTotalFaltas(Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) - 1) + 1
                            iTotalFaltasACctividades = iTotalFaltasACctividades + 1
                        ' An unknown code writes a blank mark, no formatting and no counts.
                        Case Else
                            sMarca = " "

                    End Select

                    oTipoAsistencia = lista(nId).dDia

                    ' A manual record shown as "A" (codes 2, D or E) is always bold, whatever its
                    ' code set.
                    If bEsManual And sMarca = "A" Then
                        ' Codes 2 and E are the ones this rule changes, since D is already bold. A
                        ' manual E therefore ends with an A that is both bold and italic.
                        bNegrita = True
                    End If

                    If bNegrita Then
                        ' 175 is the UNO bold font weight and CharPosture 2 is italic. Formatting
                        ' is only ever set here, never cleared, so the template's own format stays
                        ' on other cells. Day d goes to column 5 + d, so day 1 is column 6.
                        hoja.Cells(nColumna + 1, 5 + Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) + 1).Font.Bold = True
                    End If

                    ' Italic is set independently of bold, so one cell can carry both.
                    If bCursiva Then
                        hoja.Cells(nColumna + 1, 5 + Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) + 1).Font.Italic = True
                    End If

                    ' The mark replaces the cell's text. If a child has two records on the same
                    ' day, only the later mark remains, though both were counted above.
                    hoja.Cells(nColumna + 1, 5 + Microsoft.VisualBasic.DateAndTime.Day(lista(nId).dDia) + 1) = sMarca
                    nId = nId + 1
                    ' At the end of the list sCurpSiguiente keeps its old value. The nId test in
                    ' both loops is what stops them.
                    If nId < nNumeroRegistros Then
                        ' The next record's CURP is trimmed the same way as sCurp, so trailing
                        ' spaces do not split one child into two rows.
                        sCurpSiguiente = Trim(lista(nId).sCURPNino)
                    End If
                End While

                ' Kept per child, so after the outer loop it holds the last child's row. That row
                ' is the start point for the row removal at the end.
                nPrimeraFila = nColumna

                ' Computed after any cancellations made by later records of this child.
                hoja.Cells(nColumna + 1, 37 + 1) = iFaltasJustificadas + iTotalAprendinasistencia

                ' nId - 1 is the last record of the child just finished. Its next-room value and
                ' factor stand for the whole child.
                If lista(nId - 1).sSalaSiguiente IsNot DBNull.Value Then
                    'Esta validación se hace porque falta definir con el BComite si se le 
                    'debe de poner una marca aquí. No siempre se deberá de pone cero
                    If lista(nId - 1).sSalaSiguiente <> cbSala.SelectedValue Then
                        ' A change of room is judged from the child's last record alone, by
                        ' comparing its sSalaSiguiente with the room selected in cbSala. A DBNull
                        ' value skips the test.
                        hoja.Cells(nColumna + 1, 39 + 1) = "1"
                        iTotalAUAREtardos = iTotalAUAREtardos + 1
                        iTotalCARENCIAMaterno = iTotalCARENCIAMaterno + 1
                    End If
                End If

                ' iTotalAUAREtardos is reset for each child, so this cell shows only 0 or 1.
                ' iTotalCARENCIAMaterno keeps counting across all children for cell 38,216.
                hoja.Cells(nColumna + 1, 38 + 1) = iTotalAUAREtardos

                ' Every recognised code adds one to exactly one of the three counters in columns
                ' 40, 41 and 42. Their sum in column 43 is therefore the number of the child's
                ' records with a known code. Case Else records add to none of them.
                hoja.Cells(nColumna + 1, 39 + 1) = iTotalActividades

                hoja.Cells(nColumna + 1, 40 + 1) = iTotalAdd

                hoja.Cells(nColumna + 1, 41 + 1) = iTotalFaltas

                ' Equals columns 39 + 40 + 41 of this row.
                hoja.Cells(nColumna + 1, 42 + 1) = iTotalActividades + iTotalAdd + iTotalFaltas

                ' The factor of the child's last record, lista(nId - 1), is the one used for the
                ' child.
                hoja.Cells(nColumna + 1, 43 + 1) = lista(nId - 1).fFactorNino

                ' The month factor is the sum of one factor per child, taken from that child's
                ' last record.
                dTotalFactorNino += lista(nId - 1).fFactorNino

                ' Builds the first day of the selected month as text, for example "3/01/" plus the
                ' year for March. It parses correctly only because the culture is en-US at this
                ' point.
                ld = Format(CDate(CStr(Me.dtMes.Value.Date.Month) + "/01/" & Me.dtMes.Value.Date.Year), "MM/dd/yyyy")
                Dim ln As Integer
                Dim lw As Integer

                ' ld, ln and the shading depend only on dtMes, so every child's row gets the same
                ' gray day columns.
                ln = DateTime.DaysInMonth(ld.Year, ld.Month)
                ' With Sunday as first day, lw runs 1 (Sunday) to 7 (Saturday) and wraps from 8
                ' back to 1 inside the loop.
                lw = Microsoft.VisualBasic.Weekday(ld, FirstDayOfWeek.Sunday)

                ' la is the zero-based day, and day la + 1 is shaded at column la + 7, the same
                ' column as its mark. Example: in a month whose 1st is a Saturday, lw starts at 7,
                ' so days 1 and 2 are shaded, then days 8 and 9, and so on.
                For la = 0 To CShort(ln - 1)
                    If lw = 8 Then
                        lw = 1
                    End If
                    DiaSemana = Microsoft.VisualBasic.WeekdayName(lw, False, FirstDayOfWeek.System)
                    ' The numeric lw test alone decides the shading. The Spanish day names can
                    ' only match under a Spanish culture, and the culture is en-US here.
                    If DiaSemana = "Sábado" Or lw = 7 Then
                        hoja.Cells(nColumna + 1, la + 6 + 1).Interior.ColorIndex = 16
                    End If

                    If DiaSemana = "Domingo" Or lw = 1 Then
                        hoja.Cells(nColumna + 1, la + 6 + 1).Interior.ColorIndex = 16
                    End If
                    lw = lw + 1
                Next
                ' The next child is written one sheet row lower.
                nColumna = nColumna + 1
                nNumeroRenglon = nNumeroRenglon + 1
            End While

            ' Per-day totals go to fixed template rows 213 to 220, in columns 6 onward. Array
            ' index d - 1 holds day d. The arrays have 32 slots (0 to 31), so any day of the month
            ' fits.
            For nColumna = 0 To DateTime.DaysInMonth(Me.dtMes.Value.Year, Me.dtMes.Value.Month) - 1
                'Graba los totales de asistencia diaria
                hoja.Cells(213 + 1, nColumna + 6 + 1) = aiDiaActividades(nColumna)
                ' nColumna now serves as the zero-based day. The first three rows split each day's
                ' known-code records the same way the child counters do, so the fourth row is that
                ' day's count of known-code records.
                hoja.Cells(214 + 1, nColumna + 6 + 1) = aiDiaIAPreescolarSinPuntoNoAsistido(nColumna)
                hoja.Cells(215 + 1, nColumna + 6 + 1) = aiDiaFaltasInJustificadas(nColumna)
                'Graba Total Actividades
                hoja.Cells(216 + 1, nColumna + 6 + 1) = aiDiaActividades(nColumna) + aiDiaIAPreescolarSinPuntoNoAsistido(nColumna) + aiDiaFaltasInJustificadas(nColumna)
                'Graba faltas por día
                hoja.Cells(217 + 1, nColumna + 6 + 1) = aiDiaTotalFaltas(nColumna)
                ' These rows hold the secondary counts of codes 4, 5 and 6, then the absences of
                ' codes 7, 8, 9, F and G net of cancels, and then the sum of the two.
                hoja.Cells(218 + 1, nColumna + 6 + 1) = aiDiaIAPrimariaNoAsistioAAdd(nColumna)
                hoja.Cells(219 + 1, nColumna + 6 + 1) = aiDiaAusente(nColumna)
                'Graba Total Faltas
                hoja.Cells(220 + 1, nColumna + 6 + 1) = aiDiaIAPrimariaNoAsistioAAdd(nColumna) + aiDiaAusente(nColumna)
            Next

            'Totales al final de las Actividades

            'Por Tipo de Asistencia

            'Totales D-Actividades
            hoja.Cells(213 + 1, 39 + 1) = iTotalandos

            ' Each month total rises together with one child counter. The three totals therefore
            ' equal the sums of child columns 40, 41 and 42 over all child rows, and the diagonal
            ' cell below adds them.
            hoja.Cells(214 + 1, 40 + 1) = iTotalPreescolarSinPuntoNoAsistido

            hoja.Cells(215 + 1, 41 + 1) = iTotalActividadesManual

            hoja.Cells(216 + 1, 42 + 1) = iTotalandos + iTotalPreescolarSinPuntoNoAsistido + iTotalActividadesManual

            'Falta de Profesor
            hoja.Cells(217 + 1, 42 + 1) = iTotalFaltasACctividades

            ' This counts the children whose last record names a next room different from
            ' cbSala's.
            hoja.Cells(216 + 1, 38 + 1) = iTotalCARENCIAMaterno

            'Total D-Faltas
            hoja.Cells(218 + 1, 37 + 1) = iAddNoInaistioToAndando

            ' Month absences are net of the cancels made within each child.
            hoja.Cells(219 + 1, 37 + 1) = iTotalAusentes

            hoja.Cells(220 + 1, 37 + 1) = iAddNoInaistioToAndando + iTotalAusentes

            'TOTAL FACTOR DE NIÑO
            hoja.Cells(216 + 1, 43 + 1) = dTotalFactorNino

            ' Blanks the day-number headers in row 11 beyond the month's last day. Example: a
            ' 30-day month clears day 31 only, at column 36.
            For nDia As Short = CShort(DateTime.DaysInMonth(Me.dtMes.Value.Year, Me.dtMes.Value.Month) + 1) To 31
                ' For a 31-day month this loop runs zero times. A 28-day February blanks the
                ' headers of days 29, 30 and 31.
                hoja.Cells(11 + 1, nDia + 5 + 1) = ""
            Next

            ' Removes the unused template rows between the last child and the totals block, so it
            ' must run after everything that is written at the fixed template indices 211 to 220.
            ' Example: three children fill rows 12 to 14, so nPrimeraFila is 14 and rows 15 to 211
            ' (197 rows) are removed, which moves the totals up under the last child. The template
            ' holds at most 200 child rows (12 to 211).
            hoja.Rows((nPrimeraFila + 2).ToString() & ":212").Delete()
    End Sub

    ''' <summary>
    ''' The Excel version of ReporteIndicadores_OO: the same template, cells and totals.
    ''' </summary>
    Private Function ReporteIndicadores() As Boolean

        Dim arrEstados As New System.Collections.ArrayList
        Dim errors As BELDETOR.Framework.Exceptions.ExceptionList
        Dim sArchPath As String

        Dim oDoc As Microsoft.Office.Interop.Excel.Application


        Dim j As Int16
        Dim i As Integer

        Dim SumaPobNinosUni As Integer

        Dim promedioasistencia As Double
        Dim capinst As Double
        Dim asistcapinst As Double
        Dim utilcapinst As Double
        Dim iMadresDRARONO As Int32
        Dim iPadresDRARONO As Int32
        Dim r As Int32

        Dim sumcapinst As Integer
        Dim sumnumninas As Integer
        Dim sumnumninos As Integer

        Dim aditcapinst As Double
        Dim TotalPobAtendTotal_Cap As Double
        Dim Total_asist_cap As Double
        Dim Total_asist_Cupo As Double

        Dim sumsolpendasegint As Integer
        Dim sumsolpendimss As Integer

        Dim iDiasLabProg As Integer
        Dim iDiasLabReales As Integer
        Dim asistenciasrealesacum As Integer
        Dim asistenciasprogacum As Integer

        Dim Total_VariacAsist As Integer
        Dim Total_PorcVariacAsist As Integer

        Dim diasprogacum As Integer
        Dim diasrealesacum As Integer
        Dim TotalAsisRealAcum As Integer
        Dim TotalAsisProgAcum As Integer

        Dim Total_adi_asist As Integer
        Dim Total_adi_asist_prom As Integer


        Dim dv As DataView = New DataView


        iDiasLabProg = 0
        iDiasLabReales = 0
        asistenciasrealesacum = 0
        asistenciasprogacum = 0
        Total_adi_asist = 0
        Total_adi_asist_prom = 0

        ' The result stays False on every early exit; only the last step sets it to True.
        ReporteIndicadores = False

        Dim Place As Integer

        Dim oReporteIndDtoLista As New BELDETOR.Dto.ControlPoblacion.ReporteIndicadoresDto
        oReporteIndDtoLista.sCveDelegacion = Constants.gsCveDelegacion
        oReporteIndDtoLista.sCveNumeroUnidad = Constants.gsCveNumeroUnidad
        ' The month key comes from CommonUtils.toYearMonth for the chosen month, with any
        ' apostrophes removed before it goes to the command.
        oReporteIndDtoLista.sMesConsulta = BELDETOR.Framework.Util.CommonUtils.toYearMonth(Me.dtMes.Value.Date).Replace("'", "")

        Dim oCmd As New BELDETOR.Command.ControlPoblacion.CtrlPobGeneraReporteIndicadoresCmd(oReporteIndDtoLista)
        ' This report keeps its messages in the local errors list instead of dc.
        errors = oCmd.Execute()
        If errors.Count > 0 Then
            ' Fatal messages go to the error form and the rest to the validation form; both exits
            ' return False.
            If ErrorHandler.HasFatalErrors(errors) Then
                errors.OrderBySeverity()
                RedirectToErrorForm("Reportes Control de Población", "- Genera Reporte :", errors)
                Exit Function
            End If
            RedirectToValidationForm("Reportes Control de Población", "- Genera Reporte :", errors)
            Exit Function
        End If

        Dim ocDetallado As New List(Of BELDETOR.Dto.ControlPoblacion.ReporteIndicadoresDto)
        ocDetallado = oCmd.GetReporteIndicadores()

        ' An empty result shows a message and returns False before Excel starts.
        If ocDetallado.Count = 0 Then
            MsgBox("No hay información de Indicadores de Operacion ", MsgBoxStyle.Information)
            Exit Function
        End If

        Cursor.Current = Cursors.WaitCursor

        ' The Excel path opens the template file whose name carries the _OO suffix.
        sArchPath = Constants.gsAppPath & "rptIndicadoresBasicos_OO.xls"


        oDoc = Reports.GetExcelApplication(sArchPath)

        Dim objWorkSheet As Microsoft.Office.Interop.Excel.Worksheet = oDoc.Workbooks(1).Worksheets(1)


        ' The delegation goes to C7 and the unit to C8. deleg and uni are filled by Buscadatos.
        objWorkSheet.Cells(6 + 1, 3) = Trim(Constants.gsCveDelegacion) & " " & Trim(deleg)
        objWorkSheet.Cells(7 + 1, 3) = Constants.gsCveEsquema & "-" & Trim(Constants.gsCveNumeroUnidad) & " " & Trim(uni)


        ' Place + 1 is the sheet row of the current room, so the first room goes to row 14 and
        ' each next room one row lower.
        Place = 13

        i = 0

        j = 0


        i = ocDetallado.Count

        While j < i

            ' A room's population is its girls plus its boys.
            SumaPobNinosUni = ocDetallado(j).iPoblacionNinas + ocDetallado(j).iPoblacionNinos


            ' Both day counts are overwritten for each room. After the loop, iDiasLabProg holds
            ' the last room's value, while iDiasLabReales is replaced by the maximum over all
            ' rooms.
            iDiasLabProg = ocDetallado(j).iDiasLaboradosProg

            iDiasLabReales = ocDetallado(j).iDiasLaboradosReales

            ' The month's programmed and real attendances are summed over the rooms for the
            ' variation row.
            asistenciasprogacum = asistenciasprogacum + ocDetallado(j).iAsistenciAsProg
            asistenciasrealesacum = asistenciasrealesacum + ocDetallado(j).iAsistenciasReales


            ' Average daily attendance is the room's real attendances divided by its real working
            ' days, or 0 when there are none. Example: 440 attendances over 22 days give 20.
            If (iDiasLabReales > 0) Then
                promedioasistencia = ocDetallado(j).iAsistenciasReales / iDiasLabReales
            Else
                promedioasistencia = 0
            End If

            ' The averages of all rooms add up to the unit's average daily attendance, which is
            ' used in the totals row.
            aditcapinst = aditcapinst + promedioasistencia

            If (ocDetallado(j).iCapacidadInstalada > 0) Then
                ' This is population as a percentage of installed capacity. Example: 45 children
                ' in a room for 50 give 90.
                capinst = (SumaPobNinosUni / ocDetallado(j).iCapacidadInstalada) * 100
            Else
                capinst = 0 'Capacidad Instalada
            End If


            If (ocDetallado(j).iCapacidadInstalada > 0) Then
                ' This is average attendance as a percentage of capacity. With the numbers above,
                ' 20 / 50 gives 40.
                asistcapinst = (promedioasistencia / ocDetallado(j).iCapacidadInstalada) * 100
            Else
                asistcapinst = 0 'Utilizacion de Capacidad Instalada
            End If

            If (SumaPobNinosUni > 0) Then
                ' This is average attendance as a percentage of population. With the numbers
                ' above, 20 / 45 is written as 44.444.
                utilcapinst = (promedioasistencia / SumaPobNinosUni) * 100
            Else
                utilcapinst = 0 ' Uitlizacion de cupo
            End If

            ' r sums iHijosDRARONO over the rooms and is written, divided by 100, in I37. Example:
            ' a sum of 250 is shown as 2.5.
            r = r + ocDetallado(j).iHijosDRARONO

            If Not IsDBNull(ocDetallado(j).iMadresDRARONO) Then
                ' The mother and father counts are summed over the rooms for columns 13 and 14 of
                ' the totals row.
                iMadresDRARONO = iMadresDRARONO + ocDetallado(j).iMadresDRARONO
            End If

            If Not IsDBNull(ocDetallado(j).iPadresDRARONO) Then
                iPadresDRARONO = iPadresDRARONO + ocDetallado(j).iPadresDRARONO
            End If
            ' The accumulated attendances are summed the same way for the accumulated row.
            TotalAsisProgAcum = TotalAsisProgAcum + ocDetallado(j).iAsistenciasProgAcum
            TotalAsisRealAcum = TotalAsisRealAcum + ocDetallado(j).iAsistenciasRealesAcum

            ' Trim turns the numbers into text and Format gives three decimals, so the room cells
            ' receive strings. Example: 44.4444 is written as 44.444.
            objWorkSheet.Cells(Place + 1, 1) = Trim(ocDetallado(j).sCveNumeroSala)
            objWorkSheet.Cells(Place + 1, 2) = Trim(ocDetallado(j).sDescripcionSala)
            objWorkSheet.Cells(Place + 1, 3) = Trim(ocDetallado(j).iCapacidadInstalada)
            objWorkSheet.Cells(Place + 1, 4) = Trim(ocDetallado(j).iPoblacionNinas)
            objWorkSheet.Cells(Place + 1, 5) = Trim(ocDetallado(j).iPoblacionNinos)
            objWorkSheet.Cells(Place + 1, 6) = SumaPobNinosUni
            objWorkSheet.Cells(Place + 1, 7) = Format(promedioasistencia, "0.000")
            objWorkSheet.Cells(Place + 1, 8) = Format(capinst, "0.000")
            objWorkSheet.Cells(Place + 1, 9) = Format(asistcapinst, "0.000")
            objWorkSheet.Cells(Place + 1, 10) = Format(utilcapinst, "0.000")
            objWorkSheet.Cells(Place + 1, 11) = Trim(ocDetallado(j).iSolPendientesAseg)
            objWorkSheet.Cells(Place + 1, 12) = Trim(ocDetallado(j).iSolPendientesDRARONO)

            ' Trim yields text again, and VB converts it back to a number for the addition.
            sumcapinst = sumcapinst + Trim(ocDetallado(j).iCapacidadInstalada)
            sumnumninas = sumnumninas + Trim(ocDetallado(j).iPoblacionNinas)
            sumnumninos = sumnumninos + Trim(ocDetallado(j).iPoblacionNinos)
            sumsolpendasegint = sumsolpendasegint + Trim(ocDetallado(j).iSolPendientesAseg)
            sumsolpendimss = sumsolpendimss + Trim(ocDetallado(j).iSolPendientesDRARONO)


            j = j + 1

            ' After the loop, Place equals the last room's row.
            Place = Place + 1

        End While


        ' The accumulated programmed days come from the first room only. The accumulated and
        ' monthly real days take the maximum over all rooms.
        diasprogacum = Trim(ocDetallado(0).iDiasLaboradosProgAcum)

        diasrealesacum = ocDetallado.Max(Function(d) d.iDiasLaboradosRealesAcum)
        iDiasLabReales = ocDetallado.Max(Function(d) d.iDiasLaboradosReales)

        If sumcapinst > 0 Then
            ' The totals-row percentages come from the summed figures, not from averaging the room
            ' percentages. Example: capacities 50 and 30 with populations 45 and 30 give 75 / 80 ×
            ' 100 = 93.75.
            TotalPobAtendTotal_Cap = ((sumnumninas + sumnumninos) / sumcapinst) * 100
        Else
            TotalPobAtendTotal_Cap = 0
        End If

        If sumcapinst > 0 Then
            ' Summed averages are divided by summed capacity here, and by summed population below.
            ' Each result is 0 when its divisor is 0.
            Total_asist_cap = (aditcapinst / sumcapinst) * 100
        Else
            Total_asist_cap = 0
        End If

        If (sumnumninas + sumnumninos) > 0 Then
            Total_asist_Cupo = (aditcapinst / (sumnumninas + sumnumninos)) * 100
        Else
            Total_asist_Cupo = 0
        End If


        ' Variation is real attendances minus programmed ones, so a shortfall is negative.
        Total_VariacAsist = asistenciasrealesacum - asistenciasprogacum


        If asistenciasprogacum > 0 Then
            ' Assigning the Double quotient to an Integer rounds it to the nearest whole number,
            ' with halves going to even. Example: -15 over 600 gives -2.5, which is stored as -2.
            Total_PorcVariacAsist = (Total_VariacAsist / asistenciasprogacum) * 100
        Else
            Total_PorcVariacAsist = 0
        End If

        ' The accumulated variation and its percentage follow the same rule.
        Total_adi_asist = TotalAsisRealAcum - TotalAsisProgAcum


        If (TotalAsisProgAcum > 0) Then
            Total_adi_asist_prom = (Total_adi_asist / TotalAsisProgAcum) * 100
        Else
            Total_adi_asist_prom = 0
        End If


        ' Row 35 holds the unit totals in columns 3 to 14.
        objWorkSheet.Cells(34 + 1, 3) = sumcapinst
        objWorkSheet.Cells(34 + 1, 4) = sumnumninas
        objWorkSheet.Cells(34 + 1, 5) = sumnumninos
        objWorkSheet.Cells(34 + 1, 6) = sumnumninas + sumnumninos
        objWorkSheet.Cells(34 + 1, 7) = Format(aditcapinst, "0.000")
        objWorkSheet.Cells(34 + 1, 8) = Format(TotalPobAtendTotal_Cap, "0.000")
        objWorkSheet.Cells(34 + 1, 9) = Format(Total_asist_cap, "0.000")
        objWorkSheet.Cells(34 + 1, 10) = Format(Total_asist_Cupo, "0.000")
        objWorkSheet.Cells(34 + 1, 11) = sumsolpendasegint
        objWorkSheet.Cells(34 + 1, 12) = sumsolpendimss
        objWorkSheet.Cells(34 + 1, 13) = iMadresDRARONO
        objWorkSheet.Cells(34 + 1, 14) = iPadresDRARONO


        objWorkSheet.Cells(36 + 1, 9) = r / 100


        ' Row 43 compares this month's programmed and real figures.
        objWorkSheet.Cells(42 + 1, 8) = iDiasLabProg
        objWorkSheet.Cells(42 + 1, 10) = iDiasLabReales
        objWorkSheet.Cells(42 + 1, 11) = asistenciasprogacum
        objWorkSheet.Cells(42 + 1, 12) = asistenciasrealesacum
        objWorkSheet.Cells(42 + 1, 13) = Total_VariacAsist
        objWorkSheet.Cells(42 + 1, 14) = Total_PorcVariacAsist

        ' Row 44 holds the accumulated days, attendances and their variation.
        objWorkSheet.Cells(43 + 1, 8) = diasprogacum
        objWorkSheet.Cells(43 + 1, 10) = diasrealesacum
        objWorkSheet.Cells(43 + 1, 11) = TotalAsisProgAcum
        objWorkSheet.Cells(43 + 1, 12) = TotalAsisRealAcum
        objWorkSheet.Cells(43 + 1, 13) = Total_adi_asist
        objWorkSheet.Cells(43 + 1, 14) = Total_adi_asist_prom


        ' Deletes the unused room rows between the last room and row 33, moving the totals up.
        ' Example: three rooms fill rows 14 to 16, so Place is 16 and rows 17 to 33 are removed.
        objWorkSheet.Rows((Place + 1).ToString() & ":33").Delete()

        oDoc.Visible = True

        Cursor.Current = Cursors.Default

        ReporteIndicadores = True


    End Function

    ''' <summary>
    ''' <summary>
    ''' Today's rations by room (CtrlPobGeneraReporteNutricionCmd) on OpenOffice Calc.
    ''' </summary>
    Private Function ReporteNutricion_OO() As Boolean
        ' Nothing means DatosNutricion already showed its messages or found no rooms. The report
        ' then returns False without opening a document.
        Dim lista As List(Of ReporteNutricionDto) = DatosNutricion()
        If lista Is Nothing Then Return False
        Cursor.Current = Cursors.WaitCursor
        Dim oDoc As Object = OOoTools.OpenDocumentOpenOffice(Constants.gsAppPath & "rptNutricion.xls")
        Dim oSheet As Object = oDoc.Sheets.getByIndex(0)
        ' getCellByPosition takes a zero-based column and row, so (1, 5) is B6, the cell the Excel
        ' version writes as Cells(6, 2).
        oSheet.getCellByPosition(1, 5).String = Constants.gsCveEsquema & "-" & Trim(Constants.gsCveNumeroUnidad) & " " & Trim(uni)
        oSheet.getCellByPosition(1, 6).String = Date.Today.ToShortDateString()
        ' Zero-based row 9 is sheet row 10, which is where the Excel version also starts.
        Dim fila As Integer = 9
        For Each sala As ReporteNutricionDto In lista
            oSheet.getCellByPosition(0, fila).String = sala.sDescripcion
            ' Counts are written as text through String, just as the Excel version does with
            ' ToString.
            oSheet.getCellByPosition(1, fila).String = sala.iDesayuno.ToString()
            oSheet.getCellByPosition(2, fila).String = sala.iComida1.ToString()
            oSheet.getCellByPosition(3, fila).String = sala.iComida2.ToString()
            oSheet.getCellByPosition(4, fila).String = sala.iColacion.ToString()
            oSheet.getCellByPosition(5, fila).String = sala.iMerienda.ToString()
            fila = fila + 1
        Next
        ' The TOTAL row follows the last room directly, with each column summed over all rooms.
        ' Example: three rooms fill sheet rows 10 to 12, and TOTAL lands in row 13.
        oSheet.getCellByPosition(0, fila).String = "TOTAL"
        oSheet.getCellByPosition(1, fila).String = lista.Sum(Function(s) s.iDesayuno).ToString()
        oSheet.getCellByPosition(2, fila).String = lista.Sum(Function(s) s.iComida1).ToString()
        oSheet.getCellByPosition(3, fila).String = lista.Sum(Function(s) s.iComida2).ToString()
        oSheet.getCellByPosition(4, fila).String = lista.Sum(Function(s) s.iColacion).ToString()
        oSheet.getCellByPosition(5, fila).String = lista.Sum(Function(s) s.iMerienda).ToString()
        OOoTools.DisconnectOpenOffice(False)
        Cursor.Current = Cursors.Default
        Return True
    End Function

    ''' <summary>
    ''' The Excel version of ReporteNutricion_OO: the same template and cells.
    ''' </summary>
    Private Function ReporteNutricion() As Boolean
        Dim lista As List(Of ReporteNutricionDto) = DatosNutricion()
        If lista Is Nothing Then Return False
        Cursor.Current = Cursors.WaitCursor
        ' This uses the same layout as the OpenOffice version, with one-based Cells indices.
        Dim oExcel As Microsoft.Office.Interop.Excel.Application = Reports.GetExcelApplication(Constants.gsAppPath & "rptNutricion.xls")
        Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet = oExcel.Workbooks(1).Worksheets(1)
        oSheet.Cells(6, 2) = Constants.gsCveEsquema & "-" & Trim(Constants.gsCveNumeroUnidad) & " " & Trim(uni)
        oSheet.Cells(7, 2) = Date.Today.ToShortDateString()
        Dim fila As Integer = 10
        For Each sala As ReporteNutricionDto In lista
            oSheet.Cells(fila, 1) = sala.sDescripcion
            oSheet.Cells(fila, 2) = sala.iDesayuno.ToString()
            oSheet.Cells(fila, 3) = sala.iComida1.ToString()
            oSheet.Cells(fila, 4) = sala.iComida2.ToString()
            oSheet.Cells(fila, 5) = sala.iColacion.ToString()
            oSheet.Cells(fila, 6) = sala.iMerienda.ToString()
            fila = fila + 1
        Next
        ' TOTAL goes directly under the last room, as in the OpenOffice version.
        oSheet.Cells(fila, 1) = "TOTAL"
        oSheet.Cells(fila, 2) = lista.Sum(Function(s) s.iDesayuno).ToString()
        oSheet.Cells(fila, 3) = lista.Sum(Function(s) s.iComida1).ToString()
        oSheet.Cells(fila, 4) = lista.Sum(Function(s) s.iComida2).ToString()
        oSheet.Cells(fila, 5) = lista.Sum(Function(s) s.iColacion).ToString()
        oSheet.Cells(fila, 6) = lista.Sum(Function(s) s.iMerienda).ToString()
        oExcel.Visible = True
        Cursor.Current = Cursors.Default
        Return True
    End Function

    ''' <summary>
    ''' The rooms' rations, or Nothing after the command's messages or with no rooms.
    ''' </summary>
    Private Function DatosNutricion() As List(Of ReporteNutricionDto)
        ' An empty NumeroSalaExtendedDto is the command's argument; the command decides which
        ' rooms and rations come back.
        Dim lCmd As New CtrlPobGeneraReporteNutricionCmd(New NumeroSalaExtendedDto)
        dc = lCmd.Execute
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Reportes Control de Población", "- Genera Reporte Nutrición :", dc)
            Else
                RedirectToValidationForm("Reportes Control de Población", "- Genera Reporte Nutrición :", dc)
            End If
            Return Nothing
        End If
        Dim lista As List(Of ReporteNutricionDto) = lCmd.GetNuevoRepNutricion()
        ' Both report versions treat Nothing as a signal to stop, so an empty list is returned as
        ' Nothing after the message.
        If lista.Count = 0 Then
            MsgBox("No hay información para el reporte de nutrición", MsgBoxStyle.Information)
            Return Nothing
        End If
        Return lista
    End Function

    ''' <summary>
    ''' Who picks up each child (CtrlPobGeneraReporteRecogeNinoCmd): the tutors in the first table,
    ''' the authorized persons in the second, on OpenOffice Writer.
    ''' </summary>
    Private Function ReporteRecogenNinos_OO() As Boolean
        ' DatosRecogenNinos returns the executed command, so both lists can be read from it.
        Dim lCmd As CtrlPobGeneraReporteRecogeNinoCmd = DatosRecogenNinos()
        If lCmd Is Nothing Then Return False
        Cursor.Current = Cursors.WaitCursor
        Dim document As Object = OOoTools.OpenDocumentOpenOffice(Constants.gsAppPath & "rptRecogenNinos.doc")
        ' Bookmark text is set through each bookmark's anchor. deleg and uni come from Buscadatos.
        document.getBookmarks.getByName("Delegacion").getAnchor.setString(Trim(Constants.gsCveDelegacion) + " " + Trim(deleg))
        document.getBookmarks.getByName("Unidad").getAnchor.setString(Constants.gsCveEsquema & "-" & Trim(Constants.gsCveNumeroUnidad) + " " + Trim(uni))
        document.getBookmarks.getByName("Fecha").getAnchor.setString(Date.Today())
        ' Index 0 holds the tutors for the first text table, and index 1 the authorized persons
        ' for the second.
        Dim listas As List(Of AseguradoExtendedDto)() = {lCmd.GetReporteRecogenNinosAse(), lCmd.GetReporteRecogenNinosAut()}
        For t As Integer = 0 To 1
            ' i restarts at 2 for each table, so each table is filled from its template row 2.
            Dim i As Integer = 2
            For Each persona As AseguradoExtendedDto In listas(t)
                ' From the third person on, one row is inserted at zero-based index i - 1 before
                ' cells Ai to Ci are filled. Example: the third person inserts at index 2 and
                ' fills A3, B3 and C3. An empty list leaves that table's row 2 as the template has
                ' it.
                If i > 2 Then document.getTextTables.getByIndex(t).getRows().insertByIndex(i - 1, 1)
                document.getTextTables.getByIndex(t).getCellByName("A" & i.ToString).String = persona.sCURPNino
                document.getTextTables.getByIndex(t).getCellByName("B" & i.ToString).String = persona.sNombreNino
                document.getTextTables.getByIndex(t).getCellByName("C" & i.ToString).String = persona.sNombrePA
                i = i + 1
            Next
        Next
        OOoTools.DisconnectOpenOffice(False)
        Cursor.Current = Cursors.Default
        Return True
    End Function

    ''' <summary>
    ''' The Word version of ReporteRecogenNinos_OO: the same template, bookmarks and tables.
    ''' </summary>
    Private Function ReporteRecogenNinos() As Boolean
        Dim lCmd As CtrlPobGeneraReporteRecogeNinoCmd = DatosRecogenNinos()
        If lCmd Is Nothing Then Return False
        Cursor.Current = Cursors.WaitCursor
        Dim oWord As Microsoft.Office.Interop.Word.Application = Reports.GetWordApplication(Constants.gsAppPath & "rptRecogenNinos.doc")
        Dim document As Microsoft.Office.Interop.Word.Document = oWord.Documents(1)
        document.Bookmarks("Delegacion").Range.Text = Trim(Constants.gsCveDelegacion) + " " + Trim(deleg)
        document.Bookmarks("Unidad").Range.Text = Constants.gsCveEsquema & "-" & Trim(Constants.gsCveNumeroUnidad) + " " + Trim(uni)
        document.Bookmarks("Fecha").Range.Text = Date.Today()
        ' These are the same two lists in the same order. Word's Tables collection is one-based,
        ' hence t + 1.
        Dim listas As List(Of AseguradoExtendedDto)() = {lCmd.GetReporteRecogenNinosAse(), lCmd.GetReporteRecogenNinosAut()}
        For t As Integer = 0 To 1
            Dim i As Integer = 2
            For Each persona As AseguradoExtendedDto In listas(t)
                ' Rows.Add appends a row at the end of the table before row i is filled, starting
                ' with the third person.
                If i > 2 Then document.Tables(t + 1).Rows.Add()
                document.Tables(t + 1).Cell(i, 1).Range.Text = persona.sCURPNino
                document.Tables(t + 1).Cell(i, 2).Range.Text = persona.sNombreNino
                document.Tables(t + 1).Cell(i, 3).Range.Text = persona.sNombrePA
                i = i + 1
            Next
        Next
        oWord.Visible = True
        Cursor.Current = Cursors.Default
        Return True
    End Function

    ''' <summary>
    ''' The command run, or Nothing after its messages or when nobody is registered.
    ''' </summary>
    Private Function DatosRecogenNinos() As CtrlPobGeneraReporteRecogeNinoCmd
        Dim lCmd As New CtrlPobGeneraReporteRecogeNinoCmd(New AseguradoExtendedDto)
        dc = lCmd.Execute
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Reportes Control de Población", "- Genera Reporte Recogen Niños :", dc)
            Else
                RedirectToValidationForm("Reportes Control de Población", "- Genera Reporte Recogen Niños :", dc)
            End If
            Return Nothing
        End If
        ' Nothing is returned only when both lists are empty. With one empty list the report still
        ' runs, and that table stays as in the template.
        If lCmd.GetReporteRecogenNinosAse().Count + lCmd.GetReporteRecogenNinosAut().Count = 0 Then
            MsgBox("No hay información de las personas que recogen a los niños", MsgBoxStyle.Information)
            Return Nothing
        End If
        Return lCmd
    End Function

    ''' <summary>
    ''' The insured sheet of the monthly statistics (Excel path of ReporteEstadistico), filled by
    ''' frmDocEstadistico's LlenarReporteEstadisticoAsegurados for this form's month and unit, with
    ''' no receipt.
    ''' </summary>
    Public Sub LlenarReporteEstadisticoAsegurados(ByVal listaReporteEstadistico As List(Of ReporteEstadisticoDto), ByVal hojaExcel As Microsoft.Office.Interop.Excel.Worksheet)
        ' The temporary form receives this form's month, delegation and unit name before its own
        ' filler runs with an empty third argument. Using disposes it afterwards.
        Using doc As New frmDocEstadistico
            doc.dtMes.Value = dtMes.Value
            doc.deleg = deleg
            doc.uni = uni
            doc.LlenarReporteEstadisticoAsegurados(listaReporteEstadistico, hojaExcel, "")
        End Using
    End Sub

End Class
