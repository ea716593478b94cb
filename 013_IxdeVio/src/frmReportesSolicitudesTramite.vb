'Librerias Imports
Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports BELDETOR.Framework
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Exceptions
Imports Microsoft.Office.Interop
Imports BELDETOR.Command.Inscripcion

''' <summary>
''' Builds two Excel reports for a chosen date range: one of cancelled requests and one of children
''' with a pending revaluation. The preview button first checks the range with ValidaCampos, then
''' runs the report that matches the checked option. Each report method runs a command with the
''' range and, if the command returns any entries, sends them to the error or validation form and
''' stops. Otherwise it fills a worksheet obtained through Reports.GetExcelApplication and shows
''' Excel to the user. Both methods switch the thread culture to en-US while writing and restore the
''' saved culture in Finally.
''' </summary>
Public Class frmReportesSolicitudesTramite

    ''' <summary>
    ''' Full path of the workbook for the last report run. Each report method overwrites it with
    ''' gsAppPath plus its own file name by plain concatenation, so gsAppPath must already end with
    ''' a path separator.
    ''' </summary>
    Private excelPath As String

#Region "Eventos"

    'Evento click del boton btnSalir
    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Close()
    End Sub

    'Evento click del boton btnVistaPrevia
    Private Sub btnVistaPrevia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVistaPrevia.Click
        'Se validan los datos capturados
        If ValidaCampos() Then
            ' The two checks are separate Ifs, so each checked option runs its own report.
            ' ValidaCampos has already rejected the case where neither option is checked.
            If rbSolicitudesCanceladas.Checked = True Then
                GeneraReporteSolicitudesCanceladas()
            End If
            If rbNinosConRevaloracion.Checked = True Then
                GeneraReporteNinosConRevaloracion()
            End If
        End If
    End Sub

    'Evento load
    Private Sub frmReportesSolicitudesTramite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Because the first report and today's date are preselected for both ends, a preview with
        ' no changes runs the cancelled-requests report for the current day only. That passes
        ' ValidaCampos because equal dates are allowed.
        rbSolicitudesCanceladas.Checked = True
        dtpFechaInicio.Value = Date.Now.Date
        dtpFechaFin.Value = Date.Now.Date
    End Sub

#End Region

#Region "Métodos"

    'S4 1219 20151218
    Private Function ValidaCampos() As Boolean
        ' Checks run in a fixed order and stop at the first failure, which shows its own message:
        ' no report chosen, missing start date, missing end date, end before start. Only the
        ' all-valid branch returns explicitly. Each failing branch falls off the end, which in
        ' Visual Basic returns the default False, the same value as bResultado.
        Dim bResultado As Boolean = True

        If rbSolicitudesCanceladas.Checked = False And rbNinosConRevaloracion.Checked = False Then
            MsgBox("Favor de seleccionar el  reporte que desea generar.", MsgBoxStyle.Information, "")
            bResultado = False
        Else
            'Valida Fecha Registro Inicio
            If dtpFechaInicio.Value = Nothing Then
                MsgBox("Favor de capturar Fecha Inicio.", MsgBoxStyle.Information, "")
                bResultado = False
            Else
                'Valida Fecha Registro Fin
                If dtpFechaFin.Value = Nothing Then
                    MsgBox("Favor de capturar Fecha Fin.", MsgBoxStyle.Information, "")
                    bResultado = False
                Else
                    ' The comparison is strict, so equal start and end dates pass as a one-day
                    ' range, while a start one day after the end is rejected.
                    If dtpFechaFin.Value < dtpFechaInicio.Value Then
                        MsgBox("Fecha Fin no puede ser menor a Fecha Inicio.", MsgBoxStyle.Information, "")
                        bResultado = False
                    Else
                        Return bResultado
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Cancelled-requests report. It runs the command for the picker range and exits on any
    ''' returned message or an empty result. Otherwise it writes the header cells and one row per
    ''' request from row 14, columns A to M.
    ''' </summary>
    Public Sub GeneraReporteSolicitudesCanceladas()

        'S4-1395, se almacena la cultura actual
        Dim culturaActual As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        ' Declared outside the Try so the Catch can tell whether Excel was already obtained and
        ' quit it. The culture saved just above, before any change, lets Finally restore it on
        ' every exit, including the early Exit Sub paths.
        Dim xlApp As Excel.Application = Nothing

        Try

            Dim solicitudesList As New List(Of BELDETOR.Dto.Inscripcion.SolicitudExtendedDto)

            'S4 1219 20151217
            Dim InscripcionReporteSolicitudesCanceladasCmd As New InscripcionGeneraReporteSolicitudCanceladaCmd(dtpFechaInicio.Value, dtpFechaFin.Value)
            ' The command receives the raw picker values. Its returned collection is inspected
            ' before GetResult is read.
            dc = InscripcionReporteSolicitudesCanceladasCmd.Execute()

            ' Any entry at all stops the report. Fatal entries are sorted by severity and sent to
            ' the error form, and the rest go to the validation form. Exit Sub still runs Finally.
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Reportes Trámite ", "- Reporte Solicitudes Canceladas :", dc)
                Else
                    RedirectToValidationForm("Reportes Trámite ", "- Reporte Solicitudes Canceladas :", dc)
                End If
                Exit Sub
            End If

            solicitudesList = InscripcionReporteSolicitudesCanceladasCmd.GetResult()

            ' An empty result shows a notice instead of opening Excel.
            If solicitudesList.Count = 0 Then
                MsgBox("No hay información para generar el Reporte", MsgBoxStyle.Information, "Reporte Solicitudes Canceladas")
                Exit Sub
            End If

            'S4 1219 20151217
            excelPath = Constants.gsAppPath + "rptSolicitudesCanceladas.xls"

            'S4 One 1395 20160408
            'S4-1395, se forza la cultura en-US
            If System.Threading.Thread.CurrentThread.CurrentCulture.LCID = New System.Globalization.CultureInfo("en-US").LCID Then
                System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
            End If
            ' After this line the thread culture is en-US whatever it was before, so every
            ' ToShortDateString below produces month/day/year text. Finally puts the saved culture
            ' back.
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

            'Inicializa la Aplicación de Excel
            xlApp = CType(Reports.GetExcelApplication(excelPath), Excel.Application)
            ' Only the first workbook of the returned application, and that workbook's first
            ' worksheet, are filled.
            Dim xlWorkBk As Excel.Workbook = DirectCast(xlApp.Workbooks.Item(1), Excel.Workbook)
            Dim xlWorkSht As Excel.Worksheet = DirectCast(xlWorkBk.Worksheets.Item(1), Excel.Worksheet)


            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor


            'S4 One 1353-1110-897 se cambia la columna no 1 a 2 porque se corrio un lugar
            'S4MVP-1395 "Error al generar reporte"
            xlWorkSht.Cells(7, 2) = solicitudesList(0).sNombreUnidad
            ' Together with the line above, rows 7 to 9 of column B take the unit, delegation and
            ' locality names from the first request only.
            xlWorkSht.Cells(8, 2) = solicitudesList(0).sNombreDelegacion
            xlWorkSht.Cells(9, 2) = solicitudesList(0).sNombreLocalidad

            ' The range goes in row 11 as short-date text, with the start in column B and the end
            ' in column D.
            xlWorkSht.Cells(11, 2) = dtpFechaInicio.Value.ToShortDateString
            xlWorkSht.Cells(11, 4) = dtpFechaFin.Value.ToShortDateString

            Dim Celda As String = ""
            Dim rngCelda As Microsoft.Office.Interop.Excel.Range
            Dim lngIndex As Integer = 0

            'S4-1395, se formatean dos columnas como fecha
            For lngIndex = 0 To solicitudesList.Count - 1

                ' Record i goes to row 14 + i, so three requests fill rows 14, 15 and 16. Column
                ' letters A to M in the Range calls pair with column numbers 1 to 13 in the Cells
                ' calls.
                rngCelda = xlWorkSht.Range("A" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                Celda = solicitudesList(lngIndex).sFolioInternet
                xlWorkSht.Cells(14 + lngIndex, 1) = Celda

                rngCelda = xlWorkSht.Range("B" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                Celda = solicitudesList(lngIndex).sFolioIxdeVio
                xlWorkSht.Cells(14 + lngIndex, 2) = Celda

                rngCelda = xlWorkSht.Range("C" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                ' The emission and cancellation dates are written as en-US short-date strings
                ' rather than as Date values.
                Celda = solicitudesList(lngIndex).dFechaEmision.Value.ToShortDateString
                xlWorkSht.Cells(14 + lngIndex, 3) = Celda

                rngCelda = xlWorkSht.Range("D" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                Celda = solicitudesList(lngIndex).dFechaCancelacion.Value.ToShortDateString
                xlWorkSht.Cells(14 + lngIndex, 4) = Celda

                rngCelda = xlWorkSht.Range("E" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                Celda = solicitudesList(lngIndex).sNombreMedioGenerado

                'S4-1353 - Se edita el disenno.
                xlWorkSht.Cells(14 + lngIndex, 5) = Celda

                rngCelda = xlWorkSht.Range("F" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                Celda = solicitudesList(lngIndex).sNombreMedioCancelacion
                'S4-1353 - Se edita el disenno.
                xlWorkSht.Cells(14 + lngIndex, 6) = Celda

                rngCelda = xlWorkSht.Range("G" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                Celda = solicitudesList(lngIndex).sNombreEstatusAlCancelar
                xlWorkSht.Cells(14 + lngIndex, 7) = Celda

                rngCelda = xlWorkSht.Range("H" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                Celda = solicitudesList(lngIndex).sNSS
                'S4-1353 - Se edita el disenno.
                xlWorkSht.Cells(14 + lngIndex, 8) = Celda

                rngCelda = xlWorkSht.Range("I" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                Celda = solicitudesList(lngIndex).sNombreAsegurado
                'S4-1353 - Se edita el disenno.
                xlWorkSht.Cells(14 + lngIndex, 9) = Celda

                rngCelda = xlWorkSht.Range("J" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                Celda = solicitudesList(lngIndex).sCURPNino
                'S4-1353 - Se edita el disenno.
                xlWorkSht.Cells(14 + lngIndex, 10) = Celda

                rngCelda = xlWorkSht.Range("K" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                Celda = solicitudesList(lngIndex).sNombre
                'S4-1353 - Se edita el disenno.
                xlWorkSht.Cells(14 + lngIndex, 11) = Celda

                rngCelda = xlWorkSht.Range("L" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                Celda = solicitudesList(lngIndex).sDescripcionSala
                'S4-1353 - Se edita el disenno.
                xlWorkSht.Cells(14 + lngIndex, 12) = Celda

                rngCelda = xlWorkSht.Range("M" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                Celda = solicitudesList(lngIndex).sNombreMotivoCancelacion
                'S4-1353 - Se edita el disenno.
                xlWorkSht.Cells(14 + lngIndex, 13) = Celda

                ' The bordered block is rebuilt on each pass, from A14 to the current row in
                ' column M. After the last pass it covers exactly the filled rows; with one
                ' request it is just A14:M14.
                xlWorkSht.Range("A14", "M" & 14 + lngIndex).Borders.Item(CType(1, Excel.XlBordersIndex)).LineStyle = Excel.XlLineStyle.xlContinuous
                xlWorkSht.Range("A14", "M" & 14 + lngIndex).Borders.Item(CType(2, Excel.XlBordersIndex)).LineStyle = Excel.XlLineStyle.xlContinuous
                xlWorkSht.Range("A14", "M" & 14 + lngIndex).Borders.Item(CType(4, Excel.XlBordersIndex)).LineStyle = Excel.XlLineStyle.xlContinuous

            Next

            ' Making Excel visible hands the workbook to the user. The references are then dropped
            ' without calling Quit, so Excel stays open.
            xlWorkSht.Application.Visible = True
            xlWorkSht = Nothing
            xlWorkBk = Nothing
            xlApp = Nothing

            System.Windows.Forms.Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' On any failure after Excel was obtained, alerts are switched off so that Quit closes
            ' Excel without a save prompt. The full exception text is then shown to the user.
            If xlApp IsNot Nothing Then
                xlApp.DisplayAlerts = False
                xlApp.Quit()
            End If
            MsgBox("Error al generar el reporte: " + ex.ToString(), MsgBoxStyle.Critical, "Error")
        Finally
            'S4-1395
            'se regresa la cultura al sistema
            System.Threading.Thread.CurrentThread.CurrentCulture = culturaActual
        End Try

    End Sub


    ''' <summary>
    ''' Revaluation report, following the same flow as the cancelled-requests report with three
    ''' differences. The range travels inside an ExamenMedicoExtendedDto, the header names come from
    ''' Constants, and each child fills columns A to G from row 14.
    ''' </summary>
    Public Sub GeneraReporteNinosConRevaloracion()


        'S4-1395, Se almacena la cultura actual
        Dim culturaActual As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim xlApp As Excel.Application = Nothing

        Try
            Dim ninosConRevaloracionList As New List(Of BELDETOR.Dto.Expediente.ExamenMedicoExtendedDto)
            Dim ReporteExpedientesConRevaloracion As New BELDETOR.Dto.Expediente.ExamenMedicoExtendedDto
            ' Only the two range fields of this DTO are set before it is handed to the command.
            ReporteExpedientesConRevaloracion.FechaInicioRptRevaloracion = dtpFechaInicio.Value
            ReporteExpedientesConRevaloracion.FechaFinRptRevaloracion = dtpFechaFin.Value
            Dim InscripcionReporteNinosRevaloracionCmd As New InscripcionReporteNinosRevaloracionCmd(ReporteExpedientesConRevaloracion)

            dc = InscripcionReporteNinosRevaloracionCmd.Execute()

            ' The routing matches the other report: any returned entry goes to the error or
            ' validation form and no workbook is opened.
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Reportes Trámite ", "- Reporte Solicitudes Canceladas :", dc)
                Else
                    RedirectToValidationForm("Reportes Trámite ", "- Reporte Solicitudes Canceladas :", dc)
                End If
                Exit Sub
            End If

            ninosConRevaloracionList = InscripcionReporteNinosRevaloracionCmd.GetResult()

            If ninosConRevaloracionList.Count = 0 Then
                MsgBox("No hay información para generar el Reporte", MsgBoxStyle.Information, "Reporte Niños con revaloración")
                Exit Sub
            End If

            excelPath = Constants.gsAppPath + "rptNinosConRevaloracion.xls"

            'S4-1395, se forza la cultura en-US
            If System.Threading.Thread.CurrentThread.CurrentCulture.LCID = New System.Globalization.CultureInfo("en-US").LCID Then
                System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
            End If
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

            'Inicializa la Aplicación de Excel
            xlApp = Reports.GetExcelApplication(excelPath)
            Dim xlWorkBk As Excel.Workbook = DirectCast(xlApp.Workbooks.Item(1), Excel.Workbook)
            Dim xlWorkSht As Excel.Worksheet = DirectCast(xlWorkBk.Worksheets.Item(1), Excel.Worksheet)


            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            'S4 One 1353-1110-897 se cambia la columna no 1 a 2 porque se corrio un lugar
            xlWorkSht.Cells(7, 2) = Constants.gsDescUnidad
            ' Unlike the other report, the unit, delegation and locality headers come from
            ' Constants rather than from the first record.
            xlWorkSht.Cells(8, 2) = Constants.gsDescDelegacion
            xlWorkSht.Cells(9, 2) = Constants.gsDescLocalidad

            xlWorkSht.Cells(11, 2) = dtpFechaInicio.Value.ToShortDateString
            xlWorkSht.Cells(11, 4) = dtpFechaFin.Value.ToShortDateString

            Dim Celda As String = ""
            Dim rngCelda As Microsoft.Office.Interop.Excel.Range
            Dim lngIndex As Integer = 0

            'S4-1395, se formatean las columnas como fecha
            For lngIndex = 0 To ninosConRevaloracionList.Count - 1
                '' Columna No. 1 CurpNino
                rngCelda = xlWorkSht.Range("A" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                Celda = ninosConRevaloracionList(lngIndex).sCURPNino
                xlWorkSht.Cells(14 + lngIndex, 1) = Celda

                ''Columna No. 2 Nombre del niño
                rngCelda = xlWorkSht.Range("B" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                Celda = ninosConRevaloracionList(lngIndex).NombreDelMenor
                xlWorkSht.Cells(14 + lngIndex, 2) = Celda

                ''Columna No. 3 Fecha Tramite
                rngCelda = xlWorkSht.Range("C" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                ' ToShortDateString under en-US gives 9/4/2015 for 4 September, the same order as
                ' the header dates, so the header and the body show the same day/month order.
                Celda = ninosConRevaloracionList(lngIndex).FechaTramiteSolicitud.ToShortDateString
                xlWorkSht.Cells(14 + lngIndex, 3) = Celda

                ''Columna No. 4 Fecha Proxima Revaloracion
                rngCelda = xlWorkSht.Range("D" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                Celda = ninosConRevaloracionList(lngIndex).dFechaProximaRevaloracion.Value.ToShortDateString
                'S4-1353 - Se edita el disenno.
                xlWorkSht.Cells(14 + lngIndex, 4) = Celda

                'Columna No. 5 Dias para vigencia
                Dim dias As Integer
                ' Counts the days from emission to the next revaluation. An emission on a Monday
                ' with a revaluation on the Thursday of the same week gives 3. A revaluation
                ' earlier than the emission gives a negative count.
                dias = DateDiff(DateInterval.Day _
                       , ninosConRevaloracionList(lngIndex).dFechaEmision.Value _
                       , ninosConRevaloracionList(lngIndex).dFechaProximaRevaloracion.Value)

                rngCelda = xlWorkSht.Range("E" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                Celda = dias.ToString()

                xlWorkSht.Cells(14 + lngIndex, 5) = Celda

                ''Columna Fecha de Vencimiento
                rngCelda = xlWorkSht.Range("F" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                ' The due date comes from the weekday of the procedure date, via
                ' CalcularFechaDeVencimiento, not from the revaluation date.
                Celda = CalcularFechaDeVencimiento(ninosConRevaloracionList(lngIndex).FechaTramiteSolicitud).ToShortDateString

                xlWorkSht.Cells(14 + lngIndex, 6) = Celda

                rngCelda = xlWorkSht.Range("G" + (14 + lngIndex).ToString)
                Celda = rngCelda.Value
                Celda = ninosConRevaloracionList(lngIndex).EstatusSolicitud

                'S4-1353 - Se edita el disenno.
                xlWorkSht.Cells(14 + lngIndex, 7) = Celda

                ' Same growing border block as the other report, here spanning columns A to G.
                xlWorkSht.Range("A14", "G" & 14 + lngIndex).Borders.Item(CType(1, Excel.XlBordersIndex)).LineStyle = Excel.XlLineStyle.xlContinuous
                xlWorkSht.Range("A14", "G" & 14 + lngIndex).Borders.Item(CType(2, Excel.XlBordersIndex)).LineStyle = Excel.XlLineStyle.xlContinuous
                xlWorkSht.Range("A14", "G" & 14 + lngIndex).Borders.Item(CType(4, Excel.XlBordersIndex)).LineStyle = Excel.XlLineStyle.xlContinuous
            Next
            ' Excel is shown and left open for the user; the references are dropped without
            ' calling Quit.
            xlWorkSht.Application.Visible = True
            xlWorkSht = Nothing
            xlWorkBk = Nothing
            xlApp = Nothing

        Catch ex As Exception
            If xlApp IsNot Nothing Then
                xlApp.DisplayAlerts = False
                xlApp.Quit()
            End If
            MsgBox("Error al generar el reporte: " + ex.ToString(), MsgBoxStyle.Critical, "Error")
        Finally
            'S4-1395
            'se regresa la cultura al sistema
            System.Threading.Thread.CurrentThread.CurrentCulture = culturaActual

            ' Because the cursor is reset in Finally, it is restored on the success, early-exit
            ' and failure paths alike.
            System.Windows.Forms.Cursor.Current = Cursors.Default

        End Try

    End Sub

    'Obtenemos la Fecha de Vencimiento
    Private Function CalcularFechaDeVencimiento(ByVal FechaTramite As Date) As Date

        ' Every weekday has a case, so the function always returns from the Select. Sunday to
        ' Wednesday add 9 days, Thursday and Friday add 11, and Saturday adds 10. For example, a
        ' Monday yields the Wednesday of the next week.
        Select Case FechaTramite.DayOfWeek


            ' Adding 9 moves Monday, Tuesday and Wednesday to Wednesday, Thursday and Friday of
            ' the following week.
            Case DayOfWeek.Monday
                Return FechaTramite.AddDays(9)

            Case DayOfWeek.Tuesday
                Return FechaTramite.AddDays(9)

            Case DayOfWeek.Wednesday
                Return FechaTramite.AddDays(9)

            ' Sunday plus 9 lands on the Tuesday nine days later.
            Case DayOfWeek.Sunday
                Return FechaTramite.AddDays(9)

            ' Thursday and Friday add two extra days so the result skips the weekend. Thursday
            ' plus 11 lands on a Monday and Friday plus 11 on a Tuesday.
            Case DayOfWeek.Thursday
                Return FechaTramite.AddDays(11)

            Case DayOfWeek.Friday
                Return FechaTramite.AddDays(11)

            ' Saturday plus 10 lands on a Tuesday. Together with the cases above, no result ever
            ' falls on a Saturday or Sunday.
            Case DayOfWeek.Saturday
                Return FechaTramite.AddDays(10)


        End Select


    End Function

#End Region
End Class
