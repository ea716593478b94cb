' Builds an Excel report of a child's previous evaluation, run from the form with the CURP, room
' and evaluation type it shows. A command fetches the answers and room data, and any message it
' returns stops the report and sends the user to an error or validation form. On success a
' template workbook is opened and its header is filled in. The answers, grouped by area, are then
' written one row each, and a shaded "Resultados" row follows each area with the percentages from
' listValores. Finally unused rows and columns are deleted and Excel is shown. The thread culture
' is switched to en-US for the whole run and restored in Finally. Option Compare Text makes every
' string comparison below (=, <>, Select Case) ignore case.
Option Compare Text

Imports BELDETOR.Dto.EvDesarrollo
Imports BELDETOR.Command.EvDesarrollo
Imports BELDETOR.Command
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Exceptions
Imports System.Globalization
Imports System.Threading
Imports BELDETOR.Dto
Imports BELDETOR.Framework
Imports DirectShowLib

Partial Public Class frmReporteEvaluacion
    Inherits AbstractForm

    ''' <summary>
    ''' Reads and writes form state (dc, excelPath, iTipoEvaluacion, listValores) alongside its
    ''' local variables. It returns nothing; the result is a visible Excel window, or a message box
    ''' when there is no data or an exception occurs.
    ''' </summary>
    Private Sub GeneraReporteEvaluacionesAnteriores()
        Dim xlRange As Microsoft.Office.Interop.Excel.Range
        ' Holds the culture in effect on entry so Finally can put it back, whichever way the
        ' method exits.
        Dim sCultureInvariante As System.Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture
        Dim xlApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Try
            ' The query key is the CURP text plus the selected room and evaluation type, taken
            ' straight from the controls.
            Dim objDto As CargaCapturaEvaluacionDto = New CargaCapturaEvaluacionDto
            Dim listdto As New List(Of ReporteCapturaEvaluacionDto)
            Dim objSalaDto As New SalaNinoDto
            objDto.sCURPNino = txtCurp.Text
            objDto.sCveNumeroSala = cmbSala.SelectedValue
            objDto.iCveTipoEvaluacion = cmbTipoEvaluacion.SelectedValue
            Dim objCmd As New BELDETOR.Command.EvDesarrollo.EvDReporteEvaluacionesAntCmd(objDto)
            ' The command returns its messages in dc, and the data itself is read from the command
            ' afterwards.
            dc = objCmd.Execute()
            ' Any message at all ends the report: fatal ones go to the error form sorted by
            ' severity, and all others go to the validation form.
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Reporte Evaluación ", "- Reporte Evaluaciones Anteriores :", dc)
                    Exit Sub
                Else
                    RedirectToValidationForm("Reporte Evaluación ", "- Reporte Evaluaciones Anteriores :", dc)
                    Exit Sub
                End If
            End If

            ' Both results are read through the concrete command type, because the data getters
            ' belong to it rather than to the base command.
            listdto = CType(objCmd, BELDETOR.Command.EvDesarrollo.EvDReporteEvaluacionesAntCmd).GetResultReporteEvaluacionesAnt()
            objSalaDto = CType(objCmd, BELDETOR.Command.EvDesarrollo.EvDReporteEvaluacionesAntCmd).GetResultSalaNino()
            ' An empty answer list ends the method before Excel is started, so every later
            ' listdto(0) access has at least one row.
            If listdto.Count = 0 Then
                MsgBox("No hay información para generar el Reporte", MsgBoxStyle.Information, "Reporte Evaluación")
                Exit Sub
            End If
            ' The template is taken from the application folder. Reports.GetExcelApplication opens
            ' it, and only its first workbook and first sheet are used.
            excelPath = gsAppPath & "rptCapturaEvaluacion.xls"

            If Thread.CurrentThread.CurrentCulture.LCID = New CultureInfo("en-US").LCID Then
                Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("en-US")
            End If
            ' Sets the culture to en-US whatever it was before. As a result, CDate below parses
            ' sFechaAplicacion as an en-US date, and the "/" in "dd/MM/yyyy" prints as a slash.
            Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
            xlApp = Reports.GetExcelApplication(excelPath)
            Dim xlWorkBook As Microsoft.Office.Interop.Excel.Workbook = CType(xlApp.Workbooks.Item(1), Microsoft.Office.Interop.Excel.Workbook)
            Dim xlapplication As Microsoft.Office.Interop.Excel.Worksheet = xlWorkBook.Worksheets.Item(1)
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            iTipoEvaluacion = cmbTipoEvaluacion.SelectedValue
            Dim objDtoCarga As CargaCapturaEvaluacionDto = New CargaCapturaEvaluacionDto

            Dim sConsecutivo As String = ""
            ' Header values and the precomputed-values request come from the first row only; the
            ' rows are expected to share the same exam and sequence number.
            objDtoCarga.iConsecutivo = listdto(0).iConsecutivo
            objDtoCarga.sCveExamen = listdto(0).sCveExamen

            objDtoCarga.sCURPNino = txtCurp.Text
            objDtoCarga.iCveTipoEvaluacion = iTipoEvaluacion

            ' Runs before the area loop, which reads listValores for the per-area percentages.
            Call CargaValoresCalculados(objDtoCarga)
            xlapplication.Cells(6, 2) = "Nombre del niño(a): " & txtNombreCompleto.Text
            xlapplication.Cells(6, 4) = "Edad: " & listdto(0).sEdad
            ' dFechaNacimiento is read through .Value, so a row without a birth date raises an
            ' exception here and goes to the Catch block.
            xlapplication.Cells(8, 2) = "Fecha de Nacimiento: " & listdto(0).dFechaNacimiento.Value.ToString("dd/MM/yyyy")
            xlapplication.Cells(8, 4) = "Guardería No.: " & gsCveEsquema & "-" & gsCveNumeroUnidad
            ' The room-entry date goes to cell D7 for type 1 and to cell H6 for every other type.
            ' Without room data, only the label is written.
            If Not objSalaDto Is Nothing Then
                If iTipoEvaluacion = 1 Then
                    xlapplication.Cells(7, 4) = "Fecha de ingreso a la Sala: " & objSalaDto.dFechaRegistro.ToString("dd/MM/yyyy")
                Else
                    xlapplication.Cells(6, 8) = "Fecha de ingreso a la Sala: " & objSalaDto.dFechaRegistro.ToString("dd/MM/yyyy")
                End If
            Else
                If iTipoEvaluacion = 1 Then
                    xlapplication.Cells(7, 4) = "Fecha de ingreso a la Sala: "
                Else
                    xlapplication.Cells(6, 8) = "Fecha de ingreso a la Sala: "
                End If

            End If


            ' Each evaluation type puts its application date in its own header row: 1 in row 12, 2
            ' in row 13, 3 and 6 in row 14, and 4 in row 15. Type 6 also writes "por Madurez" in
            ' cell F23.
            If (iTipoEvaluacion = 1) Then
                xlapplication.Cells(12, 2) = "Inicial: " & (CDate(listdto(0).sFechaAplicacion).ToString("dd/MM/yyyy"))
            End If

            If (iTipoEvaluacion = 2) Then
                xlapplication.Cells(13, 2) = "Intermedia: " & (CDate(listdto(0).sFechaAplicacion).ToString("dd/MM/yyyy"))
            End If

            If (iTipoEvaluacion = 3) Then
                xlapplication.Cells(14, 2) = "Para cambio de sala/grupo: " & (CDate(listdto(0).sFechaAplicacion).ToString("dd/MM/yyyy"))
            End If

            If (iTipoEvaluacion = 4) Then
                xlapplication.Cells(15, 2) = "Revaloración: " & (CDate(listdto(0).sFechaAplicacion).ToString("dd/MM/yyyy"))
            End If

            If (iTipoEvaluacion = 6) Then
                xlapplication.Cells(14, 2) = "Final: " & (CDate(listdto(0).sFechaAplicacion).ToString("dd/MM/yyyy"))
                xlapplication.Cells(23, 6) = "por Madurez"
            End If
            ' Cell C18 shows the age range, and two ranges are relabelled to show their
            ' overlapping month.
            xlapplication.Cells(18, 3) = (listdto(0).sConcatenado).Trim
            If (listdto(0).sConcatenado).Trim = "De 25 a 30 meses" Then xlapplication.Cells(18, 3) = "De 25 a 30 ó 31 meses"
            If (listdto(0).sConcatenado).Trim = "De 31 a 36 meses" Then xlapplication.Cells(18, 3) = "De 31 ó 32 a 36 meses"
            ' Some age ranges add text to the column F header in rows 19 to 22. The 43 to 48 month
            ' range replaces that block with "Evaluación Final".
            Select Case (listdto(0).sConcatenado).Trim
                Case "De 7 a 12 meses"
                    xlapplication.Cells(22, 6) = "o Intermedia B"
                Case "De 19 a 24 meses"
                    xlapplication.Cells(22, 6) = "o Intermedia B"
                Case "De 31 a 36 meses"
                    xlapplication.Cells(22, 6) = "o Intermedia B"
                Case "De 37 a 42 meses"
                    xlapplication.Cells(22, 6) = "o Intermedia B"
                Case "De 37 a 42 meses"
                    xlapplication.Cells(22, 6) = "o Intermedia B"
                Case "De 43 a 48 meses"
                    xlapplication.Cells(19, 6) = ""
                    xlapplication.Cells(20, 6) = "Evaluación"
                    xlapplication.Cells(21, 6) = "Final"
                    xlapplication.Cells(22, 6) = ""
            End Select

            Dim sDsArea As String = ""

            Dim i As Integer = 0
            ' Data starts at row 25. iFila also moves down one row for each "Resultados" row
            ' inserted, so a data row is iFila + i.
            Dim iFila As Integer = 25
            Dim iColumnaRespuesta = 26
            Dim sColumnaRespuesta As String
            Dim iFilaResultado As Integer = 0
            Dim iFilaRespuesta As Integer = 0
            ' The response column number (used with Cells) and its letter (used with Range) must
            ' name the same column: D for initial, E for intermediate, F for room change and
            ' final, G for reassessment.
            Select Case iTipoEvaluacion
                Case TipoEvaluacionEnum.EvaluacionInicial
                    iColumnaRespuesta = 4
                    sColumnaRespuesta = "D"
                Case TipoEvaluacionEnum.EvaluacionIntermedia
                    iColumnaRespuesta = 5
                    sColumnaRespuesta = "E"
                Case TipoEvaluacionEnum.CambioSalagrupo, TipoEvaluacionEnum.EvaluacionFinal
                    iColumnaRespuesta = 6
                    sColumnaRespuesta = "F"
                Case TipoEvaluacionEnum.Revaloracion
                    iColumnaRespuesta = 7
                    sColumnaRespuesta = "G"

            End Select
            ' Both trackers start at the first area, so the first row never counts as an area
            ' change.
            Dim sAreaAnterior As String = (listdto(0).sDsArea).Trim
            Dim sAreaActual As String = (listdto(0).sDsArea).Trim


            ' The loop runs one step past the last row, and that step uses the area "Fin". The
            ' change it triggers closes the last area and writes its "Resultados" row.
            For i = 0 To listdto.Count
                If i < listdto.Count Then
                    sDsArea = listdto(i).sDsArea
                Else
                    sDsArea = "Fin"
                End If
                ' After this swap, sAreaActual is the area of the previous row and sAreaAnterior
                ' is the area of the current row.
                sAreaActual = sAreaAnterior
                sAreaAnterior = sDsArea
                ' On an area change, the column B cells from the area's first row down to its last
                ' data row are merged, centred and rotated 90 degrees, and the area name is
                ' written in them.
                If sAreaAnterior <> sAreaActual Then
                    xlapplication.Range("B" & (iFila + iFilaResultado).ToString, "B" & (iFila + iFilaRespuesta).ToString).HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                    xlapplication.Range("B" & (iFila + iFilaResultado).ToString, "B" & (iFila + iFilaRespuesta).ToString).VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                    xlapplication.Range("B" & (iFila + iFilaResultado).ToString, "B" & (iFila + iFilaRespuesta).ToString).ReadingOrder = Microsoft.Office.Interop.Excel.Constants.xlContext
                    xlapplication.Range("B" & (iFila + iFilaResultado).ToString, "B" & (iFila + iFilaRespuesta).ToString).Orientation = 90
                    xlapplication.Range("B" & (iFila + iFilaResultado).ToString, "B" & (iFila + iFilaRespuesta).ToString).MergeCells = True
                    xlapplication.Cells(iFila + iFilaResultado, 2) = sAreaActual

                    ' Worked example, with area A having two rows and area B one. Rows 25 and 26
                    ' hold A's answers. At i=2, A is labelled in the merged cells B25:B26 and row
                    ' 27 becomes A's "Resultados". iFila becomes 26, so B's answer goes to row 28.
                    ' At the "Fin" step, B is labelled at B28 and its "Resultados" row is row 29.
                    iFilaResultado = i

                    xlapplication.Range("B" & (iFila + iFilaResultado).ToString, "C" & (iFila + iFilaResultado).ToString).HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlRight
                    xlapplication.Range("B" & (iFila + iFilaResultado).ToString, "C" & (iFila + iFilaResultado).ToString).VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                    xlapplication.Range("B" & (iFila + iFilaResultado).ToString, "C" & (iFila + iFilaResultado).ToString).ReadingOrder = Microsoft.Office.Interop.Excel.Constants.xlContext
                    xlapplication.Range("B" & (iFila + iFilaResultado).ToString, "C" & (iFila + iFilaResultado).ToString).MergeCells = True
                    xlapplication.Cells(iFila + iFilaResultado, 2) = "Resultados"
                    ' Shades the whole "Resultados" row from B to H using palette index 15.
                    xlapplication.Range("B" & (iFila + iFilaResultado).ToString, "H" & (iFila + iFilaResultado).ToString).Interior.ColorIndex = 15
                    ' Every entry in listValores whose area matches the area just closed writes
                    ' its percentage in the response column of the "Resultados" row. If several
                    ' entries match, the last one written stays.
                    For k As Integer = 0 To (listValores.Count - 1)
                        xlRange = xlapplication.Range("M" & (iFila).ToString, Reflection.Missing.Value)
                        sConsecutivo = xlRange.Value(Reflection.Missing.Value)
                        sConsecutivo = listValores(k).fPorcentaje
                        If sAreaActual = listValores(k).sDsArea Then
                            ' A percentage below 75 is highlighted with fill palette index 3 and
                            ' font palette index 2.
                            If listValores(k).fPorcentaje < 75 Then
                                xlapplication.Cells(iFila + i, iColumnaRespuesta) = sConsecutivo
                                xlapplication.Range(sColumnaRespuesta & (iFila + i).ToString, sColumnaRespuesta & (iFila + i).ToString).Interior.ColorIndex = 3
                                xlapplication.Range(sColumnaRespuesta & (iFila + i).ToString, sColumnaRespuesta & (iFila + i).ToString).Font.ColorIndex = 2
                            Else
                                xlapplication.Cells(iFila + i, iColumnaRespuesta) = sConsecutivo
                            End If
                        End If
                    Next
                    ' Moves every later row down by one so the next answer lands below the
                    ' "Resultados" row.
                    iFila = iFila + 1

                    ' This branch is skipped on the "Fin" step, which has no answer row to write.
                    If i < listdto.Count Then
                        xlRange = xlapplication.Range("C" & (iFila + i).ToString, Reflection.Missing.Value)
                        sConsecutivo = xlRange.Value(Reflection.Missing.Value)
                        sConsecutivo = listdto(i).sDsPregunta.Trim
                        xlapplication.Cells(iFila + i, 3) = sConsecutivo

                        xlRange = xlapplication.Range("D" & (iFila + i).ToString, Reflection.Missing.Value)
                        sConsecutivo = xlRange.Value(Reflection.Missing.Value)
                        sConsecutivo = listdto(i).sCveRespuesta.Trim
                        ' Answer codes are written as letters in the response column: "001"
                        ' becomes S, "002" becomes A and "003" becomes N, each with its own fill
                        ' and font palette index. Any other code leaves the cell empty.
                        If sConsecutivo = "001" Then
                            sConsecutivo = "S"
                            xlapplication.Cells(iFila + i, iColumnaRespuesta) = sConsecutivo
                            xlapplication.Range(sColumnaRespuesta & (iFila + i).ToString, sColumnaRespuesta & (iFila + i).ToString).Interior.ColorIndex = 50
                            xlapplication.Range(sColumnaRespuesta & (iFila + i).ToString, sColumnaRespuesta & (iFila + i).ToString).Font.ColorIndex = 2
                        End If
                        If sConsecutivo = "002" Then
                            sConsecutivo = "A"
                            xlapplication.Cells(iFila + i, iColumnaRespuesta) = sConsecutivo
                            xlapplication.Range(sColumnaRespuesta & (iFila + i).ToString, sColumnaRespuesta & (iFila + i).ToString).Interior.ColorIndex = 6
                            xlapplication.Range(sColumnaRespuesta & (iFila + i).ToString, sColumnaRespuesta & (iFila + i).ToString).Font.ColorIndex = 0
                        End If
                        If sConsecutivo = "003" Then
                            sConsecutivo = "N"
                            xlapplication.Cells(iFila + i, iColumnaRespuesta) = sConsecutivo
                            xlapplication.Range(sColumnaRespuesta & (iFila + i).ToString, sColumnaRespuesta & (iFila + i).ToString).Interior.ColorIndex = 3
                            xlapplication.Range(sColumnaRespuesta & (iFila + i).ToString, sColumnaRespuesta & (iFila + i).ToString).Font.ColorIndex = 2
                        End If

                        xlRange = xlapplication.Range("E" & (iFila).ToString, Reflection.Missing.Value)
                        sConsecutivo = xlRange.Value(Reflection.Missing.Value)
                        ' The trimmed observation is written in column H of the answer row.
                        sConsecutivo = IIf(IsDBNull(listdto(i).sObservacion.Trim), "", listdto(i).sObservacion.Trim)
                        xlapplication.Cells(iFila + i, 8) = sConsecutivo
                    End If
                ElseIf sAreaAnterior = sAreaActual Then
                    ' When the row is in the same area as the previous one, only the question,
                    ' answer letter and observation are written, in the row iFila + i.
                    xlRange = xlapplication.Range("C" & (iFila + i).ToString, Reflection.Missing.Value)
                    sConsecutivo = xlRange.Value(Reflection.Missing.Value)
                    sConsecutivo = listdto(i).sDsPregunta.Trim
                    xlapplication.Cells(iFila + i, 3) = sConsecutivo

                    xlRange = xlapplication.Range("D" & (iFila + i).ToString, Reflection.Missing.Value)
                    sConsecutivo = xlRange.Value(Reflection.Missing.Value)
                    sConsecutivo = listdto(i).sCveRespuesta.Trim
                    If sConsecutivo = "001" Then
                        sConsecutivo = "S"
                        xlapplication.Cells(iFila + i, iColumnaRespuesta) = sConsecutivo
                        xlapplication.Range(sColumnaRespuesta & (iFila + i).ToString, sColumnaRespuesta & (iFila + i).ToString).Interior.ColorIndex = 50
                        xlapplication.Range(sColumnaRespuesta & (iFila + i).ToString, sColumnaRespuesta & (iFila + i).ToString).Font.ColorIndex = 2
                    End If
                    If sConsecutivo = "002" Then
                        sConsecutivo = "A"
                        xlapplication.Cells(iFila + i, iColumnaRespuesta) = sConsecutivo
                        xlapplication.Range(sColumnaRespuesta & (iFila + i).ToString, sColumnaRespuesta & (iFila + i).ToString).Interior.ColorIndex = 6
                        xlapplication.Range(sColumnaRespuesta & (iFila + i).ToString, sColumnaRespuesta & (iFila + i).ToString).Font.ColorIndex = 0
                    End If
                    If sConsecutivo = "003" Then
                        sConsecutivo = "N"
                        xlapplication.Cells(iFila + i, iColumnaRespuesta) = sConsecutivo
                        xlapplication.Range(sColumnaRespuesta & (iFila + i).ToString, sColumnaRespuesta & (iFila + i).ToString).Interior.ColorIndex = 3
                        xlapplication.Range(sColumnaRespuesta & (iFila + i).ToString, sColumnaRespuesta & (iFila + i).ToString).Font.ColorIndex = 2
                    End If

                    xlRange = xlapplication.Range("E" & (iFila).ToString, Reflection.Missing.Value)
                    sConsecutivo = xlRange.Value(Reflection.Missing.Value)
                    sConsecutivo = IIf(IsDBNull(listdto(i).sObservacion.Trim), "", listdto(i).sObservacion.Trim)
                    xlapplication.Cells(iFila + i, 8) = sConsecutivo

                End If
                ' Records the last index processed, which after the loop sets where the unused
                ' template rows begin.
                iFilaRespuesta = i
            Next

            ' Deletes the template rows from the first row after the report through row 64. In the
            ' example above this deletes rows 30 to 64.
            xlapplication.Rows(CStr(iFila + iFilaRespuesta & ":64")).Delete
            ' Draws borders 1, 2 and 4 (left, right and bottom edges) on the block from B25 to the
            ' last written row.
            xlapplication.Range("B25", "H" & (iFila + iFilaRespuesta - 1).ToString).Borders(1).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            xlapplication.Range("B25", "H" & (iFila + iFilaRespuesta - 1).ToString).Borders(2).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            xlapplication.Range("B25", "H" & (iFila + iFilaRespuesta - 1).ToString).Borders(4).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            ' For exam "001", the signature line is placed in H12, header rows 13 and 14 are
            ' removed, and columns E to G are deleted, so only response column D remains.
            If listdto(0).sCveExamen = "001" Then
                xlapplication.Cells(12, 8) = "_______________________________________"
                xlapplication.Rows("13:14").Delete
                xlapplication.Cells(13, 2) = ""
                xlapplication.Range("E:G").Delete(Reflection.Missing.Value)
            End If
            ' For the 43 to 48 month range, column G (the reassessment response column) is
            ' deleted.
            If listdto(0).sConcatenado.Trim = "De 43 a 48 meses" Then
                xlapplication.Range("G:G").Delete(Reflection.Missing.Value)
            End If
            ' Excel is shown with the workbook still open and unsaved. The references are only set
            ' to Nothing, and the user closes Excel.
            xlapplication.Application.Visible = True
            xlapplication = Nothing
            xlWorkBook = Nothing
            xlApp = Nothing
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        Catch ex As Exception
            ' On failure an Excel instance that was already started is closed with alerts off, so
            ' the user sees no save prompt. The full exception text is then shown.
            If xlApp IsNot Nothing Then
                xlApp.DisplayAlerts = False
                xlApp.Quit()
            End If
            MsgBox("Error al generar el reporte: " & ex.ToString, MsgBoxStyle.Critical, "Error")
        Finally
            ' Restores the culture saved on entry, whether the method returned early, succeeded or
            ' failed.
            Thread.CurrentThread.CurrentCulture = sCultureInvariante
        End Try


    End Sub


End Class
