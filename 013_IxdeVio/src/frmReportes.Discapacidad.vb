' Builds the monthly report of children with disabilities for the current unit and writes it into
' a text-document template opened through OpenOffice. It runs a population-control command with
' keys taken from global constants and the month taken from the form's date picker. If the command
' returns errors, it routes them to the error form or the validation form. If the result is empty,
' it shows a message. Otherwise the template's first table gets the header values, the second gets
' a bold row for each disability group followed by one row for each disability with 44 counts, and
' the third gets a totals row. The function returns True only when all three tables are filled,
' and the OpenOffice connection is closed on every exit path.
Option Compare Text

Imports BELDETOR.Command.ControlPoblacion
Imports BELDETOR.Framework.Exceptions

Partial Public Class frmReportes
    Inherits AbstractForm

    'Funcion que escribe el reporte de discapacitados en la plantilla de Open Office
    Private Function ReporteNinosDiscap_OO() As Boolean

        Dim ReporteVacio As New ArrayList
        Dim lt As Integer
        Dim filas As Byte
        Dim Grupo As String
        Dim Gpo As String
        Dim colLetra As String
        Dim cursorActual As System.Windows.Forms.Cursor
        Dim worddoc As String
        Dim objTables As Object
        Dim cellCursor2 As Object
        Dim oCellAddress As String

        Dim dt As New System.Data.DataView

        Dim dtoReport As New BELDETOR.Dto.ControlPoblacion.DiscapacidadNinoExtendedDto

        Dim dtoLocClues As New BELDETOR.Dto.LocalidadDto

        Dim dtoDelegaclues As New BELDETOR.Dto.DelegacionDto

        Dim dtoDisc As New BELDETOR.Dto.ControlPoblacion.ReporteNinoDiscapacidadDto

        Dim dtoListDisc As New List(Of BELDETOR.Dto.ControlPoblacion.ReporteNinoDiscapacidadDto)

        Dim dtoListDelega As New List(Of BELDETOR.Dto.DelegacionDto)

        Try

            ' This is the default result, so every early exit and every exception returns False.
            ReporteNinosDiscap_OO = False

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' The delegation, unit and locality keys all come from session constants, so the
            ' report covers the configured unit and not a user choice; only the month comes from
            ' the form.
            dtoReport.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion
            dtoReport.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
            ' The date is converted to a year-month value, and any single quotes are removed
            ' before it is passed to the command.
            dtoReport.sMesConsulta = BELDETOR.Framework.Util.CommonUtils.toYearMonth(dtIni.Value.Date).Replace("'", "")

            dtoLocClues.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion
            dtoLocClues.sCveLocalidad = BELDETOR.Framework.Util.Constants.gsCveLocalidad

            dtoDelegaclues.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion

            ' The command receives the three parameter DTOs; its result getters are read only
            ' after Execute reports no errors.
            Dim Cmd As New CtrlPobGeneraReporteNinoDiscapacidadCmd(dtoReport, dtoLocClues, dtoDelegaclues)

            ' errores is a form-level collection, and any entry at all, fatal or not, stops the
            ' report here.
            errores = Cmd.Execute()
            If errores.Count > 0 Then
                ' Se detectaron errores con el comando
                If ErrorHandler.HasFatalErrors(errores) Then
                    ' Fatal errors are sorted by severity before they are shown on the error form;
                    ' non-fatal ones go to the validation form without sorting.
                    errores.OrderBySeverity()
                    RedirectToErrorForm("Reportes Control de Población", "- Genera Reporte :", errores)
                Else
                    RedirectToValidationForm("Reportes Control de Población", "- Genera Reporte :", errores)
                End If
                ' Leaving here returns False, and the Finally block still disconnects OpenOffice
                ' even though no document was opened.
                Exit Function
            End If

            ' These are the detail rows, one for each disability. The grouping loop only merges
            ' rows whose group keys are consecutive, so the list must arrive ordered by group.
            dtoListDisc = Cmd.GetResultDatosReporteNinosDiscap

            ' dtoLocClues is replaced by the command's result, which carries the locality
            ' description written into cell B2.
            dtoLocClues = Cmd.GetDescripcionLocalidad()

            ' Only the first delegation in this list is used, for cell D2; an empty list makes
            ' that access throw, which ends in the Catch block.
            dtoListDelega = Cmd.GetNombreDelegacion

            ' These are pre-computed totals for the footer table; the function does not add up the
            ' detail rows itself.
            dtoDisc = Cmd.GetSuma

            ' An empty result produces no document: the user is told, and the function returns
            ' False.
            If dtoListDisc.Count = 0 Then
                MsgBox("No hay niños con discapacidad registrados.", MsgBoxStyle.Information)

                Exit Function

            Else

                ' The file name is appended directly to gsAppPath, so that constant must already
                ' end with a path separator.
                worddoc = BELDETOR.Framework.Util.Constants.gsAppPath & "rptNinosDiscapacidad.doc"

                'iniciamos el objeto de open office a trabajar
                objTables = OOoTools.OpenDocumentOpenOffice(worddoc)

                'Creamos la conexion Celda y guardamos la celda
                objTables.getTextTables.getByIndex(0).getCellByName("B1").String = BELDETOR.Framework.Util.Constants.gsCveEsquema & "-" & BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad

                ' Header table, index 0: B1 holds the schema and unit joined by a dash, B2 the
                ' locality, D1 the month name and D2 the delegation.
                objTables.getTextTables.getByIndex(0).getCellByName("B2").String = dtoLocClues.sDescripcion

                ' The month is written as its full name in the current culture and converted to
                ' capitals.
                objTables.getTextTables.getByIndex(0).getCellByName("D1").String = Format(dtIni.Value.Date, "MMMM").ToUpper

                objTables.getTextTables.getByIndex(0).getCellByName("D2").String = dtoListDelega(0).sDescripcion

                ' This value is used as a column offset, not a row count: 44 is the last column
                ' index, so cursors and ranges span columns 0 to 44, which is 45 cells.
                filas = 44

                ' ind walks through dtoListDisc, and lt tracks the index of the last row written
                ' in the detail table, index 1.
                Dim ind As Integer = 0

                ' Row 4 is the template's first data row. The first group header is written into
                ' it directly instead of into an inserted row.
                lt = 4

                'obtenemos el count total de elementos en el Datasource.

                Dim totalelementos As Integer = dtoListDisc.Count

                'Imprimimos el reporte de niños con discapacidad

                While Not (ind >= totalelementos)

                    ' Every group after the first gets a new header row inserted just below the
                    ' last written row. Example with G1 holding 2 items and G2 holding 1: the G1
                    ' header goes to row 4 and its items to rows 5 and 6; then lt becomes 7 for
                    ' the G2 header and 8 for its item.
                    If lt > 4 Then

                        lt = lt + 1

                        objTables.getTextTables.getByIndex(1).getRows.insertByIndex(lt, 1)

                    End If

                    oCellAddress = objTables.getTextTables.getByIndex(1).getCellByPosition(0, lt).CellName()

                    ' Only group header rows get this background color; item rows leave the color
                    ' unchanged.
                    objTables.getTextTables.getByIndex(1).getRows.getByIndex(lt).BackColor = 11776947

                    cellCursor2 = objTables.getTextTables.getByIndex(1).createCursorByCellName(oCellAddress)

                    ' The cursor starts in column 0, and extending it 44 cells to the right
                    ' selects the whole row, so the character formatting covers every cell.
                    cellCursor2.goRight(filas, True)

                    ' The group header row gets a heavier character weight than the item rows.
                    cellCursor2.CharWeight = 175

                    ' Top and bottom borders are copied from template cell A5, so every written
                    ' row matches the template's first data row.
                    objTables.getTextTables.getByIndex(1).getCellRangeByPosition(0, lt, filas, lt).TopBorder = objTables.getTextTables.getByIndex(1).getCellByName("A5").TopBorder

                    objTables.getTextTables.getByIndex(1).getCellRangeByPosition(0, lt, filas, lt).BottomBorder = objTables.getTextTables.getByIndex(1).getCellByName("A5").BottomBorder

                    'imprime
                    objTables.getTextTables.getByIndex(1).getCellByPosition(0, lt).String = Trim(dtoListDisc(ind).sGrupoDiscapacidad)

                    'inicio cuenta por categorias

                    Grupo = Trim(dtoListDisc(ind).sCveGrupoDiscapacidad)

                    ' Gpo fixes the current group key. Grupo is refreshed after each item, and the
                    ' inner loop ends when the key changes or the list runs out.
                    Gpo = Grupo

                    ' With Option Compare Text, keys that differ only in letter case count as the
                    ' same group; both sides are trimmed before they are compared.
                    While Grupo = Gpo And ind < totalelementos

                        lt = lt + 1

                        ' Each item gets its own row inserted one below the last, so the template
                        ' rows that followed row 4 stay pushed down beneath the data.
                        objTables.getTextTables.getByIndex(1).getRows.insertByIndex(lt, 1)

                        oCellAddress = objTables.getTextTables.getByIndex(1).getCellByPosition(0, lt).CellName()

                        cellCursor2 = objTables.getTextTables.getByIndex(1).createCursorByCellName(oCellAddress)

                        cellCursor2.goRight(filas, True)

                        ' Item rows use a small character height so that all 45 columns fit.
                        cellCursor2.CharHeight = 6

                        objTables.getTextTables.getByIndex(1).getCellRangeByPosition(0, lt, filas, lt).TopBorder = objTables.getTextTables.getByIndex(1).getCellByName("A5").TopBorder

                        objTables.getTextTables.getByIndex(1).getCellRangeByPosition(0, lt, filas, lt).BottomBorder = objTables.getTextTables.getByIndex(1).getCellByName("A5").BottomBorder

                        'imprime
                        objTables.getTextTables.getByIndex(1).getCellByPosition(0, lt).String = Trim(dtoListDisc(ind).sDiscapacidad)

                        ' Columns 1 to 22 hold the Anterior counts as Ninas/Ninos pairs in the
                        ' order LA, LB, LC, MA, MB1, MB2, MC1, MC2, PA, PB, PC.
                        objTables.getTextTables.getByIndex(1).getCellByPosition(1, lt).String = dtoListDisc(ind).iAnteriorNinasLA

                        objTables.getTextTables.getByIndex(1).getCellByPosition(2, lt).String = dtoListDisc(ind).iAnteriorNinosLA

                        objTables.getTextTables.getByIndex(1).getCellByPosition(3, lt).String = dtoListDisc(ind).iAnteriorNinasLB

                        objTables.getTextTables.getByIndex(1).getCellByPosition(4, lt).String = dtoListDisc(ind).iAnteriorNinosLB

                        objTables.getTextTables.getByIndex(1).getCellByPosition(5, lt).String = dtoListDisc(ind).iAnteriorNinasLC

                        objTables.getTextTables.getByIndex(1).getCellByPosition(6, lt).String = dtoListDisc(ind).iAnteriorNinosLC

                        objTables.getTextTables.getByIndex(1).getCellByPosition(7, lt).String = dtoListDisc(ind).iAnteriorNinasMA

                        objTables.getTextTables.getByIndex(1).getCellByPosition(8, lt).String = dtoListDisc(ind).iAnteriorNinosMA

                        objTables.getTextTables.getByIndex(1).getCellByPosition(9, lt).String = dtoListDisc(ind).iAnteriorNinasMB1

                        objTables.getTextTables.getByIndex(1).getCellByPosition(10, lt).String = dtoListDisc(ind).iAnteriorNinosMB1

                        objTables.getTextTables.getByIndex(1).getCellByPosition(11, lt).String = dtoListDisc(ind).iAnteriorNinasMB2

                        objTables.getTextTables.getByIndex(1).getCellByPosition(12, lt).String = dtoListDisc(ind).iAnteriorNinosMB2

                        objTables.getTextTables.getByIndex(1).getCellByPosition(13, lt).String = dtoListDisc(ind).iAnteriorNinasMC1

                        objTables.getTextTables.getByIndex(1).getCellByPosition(14, lt).String = dtoListDisc(ind).iAnteriorNinosMC1

                        objTables.getTextTables.getByIndex(1).getCellByPosition(15, lt).String = dtoListDisc(ind).iAnteriorNinasMC2

                        objTables.getTextTables.getByIndex(1).getCellByPosition(16, lt).String = dtoListDisc(ind).iAnteriorNinosMC2

                        objTables.getTextTables.getByIndex(1).getCellByPosition(17, lt).String = dtoListDisc(ind).iAnteriorNinasPA

                        objTables.getTextTables.getByIndex(1).getCellByPosition(18, lt).String = dtoListDisc(ind).iAnteriorNinosPA

                        objTables.getTextTables.getByIndex(1).getCellByPosition(19, lt).String = dtoListDisc(ind).iAnteriorNinasPB

                        objTables.getTextTables.getByIndex(1).getCellByPosition(20, lt).String = dtoListDisc(ind).iAnteriorNinosPB

                        objTables.getTextTables.getByIndex(1).getCellByPosition(21, lt).String = dtoListDisc(ind).iAnteriorNinasPC

                        objTables.getTextTables.getByIndex(1).getCellByPosition(22, lt).String = dtoListDisc(ind).iAnteriorNinosPC

                        ' Columns 23 to 44 repeat the same pair order with the Actual counts.
                        objTables.getTextTables.getByIndex(1).getCellByPosition(23, lt).String = dtoListDisc(ind).iActualNinasLA

                        objTables.getTextTables.getByIndex(1).getCellByPosition(24, lt).String = dtoListDisc(ind).iActualNinosLA

                        objTables.getTextTables.getByIndex(1).getCellByPosition(25, lt).String = dtoListDisc(ind).iActualNinasLB

                        objTables.getTextTables.getByIndex(1).getCellByPosition(26, lt).String = dtoListDisc(ind).iActualNinosLB

                        objTables.getTextTables.getByIndex(1).getCellByPosition(27, lt).String = dtoListDisc(ind).iActualNinasLC

                        objTables.getTextTables.getByIndex(1).getCellByPosition(28, lt).String = dtoListDisc(ind).iActualNinosLC

                        objTables.getTextTables.getByIndex(1).getCellByPosition(29, lt).String = dtoListDisc(ind).iActualNinasMA

                        objTables.getTextTables.getByIndex(1).getCellByPosition(30, lt).String = dtoListDisc(ind).iActualNinosMA

                        objTables.getTextTables.getByIndex(1).getCellByPosition(31, lt).String = dtoListDisc(ind).iActualNinasMB1

                        objTables.getTextTables.getByIndex(1).getCellByPosition(32, lt).String = dtoListDisc(ind).iActualNinosMB1

                        objTables.getTextTables.getByIndex(1).getCellByPosition(33, lt).String = dtoListDisc(ind).iActualNinasMB2

                        objTables.getTextTables.getByIndex(1).getCellByPosition(34, lt).String = dtoListDisc(ind).iActualNinosMB2

                        objTables.getTextTables.getByIndex(1).getCellByPosition(35, lt).String = dtoListDisc(ind).iActualNinasMC1

                        objTables.getTextTables.getByIndex(1).getCellByPosition(36, lt).String = dtoListDisc(ind).iActualNinosMC1

                        objTables.getTextTables.getByIndex(1).getCellByPosition(37, lt).String = dtoListDisc(ind).iActualNinasMC2

                        objTables.getTextTables.getByIndex(1).getCellByPosition(38, lt).String = dtoListDisc(ind).iActualNinosMC2

                        objTables.getTextTables.getByIndex(1).getCellByPosition(39, lt).String = dtoListDisc(ind).iActualNinasPA

                        objTables.getTextTables.getByIndex(1).getCellByPosition(40, lt).String = dtoListDisc(ind).iActualNinosPA

                        objTables.getTextTables.getByIndex(1).getCellByPosition(41, lt).String = dtoListDisc(ind).iActualNinasPB

                        objTables.getTextTables.getByIndex(1).getCellByPosition(42, lt).String = dtoListDisc(ind).iActualNinosPB

                        objTables.getTextTables.getByIndex(1).getCellByPosition(43, lt).String = dtoListDisc(ind).iActualNinasPC

                        objTables.getTextTables.getByIndex(1).getCellByPosition(44, lt).String = dtoListDisc(ind).iActualNinosPC

                        ' Grupo is re-read only while items remain; once ind reaches
                        ' totalelementos, the ind tests end both loops.
                        ind = ind + 1

                        If ind < totalelementos Then

                            Grupo = Trim(dtoListDisc(ind).sCveGrupoDiscapacidad)

                        End If

                    End While

                End While

                ' Each insert lands right after the last written row, so the template rows that
                ' originally followed row 4 now sit at lt+1 and below; this removes two of them.
                objTables.getTextTables.getByIndex(1).getRows.removeByIndex(lt + 1, 2)

                ' The final data row gets its borders set again from A5 after the rows below it
                ' are removed.
                objTables.getTextTables.getByIndex(1).getCellRangeByPosition(0, lt, filas, lt).TopBorder = objTables.getTextTables.getByIndex(1).getCellByName("A5").TopBorder

                objTables.getTextTables.getByIndex(1).getCellRangeByPosition(0, lt, filas, lt).BottomBorder = objTables.getTextTables.getByIndex(1).getCellByName("A5").BottomBorder

                '*******************************************************************************************
                '********************Imprimimos rango 
                '*******************************************************************************************

                objTables.getTextTables.getByIndex(2).getCellByPosition(1, 1).String = dtoDisc.iAnteriorNinasLA

                ' Totals table, index 2: row 1, columns 1 to 44, uses the same column order as the
                ' detail rows and is filled from the command's sum DTO.
                objTables.getTextTables.getByIndex(2).getCellByPosition(2, 1).String = dtoDisc.iAnteriorNinosLA

                objTables.getTextTables.getByIndex(2).getCellByPosition(3, 1).String = dtoDisc.iAnteriorNinasLB

                objTables.getTextTables.getByIndex(2).getCellByPosition(4, 1).String = dtoDisc.iAnteriorNinosLB

                objTables.getTextTables.getByIndex(2).getCellByPosition(5, 1).String = dtoDisc.iAnteriorNinasLC

                objTables.getTextTables.getByIndex(2).getCellByPosition(6, 1).String = dtoDisc.iAnteriorNinosLC

                objTables.getTextTables.getByIndex(2).getCellByPosition(7, 1).String = dtoDisc.iAnteriorNinasMA

                objTables.getTextTables.getByIndex(2).getCellByPosition(8, 1).String = dtoDisc.iAnteriorNinosMA

                objTables.getTextTables.getByIndex(2).getCellByPosition(9, 1).String = dtoDisc.iAnteriorNinasMB1

                objTables.getTextTables.getByIndex(2).getCellByPosition(10, 1).String = dtoDisc.iAnteriorNinosMB1

                objTables.getTextTables.getByIndex(2).getCellByPosition(11, 1).String = dtoDisc.iAnteriorNinasMB2

                objTables.getTextTables.getByIndex(2).getCellByPosition(12, 1).String = dtoDisc.iAnteriorNinosMB2

                objTables.getTextTables.getByIndex(2).getCellByPosition(13, 1).String = dtoDisc.iAnteriorNinasMC1

                objTables.getTextTables.getByIndex(2).getCellByPosition(14, 1).String = dtoDisc.iAnteriorNinosMC1

                objTables.getTextTables.getByIndex(2).getCellByPosition(15, 1).String = dtoDisc.iAnteriorNinasMC2

                objTables.getTextTables.getByIndex(2).getCellByPosition(16, 1).String = dtoDisc.iAnteriorNinosMC2

                objTables.getTextTables.getByIndex(2).getCellByPosition(17, 1).String = dtoDisc.iAnteriorNinasPA

                objTables.getTextTables.getByIndex(2).getCellByPosition(18, 1).String = dtoDisc.iAnteriorNinosPA

                objTables.getTextTables.getByIndex(2).getCellByPosition(19, 1).String = dtoDisc.iAnteriorNinasPB

                objTables.getTextTables.getByIndex(2).getCellByPosition(20, 1).String = dtoDisc.iAnteriorNinosPB

                objTables.getTextTables.getByIndex(2).getCellByPosition(21, 1).String = dtoDisc.iAnteriorNinasPC

                objTables.getTextTables.getByIndex(2).getCellByPosition(22, 1).String = dtoDisc.iAnteriorNinosPC

                objTables.getTextTables.getByIndex(2).getCellByPosition(23, 1).String = dtoDisc.iActualNinasLA

                objTables.getTextTables.getByIndex(2).getCellByPosition(24, 1).String = dtoDisc.iActualNinosLA

                objTables.getTextTables.getByIndex(2).getCellByPosition(25, 1).String = dtoDisc.iActualNinasLB

                objTables.getTextTables.getByIndex(2).getCellByPosition(26, 1).String = dtoDisc.iActualNinosLB

                objTables.getTextTables.getByIndex(2).getCellByPosition(27, 1).String = dtoDisc.iActualNinasLC

                objTables.getTextTables.getByIndex(2).getCellByPosition(28, 1).String = dtoDisc.iActualNinosLC

                objTables.getTextTables.getByIndex(2).getCellByPosition(29, 1).String = dtoDisc.iActualNinasMA

                objTables.getTextTables.getByIndex(2).getCellByPosition(30, 1).String = dtoDisc.iActualNinosMA

                objTables.getTextTables.getByIndex(2).getCellByPosition(31, 1).String = dtoDisc.iActualNinasMB1

                objTables.getTextTables.getByIndex(2).getCellByPosition(32, 1).String = dtoDisc.iActualNinosMB1

                objTables.getTextTables.getByIndex(2).getCellByPosition(33, 1).String = dtoDisc.iActualNinasMB2

                objTables.getTextTables.getByIndex(2).getCellByPosition(34, 1).String = dtoDisc.iActualNinosMB2

                objTables.getTextTables.getByIndex(2).getCellByPosition(35, 1).String = dtoDisc.iActualNinasMC1

                objTables.getTextTables.getByIndex(2).getCellByPosition(36, 1).String = dtoDisc.iActualNinosMC1

                objTables.getTextTables.getByIndex(2).getCellByPosition(37, 1).String = dtoDisc.iActualNinasMC2

                objTables.getTextTables.getByIndex(2).getCellByPosition(38, 1).String = dtoDisc.iActualNinosMC2

                objTables.getTextTables.getByIndex(2).getCellByPosition(39, 1).String = dtoDisc.iActualNinasPA

                objTables.getTextTables.getByIndex(2).getCellByPosition(40, 1).String = dtoDisc.iActualNinosPA

                objTables.getTextTables.getByIndex(2).getCellByPosition(41, 1).String = dtoDisc.iActualNinasPB

                objTables.getTextTables.getByIndex(2).getCellByPosition(42, 1).String = dtoDisc.iActualNinosPB

                objTables.getTextTables.getByIndex(2).getCellByPosition(43, 1).String = dtoDisc.iActualNinasPC

                objTables.getTextTables.getByIndex(2).getCellByPosition(44, 1).String = dtoDisc.iActualNinosPC

                ' True is set only here, after all three tables have been filled.
                ReporteNinosDiscap_OO = True

            End If

        Catch ex As Exception

            ' Any exception, including failure to open the template or to reach OpenOffice, is
            ' shown with its message, and the function returns False.
            MsgBox("Reporte de discapacidades : " & ex.Message)

        Finally


            ' This runs on every exit path, including the early Exit Function calls, so OpenOffice
            ' is disconnected whether or not a document was opened.
            OOoTools.DisconnectOpenOffice(False)


        End Try

    End Function

End Class
