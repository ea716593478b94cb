' Fills an OpenOffice spreadsheet template with a child's earlier evaluation answers, grouped by
' development area. The single method passes the form's CURP, room and evaluation type to the
' evaluation command, and stops on any error or on empty results. It then writes the header data,
' one row per question and one results row per area with its percentage. Finally it trims the
' unused template rows and draws borders. Layout depends on rptCapturaEvaluacion.xls and on UNO
' commands dispatched to the current selection, so each GoToCell must come before the command it
' targets. Text comparison mode makes the area-change test and the response-code checks
' case-insensitive.
Option Compare Text

Partial Public Class frmReporteEvaluacion
    Inherits AbstractForm


    ''' <summary>
    ''' The thread culture is switched to en-US while this runs, so CDate parsing and the conversion
    ''' of percentages to text follow en-US rules. The Finally block restores the saved culture and
    ''' disconnects from OpenOffice on every exit, including the early Exit Sub paths taken before
    ''' any document is opened.
    ''' </summary>
    Private Sub GeneraReporteEvaluacionesAnteriores_OO()
        Dim CultureAnt As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim xoDocument As Object
        Dim xoSheet As Object
        Try
            Dim cargatEvDesarrollo As New BELDETOR.Dto.EvDesarrollo.CargaCapturaEvaluacionDto
            Dim cargaReporteEvaluacion As List(Of BELDETOR.Dto.EvDesarrollo.ReporteCapturaEvaluacionDto) = New List(Of BELDETOR.Dto.EvDesarrollo.ReporteCapturaEvaluacionDto)
            Dim SalaNinoDTO As New BELDETOR.Dto.SalaNinoDto
            Dim RespCalc As String

            cargatEvDesarrollo.sCURPNino = txtCurp.Text
            cargatEvDesarrollo.sCveNumeroSala = cmbSala.SelectedValue
            cargatEvDesarrollo.iCveTipoEvaluacion = cmbTipoEvaluacion.SelectedValue

            'REPORTE
            Dim DesaCmd As New BELDETOR.Command.EvDesarrollo.EvDReporteEvaluacionesAntCmd(cargatEvDesarrollo)
            ' dc is a class-level collection, and any entry at all ends the report. Fatal entries
            ' go to the error form sorted by severity, and the rest go to the validation form.
            dc = DesaCmd.Execute

            If dc.Count > 0 Then
                If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) = True Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Reporte Evaluación ", "- Reporte Evaluaciones Anteriores :", dc)
                    Exit Sub
                Else
                    RedirectToValidationForm("Reporte Evaluación ", "- Reporte Evaluaciones Anteriores :", dc)
                    Exit Sub
                End If
            End If

            ' The loop below starts a new area block each time sDsArea differs from the previous
            ' row, so rows of one area must be adjacent or that area is split into several blocks.
            cargaReporteEvaluacion = DesaCmd.GetResultReporteEvaluacionesAnt
            SalaNinoDTO = DesaCmd.GetResultSalaNino

            ' Guards the cargaReporteEvaluacion(0) reads below, which would fail on an empty list.
            If cargaReporteEvaluacion.Count = 0 Then
                MsgBox("No hay información para generar el Reporte", MsgBoxStyle.Information, "Reporte Evaluación")
                Exit Sub
            End If

            If System.Threading.Thread.CurrentThread.CurrentCulture.LCID = New System.Globalization.CultureInfo("en-US").LCID Then
                System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
            End If
            ' Sets en-US unconditionally, whatever the check above decided; CultureAnt is put back
            ' in Finally.
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
            Cursor.Current = Cursors.WaitCursor


            ' The file name is appended directly to gsAppPath, so that path must already end with
            ' a separator.
            Dim xsFile As String = BELDETOR.Framework.Util.Constants.gsAppPath & "rptCapturaEvaluacion.xls"
            xoDocument = OOoTools.OpenDocumentOpenOffice(xsFile)

            'Seleccionamos la primera hoja y la asignamos a una variable.
            xoSheet = xoDocument.Sheets.getByIndex(0)

            '---------------DATOS GENERALES----------------------
            iTipoEvaluacion = cmbTipoEvaluacion.SelectedValue
            '--------------------------------------------------

            Dim cargaReporteEvaluacionDto As New BELDETOR.Dto.EvDesarrollo.CargaCapturaEvaluacionDto
            cargaReporteEvaluacionDto.iConsecutivo = cargaReporteEvaluacion(0).iConsecutivo
            cargaReporteEvaluacionDto.sCveExamen = cargaReporteEvaluacion(0).sCveExamen
            cargaReporteEvaluacionDto.sCURPNino = txtCurp.Text
            cargaReporteEvaluacionDto.iCveTipoEvaluacion = iTipoEvaluacion

            ' Called with the first row's consecutive and exam key; listValores, read in the
            ' area-results step below, is not assigned anywhere in this method.
            CargaValoresCalculados(cargaReporteEvaluacionDto)

            ' getCellByPosition takes a zero-based column and then a row, so (1, 5) is cell B6.
            xoSheet.getCellByPosition(1, 5).String = "Nombre del niño(a): " & txtNombreCompleto.Text
            xoSheet.getCellByPosition(3, 5).String = "Edad: " & cargaReporteEvaluacion(0).sEdad

            ' dFechaNacimiento is read through .Value, so the first row must carry a birth date.
            xoSheet.getCellByPosition(1, 7).String = "Fecha de Nacimiento: " & cargaReporteEvaluacion(0).dFechaNacimiento.Value.ToString("dd/MM/yyyy")
            If Not SalaNinoDTO Is Nothing Then
                xoSheet.getCellByPosition(3, 7).String = "Fecha de ingreso a la Sala: " & SalaNinoDTO.dFechaRegistro.ToString("dd/MM/yyyy")
            Else
                xoSheet.getCellByPosition(3, 7).String = "Fecha de ingreso a la Sala: "
            End If

            'DATOS GENERALES

            If iTipoEvaluacion = 1 Then
                ' Each evaluation type writes its application date on its own row, B12 to B15;
                ' type 6 shares the Final row and also labels F23.
                xoSheet.getCellByPosition(1, 11).String = "Inicial: " & CDate(cargaReporteEvaluacion(0).sFechaAplicacion).ToString("dd/MM/yyyy")
            End If
            If iTipoEvaluacion = 2 Then
                xoSheet.getCellByPosition(1, 12).String = "Intermedia: " & CDate(cargaReporteEvaluacion(0).sFechaAplicacion).ToString("dd/MM/yyyy")
            End If
            If iTipoEvaluacion = 3 Then
                xoSheet.getCellByPosition(1, 13).String = "Final: " & CDate(cargaReporteEvaluacion(0).sFechaAplicacion).ToString("dd/MM/yyyy")
            End If
            If iTipoEvaluacion = 4 Then
                xoSheet.getCellByPosition(1, 14).String = "Revaloración: " & CDate(cargaReporteEvaluacion(0).sFechaAplicacion).ToString("dd/MM/yyyy")
            End If
            If iTipoEvaluacion = 6 Then
                xoSheet.getCellByPosition(5, 22).String = "por Madurez"
                xoSheet.getCellByPosition(1, 13).String = "Final: " & CDate(cargaReporteEvaluacion(0).sFechaAplicacion).ToString("dd/MM/yyyy")
            End If

            xoSheet.getCellByPosition(2, 17).String = cargaReporteEvaluacion(0).sConcatenado.Trim

            RespCalc = ""
            Dim consecutivo As Integer = 0
            ' consecutivo1 is the zero-based row of the first question, and consecutivo2 is the
            ' same row in one-based A1 notation for dispatch ranges. Both grow by one per closed
            ' area, so later rows move down past each results row.
            Dim consecutivo1 As Integer = 24
            Dim consecutivo2 As Integer = 25
            Dim consecutivo3 As Integer
            Dim Columna1, Columna2 As String
            ' suma holds the item index where the current area block starts, and suma2 holds the
            ' index of the last item processed.
            Dim suma As Integer = 0, suma2 As Integer = 0

            ' Picks the answer column by evaluation type: 1 gives D, 2 gives E, 3 and 6 give F, 4
            ' gives G; any other type leaves consecutivo3 at 0, column A.
            Select Case iTipoEvaluacion
                Case 1
                    consecutivo3 = 3
                Case 2
                    consecutivo3 = 4
                Case 3, 6
                    consecutivo3 = 5
                Case 4
                    consecutivo3 = 6
            End Select


            ' A one-element argument array reused for every dispatch; an empty PropertyValue is
            ' passed for ToggleMergeCells.
            Dim oServiceManager(0) As Object

            ' Both start as the first area, so item 0 never looks like an area change.
            Columna1 = cargaReporteEvaluacion(0).sDsArea.Trim
            Columna2 = cargaReporteEvaluacion(0).sDsArea.Trim

            ' Runs one step past the last item, and that extra step uses the sentinel "Fin" to
            ' close the final area block.
            For consecutivo = 0 To cargaReporteEvaluacion.Count

                If consecutivo < cargaReporteEvaluacion.Count Then
                    RespCalc = cargaReporteEvaluacion(consecutivo).sDsArea
                Else
                    RespCalc = "Fin"
                End If

                Columna2 = Columna1
                Columna1 = RespCalc

                ' Trace with areas A, A, B: items 0 and 1 go to zero-based rows 24 and 25. At item
                ' 2 the range B25:B26 is merged and labelled A, Resultados goes on row 26, and
                ' item 2 lands on row 27 because consecutivo1 became 25. At the Fin step B28 is
                ' labelled B and Resultados goes on row 28.
                If Columna1 <> Columna2 Then
                    oServiceManager(0) = OOoTools.MakePropertyValue("ToPoint", "$B$" & (consecutivo2 + suma).ToString & ":$B$" & (consecutivo2 + suma2).ToString)
                    OOoTools.execDispatch(".uno:GoToCell", oServiceManager)
                    oServiceManager(0) = OOoTools.MakePropertyValue("", "")
                    OOoTools.execDispatch(".uno:ToggleMergeCells", oServiceManager)
                    xoSheet.getCellByPosition(1, consecutivo1 + suma).String = Columna2
                    ' HoriJustify 2 and VertJustify 2 centre the area label, and Orientation 2
                    ' turns it bottom-to-top, per the UNO cell enums.
                    xoSheet.getCellByPosition(1, consecutivo1 + suma).HoriJustify = 2
                    xoSheet.getCellByPosition(1, consecutivo1 + suma).VertJustify = 2
                    xoSheet.getCellByPosition(1, consecutivo1 + suma).Orientation = 2


                    ' The results row takes the index of the next block's first item, and the
                    ' consecutivo1 increment below then moves that item one row down.
                    suma = consecutivo
                    oServiceManager(0) = OOoTools.MakePropertyValue("ToPoint", "$B$" & (consecutivo2 + suma).ToString & ":$C$" & (consecutivo2 + suma).ToString)
                    OOoTools.execDispatch(".uno:GoToCell", oServiceManager)
                    oServiceManager(0) = OOoTools.MakePropertyValue("", "")
                    OOoTools.execDispatch(".uno:ToggleMergeCells", oServiceManager)
                    xoSheet.getCellByPosition(1, consecutivo1 + suma).String = "Resultados"
                    ' HoriJustify 3 right-aligns the label, and Orientation 0 keeps it horizontal.
                    xoSheet.getCellByPosition(1, consecutivo1 + suma).HoriJustify = 3
                    xoSheet.getCellByPosition(1, consecutivo1 + suma).VertJustify = 2
                    xoSheet.getCellByPosition(1, consecutivo1 + suma).Orientation = 0
                    xoSheet.getCellByPosition(1, consecutivo1 + suma).CellBackColor = RGB(191, 191, 191)

                    ' Shades columns D to H of the results row gray; the GoToCell dispatch repeats
                    ' the same D:H selection on each pass.
                    For i As Integer = 3 To 7
                        oServiceManager(0) = OOoTools.MakePropertyValue("ToPoint", "$D$" & (consecutivo2 + suma).ToString & ":$H$" & (consecutivo2 + suma).ToString)
                        OOoTools.execDispatch(".uno:GoToCell", oServiceManager)
                        xoSheet.getCellByPosition(i, consecutivo1 + suma).CellBackColor = RGB(191, 191, 191)
                    Next

                    ' Writes the closed area's percentage into the answer column when listValores
                    ' has an entry with the same area text; values below 75 are shown white on
                    ' blue.
                    For x As Integer = 0 To listValores.Count - 1
                        If Columna2 = listValores(x).sDsArea Then
                            If listValores(x).fPorcentaje < 75 Then
                                xoSheet.getCellByPosition(consecutivo3, consecutivo1 + suma).String = listValores(x).fPorcentaje
                                xoSheet.getCellByPosition(consecutivo3, consecutivo1 + suma).CellBackColor = RGB(0, 0, 255)
                                xoSheet.getCellByPosition(consecutivo3, consecutivo1 + suma).CharColor = RGB(255, 255, 255)
                            Else
                                xoSheet.getCellByPosition(consecutivo3, consecutivo1 + suma).String = listValores(x).fPorcentaje
                            End If
                        End If
                    Next

                    ' Shifts all later rows down one, so the next questions start below the
                    ' results row.
                    consecutivo1 = consecutivo1 + 1
                    consecutivo2 = consecutivo2 + 1

                    ' On the Fin step there is no item left, so only the results row is produced.
                    If consecutivo < cargaReporteEvaluacion.Count Then

                        xoSheet.getCellByPosition(2, consecutivo1 + consecutivo).String = cargaReporteEvaluacion(consecutivo).sDsPregunta.Trim

                        ' Response codes map to S (001, green), A (002, cyan) and N (003, blue
                        ' with white text). Any other code leaves the answer cell empty, while the
                        ' question and observation are still written.
                        If cargaReporteEvaluacion(consecutivo).sCveRespuesta.Trim = "001" Then
                            xoSheet.getCellByPosition(consecutivo3, consecutivo1 + consecutivo).String = "S"
                            xoSheet.getCellByPosition(consecutivo3, consecutivo1 + consecutivo).CellBackColor = RGB(101, 152, 70)
                            xoSheet.getCellByPosition(consecutivo3, consecutivo1 + consecutivo).CharColor = RGB(255, 255, 255)
                        End If

                        If cargaReporteEvaluacion(consecutivo).sCveRespuesta.Trim = "002" Then
                            xoSheet.getCellByPosition(consecutivo3, consecutivo1 + consecutivo).String = "A"
                            xoSheet.getCellByPosition(consecutivo3, consecutivo1 + consecutivo).CellBackColor = RGB(41, 251, 255)
                        End If

                        If cargaReporteEvaluacion(consecutivo).sCveRespuesta.Trim = "003" Then
                            xoSheet.getCellByPosition(consecutivo3, consecutivo1 + consecutivo).String = "N"
                            xoSheet.getCellByPosition(consecutivo3, consecutivo1 + consecutivo).CellBackColor = RGB(0, 0, 255)
                            xoSheet.getCellByPosition(consecutivo3, consecutivo1 + consecutivo).CharColor = RGB(255, 255, 255)
                        End If

                        ' Observations go in column H.
                        xoSheet.getCellByPosition(7, consecutivo1 + consecutivo).String = cargaReporteEvaluacion(consecutivo).sObservacion.Trim

                    End If

                ElseIf Columna1 = Columna2 Then

                    ' Same row arithmetic as after an area change: the item index plus the number
                    ' of results rows inserted so far.
                    xoSheet.getCellByPosition(2, consecutivo1 + consecutivo).String = cargaReporteEvaluacion(consecutivo).sDsPregunta.Trim

                    If cargaReporteEvaluacion(consecutivo).sCveRespuesta.Trim = "001" Then
                        xoSheet.getCellByPosition(consecutivo3, consecutivo1 + consecutivo).String = "S"
                        xoSheet.getCellByPosition(consecutivo3, consecutivo1 + consecutivo).CellBackColor = RGB(101, 152, 70)
                        xoSheet.getCellByPosition(consecutivo3, consecutivo1 + consecutivo).CharColor = RGB(255, 255, 255)
                    End If

                    If cargaReporteEvaluacion(consecutivo).sCveRespuesta.Trim = "002" Then
                        xoSheet.getCellByPosition(consecutivo3, consecutivo1 + consecutivo).String = "A"
                        xoSheet.getCellByPosition(consecutivo3, consecutivo1 + consecutivo).CellBackColor = RGB(41, 251, 255)
                    End If

                    If cargaReporteEvaluacion(consecutivo).sCveRespuesta.Trim = "003" Then
                        xoSheet.getCellByPosition(consecutivo3, consecutivo1 + consecutivo).String = "N"
                        xoSheet.getCellByPosition(consecutivo3, consecutivo1 + consecutivo).CellBackColor = RGB(0, 0, 255)
                        xoSheet.getCellByPosition(consecutivo3, consecutivo1 + consecutivo).CharColor = RGB(255, 255, 255)
                    End If

                    xoSheet.getCellByPosition(7, consecutivo1 + consecutivo).String = cargaReporteEvaluacion(consecutivo).sObservacion.Trim

                End If

                ' After the loop suma2 equals the item count, because the Fin step sets it.
                suma2 = consecutivo

            Next

            Dim oServiceManager2(0) As Object
            Dim dispatchargs2(12) As Object

            ' Deletes unused template rows from just below the last results row through zero-based
            ' row 63. In the A, A, B trace that starts at 26 + 3 = 29 and removes 35 rows.
            xoSheet.Rows.removeByIndex(consecutivo1 + suma2, 64 - (consecutivo1 + suma2))

            dispatchargs2 = OOoTools.SetBorder()
            ' The border range runs from B24 to the last results row in A1 form, which is 27 + 3 -
            ' 1 = 29 in the trace. It must be selected before SetBorderStyle is dispatched.
            oServiceManager2(0) = OOoTools.MakePropertyValue("ToPoint", "$B$24:$H$" & (consecutivo2 + suma2 - 1).ToString)
            OOoTools.execDispatch(".uno:GoToCell", oServiceManager2)

            OOoTools.execDispatch(".uno:SetBorderStyle", dispatchargs2)

            ' Exam key 001 gets a reduced header. This runs after the borders are drawn, so the
            ' row and column removals here shift the finished grid.
            If cargaReporteEvaluacion(0).sCveExamen = "001" Then
                xoSheet.getCellByPosition(7, 11).String = "_______________________________________"
                ' Removes zero-based rows 12 and 13, the Intermedia and Final lines written above.
                ' Index 12 then holds the former Revaloración line, which the next statement
                ' blanks.
                xoSheet.Rows.removeByIndex(12, 2)
                '===================================================================================
                'DESPUES DE FUSIONAR LAS CELDAS DE LAS OBSERVACIONES SE MUETRA UN CUADRO DE SELECCION EN ALGUNAS PREGUNTAS
                xoSheet.getCellByPosition(1, 12).String = ""
                ' The first toggle acts on C10:H10 before any columns are deleted; the second
                ' toggle targets the narrowed C10:E10.
                oServiceManager(0) = OOoTools.MakePropertyValue("ToPoint", "$C$10:$H$10")
                OOoTools.execDispatch(".uno:GoToCell", oServiceManager)
                oServiceManager(0) = OOoTools.MakePropertyValue("", "")
                OOoTools.execDispatch(".uno:ToggleMergeCells", oServiceManager)
                ' Removing columns E to G keeps answer column D, and the observation column H
                ' moves to E.
                xoSheet.Columns.removeByIndex(4, 3)
                oServiceManager(0) = OOoTools.MakePropertyValue("ToPoint", "$C$10:$E$10")
                OOoTools.execDispatch(".uno:GoToCell", oServiceManager)
                oServiceManager(0) = OOoTools.MakePropertyValue("", "")
                OOoTools.execDispatch(".uno:ToggleMergeCells", oServiceManager)
                '====================================================================================
            End If


        Catch ex As Exception
            ' Wraps any failure in a new Exception that carries only the prefixed message; Finally
            ' still restores the culture and disconnects.
            Throw New Exception("Error al generar el Reporte de la Evaluación en OpenOffice, Descripción del Error: " _
                                & ex.Message)
        Finally
            System.Threading.Thread.CurrentThread.CurrentCulture = CultureAnt
            xoSheet = Nothing
            xoDocument = Nothing
            ' Called with False on every exit; the document is neither saved nor closed in this
            ' method.
            OOoTools.DisconnectOpenOffice(False)
            Cursor.Current = Cursors.Default
        End Try

    End Sub

End Class
