' Builds a preschool competency-evaluation report for one child from an XLS template, filling it
' through either Excel interop or OpenOffice, depending on which one is registered. The flow
' starts when the user picks a child: the CURP comes back from the search dialog,
' ObtenerNombreCompleto fills in the name, and verificaSala clears the selection unless the
' child's current room code is one of three accepted values. The preview button validates the
' selection, maps the chosen radio button to an exam key and calls one of two generators. Both
' generators run the same report command, group rows by area into merged blocks starting at sheet
' row 24, and delete leftover template rows. Every command result goes through the shared dc
' collection, and any entry in it sends the user to the error or validation form instead; Option
' Compare Text makes the string comparisons here, including the area-change test,
' case-insensitive.
Option Compare Text
Imports Microsoft.Office.Interop
Imports System.Globalization
Imports System.Threading
Imports BELDETOR
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto.Inscripcion
Public Class frmImpEvaluacionPreescolares
    ''' <summary>
    ''' Read and then cleared by ObtenerNombreCompleto after each successful name lookup; both of
    ''' its branches send the same CURP and build the same name.
    ''' </summary>
    Private banderaCompetencias As Boolean = False
    ''' <summary>
    ''' Set by the Excel generator to the template path under the application folder before the
    ''' workbook is opened.
    ''' </summary>
    Private excelPath As String

    ''' <summary>
    ''' Looks up the child's room data (birth date, room entry date, room description) by the
    ''' trimmed CURP. When the command reports anything in dc, the user is redirected and the
    ''' function falls through without assigning its result, so it returns Nothing.
    ''' ValidaCamposCompetencias relies on that Nothing to reject the child.
    ''' </summary>
    Private Function ValoresMenor() As SalaNinoExtendedDto
        Dim oSalas As Command.EvDesarrollo.EvDReporteEvaCompetenciasDatosNinoCmd
        Dim dto As New BELDETOR.Dto.SalaNinoDto
        Dim getDtoSala As New BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto
        dto.sCURPNino = Me.txtCURP.Text.Trim
        oSalas = New Command.EvDesarrollo.EvDReporteEvaCompetenciasDatosNinoCmd(dto)
        ' dc is overwritten here, so any entries left from an earlier command are discarded.
        dc = oSalas.Execute()

        If dc.Count > 0 Then
            If (ErrorHandler.HasFatalErrors(dc)) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("frmImpEvaluacionPreescolares ", "- Reporte Evaluaciones por Competencias :", dc)
            Else
                RedirectToValidationForm("frmImpEvaluacionPreescolares ", "- Reporte Evaluaciones por Competencias :", dc)
            End If
        Else
            getDtoSala = oSalas.GetResult
            ValoresMenor = getDtoSala
        End If
    End Function

    ''' <summary>
    ''' Excel path of the report: runs the report command for the exam key, opens the template
    ''' through the framework helper, writes header fields and one row per question from row 24
    ''' down, and then leaves Excel visible for the user. Errors are shown in a message box instead
    ''' of being rethrown. The Finally block restores the thread culture saved at entry.
    ''' </summary>
    Private Sub GeneraReporteXCompetencias(ByVal dtoCompetencias As BELDETOR.Dto.EvDesarrollo.CargaCapturaEvaluacionDto)
        Dim oReporteEvaluacionCompete As Command.EvDesarrollo.EvDReporteEvaluacionPorCompetenciasCmd
        Dim scultureinfo As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            ' The template lives next to the application; only the exam key from the caller is
            ' copied into the command DTO.
            excelPath = BELDETOR.Framework.Util.Constants.gsAppPath & "rptEvaluacionXCompetencias.xls"
            Dim dtoDatosReporte As New BELDETOR.Dto.EvDesarrollo.CargaCapturaEvaluacionDto
            Dim lsrDatosReporte As New List(Of BELDETOR.Dto.EvDesarrollo.ReporteCapturaEvaluacionDto)

            dtoDatosReporte.sCveExamen = dtoCompetencias.sCveExamen

            oReporteEvaluacionCompete = New Command.EvDesarrollo.EvDReporteEvaluacionPorCompetenciasCmd(dtoDatosReporte)
            dc = oReporteEvaluacionCompete.Execute()
            ' A non-empty dc means the command failed or raised validation messages; fatal ones
            ' are sorted by severity before the error form is shown. Either way, the report is not
            ' built.
            If dc.Count > 0 Then
                If (ErrorHandler.HasFatalErrors(dc)) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("frmImpEvaluacionPreescolares ", "- Reporte Evaluaciones por Competencias :", dc)
                    Exit Sub
                Else
                    RedirectToValidationForm("frmImpEvaluacionPreescolares ", "- Reporte Evaluaciones por Competencias :", dc)
                    Exit Sub
                End If
            Else
                lsrDatosReporte = oReporteEvaluacionCompete.GetResult

                ' An empty result would make the later lsrDatosReporte(0) reads fail, so the
                ' method stops here with an informational message.
                If lsrDatosReporte.Count = 0 Then
                    MsgBox("No hay información para generar el Reporte", MsgBoxStyle.Information, "Evaluacion de Preescolares")
                    Exit Sub
                End If

                If Thread.CurrentThread.CurrentCulture.LCID = New CultureInfo("en-US").LCID Then
                    Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
                End If

                ' Whatever the earlier check did, the thread ends up on en-US with user overrides
                ' while the interop writes run; the Finally block puts the saved culture back.
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)

                Dim oxl As Excel.Application, hojaExcel As Excel.Worksheet, libroExcel As Excel.Workbook
                oxl = BELDETOR.Framework.Util.Reports.GetExcelApplication(excelPath)
                ' Only the first workbook and first worksheet of the opened template are filled.
                libroExcel = oxl.Workbooks(1)
                hojaExcel = libroExcel.Worksheets(1)
                Cursor.Current = Cursors.WaitCursor
                '--Llenaar Datos en el Reporte
                hojaExcel.Cells(6, 4) = Me.txtNombre.Text
                ' DateDiff by year counts calendar-year boundaries, not full years, so one year is
                ' taken off when the birthday falls after the entry date. Each ValoresMenor
                ' call below runs the lookup again.
                Dim sEdad As Long = DateDiff(DateInterval.Year, ValoresMenor.dFechaNacimiento, ValoresMenor.dFechaIngresoSala)
                ' Example: born in month 9 of year Y and placed in a room in month 3 of year Y+5,
                ' DateDiff gives 5. Adding 5 years lands after the entry date, so the age written
                ' is 4.
                If ValoresMenor.dFechaNacimiento.AddYears(CInt(sEdad)) > ValoresMenor.dFechaIngresoSala Then sEdad -= 1
                hojaExcel.Cells(6, 9) = "Edad: " & sEdad
                hojaExcel.Cells(8, 8) = "Sala : " & ValoresMenor.sDescripcion
                hojaExcel.Cells(8, 10) = "Fecha de ingreso a la Sala: " & ValoresMenor.dFechaIngresoSala.ToString("dd/MM/yyyy")
                ' The birth date is written as a Date value, so the cell's own format decides how
                ' it appears.
                hojaExcel.Cells(8, 4) = ValoresMenor.dFechaNacimiento
                ' The field title is taken from the first row; the code treats all rows as sharing
                ' the same sDsExamen.
                hojaExcel.Cells(20, 2) = "CAMPO FORMATIVO:  " & lsrDatosReporte(0).sDsExamen 'Campo Formativo
                Dim sTexto As String = "", vtValor As Excel.Range, iCont As Integer = 0
                Dim sAreaInicial, sAreaCompara As String
                Dim iRowIni As Integer = 0, iRowFin As Integer = 0, iContC As Integer = 0
                ' Both trackers start on the first area, so the first iteration never sees a
                ' change.
                sAreaInicial = lsrDatosReporte(0).sDsArea.Trim
                sAreaCompara = lsrDatosReporte(0).sDsArea.Trim
                'Areas
                For iCont = 0 To lsrDatosReporte.Count - 1
                    sTexto = lsrDatosReporte(iCont).sDsArea.Trim
                    sAreaCompara = sAreaInicial
                    sAreaInicial = sTexto
                    ' Only consecutive equal areas are grouped; if an area reappears after a
                    ' different one, it starts a new block with its own label.
                    If sAreaInicial <> sAreaCompara Then
                        ' Column B gets the area label, centred and rotated 90 degrees across the
                        ' merged block.
                        hojaExcel.Range("B" & (24 + iRowIni).ToString, "B" & (24 + iRowFin).ToString).HorizontalAlignment = Excel.Constants.xlCenter
                        hojaExcel.Range("B" & (24 + iRowIni).ToString, "B" & (24 + iRowFin).ToString).VerticalAlignment = Excel.Constants.xlCenter
                        hojaExcel.Range("B" & (24 + iRowIni).ToString, "B" & (24 + iRowFin).ToString).ReadingOrder = Excel.Constants.xlContext
                        hojaExcel.Range("B" & (24 + iRowIni).ToString, "B" & (24 + iRowFin).ToString).Orientation = 90
                        hojaExcel.Range("B" & (24 + iRowIni).ToString, "B" & (24 + iRowFin).ToString).MergeCells = True
                        hojaExcel.Cells(24 + iRowIni, 2) = sAreaCompara
                        ' Columns H through K are merged over the same rows so that each block
                        ' shows as one cell per column; they get no text here.
                        hojaExcel.Range("H" & (24 + iRowIni).ToString, "H" & (24 + iRowFin).ToString).HorizontalAlignment = Excel.Constants.xlCenter
                        hojaExcel.Range("H" & (24 + iRowIni).ToString, "H" & (24 + iRowFin).ToString).VerticalAlignment = Excel.Constants.xlCenter
                        hojaExcel.Range("H" & (24 + iRowIni).ToString, "H" & (24 + iRowFin).ToString).ReadingOrder = Excel.Constants.xlContext
                        hojaExcel.Range("H" & (24 + iRowIni).ToString, "H" & (24 + iRowFin).ToString).Orientation = 90
                        hojaExcel.Range("H" & (24 + iRowIni).ToString, "H" & (24 + iRowFin).ToString).MergeCells = True

                        hojaExcel.Range("I" & (24 + iRowIni).ToString, "I" & (24 + iRowFin).ToString).HorizontalAlignment = Excel.Constants.xlCenter
                        hojaExcel.Range("I" & (24 + iRowIni).ToString, "I" & (24 + iRowFin).ToString).VerticalAlignment = Excel.Constants.xlCenter
                        hojaExcel.Range("I" & (24 + iRowIni).ToString, "I" & (24 + iRowFin).ToString).ReadingOrder = Excel.Constants.xlContext
                        hojaExcel.Range("I" & (24 + iRowIni).ToString, "I" & (24 + iRowFin).ToString).Orientation = 90
                        hojaExcel.Range("I" & (24 + iRowIni).ToString, "I" & (24 + iRowFin).ToString).MergeCells = True

                        hojaExcel.Range("J" & (24 + iRowIni).ToString, "J" & (24 + iRowFin).ToString).HorizontalAlignment = Excel.Constants.xlCenter
                        hojaExcel.Range("J" & (24 + iRowIni).ToString, "J" & (24 + iRowFin).ToString).VerticalAlignment = Excel.Constants.xlCenter
                        hojaExcel.Range("J" & (24 + iRowIni).ToString, "J" & (24 + iRowFin).ToString).ReadingOrder = Excel.Constants.xlContext
                        hojaExcel.Range("J" & (24 + iRowIni).ToString, "J" & (24 + iRowFin).ToString).Orientation = 90
                        hojaExcel.Range("J" & (24 + iRowIni).ToString, "J" & (24 + iRowFin).ToString).MergeCells = True

                        hojaExcel.Range("K" & (24 + iRowIni).ToString, "K" & (24 + iRowFin).ToString).HorizontalAlignment = Excel.Constants.xlCenter
                        hojaExcel.Range("K" & (24 + iRowIni).ToString, "K" & (24 + iRowFin).ToString).VerticalAlignment = Excel.Constants.xlCenter
                        hojaExcel.Range("K" & (24 + iRowIni).ToString, "K" & (24 + iRowFin).ToString).ReadingOrder = Excel.Constants.xlContext
                        hojaExcel.Range("K" & (24 + iRowIni).ToString, "K" & (24 + iRowFin).ToString).Orientation = 90
                        hojaExcel.Range("K" & (24 + iRowIni).ToString, "K" & (24 + iRowFin).ToString).MergeCells = True
                        iRowIni = iCont
                    End If

                    iRowFin = iCont
                    ' After the loop, iContC equals the number of report rows, which sets where
                    ' the row deletion starts.
                    iContC = iRowFin + 1
                Next
                ' The last block never sees an area change inside the loop, so it is merged and
                ' labelled here with sAreaInicial, which holds the final row's area.
                hojaExcel.Range("B" & (24 + iRowIni).ToString, "B" & (24 + iRowFin).ToString).HorizontalAlignment = Excel.Constants.xlCenter
                hojaExcel.Range("B" & (24 + iRowIni).ToString, "B" & (24 + iRowFin).ToString).VerticalAlignment = Excel.Constants.xlCenter
                hojaExcel.Range("B" & (24 + iRowIni).ToString, "B" & (24 + iRowFin).ToString).ReadingOrder = Excel.Constants.xlContext
                hojaExcel.Range("B" & (24 + iRowIni).ToString, "B" & (24 + iRowFin).ToString).Orientation = 90
                hojaExcel.Range("B" & (24 + iRowIni).ToString, "B" & (24 + iRowFin).ToString).MergeCells = True
                hojaExcel.Cells(24 + iRowIni, 2) = sAreaInicial

                ' Inner and left borders are drawn over B24 through column K of the last filled
                ' row.
                hojaExcel.Range("B24", "K" & (24 + iRowFin).ToString).Borders(Excel.XlBordersIndex.xlInsideHorizontal).LineStyle = Excel.XlLineStyle.xlContinuous
                hojaExcel.Range("B24", "K" & (24 + iRowFin).ToString).Borders(Excel.XlBordersIndex.xlInsideVertical).LineStyle = Excel.XlLineStyle.xlContinuous
                hojaExcel.Range("B24", "K" & (24 + iRowFin).ToString).Borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlContinuous

                hojaExcel.Range("H" & (24 + iRowIni).ToString, "H" & (24 + iRowFin).ToString).HorizontalAlignment = Excel.Constants.xlCenter
                hojaExcel.Range("H" & (24 + iRowIni).ToString, "H" & (24 + iRowFin).ToString).VerticalAlignment = Excel.Constants.xlCenter
                hojaExcel.Range("H" & (24 + iRowIni).ToString, "H" & (24 + iRowFin).ToString).ReadingOrder = Excel.Constants.xlContext
                hojaExcel.Range("H" & (24 + iRowIni).ToString, "H" & (24 + iRowFin).ToString).Orientation = 90
                hojaExcel.Range("H" & (24 + iRowIni).ToString, "H" & (24 + iRowFin).ToString).MergeCells = True

                hojaExcel.Range("I" & (24 + iRowIni).ToString, "I" & (24 + iRowFin).ToString).HorizontalAlignment = Excel.Constants.xlCenter
                hojaExcel.Range("I" & (24 + iRowIni).ToString, "I" & (24 + iRowFin).ToString).VerticalAlignment = Excel.Constants.xlCenter
                hojaExcel.Range("I" & (24 + iRowIni).ToString, "I" & (24 + iRowFin).ToString).ReadingOrder = Excel.Constants.xlContext
                hojaExcel.Range("I" & (24 + iRowIni).ToString, "I" & (24 + iRowFin).ToString).Orientation = 90
                hojaExcel.Range("I" & (24 + iRowIni).ToString, "I" & (24 + iRowFin).ToString).MergeCells = True

                hojaExcel.Range("J" & (24 + iRowIni).ToString, "J" & (24 + iRowFin).ToString).HorizontalAlignment = Excel.Constants.xlCenter
                hojaExcel.Range("J" & (24 + iRowIni).ToString, "J" & (24 + iRowFin).ToString).VerticalAlignment = Excel.Constants.xlCenter
                hojaExcel.Range("J" & (24 + iRowIni).ToString, "J" & (24 + iRowFin).ToString).ReadingOrder = Excel.Constants.xlContext
                hojaExcel.Range("J" & (24 + iRowIni).ToString, "J" & (24 + iRowFin).ToString).Orientation = 90
                hojaExcel.Range("J" & (24 + iRowIni).ToString, "J" & (24 + iRowFin).ToString).MergeCells = True

                hojaExcel.Range("K" & (24 + iRowIni).ToString, "K" & (24 + iRowFin).ToString).HorizontalAlignment = Excel.Constants.xlCenter
                hojaExcel.Range("K" & (24 + iRowIni).ToString, "K" & (24 + iRowFin).ToString).VerticalAlignment = Excel.Constants.xlCenter
                hojaExcel.Range("K" & (24 + iRowIni).ToString, "K" & (24 + iRowFin).ToString).ReadingOrder = Excel.Constants.xlContext
                hojaExcel.Range("K" & (24 + iRowIni).ToString, "K" & (24 + iRowFin).ToString).Orientation = 90
                hojaExcel.Range("K" & (24 + iRowIni).ToString, "K" & (24 + iRowFin).ToString).MergeCells = True

                'Competencias
                For iCont = 0 To lsrDatosReporte.Count - 1
                    vtValor = hojaExcel.Range("C" & (24 + iCont).ToString)
                    sTexto = vtValor.Value()
                    sTexto = lsrDatosReporte(iCont).sDsPregunta.Trim
                    hojaExcel.Cells(24 + iCont, 3) = sTexto
                Next
                ' Removes the unused template rows, from the first empty row through row 118. With
                ' 3 result rows, rows 27:118 are deleted.
                hojaExcel.Rows((24 + iContC).ToString & ":118").Delete()
                ' The workbook is left open and visible for the user to view or print; only the
                ' local references are cleared.
                hojaExcel.Application.Visible = True
                hojaExcel = Nothing
                libroExcel = Nothing
                oxl = Nothing
                Cursor.Current = Cursors.Default
            End If
        Catch excep As Exception
            ' Excel failures end here with the full exception text, so the caller's catch is not
            ' reached from this path.
            MsgBox("Error al generar el reporte: " & excep.ToString, MsgBoxStyle.Critical, "Error")
        Finally
            Thread.CurrentThread.CurrentCulture = scultureinfo
        End Try
    End Sub

    ''' <summary>
    ''' OpenOffice path of the same report. Cell positions are zero-based (column, row), so
    ''' getCellByPosition(3, 5) is D6, matching Cells(6, 4) in the Excel path. Merging goes through
    ''' dispatcher commands on a selected range rather than through cell properties. Failures are
    ''' rethrown as a new exception with the original message, and the Finally block always
    ''' disconnects OpenOffice.
    ''' </summary>
    Private Sub GeneraReporteXCompetencias_OO(ByVal dtoCompetencias As BELDETOR.Dto.EvDesarrollo.CargaCapturaEvaluacionDto)
        Dim oReporteEvaluacionCompete As Command.EvDesarrollo.EvDReporteEvaluacionPorCompetenciasCmd
        Dim scultureinfo As CultureInfo = Thread.CurrentThread.CurrentCulture
        Dim oDoc As Object
        Dim oSheet As Object
        Try
            Dim dtoDatosReporte As New BELDETOR.Dto.EvDesarrollo.CargaCapturaEvaluacionDto
            Dim lsrDatosReporte As New List(Of BELDETOR.Dto.EvDesarrollo.ReporteCapturaEvaluacionDto)

            dtoDatosReporte.sCveExamen = dtoCompetencias.sCveExamen

            oReporteEvaluacionCompete = New Command.EvDesarrollo.EvDReporteEvaluacionPorCompetenciasCmd(dtoDatosReporte)
            dc = oReporteEvaluacionCompete.Execute()
            ' Same handling as the Excel path: a non-empty dc ends the method after redirecting
            ' the user.
            If dc.Count > 0 Then
                If (ErrorHandler.HasFatalErrors(dc)) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("frmImpEvaluacionPreescolares ", "- Reporte Evaluaciones por Competencias :", dc)
                    Exit Sub
                Else
                    RedirectToValidationForm("frmImpEvaluacionPreescolares ", "- Reporte Evaluaciones por Competencias :", dc)
                    Exit Sub
                End If
            Else
                lsrDatosReporte = oReporteEvaluacionCompete.GetResult

                ' Stops before any document is opened, so the Finally block still disconnects and
                ' restores the culture and cursor.
                If lsrDatosReporte.Count = 0 Then
                    MsgBox("No hay información para generar el Reporte", MsgBoxStyle.Information, "Evaluacion de Preescolares")
                    Exit Sub
                End If

                If Thread.CurrentThread.CurrentCulture.LCID = New CultureInfo("en-US").LCID Then
                    Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
                End If

                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")

                'Apertura de OpenOffice
                Dim sConvertURL As String
                ' Reused one-element argument array: it holds the target range for GoToCell, then
                ' an empty property for ToggleMergeCells.
                Dim dispatchArgs(0) As Object

                Cursor.Current = Cursors.WaitCursor

                sConvertURL = BELDETOR.Framework.Util.Constants.gsAppPath & "rptEvaluacionXCompetencias.xls"

                ' The same .xls template used by the Excel path is opened through the OpenOffice
                ' helper.
                oDoc = OOoTools.OpenDocumentOpenOffice(sConvertURL)

                oSheet = oDoc.Sheets.getByIndex(0)

                'Llenaar Datos en el Reporte
                Dim sEdad As Long = DateDiff(DateInterval.Year, ValoresMenor.dFechaNacimiento, ValoresMenor.dFechaIngresoSala)
                ' Same age correction as in the Excel path: subtract one year when the anniversary
                ' in the entry year has not yet been reached.
                If ValoresMenor.dFechaNacimiento.AddYears(CInt(sEdad)) > ValoresMenor.dFechaIngresoSala Then sEdad -= 1
                oSheet.getCellByPosition(3, 5).String = Me.txtNombre.Text
                oSheet.getCellByPosition(8, 5).String = "Edad: " & sEdad
                oSheet.getCellByPosition(7, 7).String = "Sala : " & ValoresMenor.sDescripcion
                oSheet.getCellByPosition(9, 7).String = "Fecha de ingreso a la Sala: " & ValoresMenor.dFechaIngresoSala.ToString("dd/MM/yyyy")
                ' The Date is turned into text with the same dd/MM/yyyy format used for the
                ' entry date.
                oSheet.getCellByPosition(3, 7).String = ValoresMenor.dFechaNacimiento.ToString("dd/MM/yyyy")
                ' Zero-based (1, 19) is cell B20, the same place the Excel path writes the field
                ' title.
                oSheet.getCellByPosition(1, 19).String = "CAMPO FORMATIVO:  " & lsrDatosReporte(0).sDsExamen 'Campo Formativo
                Dim sTexto As String = "", iCont As Integer = 0
                Dim sAreaInicial, sAreaCompara As String
                Dim iRowIni As Integer = 0, iRowFin As Integer = 0, iContC As Integer = 0
                sAreaInicial = lsrDatosReporte(0).sDsArea.Trim
                sAreaCompara = lsrDatosReporte(0).sDsArea.Trim
                'Areas
                For iCont = 0 To lsrDatosReporte.Count - 1
                    sTexto = lsrDatosReporte(iCont).sDsArea.Trim
                    sAreaCompara = sAreaInicial
                    sAreaInicial = sTexto
                    If sAreaInicial <> sAreaCompara Then
                        ' GoToCell selects the block range in column B, and the following
                        ' ToggleMergeCells merges that selection.
                        dispatchArgs(0) = OOoTools.MakePropertyValue("ToPoint", "$B$" & (24 + iRowIni).ToString & ":" & "$B$" & (24 + iRowFin).ToString)
                        OOoTools.execDispatch(".uno:GoToCell", dispatchArgs)
                        dispatchArgs(0) = OOoTools.MakePropertyValue("", "")
                        OOoTools.execDispatch(".uno:ToggleMergeCells", dispatchArgs)
                        ' The label and alignment are set on the block's top cell, which is the
                        ' cell kept after merging.
                        oSheet.getCellByPosition(1, (23 + iRowIni)).String = sAreaCompara
                        oSheet.getCellByPosition(1, (23 + iRowIni)).HoriJustify = 2
                        oSheet.getCellByPosition(1, (23 + iRowIni)).VertJustify = 2
                        oSheet.getCellByPosition(1, (23 + iRowIni)).Orientation = 2

                        ' Columns H through K repeat the select-and-merge step over the same row
                        ' span.
                        dispatchArgs(0) = OOoTools.MakePropertyValue("ToPoint", "$H$" & (24 + iRowIni).ToString & ":" & "$H$" & (24 + iRowFin).ToString)
                        OOoTools.execDispatch(".uno:GoToCell", dispatchArgs)
                        dispatchArgs(0) = OOoTools.MakePropertyValue("", "")
                        OOoTools.execDispatch(".uno:ToggleMergeCells", dispatchArgs)
                        oSheet.getCellByPosition(1, (23 + iRowIni)).String = sAreaCompara
                        oSheet.getCellByPosition(1, (23 + iRowIni)).HoriJustify = 2
                        oSheet.getCellByPosition(1, (23 + iRowIni)).VertJustify = 2
                        oSheet.getCellByPosition(1, (23 + iRowIni)).Orientation = 2

                        dispatchArgs(0) = OOoTools.MakePropertyValue("ToPoint", "$I$" & (24 + iRowIni).ToString & ":" & "$I$" & (24 + iRowFin).ToString)
                        OOoTools.execDispatch(".uno:GoToCell", dispatchArgs)
                        dispatchArgs(0) = OOoTools.MakePropertyValue("", "")
                        OOoTools.execDispatch(".uno:ToggleMergeCells", dispatchArgs)
                        oSheet.getCellByPosition(1, (23 + iRowIni)).String = sAreaCompara
                        oSheet.getCellByPosition(1, (23 + iRowIni)).HoriJustify = 2
                        oSheet.getCellByPosition(1, (23 + iRowIni)).VertJustify = 2
                        oSheet.getCellByPosition(1, (23 + iRowIni)).Orientation = 2

                        dispatchArgs(0) = OOoTools.MakePropertyValue("ToPoint", "$J$" & (24 + iRowIni).ToString & ":" & "$J$" & (24 + iRowFin).ToString)
                        OOoTools.execDispatch(".uno:GoToCell", dispatchArgs)
                        dispatchArgs(0) = OOoTools.MakePropertyValue("", "")
                        OOoTools.execDispatch(".uno:ToggleMergeCells", dispatchArgs)
                        oSheet.getCellByPosition(1, (23 + iRowIni)).String = sAreaCompara
                        oSheet.getCellByPosition(1, (23 + iRowIni)).HoriJustify = 2
                        oSheet.getCellByPosition(1, (23 + iRowIni)).VertJustify = 2
                        oSheet.getCellByPosition(1, (23 + iRowIni)).Orientation = 2

                        dispatchArgs(0) = OOoTools.MakePropertyValue("ToPoint", "$K$" & (24 + iRowIni).ToString & ":" & "$K$" & (24 + iRowFin).ToString)
                        OOoTools.execDispatch(".uno:GoToCell", dispatchArgs)
                        dispatchArgs(0) = OOoTools.MakePropertyValue("", "")
                        OOoTools.execDispatch(".uno:ToggleMergeCells", dispatchArgs)
                        oSheet.getCellByPosition(1, (23 + iRowIni)).String = sAreaCompara
                        oSheet.getCellByPosition(1, (23 + iRowIni)).HoriJustify = 2
                        oSheet.getCellByPosition(1, (23 + iRowIni)).VertJustify = 2
                        oSheet.getCellByPosition(1, (23 + iRowIni)).Orientation = 2
                        iRowIni = iCont
                    End If

                    iRowFin = iCont
                    iContC = iRowFin + 1
                Next
                ' Closes the final block after the loop, using the last row's area as its label.
                dispatchArgs(0) = OOoTools.MakePropertyValue("ToPoint", "$B$" & (24 + iRowIni).ToString & ":" & "$B$" & (24 + iRowFin).ToString)
                OOoTools.execDispatch(".uno:GoToCell", dispatchArgs)
                dispatchArgs(0) = OOoTools.MakePropertyValue("", "")
                OOoTools.execDispatch(".uno:ToggleMergeCells", dispatchArgs)
                oSheet.getCellByPosition(1, (23 + iRowIni)).String = sAreaInicial
                oSheet.getCellByPosition(1, (23 + iRowIni)).HoriJustify = 2
                oSheet.getCellByPosition(1, (23 + iRowIni)).VertJustify = 2
                oSheet.getCellByPosition(1, (23 + iRowIni)).Orientation = 2

                dispatchArgs(0) = OOoTools.MakePropertyValue("ToPoint", "$H$" & (24 + iRowIni).ToString & ":" & "$H$" & (24 + iRowFin).ToString)
                OOoTools.execDispatch(".uno:GoToCell", dispatchArgs)
                dispatchArgs(0) = OOoTools.MakePropertyValue("", "")
                OOoTools.execDispatch(".uno:ToggleMergeCells", dispatchArgs)
                oSheet.getCellByPosition(1, (23 + iRowIni)).String = sAreaInicial
                oSheet.getCellByPosition(1, (23 + iRowIni)).HoriJustify = 2
                oSheet.getCellByPosition(1, (23 + iRowIni)).VertJustify = 2
                oSheet.getCellByPosition(1, (23 + iRowIni)).Orientation = 2

                dispatchArgs(0) = OOoTools.MakePropertyValue("ToPoint", "$I$" & (24 + iRowIni).ToString & ":" & "$I$" & (24 + iRowFin).ToString)
                OOoTools.execDispatch(".uno:GoToCell", dispatchArgs)
                dispatchArgs(0) = OOoTools.MakePropertyValue("", "")
                OOoTools.execDispatch(".uno:ToggleMergeCells", dispatchArgs)
                oSheet.getCellByPosition(1, (23 + iRowIni)).String = sAreaInicial
                oSheet.getCellByPosition(1, (23 + iRowIni)).HoriJustify = 2
                oSheet.getCellByPosition(1, (23 + iRowIni)).VertJustify = 2
                oSheet.getCellByPosition(1, (23 + iRowIni)).Orientation = 2

                dispatchArgs(0) = OOoTools.MakePropertyValue("ToPoint", "$J$" & (24 + iRowIni).ToString & ":" & "$J$" & (24 + iRowFin).ToString)
                OOoTools.execDispatch(".uno:GoToCell", dispatchArgs)
                dispatchArgs(0) = OOoTools.MakePropertyValue("", "")
                OOoTools.execDispatch(".uno:ToggleMergeCells", dispatchArgs)
                oSheet.getCellByPosition(1, (23 + iRowIni)).String = sAreaInicial
                oSheet.getCellByPosition(1, (23 + iRowIni)).HoriJustify = 2
                oSheet.getCellByPosition(1, (23 + iRowIni)).VertJustify = 2
                oSheet.getCellByPosition(1, (23 + iRowIni)).Orientation = 2

                dispatchArgs(0) = OOoTools.MakePropertyValue("ToPoint", "$K$" & (24 + iRowIni).ToString & ":" & "$K$" & (24 + iRowFin).ToString)
                OOoTools.execDispatch(".uno:GoToCell", dispatchArgs)
                dispatchArgs(0) = OOoTools.MakePropertyValue("", "")
                OOoTools.execDispatch(".uno:ToggleMergeCells", dispatchArgs)
                oSheet.getCellByPosition(1, (23 + iRowIni)).String = sAreaInicial
                oSheet.getCellByPosition(1, (23 + iRowIni)).HoriJustify = 2
                oSheet.getCellByPosition(1, (23 + iRowIni)).VertJustify = 2
                oSheet.getCellByPosition(1, (23 + iRowIni)).Orientation = 2


                Dim args16(0) As Object
                Dim args17(12) As Object

                ' The helper supplies the border-style arguments, which are then applied to the
                ' selection B24 through column K of the last filled row.
                args17 = OOoTools.SetBorder()

                args16(0) = OOoTools.MakePropertyValue("ToPoint", "$B$24:$K$" & (24 + iRowFin).ToString)
                OOoTools.execDispatch(".uno:GoToCell", args16)
                OOoTools.execDispatch(".uno:SetBorderStyle", args17)

                'Competencias
                For iCont = 0 To lsrDatosReporte.Count - 1
                    oSheet.getCellByPosition(2, (23 + iCont)).String = lsrDatosReporte(iCont).sDsPregunta.Trim 'Pregunta
                Next
                ' Zero-based start 23 + count is sheet row 24 + count, and 118 - (23 + count) rows
                ' are removed, matching the Excel path's deletion through row 118. With 3 rows: 92
                ' rows from row 27.
                oSheet.Rows.removeByIndex((23 + iContC), 118 - (23 + iContC))
            End If
        Catch excep As Exception
            ' The rethrown message is shown by the catch in btnVistaPrevia_Click.
            Throw New Exception("Error al generar el Reporte de la Evaluación en OpenOffice, Descripción del Error: " & excep.Message)
        Finally
            Thread.CurrentThread.CurrentCulture = scultureinfo
            oSheet = Nothing
            oDoc = Nothing
            ' Runs on success, on early exit and on error, so the OpenOffice connection is
            ' released whichever way the method ends.
            OOoTools.DisconnectOpenOffice(False)
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the child's name by the CURP in the text box and writes it as paternal surname,
    ''' maternal surname, given name, each trimmed. After a successful lookup, it checks the child's
    ''' current room through verificaSala, which may clear both text boxes again.
    ''' </summary>
    Private Sub ObtenerNombreCompleto()
        Dim oNino As Command.EvDesarrollo.EvDObtenerNombreMenorCmd
        Dim dtoObtieneNombre As New BELDETOR.Dto.NinoDto
        If Me.banderaCompetencias = True Then
            dtoObtieneNombre.sCURPNino = Me.txtCURP.Text
        Else
            dtoObtieneNombre.sCURPNino = Me.txtCURP.Text
        End If

        Dim getNombre As New BELDETOR.Dto.NinoDto

        oNino = New Command.EvDesarrollo.EvDObtenerNombreMenorCmd(dtoObtieneNombre)
        dc = oNino.Execute()
        If dc.Count > 0 Then
            If (ErrorHandler.HasFatalErrors(dc)) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("frmImpEvaluacionPreescolares", "- Obtener Nombre Completo :", dc)
            Else
                RedirectToValidationForm("frmImpEvaluacionPreescolares", "- Obtener Nombre Completo :", dc)
            End If
        Else
            getNombre = oNino.GetResult
            If Me.banderaCompetencias = True Then
                'RECUPERAR NOMBRE COMPLETO PARA COMPETENCIAS
                Me.txtNombre.Text = getNombre.sApellidoPaterno.Trim & " " & getNombre.sApellidoMaterno.Trim & " " & getNombre.sNombre.Trim
                Me.banderaCompetencias = False
            Else
                Me.txtNombre.Text = getNombre.sApellidoPaterno.Trim & " " & getNombre.sApellidoMaterno.Trim & " " & getNombre.sNombre.Trim
                Me.banderaCompetencias = False
            End If
            ' Runs only when the name lookup returned without messages in dc.
            Me.verificaSala()

        End If

    End Sub

    ''' <summary>
    ''' Asks for the child's room in the current month, using a key made of the four-digit year plus
    ''' a two-digit month. Month 3 gives "03" and month 11 gives "11". The selection is kept only
    ''' when the returned room code is 109, 110 or 111. Any other code, or no room at all, shows a
    ''' message and clears the CURP and name.
    ''' </summary>
    Private Sub verificaSala()
        Dim oSala As Command.BuscarSalaActualCmd
        Dim dtoSalaNino As New BELDETOR.Dto.SalaNinoDto
        Dim getSala As New BELDETOR.Dto.SalaNinoDto
        Dim mesIngreso As String
        mesIngreso = Date.Today.Year.ToString
        ' Months below 10 get a leading zero so the key always has six characters.
        If Date.Today.Month < 10 Then
            mesIngreso = mesIngreso & "0" & Date.Today.Month
        Else
            mesIngreso = mesIngreso & Date.Today.Month
        End If

        dtoSalaNino.sCURPNino = Me.txtCURP.Text
        dtoSalaNino.sMesIngreso = mesIngreso

        oSala = New Command.BuscarSalaActualCmd(dtoSalaNino)
        dc = oSala.Execute()
        If dc.Count > 0 Then
            If (ErrorHandler.HasFatalErrors(dc)) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("frmImpEvaluacionPreescolares", "- verificaSala :", dc)
            Else
                RedirectToValidationForm("frmImpEvaluacionPreescolares", "- verificaSala :", dc)
            End If
        Else
            getSala = oSala.GET_SALA

            ' GET_SALA can return Nothing; that case falls through to the same rejection as an
            ' unaccepted code.
            If getSala IsNot Nothing Then
                If getSala.sCveNumeroSala = "109" Then
                    Return
                End If
                If getSala.sCveNumeroSala = "110" Then
                    Return
                End If
                If getSala.sCveNumeroSala = "111" Then
                    Return
                End If

                MsgBox("El menor seleccionado, no se encuentra registrado en salas de Preescolar", MsgBoxStyle.OkOnly, "Evaluación de Preescolar")
                Me.txtCURP.Text = String.Empty
                Me.txtNombre.Text = String.Empty
                Return
            End If

            MsgBox("El menor seleccionado, no se encuentra registrado en salas de Preescolar", MsgBoxStyle.OkOnly, "Evaluación de Preescolar")
            Me.txtCURP.Text = String.Empty
            Me.txtNombre.Text = String.Empty
            Return

        End If
    End Sub

    ''' <summary>
    ''' Opens the child search dialog modally. Once it closes, the CURP is read from txtCurpBk; an
    ''' empty value means nothing was chosen, so no lookup runs.
    ''' </summary>
    Private Sub btnBuscarCompetencias_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBuscarCompetencias.Click
        Dim buscarNino As New frmBuscaNinoCurp()
        buscarNino.Owner = Me
        buscarNino.ShowDialog()
        Me.txtCURP.Text = Me.txtCurpBk.Text
        If Me.txtCURP.Text <> "" Then
            Me.ObtenerNombreCompleto()
        End If
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub frmImpEvaluacionPreescolares_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Returns True when the selection is invalid, after showing why: no CURP, or ValoresMenor
    ''' finding no room data. When neither applies, the function ends without a Return and yields
    ''' False, which the preview button takes as valid.
    ''' </summary>
    Public Function ValidaCamposCompetencias() As Boolean
        If Me.txtCURP.Text = "" Then
            MsgBox("Falta menor por seleccionar", MsgBoxStyle.OkOnly, "Evaluación de Preescolar")
            Me.txtCURP.Focus()
            Return True
        ElseIf Me.ValoresMenor() Is Nothing Then
            MsgBox("El menor no se encuentra inscrito en una sala para este mes.", MsgBoxStyle.OkOnly, "Evaluación de Preescolar")
            Return True
        End If
    End Function

    ''' <summary>
    ''' Validates the selection, turns the checked field radio button into its exam key, and picks
    ''' the generator. OpenOffice is tried first, so when both it and Excel are registered, the
    ''' OpenOffice path is used. Exceptions from either generator are shown in a message box.
    ''' </summary>
    Private Sub btnVistaPrevia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVistaPrevia.Click
        Dim strCveCampo As String
        Dim dtoCargaCaptura As New BELDETOR.Dto.EvDesarrollo.CargaCapturaEvaluacionDto
        If ValidaCamposCompetencias() = False Then
            ' Each radio button maps to one fixed exam key; with none checked, the user is told
            ' and nothing runs.
            If Me.rbPersonalySocial.Checked = True Then
                strCveCampo = "013"
            ElseIf Me.rbLenguajeyCom.Checked = True Then
                strCveCampo = "014"
            ElseIf Me.rbPensamiento.Checked = True Then
                strCveCampo = "015"
            ElseIf Me.rbConocimiento.Checked = True Then
                strCveCampo = "016"
            ElseIf Me.rbExpresion.Checked = True Then
                strCveCampo = "017"
            ElseIf Me.rbDesarrolloFisicoySalud.Checked = True Then
                strCveCampo = "018"
            Else
                MsgBox("Falta seleccionar tipo de reporte", MsgBoxStyle.Information)
                Exit Sub
            End If
            dtoCargaCaptura.sCveExamen = strCveCampo

            Try
                If OOoTools.IsAppInstalled("OpenOffice.org.xls") Then
                    GeneraReporteXCompetencias_OO(dtoCargaCaptura)
                ElseIf OOoTools.IsAppInstalled("Excel.Application") Or OOoTools.IsAppInstalled(".xlsx") Then
                    GeneraReporteXCompetencias(dtoCargaCaptura)
                Else
                    MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "BELDETOR Reportes")
                End If
            Catch excGRE As Exception
                MsgBox(excGRE.Message, MsgBoxStyle.Critical, "Evaluacion del desarrollo - Reportes")
            End Try
        End If
    End Sub
End Class
